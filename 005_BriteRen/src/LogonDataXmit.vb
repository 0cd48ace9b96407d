''' <summary>One logon event as LogonWatcher2 sends it to the server's ProcessLogonEvents.</summary>
Public Class LogonDataXmit
    Public Property LogId As String
    Public Property ScreenLock As String
    Public Property Domain As String
    Public Property User As String
    Public Property EventName As String
    Public Property Outcome As String
    ''' <summary>"yyyy-MM-dd HH:mm:ss", so that the text sorts in time order.</summary>
    Public Property EventDate As String
    Public Property IPAddress As String
    Public Property Additional As String
End Class
