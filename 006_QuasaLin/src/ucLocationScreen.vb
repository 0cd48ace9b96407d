Imports BriteRen.Policy.Toggle.Control
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports System.Management
Imports Ionic.Zip
Imports System.Security
Imports LOCAL = System.Security.SecurityException

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucLocationScreen
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly read or replace this field. Because it is declared
    ''' WithEvents, Visual Basic wraps it in a property, so a Handles clause on it follows whatever
    ''' control the field holds: assigning a new control moves the handlers to that control, and
    ''' assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents PolicyControl13 As BriteRen.Policy.Toggle.Control.PolicyControl
    ''' <summary>
    ''' A Panel moves, hides and disposes the controls in its Controls collection along with itself.
    ''' Hiding the panel makes each child's Visible read False, but each child keeps its own
    ''' setting, and that setting returns when the panel is shown again.
    ''' </summary>
    Friend WithEvents PanelDataSecurity As System.Windows.Forms.Panel
    Friend WithEvents PolicyControl5 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl40 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl39 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl38 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl36 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl35 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl34 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl45 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl44 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl43 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl42 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl33 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PanelMonitoringAndLogging As System.Windows.Forms.Panel
    Friend WithEvents PolicyControl32 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl31 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl4 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PanelProtocolSecurity As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Label cannot take focus, so these two labels only display text and never receive keyboard
    ''' input.
    ''' </summary>
    Friend WithEvents LabelNeverNotify As System.Windows.Forms.Label
    Friend WithEvents LabelAlwaysNotify As System.Windows.Forms.Label
    ''' <summary>
    ''' Because btnSave is WithEvents, a method marked Handles btnSave.Click runs on each click. A
    ''' disabled button raises no Click from the mouse.
    ''' </summary>
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PolicyControl3 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl2 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl1 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PanelLocalAdminAcctMgmt As System.Windows.Forms.Panel
    ''' <summary>
    ''' WebBrowser wraps the Internet Explorer browser control. It must be created and used on a
    ''' single-threaded apartment thread, which is normally the UI thread that owns this control.
    ''' </summary>
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents PanelSecurityOverview As System.Windows.Forms.Panel
    Friend WithEvents PanelLocalUserAccount As System.Windows.Forms.Panel
    ''' <summary>
    ''' TrackBar.Value must stay between Minimum and Maximum. Assigning a value outside that range
    ''' throws ArgumentOutOfRangeException rather than clamping it, so clamp any stored number
    ''' before assigning it to a track bar.
    ''' </summary>
    Friend WithEvents TrackBar5 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar4 As System.Windows.Forms.TrackBar
    Friend WithEvents PolicyControl19 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl18 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl17 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox37b As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox37a As System.Windows.Forms.TextBox
    Friend WithEvents PolicyControl37 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl47 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl20 As BriteRen.Policy.Toggle.Control.PolicyControl
    ''' <summary>
    ''' RadioButtons with AutoCheck on clear each other only when they share the same parent
    ''' container. Whether RadioButton10a and RadioButton10b exclude one another therefore depends
    ''' on where they are placed, not on their names.
    ''' </summary>
    Friend WithEvents RadioButton10b As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10a As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelUACHeader As System.Windows.Forms.Label
    Friend WithEvents LabelUACDetail As System.Windows.Forms.Label
    Friend WithEvents TrackBarUAC As System.Windows.Forms.TrackBar
    ''' <summary>
    ''' Each CheckBox keeps its own Boolean in Checked. Setting Checked from code raises
    ''' CheckedChanged just as a click does, whenever the value actually changes, so such handlers
    ''' also run while values are loaded into the screen.
    ''' </summary>
    Friend WithEvents CheckBoxCtrlPanel As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTaskMgr As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxRunAs As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMMC As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPS As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCMD As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxWinRun As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxRegEdit As System.Windows.Forms.CheckBox
    Friend WithEvents TrackBar6 As System.Windows.Forms.TrackBar
    Friend WithEvents PolicyControl10 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl9 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl8 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl7 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl6 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl48 As BriteRen.Policy.Toggle.Control.PolicyControl
    ''' <summary>
    ''' A GroupBox is a container, so radio buttons placed directly inside GroupBox44b form their
    ''' own exclusive set, apart from those in GroupBox44a or any other container.
    ''' </summary>
    Friend WithEvents GroupBox44b As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton44d As System.Windows.Forms.RadioButton
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TrackBar44 As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox44a As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton44c As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton44b As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton44a As System.Windows.Forms.RadioButton
    Friend WithEvents PolicyControl46 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl50 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl49 As BriteRen.Policy.Toggle.Control.PolicyControl
    ''' <summary>
    ''' RadioButton14a and RadioButton14b form one exclusive pair only if both are placed inside
    ''' GroupBox14 or share some other parent.
    ''' </summary>
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton14a As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14b As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox31 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' OpenFileDialog31 is a component, not a control. Its FileName should be read only after
    ''' ShowDialog returns DialogResult.OK.
    ''' </summary>
    Friend WithEvents OpenFileDialog31 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnSaveProfile As System.Windows.Forms.Button
    Friend WithEvents PolicyControl51 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents PolicyControl11 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents CheckBox25i As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25h As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25g As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25f As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25e As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25d As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25c As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25b As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25a As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox29o As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox29j As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox28 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox27 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox26 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox25 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox24 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox23 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox22 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox21 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox49 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox50 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox51 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox52 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox33 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox34 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox35 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox36 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox37 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox38 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox39 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox40 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox41 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox42 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox43 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox44 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox45 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox46 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox47 As System.Windows.Forms.PictureBox
    Friend WithEvents PicHelp As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox44b As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox44a As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' From here on, types are named without a namespace, such as PictureBox and ToolTip. They mean
    ''' the same Windows Forms types as the fully qualified names above only while no imported
    ''' namespace declares a type with the same name, so qualify them if such an import is added.
    ''' </summary>
    Friend WithEvents picLicenseKey As PictureBox
    ''' <summary>
    ''' A single ToolTip component serves many controls. SetToolTip stores a separate text for each
    ''' control passed to it.
    ''' </summary>
    Friend WithEvents ttNME As ToolTip
    Friend WithEvents Label1 As Label
    Friend WithEvents PicTWText As PictureBox
    Friend WithEvents btnClearProfile As Button
    ''' <summary>
    ''' TableLayoutPanel positions each child by its row and column cell. Setting a child's Location
    ''' directly does not hold, because the panel's layout places the child again.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents btnUpdate As Button
    Friend WithEvents btnBuyNow As Button
    Friend WithEvents GroupBox53 As GroupBox
    Friend WithEvents CheckBox53a As CheckBox
    Friend WithEvents CheckBox53b As CheckBox
    Friend WithEvents PolicyControl53 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl52 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents CheckBoxExceptAdminRlat As CheckBox
    Friend WithEvents CheckBox43a As CheckBox
    Friend WithEvents GroupBox45 As GroupBox
    Friend WithEvents RadioButton45b As RadioButton
    Friend WithEvents CheckBox45c As CheckBox
    Friend WithEvents CheckBox45a As CheckBox
    Friend WithEvents CheckBox45b As CheckBox
    Friend WithEvents RadioButton45a As RadioButton
    Friend WithEvents RadioButton44e As RadioButton
    Friend WithEvents CheckBox2a As CheckBox
    Friend WithEvents CheckBox1a As CheckBox
    Friend WithEvents CheckBox44c As CheckBox
    ''' <summary>
    ''' A LinkLabel raises LinkClicked only when the link area is clicked. A handler on Click runs
    ''' for a click anywhere on the label.
    ''' </summary>
    Friend WithEvents LinkLabel44a As LinkLabel
    Friend WithEvents CheckBox44d As CheckBox
    ''' <summary>
    ''' A PictureBox cannot take focus, so a Click handler on picLocationUndo can be reached by the
    ''' mouse only, not by the keyboard.
    ''' </summary>
    Friend WithEvents picLocationUndo As PictureBox
    Friend WithEvents CheckBox1b As CheckBox
    Friend WithEvents CheckBox45d As CheckBox
    Friend WithEvents PanelFreeProducts As Panel
    Friend WithEvents Button9 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents PanelExtraProducts As Panel
    Friend WithEvents CheckBox45e As CheckBox
    Friend WithEvents PbUpgrade As PictureBox
    Friend WithEvents TextBox45a As TextBox
    ''' <summary>
    ''' While no item is selected, SelectedIndex is -1 and SelectedItem is Nothing, so any code that
    ''' reads the chosen alert template must handle that case.
    ''' </summary>
    Friend WithEvents ComboBoxRansomwareDetectionAlertTemplates As ComboBox
    Friend WithEvents GroupBox45b As GroupBox
    Friend WithEvents GroupBox45c As GroupBox
    Friend WithEvents CheckBox51a As CheckBox
    Friend WithEvents CheckBox46b As CheckBox
    Friend WithEvents CheckBox46a As CheckBox
    Friend WithEvents CheckBox46c As CheckBox
    Friend WithEvents CheckBox26a As CheckBox
    Friend WithEvents CheckBox45f As CheckBox
    Friend WithEvents CheckBox52a As CheckBox
    Friend WithEvents PolicyControl55 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl28 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl12 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents PolicyControl54 As BriteRen.Policy.Toggle.Control.PolicyControl
    Friend WithEvents CheckBox55a As CheckBox
    Friend WithEvents Label55b As Label
    Friend WithEvents Label55a As Label
    Friend WithEvents TrackBar55b As TrackBar
    Friend WithEvents TrackBar55a As TrackBar
    ''' <summary>
    ''' AvOverride0 through AvOverride4 are five radio buttons. At most one of them can be checked
    ''' at a time only if all five share one parent container and keep AutoCheck on.
    ''' </summary>
    Friend WithEvents AvOverride4 As RadioButton
    Friend WithEvents AvOverride3 As RadioButton
    Friend WithEvents AvOverride2 As RadioButton
    Friend WithEvents AvOverride1 As RadioButton
    Friend WithEvents AvOverride0 As RadioButton
    Friend WithEvents CheckBox43b As CheckBox
    Friend WithEvents CheckBox40a As CheckBox
    Friend WithEvents CheckBox42a As CheckBox
    Friend WithEvents CheckBox55b As CheckBox
    Friend WithEvents CheckBox2b As CheckBox

    ''' <summary>
    ''' Each colour is a "#RRGGBB" hex string with no alpha byte, so ColorTranslator.FromHtml would
    ''' turn it into a fully opaque colour. Keep the leading # and all six hex digits when adding a
    ''' colour here.
    ''' </summary>
    Private Const oGreen As String = "#76C175"
    Private Const oLightGreen As String = "#C3F9C3"
    Private Const oYellow As String = "#FFFFCE"
    Private Const oOrange As String = "#FFC08C"
    Private Const oWhite As String = "#FFFFFF"
    Private Const oBlue As String = "#A7DADC"

    ''' <summary>
    ''' objHost is Nothing until it is assigned, so calling any member on it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private objHost As LabTech.Interfaces.IControlCenter
    ''' <summary>
    ''' An Integer defaults to 0, so any read before the location is assigned sees 0.
    ''' </summary>
    Private mLocationID As Integer
    ''' <summary>
    ''' consoleUser starts as Nothing. The Visual Basic = operator treats Nothing as equal to an
    ''' empty string, so consoleUser = "" is True while the field is unset. Member calls such as
    ''' .Length or .Trim on it still throw NullReferenceException, however.
    ''' </summary>
    Private consoleUser As String
    ''' <summary>
    ''' This is Public, so code outside this control can overwrite it. It is Nothing until something
    ''' assigns it.
    ''' </summary>
    Public ConfigLastSeen As String
    ''' <summary>
    ''' Being Private, this field can be written only by this class, while ConfigLastSeen is Public.
    ''' Strings are immutable, so a value copied into this field stays the same even if outside code
    ''' later reassigns ConfigLastSeen.
    ''' </summary>
    Private ConfigLastSeenBackup As String
    ''' <summary>
    ''' This is Public and starts as Nothing, the same as ConfigLastSeen.
    ''' </summary>
    Public DatesLastSeen As String
    ''' <summary>
    ''' ExceptedPolicies and TempExceptedPolicies are separate fields. Assigning one to the other
    ''' shares the current text, but reassigning either one afterwards never changes the other.
    ''' </summary>
    Private ExceptedPolicies As String
    Private TempExceptedPolicies As String
    ''' <summary>
    ''' This is Public like ConfigLastSeen, so callers can replace the XML text directly. It is
    ''' Nothing until assigned.
    ''' </summary>
    Public PolicyConfigXML As String
    ''' <summary>
    ''' PolicyDatesXML is Public like PolicyConfigXML and is also Nothing until something assigns
    ''' it.
    ''' </summary>
    Public PolicyDatesXML As String
    ''' <summary>
    ''' Each of these Private strings starts as Nothing and follows the same comparison rule
    ''' described for consoleUser.
    ''' </summary>
    Private TWProductSubType As String
    Private AlertTemplatesXML As String
    ''' <summary>
    ''' AssignedAlertTemplateID is held as a String, so comparing it with an ID read from
    ''' AlertTemplatesXML is a text comparison, in which "7" and "07" do not match.
    ''' </summary>
    Private AssignedAlertTemplateID As String
    Private profileConfig As String
    ''' <summary>
    ''' ProfileLoadFailReason is separate from profileConfig, so a reason left from an earlier
    ''' attempt stays in place until something reassigns or clears it.
    ''' </summary>
    Private ProfileLoadFailReason As String
    Private ActiveProfileName As String
    ''' <summary>
    ''' This has the same three states as OverwriteCurrentValues. Nothing, True and False each need
    ''' handling, and Nothing is not the same as False.
    ''' </summary>
    Private OverwriteForEntireLocation As Boolean?
    ''' <summary>
    ''' The workstation and server firewall file paths are kept in two separate fields, so either
    ''' one can be set, or left as Nothing, independently of the other.
    ''' </summary>
    Private FirewallCfgFileWorkstation As String
    Private FirewallCfgFileServer As String
    ''' <summary>
    ''' Unlike AltAdminNameFound, this is a plain Boolean that defaults to False, so it cannot
    ''' express "not yet known".
    ''' </summary>
    Private IsRunningAsThirdWallAdmin As Boolean
    ''' <summary>
    ''' ThirdWallRestricted also starts as False, so a False value cannot be told apart from a field
    ''' that was never set.
    ''' </summary>
    Private ThirdWallRestricted As Boolean
    ''' <summary>
    ''' This is nullable and starts as Nothing. A plain If treats unset like False, so use HasValue
    ''' to tell "not yet known" apart from False.
    ''' </summary>
    Private AltAdminNameFound As Boolean?

End Class
