Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Isolation keep-alive: on each tick it reads the agent's last successful check-in and lifts
''' isolation when the check-in is stale, unreadable, or the machine is no longer isolated.
''' </summary>
Public Class TWTimer
    Private timerCount As Integer
    ' Create a timer and set a fire interval
    Public Shared AutoDisconnTimer As New System.Timers.Timer()
    Public AutoRestoreTime As Integer = 0
    Shared aspHost As LabTech.Interfaces.IServiceHost4

    Public Sub New(interval As Double, startNow As Boolean)

        timerCount = 0
        AutoDisconnTimer.AutoReset = True

        AutoDisconnTimer.Interval = interval

        AddHandler AutoDisconnTimer.Elapsed, New System.Timers.ElapsedEventHandler(AddressOf TheTimer_Elapsed)

        AutoDisconnTimer.Enabled = startNow

        aspHost = TW_Isolate.aspHost
    End Sub

    Public Sub TheTimer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs)
        Try
            Logevent("-Isolate keepalive check-")

            Const basekey As String = "SOFTWARE\LabTech\Service"
            Const lastStatus As String = "LastSuccessStatus"

            'If Agent timestamp was within AutoRestoreTime number of minutes, good, it indicates a connection
            Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(basekey)
            If regKey IsNot Nothing Then
                ' If the value cannot be converted, or the gap is too large for the Integer
                ' seconds count below, isolation is lifted as when the key cannot be read.
                Dim currMin As Integer
                Dim currentSeconds As Integer
                Try
                    Dim lastSuccessTimestamp As Date = regKey.GetValue(lastStatus)

                    ' Time difference = now - last good checkin pulse time
                    Dim timeDiff As TimeSpan = Date.Now - lastSuccessTimestamp
                    ' Integer conversion rounds: a 150-second gap is 2.5 minutes and is stored as 2.
                    currMin = timeDiff.TotalMinutes

                    currentSeconds = timeDiff.TotalSeconds
                Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                    Logevent("Timer can not read agent pulse-in time from registry. Auto-Restore Aborting Isolate")
                    StopTimer()
                    Logevent("Timer Stopped")
                    TW_Isolate.DoIsolateUndo()
                    Return
                End Try

                Logevent("Connection timeDiff: " & currMin.ToString() & ":" & currentSeconds.ToString())
                Logevent("AutoRestore Time: " & AutoRestoreTime)

                ' Request a fast check-in when the last pulse is more than 10 seconds old
                If currentSeconds > 10 Then
                    Logevent("Isolate starting fastalk")
                    aspHost.EnqueueCommand(35)
                End If

                Dim errMsg As String = String.Empty
                ' AutoRestoreTime is refreshed only at the end of a tick, so the first tick stops
                ' the timer unless a caller set it beforehand.
                If AutoRestoreTime = 0 Then
                    ' Turn off the timer and return - no more to do here
                    StopTimer()
                    Return
                End If
                If Not TW_Isolate.ThisComputerIsIsolated() Then
                    errMsg = "Computer not isolated"
                End If

                ' Strictly greater: with AutoRestoreTime 5, a gap that rounds to 5 minutes keeps
                ' isolation.
                If currMin > AutoRestoreTime Then
                    errMsg = "Auto-Restore time exceeded."
                End If
                If Not (String.IsNullOrEmpty(errMsg)) Then
                    Logevent(errMsg & " Auto-Restore Aborting Isolate")
                    StopTimer()
                    Logevent("Timer Stopped")
                    TW_Isolate.DoIsolateUndo()
                End If
            Else
                Logevent("Timer can not read agent pulse-in time from registry. Auto-Restore Aborting Isolate")
                StopTimer()
                Logevent("Timer Stopped")
                TW_Isolate.DoIsolateUndo()
            End If
            End Using
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
        ' Skipped after the early Return above; otherwise it runs even when the check threw.
        AutoRestoreTime = TW_Isolate.GetAutoReleaseTime()

    End Sub

    Public Sub StartTimer()
        AutoDisconnTimer.Enabled = True
    End Sub

    Public Shared Sub StopTimer()
        Logevent("Stopping Timer")
        ' The timer is shared, so stopping it from any instance ends the check for all of them.
        AutoDisconnTimer.Enabled = False
        AutoDisconnTimer.Stop()
    End Sub

End Class
