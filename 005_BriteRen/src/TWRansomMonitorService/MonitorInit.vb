' Runs a ransomware canary monitor. On each check it reads policy and registry settings, plants
' four bait files holding fixed canary text in each signed-in user's document folder and in an
' optional static folder, and points two sets of four FileSystemWatcher objects at them. RunCheck
' drives setup and keeps per-target registry marks of the form time^count, so bait and watchers
' are rebuilt only on the first check after boot, after a settings change, or on every twelfth
' check. Watcher events go through the trigger handlers into FileChangeEvaluate, which compares
' the file with the canary text and, on tampering or an alerted delete, restores the bait and
' calls RunAlert. RunAlert shares a lock with evaluation, drops repeats within ten seconds, runs
' the policy's response actions and sends an alert or ticket through the host. RunUndo disposes
' every watcher, tells each console to undo, and clears all marks.
Imports System.Diagnostics
Imports System.IO
Imports System.Management
Imports System.Security.AccessControl
Imports System.ServiceProcess
Imports BriteRen.LTAddonPanel
Imports LabTech.Extensibility
Imports LabTech.Interfaces
Imports Microsoft.Win32
Imports System.Xml
Imports BriteRen.CustomExtensions
Imports System.Threading
Imports System.Globalization

Namespace TWRansomMonitorService
    ''' <summary>
    ''' All members are Shared, so every caller in the process sees the same watchers, flags and
    ''' settings. The private constructor and Instance exist, but the shown methods keep no state in
    ''' instance fields.
    ''' </summary>
    Public Class MonitorInit

#Region "Global Declarations"
        Private Shared _instance As MonitorInit
        ''' <summary>
        ''' Guards only the lazy creation in Instance.
        ''' </summary>
        Private Shared ReadOnly _lock As Object = New Object()
        ''' <summary>
        ''' Taken by both FileChangeEvaluate and RunAlert. SyncLock is reentrant on one thread, so
        ''' evaluation calling RunAlert does not block itself, while events arriving on other
        ''' watcher threads wait their turn.
        ''' </summary>
        Private Shared ReadOnly _alertLock As Object = New Object()
        Protected Property IsSingleInstance As Boolean = True
        ''' <summary>
        ''' Host captured on each RunCheck and used by RunAlert, RunAvScan and isolation. An alert
        ''' raised before the first RunCheck finds it Nothing and fails inside its Try.
        ''' </summary>
        Private Shared aspHost As IServiceHost4
        ''' <summary>
        ''' Key under HKLM that holds the TWMM:&lt;sid&gt; marks and the TWMMStaticPath,
        ''' TWMMCustomPath and TWMMCustomFileName settings.
        ''' </summary>
        Private Shared BriteRenRegistryKeyPath As String = "Software\LabTech\Plugins\ThirdWall\store"
        ''' <summary>
        ''' Boot time as text, set once per process on the first RunCheck. A mark whose time part
        ''' differs from it forces a full setup.
        ''' </summary>
        Private Shared ServiceStartUpTime As String = String.Empty
        Private Shared IsFirstRunAfterNewUpdate As Boolean = False
        ''' <summary>
        ''' Status text returned by RunCheck. It is cleared in SetMonitorGlobals and built up line
        ''' by line by UpdateMonitorTextReturn.
        ''' </summary>
        Private Shared MonitorTextReturn As String = String.Empty
        ''' <summary>
        ''' Set by AssignVarToGlobal when any policy value differs from the last run. TimeToReset
        ''' then returns 99 for every target, so setup reruns everywhere in that run.
        ''' </summary>
        Private Shared UserParametersAreChanged As Boolean = False
        Private Shared FileParametersAreChanged As Boolean = False
        ''' <summary>
        ''' Full path and lower-case change type of the last event. FileChangeEvaluate sets them, or
        ''' RunAlert's parameters do, and the alert text quotes them.
        ''' </summary>
        Private Shared AlertFile As String = String.Empty
        Private Shared AlertCause As String = String.Empty
        Private Shared FirstRun As Boolean = True
        Private Shared DocsHandlesCleared As Boolean = False
        Private Shared ThisComputerId As String = String.Empty
        ''' <summary>
        ''' SIDs handled in the previous RunCheck. The difference from the current run shows which
        ''' users signed off.
        ''' </summary>
        Private Shared LastRunSidList As New List(Of String)
        ''' <summary>
        ''' Set when KillHandles disposes a group. SetMonitorGlobals then creates fresh watchers,
        ''' because disposed ones cannot be reused.
        ''' </summary>
        Private Shared HaveDisposedHandlers As Boolean = False
        'USER SPECIFIC VARIABLES
        Public Shared WithEvents TW_FSW1_SYSTEM As New FileSystemWatcher
        ''' <summary>
        ''' The SYSTEM set watches the bait in a user's folder, one watcher per bait type in the
        ''' order pdf, docx, xlsx, mdb, matching the ids from ConvertFilenameToId. Because the
        ''' fields are WithEvents, the Handles clauses of DocFileChangeTrigger follow any new object
        ''' assigned to them.
        ''' </summary>
        Public Shared WithEvents TW_FSW2_SYSTEM As New FileSystemWatcher
        Public Shared WithEvents TW_FSW3_SYSTEM As New FileSystemWatcher
        Public Shared WithEvents TW_FSW4_SYSTEM As New FileSystemWatcher
        'SHARED SPECIFIC VARIABLES
        Public Shared WithEvents TW_FSW1_STATIC As New FileSystemWatcher
        ''' <summary>
        ''' The STATIC set uses the same arrangement for the single static folder and is handled by
        ''' StaticFileChangeTrigger.
        ''' </summary>
        Public Shared WithEvents TW_FSW2_STATIC As New FileSystemWatcher
        Public Shared WithEvents TW_FSW3_STATIC As New FileSystemWatcher
        Public Shared WithEvents TW_FSW4_STATIC As New FileSystemWatcher
        ''' <summary>
        ''' Time of the last alert that passed the ten-second suppression in RunAlert; Nothing until
        ''' the first alert.
        ''' </summary>
        Private Shared LastTimeAlerted As Nullable(Of DateTime) = Nothing
        Public Shared AssignedAlertAction As String = String.Empty
        ''' <summary>
        ''' -1 means no alert template, and RunAlert then sends a ticket instead of raising an
        ''' alert.
        ''' </summary>
        Public Shared AssignedAlertTemplate As Integer = -1
        Public Shared HideBaitFiles As Boolean = False
        Public Shared AlertOnDelete As Boolean = False
        ''' <summary>
        ''' Static path after environment expansion; empty disables the static setup.
        ''' </summary>
        Private Shared gStaticPath As String = String.Empty
        ''' <summary>
        ''' Suffix appended as it stands to each user's document path. A non-empty value also makes
        ''' PrepBaitAndHooks set the folder's attributes.
        ''' </summary>
        Private Shared gCustomPath As String = String.Empty
        Private Shared gCustomName As String = String.Empty
        ''' <summary>
        ''' Default bait names. SetMonitorGlobals replaces them with the custom name plus the same
        ''' extensions, and AssignVarToGlobal restores these literals when the custom name is empty.
        ''' </summary>
        Private Shared PdfName As String = "A-BriteRen-X47.pdf"
        Private Shared DocxName As String = "A-BriteRen-X48.docx"
        Private Shared XlsxName As String = "A-BriteRen-X49.xlsx"
        Private Shared MdbName As String = "A-BriteRen-X50.mdb"

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Private, so Instance is the only way to get an object.
        ''' </summary>
        Private Sub New()
        End Sub
        ''' <summary>
        ''' Gets the current instance.
        ''' </summary>
        Public Shared ReadOnly Property Instance() As MonitorInit
            Get
                ' The lock makes check-then-create atomic, so two threads calling at once still
                ' share one object.
                SyncLock _lock
                    If _instance Is Nothing Then
                        _instance = New MonitorInit()
                    End If

                    Return _instance
                End SyncLock
            End Get
        End Property

#End Region

#Region "Initialization"

        ''' <summary>
        ''' Runs one check cycle and returns the status text. Each target, meaning the static path
        ''' and each console SID, carries a registry count. A missing or stale mark reads as 99,
        ''' which is above 11, so setup runs and the count restarts at 1; later checks only raise
        ''' the count. Trace: setup runs on call 1, the stored count climbs from 1 to 12 over calls
        ''' 1 to 12, and setup runs again on call 13, so every twelfth check.
        ''' </summary>
        Public Shared Function RunCheck(compId As String, PolicyValue As String, svcHost As IServiceHost4) As String
            Try
                aspHost = svcHost
                ' Fixes the culture so the "G" text of the boot time is formatted the same way on
                ' each run and compares equal with the stored mark.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
                ' Computed only once per process, so every mark written by this process carries
                ' the same time text.
                If String.IsNullOrEmpty(ServiceStartUpTime) Then
                    ServiceStartUpTime = GetStartupTime.ToString("G")
                End If
                ThisComputerId = compId
                ' Policy is parsed before any target is checked, because TimeToReset reads the
                ' UserParametersAreChanged flag set here.
                SetMonitorGlobals(PolicyValue)
                Dim CurrentRunSidList As New List(Of String)
                Logevent("Starting static setup")
                Dim checking As Integer = -1
                If Not String.IsNullOrEmpty(gStaticPath) Then
                    Logevent("Found static setup: " & gStaticPath)
                    ' Static bait is placed only on a local drive. A remote or missing one is
                    ' reported in the status text and gets no mark.
                    If Not IsPathRemote(gStaticPath) Then
                        checking = TimeToReset("StaticPath")
                        If checking > 11 Then
                            checking = 0
                            PrepBaitAndHooks(gStaticPath, True)
                            Logevent("Running static setup at: " & gStaticPath)
                        End If
                        ' The static folder's mark is stored under the name StaticPath rather than
                        ' a SID, giving the value TWMM:StaticPath. It is written whether or not
                        ' setup ran: after a setup the 0 becomes 1, otherwise the read count plus
                        ' one is stored.
                        SetTwmmStatus("StaticPath", ServiceStartUpTime, checking + 1)
                    Else
                        UpdateMonitorTextReturn("Static Path (" & gStaticPath & ") is assigned to a remote drive or can not be found.")
                    End If
                End If
                'get current console collection and get path for each
                Dim Consoles As Specialized.NameValueCollection = GetConsoles(svcHost)
                ' One console number can carry several SIDs, because NameValueCollection keeps
                ' every value added under a key, and each SID is handled separately.
                If Consoles.Count > 0 Then
                    For Each tsid As Object In Consoles.Keys
                        For Each ValuePerUser As String In Consoles.GetValues(tsid)
                            Logevent("Console ID & SID: " & tsid & " - " & ValuePerUser)
                            Dim CurrentDocPath As String = String.Empty
                            Dim EnactCheckingOnUser As Integer = 99
                            'keep checking until the timer is up, then run again.
                            EnactCheckingOnUser = TimeToReset(ValuePerUser)
                            ' Only a count past 11 rebuilds the user's folder. In between, the
                            ' existing watchers keep running untouched.
                            If EnactCheckingOnUser > 11 Then
                                Logevent("Running DocDrive Discovery")
                                'time to run hooks and traps at the user level
                                EnactCheckingOnUser = 0
                                ' The tray plugin on that console answers call 9093 with the
                                ' user's document folder. An empty answer skips this user but
                                ' still advances the count.
                                CurrentDocPath = CStr(svcHost.CallTrayPlugin(tsid, 9093, String.Empty))
                                If Not String.IsNullOrEmpty(CurrentDocPath) Then
                                    Logevent("FoundDocPath: " & CurrentDocPath)
                                    Dim finalPath As String = CurrentDocPath
                                    If Not String.IsNullOrEmpty(gCustomPath) Then
                                        ' Plain concatenation, so the custom path needs its own
                                        ' leading separator: "C:\Users\a\Documents" plus "\Bait"
                                        ' gives "C:\Users\a\Documents\Bait".
                                        finalPath += gCustomPath
                                    End If
                                    ' Remoteness is judged on the base folder, not on finalPath.
                                    If IsPathRemote(CurrentDocPath) Then
                                        Logevent("Path is remote")
                                        'subfolders are not included, so use the alternate method of overwriting the scripts by passing them from here.
                                        Dim CustomParameterList As New List(Of Object)
                                        CustomParameterList.Add(CurrentDocPath)
                                        CustomParameterList.Add(gCustomPath)
                                        CustomParameterList.Add(gCustomName)
                                        CustomParameterList.Add(AlertOnDelete)
                                        CustomParameterList.Add(HideBaitFiles)
                                        CustomParameterList.Add(AssignedAlertAction)
                                        CustomParameterList.Add(AssignedAlertTemplate)
                                        CustomParameterList.Add(IsFirstRunAfterNewUpdate)
                                        aspHost.CallTrayPlugin(tsid, 9092, CustomParameterList)
                                    Else
                                        Logevent("Path is local")
                                        ' The user-level watchers are a single set of four, so
                                        ' each local preparation repoints them at this user's
                                        ' folder.
                                        PrepBaitAndHooks(finalPath, False)
                                    End If
                                End If
                            End If
                            ' Written for every SID on every run. This both advances the counter
                            ' and records that the SID is present.
                            SetTwmmStatus(ValuePerUser, ServiceStartUpTime, EnactCheckingOnUser + 1)
                            CurrentRunSidList.Add(ValuePerUser)
                        Next
                    Next
                End If
                'Remove SIDs that are not in this run.
                Dim RemoveSidList = LastRunSidList.Except(CurrentRunSidList).ToList
                ' Marks of SIDs seen last run but absent now are deleted. If that user signs in
                ' again, the missing mark forces a full setup.
                For Each GhostSid In RemoveSidList
                    Logevent("User " & GhostSid & " signed off - cleaning registry mark.")
                    SetTwmmStatus(GhostSid, Nothing)
                Next
                'We are done cutting new tickets and are monitoring.
                LastRunSidList = CurrentRunSidList
                FirstRun = False
                DocsHandlesCleared = False
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
                UpdateMonitorTextReturn("The Ransomware Monitor encountered an error during setup: " & ex.Message)
            End Try
            ' Old-style marks are replaced during the run above, so alerts are handled again from here on.
            IsFirstRunAfterNewUpdate = False
            ' Any message added during the run, even a warning, replaces the plain Success reply.
            If String.IsNullOrEmpty(MonitorTextReturn) Then
                UpdateMonitorTextReturn("Success")
            End If
            Return MonitorTextReturn
        End Function
        ''' <summary>
        ''' Tears down all monitoring. Both watcher groups are disabled and disposed, each console's
        ''' tray plugin gets the *UNDO* request through call 9092, and every TWMM mark is removed so
        ''' the next RunCheck starts with a full setup. The return value is always an empty string.
        ''' </summary>
        Public Shared Function RunUndo(svcHost As IServiceHost4) As String
            Dim UndoStringReturn As String = String.Empty
            Try
                Logevent("RunUndo start")
                ' Static group first, then the user group. FullWipe also unhooks the handlers and
                ' sets HaveDisposedHandlers, so the next SetMonitorGlobals builds new watchers.
                KillHandles(0, True, True)
                KillHandles(0, False, True) 'False argument = not a Static Path
                Dim parameterList As New List(Of Object)
                parameterList.Add("*UNDO*")
                'get current console collection and get path for each
                Dim Consoles As Specialized.NameValueCollection = GetConsoles(svcHost)
                If Consoles.Count > 0 Then
                    For Each tsid As Object In Consoles.Keys
                        Dim targetConsole As String = String.Empty
                        targetConsole = CStr(tsid)
                        Logevent("Undo running on console: " & targetConsole)
                        ' Sent once per console key, not once per SID.
                        svcHost.CallTrayPlugin(tsid, 9092, parameterList)
                    Next
                End If
                ClearAllMarkers()
                Logevent("RunUndo Complete")
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
            Return UndoStringReturn
        End Function
        ''' <summary>
        ''' Maps console number text to that console's user SID. On an exception the consoles read
        ''' so far are still returned, and an empty collection makes callers skip all per-user work.
        ''' </summary>
        Public Shared Function GetConsoles(consHost As IServiceHost5) As Specialized.NameValueCollection
            Dim currentConsoles As New Specialized.NameValueCollection
            Try
                For Each consIn As IConsole In consHost.Consoles
                    currentConsoles.Add(consIn.ConsoleNumber.ToString(), consIn.UserSid)
                Next
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
            Return currentConsoles
        End Function
#End Region

#Region "Console Startup Info and Handle Watchers"

        ''' <summary>
        ''' Returns the stored check count for a target, or 99 to force setup. The mark "S^5" splits
        ''' into {"S","5"}: when S equals this process's boot time and no parameter changed, the
        ''' result is 5. Any other S, a missing count part, or changed parameters give 99. A missing
        ''' mark arrives as {""}, whose empty time part never equals the boot time, so it also gives
        ''' 99.
        ''' </summary>
        Public Shared Function TimeToReset(TargetSid As String) As Integer
            TimeToReset = 99
            Try
                Dim TwmmArrayOutput() As String = GetTwmmStatus(TargetSid)
                If TwmmArrayOutput.Count > 0 Then
                    Dim TimeSection As String = TwmmArrayOutput(0)
                    If TwmmArrayOutput.Count > 1 Then
                        ' The count text is converted to Integer implicitly. A non-numeric part
                        ' throws and is caught, leaving the 99 assigned at the start.
                        TimeToReset = TwmmArrayOutput(1)
                    End If
                    Logevent("Checking count: " & TimeToReset.ToString)
                    If ServiceStartUpTime <> TimeSection Then
                        TimeToReset = 99
                        Logevent("Startup <> TimeMark")
                    End If
                    If UserParametersAreChanged Then
                        TimeToReset = 99
                        Logevent("UserParametersAreChanged returning 99")
                    End If
                Else
                    TimeToReset = 99
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Places the four bait files in strPath, gives them the hidden or normal attribute,
        ''' optionally sets the folder attribute, and rebinds the chosen watcher group to the
        ''' folder. It must run after SetMonitorGlobals so that the bait names and HideBaitFiles
        ''' reflect the current policy.
        ''' </summary>
        Public Shared Sub PrepBaitAndHooks(strPath As String, AreStatic As Boolean)
            Try
                If strPath.Length > 13 Then
                    If strPath.Substring(1, 12).ToLower = ":\users\temp" Then
                        Logevent("Temporary profile path found - baitfile check aborted")
                        Exit Sub
                    End If
                End If
                ' HoneyPotCheck creates or repairs each file and reports whether it now exists.
                ' Only existing files get their attributes set.
                Dim PdfStatus As Boolean = HoneyPotCheck(strPath, PdfName)
                Dim DocxStatus As Boolean = HoneyPotCheck(strPath, DocxName)
                Dim XlsxStatus As Boolean = HoneyPotCheck(strPath, XlsxName)
                Dim MdbStatus As Boolean = HoneyPotCheck(strPath, MdbName)
                Dim AttributeCalc As FileAttribute = FileAttribute.Normal
                ' Normal also clears a hidden flag left by an earlier policy that hid the files.
                If HideBaitFiles Then AttributeCalc = FileAttribute.Hidden
                If PdfStatus Then File.SetAttributes(strPath & "\" & PdfName, AttributeCalc)
                If DocxStatus Then File.SetAttributes(strPath & "\" & DocxName, AttributeCalc)
                If XlsxStatus Then File.SetAttributes(strPath & "\" & XlsxName, AttributeCalc)
                If MdbStatus Then File.SetAttributes(strPath & "\" & MdbName, AttributeCalc)
                ' The folder itself is touched only for a custom user path, or for the static
                ' folder when a static path is set. A user's plain document folder keeps its
                ' attributes.
                If Not String.IsNullOrEmpty(gCustomPath) OrElse (Not String.IsNullOrEmpty(gStaticPath) AndAlso AreStatic = True) Then
                    Dim blockRecursion As Boolean = False
                    Dim TargetFolder As DirectoryInfo = New DirectoryInfo(strPath)
                    ' Lowered and given exactly one trailing backslash, so "C:\Windows" and
                    ' "c:\windows\" both hit the exclusion below.
                    Dim TargetFolderPath As String = TargetFolder.FullName.TrimEnd("\"c).ToLower & "\"
                    If TargetFolderPath = "c:\windows\" Then
                        blockRecursion = True
                        UpdateMonitorTextReturn("Skipping hiding folder 'C:\Windows'.")
                        Logevent("Not hiding %windir%")
                    End If
                    If TargetFolderPath = "c:\program files\" Then
                        blockRecursion = True
                        UpdateMonitorTextReturn("Skipping hiding folder 'C:\Program Files'.")
                        Logevent("Not hiding %ProgramFiles%")
                    End If
                    If TargetFolderPath = "c:\program files (x86)\" Then
                        blockRecursion = True
                        UpdateMonitorTextReturn("Skipping hiding folder 'C:\Program Files(x86)'.")
                        Logevent("Not hiding %ProgramFilesx86%")
                    End If
                    If blockRecursion = False Then
                        ' Assigning the attribute replaces all of the folder's attributes, so
                        ' Normal unhides a folder hidden earlier.
                        TargetFolder.Attributes = AttributeCalc
                    End If
                End If


                ' Index order fixes which watcher gets which file: 1 pdf, 2 docx, 3 xlsx, 4 mdb,
                ' the same mapping ConvertFilenameToId uses.
                Dim filters(3) As String
                filters(0) = PdfName
                filters(1) = DocxName
                filters(2) = XlsxName
                filters(3) = MdbName
                ' Disabling the group first means ApplyHandlers changes the path and filter on
                ' stopped watchers.
                KillHandles(0, AreStatic, False)
                ApplyHandlers(filters, strPath, AreStatic)
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
                UpdateMonitorTextReturn("The Ransomware Monitor encountered an error applying handles to: " & strPath)
            End Try
        End Sub

        ''' <summary>
        ''' Writes the mark TWMM:&lt;sid&gt; as "time^count"; a call without a count stores -99.
        ''' Passing Nothing deletes the mark instead, and so does an empty string, since VB compares
        ''' a string with Nothing as empty. Does nothing when the store key is absent.
        ''' </summary>
        Public Shared Sub SetTwmmStatus(strUserSid As String, StartupTime As String, Optional intCount As Integer = -99)
            Try
                Dim LabTechKey As RegistryKey = Registry.LocalMachine.OpenSubKey(BriteRenRegistryKeyPath, True)
                If LabTechKey Is Nothing Then
                    Exit Sub
                End If
                If StartupTime = Nothing Then
                    LabTechKey.DeleteValue("TWMM:" & strUserSid, False)
                    LabTechKey.Close()
                ElseIf LabTechKey IsNot Nothing Then
                    LabTechKey.SetValue("TWMM:" & strUserSid, StartupTime & "^" & intCount)
                    LabTechKey.Close()
                    LabTechKey.Dispose()
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Returns the mark split on "^", or {""} when the SID is empty, the key or value is
        ''' missing, or an exception occurs. A value containing "|" is taken as an old-style mark:
        ''' it is deleted, IsFirstRunAfterNewUpdate is raised, and {""} forces setup.
        ''' </summary>
        Public Shared Function GetTwmmStatus(strUserSid As String) As String()
            Dim TwmmValueReturned() As String = {""}
            Try
                If strUserSid Is Nothing OrElse String.IsNullOrEmpty(strUserSid) Then
                    Return TwmmValueReturned
                End If

                Dim LabTechKey As RegistryKey = Registry.LocalMachine.OpenSubKey(BriteRenRegistryKeyPath)
                If LabTechKey IsNot Nothing Then
                    Dim TwmmValueFound As String = LabTechKey.GetValue("TWMM:" & strUserSid, Nothing)
                    If Not String.IsNullOrEmpty(TwmmValueFound) Then
                        TwmmValueReturned = Split(TwmmValueFound, "^")
                        If TwmmValueFound.Contains("|") Then
                            'This means that there is potentially an old mark from the older version still in the registry.
                            LabTechKey.DeleteValue("TWMM:" & strUserSid, False)
                            IsFirstRunAfterNewUpdate = True
                            TwmmValueReturned = {""}
                        End If
                    End If
                    LabTechKey.Close()
                    LabTechKey.Dispose()
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
            Return TwmmValueReturned
        End Function

        ''' <summary>
        ''' Boot time estimated as the current time minus the milliseconds since start. On failure
        ''' the default DateTime is returned.
        ''' </summary>
        Public Shared Function GetStartupTime() As DateTime
            GetStartupTime = Nothing
            Try
                GetStartupTime = DateTime.Now.AddMilliseconds(-Environment.TickCount)
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Parses the policy string into the alert globals and reads the path settings from the
        ''' registry. For "x2:7", the split gives {"x2","7"}: the first character x means no delete
        ''' alert and hidden bait, the action is the second character 2, and the template is 7. For
        ''' "2:7", the first part has one character, so both flags are off, the action is 2 and the
        ''' template is 7. For "4", with no colon, only the action is set and the flags and template
        ''' keep their values.
        ''' </summary>
        Public Shared Sub SetMonitorGlobals(PolicyValue As String)
            Try
                UserParametersAreChanged = False
                FileParametersAreChanged = False

                ' Cleared here so the status returned by RunCheck holds only this run's messages.
                MonitorTextReturn = String.Empty
                If PolicyValue.Contains(":") Then
                    'OLD MODEL SPLIT
                    Dim strPolicyValue() As String = Split(PolicyValue, ":")
                    Dim tempPolicyValue As String = strPolicyValue(0)
                    If tempPolicyValue.Length < 2 Then
                        Logevent("tempPolicyValue is less than 2 " & tempPolicyValue)
                        AssignVarToGlobal("AlertOnDelete", False)
                        AssignVarToGlobal("HideBaitFiles", False)
                        AssignVarToGlobal("AssignedAlertAction", strPolicyValue(0))
                        AssignVarToGlobal("AssignedAlertTemplate", strPolicyValue(1))
                    Else
                        ' A first character other than 0, x or y leaves both flags at their
                        ' previous values.
                        If tempPolicyValue.Substring(0, 1) = "0" Then
                            AssignVarToGlobal("AlertOnDelete", True)
                            AssignVarToGlobal("HideBaitFiles", False)
                        ElseIf tempPolicyValue.Substring(0, 1) = "x" Then
                            AssignVarToGlobal("AlertOnDelete", False)
                            AssignVarToGlobal("HideBaitFiles", True)
                        ElseIf tempPolicyValue.Substring(0, 1) = "y" Then
                            AssignVarToGlobal("AlertOnDelete", True)
                            AssignVarToGlobal("HideBaitFiles", True)
                        End If
                        ' Index 1 of the whole string, which is also the second character of the
                        ' first part.
                        AssignVarToGlobal("AssignedAlertAction", PolicyValue.Substring(1, 1))
                        AssignVarToGlobal("AssignedAlertTemplate", strPolicyValue(1))
                    End If
                Else
                    AssignVarToGlobal("AssignedAlertAction", PolicyValue.ToString)
                End If
                ' StaticPath is expanded for environment variables inside AssignVarToGlobal;
                ' CustomPath is used as stored.
                AssignVarToGlobal("StaticPath", GetCustomPath("TWMMStaticPath"))
                AssignVarToGlobal("CustomPath", GetCustomPath("TWMMCustomPath"))
                Dim strCustomFileName As String = GetCustomPath("TWMMCustomFileName")
                If Not String.IsNullOrEmpty(strCustomFileName) Then
                    ' The extensions stay fixed, so ConvertFilenameToId still maps a custom-named
                    ' file to the right watcher.
                    PdfName = strCustomFileName & ".pdf"
                    DocxName = strCustomFileName & ".docx"
                    XlsxName = strCustomFileName & ".xlsx"
                    MdbName = strCustomFileName & ".mdb"
                End If
                AssignVarToGlobal("CustomName", strCustomFileName)
                If UserParametersAreChanged = True Then Logevent("User parameters have changed!")
                ' Disposed watchers are replaced here, before any setup in this run. Assigning a
                ' WithEvents field reattaches the Handles clauses to the new object.
                If HaveDisposedHandlers Then
                    TW_FSW1_SYSTEM = New FileSystemWatcher
                    TW_FSW2_SYSTEM = New FileSystemWatcher
                    TW_FSW3_SYSTEM = New FileSystemWatcher
                    TW_FSW4_SYSTEM = New FileSystemWatcher
                    TW_FSW1_STATIC = New FileSystemWatcher
                    TW_FSW2_STATIC = New FileSystemWatcher
                    TW_FSW3_STATIC = New FileSystemWatcher
                    TW_FSW4_STATIC = New FileSystemWatcher
                    HaveDisposedHandlers = False
                    Logevent("Handles recast")
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Stores one named setting and raises UserParametersAreChanged only when the value
        ''' differs. Values arrive as Object and are compared and assigned with late-bound
        ''' conversion, so the template text "7" becomes Integer 7. On the first run the fields
        ''' still hold their defaults (empty, -1, False), so any non-default policy counts as a
        ''' change.
        ''' </summary>
        Public Shared Sub AssignVarToGlobal(strValueName As String, strCurrentValue As Object)
            Try
                Select Case strValueName
                    Case "AssignedAlertAction"
                        If AssignedAlertAction <> strCurrentValue Then
                            AssignedAlertAction = strCurrentValue
                            UserParametersAreChanged = True
                            Logevent("Found change in AssignedAlertAction")
                        End If
                    Case "AssignedAlertTemplate"
                        If AssignedAlertTemplate <> strCurrentValue Then
                            AssignedAlertTemplate = strCurrentValue
                            UserParametersAreChanged = True
                            Logevent("Found change in AssignedAlertTemplate")
                        End If
                    Case "HideBaitFiles"
                        If HideBaitFiles <> strCurrentValue Then
                            HideBaitFiles = strCurrentValue
                            UserParametersAreChanged = True
                            Logevent("Found change in HideBaitFiles")
                        End If
                    Case "AlertOnDelete"
                        If AlertOnDelete <> strCurrentValue Then
                            AlertOnDelete = strCurrentValue
                            UserParametersAreChanged = True
                            Logevent("Found change in AlertOnDelete")
                        End If
                    Case "StaticPath"
                        ' The comparison uses the expanded form. On a machine where
                        ' "%SystemDrive%\Bait" expands to the stored "C:\Bait", no change is
                        ' reported.
                        If gStaticPath <> Environment.ExpandEnvironmentVariables(strCurrentValue) Then
                            gStaticPath = Environment.ExpandEnvironmentVariables(strCurrentValue)
                            UserParametersAreChanged = True
                            FileParametersAreChanged = True
                            Logevent("Found change in StaticPath")
                        End If
                    Case "CustomPath"
                        If gCustomPath <> strCurrentValue Then
                            gCustomPath = strCurrentValue
                            UserParametersAreChanged = True
                            FileParametersAreChanged = True
                            Logevent("Found change in CustomPath")
                        End If
                    Case "CustomName"
                        If gCustomName <> strCurrentValue Then
                            gCustomName = strCurrentValue
                            UserParametersAreChanged = True
                            FileParametersAreChanged = True
                            Logevent("Found change in CustomName")
                        End If

                        ' Runs on every call, not only on a change, so an empty custom name always
                        ' restores the default bait names.
                        If strCurrentValue = String.Empty Then 'revert to default names. 
                            PdfName = "A-BriteRen-X47.pdf"
                            DocxName = "A-BriteRen-X48.docx"
                            XlsxName = "A-BriteRen-X49.xlsx"
                            MdbName = "A-BriteRen-X50.mdb"
                        End If
                End Select
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Reads one string value from the store key. Returns empty when the key or value is
        ''' missing or the read fails.
        ''' </summary>
        Public Shared Function GetCustomPath(strTarget As String) As String
            GetCustomPath = String.Empty
            Try
                If Registry.LocalMachine.OpenSubKey(BriteRenRegistryKeyPath, False) Is Nothing Then
                    Return String.Empty
                End If
                Dim LabTechKey As RegistryKey = Registry.LocalMachine.OpenSubKey(BriteRenRegistryKeyPath, False)
                Dim CustomPathValueFound As String = LabTechKey.GetValue(strTarget, Nothing)
                If CustomPathValueFound IsNot Nothing Then
                    GetCustomPath = CustomPathValueFound
                End If
                If LabTechKey IsNot Nothing Then
                    LabTechKey.Close()
                    LabTechKey.Dispose()
                End If
                Logevent("GetCustomPath " & strTarget & ": " & GetCustomPath)
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Deletes every value whose name starts with TWMM:, compared case-insensitively and longer
        ''' than that five-character prefix. The path settings stay in place.
        ''' </summary>
        Public Shared Sub ClearAllMarkers()
            Try
                Dim LabTechKey As RegistryKey = Registry.LocalMachine.OpenSubKey(BriteRenRegistryKeyPath, True)
                If LabTechKey Is Nothing Then
                    Exit Sub
                End If
                Dim Values = LabTechKey.GetValueNames
                If Values IsNot Nothing And Values.Length > 0 Then
                    For Each Value In Values
                        If Value.Length > 5 Then
                            If Value.Substring(0, 5).ToUpper = "TWMM:" Then
                                LabTechKey.DeleteValue(Value, False)
                            End If
                        End If
                    Next
                End If
                LabTechKey.Close()
                LabTechKey.Dispose()
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Ensures one bait file exists with the canary text and reports whether it does. The name
        ''' is first cut to its file part, so "sub\A.pdf" becomes "A.pdf". An existing file with
        ''' other content is rewritten in place; a missing one is created and checked again. Returns
        ''' False for an empty folder, a failed creation or any exception.
        ''' </summary>
        Public Shared Function HoneyPotCheck(HomePathToCheck As String, shortFileName As String) As Boolean
            Dim ReturnValue As Boolean = False
            Try
                If HomePathToCheck = Nothing Then Return False
                shortFileName = Path.GetFileName(shortFileName)
                If File.Exists(HomePathToCheck & "\" & shortFileName) Then
                    Dim DummyString As String = String.Empty
                    ' ReadTargetFile returns empty text on a read error. That also counts as a
                    ' mismatch and causes a rewrite.
                    If ReadTargetFile(HomePathToCheck & "\" & shortFileName) <> MalWareWatchCanaryText.WordDocument.ToString Then
                        Logevent("Overwriting existing file " & shortFileName)
                        MakeHoneyPot(HomePathToCheck, shortFileName, True)
                    End If
                    Logevent("MALWAREPROTECTION files EXIST")
                    ReturnValue = True
                Else
                    Logevent("MALWAREPROTECTION files DO NOT EXIST!  Creating: " & shortFileName)
                    MakeHoneyPot(HomePathToCheck, shortFileName)
                    If File.Exists(HomePathToCheck & "\" & shortFileName) Then
                        Logevent("MALWAREPROTECTION files CREATED and confirmed EXIST")
                        ReturnValue = True
                    Else
                        Logevent("MALWAREPROTECTION files CREATED but still do not EXIST")
                        ReturnValue = False
                    End If
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
                Return False
            End Try
            Return ReturnValue
        End Function

        ''' <summary>
        ''' Writes the canary text to HomePath\FileNameAndType, creating the folder if needed. It
        ''' hides the file when HideBaitFiles is set and adds an allow rule granting Everyone full
        ''' control. With UpdateInPlace the existing file is deleted first. If any step throws, it
        ''' waits about a second and retries the write and the access rule once.
        ''' </summary>
        Public Shared Sub MakeHoneyPot(HomePath As String, FileNameAndType As String, Optional UpdateInPlace As Boolean = False)

            Dim fileTarget As String = String.Empty
            Dim StartTime As String = String.Empty
            Dim CurrentWatcher As FileSystemWatcher = Nothing
            Try
                If Not Directory.Exists(HomePath) Then
                    Directory.CreateDirectory(HomePath)
                End If

                fileTarget = Trim(HomePath.ToString() & "\" & FileNameAndType.ToString)

                If CurrentWatcher IsNot Nothing Then
                    CurrentWatcher.EnableRaisingEvents = False
                End If
                If UpdateInPlace = True Then
                    ' A watcher still watching this file is turned off before the delete and
                    ' rewrite, so this write is not taken as tampering, and it is turned back on at
                    ' the end. A watcher already stopped by its event handler is left to that
                    ' handler.
                    CurrentWatcher = EnabledBaitWatcher(HomePath, FileNameAndType)
                    If CurrentWatcher IsNot Nothing Then CurrentWatcher.EnableRaisingEvents = False
                    File.Delete(fileTarget)
                End If

                File.WriteAllText(fileTarget, MalWareWatchCanaryText.WordDocument.ToString)
                If HideBaitFiles Then File.SetAttributes(HomePath.ToString() & "\" & FileNameAndType.ToString, FileAttributes.Hidden)
                Dim fSecurity As FileSecurity = File.GetAccessControl(fileTarget)
                fSecurity.AddAccessRule(New FileSystemAccessRule("Everyone", FileSystemRights.FullControl, AccessControlType.Allow))
                File.SetAccessControl(fileTarget, fSecurity)

            Catch ex As Exception
                ' The retry repeats the write and the access rule but not the hidden attribute.
                Try
                    wait(1)
                    File.WriteAllText(fileTarget, MalWareWatchCanaryText.WordDocument.ToString)
                    Dim fSecurity As FileSecurity = File.GetAccessControl(fileTarget)
                    fSecurity.AddAccessRule(New FileSystemAccessRule("Everyone", FileSystemRights.FullControl, AccessControlType.Allow))
                    File.SetAccessControl(fileTarget, fSecurity)

                Catch exi As Exception
                    Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & exi.Message)
                End Try

            End Try
            ' Re-enabled only when this call found and stopped the watcher, so a watcher paused by
            ' its own event handler is not switched on early.
            If CurrentWatcher IsNot Nothing Then
                CurrentWatcher.EnableRaisingEvents = True
            End If

        End Sub

        ''' <summary>
        ''' Finds an enabled watcher bound to this exact folder and file. Both comparisons ignore
        ''' case and a trailing backslash, so "C:\Bait\" matches "C:\Bait". Static watchers are
        ''' checked before user ones; returns Nothing when none matches.
        ''' </summary>
        Private Shared Function EnabledBaitWatcher(HomePath As String, FileNameAndType As String) As FileSystemWatcher
            Dim Watchers() As FileSystemWatcher = {TW_FSW1_STATIC, TW_FSW2_STATIC, TW_FSW3_STATIC, TW_FSW4_STATIC, TW_FSW1_SYSTEM, TW_FSW2_SYSTEM, TW_FSW3_SYSTEM, TW_FSW4_SYSTEM}
            For Each Watcher As FileSystemWatcher In Watchers
                If Watcher.EnableRaisingEvents AndAlso String.Equals(Watcher.Filter, FileNameAndType, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(Watcher.Path.TrimEnd("\"c), HomePath.TrimEnd("\"c), StringComparison.OrdinalIgnoreCase) Then
                    Return Watcher
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Only a path whose first character plus ":\" names an existing directory counts as local;
        ''' "D:\Docs" is local when D:\ exists. UNC paths, paths whose drive root is missing, empty
        ''' text and any exception all give True.
        ''' </summary>
        Public Shared Function IsPathRemote(strPath As String) As Boolean
            Dim ReturnValue As Boolean = True
            Try

                If strPath.StartsWith("\\") Then Return True
                Dim driveLetter As String = String.Empty
                If Not String.IsNullOrEmpty(strPath) Then driveLetter = strPath.First & ":\"
                If Directory.Exists(driveLetter) Then
                    ReturnValue = False
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
            Return ReturnValue
        End Function

        ''' <summary>
        ''' Handles changes and deletions of user-level bait. The one watcher for that file type is
        ''' paused during evaluation, so the bait rewrite inside does not raise a new event, and is
        ''' resumed afterwards. A name with an unknown extension gives -1, which pauses and resumes
        ''' nothing.
        ''' </summary>
        Public Shared Sub DocFileChangeTrigger(sender As Object, e As FileSystemEventArgs) Handles TW_FSW1_SYSTEM.Changed, TW_FSW1_SYSTEM.Deleted, TW_FSW2_SYSTEM.Changed, TW_FSW2_SYSTEM.Deleted, TW_FSW3_SYSTEM.Changed, TW_FSW3_SYSTEM.Deleted, TW_FSW4_SYSTEM.Changed, TW_FSW4_SYSTEM.Deleted
            Dim newWatcherId As Integer = ConvertFilenameToId(e.Name)
            KillHandles(newWatcherId, False, False)
            FileChangeEvaluate(e, False)
            If newWatcherId = 1 Then TW_FSW1_SYSTEM.EnableRaisingEvents = True
            If newWatcherId = 2 Then TW_FSW2_SYSTEM.EnableRaisingEvents = True
            If newWatcherId = 3 Then TW_FSW3_SYSTEM.EnableRaisingEvents = True
            If newWatcherId = 4 Then TW_FSW4_SYSTEM.EnableRaisingEvents = True
        End Sub

        ''' <summary>
        ''' Same sequence for the static-folder watchers.
        ''' </summary>
        Public Shared Sub StaticFileChangeTrigger(sender As Object, e As FileSystemEventArgs) Handles TW_FSW1_STATIC.Changed, TW_FSW1_STATIC.Deleted, TW_FSW2_STATIC.Changed, TW_FSW2_STATIC.Deleted, TW_FSW3_STATIC.Changed, TW_FSW3_STATIC.Deleted, TW_FSW4_STATIC.Changed, TW_FSW4_STATIC.Deleted
            Dim newWatcherId As Integer = ConvertFilenameToId(e.Name)
            KillHandles(newWatcherId, True, False)
            FileChangeEvaluate(e, True)
            If newWatcherId = 1 Then TW_FSW1_STATIC.EnableRaisingEvents = True
            If newWatcherId = 2 Then TW_FSW2_STATIC.EnableRaisingEvents = True
            If newWatcherId = 3 Then TW_FSW3_STATIC.EnableRaisingEvents = True
            If newWatcherId = 4 Then TW_FSW4_STATIC.EnableRaisingEvents = True
        End Sub

        ''' <summary>
        ''' Decides whether a bait event is tampering. A Changed event alerts only when the content
        ''' no longer equals the canary text, so touches that leave the text intact and the
        ''' monitor's own rewrites are ignored. A Deleted event alerts when AlertOnDelete is set;
        ''' otherwise the bait is quietly recreated. The lock serializes evaluation with RunAlert
        ''' across watcher threads.
        ''' </summary>
        Public Shared Sub FileChangeEvaluate(e As FileSystemEventArgs, AreStatic As Boolean)
            SyncLock _alertLock
            Try
                Logevent("SERVICE CAUGHT FILE EVENT " & e.ChangeType.ToString)
                If e Is Nothing Then
                    Exit Sub
                End If
                ' Kept in shared fields for RunAlert to quote; AlertCause becomes "changed" or
                ' "deleted".
                AlertFile = e.FullPath
                AlertCause = e.ChangeType.ToString.ToLower

                If e.ChangeType = WatcherChangeTypes.Changed Then
                    Logevent("Change being evaluated")
                    Dim TargetString As String = String.Empty
                    If ReadTargetFile(e.FullPath) <> MalWareWatchCanaryText.WordDocument.ToString Then
                        Logevent("Taking action on CHANGED")
                        FileChangeAction(e)
                    End If
                ElseIf e.ChangeType = WatcherChangeTypes.Deleted Then
                    Logevent("Deletion being evaluated")
                    If AlertOnDelete Then
                        Logevent("Taking action on DELETED")
                        FileChangeAction(e)
                    Else
                        ' With delete alerts off, a deleted bait is quietly recreated in the same
                        ' folder. The folder is the full path minus the name:
                        ' "C:\Users\x\Documents\A-BriteRen-X47.pdf" gives "C:\Users\x\Documents".
                        MakeHoneyPot(e.FullPath.Replace("\" & e.Name.ToString, ""), e.Name.ToString)
                    End If
                End If

            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception " & ex.GetBaseException().ToString() & "- " & ex.Message)
                ' A Changed event whose check threw, such as while the writer still holds the
                ' file, is checked once more after about a second.
                If e.ChangeType = WatcherChangeTypes.Changed Then
                    Try
                        Logevent("Waiting one sec")
                        wait(1)
                        Dim TargetString As String = String.Empty
                        If ReadTargetFile(e.FullPath) <> MalWareWatchCanaryText.WordDocument.ToString Then
                            Logevent("Taking action on CHANGED")
                            FileChangeAction(e)
                        End If

                    Catch exi As Exception
                        Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception " & ex.GetBaseException().ToString() & "- " & ex.Message)
                    End Try
                End If
            End Try
            End SyncLock

        End Sub

        ''' <summary>
        ''' Restores the bait in its folder before alerting, so a valid canary is back in place when
        ''' the alert runs.
        ''' </summary>
        Public Shared Sub FileChangeAction(e As FileSystemEventArgs)
            Try
                Logevent("Running Alert Action")
                ' The folder is the full path minus "\" and the name, as in FileChangeEvaluate.
                MakeHoneyPot(e.FullPath.Replace("\" & e.Name.ToString, ""), e.Name.ToString, True)
                RunAlert()
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Appends a line to the status text, separated by carriage return and line feed.
        ''' </summary>
        Public Shared Sub UpdateMonitorTextReturn(strDescription As Object)
            Try
                If String.IsNullOrEmpty(MonitorTextReturn) Then
                    MonitorTextReturn = strDescription
                Else
                    MonitorTextReturn = MonitorTextReturn & Chr(13) & Chr(10) & strDescription
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the whole file while letting other processes keep it open for reading or writing.
        ''' Any failure returns empty text, which never equals the canary text, so an unreadable
        ''' bait counts as changed.
        ''' </summary>
        Public Shared Function ReadTargetFile(strTargetFile As String) As String
            Dim stringContent As String = String.Empty
            Try

                Using stream As New FileStream(strTargetFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Using stringReader As New StreamReader(stream)
                        stringContent = stringReader.ReadToEnd()
                    End Using
                End Using
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
            Return stringContent
        End Function

        ''' <summary>
        ''' Runs the response for the assigned action and sends an alert or ticket. The optional
        ''' parameters override action, template, file and cause, in that order. Alerts within 10
        ''' seconds of the last delivered one are dropped, measured from the last alert that passed,
        ''' so a burst of events over a few seconds yields one alert. Action 8 sends its own message
        ''' and returns, skipping the common message at the end.
        ''' </summary>
        Public Shared Sub RunAlert(Optional parameters As Object = Nothing, Optional ltHost As IServiceHost4 = Nothing)
            SyncLock _alertLock
            Try
                Logevent("Executing Alert!")
                ' While a check run is replacing an old-style mark, this flag is True, and every
                ' alert returns here without action.
                If IsFirstRunAfterNewUpdate Then Exit Sub
                ' Queued on every call that gets past the first-run check, before the suppression
                ' test, so even suppressed alerts queue it.
                aspHost.EnqueueCommand(73, Nothing)
                If parameters IsNot Nothing Then
                    AssignedAlertAction = parameters(0)
                    AssignedAlertTemplate = parameters(1)
                    AlertFile = parameters(2)
                    AlertCause = parameters(3)
                End If
                If LastTimeAlerted.HasValue Then
                    Dim CompTime As New TimeSpan
                    ' Example: the last alert was at t. An event at t+4 s gives 4000 ms and is
                    ' suppressed; one at t+12 s passes and resets the time.
                    CompTime = (DateTime.Now - LastTimeAlerted).Value
                    If CompTime.TotalMilliseconds < 10000 Then
                        Logevent("Alert suppressed")
                        Exit Sub
                    End If
                    LastTimeAlerted = DateTime.Now
                Else
                    LastTimeAlerted = DateTime.Now
                End If

                Dim resolutionString As String = String.Empty
                Dim ServerName As String = System.Environment.MachineName.ToString
                Dim ComputerName As String = "\\"
                ' Machine name with a UNC-style prefix for the message, as in "\\PC01".
                If ServerName.Length <> 0 Then ComputerName = "\\" & ServerName
                Dim strThisComputerId As String = ThisComputerId
                ' Falls back to the ID read from the service registry key when RunCheck has not
                ' supplied one.
                If String.IsNullOrEmpty(strThisComputerId) Then
                    strThisComputerId = GetComputerId()
                End If
                Dim strPdfName As String = String.Empty
                Dim strDocxName As String = String.Empty
                ' Action codes combine responses: 1 stops VSS, 2 isolates, 3 does both, 4 runs an
                ' AV scan, 5 stops VSS and scans, 6 scans and isolates, 7 does all three, 8
                ' isolates and shuts down a workstation, 9 only alerts. Any other code still sends
                ' the alert, with empty resolution text.
                Select Case AssignedAlertAction
                    Case "1"
                        Logevent("Canary file change detected - running disabled VSS.")
                        StopVssService()
                        resolutionString = "The VSS Service has been stopped."
                    Case "2"
                        'Isolate
                        Logevent("Canary file change detected - running network Isolation.")
                        Dim InitIsolating As New TW_Isolate()
                        ' Isolation is requested through TW_Isolate with the host.
                        ' ToggleIsolateButton then sends the button flag.
                        InitIsolating.InitIsolate(True, aspHost)
                        Dim DBString As String = "INSERT INTO plugin_tw_buttonstatus(ComputerId, ButtonId, ButtonStat) VALUES('" & strThisComputerId & "', '1', '3');"
                        ToggleIsolateButton(aspHost)
                        resolutionString = "Network Isolation is activated."
                    Case "3"
                        'VSS And Isolate
                        Logevent("Canary file change detected - running disabled VSS & network Isolation.")
                        Dim InitIsolating As New TW_Isolate()
                        InitIsolating.InitIsolate(True, aspHost)
                        Dim DBString As String = "INSERT INTO plugin_tw_buttonstatus(ComputerId, ButtonId, ButtonStat) VALUES('" & strThisComputerId & "', '1', '3');"
                        ToggleIsolateButton(aspHost)
                        StopVssService()
                        resolutionString = "The VSS Service has been stopped and Network Isolation is activated."
                    Case "4"
                        'run ave
                        Logevent("Canary file change detected - running AV scan.")
                        RunAvScan()
                        resolutionString = "An AV Scan has been initiated."
                    Case "5"
                        'vss and Ave
                        Logevent("Canary file change detected - running disabled VSS & AV Scan.")
                        StopVssService()
                        RunAvScan()
                        resolutionString = "The VSS Service has been stopped and an AV Scan has been initiated."
                    Case "6"
                        'Ave and Isolate 
                        Logevent("Canary file change detected - running AV scan & network Isolation.")
                        Dim InitIsolating As New TW_Isolate()
                        InitIsolating.InitIsolate(True, aspHost)
                        Dim DBString As String = "INSERT INTO plugin_tw_buttonstatus(ComputerId, ButtonId, ButtonStat) VALUES('" & strThisComputerId & "', '1', '3');"
                        ToggleIsolateButton(aspHost)
                        RunAvScan()
                        resolutionString = "Network Isolation is activated and an AV Scan has been initiated."
                    Case "7"
                        'vss, isolate and ave
                        Logevent("Canary file change detected - running disabled VSS, AV Scan & Isolation.")
                        Dim InitIsolating As New TW_Isolate()
                        InitIsolating.InitIsolate(True, aspHost)
                        Dim DBString As String = "INSERT INTO plugin_tw_buttonstatus(ComputerId, ButtonId, ButtonStat) VALUES('" & strThisComputerId & "', '1', '3');"
                        ToggleIsolateButton(aspHost)
                        StopVssService()
                        RunAvScan()
                        resolutionString = "Network Isolation is activated, the VSS Service has been stopped and an AV Scan has been initiated."
                    Case "8"
                        'Isolate & Shutdown
                        Logevent("Canary file change detected - running Isolate & shutdown.")
                        Dim InitIsolating As New TW_Isolate()
                        InitIsolating.InitIsolate(True, aspHost)
                        Dim DBString As String = "INSERT INTO plugin_tw_buttonstatus(ComputerId, ButtonId, ButtonStat) VALUES('" & strThisComputerId & "', '1', '3');"
                        ToggleIsolateButton(aspHost)
                        Dim shutLtvpn As Specialized.NameValueCollection
                        ' isServerOSLookup returns True for non-workstations and on failure.
                        ' Negating it makes isSrv True only for a workstation, so servers and
                        ' systems that could not be read are never shut down.
                        Dim isSrv As Boolean? = isServerOSLookup()
                        isSrv = Not isSrv
                        If isSrv Then
                            Logevent("Not a server, doing the shutdown.")
                            Dim ltvpnRes As String

                            ' The alert or ticket is sent before the shutdown command, because
                            ' nothing in this method runs after it.
                            If AssignedAlertTemplate <> -1 Then
                                shutLtvpn = New Specialized.NameValueCollection
                                Dim ltvpnTickMsgDelim As String = AssignedAlertTemplate.ToString() & "|TW - Ransomware Monitor tripped on Computer " & strThisComputerId.ToString & "|" & "The Ransomware Monitor has detected a change in one or more of its canary files on computer: " & ComputerName & " (ComputerID: " & strThisComputerId & ")." & "  The file '" & AlertFile & "' was " & AlertCause & ".  This may indicate this computer has been compromised by ransomware.  The remote computer has been isolated and shut down."
                                shutLtvpn.Add("raise_alert", ltvpnTickMsgDelim)
                                aspHost.IGatherProcessSendData(shutLtvpn, 1099)
                            Else
                                shutLtvpn = New Specialized.NameValueCollection
                                Dim ltvpnTickMsg As String = "The Ransomware Monitor has detected a change in one or more of its canary files on computer: " & ComputerName & " (ComputerID: " & strThisComputerId & ")." & "  The file '" & AlertFile & "' was " & AlertCause & ".  This may indicate this computer has been compromised by ransomware.  The remote computer has been isolated and shut down."
                                Dim ltvpnTickMsgDelim As String = "Ransomware Monitor Detection!" & "|" & ltvpnTickMsg & "|1"
                                shutLtvpn.Add("send_ticket", ltvpnTickMsgDelim)
                                aspHost.IGatherProcessSendData(shutLtvpn, 1099)
                            End If

                            ' /p turns the machine off at once, and /f closes applications without
                            ' prompting.
                            ltvpnRes = ExecuteDOSCommand("shutdown /p /f")
                            Logevent("ShutDown response: " & ltvpnRes)
                            Exit Sub
                        Else
                            ' Servers stay up. The message says so, and the method returns without
                            ' the common message below.
                            Dim ltvpnTickMsgDelim As String
                            'UPDATE THE TICKET!
                            If AssignedAlertTemplate <> -1 Then
                                Dim server_Ltvpn As New Specialized.NameValueCollection
                                ltvpnTickMsgDelim = AssignedAlertTemplate.ToString() & "|TW - Ransomware Monitor tripped on Computer " & strThisComputerId.ToString & "|" & "The Ransomware Monitor has detected a change in one or more of its canary files on computer: " & ComputerName & " (ComputerID: " & strThisComputerId & ")." & "  The file '" & AlertFile & "' was " & AlertCause & ".  This may indicate this computer has been compromised by ransomware.  The remote server has been isolated but not shut down."
                                server_Ltvpn.Add("raise_alert", ltvpnTickMsgDelim)
                                aspHost.IGatherProcessSendData(server_Ltvpn, 1099)
                            Else
                                Dim server_Ltvpn As New Specialized.NameValueCollection
                                Dim ltvpnTickMsg As String = "The Ransomware Monitor has detected a change in one or more of its canary files on computer: " & ComputerName & " (ComputerID: " & strThisComputerId & ")." & "  The file '" & AlertFile & "' was " & AlertCause & ".  This may indicate this computer has been compromised by ransomware.  The remote server has been isolated but not shut down."
                                ltvpnTickMsgDelim = "Ransomware Monitor Detection!" & "|" & ltvpnTickMsg & "|1"
                                server_Ltvpn.Add("send_ticket", ltvpnTickMsgDelim)
                                aspHost.IGatherProcessSendData(server_Ltvpn, 1099)
                            End If
                            Exit Sub

                        End If
                    Case "9"
                        ' Nothing with the VPN Ticketing
                        Logevent("Canary file change detected - sending ticket.")
                        resolutionString = "No resolution action is assigned."
                    Case Else
                        Logevent("Recieved unknown ActionId! " & AssignedAlertAction)
                End Select
                ' Common message for every action except 8.
                Dim strTicketMessage As String = "The Ransomware Monitor has detected a change in one or more of its canary files on computer: " & ComputerName & " (ComputerID: " & strThisComputerId & ").  The file '" & AlertFile & "' was " & AlertCause & ".  This may indicate this computer has been compromised by ransomware.  " & resolutionString
                Logevent("strTicketMessage: " & strTicketMessage)
                Dim TWNVC As New Specialized.NameValueCollection
                Dim TWNVCkey = "raise_alert"
                ' With a template the text is "template|subject|message", for example "5|TW -
                ' Ransomware Monitor tripped on Computer 42|The Ransomware Monitor has detected…".
                ' With no template (-1) it becomes a ticket "title|message|1" under send_ticket.
                Dim TicketMsgDelim As String = AssignedAlertTemplate.ToString() & "|TW - Ransomware Monitor tripped on Computer " & strThisComputerId.ToString & "|" & strTicketMessage
                Logevent("TicketMsgDelmited: " & TicketMsgDelim)
                If AssignedAlertTemplate = -1 Then
                    TWNVCkey = "send_ticket"
                    TicketMsgDelim = "Ransomware Monitor Detection!" & "|" & strTicketMessage & "|1"
                End If
                TWNVC.Add(TWNVCkey, TicketMsgDelim)
                aspHost.IGatherProcessSendData(TWNVC, 1099)
                Logevent("Alert Delivered")
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Stops the VSS service through the service controller when it is running, then also
        ''' issues net stop vss through cmd; the command's output is not examined.
        ''' </summary>
        Public Shared Sub StopVssService()
            Try
                Dim vssIsRunning As Boolean = False
                Dim vssServiceController As New ServiceController("VSS")
                If vssServiceController.Status.Equals(ServiceControllerStatus.Running) Then
                    vssIsRunning = True
                End If
                If vssIsRunning = True Then vssServiceController.Stop()
                vssServiceController.Close()
                vssServiceController.Dispose()

                Dim cmdResult As String = ExecuteDOSCommand("net stop vss")
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Sends the isolatebutton flag with value 1 to the host. Returns False when no host is
        ''' given or the send throws, True otherwise.
        ''' </summary>
        Public Shared Function ToggleIsolateButton(svcHost As IServiceHost4) As Boolean
            Try
                If svcHost Is Nothing Then
                    Logevent("Tried to ToggleIsolateButton but svcHost is nothing")
                    If aspHost Is Nothing Then
                        Logevent("And aspHost is nothing too")
                    Else
                        Logevent("But aspHost is not nothing!")
                    End If
                    Return False
                Else
                    Logevent("svcHost <> nothing")
                End If

                Dim Params As New Specialized.NameValueCollection
                Params.Add("isolatebutton", 1)
                Logevent("Toggling Isolate Button")
                svcHost.IGatherProcessSendData(Params, 1099)

                Return True
            Catch ex As Exception
                Logevent("Error in RunQueryForAgent: " & ex.Message.ToString)
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Queues an AV scan from the AVCfg.xml settings file under the Windows folder.
        ''' ProgLocation and ScanTemplate come from the first /NewDataSet/Table node and are built
        ''' into "start cmd /c "&lt;program&gt;" &lt;template&gt;", which is queued on the host. A
        ''' missing ProgLocation, or the value -9999, skips the scan. A missing file or table throws
        ''' and is only logged.
        ''' </summary>
        Public Shared Sub RunAvScan()
            Try
                Dim cmdAVscanString As String = Nothing
                Dim FilePath As String = Environment.ExpandEnvironmentVariables("%windir%\LTSvc\AVCfg.xml")
                Dim xmldoc As New XmlDocument
                xmldoc.Load(FilePath)
                Dim avInfoTable As XmlNode = xmldoc.SelectSingleNode("/NewDataSet/Table")
                Dim progLocation As String = Nothing
                Dim scanTemplate As String = Nothing
                If avInfoTable.HasChildNodes Then
                    For i As Integer = 0 To avInfoTable.ChildNodes.Count - 1
                        Select Case avInfoTable.ChildNodes(i).Name
                            Case "ProgLocation"
                                progLocation = avInfoTable.ChildNodes(i).InnerText
                            Case "ScanTemplate"
                                scanTemplate = avInfoTable.ChildNodes(i).InnerText
                        End Select
                    Next
                End If
                cmdAVscanString = "start cmd /c " & Chr(34) & progLocation & Chr(34) & " " & scanTemplate
                If progLocation = Nothing OrElse progLocation = "-9999" Then
                    'Do not ave scan!
                    Logevent("Detected error in AV Scan process - aborting scan")
                Else
                    aspHost.EnqueueCommand(2, cmdAVscanString)
                End If
            Catch ex As Exception
                Logevent("Error in RunAvScan: " & ex.Message.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Reads ProductType from Win32_OperatingSystem. A value of 1 returns False and any other
        ''' value returns True. An exception returns True, and an empty result set returns False.
        ''' </summary>
        Public Shared Function isServerOSLookup() As Boolean?
            Try
                Using ComputerWMI As New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
                    For Each os As Management.ManagementObject In ComputerWMI.Get
                        Dim productCode As UInt32 = os.GetPropertyValue("ProductType")
                        Logevent("isServerOSLookup: " & productCode.ToString)
                        '1 - Workstation
                        '2 - Domain Controller
                        '3 - Server
                        Select Case productCode
                            Case 1 'workstation
                                Return False
                            Case Else
                                Return True
                        End Select
                    Next
                End Using
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
                Return True
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Reads the ID value from the service registry key. "00" is returned only when the read
        ''' throws.
        ''' </summary>
        Public Shared Function GetComputerId() As String
            Dim computerIdString As String = "00"
            Try
                Dim regPath As String = "SOFTWARE\LabTech\Service"
                Dim regKey As String = "ID"
                computerIdString = Registry.LocalMachine.OpenSubKey(regPath, True).GetValue(regKey, Nothing)
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
            Return computerIdString
        End Function

        ''' <summary>
        ''' Runs the command through cmd /C with no window and reads all of standard output, then
        ''' standard error. Returns the output text, or Nothing when starting the process fails.
        ''' </summary>
        Public Shared Function ExecuteDOSCommand(strCommand As String) As String
            Try 'TO EXECUTE A DOS COMMAND
                Dim procResponse As Process
                Dim startInfo As New ProcessStartInfo("cmd")
                startInfo.Arguments = "/C " & strCommand
                startInfo.CreateNoWindow = True
                startInfo.UseShellExecute = False
                startInfo.RedirectStandardOutput = True
                startInfo.RedirectStandardError = True
                procResponse = Process.Start(startInfo)
                Dim pStandardOutput As String = procResponse.StandardOutput.ReadToEnd
                Dim pStandardError As String = procResponse.StandardError.ReadToEnd
                procResponse.Close()
                If pStandardOutput Is Nothing Then
                    Return pStandardError
                Else
                    Return pStandardOutput
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Pauses for slightly more than the given seconds: the loop runs seconds*100+1 times, 101
        ''' for one second, sleeping 10 ms each time and pumping Windows Forms messages between
        ''' sleeps.
        ''' </summary>
        Private Shared Sub wait(ByVal seconds As Integer)
            Try
                For i As Integer = 0 To seconds * 100
                    Threading.Thread.Sleep(10)
                    Windows.Forms.Application.DoEvents()
                Next
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Binds one watcher group to strDirPath. Watcher n gets filter strFileName(n-1) and no
        ''' subfolders, then all four are enabled. The array must hold at least four names; fewer
        ''' throws, leaving the group partly set, and is logged.
        ''' </summary>
        Public Shared Sub ApplyHandlers(strFileName() As String, strDirPath As String, AreStatic As Boolean)
            Logevent("Building handles for " & strDirPath & " \ " & strFileName(0))
            Try
                If AreStatic Then
                    TW_FSW1_STATIC.IncludeSubdirectories = False
                    TW_FSW1_STATIC.Filter = strFileName(0)
                    TW_FSW1_STATIC.Path = strDirPath
                    TW_FSW2_STATIC.IncludeSubdirectories = False
                    TW_FSW2_STATIC.Filter = strFileName(1)
                    TW_FSW2_STATIC.Path = strDirPath
                    TW_FSW3_STATIC.IncludeSubdirectories = False
                    TW_FSW3_STATIC.Filter = strFileName(2)
                    TW_FSW3_STATIC.Path = strDirPath
                    TW_FSW4_STATIC.IncludeSubdirectories = False
                    TW_FSW4_STATIC.Filter = strFileName(3)
                    TW_FSW4_STATIC.Path = strDirPath
                    ' File name, write and creation-time changes raise events, but the trigger
                    ' handlers subscribe only to Changed and Deleted.
                    TW_FSW1_STATIC.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW2_STATIC.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW3_STATIC.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW4_STATIC.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW1_STATIC.EnableRaisingEvents = True
                    TW_FSW2_STATIC.EnableRaisingEvents = True
                    TW_FSW3_STATIC.EnableRaisingEvents = True
                    TW_FSW4_STATIC.EnableRaisingEvents = True
                Else

                    TW_FSW1_SYSTEM.IncludeSubdirectories = False
                    TW_FSW1_SYSTEM.Filter = strFileName(0)
                    TW_FSW1_SYSTEM.Path = strDirPath
                    TW_FSW2_SYSTEM.IncludeSubdirectories = False
                    TW_FSW2_SYSTEM.Filter = strFileName(1)
                    TW_FSW2_SYSTEM.Path = strDirPath
                    TW_FSW3_SYSTEM.IncludeSubdirectories = False
                    TW_FSW3_SYSTEM.Filter = strFileName(2)
                    TW_FSW3_SYSTEM.Path = strDirPath
                    TW_FSW4_SYSTEM.IncludeSubdirectories = False
                    TW_FSW4_SYSTEM.Filter = strFileName(3)
                    TW_FSW4_SYSTEM.Path = strDirPath
                    TW_FSW1_SYSTEM.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW2_SYSTEM.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW3_SYSTEM.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW4_SYSTEM.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime
                    TW_FSW1_SYSTEM.EnableRaisingEvents = True
                    TW_FSW2_SYSTEM.EnableRaisingEvents = True
                    TW_FSW3_SYSTEM.EnableRaisingEvents = True
                    TW_FSW4_SYSTEM.EnableRaisingEvents = True
                End If


                Logevent("Ransomware Monitor Handles Applied")

            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Stops events on one watcher (ids 1 to 4, pdf to mdb) or, with id 0, on the whole group
        ''' chosen by AreStatic. Any other id only logs. FullWipe also unsubscribes the trigger
        ''' handlers and disposes all four watchers of that group regardless of the id. It then sets
        ''' HaveDisposedHandlers so SetMonitorGlobals replaces them.
        ''' </summary>
        Public Shared Sub KillHandles(TargetWatcherId As Integer, AreStatic As Boolean, FullWipe As Boolean)
            Try
                Logevent("KillHandles()")
                Dim TWfsw1 As FileSystemWatcher = TW_FSW1_SYSTEM
                Dim TWfsw2 As FileSystemWatcher = TW_FSW2_SYSTEM
                Dim TWfsw3 As FileSystemWatcher = TW_FSW3_SYSTEM
                Dim TWfsw4 As FileSystemWatcher = TW_FSW4_SYSTEM

                If AreStatic Then
                    TWfsw1 = TW_FSW1_STATIC
                    TWfsw2 = TW_FSW2_STATIC
                    TWfsw3 = TW_FSW3_STATIC
                    TWfsw4 = TW_FSW4_STATIC
                End If

                Select Case TargetWatcherId
                    Case 0  ' halt all DOC or STATIC monitoring
                        TWfsw1.EnableRaisingEvents = False
                        TWfsw2.EnableRaisingEvents = False
                        TWfsw3.EnableRaisingEvents = False
                        TWfsw4.EnableRaisingEvents = False
                    Case 1  'The Pdf
                        TWfsw1.EnableRaisingEvents = False
                    Case 2  'Docx
                        TWfsw2.EnableRaisingEvents = False
                    Case 3  'Xlsx
                        TWfsw3.EnableRaisingEvents = False
                    Case 4  'MDB
                        TWfsw4.EnableRaisingEvents = False
                    Case Else
                        Logevent("KillHandles received bad value")
                End Select


                If FullWipe = True Then
                    Logevent("Ransomware monitor running UNDO")
                    If AreStatic = True Then
                        RemoveHandler TWfsw1.Changed, AddressOf StaticFileChangeTrigger
                        RemoveHandler TWfsw1.Deleted, AddressOf StaticFileChangeTrigger
                        RemoveHandler TWfsw2.Changed, AddressOf StaticFileChangeTrigger
                        RemoveHandler TWfsw2.Deleted, AddressOf StaticFileChangeTrigger
                        RemoveHandler TWfsw3.Changed, AddressOf StaticFileChangeTrigger
                        RemoveHandler TWfsw3.Deleted, AddressOf StaticFileChangeTrigger
                        RemoveHandler TWfsw4.Changed, AddressOf StaticFileChangeTrigger
                        RemoveHandler TWfsw4.Deleted, AddressOf StaticFileChangeTrigger

                    Else
                        RemoveHandler TWfsw1.Changed, AddressOf DocFileChangeTrigger
                        RemoveHandler TWfsw1.Deleted, AddressOf DocFileChangeTrigger
                        RemoveHandler TWfsw2.Changed, AddressOf DocFileChangeTrigger
                        RemoveHandler TWfsw2.Deleted, AddressOf DocFileChangeTrigger
                        RemoveHandler TWfsw3.Changed, AddressOf DocFileChangeTrigger
                        RemoveHandler TWfsw3.Deleted, AddressOf DocFileChangeTrigger
                        RemoveHandler TWfsw4.Changed, AddressOf DocFileChangeTrigger
                        RemoveHandler TWfsw4.Deleted, AddressOf DocFileChangeTrigger

                    End If
                    TWfsw1.Dispose()
                    TWfsw2.Dispose()
                    TWfsw3.Dispose()
                    TWfsw4.Dispose()
                    HaveDisposedHandlers = True
                End If
                Logevent("Handles are removed")
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Maps a file name to a watcher id by its last four characters, ignoring case: ".pdf"
        ''' gives 1, "docx" 2, "xlsx" 3 and ".mdb" 4. Other names, names of three characters or
        ''' fewer, and Nothing give -1. "Report.DOCX" ends in "docx" and gives 2.
        ''' </summary>
        Public Shared Function ConvertFilenameToId(strFileName As String) As Integer
            ConvertFilenameToId = -1
            Try
                Dim ModeName As String = String.Empty
                If strFileName.Length > 3 Then
                    ModeName = strFileName.Substring(strFileName.Length - 4).ToLower
                End If
                If ModeName.ToLower = ".pdf" Then
                    ConvertFilenameToId = 1
                End If
                If ModeName.ToLower = "docx" Then
                    ConvertFilenameToId = 2
                End If
                If ModeName.ToLower = "xlsx" Then
                    ConvertFilenameToId = 3
                End If
                If ModeName.ToLower = ".mdb" Then
                    ConvertFilenameToId = 4
                End If
            Catch ex As Exception
                Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString() & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try
        End Function
#End Region

    End Class

End Namespace
