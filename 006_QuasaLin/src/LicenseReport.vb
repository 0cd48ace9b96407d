''' <summary>
''' Holds one license report: a token, two counts, a version string and a list of poll entries. The
''' empty constructor leaves strings and the list as Nothing and counts at zero, while the other
''' constructor sets all five properties at once and keeps the list passed in rather than a copy.
''' </summary>
Public Class LicenseReport

    Public Property Token As String
    Public Property LicenseCount As Integer
    Public Property FullCount As Integer
    Public Property CurrentVersionNumber As String
    Public Property PollInfo As List(Of PollInfo)

    Public Sub New()
    End Sub

    Public Sub New(Token As String, LicenseCount As Integer, FullCount As Integer, CurrentVersionNumber As String, PollInfo As List(Of PollInfo))
        Me.Token = Token
        Me.LicenseCount = LicenseCount
        Me.FullCount = FullCount
        Me.CurrentVersionNumber = CurrentVersionNumber
        Me.PollInfo = PollInfo
    End Sub

End Class
