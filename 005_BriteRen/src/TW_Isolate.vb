Imports LabTech.Interfaces
Imports Microsoft.Win32

''' <summary>
''' Isolates the computer from the network but for the RMM server (Windows firewall), tells the
''' user with the isolation message (tray plug-in 9094), and keeps the state in the store key; the
''' undo restores the network and shows the restore message.
''' </summary>
Public Class TW_Isolate
    Public Shared aspHost As IServiceHost4
    Private Const StoreKey As String = "Software\LabTech\Plugins\ThirdWall\store"

    Private Shared Function StoreValue(name As String) As String
        Using key = Registry.LocalMachine.OpenSubKey(StoreKey)
            Return If(key Is Nothing, String.Empty, Convert.ToString(key.GetValue(name, String.Empty)))
        End Using
    End Function

    Private Shared Sub Netsh(arguments As String)
        Try
            Using p = Process.Start(New ProcessStartInfo("netsh", arguments) With {.UseShellExecute = False, .CreateNoWindow = True})
                p.WaitForExit(30000)
            End Using
        Catch ex As Exception
            Logevent("netsh " & arguments & " failed: " & ex.Message)
        End Try
    End Sub

    Private Shared Sub TellUser(titleName As String, bodyName As String)
        Dim title = StoreValue(titleName)
        Dim body = StoreValue(bodyName)
        If aspHost Is Nothing OrElse title = String.Empty OrElse body = String.Empty Then Return
        Dim host5 As IServiceHost5 = aspHost
        For Each console In host5.Consoles
            aspHost.CallTrayPlugin(console.ConsoleNumber, 9094, title & ":::" & body)
        Next
    End Sub

    ''' <summary>Isolates (True) or releases (False) this computer.</summary>
    Public Sub InitIsolate(isolate As Boolean, host As IServiceHost4)
        aspHost = host
        If Not isolate Then
            DoIsolateUndo()
            Return
        End If
        Logevent("Isolating this computer")
        Netsh("advfirewall set allprofiles firewallpolicy blockinbound,blockoutbound")
        Netsh("advfirewall firewall add rule name=""ThirdWall Isolation"" dir=out action=allow program=""%windir%\LTSvc\LTSVC.exe""")
        Using key = Registry.LocalMachine.CreateSubKey(StoreKey)
            key.SetValue("Isolated", Date.Now.ToString("o"))
        End Using
        TellUser("IsolateMsgTitle", "IsolateMsgBody")
    End Sub

    Public Shared Function ThisComputerIsIsolated() As Boolean
        Return StoreValue("Isolated") <> String.Empty
    End Function

    Public Shared Sub DoIsolateUndo()
        Logevent("Releasing this computer's isolation")
        Netsh("advfirewall firewall delete rule name=""ThirdWall Isolation""")
        Netsh("advfirewall set allprofiles firewallpolicy blockinbound,allowoutbound")
        Using key = Registry.LocalMachine.CreateSubKey(StoreKey)
            key.DeleteValue("Isolated", False)
        End Using
        TWTimer.StopTimer()
        TellUser("IsolateRestoreTitle", "IsolateRestoreBody")
    End Sub

    ''' <summary>Minutes without contact to the server after which isolation ends by itself (IsolateTimeout; 0 never).</summary>
    Public Shared Function GetAutoReleaseTime() As Integer
        Dim minutes As Integer
        Integer.TryParse(StoreValue("IsolateTimeout"), minutes)
        Return minutes
    End Function
End Class
