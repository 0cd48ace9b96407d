Imports System.Collections.Specialized
Imports System.IO
Imports LabTech.Interfaces
Imports Microsoft.Win32

''' <summary>
''' The agent's policy side: after each configuration from the server, PolicyCheck starts or stops
''' the parts that the configuration's fields ask for (ransomware monitor, logon audit, isolation
''' keep-alive) and sends USB Wall's file transfers; and the AppData program survey that command
''' 1064 runs.
''' </summary>
Public Class ThirdWallPolicy
    Private Shared ReadOnly LogonWatch As New LogonWatcher2
    Private Shared IsolationTimer As TWTimer

    ''' <summary>The agent's culture, e.g. "de-DE" (LogonWatcher2 reads German event texts for "de-").</summary>
    Public Shared ReadOnly Property strLocale As String
        Get
            Return Globalization.CultureInfo.CurrentCulture.Name
        End Get
    End Property

    ''' <summary>The agent's id of the kind ("Computer", "Location" or "Client"), as the agent service keeps it.</summary>
    Public Shared Function GetLtId(kind As String) As String
        Using key = Registry.LocalMachine.OpenSubKey("SOFTWARE\LabTech\Service")
            If key Is Nothing Then Return "0"
            Return Convert.ToString(key.GetValue(If(kind = "Computer", "ID", kind & "ID"), "0"))
        End Using
    End Function

    Private Shared Function IsOn(value As String) As Boolean
        Return Not (String.IsNullOrEmpty(value) OrElse value = "0" OrElse value = "*UNDO*" OrElse value = "Nothing")
    End Function

    ''' <summary>Starts what the configuration's policy fields ask for, and stops what they no longer do.</summary>
    Public Shared Sub PolicyCheck(host As IServiceHost4, config As Dictionary(Of String, String))
        If config Is Nothing Then Return
        Dim value As String = Nothing
        Dim compId As String = GetLtId("Computer")
        config.TryGetValue("twnRansomwareMonitor", value)
        If IsOn(value) Then
            Logevent("PolicyCheck: " & TWRansomMonitorService.MonitorInit.RunCheck(compId, value, host))
        Else
            TWRansomMonitorService.MonitorInit.RunUndo(host)
        End If
        config.TryGetValue("twnLogLogonEvents", value)
        If IsOn(value) Then
            Dim reports As String = Nothing
            config.TryGetValue("twnEnableLogonReports", reports)
            Logevent("PolicyCheck: " & LogonWatch.InitializeLogonWatch(compId, IsOn(reports), host))
        Else
            LogonWatch.UndoLogonWatcher()
        End If
        If TW_Isolate.ThisComputerIsIsolated() AndAlso IsolationTimer Is Nothing Then
            TW_Isolate.aspHost = host
            IsolationTimer = New TWTimer(60000, False) With {.AutoRestoreTime = TW_Isolate.GetAutoReleaseTime()}
            IsolationTimer.StartTimer()
        End If
        SendUsbTransfers(host)
    End Sub

    ''' <summary>Sends the file transfers to pens that USB Wall keeps (UsbTransfers) to the server's audit, and clears those sent.</summary>
    Private Shared Sub SendUsbTransfers(host As IServiceHost4)
        Using store = Registry.LocalMachine.CreateSubKey("Software\LabTech\Plugins\ThirdWall\store")
            Dim pending = CStr(store.GetValue("UsbTransfers", String.Empty))
            If pending = String.Empty Then Return
            host.IGatherProcessSendData(New NameValueCollection From {{"usb_to_add", pending.Replace("<", "|")}}, 1099)
            store.SetValue("UsbTransfers", CStr(store.GetValue("UsbTransfers", String.Empty)).Substring(pending.Length))
        End Using
    End Sub

    ''' <summary>
    ''' Lists the programs in the users' AppData folders whose file types the scan targets ask for
    ''' (.exe, and the types of the 30-character "0"/"1" string in AppDataScanType's order) and sends
    ''' them to the server as TwAppDataExeAudit: "&lt;Table&gt;&lt;File&gt;path&lt;/File&gt;...&lt;/Table&gt;"
    ''' with each "&lt;" sent as "|".
    ''' </summary>
    Public Shared Sub GetAndSendAppdataSurvey(host As IServiceHost4, parameters As String)
        Dim types As String() = {"ade", "adp", "bas", "bat", "chm", "cmd", "com", "cpl", "crt", "hlp", "hta", "inf", "ins", "isp", "lnk",
                                 "mdb", "mde", "msc", "msi", "msp", "mst", "ocx", "pcd", "pif", "reg", "scr", "shs", "url", "vb", "wsc"}
        Dim wanted As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {".exe"}
        For i As Integer = 0 To types.Length - 1
            If parameters IsNot Nothing AndAlso parameters.Length = 30 AndAlso parameters(i) = "1"c Then wanted.Add("." & types(i))
        Next
        Dim found As New Text.StringBuilder("<Table>")
        For Each folder In {Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)}
            If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Continue For
            For Each file In Directory.EnumerateFiles(folder, "*", SearchOption.AllDirectories)
                If wanted.Contains(Path.GetExtension(file)) Then found.Append("<File>" & Security.SecurityElement.Escape(file) & "</File>")
            Next
        Next
        found.Append("</Table>")
        Dim data As New NameValueCollection From {{"TwAppDataExeAudit", found.ToString().Replace("<", "|")}}
        host.IGatherProcessSendData(data, 1099)
    End Sub
End Class
