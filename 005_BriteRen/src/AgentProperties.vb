Imports LabTech.Interfaces
Imports Microsoft.Win32

''' <summary>The agent's stored configuration (the main table that clsConfig keeps in the registry), as fields.</summary>
Public Module AgentProperties
    ''' <summary>The main configuration's XML, as stored under XMLDataConfig.</summary>
    Public XMLDataConfig As String
    ''' <summary>The main configuration's fields by name (twnRansomwareMonitor, twnLogLogonEvents, ...).</summary>
    Public ConfigData As Dictionary(Of String, String)

    Public Sub LoadAgentProperties(host As IServiceHost3)
        Using key = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store")
            If key Is Nothing Then Return
            XMLDataConfig = Convert.ToString(key.GetValue("XMLDataConfig", String.Empty))
        End Using
        ConfigData = New Dictionary(Of String, String)
        If String.IsNullOrEmpty(XMLDataConfig) Then Return
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(XMLDataConfig)
        For Each field As Xml.XmlNode In doc.SelectNodes("/NewDataSet/Table/*")
            ConfigData(field.Name) = field.InnerText
        Next
    End Sub
End Module
