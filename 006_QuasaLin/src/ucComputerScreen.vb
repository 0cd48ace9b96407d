' Declares the fields of a Windows Forms user control. Some are designer-held controls, such as
' policy exception controls, buttons, image lists, panels and a text box. Others are
' host-interface references, computer and location IDs, and configuration strings used by the rest
' of the class. Dispose releases the component container and then always hands off to the base
' control.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Web
Imports Interfaces
Imports System.Linq
Imports System.Management
Imports System.Net.Http
Imports System.Security.Principal
Imports System.Windows.Forms
Imports System.Web.Script
Imports System.Web.Script.Serialization
Imports Ionic.Zip
Imports BriteRen.Policy.Except
Imports BriteRen.Policy.Except.Control
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports ThirdWall.PolicyCaller

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucComputerScreen
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events, and assigning a
    ''' new instance to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Label13 As Label
    Friend WithEvents ComputerPolicyException54 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException53 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents btnExceptAll As Button
    Friend WithEvents btnReverseExcept As Button
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents PbUpgrade As PictureBox
    Friend WithEvents btnAppDataScanImages As ImageList
    Friend WithEvents btnAppDataScan As Button
    Friend WithEvents btnUtilityImages As ImageList
    Friend WithEvents btnLogImages As ImageList
    Friend WithEvents btnGetLogs As Button
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Label14 As Label
    Friend WithEvents btnGetTwaps As Button
    Friend WithEvents TwapsDisplay As TextBox
    Friend WithEvents ComputerPolicyException50 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException51 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException55 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents ComputerPolicyException52 As BriteRen.Policy.Except.Control.ComputerPolicyException
    Friend WithEvents btnResetPass As Button
    Friend WithEvents CopyClipLink As LinkLabel
    Friend WithEvents btnResetImages As ImageList
    Friend WithEvents btnShowPassImages As ImageList

    ''' <summary>
    ''' Being Shared, this one reference is common to every instance of the control, so setting it
    ''' from one instance changes it for all of them.
    ''' </summary>
    Public Shared aspHost As LabTech.Interfaces.IASPHost
    Private CoreHost As LabTech.Interfaces.ICoreFunctionality
    Private objHost As LabTech.Interfaces.IControlCenter
    Private objHost2 As LabTech.Interfaces.IControlCenter2
    Private DBAccess As LabTech.Interfaces.IDatabaseAccess
    ''' <summary>
    ''' Both IDs stay 0 until the class assigns them, so 0 also means not yet set.
    ''' </summary>
    Private mComputerID As Integer
    Private mLocationID As Integer
    Private LocationConfig As String
    Private ComputerConfigDates As String
    Private PolicyConfigXML As String
    Private PolicyDatesXML As String

    Private trd As Threading.Thread
    Public status As Integer
    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the flag below it.
    ''' </summary>
    Dim IsRunningAsThirdWallAdmin As Boolean
    Private IsRunningAsThirdWallRestricted As Boolean
    Private licenseState As String

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if disposing the components throws, so the
        ' control's own resources are still released.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects must not be touched, so only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
