' Holds the fixed text an installer uses to register two plugin rows in a Plugins table: a remote
' agent and a server-side plugin. Each has a count query on its GUID, an insert, an update and a
' delete by file name, all built at compile time by concatenating the constants above them. The
' insert and update statements need the caller to bind the ?alfa parameter before running.
Option Explicit On

Module InstallerSettings
    Public Const FileName As String = "ThirdWall.dll"
    Public Const SrvFileName As String = "QuasaLin.dll"

    ''' <summary>
    ''' The two GUIDs differ only in the last character, and each row is matched by its own GUID.
    ''' </summary>
    Public Const PluginGuid As String = "63e0cb3e-3dae-45da-818a-2dd4e501d2b7"
    Public Const SrvPluginGuid As String = "63e0cb3e-3dae-45da-818a-2dd4e501d2b8"

    Public Const Version As String = "2.5.1.2"
    Public Const Author As String = "NorneLor"
    Public Const Title As String = "Third Wall Remote Agent"
    Public Const TitleSrv As String = "QuasaLin"
    Public Const FormTitle As String = "Install/Update Third Wall"
    ''' <summary>
    ''' This is spliced between single quotes in the insert and update statements, so it must not
    ''' contain an apostrophe.
    ''' </summary>
    Public Const Description As String = "Security policies made easy - apply and monitor by location, make exceptions by computers and more!" & vbCrLf & "Please click Install or Update to continue or click Close to exit this application."

    ''' <summary>
    ''' These are the only non-constant members, and both start as Nothing.
    ''' </summary>
    Public CheckSQLReturn As String = Nothing
    Public SvrCheckSQLReturn As String = Nothing

    ''' <summary>
    ''' A count of 0 means no row holds the agent GUID yet.
    ''' </summary>
    Public Const CheckSQL As String = "Select Count(*) From Plugins Where GUID='" & PluginGuid & "';"
    Public Const SvrCheckSQL As String = "Select Count(*) From Plugins Where GUID='" & SrvPluginGuid & "';"

    ''' <summary>
    ''' ?alfa is used twice: it is stored as Source and hashed by MD5() into the MD5 column, so one
    ''' binding fills both. The agent row gets Enable 1 and RemoteAgent 1.
    ''' </summary>
    Public Const InsertSQL As String = "Insert Into Plugins (Guid,Name,Version,Author," & _
    "Description,MD5,Source,FileName,ReleaseDate,Enable,RemoteAgent) Values('" & PluginGuid & "'," & _
    "'" & Title & "','" & Version & "'," & _
    "'" & Author & "','" & Description & "',MD5(?alfa),?alfa," & _
    "'" & FileName & "',Now(),1,1);"

    Public Const SrvInsertSQL As String = "Insert Into Plugins (Guid,Name,Version,Author," & _
        "Description,MD5,Source,FileName,ReleaseDate,Enable,RemoteAgent) Values('" & SrvPluginGuid & "'," & _
        "'" & TitleSrv & "','" & Version & "'," & _
        "'" & Author & "','" & Description & "',MD5(?alfa),?alfa," & _
        "'" & SrvFileName & "',Now(),1,0);"

    ''' <summary>
    ''' FileName, Author, ReleaseDate and Enable are left unchanged by the update.
    ''' </summary>
    Public Const UpdateSQL As String = "Update Plugins Set MD5=MD5(?alfa),Version='" & Version & "',Source=?alfa,Name='" & Title & "',Description='" & Description & "',RemoteAgent='1' " & _
    "Where GUID='" & PluginGuid & "';"

    Public Const SrvUpdateSQL As String = "Update Plugins Set MD5=MD5(?alfa),Version='" & Version & "',Source=?alfa,Name='" & TitleSrv & "',Description='" & Description & "',RemoteAgent='0' " & _
        "Where GUID='" & SrvPluginGuid & "';"

    ''' <summary>
    ''' This removes every row with this file name, whatever its GUID.
    ''' </summary>
    Public Const CleanSQL As String = "Delete From Plugins Where Filename like '" & FileName & "';"
    Public Const SrvCleanSQL As String = "Delete From Plugins Where Filename like '" & SrvFileName & "';"
    ''' <summary>
    ''' Each vbCrLf pair leaves a blank line between paragraphs.
    ''' </summary>
    Public Const InstallMessage As String = "Thanks for installing Third Wall!  You’ve taken a giant step towards making your environment far safer – which will reduce your workload and give you great opportunities for new revenue.  We commend you for being serious about cybersecurity." & _
        vbCrLf & vbCrLf & _
        "To get started, please close this screen and restart any Control Center currently connected to the Automate Server.  Then reopen your Control Center, open any Automate Location screen and select the Third Wall tab.  This will complete the install and ensure the Third Wall agent is installed / updated on all of your remote Automate computers." & _
        vbCrLf & vbCrLf & _
        "We strongly recommend you watch our training video, and refer to our instructions document to answer many of your questions."

End Module
