' Checks that the running assembly version matches the version stored on the server, and shows,
' hides and copies a decrypted per-computer password. On a version mismatch, the check locks the
' screen's controls and tells the user how to refresh the local copy. The password button toggles:
' a click on an empty display reads the encrypted value for mComputerID, decrypts it with
' PwKeyString and shows it; the next click clears it. PwKeyString is shared state, and
' UsingFipsEncryption is the only code here that sets it. Every handler logs failures, and most
' also send them through PhoneErrorHome.
Imports LabTech.Interfaces
Imports LabTech.Interfaces.DataSources

Imports QuasaLin.TWMath
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports LabTech.Drawing.Utils
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports System.Reflection
Imports BriteRen

Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

#Region "Check TW server-client version alignment"
    ''' <summary>
    ''' Puts the arrow cursor back when the pointer leaves the upgrade picture box; Refresh repaints
    ''' so the change shows at once.
    ''' </summary>
    Public Sub ReturnMouseCursorClickIcon(ByVal sender As Object, ByVal e As System.EventArgs) Handles PbUpgrade.MouseLeave
        Try
            Cursor = Cursors.Arrow
            Refresh()
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Function CheckTWVersionsAreAligned() As Boolean

        ' Starts as True, so a caught exception leaves the result as aligned; only a detected
        ' mismatch returns False.
        Dim ReturnTrueOrFalse As Boolean = True

        Try

            Dim LocalVersionInfo As String =
                (Assembly.GetExecutingAssembly().GetName().Version).ToString

            Dim GetServerVersionString As String =
                    "SELECT Version FROM PLUGINS WHERE GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';"
            Dim ServerVersion As String = objHost.GetSQL(String.Format(GetServerVersionString))

            Logevent("Local version: " & LocalVersionInfo.ToString)
            Logevent("Server version: " & ServerVersion.ToString)

            If LocalVersionInfo.ToString <> ServerVersion.ToString Then
                'Version mismatch
                Logevent(" - Version mismatch - ")
                ReturnTrueOrFalse = False
                ' Controls are locked before the modal box appears, so the screen stays unusable
                ' after the user dismisses it.
                LockAllComputerScreenControls()

                System.Windows.Forms.MessageBox.Show(
                    "A version mismatch between the local Control Center and the server has been detected.  " &
                    "Please restart the Control Panel to update your local Third Wall version." & vbNewLine & vbNewLine &
                    "If you see this message after restarting, navigate to '%programdata%\Labtech plugins\<your server address>\' and " &
                    "delete the QuasaLin.dll file.  Then restart the Control Center." & vbNewLine & vbNewLine &
                    "Server version: " & ServerVersion.ToString & vbNewLine & "Local version: " &
                    LocalVersionInfo.ToString,
                    "Third Wall Version Mismatch Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If


        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            'Try to send automated error email

            Dim SendError As SerialKeyHelpers = New SerialKeyHelpers()
            SendError.PhoneErrorHome(objHost, "ucComputerScreen." & MethodBase.GetCurrentMethod.ToString,
                                     ex.Message.ToString())
        End Try

        Return ReturnTrueOrFalse

    End Function

#End Region

#Region "Controls - Twaps Get Button"

    Private Sub ButtonGetTwaps_Click(sender As Object, e As EventArgs) Handles btnGetTwaps.Click

        Try

            ' Restricted users are turned away unless they also hold the password-access flag.
            If IsRunningAsThirdWallRestricted = True AndAlso IsRunningTwapsPwAccess = False Then

                MessageBox.Show(
                    "Members of the Third Wall Restricted class may not view Administrator passwords.",
                    "Security Permissions Violation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub
            End If

            ' An empty display means the password is hidden, so this click reveals it; otherwise
            ' the click hides it. Image 1 shows while revealed and image 0 while hidden.
            If String.IsNullOrEmpty(TwapsDisplay.Text) Then

                ' The log entry is written before the query, so the attempt is recorded even if
                ' reading or decrypting fails later.
                WriteTwActionLog("Retrieved assigned Twaps password")

                Dim SelectEncryptedPw As String =
                        "SELECT Assigned FROM plugin_tw_twaps WHERE ComputerId = " & mComputerID.ToString & ";"
                Dim EncryptedPw As String = objHost.GetSQL(SelectEncryptedPw.ToString)

                Dim RetrievedPw As String = String.Empty

                ' ReadString decrypts with whatever PwKeyString holds at this moment, and Using
                ' disposes the converter afterwards.
                Using CS As TextConvert = New TextConvert()
                    RetrievedPw = CS.ReadString(EncryptedPw.ToString, PwKeyString.ToString)
                End Using

                ' "<error>" is not empty, so the next click clears it just as it would clear a
                ' real password.
                If String.IsNullOrEmpty(RetrievedPw) Then
                    TwapsDisplay.Text = "<error>"
                Else
                    TwapsDisplay.Text = RetrievedPw.ToString
                End If

                CopyClipLink.Visible = True
                btnGetTwaps.Image = btnShowPassImages.Images.Item(1)

            Else

                TwapsDisplay.Text = String.Empty
                CopyClipLink.Visible = False
                btnGetTwaps.Image = btnShowPassImages.Images.Item(0)

            End If

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            'Try to send automated error email

            Dim SendError As SerialKeyHelpers = New SerialKeyHelpers()
            SendError.PhoneErrorHome(objHost, "ucComputerScreen." & MethodBase.GetCurrentMethod.ToString,
                                     ex.Message.ToString())
        End Try

    End Sub

    Private Function UsingFipsEncryption() As Boolean

        Dim CheckFipsKey As Boolean = False
        Try

            Dim CheckUsbWallType As String = "SELECT UsbWallType FROM plugin_tw_properties;"
            Dim UsbWallKeyValue As String = objHost.GetSQL(CheckUsbWallType.ToString)

            ' Only the value "2" loads the key into PwKeyString. Any other value leaves
            ' PwKeyString unchanged and returns False.
            If UsbWallKeyValue = "2" Then

                'Password key must be read
                Dim GetPasswordKey As String = "SELECT SiteKeyI FROM plugin_tw_properties;"
                PwKeyString = objHost.GetSQL(GetPasswordKey.ToString)

                CheckFipsKey = True

            Else

                'Password key does not need to be read
                CheckFipsKey = False

            End If

        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)

            Dim SendError As SerialKeyHelpers = New SerialKeyHelpers()
            SendError.PhoneErrorHome(objHost, "ucClientScreen." & MethodBase.GetCurrentMethod.ToString,
                                     ex.Message.ToString())
        End Try

        ' Also False when the query throws, because the flag is only set to True after the key has
        ' been read.
        Return CheckFipsKey
    End Function

    Private Sub CopyClipLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles CopyClipLink.LinkClicked
        Try
            ' Copies whatever the display holds, including "<error>". Clipboard failures are
            ' reported to the user in a box and are not sent home.
            Clipboard.SetText(TwapsDisplay.Text.ToString())
            MsgBox("Copied to Clipboard!", MsgBoxStyle.OkOnly, "TWAPS")
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)

            MsgBox("NOT copied to Clipboard!  An error occurred.", MsgBoxStyle.OkOnly, "TWAPS")
        End Try
    End Sub

#End Region


End Class
