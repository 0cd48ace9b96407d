Imports System.Reflection

Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' False when this Control Center's QuasaLin differs in version from the one the server holds
    ''' (plugins row 63e0cb3e-...-d2b8); the user is told to restart, and the caller stops.
    ''' </summary>
    Private Function CheckTWVersionsAreAligned() As Boolean
        Try
            Dim LocalVersionInfo As String = Assembly.GetExecutingAssembly().GetName().Version.ToString
            Dim ServerVersion As String = objHost.GetSQL("SELECT Version FROM PLUGINS WHERE GUID = '63e0cb3e-3dae-45da-818a-2dd4e501d2b8';")
            If LocalVersionInfo = ServerVersion Then Return True
            Logevent(" - Version mismatch - Local version: " & LocalVersionInfo & " Server version: " & ServerVersion)
            MessageBox.Show("A version mismatch between the local Control Center and the server has been detected.  " &
                "Please restart the Control Center to update your local Third Wall version." & vbNewLine & vbNewLine &
                "Server version: " & ServerVersion & vbNewLine & "Local version: " & LocalVersionInfo,
                "Third Wall Version Mismatch Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return True
        End Try
    End Function

    ''' <summary>Fills the ransomware policy's alert action list from the host's alert templates.</summary>
    Private Sub PopulateRansomwareAlertSelector()
        AlertTemplatesXML = Nothing
        Using ds As DataSet = objHost.GetDataSet("SELECT AlertActionID, Name FROM alerttemplate ORDER BY NAME;")
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then AlertTemplatesXML = ds.GetXml()
        End Using
        AlertTemplateList = If(AlertTemplatesXML Is Nothing, Nothing, ucIntegrationScreen.GetAlertTemplateNamesFromXml(AlertTemplatesXML, "AlertTemplate"))
        If AlertTemplateList Is Nothing Then AlertTemplateList = New List(Of String)
        ComboBoxRansomwareDetectionAlertTemplates.Items.Clear()
        ComboBoxRansomwareDetectionAlertTemplates.Items.AddRange(AlertTemplateList.ToArray())
    End Sub

    ''' <summary>The name of the alert template with this id, or "" when there is none.</summary>
    Private Function GetAlertTemplateNamesFromID(ByVal id As String) As String
        If AlertTemplatesXML Is Nothing OrElse String.IsNullOrEmpty(id) Then Return String.Empty
        Dim names As List(Of String) = ucIntegrationScreen.GetAlertTemplateNamesFromXml(AlertTemplatesXML, "AlertTemplate", id)
        Return If(names Is Nothing, String.Empty, names.FirstOrDefault())
    End Function
End Class
