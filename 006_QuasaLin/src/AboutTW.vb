Imports LabTech.Interfaces

''' <summary>The help window of the location screen: what the plug-in is, its version, and the location shown.</summary>
Public Class AboutTW
    Inherits Form

    Public SourceForm As Object
    Friend WithEvents ButtonClose As New Button With {.Text = "Close"}

    Public Sub New(ByVal host As IControlCenter, ByVal locationId As Integer, ByVal caller As Object)
        SourceForm = caller
        Dim plugin As New PluginMain
        Text = "About " & plugin.Name
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(460, 220)
        Dim about As New Label With {.Location = New Point(20, 20), .Size = New Size(420, 140),
            .Text = plugin.About & vbCrLf & vbCrLf & "Version " & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() &
                vbCrLf & "Location " & locationId & vbCrLf & "Licence: " & MyProductType & " " & MyProductSubscriptionStatus}
        ButtonClose.SetBounds(360, 175, 80, 28)
        Controls.AddRange({about, ButtonClose})
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Close()
    End Sub
End Class
