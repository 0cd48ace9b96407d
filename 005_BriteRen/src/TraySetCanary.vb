' Plants four canary files (.pdf, .docx, .xlsx, .mdb) that hold a fixed canary text in a folder
' the service names, watches them, and reports tampering back to the service. The service's
' message supplies the folder, names and options. MessageFromService then checks or creates each
' file, sets its attributes and arms one FileSystemWatcher per file through ApplyHandlers. A
' change or delete event runs through TraySystemWatcher_Changed and FileChangeEvaluate. These
' rewrite the canary and call CallServiceOps, which sends at most one alert per 10 seconds to the
' service plugin.
Imports LabTech.Interfaces
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

Public Class TraySetCanary
    Implements ITray
    ''' <summary>
    ''' Set by Initialize and cleared by Decommision; CallServiceOps uses it to reach the service,
    ''' so alerts fail and are logged while it is Nothing.
    ''' </summary>
    Public trayHost As ITrayHost
    Public AssignedAlertAction As String = Nothing
    Public strDocPath As String = Nothing
    ''' <summary>
    ''' Appended straight onto strDocPath, so a custom folder must begin with its own separator:
    ''' "C:\Docs" &amp; "\Bait" gives "C:\Docs\Bait".
    ''' </summary>
    Public strCustomPath As String = String.Empty  'we do NOT want null here ever
    Public strCustomFileName As String = Nothing
    Public DetectionReason As String = Nothing
    Public DetectionAction As String = Nothing
    ''' <summary>
    ''' When False, a deleted canary is still recreated but no alert is sent.
    ''' </summary>
    Public AlertOnDelete As Boolean = False
    Public DeleteRunning As Boolean = False
    Public HandlerChangesRunning = False
    ''' <summary>
    ''' Drives both the attributes MessageFromService sets and the Hidden flag MakeHoneyPot applies
    ''' to every rewritten file.
    ''' </summary>
    Public HideBaitFiles As Boolean = False
    ''' <summary>
    ''' Passed on unchanged as the first two items of every alert payload, together with
    ''' ReceivedAlertTemplate below.
    ''' </summary>
    Public ReceivedAlertAction As String = String.Empty
    Public ReceivedAlertTemplate As Integer = -1
    Public IsFirstRunAfterNewUpdate As Boolean = False
    ''' <summary>
    ''' Set by a full wipe in KillHandles; the next MessageFromService sees it and builds four fresh
    ''' watchers before arming them.
    ''' </summary>
    Public HaveDisposedHandlers As Boolean = False
    ''' <summary>
    ''' Shared, so the 10-second alert throttle in CallServiceOps covers every instance of the
    ''' class, not only this one; AlertLock guards reads and writes of it.
    ''' </summary>
    Private Shared LastTimeAlerted As DateTime? = Nothing
    Private Shared ReadOnly AlertLock As New Object

    'monitor files
    Public WithEvents TraySystemWatcher1 As New System.IO.FileSystemWatcher
    Public WithEvents TraySystemWatcher2 As New System.IO.FileSystemWatcher
    Public WithEvents TraySystemWatcher3 As New System.IO.FileSystemWatcher
    Public WithEvents TraySystemWatcher4 As New System.IO.FileSystemWatcher
    ''' <summary>
    ''' Default canary names; a non-empty custom file name replaces all four but keeps these
    ''' extensions, which ConvertFilenameToId relies on to map a file to its watcher.
    ''' </summary>
    Public PdfName As String = "A-BriteRen-X47.pdf"
    Public DocxName As String = "A-BriteRen-X48.docx"
    Public XlsxName As String = "A-BriteRen-X49.xlsx"
    Public MdbName As String = "A-BriteRen-X50.mdb"

    ''' <summary>
    ''' ExecutionAndPublication makes the factory run at most once, even when several threads ask
    ''' for the value at the same time.
    ''' </summary>
    Private Shared ReadOnly _instance As New Lazy(Of TraySetCanary)(Function() New TraySetCanary, System.Threading.LazyThreadSafetyMode.ExecutionAndPublication)

    Public ReadOnly Property CommandNumber As Integer Implements ITray.CommandNumber
        Get
            Return 9092
        End Get
    End Property

    ''' <summary>
    ''' No tray menu is offered; the plugin works only through service messages and file events.
    ''' </summary>
    Public Function CreateTrayMenu() As MenuItem() Implements ITray.CreateTrayMenu
        Return Nothing
    End Function

    Public Sub Decommision() Implements ITray.Decommision
        trayHost = Nothing
    End Sub

    Public Sub Initialize(host As ITrayHost) Implements ITray.Initialize
        trayHost = host
    End Sub

    ''' <summary>
    ''' The service's parameters are read by position: 0 document root, 1 custom subfolder, 2 custom
    ''' base name, 3 alert-on-delete, 4 hide, 5 alert action, 6 alert template, 7 first-run flag. It
    ''' returns "Success" or "Failed", or Nothing for an undo.
    ''' </summary>
    Private Function MessageFromService(parameters As Object) As Object Implements ITray.MessageFromService

        Dim result = "Success"
        Try
            strDocPath = parameters(0)

            ' The undo marker stops and disposes all four watchers and skips the remaining
            ' parameters, so no canary is touched.
            If strDocPath = "*UNDO*" Then
                Logevent("Tray received Undo command")
                KillHandles(0, True)
                Return Nothing
            End If

            strCustomPath = parameters(1)
            strCustomFileName = parameters(2)
            AlertOnDelete = CBool(parameters(3))
            HideBaitFiles = CBool(parameters(4))

            ReceivedAlertAction = CStr(parameters(5))
            ReceivedAlertTemplate = CInt(parameters(6))

            IsFirstRunAfterNewUpdate = CBool(parameters(7))

            ' Assigning new objects to the WithEvents fields re-attaches the Handles clause of
            ' TraySystemWatcher_Changed, which the wipe removed along with disposing the old
            ' watchers.
            If HaveDisposedHandlers = True Then
                'if we ever tried KillHandles(1) we need to do this
                TraySystemWatcher1 = New System.IO.FileSystemWatcher()
                TraySystemWatcher2 = New System.IO.FileSystemWatcher()
                TraySystemWatcher3 = New System.IO.FileSystemWatcher()
                TraySystemWatcher4 = New System.IO.FileSystemWatcher()
                HaveDisposedHandlers = False
                Logevent("Handles recast")
            End If

            Dim varOutputPath As String = strDocPath
            If String.IsNullOrEmpty(strCustomPath) = False Then
                varOutputPath = strDocPath & strCustomPath
            End If
            ' Example: base name "Bait" yields "Bait.pdf", "Bait.docx", "Bait.xlsx" and "Bait.mdb"
            ' in the target folder.
            If String.IsNullOrEmpty(strCustomFileName) = False Then
                PdfName = strCustomFileName & ".pdf"
                DocxName = strCustomFileName & ".docx"
                XlsxName = strCustomFileName & ".xlsx"
                MdbName = strCustomFileName & ".mdb"
            End If
            ' Each check creates a missing canary or rewrites one whose content differs, so True
            ' here means the file is present with the canary text.
            Dim PDFexists As Boolean = HoneyPotCheck(varOutputPath, PdfName)
            Dim DOCXexists As Boolean = HoneyPotCheck(varOutputPath, DocxName)
            Dim XLSXexists As Boolean = HoneyPotCheck(varOutputPath, XlsxName)
            Dim MDBexists As Boolean = HoneyPotCheck(varOutputPath, MdbName)

            ' The attribute value is either Hidden or zero; SetAttributes replaces the existing
            ' flags, so any earlier read-only flag is dropped as well.
            Dim AlertAttribute As Microsoft.VisualBasic.FileAttribute = 0
            If HideBaitFiles = True Then AlertAttribute = FileAttribute.Hidden
            If PDFexists = True Then
                System.IO.File.SetAttributes(varOutputPath & "\" & PdfName, AlertAttribute)
            End If
            If DOCXexists = True Then
                System.IO.File.SetAttributes(varOutputPath & "\" & DocxName, AlertAttribute)
            End If
            If XLSXexists = True Then
                System.IO.File.SetAttributes(varOutputPath & "\" & XlsxName, AlertAttribute)
            End If
            If MDBexists = True Then
                System.IO.File.SetAttributes(varOutputPath & "\" & MdbName, AlertAttribute)
            End If

            ' Only a custom subfolder gets its attributes reset; the bare document root is left as
            ' it is.
            Dim dirInfo As New System.IO.DirectoryInfo(varOutputPath)

            'note that users may POSSIBLY HAVE set the above folder attributes as read only prior to the first monitor run.  We must fix that.
            If String.IsNullOrEmpty(strCustomPath) = False Then
                dirInfo.Attributes = AlertAttribute
            End If

            Dim strFileName() As String = {PdfName, DocxName, XlsxName, MdbName}
            ' All watchers are stopped before being repointed, so no event fires while the filter
            ' and path are half updated.
            KillHandles(0, False)
            ApplyHandlers(strFileName, varOutputPath)


        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            result = "Failed"
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Each of the four watchers watches one file name in the same folder, selected by its index in
    ''' strFileName (0 pdf, 1 docx, 2 xlsx, 3 mdb). This matches the ids 1 to 4 from
    ''' ConvertFilenameToId.
    ''' </summary>
    Sub ApplyHandlers(strFileName() As String, strDirPath As String)
        Try
            'mount sawblade with 4 blades
            TraySystemWatcher1.IncludeSubdirectories = False
            TraySystemWatcher1.Filter = strFileName(0)
            TraySystemWatcher1.Path = strDirPath

            TraySystemWatcher2.IncludeSubdirectories = False
            TraySystemWatcher2.Filter = strFileName(1)
            TraySystemWatcher2.Path = strDirPath

            TraySystemWatcher3.IncludeSubdirectories = False
            TraySystemWatcher3.Filter = strFileName(2)
            TraySystemWatcher3.Path = strDirPath

            TraySystemWatcher4.IncludeSubdirectories = False
            TraySystemWatcher4.Filter = strFileName(3)
            TraySystemWatcher4.Path = strDirPath

            ' LastWrite, FileName and CreationTime changes are reported; the class handles only
            ' the resulting Changed and Deleted events.
            TraySystemWatcher1.NotifyFilter = (System.IO.NotifyFilters.LastWrite Or System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.CreationTime)
            TraySystemWatcher2.NotifyFilter = (System.IO.NotifyFilters.LastWrite Or System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.CreationTime)
            TraySystemWatcher3.NotifyFilter = (System.IO.NotifyFilters.LastWrite Or System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.CreationTime)
            TraySystemWatcher4.NotifyFilter = (System.IO.NotifyFilters.LastWrite Or System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.CreationTime)

            ' Raising is enabled last, once filter, path and notify filter are all set.
            TraySystemWatcher1.EnableRaisingEvents = True
            TraySystemWatcher2.EnableRaisingEvents = True
            TraySystemWatcher3.EnableRaisingEvents = True
            TraySystemWatcher4.EnableRaisingEvents = True

            Logevent("Ransomware Tray Monitor Handles Applied")

        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            ' Rethrown so MessageFromService catches it and returns "Failed" instead of "Success".
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Id 0 stops all watchers and 1 to 4 stop one; any other id, such as the -1 from an unknown
    ''' extension, only logs. FullWipe additionally detaches the handlers and disposes the watchers,
    ''' after which only MessageFromService can rebuild them.
    ''' </summary>
    Sub KillHandles(TargetWatcherId As Integer, FullWipe As Boolean)
        Try
            Select Case TargetWatcherId
                Case 0
                    TraySystemWatcher1.EnableRaisingEvents = False
                    TraySystemWatcher2.EnableRaisingEvents = False
                    TraySystemWatcher3.EnableRaisingEvents = False
                    TraySystemWatcher4.EnableRaisingEvents = False
                Case 1
                    TraySystemWatcher1.EnableRaisingEvents = False
                Case 2
                    TraySystemWatcher2.EnableRaisingEvents = False
                Case 3
                    TraySystemWatcher3.EnableRaisingEvents = False
                Case 4
                    TraySystemWatcher4.EnableRaisingEvents = False
                Case Else
                    Logevent("KillHandles received bad value")
            End Select
            Logevent("Handles suppressed")


            If FullWipe = True Then
                Logevent("Ransomware tray running UNDO")
                RemoveHandler TraySystemWatcher1.Changed, AddressOf TraySystemWatcher_Changed
                RemoveHandler TraySystemWatcher1.Deleted, AddressOf TraySystemWatcher_Changed
                RemoveHandler TraySystemWatcher2.Changed, AddressOf TraySystemWatcher_Changed
                RemoveHandler TraySystemWatcher2.Deleted, AddressOf TraySystemWatcher_Changed
                RemoveHandler TraySystemWatcher3.Changed, AddressOf TraySystemWatcher_Changed
                RemoveHandler TraySystemWatcher3.Deleted, AddressOf TraySystemWatcher_Changed
                RemoveHandler TraySystemWatcher4.Changed, AddressOf TraySystemWatcher_Changed
                RemoveHandler TraySystemWatcher4.Deleted, AddressOf TraySystemWatcher_Changed

                ' Disposed watchers cannot be reused; HaveDisposedHandlers tells
                ' MessageFromService to replace them.
                TraySystemWatcher1.Dispose()
                TraySystemWatcher2.Dispose()
                TraySystemWatcher3.Dispose()
                TraySystemWatcher4.Dispose()
                HaveDisposedHandlers = True
                Logevent("Tray handles are removed")
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The watcher for the affected file is paused while the event is evaluated, so rewriting the
    ''' canary does not trigger itself. It is resumed afterwards; for an id of -1 none is paused or
    ''' resumed.
    ''' </summary>
    Private Sub TraySystemWatcher_Changed(sender As Object, e As System.IO.FileSystemEventArgs) Handles TraySystemWatcher1.Changed, TraySystemWatcher1.Deleted, TraySystemWatcher2.Changed, TraySystemWatcher2.Deleted, TraySystemWatcher3.Changed, TraySystemWatcher3.Deleted, TraySystemWatcher4.Changed, TraySystemWatcher4.Deleted
        Try
            Dim FileNameId As Integer = ConvertFilenameToId(e.Name)
            'trigerred only on changed or deleted files in Initialize handlers
            KillHandles(FileNameId, False)
            FileChangeEvaluate(e, FileNameId)

            ' Only the watcher paused above is resumed; MakeHoneyPot may have paused the same one
            ' again, and this turns it back on.
            If FileNameId = 1 Then TraySystemWatcher1.EnableRaisingEvents = True
            If FileNameId = 2 Then TraySystemWatcher2.EnableRaisingEvents = True
            If FileNameId = 3 Then TraySystemWatcher3.EnableRaisingEvents = True
            If FileNameId = 4 Then TraySystemWatcher4.EnableRaisingEvents = True

        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' A Changed event whose file still holds the canary text is ignored. Any other content
    ''' restores the canary and alerts. A Deleted event always recreates the file and alerts only
    ''' when AlertOnDelete is set.
    ''' </summary>
    Sub FileChangeEvaluate(e As System.IO.FileSystemEventArgs, ExtensionId As Integer)
        Try
            Logevent("TRAY CAUGHT FILE EVENT " & e.ChangeType.ToString)
            If e Is Nothing Then Return

            If e.ChangeType = WatcherChangeTypes.Changed Then

                Dim strFileHeader As String = String.Empty
                strFileHeader = ReadTargetFile(e.FullPath)
                ' Rewriting the canary itself also raises Changed, and the content match is what
                ' keeps that from becoming an alert loop.
                If (strFileHeader = TWRansomMonitorService.MalWareWatchCanaryText.WordDocument.ToString) Then
                    Exit Sub
                Else
                    Logevent("Tray taking action on CHANGED")
                    ' The folder is the full path with "\name" removed, e.g.
                    ' "C:\Docs\A-BriteRen-X47.pdf" gives "C:\Docs".
                    Dim strFinalPath As String = e.FullPath.Replace("\" & e.Name.ToString, "")
                    MakeHoneyPot(strFinalPath, e.Name.ToString, True)
                    CallServiceOps(e)
                End If


            ElseIf e.ChangeType = WatcherChangeTypes.Deleted Then

                ' Same folder derivation as in the Changed branch.
                Dim ReturnDirName As String = e.FullPath.Replace("\" & e.Name.ToString, "")
                MakeHoneyPot(ReturnDirName, e.Name.ToString)
                If AlertOnDelete Then
                    Logevent("Tray taking action on DELETED")
                    CallServiceOps(e)
                End If
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception " & ex.GetBaseException.ToString & "- " & ex.Message)
            ' For a failed Changed evaluation, the file is read again after one second. If it is
            ' still not the canary, it is deleted, recreated and reported, as a second attempt at
            ' the same recovery.
            If e.ChangeType = WatcherChangeTypes.Changed Then
                'if we have the EXACT contrary situation in which we are ALL hooped, we need to get the tray to do whatever we can
                Logevent("Tray waiting one sec")
                wait(1)
                Try
                    Dim strFileHeader As String = String.Empty
                    strFileHeader = ReadTargetFile(e.FullPath)
                    If (strFileHeader = TWRansomMonitorService.MalWareWatchCanaryText.WordDocument.ToString) Then
                        Exit Sub
                    Else
                        Logevent("Tray taking action on CHANGED")
                        'this very scenario appears to happen with or without tray handles on;  the SERVICE SIDE handle is always triggered
                        If System.IO.File.Exists(e.FullPath) Then System.IO.File.Delete(e.FullPath)
                        'ensure to clean up the source file we caught dirty which will NOT have been deleted by the service's allowed access
                        Dim strFinalPath As String = e.FullPath.Replace("\" & e.Name.ToString, "")
                        MakeHoneyPot(strFinalPath, e.Name.ToString, True)
                        CallServiceOps(e)
                    End If
                Catch ex2 As Exception
                    Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception " & ex2.GetBaseException.ToString & "- " & ex2.Message)
                End Try
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Alerts closer together than 10 seconds are dropped. Example: an alert at t=0 s passes and
    ''' one at t=4.5 s is suppressed, while one at t=10.1 s passes. The timestamp is taken before
    ''' the service call, so a failed call still starts a new window.
    ''' </summary>
    Private Function CallServiceOps(e As System.IO.FileSystemEventArgs)
        Dim retVar As Object = Nothing
        Try
            Logevent("==Calling Service Ops==")
            SyncLock AlertLock
            If LastTimeAlerted.HasValue Then
                Dim elapsed = (DateTime.Now - LastTimeAlerted.Value)
                If elapsed.TotalMilliseconds < 10000 Then
                    Logevent("Alert suppressed")
                    Return Nothing
                End If
            End If
            LastTimeAlerted = DateTime.Now
            End SyncLock
            ' Payload order: alert action, alert template, full path of the file, then the change
            ' type in lower case, such as "changed" or "deleted".
            Dim myList As New List(Of Object)
            myList.Add(ReceivedAlertAction)
            myList.Add(ReceivedAlertTemplate)
            myList.Add(e.FullPath)
            myList.Add(e.ChangeType.ToString.ToLower)
            ' Any exception here, including a missing trayHost, is logged and the method returns
            ' Nothing.
            retVar = trayHost.CallServicePlugin(0, 9090, myList)

        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return retVar
    End Function

    ''' <summary>
    ''' Sleeps in 10 ms steps while pumping the message loop so the UI stays responsive. The loop
    ''' runs seconds * 100 + 1 times, so wait(1) makes 101 steps of roughly 1 second in total.
    ''' </summary>
    Sub wait(ByVal seconds As Integer)
        Try
            For i As Integer = 0 To seconds * 100
                System.Threading.Thread.Sleep(10)
                System.Windows.Forms.Application.DoEvents()
            Next
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Shared Function ReadTargetFile(strTargetFile As String) As String
        Dim result As String = String.Empty
        Try
            ' FileShare.ReadWrite lets the read succeed while another process still has the file
            ' open for writing.
            Using Strm As New System.IO.FileStream(strTargetFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Using Rdr As New System.IO.StreamReader(Strm)
                    result = Rdr.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        ' On any read failure an empty string is returned, and callers compare that with the
        ' canary text like any other content.
        Return result
    End Function

    Function HoneyPotCheck(HomePathToCheck As String, shortFileName As String) As Boolean
        HoneyPotCheck = False
        Try

            ' In Visual Basic an empty string also equals vbNullString, so both an empty and a
            ' null folder return False without touching the disk.
            If HomePathToCheck = vbNullString Then Return False
            ' Any directory part of the name is stripped, so the file is always looked for
            ' directly inside HomePathToCheck.
            shortFileName = IO.Path.GetFileName(shortFileName)
            If (System.IO.File.Exists(HomePathToCheck & "\" & shortFileName)) Then
                Dim strFileHeader As String = String.Empty
                strFileHeader = ReadTargetFile((HomePathToCheck & "\" & shortFileName))
                ' A file that exists but no longer holds the canary text is rewritten in place and
                ' still reported as present.
                If (strFileHeader <> TWRansomMonitorService.MalWareWatchCanaryText.WordDocument.ToString) Then
                    Logevent("Overwriting existing file " & shortFileName)
                    MakeHoneyPot(HomePathToCheck, shortFileName, True)
                End If
                Logevent("TRAY MALWAREPROTECTION files EXIST")
                Return True
            Else
                Logevent("TRAY MALWAREPROTECTION files DO NOT EXIST!  Creating: " & shortFileName)
                ' After creation the file's existence is checked again, so a write failure that
                ' MakeHoneyPot swallowed shows up here as False.
                MakeHoneyPot(HomePathToCheck, shortFileName)
                If (System.IO.File.Exists(HomePathToCheck & "\" & shortFileName)) Then
                    Logevent("TRAY MALWAREPROTECTION files CREATED and confirmed EXIST")
                    Return True
                Else
                    Logevent("TRAY MALWAREPROTECTION files CREATED but still do not EXIST")
                    Return False
                End If
            End If
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the folder if needed and writes the canary text, hiding the file when HideBaitFiles
    ''' is set. UpdateInPlace first pauses that file's watcher and deletes the old file. The watcher
    ''' is not resumed here: the event handler or ApplyHandlers does that.
    ''' </summary>
    Sub MakeHoneyPot(HomePath As String, FileNameAndType As String, Optional UpdateInPlace As Boolean = False)
        Try
            If Not System.IO.Directory.Exists(HomePath) Then
                System.IO.Directory.CreateDirectory(HomePath)
            End If
            Dim strNewHoneyPotPath As String = Trim(HomePath.ToString & "\" & FileNameAndType.ToString)
            If UpdateInPlace = True Then
                Dim FileId As Integer = ConvertFilenameToId(FileNameAndType)
                KillHandles(FileId, False)
                System.IO.File.Delete(strNewHoneyPotPath)
            End If

            ' WriteAllText overwrites the file when it exists, so without UpdateInPlace an
            ' existing file is replaced without a delete first.
            System.IO.File.WriteAllText(strNewHoneyPotPath, TWRansomMonitorService.MalWareWatchCanaryText.WordDocument.ToString)


            If HideBaitFiles Then
                System.IO.File.SetAttributes(HomePath.ToString & "\" & FileNameAndType.ToString, IO.FileAttributes.Hidden)
            End If

        Catch ex As Exception
            ' A failed write is retried once after about one second; a second failure is only
            ' logged.
            Dim strSourcePath As String = String.Empty
            Try
                wait(1)
                If FileNameAndType IsNot Nothing Then
                    strSourcePath = Trim(HomePath.ToString & "\" & FileNameAndType.ToString)
                Else
                    strSourcePath = Trim(HomePath)
                End If
                System.IO.File.WriteAllText(strSourcePath, TWRansomMonitorService.MalWareWatchCanaryText.WordDocument.ToString)


            Catch ex2 As Exception
                Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex2.Message)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Maps a file name to its watcher id by its last four characters in lower case: ".pdf" 1,
    ''' "docx" 2, "xlsx" 3, ".mdb" 4. Names of three characters or fewer, unknown extensions and a
    ''' null name all give -1.
    ''' </summary>
    Shared Function ConvertFilenameToId(strFileName As String) As Integer
        Dim result = -1
        Try
            Dim FileExtension As String = String.Empty
            If strFileName.Length > 3 Then FileExtension = strFileName.Substring(strFileName.Length - 4).ToLower
            If FileExtension.ToLower = ".pdf" Then result = 1
            If FileExtension.ToLower = "docx" Then result = 2
            If FileExtension.ToLower = "xlsx" Then result = 3
            If FileExtension.ToLower = ".mdb" Then result = 4
        Catch ex As Exception
            Logevent([MethodBase].GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Display name reported to the tray host.
    ''' </summary>
    Public ReadOnly Property Name As String Implements ITray.Name
        Get
            Return "Briteren TraySetCanary Plugin"
        End Get
    End Property

End Class
