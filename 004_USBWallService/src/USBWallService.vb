' Windows service that, on start, begins detection on a USBWall, calls its DiableWPD and starts a
' FileSpy file handler, writing any start failure to a text log. On stop it removes its event log
' source and log, then ends detection on a background thread.
Imports System.Reflection

Public Class USBWallService
    Dim Wall As New USBWall
    Dim FSpy As New FileSpy

    Protected Overrides Sub OnStart(ByVal args() As String)
        AutoLog = False 'turn off event logging

        ' OnStop deletes this source and log, so each start creates them again.
        If EventLog.SourceExists("USBWallservice") = False Then EventLog.CreateEventSource("USBWallservice", "USB Wall")

        ' If one call throws, the calls after it are skipped, only the message is logged, and the
        ' service keeps running.
        Try
            Wall.StartDetection()
            Wall.DiableWPD()
            FSpy.StartFileHandler()
        Catch ex As Exception
            Log("ERROR: " & ex.Message)
        End Try

    End Sub

    Protected Overrides Sub OnStop()
        EventLog.DeleteEventSource("USBWallservice") 'I dont belive I want to do this
        EventLog.Delete("USB Wall")
        ReleaseObjects()

    End Sub

    Public Sub Log(ByVal Message As String)
        Dim Sr As IO.StreamWriter = Nothing
        Try
            Sr = New IO.StreamWriter(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlog.txt"), True)
            Sr.WriteLine(Assembly.GetExecutingAssembly.GetName.Version.ToString & " " & Now & vbTab & " - " & Message & ":::")
            ' The size is checked after writing, so the line that crosses 900000 bytes goes into
            ' the archive. Any old archive is deleted first because File.Move fails when the
            ' target exists.
            If Sr.BaseStream.Length > 900000 Then
                Sr.Close()
                If IO.File.Exists(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlogOld.txt")) = True Then IO.File.Delete(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlogOld.txt")) 'delete the old archive log
                IO.File.Move(Environment.ExpandEnvironmentVariables("%windir%\temp\USBlog.txt"), Environment.ExpandEnvironmentVariables("%windir%\temp\USBlogOld.txt")) 'move current log to archive
            Else
                Sr.Close()
            End If
            ' Clearing the writer stops Finally from closing it a second time. If an exception
            ' comes before the close, Finally closes it instead.
            Sr = Nothing
        Catch ex As Exception
        Finally
            Try
                If Sr IsNot Nothing Then Sr.Close()
            Catch ex As Exception
            End Try

        End Try

    End Sub

    Private Sub ReleaseObjects()
        ' EndDetection runs on a background thread, so OnStop returns without waiting and the
        ' thread cannot keep the process alive.
        Dim T As New Threading.Thread(Sub() Wall.EndDetection())
        T.IsBackground = True
        T.Start()
    End Sub

#Region "Generated Code from VS "

    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Shared Sub Main()
        System.ServiceProcess.ServiceBase.Run(New System.ServiceProcess.ServiceBase() {New USBWallService})
    End Sub

#End Region
End Class
