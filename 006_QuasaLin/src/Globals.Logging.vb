''' <summary>
''' The suite's logging, compiled into both plug-ins (QuasaLin and the agent's ThirdWall): each line
''' goes to %windir%\temp\&lt;assembly name&gt;.txt, which rolls over to ...Old.txt past 900000 bytes.
''' The Control Center's file, QuasaLin.txt, is the one that callback command 14 reads back.
''' </summary>
Partial Module Globals
    Private ReadOnly LogLock As New Object

    Public Sub Logevent(ByVal Message As String)
        Dim name As String = Reflection.Assembly.GetExecutingAssembly.GetName.Name
        Dim logFile As String = Environment.ExpandEnvironmentVariables("%windir%\temp\" & name & ".txt")
        Try
            SyncLock LogLock
                Using logStream As New IO.StreamWriter(logFile, True)
                    logStream.WriteLine(Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString & " " & Now & vbTab & " - " & Message & ":::")
                End Using
                If New IO.FileInfo(logFile).Length > 900000 Then
                    Dim oldFile As String = Environment.ExpandEnvironmentVariables("%windir%\temp\" & name & "Old.txt")
                    If IO.File.Exists(oldFile) Then IO.File.Delete(oldFile)
                    IO.File.Move(logFile, oldFile)
                End If
            End SyncLock
        Catch ex As Exception
            ' Logging never throws.
        End Try
    End Sub

    Public Sub LogMessage(ByVal Message As String)
        Logevent(Message)
    End Sub
End Module
