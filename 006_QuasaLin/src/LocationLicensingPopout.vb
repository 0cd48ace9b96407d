Imports LabTech.Interfaces

''' <summary>
''' Where a licence key is entered. The licence server must accept the key: only then are the key,
''' the product type and the subscription state it answers saved and taken into use.
''' </summary>
Public Class LocationLicensingPopout
    Inherits Form

    Private ReadOnly objHost As IControlCenter
    Private ReadOnly parentScreen As Object
    Friend WithEvents TextLicenseKey As New TextBox
    Friend WithEvents ButtonActivate As New Button With {.Text = "Activate"}
    Friend WithEvents ButtonLater As New Button With {.Text = "Later"}
    Friend LabelMessage As New Label

    Public Sub New(ByVal host As IControlCenter, ByVal parent As Object)
        objHost = host
        parentScreen = parent
        Text = "BriteRen Licensing"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(440, 180)
        Dim caption As New Label With {.Text = "Enter your BriteRen licence key:", .Location = New Point(20, 20), .AutoSize = True}
        TextLicenseKey.SetBounds(20, 45, 400, 22)
        LabelMessage.SetBounds(20, 75, 400, 40)
        ButtonActivate.SetBounds(250, 135, 80, 28)
        ButtonLater.SetBounds(340, 135, 80, 28)
        Controls.AddRange({caption, TextLicenseKey, LabelMessage, ButtonActivate, ButtonLater})
    End Sub

    Private Sub ButtonActivate_Click(sender As Object, e As EventArgs) Handles ButtonActivate.Click
        Dim licenseKey As String = TextLicenseKey.Text.Trim()
        Dim state As String = SerialKeyHelpers.RequestAuthorizationToInstall(objHost, licenseKey, True)
        Dim productType As String = SerialKeyHelpers.RequestProductType(objHost, licenseKey)
        If state = String.Empty OrElse productType = String.Empty Then
            LabelMessage.Text = "The licence server did not accept this key."
            Return
        End If
        SerialKeyHelpers.SaveTwLicenseKey(objHost, licenseKey)
        SerialKeyHelpers.SaveTwProductType(objHost, productType)
        SerialKeyHelpers.SaveTwLicenseState(objHost, state)
        MyProductType = productType
        MyProductSubscriptionStatus = state
        TWPromptForLicense = False
        Close()
    End Sub

    Private Sub ButtonLater_Click(sender As Object, e As EventArgs) Handles ButtonLater.Click
        Close()
    End Sub
End Class
