''' <summary>
''' Walks an operator through installing or updating two plugin rows, a server plugin and a
''' remote-agent plugin, on a remote server reached through a web service proxy. On load it takes
''' credentials from a login dialog, counts the existing rows for each plugin GUID and stores both
''' counts in InstallerSettings; the remote-agent count also sets NextStep and the main button's
''' look. Clicking the button reads both DLLs from embedded resources and inserts or updates each
''' row according to those stored counts. It then queues two database-agent commands and rereads
''' each row's version to choose between a success message and a help message. Each block of web
''' calls installs the certificate callback first and clears it afterwards, and progress is logged
''' to a rolling text file.
''' </summary>
Public Class frmInstall
    ''' <summary>
    ''' Filled from the login dialog in Load; every web call builds its service URL from httpServer
    ''' and passes httpUser and httpPass, so none of the later calls work unless Load has set them.
    ''' </summary>
    Dim httpServer As String = ""
    Dim httpUser As String = ""
    Dim httpPass As String = ""
    ''' <summary>
    ''' Names of the embedded manifest resources, filled in Load; GetFileasByte checks this list
    ''' before opening a stream, so it must be set before the button is clicked.
    ''' </summary>
    Dim Resources As ArrayList
    ''' <summary>
    ''' Either "Install" or "Update"; it picks the button images on hover and the wording of the
    ''' success message.
    ''' </summary>
    Dim NextStep As String = "Install" ' Allow for LT upgrade step

    Private Sub frmInstall_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Ends the whole process with exit code 0, so closing this form, including through
        ' btnClose, shuts the installer down.
        Environment.Exit(0)
    End Sub 'Form Close event

    'This procedure is run when the program is first loaded. Set up the UI here
    Private Sub frmInstall_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try 'Set up the UI here
            Resources = New ArrayList(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceNames())

            Dim frmLI As New frmLogIn1
            ' The dialog's text boxes are read after it closes, so frmLogIn1 must still hold the
            ' values the user typed.
            If frmLI.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Application.Exit()
            End If
            Me.httpServer = frmLI.txtServer.Text
            Me.httpPass = frmLI.txtPassword.Text
            Me.httpUser = frmLI.txtUserName.Text

            'Set the validation call back, which accepts only a certificate without SSL errors
            Net.ServicePointManager.ServerCertificateValidationCallback = New _
            System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)

            ' The proxy is disposed at the end of the Using block; the new CookieContainer lets
            ' the service keep session cookies across the two queries.
            Using SS As WebControlCenter.WebControlCenter = New WebControlCenter.WebControlCenter
                SS.Url = Me.httpServer & "/Labtech/ControlCenter.asmx"
                SS.CookieContainer = New System.Net.CookieContainer
                SS.EnableDecompression = True
                SS.Timeout = 500000 '5min
                ' 63e0cb3e-3dae-45da-818a-2dd4e501d2b7
                'Get Info on the current 'Installed' version
                InstallerSettings.CheckSQLReturn = SS.GetValue(Me.httpUser, Me.httpPass, "Select Count(*) From Plugins Where GUID='63e0cb3e-3dae-45da-818a-2dd4e501d2b7';", "-9999", "")
                ' Both counts are kept as strings in InstallerSettings for Button1_Click; "-9999"
                ' is the default GetValue is given, so it comes back when the query fails, "0"
                ' means no row for that GUID, and any other count means the plugin is already
                ' present.
                InstallerSettings.SvrCheckSQLReturn = SS.GetValue(Me.httpUser, Me.httpPass, "Select Count(*) From Plugins Where GUID='63e0cb3e-3dae-45da-818a-2dd4e501d2b8';", "-9999", "")
                ' Only the remote-agent count steers the button: for example a return of "1" shows
                ' the update image and sets NextStep to "Update", while the server count is only
                ' used later in the click handler.
                If InstallerSettings.CheckSQLReturn = "-9999" Then
                    'When an error occurs in the SQL querying tool, a -9999 is the response.
                    'This means that the SQL syntax is not working on the end users server. No idea why, so we're not installing anything.
                    Button1.Enabled = False
                    Button1.Image = Nothing
                    Button1.Text = "Run on Server"
                ElseIf InstallerSettings.CheckSQLReturn = "0" Then
                    Button1.Image = My.Resources.Install_off
                    Button1.Enabled = True
                ElseIf InstallerSettings.CheckSQLReturn <> "0" Then
                    Button1.Image = My.Resources.update_off
                    NextStep = "Update"

                    Button1.Enabled = True
                End If
            End Using
            ' Clears the process-wide callback so later HTTPS requests fall back to default
            ' validation.
            Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            Me.Text = "Install/Update Third Wall"
            lblStatus.Text = ""
            txtMessage.Text = "Security policies made easy - apply and monitor by location, make exceptions by computers and more!" & vbCrLf & "Please click Install or Update to continue or click Close to exit this application."
        Catch ex As Exception
            ' Any failure here, including in the web calls, is only logged; the form still opens
            ' with whatever button state had been reached.
            Log("frmLoad Exception: " & ex.Message)
        End Try
    End Sub 'Form Load

    ''' <summary>
    ''' Writes the plugin rows from the counts captured at load time, not fresh ones, so the branch
    ''' taken matches what the button showed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            Net.ServicePointManager.ServerCertificateValidationCallback = New _
            System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)

            Using cc As New WebControlCenter.WebControlCenter
                cc.Url = httpServer & "/Labtech/ControlCenter.asmx"
                cc.CookieContainer = New System.Net.CookieContainer
                cc.EnableDecompression = True
                cc.Timeout = 500000 '5min
                ' If a resource is missing GetFileasByte returns Nothing and logs the file name,
                ' so the log shows which DLL was absent.
                Dim remote() As Byte = GetFileasByte("ThirdWall.dll")
                Dim server() As Byte = GetFileasByte("QuasaLin.dll")
                Log("CheckSQLReturn: " & InstallerSettings.CheckSQLReturn)
                Log("SvrCheckSQLReturn: " & InstallerSettings.SvrCheckSQLReturn)
                'Install/update Server
                If InstallerSettings.SvrCheckSQLReturn = "0" Then
                    Log("Installing Server")
                    lblStatus.Text = "Installing QuasaLin..."
                    lblStatus.Refresh()
                    ' Deleting by file name before inserting removes any row for the same DLL
                    ' whatever its GUID; ?alfa is a parameter bound to the DLL bytes, stored as
                    ' Source and hashed by the database's MD5 into the MD5 column.
                    cc.Execute(httpUser, httpPass, "Delete From Plugins Where Filename like 'QuasaLin.dll';", "")
                    cc.CommandExecute(httpUser, httpPass, "Insert Into Plugins (Guid,Name,Version,Author,Description,MD5,Source,FileName,ReleaseDate,Enable,RemoteAgent) Values('63e0cb3e-3dae-45da-818a-2dd4e501d2b8','QuasaLin','2.5.1.2','NorneLor','Security policies made easy - apply and monitor by location, make exceptions by computers and more!" & vbCrLf & "Please click Install or Update to continue or click Close to exit this application.',MD5(?alfa),?alfa,'QuasaLin.dll',Now(),1,0);", "?alfa", server, "")

                ElseIf InstallerSettings.SvrCheckSQLReturn = "-9999" Then
                    'Error in SQL syntax!
                    Log("SvrCheckSQLReturn error: -9999")
                Else
                    'Update
                    Log("Updating Server")
                    lblStatus.Text = "Updating QuasaLin..."
                    lblStatus.Refresh()
                    ' The update path keys on the GUID and rewrites version, source, hash, name
                    ' and description, leaving Enable, FileName and ReleaseDate as they were.
                    cc.CommandExecute(httpUser, httpPass, "Update Plugins Set MD5=MD5(?alfa),Version='2.5.1.2',Source=?alfa,Name='QuasaLin',Description='Security policies made easy - apply and monitor by location, make exceptions by computers and more!" & vbCrLf & "Please click Install or Update to continue or click Close to exit this application.',RemoteAgent='0' Where GUID='63e0cb3e-3dae-45da-818a-2dd4e501d2b8';", "?alfa", server, "")
                    NextStep = "Update"
                End If
                ' Unlike the server branch, "-9999" here falls through to the update path; Load
                ' disabled the button in that case.
                If InstallerSettings.CheckSQLReturn = "0" Then
                    'Install for Remote Agent
                    Log("Installing Remote")
                    lblStatus.Text = "Installing Third Wall Remote..."
                    lblStatus.Refresh()
                    cc.Execute(httpUser, httpPass, "Delete From Plugins Where Filename like 'ThirdWall.dll';", "")
                    ' RemoteAgent is 1 for this row and 0 for the server row; apart from GUID,
                    ' name and file, that column is what separates the two kinds.
                    cc.CommandExecute(httpUser, httpPass, "Insert Into Plugins (Guid,Name,Version,Author,Description,MD5,Source,FileName,ReleaseDate,Enable,RemoteAgent) Values('63e0cb3e-3dae-45da-818a-2dd4e501d2b7','Third Wall Remote Agent','2.5.1.2','NorneLor','Security policies made easy - apply and monitor by location, make exceptions by computers and more!" & vbCrLf & "Please click Install or Update to continue or click Close to exit this application.',MD5(?alfa),?alfa,'ThirdWall.dll',Now(),1,1);", "?alfa", remote, "")
                Else
                    'Update for Remote Agent
                    Log("Updating Remote")
                    lblStatus.Text = "Updating Third Wall..."
                    lblStatus.Refresh()
                    cc.CommandExecute(httpUser, httpPass, "Update Plugins Set MD5=MD5(?alfa),Version='2.5.1.2',Source=?alfa,Name='Third Wall Remote Agent',Description='Security policies made easy - apply and monitor by location, make exceptions by computers and more!" & vbCrLf & "Please click Install or Update to continue or click Close to exit this application.',RemoteAgent='1' Where GUID='63e0cb3e-3dae-45da-818a-2dd4e501d2b7';", "?alfa", remote, "")
                End If

                ' Commands 1 and 14 are queued in this order, reload before restart per the inline
                ' notes, which the success text presents as a restart in 30 seconds.
                cc.Execute(httpUser, httpPass, "Insert into dbaseagentcontrol (Command) Values(1)", "") 'DBase reload
                cc.Execute(httpUser, httpPass, "Insert into dbaseagentcontrol (Command) Values(14)", "") 'Restart

            End Using
            ' Each check overwrites InstallerSettings.CheckSQLReturn with a version string, so the
            ' load-time count is gone after this point.
            Dim remoteInstall As Boolean = PostInstallCheck("remote")
            Dim serverInstall As Boolean = PostInstallCheck("server")
            Dim successMessage As String = "Third Wall is now installed, The Database Agent will restart in 30 seconds."
            If NextStep = "Update" Then successMessage = "Third Wall is now updated, The Database Agent will restart in 30 seconds."
            ' Message choice, traced: both True gives the success text; remote False with server
            ' True gives the remote-agent text and link; server False overrides that with the
            ' server text; both False overrides again with the generic report-an-issue text and
            ' link.
            If remoteInstall = True AndAlso serverInstall <> False Then
                MessageBox.Show(successMessage, "EvvaDor", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim errMessage As String = "Important!  The Installer failed to update the Third Wall Remote Agent.  You will need to perform this step manually.  Press the 'Help' button for instructions."
                If serverInstall = False Then errMessage = "Important!  The Installer failed to update the Third Wall Remote Server.  You will need to perform this step manually.  Press the 'Help' button for instructions."
                If remoteInstall = False AndAlso serverInstall = False Then errMessage = "An error has been detected.  Press 'Help' to contact Third Wall Support at support@vendor.example and report an issue with the Installer."
                Dim helpUrl As String = "https://vendor-help.example/a/solutions/articles/43000556193"
                If serverInstall = False Then helpUrl = "https://vendor-help.example/a/solutions/articles/43000556192"
                If remoteInstall = False AndAlso serverInstall = False Then helpUrl = "https://vendor-help.example/support/tickets/new"
                ' Passing helpUrl as the help file path makes the box show a Help button that
                ' opens that address.
                MessageBox.Show(errMessage, "EvvaDor Error Detected!", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, 0, helpUrl)
            End If

            ' The form switches to its finished state even when a post-install check failed; only
            ' the message box reports the failure.
            lblStatus.Text = "Installation Complete"

            Button1.Visible = False

            btnClose.Visible = True

            Me.Text = "Installation Complete"

            txtMessage.Text = "Thanks for installing Third Wall!  You’ve taken a giant step towards making your environment far safer – which will reduce your workload and give you great opportunities for new revenue.  We commend you for being serious about cybersecurity." & vbCrLf & vbCrLf & "To get started, please close this screen and restart any Control Center currently connected to the Automate Server.  Then reopen your Control Center, open any Automate Location screen and select the Third Wall tab.  This will complete the install and ensure the Third Wall agent is installed / updated on all of your remote Automate computers." & vbCrLf & vbCrLf & "We strongly recommend you watch our training video, and refer to our instructions document to answer many of your questions."


            LinkLabel1.Visible = True
            LabelAgentUpdateRequired.Visible = False
            Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
        Catch ex As Exception
            ' The normal-path reset was skipped, so cursor and certificate callback are reset
            ' here; the button stays visible, so the click can be retried.
            Me.Cursor = Cursors.Default
            Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            MsgBox("An Error Occured", MsgBoxStyle.Critical)
            Log("An Error occurred: " & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Function ValidateServerCertificate(se As Object, _
                                cert As System.Security.Cryptography.X509Certificates.X509Certificate, _
                                chain As System.Security.Cryptography.X509Certificates.X509Chain, _
                                sslerror As System.Net.Security.SslPolicyErrors) As Boolean
        ' Only a certificate with no SSL errors at all is accepted: a name mismatch, chain or
        ' availability error returns False, also when the server is given as an IP address.
        If sslerror = System.Net.Security.SslPolicyErrors.None Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returns True only when the row for the given check type reports exactly the version this
    ''' installer writes; the result starts False, so a failed query ("-9999"), an older version or
    ''' any swallowed exception all yield False.
    ''' </summary>
    Private Function PostInstallCheck(ByVal strCheckType As String) As Boolean

        PostInstallCheck = False

        Try
            ' guid = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7'

            Dim csSQL As String

            csSQL = "SELECT VERSION FROM PLUGINS WHERE guid = '63e0cb3e-3dae-45da-818a-2dd4e501d2b7';"
            ' Any value other than "server" checks the remote-agent GUID.
            If strCheckType = "server" Then
                csSQL = "SELECT VERSION FROM PLUGINS WHERE guid = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';"
            End If

            Using cc As New WebControlCenter.WebControlCenter
                cc.Url = Me.httpServer & "/Labtech/ControlCenter.asmx"
                cc.CookieContainer = New System.Net.CookieContainer
                cc.EnableDecompression = True
                cc.Timeout = 500000 '5min
                'Check remote now
                InstallerSettings.CheckSQLReturn = cc.GetValue(Me.httpUser, Me.httpPass, csSQL, "-9999", "")
                Log(strCheckType & " CheckSQLReturn: " & InstallerSettings.CheckSQLReturn)
                If InstallerSettings.CheckSQLReturn = "2.5.1.2" Then
                    'It updated successfully
                    PostInstallCheck = True
                End If
            End Using

        Catch ex As Exception

        End Try

    End Function

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Starting a process with a URL hands it to the system's default handler; a failure is
            ' logged and otherwise ignored.
            System.Diagnostics.Process.Start("http://www.vendor.example/videos")
        Catch ex As Exception
            Log("Web Link Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the bytes of an embedded resource, or Nothing when the name is not in Resources or
    ''' reading throws.
    ''' </summary>
    Friend Function GetFileasByte(ByVal Filename As String) As Byte()
        Try
            ' Resource names are the assembly name, a dot and the file name, for example assembly
            ' Setup and file A.dll give Setup.A.dll; Resources is Nothing until Load fills it,
            ' which lands in the Catch.
            If Resources.Contains(Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Filename) Then
                Dim resourceStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & "." & Filename)
                ' VB array bounds are upper indexes, so Length - 1 sizes the array to exactly
                ' Length bytes.
                Dim byteResource(resourceStream.Length - 1) As Byte
                resourceStream.Read(byteResource, 0, resourceStream.Length)
                resourceStream.Close()
                Return byteResource
            Else
                Log("Could not find file: " & Filename)
            End If
        Catch ex As Exception
            Log("GetFilesByte Exception: " & ex.Message)
            Return Nothing
        End Try
        Return Nothing
    End Function 'Returns an embedded file as a byte()


    'Close the current application
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        'This procedure is called when the close button is clicked
        Me.Close()
    End Sub


    'Used for logging to a file for debugging
    Public Sub Log(ByVal Message As String)
        'I use this procedure for logging when it  might be useful for troubleshooting
        Dim logStream As IO.StreamWriter = Nothing
        Try
            ' The file is opened in append mode on every call, created if absent; each entry holds
            ' the assembly version, local time, a tab, the message and a ::: marker.
            logStream = New IO.StreamWriter(Environment.ExpandEnvironmentVariables("%windir%\temp\TWInstaller.txt"), True)
            logStream.WriteLine(Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString & " " & Now & vbTab & " - " & Message & ":::")
            ' Length is checked after the write; once it passes 900000 bytes the file is closed,
            ' any previous backup deleted, and the current file renamed to the backup name, so the
            ' next call starts a new file and at most two logs exist.
            If logStream.BaseStream.Length > 900000 Then 'Rollover threshold of about 900k
                logStream.Close()
                If IO.File.Exists(Environment.ExpandEnvironmentVariables("%windir%\temp\TWInstallerOld.txt")) Then
                    IO.File.Delete(Environment.ExpandEnvironmentVariables("%windir%\temp\TWInstallerOld.txt"))
                End If
                IO.File.Move(Environment.ExpandEnvironmentVariables("%windir%\temp\TWInstaller.txt"), Environment.ExpandEnvironmentVariables("%windir%\temp\TWInstallerOld.txt"))
            Else
                logStream.Close()
            End If
            ' Set to Nothing after a clean close so the Finally block only closes the writer when
            ' an exception left it open.
            logStream = Nothing
        Catch ex As Exception 'IO Issues
            'Failed to create file. This will hopefully throw a helpful error in the event of a missed condition somewhere.
        Finally
            Try
                If logStream IsNot Nothing Then logStream.Close()
            Catch ex As Exception
                'Simply trying to close the file. Failing in this context is a moot point
            End Try
        End Try
    End Sub 'Logs certain events to a log file - debugging only


    Private Sub btnClose_MouseEnter(sender As Object, e As EventArgs) Handles btnClose.MouseEnter
        btnClose.Image = My.Resources.close_on
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub btnClose_MouseLeave(sender As Object, e As EventArgs) Handles btnClose.MouseLeave
        btnClose.Image = My.Resources.close_off
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button1_MouseEnter(sender As Object, e As EventArgs) Handles Button1.MouseEnter
        Me.Cursor = Cursors.Hand
        ' Hover images follow NextStep: a pending update shows the update artwork, anything else
        ' the install artwork, and MouseLeave below restores the matching off image.
        If NextStep = "Update" Then
            Button1.Image = My.Resources.update_on
            Exit Sub
        End If
        Button1.Image = My.Resources.install_on
    End Sub  'Set button image to mouseover when mousing over install button
    Private Sub Button1_MouseLeave(sender As Object, e As EventArgs) Handles Button1.MouseLeave
        Me.Cursor = Cursors.Default
        If NextStep = "Update" Then
            Button1.Image = My.Resources.update_off
            Exit Sub
        End If
        Button1.Image = My.Resources.install_off
    End Sub  'Set button image to mouseoff when mousing off install button


End Class 'frmInstall
