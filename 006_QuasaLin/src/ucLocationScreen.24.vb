Imports System.Windows.Forms
Imports LabTech.Interfaces
Imports System.Text
Imports QuasaLin.DependencyManager
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports QuasaLin.PendoAPI
Imports System.Web
Imports System.Data.SqlClient
Imports System.Net.Http
Imports ComputerPolicyControl.PolicyObjectTypes


Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Handles the undo buttons of PolicyControl26 through PolicyControl55, the help icon, and the
    ''' encryption of text values. Each undo handler passes its own control to PromptLocationUndo,
    ''' and a few also refresh the dependency description or hold back dependency alerts while the
    ''' undo runs. The help handler keeps at most one AboutTW window open. TW_Encrypt and TW_Decrypt
    ''' choose between the TWMath.TextConvert path and a local Rijndael path using the shared
    ''' UsingFips flag, so text must be read back under the same UsingFips setting and key that
    ''' wrote it. Every method catches its own exceptions, passes them to Logevent and
    ''' PhoneErrorHome, and rethrows nothing to the caller.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl26(ByVal sender As System.Object) Handles PolicyControl26.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl26)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the PolicyControl26 handler. Only the control passed to PromptLocationUndo changes,
    ''' and the Handles clause ties this method to that control's UndoButtonPressed event.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl27(ByVal sender As System.Object) Handles PolicyControl27.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl27)
        Catch ex As Exception
            ' GetCurrentMethod.ToString gives the method signature, so the log line and the
            ' PhoneErrorHome tag name the exact handler that failed. GetBaseException puts the
            ' innermost exception in front of the outer message.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl28(ByVal sender As System.Object) Handles PolicyControl28.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl28)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most of these handlers, this one also rebuilds the dependency description after the
    ''' undo.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl29(ByVal sender As System.Object) Handles PolicyControl29.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl29)
            ' This runs after PromptLocationUndo so the description is built from the control's
            ' reverted state. If PromptLocationUndo throws, the description is not refreshed.
            updateDependencyDescription()
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl30(ByVal sender As System.Object) Handles PolicyControl30.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl30)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl31(ByVal sender As System.Object) Handles PolicyControl31.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl31)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl32(ByVal sender As System.Object) Handles PolicyControl32.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl32)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl33(ByVal sender As System.Object) Handles PolicyControl33.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl33)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl34(ByVal sender As System.Object) Handles PolicyControl34.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl34)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl35(ByVal sender As System.Object) Handles PolicyControl35.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl35)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl36(ByVal sender As System.Object) Handles PolicyControl36.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl36)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl37(ByVal sender As System.Object) Handles PolicyControl37.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl37)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl38(ByVal sender As System.Object) Handles PolicyControl38.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl38)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl39(ByVal sender As System.Object) Handles PolicyControl39.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl39)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The only undo handler that manages dependency alerts. It turns them off while a control with
    ''' dependents is reverted, then clears the control's dependents flag.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl40(ByVal sender As System.Object) Handles PolicyControl40.UndoButtonPressed
        Try
            ' SupressDependencyAlerts is set only when the control reports dependents. When it has
            ' none, the flag keeps whatever value it already had until the reset below.
            If PolicyControl40.HasDependents Then
                SupressDependencyAlerts = True
            End If
            ' Alerts stay suppressed both during the undo and during the description refresh that
            ' follows it.
            PromptLocationUndo(PolicyControl40)
            updateDependencyDescription()
            ' After a successful undo the control is marked as having no dependents, so the next
            ' undo on it will not suppress alerts unless something sets HasDependents again.
            PolicyControl40.HasDependents = False
            ' These resets sit inside the Try, not in a Finally. If either call above throws,
            ' HasDependents and SupressDependencyAlerts keep the values they had at that point.
            SupressDependencyAlerts = False
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl41(ByVal sender As System.Object) Handles PolicyControl41.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl41)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl42(ByVal sender As System.Object) Handles PolicyControl42.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl42)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl43(ByVal sender As System.Object) Handles PolicyControl43.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl43)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Like the PolicyControl29 and PolicyControl51 handlers, this one follows the undo with a
    ''' refresh of the dependency description.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl44(ByVal sender As System.Object) Handles PolicyControl44.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl44)
            ' The refresh is ordered after the undo for the same reason as in the PolicyControl29
            ' handler: it must read the reverted value.
            updateDependencyDescription()
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl45(ByVal sender As System.Object) Handles PolicyControl45.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl45)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl46(ByVal sender As System.Object) Handles PolicyControl46.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl46)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl47(ByVal sender As System.Object) Handles PolicyControl47.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl47)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl48(ByVal sender As System.Object) Handles PolicyControl48.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl48)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl49(ByVal sender As System.Object) Handles PolicyControl49.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl49)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl50(ByVal sender As System.Object) Handles PolicyControl50.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl50)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Another undo handler that also refreshes the dependency description after reverting.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl51(ByVal sender As System.Object) Handles PolicyControl51.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl51)
            updateDependencyDescription()
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl52(ByVal sender As System.Object) Handles PolicyControl52.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl52)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl53(ByVal sender As System.Object) Handles PolicyControl53.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl53)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' A plain undo handler, with no dependency refresh and no alert suppression.
    ''' </summary>
    Public Sub Policy_UNDO_PolicyControl54(ByVal sender As System.Object) Handles PolicyControl54.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl54)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    Public Sub Policy_UNDO_PolicyControl55(ByVal sender As System.Object) Handles PolicyControl55.UndoButtonPressed
        Try

            PromptLocationUndo(PolicyControl55)
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the AboutTW window for this location, or brings an existing one to the front.
    ''' </summary>
    Private Sub PicHelp_Click(sender As Object, e As EventArgs) Handles PicHelp.Click
        Try

            ' Application.OpenForms covers every open form in the process. The first AboutTW found
            ' is activated and the sub returns, so pressing help again never opens a second copy.
            For Each frm As Form In Application.OpenForms
                If TypeOf frm Is AboutTW Then
                    frm.Activate()
                    Exit Sub
                End If
            Next
            ' The new window receives the host object, the current mLocationID and this control.
            ' The location is taken when the window opens and is not updated if the screen later
            ' changes location.
            Dim thisFAQ As New AboutTW(objHost, mLocationID, Me)
            ' SourceForm is assigned after construction as well as being passed to the
            ' constructor.
            thisFAQ.SourceForm = Me

            ' Show opens the window modeless, so this screen stays usable while help is open.
            thisFAQ.Show()
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a prefix taken from the input followed by the ciphertext of the rest. If anything
    ''' fails it returns Nothing rather than an empty string, so callers must allow for a null
    ''' result.
    ''' </summary>
    Friend Function TW_Encrypt(ByVal input As String) As String
        Dim returnString As String = String.Empty
        Try
            ' DecodeAdminNamePassword is called twice on the original input. The True call yields
            ' the prefix that is kept in clear text, and the False call yields the text that is
            ' then encrypted. Both calls must run before input is reassigned, because the second
            ' one overwrites the value the first one read.
            Dim Suffix As String = DecodeAdminNamePassword(input, True)
            input = DecodeAdminNamePassword(input, False)
            ' UsingFips decides which cipher path is used. TW_Decrypt branches on the same flag,
            ' so changing it between an encrypt and its decrypt sends the ciphertext down the
            ' other path.
            If UsingFips Then
                returnString = Suffix & FipsEncrypt(input.ToString, KeyI.ToString)
            Else
                Dim AES As New System.Security.Cryptography.RijndaelManaged
                Dim Hash_AES As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim encrypted As String = ""
                Dim hash() As Byte
                Dim FinalKey(31) As Byte

                ' The key bytes come from an MD5 hash of a fixed ASCII string, so every call
                ' derives the same 16-byte hash, and TW_Decrypt repeats this step exactly.
                hash = Hash_AES.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes("YOUR_ENCRYPTION_KEY_HERE"))
                ' The 16 hash bytes fill FinalKey positions 0 to 15. The next copy writes the same
                ' 16 bytes to positions 15 to 30, which replaces position 15 with hash byte 0.
                ' Position 31 is never written, so it keeps its default of 0. Together this gives
                ' the 32-byte key that RijndaelManaged accepts for 256-bit use.
                Array.Copy(hash, 0, FinalKey, 0, 16)
                Array.Copy(hash, 0, FinalKey, 15, 16)
                AES.Key() = FinalKey
                ' ECB uses no IV. The same plaintext under this key therefore always encrypts to
                ' the same Base64 string, which lets callers compare stored values directly.
                AES.Mode = System.Security.Cryptography.CipherMode.ECB
                Dim Encryptor As System.Security.Cryptography.ICryptoTransform = AES.CreateEncryptor

                ' ASCII encoding turns each character outside 0 to 127 into a question mark. Such
                ' characters do not survive a round trip through TW_Decrypt.
                Dim Buffer As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(input)

                ' TransformFinalBlock applies the default PKCS7 padding to whole 16-byte blocks. A
                ' 5-byte input becomes 16 bytes and then 24 Base64 characters. A 16-byte input
                ' gains a full extra block, giving 32 bytes and 44 characters.
                encrypted = Convert.ToBase64String(Encryptor.TransformFinalBlock(Buffer, 0, Buffer.Length))
                returnString = Suffix & encrypted.ToString
            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            ' Failure returns Nothing, so a caller cannot confuse it with the prefix-only result
            ' that an empty input string would produce.
            Return Nothing
        End Try
        Return returnString
    End Function


    ''' <summary>
    ''' Hands the text and key to TWMath.TextConvert.CreateString and returns what it produces.
    ''' </summary>
    Private Function FipsEncrypt(ByVal strCypher As String, ByVal strKey As String) As String
        Dim strproc As String = String.Empty
        Try
            ' The Using block disposes the TextConvert instance even when CreateString throws.
            Using fipsEnc = New TWMath.TextConvert
                strproc = fipsEnc.CreateString(strCypher.ToString, strKey.ToString)
            End Using

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            Dim errmsg As String = "The Input String is Not Encrypted and cannot be Decrypted" & ". " & ex.Message
        End Try
        ' If CreateString throws, String.Empty is returned. TW_Encrypt then returns only the
        ' prefix, with no marker that encryption failed.
        Return strproc
    End Function


    ''' <summary>
    ''' Reverses TW_Encrypt. Only the False form of DecodeAdminNamePassword is applied here, unlike
    ''' the encrypt side, which also takes a prefix with the True form.
    ''' </summary>
    Friend Function TW_Decrypt(ByVal input As String) As String
        Dim rtn As String
        Try
            ' input is reassigned before the try body goes on, so the value returned by the Catch
            ' below is this decoded form and not the original argument.
            input = DecodeAdminNamePassword(input, False)
            If UsingFips Then
                Logevent("decrypt using fips")
                ' The FIPS path returns at once, bypassing rtn. Its failures are handled inside
                ' FipsDecrypt, which returns an empty string instead of throwing.
                Return FipsDecrypt(input, KeyI.ToString)
            Else
                Dim AES As New System.Security.Cryptography.RijndaelManaged
                Dim Hash_AES As New System.Security.Cryptography.MD5CryptoServiceProvider
                Dim hash() As Byte
                Dim FinalKey(31) As Byte

                ' The key must be derived exactly as in TW_Encrypt: the same source string, hash
                ' and overlapping copy layout. Any difference makes TransformFinalBlock fail its
                ' padding check or return garbage.
                hash = Hash_AES.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes("YOUR_ENCRYPTION_KEY_HERE"))
                Array.Copy(hash, 0, FinalKey, 0, 16)
                Array.Copy(hash, 0, FinalKey, 15, 16)
                AES.Key() = FinalKey
                AES.Mode = System.Security.Cryptography.CipherMode.ECB
                Dim Decryptor As System.Security.Cryptography.ICryptoTransform = AES.CreateDecryptor

                ' FromBase64String throws on text that is not valid Base64, so a plain value falls
                ' straight into the Catch and comes back unchanged apart from the decode step
                ' above.
                Dim Buffer As Byte() = Convert.FromBase64String(input)

                ' Bytes are read back as ASCII to match the encoding used in TW_Encrypt. A wrong
                ' key usually raises a padding exception here rather than returning text.
                rtn = System.Text.ASCIIEncoding.ASCII.GetString(Decryptor.TransformFinalBlock(Buffer, 0, Buffer.Length))

            End If
        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            Dim errmsg As String = ("The Input String is Not Encrypted and cannot be Decrypted" & ". " & ex.Message)
            ' On any failure the decoded input is handed back instead of Nothing. Callers
            ' therefore cannot tell a failed decrypt from a value that was never encrypted.
            Return input
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Mirror of FipsEncrypt. It calls ReadString with the same key that CreateString was given.
    ''' </summary>
    Private Function FipsDecrypt(ByVal strCypher As String, ByVal strKey As String) As String
        Dim strproc As String = String.Empty
        Try
            Using fipsEnc = New TWMath.TextConvert
                strproc = fipsEnc.ReadString(strCypher.ToString, strKey.ToString)
            End Using

        Catch ex As Exception
            Logevent(System.Reflection.MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Dim ehandler As New SerialKeyHelpers
            ehandler.PhoneErrorHome(objHost, "ucLocationScreen." & System.Reflection.MethodBase.GetCurrentMethod.ToString, ex.Message.ToString)
            Dim errmsg As String = "The Input String is Not Encrypted and cannot be Decrypted" & ". " & ex.Message
        End Try
        ' If ReadString throws, String.Empty is returned. TW_Decrypt passes that empty string on
        ' as the result.
        Return strproc
    End Function

End Class
