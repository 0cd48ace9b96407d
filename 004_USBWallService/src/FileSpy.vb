Imports System.IO

''' <summary>
''' Audits file transfers to removable drives: each file written to a ready removable drive is
''' logged with its time, the user and the target path, as the "USB Wall File Transfer Audit"
''' lists them (TransferTimeDate, TransferUser, TransferTarget), and kept as UsbTransfers in the
''' agent's store key until the agent plug-in sends them.
''' </summary>
Public Class FileSpy
    Private ReadOnly Wall As New USBWall
    Private ReadOnly Watchers As New Dictionary(Of String, FileSystemWatcher)(StringComparer.OrdinalIgnoreCase)
    Private DriveTimer As Threading.Timer

    ''' <summary>Watches the removable drives now present, and every five seconds any newly attached.</summary>
    Public Sub StartFileHandler()
        DriveTimer = New Threading.Timer(Sub() WatchRemovableDrives(), Nothing, 0, 5000)
    End Sub

    Private Sub WatchRemovableDrives()
        Try
            For Each drive As DriveInfo In DriveInfo.GetDrives()
                If drive.DriveType = DriveType.Removable AndAlso drive.IsReady Then WatchDrive(drive.RootDirectory.FullName)
            Next
        Catch ex As Exception
            Wall.Log("FileSpy: " & ex.Message)
        End Try
    End Sub

    Public Sub WatchDrive(root As String)
        SyncLock Watchers
            If Watchers.ContainsKey(root) Then Return
            Dim watcher As New FileSystemWatcher(root) With {.IncludeSubdirectories = True, .NotifyFilter = NotifyFilters.FileName Or NotifyFilters.LastWrite}
            AddHandler watcher.Created, AddressOf FileTransferred
            AddHandler watcher.Renamed, AddressOf FileTransferred
            AddHandler watcher.Error, Sub(s, e) StopWatching(root)
            watcher.EnableRaisingEvents = True
            Watchers.Add(root, watcher)
        End SyncLock
    End Sub

    Private Sub StopWatching(root As String)
        SyncLock Watchers
            If Watchers.ContainsKey(root) Then
                Watchers(root).Dispose()
                Watchers.Remove(root)
            End If
        End SyncLock
    End Sub

    ''' <summary>Logs the transfer and keeps it in the agent's store key, whose plug-in sends it to the server's audit.</summary>
    Private Sub FileTransferred(sender As Object, e As FileSystemEventArgs)
        Dim time = Now.ToString("yyyy-MM-dd HH:mm:ss")
        Wall.Log("File transfer: TransferTimeDate=" & time & vbTab & "TransferUser=" & Environment.UserName & vbTab & "TransferTarget=" & e.FullPath)
        SyncLock Watchers
            Using store = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\LabTech\Plugins\ThirdWall\store")
                store.SetValue("UsbTransfers", CStr(store.GetValue("UsbTransfers", String.Empty)) & "<Transfer><TransferTimeDate>" & time & "</TransferTimeDate><TransferUser>" &
                               Security.SecurityElement.Escape(Environment.UserName) & "</TransferUser><TransferTarget>" & Security.SecurityElement.Escape(e.FullPath) & "</TransferTarget></Transfer>")
            End Using
        End SyncLock
    End Sub
End Class
