' Holds the designer-declared parts of a Windows Forms user control: disposal of its component
' container, its child controls (buttons, link labels, labels, text boxes, check boxes and a
' panel), and private fields for a host interface, a database access interface, a console user
' name, an admin flag and several list strings.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Deployment.Internal.CodeSigning
Imports System.ServiceProcess
Imports System.Web.Script.Serialization
Imports LabTech.Interfaces
Imports BriteRen.APIs

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucIntegrationScreen
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose even if disposing the component container
        ' throws, so the control's own window resources are still released.
        Try
            ' The container is disposed only when disposing is True, meaning an explicit Dispose
            ' rather than finalization, and it stays Nothing if no components were ever added to
            ' it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses subscribe to each control's events, and
    ''' assigning a new control to one of these fields moves those subscriptions to it.
    ''' </summary>
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents LinkGetServerLogs As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkUsbWall As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkAvScan As System.Windows.Forms.LinkLabel
    Friend WithEvents PanelAvScan As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents EulrMaintCB As System.Windows.Forms.CheckBox
    Friend WithEvents DeraMaintCB As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveAdminNameOverride As Button
    Friend WithEvents tbAdminName As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents AnoStatusDisplay As Label

    ''' <summary>
    ''' Both interface references are Nothing until assigned, so any member call through them before
    ''' then throws a NullReferenceException.
    ''' </summary>
    Private objHost As IControlCenter
    Private DBAccess As IDatabaseAccess
    Private consoleUser As String
    ''' <summary>
    ''' Starts as False, and the three string fields below start as Nothing rather than as empty
    ''' strings.
    ''' </summary>
    Private IsRunningAsBriteRenAdmin As Boolean
    Private AlertTemplateMasterList As String
    Private AlertCategoryMasterList As String

    Private AppDataExceptionList As String

End Class
