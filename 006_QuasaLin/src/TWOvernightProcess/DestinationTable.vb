' Holds one record of eight text values, each kept in a public field and exposed through a
' property whose getter and setter read and write that field directly, with no checks or
' conversion.
Namespace TWOvernightProcess
Class DestinationTable
    ''' <summary>
    ''' These backing fields are public, so code can set a value either here or through its property
    ''' and both see the same storage; a field never assigned stays Nothing.
    ''' </summary>
    Public valLoginId, valLockId, valComputerId, valDomain, valUserName, valEventType, valEventDate, valAddInfo As String

    'Properties
    Public Property LoginId() As String
        Get
            Return valLoginId
        End Get

        Set(Value As String)
            valLoginId = Value
        End Set
    End Property

    Public Property LockId() As String
        Get
            Return valLockId
        End Get

        Set(Value As String)
            valLockId = Value
        End Set
    End Property

    Public Property ComputerID() As String
        Get
            Return valComputerId
        End Get

        Set(Value As String)
            valComputerId = Value
        End Set
    End Property

    Public Property Domain() As String
        Get
            Return valDomain
        End Get

        Set(Value As String)
            valDomain = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return valUserName
        End Get

        Set(Value As String)
            valUserName = Value
        End Set
    End Property

    Public Property EventType() As String
        Get
            Return valEventType
        End Get

        Set(Value As String)
            valEventType = Value
        End Set
    End Property

    ''' <summary>
    ''' The date is kept as plain text rather than parsed, so whatever string is assigned comes back
    ''' exactly as it was set.
    ''' </summary>
    Public Property EventDate() As String
        Get
            Return valEventDate
        End Get

        Set(Value As String)
            valEventDate = Value
        End Set
    End Property

    Public Property AddInfo() As String
        Get
            Return valAddInfo
        End Get

        Set(Value As String)
            valAddInfo = Value
        End Set
    End Property
End Class
End Namespace
