' Receives the configuration payload pushed to this agent-side plugin as a DataSet-shaped XML
' string and spreads its tables out to local storage. ProcessConfigData parses the payload once,
' then handles Table through Table8 in separate Try blocks, so a caught failure in one table is
' logged without stopping the next. Most tables are rebuilt as small NewDataSet documents and
' saved as values under the plugin's store registry key. The antivirus table and two base64
' firewall blobs go to files under %windir%\LTSvc, and Table8 maps single fields to individual
' registry values, where the text "Nothing" means empty or delete. Initialize must run first,
' since it stores the host references used by the final reload and policy check, and
' StuffEmptyConfig supplies all-zero defaults when the payload carries no main data.
Imports System.Runtime.InteropServices
Imports LabTech.Interfaces
Imports System.Text
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Timers
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Management


Public Class clsConfig : Implements IConfig

    ''' <summary>
    ''' Host reference passed to ThirdWallPolicy.PolicyCheck at the end of ProcessConfigData;
    ''' Initialize sets it from the same object as objHost.
    ''' </summary>
    Private aspHost As IServiceHost4
    ''' <summary>
    ''' Host reference passed to LoadAgentProperties, both in Initialize and at the end of
    ''' ProcessConfigData; Decommision sets it to Nothing.
    ''' </summary>
    Dim objHost As IServiceHost3
    Public ReadOnly Property ConfigurationNumber As Integer Implements IConfig.ConfigurationNumber
        Get
            Return 6552
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IConfig.Name
        Get
            ' CStr(2) concatenates to a name ending in "v2"; the same digit is repeated in the
            ' error text written by Initialize.
            Return "Third Wall config v" & CStr(2)
        End Get
    End Property

    Public Sub Decommision() Implements IConfig.Decommision
        objHost = Nothing
    End Sub

    ''' <summary>
    ''' The host arrives typed as IServiceHost2 and is assigned to IServiceHost3 and IServiceHost4
    ''' fields, which Visual Basic converts at run time, so a host object lacking those interfaces
    ''' raises InvalidCastException here, before the Try.
    ''' </summary>
    Public Sub Initialize(ByVal Host As IServiceHost2) Implements IConfig.Initialize
        ' Set embedded dll handler
        InitEmbeddedDllHandler()
        objHost = Host
        aspHost = Host
        Try
            LoadAgentProperties(objHost)
        Catch ex As Exception
            ' Failures while loading agent properties are only logged, naming the failing method
            ' through TargetSite, so that call cannot make Initialize throw.
            Logevent("PluginThird Wall v" & CStr(2) & " committed an error in " & ex.TargetSite.Name & " " & ex.Message)
        End Try
    End Sub

    Private Shared Function ConvertToASCIIUsingRegex(ByVal inputValue As String) As String
        ' The pattern matches every character outside U+0000 to U+007F, so "Café" becomes "Caf";
        ' characters are dropped, not transliterated.
        Return System.Text.RegularExpressions.Regex.Replace(inputValue, "[^\u0000-\u007F]", String.Empty)
    End Function
    ''' <summary>
    ''' Cheap checks run first: null or empty, a length that is not a multiple of four, or any
    ''' space, tab, CR or LF rejects the string without decoding, so a 7-character value fails on
    ''' length alone. Otherwise the value is accepted only if Convert.FromBase64String decodes it,
    ''' and the decoded bytes are discarded.
    ''' </summary>
    Public Shared Function IsBase64(ByVal base64String As String) As Boolean
        If String.IsNullOrEmpty(base64String) OrElse base64String.Length Mod 4 <> 0 _
           OrElse base64String.Contains(" ") OrElse base64String.Contains(vbTab) OrElse base64String.Contains(vbCr) OrElse base64String.Contains(vbLf) Then
            Return False
        End If

        Try
            Convert.FromBase64String(base64String)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each builder below starts as an unclosed opening fragment that its table section either
    ''' extends and closes, or replaces outright; the firewall blobs overwrite theirs with raw field
    ''' text.
    ''' </summary>
    Public Function ProcessConfigData(ByVal Data As String) As Boolean Implements IConfig.ProcessConfigData
        Dim MainConfigData As String = "<NewDataSet>" & vbCrLf + "<Table>"
        Dim ScinfoData As String = "<NewDataSet>" & vbCrLf + "<Table>"
        Dim BDWData As String = "<NewDataSet>" & vbCrLf + "<Table>"
        Dim UsbData As String = "<NewDataSet>" & vbCrLf + "<Table>"
        Dim AvData As String = "<NewDataSet>" & vbCrLf + "<Table>"
        Dim FwData As String = "<NewDataSet>" & vbCrLf + "<Table>"
        Dim SrvfwData As String = "<NewDataSet>" & vbCrLf + "<Table>"
        Dim FwRulesData As String = "<NewDataSet>" & vbCrLf + "<Table>"


        ' A blank payload, or one exactly equal to an empty NewDataSet with no whitespace, takes
        ' the Else branch. Visual Basic's string = treats Nothing as "", so a Nothing payload goes
        ' there too. Any other text is parsed by LoadXml outside every Try, so malformed XML
        ' throws out of ProcessConfigData.
        If Not Data = "" And Not Data = "<NewDataSet><Table></Table></NewDataSet>" Then
            Dim strData As New XmlDocument
            strData.LoadXml(Data)
            ' With no Table element ParentNode is Nothing; the HasChildNodes call then throws, the
            ' Catch below logs it, and XMLDataConfig keeps its previous value.
            Dim ParentNode As XmlNode = strData.SelectSingleNode("/NewDataSet/Table")
            Try
                If ParentNode.HasChildNodes Then
                    ' Only the first field is tested for the "Nothing" sentinel; when it matches,
                    ' the whole main table is replaced by StuffEmptyConfig's defaults.
                    If ParentNode.ChildNodes(0).InnerText <> "Nothing" Then
                        For dataIndex As Integer = 0 To ParentNode.ChildNodes.Count - 1
                            ' Each child is copied as a flat element holding its decoded text, so
                            ' attributes and nested markup are lost. Example: children
                            ' <A>1</A><B>2</B> give "<NewDataSet>", CRLF, "<Table>", CRLF,
                            ' "<A>1</A>", CRLF, "<B>2</B></Table>", CRLF, "</NewDataSet>".
                            MainConfigData += vbCrLf + "<" + ParentNode.ChildNodes(dataIndex).Name + ">" + ParentNode.ChildNodes(dataIndex).InnerText + "</" + ParentNode.ChildNodes(dataIndex).Name + ">"
                        Next
                        MainConfigData += "</Table>" & vbCrLf & "</NewDataSet>"

                        ' InnerText decodes entities, so a value sent as &amp; arrives here as a
                        ' bare & and is escaped again before storage. Only & is re-escaped.
                        MainConfigData = Replace(MainConfigData, "&", "&amp;")
                    Else
                        Logevent("No Location Data. Using Empty Config")
                        ' StuffEmptyConfig returns Nothing if it fails, and the Is Nothing test
                        ' below then skips the registry write.
                        MainConfigData = StuffEmptyConfig()
                    End If
                    ' Store the data in the XMLDataConfig property.
                    XMLDataConfig = MainConfigData

                    Dim regKey As RegistryKey
                    ' OpenSubKey with writable True returns Nothing when the store key does not
                    ' exist, so the write is skipped rather than creating the key; only the Table2
                    ' section uses CreateSubKey.
                    regKey = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store", True)
                    If Not regKey Is Nothing And Not MainConfigData Is Nothing Then
                        Logevent("Writing Registry Key For Main Configuration...")
                        regKey.SetValue("XMLDataConfig", MainConfigData.ToString)
                        regKey.Close()
                    End If
                End If
            Catch ex As Exception
                Logevent("ProcessConfigData-Main Config threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message)
            End Try


            Try
                ' Table1 mirrors the main table, except that a "Nothing" first field stores a
                ' literal empty NewDataSet instead of defaults. Only NullReferenceException is
                ' caught, which covers a missing Table1; other exceptions leave ProcessConfigData.
                Dim ScData As XmlNode = strData.SelectSingleNode("/NewDataSet/Table1")
                If ScData.HasChildNodes Then
                    If ScData.ChildNodes(0).InnerText <> "Nothing" Then
                        ' publish child nodes and data
                        For dataIndex As Integer = 0 To ScData.ChildNodes.Count - 1
                            ScinfoData += vbCrLf + "<" + ScData.ChildNodes(dataIndex).Name + ">" + ScData.ChildNodes(dataIndex).InnerText + "</" + ScData.ChildNodes(dataIndex).Name + ">"
                        Next
                        ScinfoData += "</Table>" & vbCrLf & "</NewDataSet>"
                        ScinfoData = Replace(ScinfoData, "&", "&amp;")
                    Else
                        ScinfoData = "<NewDataSet><Table></Table></NewDataSet>"
                    End If

                    Dim regKey As RegistryKey
                    regKey = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store", True)

                    If Not regKey Is Nothing And Not ScinfoData Is Nothing Then
                        Logevent("Writing Registry Key For ScreenConnect...")
                        regKey.SetValue("ScInfo", ScinfoData.ToString)
                        regKey.Close()
                    End If
                End If
            Catch ex As System.NullReferenceException
                Logevent("ProcessConfigData-ScInfo threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try

            Try
                ' Each Table2 field may hold a comma-separated list, and every list item becomes
                ' its own element.
                Dim BDWData2a As XmlNode = strData.SelectSingleNode("/NewDataSet/Table2")
                If BDWData2a.HasChildNodes Then
                    If BDWData2a.ChildNodes(0).InnerText <> "Nothing" Then
                        ' publish child nodes and data
                        For dataIndex As Integer = 0 To BDWData2a.ChildNodes.Count - 1
                            Dim strArr() As String
                            ' Split keeps empty items and does not trim, so "a.exe, b.exe" under
                            ' <Name> yields <Name>a.exe</Name> and <Name> b.exe</Name>, and an
                            ' empty field yields one empty element.
                            strArr = Split(BDWData2a.ChildNodes(dataIndex).InnerText, ",")
                            For Each str As String In strArr
                                BDWData += vbCrLf + "<" + BDWData2a.ChildNodes(dataIndex).Name + ">" + str.ToString() + "</" + BDWData2a.ChildNodes(dataIndex).Name + ">"
                            Next

                        Next
                        BDWData += "</Table>" & vbCrLf & "</NewDataSet>"

                    Else
                        BDWData = "<NewDataSet><Table></Table></NewDataSet>"
                    End If
                    If Not BDWData Is Nothing Then
                        Logevent("Writing Registry Key For Blacklisted Apps...")
                        ' CreateSubKey opens the store key, creating it if absent, so this value
                        ' is written even when the sections using OpenSubKey skip theirs.
                        Dim regKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\LabTech\Plugins\ThirdWall\store")
                        regKey.SetValue("XMLBadware", BDWData.ToString)
                        regKey.Close()
                    End If
                End If
            Catch ex As System.NullReferenceException
                Logevent("ProcessConfigData-XMLBadware threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try

            Try
                ' Table3 uses the same comma splitting as Table2, then the & re-escaping of the
                ' main table, and is stored through OpenSubKey, so nothing is written if the store
                ' key is missing.
                Dim USBData2a As XmlNode = strData.SelectSingleNode("/NewDataSet/Table3")
                If USBData2a.HasChildNodes Then
                    If USBData2a.ChildNodes(0).InnerText <> "Nothing" Then

                        For dataIndex As Integer = 0 To USBData2a.ChildNodes.Count - 1
                            Dim strArr() As String
                            strArr = Split(USBData2a.ChildNodes(dataIndex).InnerText, ",")
                            For Each str As String In strArr
                                UsbData += vbCrLf + "<" + USBData2a.ChildNodes(dataIndex).Name + ">" + str.ToString() + "</" + USBData2a.ChildNodes(dataIndex).Name + ">"
                            Next
                        Next
                        UsbData += "</Table>" & vbCrLf & "</NewDataSet>"
                        UsbData = Replace(UsbData, "&", "&amp;")
                    Else
                        UsbData = "<NewDataSet><Table></Table></NewDataSet>"
                    End If
                    If Not UsbData Is Nothing Then
                        Logevent("Writing Registry Key For USBWall...")
                        Dim regKey As RegistryKey
                        regKey = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store", True)
                        If Not regKey Is Nothing Then
                            regKey.SetValue("XMLUsbPens", UsbData.ToString())
                            regKey.Close()
                        End If
                    End If
                End If
            Catch ex As System.NullReferenceException
                Logevent("ProcessConfigData-XMLUsbPens threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try

            Try
                ' Table4 is saved to a file rather than a registry value; a missing Table4 throws
                ' here and is logged by the general Catch.
                Dim AvScanner As XmlNode = strData.SelectSingleNode("/NewDataSet/Table4")
                If AvScanner.HasChildNodes Then
                    If AvScanner.ChildNodes(0).InnerText <> "Nothing" Then
                        ' publish child nodes and data
                        For dataIndex As Integer = 0 To AvScanner.ChildNodes.Count - 1
                            AvData += vbCrLf + "<" + AvScanner.ChildNodes(dataIndex).Name + ">" + AvScanner.ChildNodes(dataIndex).InnerText + "</" + AvScanner.ChildNodes(dataIndex).Name + ">"
                        Next
                        AvData += "</Table>" & vbCrLf & "</NewDataSet>"
                        AvData = Replace(AvData, "&", "&amp;")

                    Else
                        AvData = "<NewDataSet><Table></Table></NewDataSet>"
                    End If
                    If Not AvData Is Nothing Then
                        Logevent("Writing File For Antivirus...")
                        ' %windir% is expanded from the process environment; WriteAllText replaces
                        ' any existing file and throws, which is caught below, if the LTSvc folder
                        ' is absent.
                        Dim AvCfgFile As String = Environment.ExpandEnvironmentVariables("%windir%\LTSvc\AVCfg.xml")
                        ' Every CRLF is removed before writing, so the file holds the document on
                        ' one line, without the breaks added while building it.
                        AvData = Replace(AvData, vbCrLf, "") ' Write new data config
                        System.IO.File.WriteAllText(AvCfgFile, AvData)
                    End If
                End If
            Catch ex As Exception
                Logevent("ProcessConfigData-AVRegEntry threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try

            Try
                Dim TwFwRequest As XmlNode = strData.SelectSingleNode("/NewDataSet/Table5")
                ' Unlike the earlier sections, a missing Table5 is checked explicitly and skipped
                ' without a log entry.
                If Not TwFwRequest Is Nothing AndAlso TwFwRequest.HasChildNodes Then
                    If TwFwRequest.ChildNodes(0).InnerText <> "Nothing" Then
                        For dataIndex As Integer = 0 To TwFwRequest.ChildNodes.Count - 1
                            ' Each pass overwrites FwData, so only the last child's text is kept;
                            ' with children X and Y, the blob is Y's text.
                            FwData = TwFwRequest.ChildNodes(dataIndex).InnerText
                        Next

                    Else
                        ' Nothing makes IsBase64 return False, so a "Nothing" sentinel ends in the
                        ' not-valid log message rather than a file.
                        FwData = Nothing
                    End If
                    If IsBase64(FwData) = True Then
                        If Not FwData Is Nothing Then
                            Dim base64String As String = FwData
                            Logevent("Creating Workstation Firewall Config File on Remote...")
                            Dim base64Data As Byte() = Convert.FromBase64String(base64String)
                            Dim FwCfgFile As String = Environment.ExpandEnvironmentVariables("%windir%\LTSvc\TWFWCfg.wfw")
                            ' FileMode.Create truncates an existing file, and BinaryWriter.Write
                            ' on a byte array writes the raw bytes with no length prefix, so the
                            ' file holds exactly the decoded payload.
                            Using FileStream As System.IO.FileStream = New System.IO.FileStream(FwCfgFile, System.IO.FileMode.Create)
                                Using Writer As New System.IO.BinaryWriter(FileStream)
                                    Writer.Write(base64Data)
                                End Using
                            End Using
                            Logevent("Workstation FW Config File Creation Complete!")
                        End If
                    Else
                        Logevent("Workstation FW Config is Not a valid Base64 String...Will Not Process")
                    End If
                End If
            Catch ex As Exception
                Logevent("ProcessConfigData-TWFWCfg threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try

            Try
                ' Table6 repeats the Table5 steps into a separate server file, but only
                ' NullReferenceException is caught, so file errors here propagate out of
                ' ProcessConfigData.
                Dim TwFwRequestSrv As XmlNode = strData.SelectSingleNode("/NewDataSet/Table6")
                If Not TwFwRequestSrv Is Nothing AndAlso TwFwRequestSrv.HasChildNodes Then
                    If TwFwRequestSrv.ChildNodes(0).InnerText <> "Nothing" Then
                        For dataIndex As Integer = 0 To TwFwRequestSrv.ChildNodes.Count - 1
                            SrvfwData = TwFwRequestSrv.ChildNodes(dataIndex).InnerText
                        Next

                    Else
                        SrvfwData = Nothing
                    End If
                    If IsBase64(SrvfwData) = True Then
                        If Not SrvfwData Is Nothing Then
                            Dim base64String As String = SrvfwData
                            Logevent("Creating Server Firewall Config File on Remote...")
                            Dim base64Data As Byte() = Convert.FromBase64String(base64String)
                            Dim FwCfgFile As String = Environment.ExpandEnvironmentVariables("%windir%\LTSvc\TWFWCfgSrv.wfw")
                            Using FileStream As System.IO.FileStream = New System.IO.FileStream(FwCfgFile, System.IO.FileMode.Create)
                                Using Writer As New System.IO.BinaryWriter(FileStream)
                                    Writer.Write(base64Data)
                                End Using
                            End Using
                            Logevent("Server FW Config File Creation Complete!")
                        End If
                    Else
                        Logevent("Server FW Config is Not a valid Base64 String...Will Not Process")
                    End If
                End If
            Catch ex As NullReferenceException
                Logevent("ProcessConfigData-TWFWCfg threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try

            Try
                ' SelectNodes returns every Table7 row, unlike the single-node lookups above, so
                ' rule rows become repeated sibling elements.
                Dim FWRules As XmlNodeList = strData.SelectNodes("/NewDataSet/Table7")
                If FWRules.Count > 0 Then

                    ' Only the first row's combined text is compared with "Nothing".
                    If FWRules.Item(0).InnerText <> "Nothing" Then
                        ' publish child nodes and data
                        For i = 0 To FWRules.Count - 1
                            ' Each row becomes one <Table7> element whose InnerText joins the text
                            ' of all its descendants with no separator; a row with fields 80 and
                            ' TCP becomes <Table7>80TCP</Table7>.
                            FwRulesData += vbCrLf + "<" + FWRules.Item(i).Name + ">" + FWRules.Item(i).InnerText + "</" + FWRules.Item(i).Name + ">"

                        Next
                        FwRulesData += vbCrLf & "</Table>" & vbCrLf & "</NewDataSet>"
                        FwRulesData = Replace(FwRulesData, "&", "&amp;")
                        ' Non-ASCII characters are stripped after the & escaping, so the stored
                        ' document contains only ASCII.
                        FwRulesData = ConvertToASCIIUsingRegex(FwRulesData)
                    Else
                        FwRulesData = "<NewDataSet><Table></Table></NewDataSet>"

                    End If
                    Dim regKey As RegistryKey
                    regKey = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store", True)

                    If Not regKey Is Nothing And Not FwRulesData Is Nothing Then
                        regKey.SetValue("ADExceptsDataConfig", FwRulesData.ToString)
                        regKey.Close()
                    End If
                End If
            Catch ex As Exception
                Logevent("ProcessConfigData-Firewall rules threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try


            Try
                ' When a field is absent, SelectNodes returns an empty list and Item(0) is
                ' Nothing, so the first missing field throws, and the values after it keep their
                ' previous registry state.
                Dim RmCustomPath As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/RmCustomPath")
                Dim RmCustomName As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/RmCustomName")
                Dim RmStaticPath As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/RmStaticPath")
                Dim IsolateTimeout As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/IsolateTimeout")
                Dim IsolateMsgTitle As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/IsolateMsgTitle")
                Dim IsolateMsgBody As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/IsolateMsgBody")
                Dim IsolateRestoreTitle As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/IsolateRestoreTitle")
                Dim IsolateRestoreBody As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/IsolateRestoreBody")
                Dim TWAdminNotice As XmlNodeList = strData.SelectNodes("/NewDataSet/Table8/TWAdminNotice")

                Dim regKey As RegistryKey
                regKey = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store", True)
                Try

                ' Every field follows one rule: text other than "Nothing" is stored under its own
                ' value name, and "Nothing" removes that value. DeleteValue with False does not
                ' throw when the value is already gone.
                If Not RmCustomPath.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        regKey.SetValue("TWMMCustomPath", RmCustomPath.Item(0).InnerText)
                    End If
                Else
                    regKey.DeleteValue("TWMMCustomPath", False)
                End If

                If Not RmCustomName.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not RmCustomName.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("TWMMCustomFileName", RmCustomName.Item(0).InnerText)
                        End If
                    End If
                Else
                    regKey.DeleteValue("TWMMCustomFileName", False)
                End If

                If Not RmStaticPath.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not RmStaticPath.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("TWMMStaticPath", RmStaticPath.Item(0).InnerText)
                        End If
                    End If
                Else
                    regKey.DeleteValue("TWMMStaticPath", False)
                End If

                ' The timeout is stored as the string it arrived as; SetValue with a String writes
                ' a string value, not a number.
                If Not IsolateTimeout.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not IsolateTimeout.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("IsolateTimeout", IsolateTimeout.Item(0).InnerText)
                        End If
                    End If
                Else
                    regKey.DeleteValue("IsolateTimeout", False)
                End If

                If Not IsolateMsgTitle.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not IsolateMsgTitle.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("IsolateMsgTitle", IsolateMsgTitle.Item(0).InnerText)
                        End If
                    End If
                Else
                    regKey.DeleteValue("IsolateMsgTitle", False)
                End If

                If Not IsolateMsgBody.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not IsolateMsgBody.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("IsolateMsgBody", IsolateMsgBody.Item(0).InnerText)
                        End If
                    End If
                Else
                    regKey.DeleteValue("IsolateMsgBody", False)
                End If

                If Not IsolateRestoreTitle.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not IsolateRestoreTitle.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("IsolateRestoreTitle", IsolateRestoreTitle.Item(0).InnerText)
                        End If
                    End If
                Else
                    regKey.DeleteValue("IsolateRestoreTitle", False)
                End If

                If Not IsolateRestoreBody.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not IsolateRestoreBody.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("IsolateRestoreBody", IsolateRestoreBody.Item(0).InnerText)
                        End If
                    End If

                Else
                    regKey.DeleteValue("IsolateRestoreBody", False)
                End If

                If Not TWAdminNotice.Item(0).InnerText = "Nothing" Then
                    If Not regKey Is Nothing Then
                        If Not TWAdminNotice.Item(0).InnerText Is Nothing Then
                            regKey.SetValue("TWAdminNotice", TWAdminNotice.Item(0).InnerText)
                        End If
                    End If
                Else
                    regKey.DeleteValue("TWAdminNotice", False)
                End If
                regKey.Close()
                regKey.Dispose()
                Finally
                    ' The Finally closes the key even when a field throws part way through the
                    ' sequence.
                    If Not regKey Is Nothing Then regKey.Close()
                End Try
            Catch ex As Exception
                Logevent("ProcessConfigData-TW Properties threw exception: " + ex.GetBaseException().ToString() + "- " + ex.Message())
            End Try
        Else
            ' On the blank-payload path only the main configuration is reset to defaults; other
            ' stored tables, files and Table8 values stay as they were.
            MainConfigData = StuffEmptyConfig()

            Dim regKey As RegistryKey
            regKey = Registry.LocalMachine.OpenSubKey("Software\LabTech\Plugins\ThirdWall\store", True)

            If Not regKey Is Nothing And Not MainConfigData Is Nothing Then
                Logevent("Writing Registry Key For Main Configuration...")
                regKey.SetValue("XMLDataConfig", MainConfigData.ToString)
                regKey.Close()
            End If
            Logevent("Failed To Create Config Data - Using Empty Config.")
        End If

        ' Runs after either branch, and the policy check then receives aspHost and the ConfigData
        ' value.
        LoadAgentProperties(objHost)
        Logevent(vbCrLf + vbCrLf + "ThirdWall Configuration Process Complete")
        ThirdWallPolicy.PolicyCheck(aspHost, ConfigData)
        ' True is returned whenever execution reaches this line, even when individual sections
        ' logged errors; only exceptions that escape earlier prevent it.
        Return True
    End Function

    ''' <summary>
    ''' Builds the default main configuration: every setting is 0 except the version, taken from the
    ''' executing assembly's version, and LocationId, which is fixed at 9.
    ''' </summary>
    Private Function StuffEmptyConfig() As String
        Try
            Dim twVerNo As String = Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
            Dim twEmptyConfig As String = "<NewDataSet>" & vbCrLf & "  <Table>" & vbCrLf & "    <twtThirdwallVersion>" & twVerNo & "</twtThirdwallVersion>" & vbCrLf & "    <LocationId>9</LocationId>" & vbCrLf & "    <twtLocalAdministratorAccountName>0</twtLocalAdministratorAccountName>" & vbCrLf & "    <twtLocalAdministratorNewName>0</twtLocalAdministratorNewName>" & vbCrLf & "    <twcDisableLocalAdministratorAccount>0</twcDisableLocalAdministratorAccount>" & vbCrLf & "    <twnEnableMinimumPasswordLength>0</twnEnableMinimumPasswordLength>" & vbCrLf & "    <twnEnableMaximumPasswordAge>0</twnEnableMaximumPasswordAge>" & vbCrLf & "    <twnEnableScreenSaver>0</twnEnableScreenSaver>" & vbCrLf & "    <twnRestrictLocalAdminTools>0</twnRestrictLocalAdminTools>" & vbCrLf & "    <twnEnableUAC>0</twnEnableUAC>" & vbCrLf & "    <twcDisableSetupAndInstall>0</twcDisableSetupAndInstall>" & vbCrLf & "    <twnDisableMSI>0</twnDisableMSI>" & vbCrLf & "    <twnDisableKeylogger>0</twnDisableKeylogger>" & vbCrLf & "    <twnSetLogonMsg>0</twnSetLogonMsg>" & vbCrLf & "    <twtLogonMsg>0</twtLogonMsg>" & vbCrLf & "    <twnEnableSmartScreen>0</twnEnableSmartScreen>" & vbCrLf & "    <twnDisableUPnP>0</twnDisableUPnP>" & vbCrLf & "    <twnDisableAutoPlay>0</twnDisableAutoPlay>" & vbCrLf & "    <twnDisableAppDataExe>0</twnDisableAppDataExe>" & vbCrLf & "    <twcDisableOpticalWrite>0</twcDisableOpticalWrite>" & vbCrLf & "    <twcDisableOpticalReadWrite>0</twcDisableOpticalReadWrite>" & vbCrLf & "    <twcDisableUsbWrite>0</twcDisableUsbWrite>" & vbCrLf & "    <twcDisableUsbReadWrite>0</twcDisableUsbReadWrite>" & vbCrLf & "    <twnDisableCloudStorage>0</twnDisableCloudStorage>" & vbCrLf & "    <twnScheduleSecureDelete>0</twnScheduleSecureDelete>" & vbCrLf & "    <twtSecureDeleteTime>0</twtSecureDeleteTime>" & vbCrLf & "    <twnUninstallBlacklist>0</twnUninstallBlacklist>" & vbCrLf & "    <twnEnforceComplexPw>0</twnEnforceComplexPw>" & vbCrLf & "    <twnBlockWebmail>0</twnBlockWebmail>" & vbCrLf & "    <twnBlockSocial>0</twnBlockSocial>" & vbCrLf & "    <twnDisableWinStore>0</twnDisableWinStore>" & vbCrLf & "    <twnDisableGPlay>0</twnDisableGPlay>" & vbCrLf & "    <twnDisableAppStore>0</twnDisableAppStore>" & vbCrLf & "    <twnDisableOfficeMacro>0</twnDisableOfficeMacro>" & vbCrLf & "    <twnDisableOleInDocs>0</twnDisableOleInDocs>" & vbCrLf & "    <twtEnableWksFirewall>0</twtEnableWksFirewall>" & vbCrLf & "    <twtEnableSvrFirewall>0</twtEnableSvrFirewall>" & vbCrLf & "    <twnDisableLmHash>0</twnDisableLmHash>" & vbCrLf & "    <twnAuditNTLM>0</twnAuditNTLM>" & vbCrLf & "    <twnDisableNTLMv1>0</twnDisableNTLMv1>" & vbCrLf & "    <twnDisableNetBios>0</twnDisableNetBios>" & vbCrLf & "    <twnDisableIPv6>0</twnDisableIPv6>" & vbCrLf & "    <twnDisableIGMP>0</twnDisableIGMP>" & vbCrLf & "    <twnDisableSMBv1>0</twnDisableSMBv1>" & vbCrLf & "    <twnLogLogonEvents>0</twnLogLogonEvents>" & vbCrLf & "    <twnEnhanceLogging>0</twnEnhanceLogging>" & vbCrLf & "    <twnMonitorEventLogClear>0</twnMonitorEventLogClear>" & vbCrLf & "    <twnAlertExcessiveLogon>0</twnAlertExcessiveLogon>" & vbCrLf & "    <twnRansomwareMonitor>0</twnRansomwareMonitor>" & vbCrLf & "    <twnAlertUnencrypted>0</twnAlertUnencrypted>" & vbCrLf & "    <twnEnableLogonReports>0</twnEnableLogonReports>" & vbCrLf & "    <twnDisableGuestAcct>0</twnDisableGuestAcct>" & vbCrLf & "    <twnBlockMsAccounts>0</twnBlockMsAccounts>" & vbCrLf & "    <twnEnableUsbWall>0</twnEnableUsbWall>" & vbCrLf & "    <twnDisableRdp>0</twnDisableRdp>" & vbCrLf & "  </Table>" & vbCrLf & "</NewDataSet>"
            Return twEmptyConfig
        Catch ex As Exception
            ' Returns Nothing on failure; both registry writes in ProcessConfigData test
            ' MainConfigData for Nothing before calling SetValue.
            Logevent(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException().ToString() & "- " & ex.Message())
            Return Nothing
        End Try
    End Function

End Class
