' Plugs into the Automate host in two ways: as a plugin that reports its identity and accepts
' every compatibility, licence, install and removal check, and as a gather processor that turns
' remote-command results for a computer into status rows. The host must call Initialize before
' ProcessGatheredData, because the processor keeps the host in aspHost and uses it for both
' logging and SQL; Decommision clears it. ProcessGatheredData scans the submitted name/value
' pairs. A ButtonIdPressed value picks which status number, if any, is written to
' plugin_tw_ButtonStatus for button 1 of that computer. An IsolateError key resets that status to
' 0.
Imports System.Collections.Specialized
Imports LabTech.Interfaces
Imports DT = System.Data
Imports SQL = System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports System.Web
Imports VSIXProject1
Imports System.Web.Script.Serialization

''' <summary>
''' Supplies the host with the plugin's display text and version, and stores the file name and hash
''' the host assigns; no other state is kept.
''' </summary>
Public Class PluginMain
    Implements IPlugin

    Public ReadOnly Property Name As String Implements IPlugin.Name
        Get
            Return "Third Wall"
        End Get
    End Property
    Public ReadOnly Property About As String Implements IPlugin.About
        Get
            ' About is assembled from a fixed version string plus the Author property, so any
            ' change to Author also shows up in the About text.
            Return "Automate Third Wall Plugin" + vbCrLf +
                "       v" + "2.5" + vbCrLf +
                "Copyright 2021 " + Author
        End Get
    End Property
    Public ReadOnly Property Author As String Implements IPlugin.Author
        Get
            Return "EvroRia" + Char.ConvertFromUtf32(&H2122) + " 2023"
        End Get
    End Property
    Public ReadOnly Property Version As Integer Implements IPlugin.Version
        Get
            Return 2
        End Get
    End Property

    ''' <summary>
    ''' Backing fields for Filename and hMD5, written only through the property setters with no
    ''' checks, so they stay Nothing until the host sets them.
    ''' </summary>
    Private mMD5 As String
    Private mFilename As String

    ''' <summary>
    ''' Every host check and the install and remove hooks return True without looking at objHostCC,
    ''' so the plugin never refuses a host.
    ''' </summary>
    Function IsCompatible(objHostCC As IControlCenter) As Boolean Implements IPlugin.IsCompatible
        Return True
    End Function
    Function IsLicensed() As Boolean Implements IPlugin.IsLicensed
        Return True
    End Function
    Function IsLicensed(objHostCC As IControlCenter) As Boolean Implements IPlugin.IsLicensed

        Return True
    End Function
    Function Remove(objHostCC As IControlCenter) As Boolean Implements IPlugin.Remove
        Return True
    End Function
    Function Install(objHostCC As IControlCenter) As Boolean Implements IPlugin.Install
        Return True
    End Function

    Property Filename As String Implements IPlugin.Filename
        Get
            Return mFilename
        End Get
        Set(value As String)
            mFilename = value
        End Set
    End Property
    Property hMD5 As String Implements IPlugin.hMD5
        Get
            Return mMD5
        End Get
        Set(value As String)
            mMD5 = value
        End Set
    End Property
End Class

Public Class ProcessRemCmdOutput
    Implements IGatherProcess
    ''' <summary>
    ''' Holds the host from Initialize until Decommision; while it is Nothing, ProcessGatheredData
    ''' fails on its first log call and falls through to the catch block.
    ''' </summary>
    Private aspHost As IASPHost
    Public ReadOnly Property ConfigurationNumber As Integer Implements IGatherProcess.ConfigurationNumber
        Get
            Return 6552
        End Get
    End Property
    Public Sub Decommision() Implements IGatherProcess.Decommision
        'Release all resources here and make sure no processing is interupted.
        aspHost = Nothing
    End Sub
    Public Sub Initialize(host As IASPHost) Implements IGatherProcess.Initialize
        aspHost = host
    End Sub
    Public ReadOnly Property Name As String Implements IGatherProcess.Name
        Get
            Return "Processor - ThirdWall Remote Commands"
        End Get
    End Property
    ''' <summary>
    ''' Returns the string "True" when every pair was handled and Nothing if any call threw; updates
    ''' already sent before the failure are not undone.
    ''' </summary>
    Public Function ProcessGatheredData(computerId As Integer,
                                        data As NameValueCollection,
                                        ByRef internal As Object) As String Implements IGatherProcess.ProcessGatheredData


        Try
            aspHost.LogMessage($"ProcessRemCmdOutput {Name} is processing ThirdWall remote command response for computer: {computerId}")
            ' Each key is handled on its own and in the collection's key order, so a call carrying
            ' both ButtonIdPressed and IsolateError issues both updates, and the later one decides
            ' the stored status.
            For Each sKey As String In data.Keys
                If sKey = "ButtonIdPressed" Then
                    'UPDATE TW SERVER WITH LAST STATUS FROM REMOTE COMMAND
                    aspHost.LogMessage($"Plugin {Name} is updating a TW button click event: {data(sKey)} for computer: {computerId}")
                    Dim sIsoPkt As String = String.Format("{0}:{1}", computerId, data(sKey))
                    aspHost.LogMessage($"Plugin {Name} Evaluating Data Pair {data(sKey)} for computer: {computerId}")
                    ' Value "1" stores status 3, while "4" through "9" store the same number, for
                    ' example "7" becomes ButtonStat 7; "2", "3", the two screen-lock tokens and
                    ' any unlisted value only write log lines.
                    If data(sKey) = "1" Then
                        'จัดการให้ buttonStatusปุ่มในThird Wallเป็น "ถอนออก" เพราะว่าเครื่องถูกเอาออก
                        aspHost.LogMessage("Isolate iGather Evaluating 1")
                        ' With computerId 42 the statement ends "WHERE ButtonId = 1 AND ComputerId
                        ' = 42", so only button 1 of that computer changes, and nothing changes if
                        ' no such row exists.
                        aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 3 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                    ElseIf data(sKey) = "2" Then
                        'จัดการให้ buttonStatusปุ่มในThird Wallเป็น "อย่าเปลี่ยนแปลงใดๆ" เมื่อการล็อกผู้ใช้ถูกเรียกใช้งาน
                        aspHost.LogMessage("User Lockout was performed")
                    ElseIf data(sKey) = "3" Then
                        'จัดการให้ buttonStatusปุ่มในThird Wallเป็น "อย่าเปลี่ยนแปลงใดๆ" เมื่อการยกเลิกการแยกและทำความสะอาดเริ่ม
                        aspHost.LogMessage("Performed UnIsolate Routine")
                    ElseIf data(sKey) = "4" Then
                        'กำหนด ButtonStatus เป็น "รายชื่อดำ" เพราะการCleanupFilesเสร็จสมบรูณ์
                        aspHost.LogMessage("Isolate iGather Evaluating 4")
                        aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 4 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                    ElseIf data(sKey) = "5" Then
                        aspHost.LogMessage("Isolate iGather Evaluating 5")
                        aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 5 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                    ElseIf data(sKey) = "6" Then
                        aspHost.LogMessage("Isolate iGather Evaluating 6")
                        aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 6 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                    ElseIf data(sKey) = "7" Then
                        aspHost.LogMessage("Isolate iGather Evaluating 7")
                        aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 7 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                    ElseIf data(sKey) = "8" Then
                        aspHost.LogMessage("Isolate iGather Evaluating 8")
                        aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 8 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                    ElseIf data(sKey) = "9" Then
                        aspHost.LogMessage("Isolate iGather Evaluating 9")
                        aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 9 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                    ElseIf data(sKey) = "embScreenlock" Then
                        'จัดการให้ buttonStatusปุ่มในThird Wallเป็น "อย่าเปลี่ยนแปลงใดๆ" เมื่ออุปกรณ์ล็อคถูกเรียกใช้งาน
                        aspHost.LogMessage("Screenlock was performed")
                    ElseIf data(sKey) = "embUnlock" Then
                        'จัดการให้ buttonStatusปุ่มในThird Wallเป็น "อย่าเปลี่ยนแปลงใดๆ" เมื่ออุปกรณ์ถูกปลดล็อค
                        aspHost.LogMessage("Users were unlocked")
                    End If
                ElseIf sKey = "IsolateError" Then
                    aspHost.LogMessage("Isolate iGather IsolateError")
                    ' An isolation error puts button 1 back to status 0 whatever value came with
                    ' the key.
                    aspHost.SetSQL("UPDATE plugin_tw_ButtonStatus SET ButtonStat = 0 WHERE ButtonId = 1 AND ComputerId = " & computerId)
                End If

            Next
            ' VB converts the Boolean to the String "True" because the function's return type is
            ' String.
            Return True
        Catch ex As Exception
            ' The null-conditional call keeps the catch block from throwing again when aspHost has
            ' already been cleared, so the caller still receives Nothing.
            aspHost?.LogMessage($"Plugin {Name} failed processing gathered data for computer: {computerId}: {ex.Message}")
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' This two-argument overload does no processing and always returns Nothing; only the overload
    ''' with the ByRef parameter updates status rows.
    ''' </summary>
    Public Function ProcessGatheredData(computerId As Integer, data As NameValueCollection) As String Implements IGatherProcess.ProcessGatheredData

        Return Nothing
    End Function

End Class
