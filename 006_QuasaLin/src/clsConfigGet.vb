' Supplies a per-computer configuration as DataSet-style XML text to the IConfigProcess host.
' Initialize stores the host as the database accessor and must run before GetConfigData.
' GetConfigData calls the TW_GetConfig procedure with this assembly's version and the computer ID,
' then passes the XML through EncryptConfigResults. That helper rewrites the ProgLocation and
' ScanTemplate values of one table using a site key read from plugin_tw_properties and kept in
' _SiteKeyI. Decommision clears the accessor, after which GetConfigData falls into its error path.
Imports System.Reflection
Imports System.Xml
Imports LabTech.Interfaces

Public Class clsConfigGet
    Implements IConfigProcess
    ''' <summary>
    ''' Set only by Initialize and cleared by Decommision; while it is Nothing, any query throws and
    ''' GetConfigData returns the empty-table XML.
    ''' </summary>
    Private DBAccess As IDatabaseAccess

    Public ReadOnly Property ConfigurationNumber As Integer
        Get
            Return 6552
        End Get
    End Property

    Public Sub Decommision()
        DBAccess = Nothing
    End Sub

    Public Function GetConfigData(ComputerID As Integer) As String Implements IConfigProcess.GetConfigData
        ' Always returns an empty string; only the other overload builds a configuration from the
        ' database.
        Return ""
    End Function

    ''' <summary>
    ''' Has three outcomes: the processed query XML, the built-in default when processing yields an
    ''' empty string, or a document holding one empty Table element when anything throws.
    ''' </summary>
    Public Function GetConfigData(ComputerID As Integer, ByRef sqlconn As Object) As String Implements IConfigProcess.GetConfigData
        Try
            Dim strDefaultConfig As String
            ' Fallback that is returned when the processed result is empty; only ComputerId varies
            ' per call, and every other element is fixed text.
            strDefaultConfig = "<NewDataSet>
  <Table>
    <twtThirdwallVersion>2.5.9.9</twtThirdwallVersion>
    <ComputerId>" & ComputerID.ToString & "</ComputerId>
    <twtLocalAdministratorAccountName>0</twtLocalAdministratorAccountName>
    <twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>
    <twcDisableLocalAdministratorAccount>0</twcDisableLocalAdministratorAccount>
    <twnEnableMinimumPasswordLength>0</twnEnableMinimumPasswordLength>
    <twnEnableMaximumPasswordAge>0</twnEnableMaximumPasswordAge>
    <twnEnableScreenSaver>0</twnEnableScreenSaver>
    <twnRestrictLocalAdminTools>0</twnRestrictLocalAdminTools>
    <twnEnableUAC>0</twnEnableUAC>
    <twcDisableSetupAndInstall>0</twcDisableSetupAndInstall>
    <twnDisableMSI>0</twnDisableMSI>
    <twnDisableKeylogger>0</twnDisableKeylogger>
    <twnSetLogonMsg>0</twnSetLogonMsg>
    <twnEnableUsbWall>0</twnEnableUsbWall>
    <twnEnableSmartScreen>0</twnEnableSmartScreen>
    <twnDisableUPnP>0</twnDisableUPnP>
    <twnDisableAutoPlay>0</twnDisableAutoPlay>
    <twnDisableAppDataExe>0</twnDisableAppDataExe>
    <twcDisableOpticalWrite>0</twcDisableOpticalWrite>
    <twcDisableOpticalReadWrite>0</twcDisableOpticalReadWrite>
    <twcDisableUsbWrite>0</twcDisableUsbWrite>
    <twcDisableUsbReadWrite>0</twcDisableUsbReadWrite>
    <twnDisableCloudStorage>0</twnDisableCloudStorage>
    <twnScheduleSecureDelete>0</twnScheduleSecureDelete>
    <twnDisableRdp>0</twnDisableRdp>
    <twnUninstallBlacklist>0</twnUninstallBlacklist>
    <twnEnforceComplexPw>0</twnEnforceComplexPw>
    <twnBlockWebmail>0</twnBlockWebmail>
    <twnBlockSocial>0</twnBlockSocial>
    <twnDisableWinStore>0</twnDisableWinStore>
    <twnDisableGPlay>0</twnDisableGPlay>
    <twnDisableAppStore>0</twnDisableAppStore>
    <twnDisableOfficeMacro>0</twnDisableOfficeMacro>
    <twnDisableOleInDocs>0</twnDisableOleInDocs>
    <twtEnableWksFirewall>0</twtEnableWksFirewall>
    <twtEnableSvrFirewall>0</twtEnableSvrFirewall>
    <twnDisableLmHash>0</twnDisableLmHash>
    <twnAuditNTLM>0</twnAuditNTLM>
    <twnDisableNTLMv1>0</twnDisableNTLMv1>
    <twnDisableNetBios>0</twnDisableNetBios>
    <twnDisableIPv6>0</twnDisableIPv6>
    <twnDisableIGMP>0</twnDisableIGMP>
    <twnDisableSMBv1>0</twnDisableSMBv1>
    <twnLogLogonEvents>0</twnLogLogonEvents>
    <twnEnhanceLogging>0</twnEnhanceLogging>
    <twnMonitorEventLogClear>0</twnMonitorEventLogClear>
    <twnAlertExcessiveLogon>0</twnAlertExcessiveLogon>
    <twnRansomwareMonitor>0</twnRansomwareMonitor>
    <twnAlertUnencrypted>0</twnAlertUnencrypted>
    <twnEnableLogonReports>0</twnEnableLogonReports>
    <twnDisableGuestAcct>0</twnDisableGuestAcct>
    <twnBlockMsAccounts>0</twnBlockMsAccounts>
    <twnEnableUsbWall>0</twnEnableUsbWall>
    <twnDisableRdp>0</twnDisableRdp>
    <twnEnableUsbWatch>0</twnEnableUsbWatch>
    <twnEnableTWAPS>0</twnEnableTWAPS>
    <twnClearPagefile>0</twnClearPagefile>
    <twnRegistryBackup>0</twnRegistryBackup>
  </Table>
</NewDataSet>"

            Dim strlatestVer As String = "1"
            ' The initial "1" is always overwritten by the executing assembly's four-part version
            ' string, which is sent to the procedure as @TWVer.
            strlatestVer = Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
            Dim sqlQuery As ParameterizedQuery
            sqlQuery = New ParameterizedQuery()
            sqlQuery.Parameters = New List(Of IQueryParameter) From {
                New QueryParameter("@TWVer", strlatestVer.ToString),
                New QueryParameter("@CompId", ComputerID.ToString)
                }
            sqlQuery.Query = "CALL TW_GetConfig(@TWVer, @CompId);"
            Dim configXML As String
            configXML = DBAccess.ParameterizedQuery(sqlQuery).GetXml()
            ' Only Table4 is checked for ProgLocation and ScanTemplate; if the XML cannot be
            ' parsed, EncryptConfigResults returns String.Empty, and the default below is sent
            ' instead.
            configXML = EncryptConfigResults(configXML.ToString, "Table4")
            If (Not String.IsNullOrEmpty(configXML)) Then
                Return configXML.ToString
            Else
                Logevent("Failed to Retrieve Config From Database...Sending Empty Config")
                Return strDefaultConfig.ToString
            End If
        Catch ex As Exception
            ' CStr(2) makes the message read "Third Wall v2", and TargetSite names the method in
            ' which the exception was raised.
            Logevent("Config Get: Third Wall v" & CStr(2) & " commited an error in " & ex.TargetSite.Name & " " & ex.Message.ToString)
        End Try
        ' Reached only after the catch, since both branches inside the Try return.
        Return "<NewDataSet><Table></Table></NewDataSet>"
    End Function

    ''' <summary>
    ''' Returns strConfig unchanged when the target table or either column is missing. Returns
    ''' String.Empty when parsing or the key lookup throws. Otherwise returns the text with the
    ''' non-empty column values replaced.
    ''' </summary>
    Private Function EncryptConfigResults(ByVal strConfig As String, ByVal TargetTable As String) As String
        Dim strReturnXML As String = String.Empty
        Try
            Dim TwXml As New XmlDocument
            TwXml.LoadXml(strConfig)
            '** declare progmem encrypted variables
            Dim encProgLocation As String = String.Empty
            Dim encScanTemplate As String = String.Empty
            Dim CountError = False
            Dim tempNode As XmlNode
            ' If TargetTable is absent, tempNode is Nothing and the calls below throw; the inner
            ' Try turns that into CountError, as it does when only one of the two columns exists.
            tempNode = TwXml.SelectSingleNode("/NewDataSet/" & TargetTable)
            '** check if it contains progmem columns
            Try
                encProgLocation = tempNode.SelectSingleNode("ProgLocation").InnerText
                encScanTemplate = tempNode.SelectSingleNode("ScanTemplate").InnerText
            Catch ex As Exception
                '** set to true we have no change to encrypt anything
                CountError = True
            End Try
            If CountError = True Then Return strConfig
            Dim decProgLocation As String = String.Empty
            Dim decScanTemplate As String = String.Empty
            ' The key is queried only while _SiteKeyI is empty, so after one successful lookup
            ' later calls skip this query; the value comes from the first Table row of the result.
            If String.IsNullOrEmpty(_SiteKeyI) Then
                Dim sqlQuery As ParameterizedQuery
                sqlQuery = New ParameterizedQuery() With {
                    .Query = "SELECT SiteKeyI FROM plugin_tw_properties;"
                }
                Dim sqlxml As New XmlDocument
                sqlxml.LoadXml(DBAccess.ParameterizedQuery(sqlQuery).GetXml)
                _SiteKeyI = sqlxml.SelectSingleNode("/NewDataSet/Table").SelectSingleNode("SiteKeyI").InnerText
            End If
            Using txtConv As New TWMath.TextConvert
                ' An empty source value is never converted, so its counterpart stays String.Empty
                ' and the matching Replace below is skipped.
                If Not String.IsNullOrEmpty(encProgLocation) Then decProgLocation = txtConv.CreateString(encProgLocation.ToString, _SiteKeyI.ToString)
                If Not String.IsNullOrEmpty(encScanTemplate) Then decScanTemplate = txtConv.CreateString(encScanTemplate.ToString, _SiteKeyI.ToString)
            End Using
            strReturnXML = strConfig
            ' Replacement works on the raw text. It swaps every occurrence of the opening tag
            ' followed by the old value anywhere in the document, not just in TargetTable. The
            ' second Replace then builds on the result of the first.
            If Not String.IsNullOrEmpty(encProgLocation) Then strReturnXML = strConfig.Replace("<ProgLocation>" & encProgLocation.ToString, "<ProgLocation>" & decProgLocation.ToString)
            If Not String.IsNullOrEmpty(encScanTemplate) Then strReturnXML = strReturnXML.Replace("<ScanTemplate>" & encScanTemplate.ToString, "<ScanTemplate>" & decScanTemplate.ToString)
        Catch ex As Exception
            Logevent(MethodBase.GetCurrentMethod.ToString & " threw exception: " & ex.GetBaseException().ToString & "- " & ex.Message)
        End Try
        Return strReturnXML
    End Function

    Public Sub Initialize(Host As IASPHost) Implements IConfigProcess.Initialize
        InitEmbeddedDllHandler()
        ' The host is kept as the IDatabaseAccess that every query in this class goes through.
        DBAccess = Host
    End Sub

    Public ReadOnly Property Name As String Implements IConfigProcess.Name
        Get
            ' Evaluates to "Third Wall config asp v2".
            Return "Third Wall config asp v" & CStr(2)
        End Get
    End Property

End Class
