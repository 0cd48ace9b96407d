' A LabTech tray plugin, number 9094, that pops up a UserMessage form when the service sends a
' string of the form "title:::body". MessageFromService requires both parts to be non-empty. It
' opens a form only when none is already open, passing the text through shared members of
' UserMessage. MyDocuments resolves the current user's Documents folder through the Windows
' SHGetFolderPath call.
Imports LabTech.Interfaces

Public Class TrayUserMessage
    Implements ITray

    ''' <summary>
    ''' CSIDL value selecting the current user's Documents folder.
    ''' </summary>
    Private Const CSIDL_PERSONAL As Long = 5
    ''' <summary>
    ''' Returns 0 on success and writes the path into the caller's buffer.
    ''' </summary>
    <Runtime.InteropServices.DllImport("shell32.dll")>
    Private Shared Function SHGetFolderPath(hwndOwner As IntPtr, nFolder As Integer, hToken As IntPtr, dwFlags As Integer, pszPath As System.Text.StringBuilder) As Integer

    End Function

    Dim trayHost As ITrayHost

    Public ReadOnly Property CommandNumber() As Integer Implements LabTech.Interfaces.ITray.CommandNumber
        Get
            Return 9094
        End Get
    End Property

    Public Function CreateTrayMenu() As System.Windows.Forms.MenuItem() Implements LabTech.Interfaces.ITray.CreateTrayMenu
        Return Nothing
    End Function

    Public Sub Decommision() Implements LabTech.Interfaces.ITray.Decommision
        trayHost = Nothing
    End Sub

    Public Sub Initialize(host As LabTech.Interfaces.ITrayHost) Implements LabTech.Interfaces.ITray.Initialize
        trayHost = host
    End Sub

    Public Function MessageFromService(parameters As Object) As Object Implements LabTech.Interfaces.ITray.MessageFromService
        ' Empty pieces are dropped, so "Hi:::Reboot soon" gives title "Hi" and body "Reboot soon".
        ' ":::Reboot" gives only "Reboot", which becomes the title, and the message is dropped for
        ' lack of a body. With "A:::B:::C", the extra part C is ignored.
        Dim messages As String() = parameters.Split(New String() {":::"}, StringSplitOptions.RemoveEmptyEntries)
        Dim strTitle As String = If(messages.Length > 0, messages(0), String.Empty)
        Dim strBody As String = If(messages.Length > 1, messages(1), String.Empty)

        If String.IsNullOrEmpty(strTitle) Then
            Logevent("No message title, aborting")

            Return (String.Empty)
        Else
            If String.IsNullOrEmpty(strBody) Then
                Logevent("No message body, aborting")

                Return (String.Empty)
            Else
                Dim fnUserMessage = New UserMessage
                ' Only one UserMessage form is shown at a time; a message arriving while one is
                ' open is not shown.
                If Not Application.OpenForms.OfType(Of UserMessage)().Any() Then
                    ' Text is set on the type, not the instance, before Show is called.
                    UserMessage.TitleMessage = strTitle
                    UserMessage.BodyMessage = strBody
                    fnUserMessage.Show()
                    fnUserMessage.Activate()
                End If
                Return (String.Empty)
            End If
        End If
    End Function

    Private Sub InitializeContext()
        Dim components As New System.ComponentModel.Container()
        Dim notifyIcon1 As New System.Windows.Forms.NotifyIcon(components) With {
.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip,
.Text = "TrayUserMessage",
.Visible = True
}
    End Sub

    Public Function MyDocuments() As String
        Dim sPath As String = Nothing
        Try
            ' Capacity of 260 matches the maximum path length SHGetFolderPath writes.
            Dim path As New System.Text.StringBuilder(260)
            Dim sSHChangeDisplayName = SHGetFolderPath(IntPtr.Zero, CSIDL_PERSONAL, IntPtr.Zero, 0, path)
            ' A nonzero result or an empty path falls through to return Nothing.
            If sSHChangeDisplayName = 0 Then
                MyDocuments = path.ToString
                If MyDocuments <> "" Then
                    Return MyDocuments
                End If
            End If
        Catch ex As Exception
            Logevent(String.Format("Error in TrayPath: " & ex.Message))
        End Try
        Return (sPath)
    End Function
    Public ReadOnly Property Name() As String Implements LabTech.Interfaces.ITray.Name
        Get
            Return "Briteren GetTrayPath Plugin"
        End Get
    End Property
End Class
