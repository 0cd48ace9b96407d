Public Class Policy
    Public Property PolicyId As Integer
    Public Property PolicyName As String

    ''' <summary>
    ''' Lets an instance be created empty and filled through its properties.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(PolicyId As Integer, PolicyName As String)
        Me.PolicyId = PolicyId
        Me.PolicyName = PolicyName
    End Sub
End Class

Public Class PollInfo
    Public Property LocationId As Integer
    Public Property ActivatedPolicies As List(Of Policy)

    ''' <summary>
    ''' ActivatedPolicies stays Nothing until it is assigned.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(LocationId As Integer, ActivatedPolicies As List(Of Policy))
        Me.LocationId = LocationId
        Me.ActivatedPolicies = ActivatedPolicies
    End Sub
End Class
