Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Namespace ComputerPolicyControl
''' <summary>
''' One row per policy. The host sets the date properties; clicks on the switch ask for
''' confirmation, update state and date here and raise UndoActionEvent for the host to act on.
''' </summary>
Public Class ComputerPolicyException
    ''' <summary>
    ''' Raised with 0 when the exception is removed, 1 for a perm exception with no policy date,
    ''' otherwise the ComputerPrompt response. It is only raised after the user confirms a mouse
    ''' click.
    ''' </summary>
    Public Event UndoActionEvent(ByVal value As Integer) 'Raised as a client "event message" to tell the parent form that an action
    'needs to be taking on on the designated computer for the designated policy.

    Private Declare Function HideCaret Lib "user32" (ByVal hwnd As IntPtr) As Integer

    Private _PolicyTWID As String 'PolicyTWID is the entity GUID assigned to each record in the MasterTW dB tables (not unique amongst tables)
    Private _ExceptionDBTableName As String '_ExceptionDBTableName specifies the dB table where the exception is stored.
    Private _PolicyGroupGuid As String 'GroupGuid is the GUID (MasterTW.MasterTW.GroupGuid) that links together 
    Private _PolicyID As String
    Private _PolicyDateOnDb As String = Nothing 'This is the date information from the dB referring to the policy name, it's application 
    Private _ExceptionStateOnScreen As Boolean = False 'Will hold the current TRUE/FALSE state on the screen as the user makes changes.  
    Private _ExceptionStateOnDB As Integer = 0
    Private _ExceptionDateOnDB As String = Nothing 'Date on which the exception was applied to this computer.
    Private _ExceptionDateOnScreen As String = Nothing
    Private _PolicySaveClicked As Boolean = False 'Will be set to TRUE when it's time to save dialog entries to the database
    Private _PolicyChanged As Boolean = False 'Has the policy been changed?


    ''' <summary>
    ''' The backing field is an Integer. The getter returns text such as "-1", and the setter needs
    ''' a numeric string or the conversion throws.
    ''' </summary>
    Property ExceptionStateOnDB() As String 'Shows current setting for the exception on this computer for this policy (Exception, No Exception, Temp Exception).
        'This property should be set to the value on the dB no more than ONE time.  After that it sets itself appropriate to user inputs.
        'It is used later to determine whether the dB needs to be updated or not.
        Get
            Return _ExceptionStateOnDB
        End Get
        Set(ByVal value As String)
            _ExceptionStateOnDB = value
        End Set

    End Property

    Property textboxpolicyName() As String 'Set to the title of the habit.  Usually HabitName.ToString
        Get
            ' Setting the name to Nothing makes this getter throw, since it calls Tag.ToString.
            Return RichTextBox1.Tag.ToString
        End Get
        Set(ByVal value As String)
            updatePolicyName(value)
        End Set

    End Property

    Property PolicyDateOnDb() As String 'Set or get the policy date of application
        Get
            Return _PolicyDateOnDb
        End Get
        Set(value As String)
            _PolicyDateOnDb = value
            ' A policy date changes the row colour, so the display is refreshed at once.
            refreshDisplay()
        End Set
    End Property

    Property ExceptionDateOnDB() As String
        Get
            Return _ExceptionDateOnDB
        End Get
        Set(ByVal value As String)
            _ExceptionDateOnDB = value
            ' The date decides the state. setExceptionCondition gives 0 for no date and -1 for any
            ' date, overwriting any state set before. setSwitchPosition then changes Checked,
            ' which raises CheckedChanged and updates the on-screen state and image before
            ' refreshDisplay runs.
            setExceptionCondition() 'Sets permanent or temp excepted condition.
            setSwitchPosition() 'Turns on or off the switch on the screen.
            refreshDisplay()    'This must be last...and what it makes sense to do ANY time the exceptiondate changes
        End Set
    End Property
    ''' <summary>
    ''' Follows Checked through CheckedChanged, so it also changes when code sets the switch without
    ''' a prompt.
    ''' </summary>
    ReadOnly Property ExceptionStateOnScreen() As Boolean 'Will hold the current TRUE/FALSE state on the screen as the user makes changes.
        'It "reads" only.  The actual value is set by other methods internal to this class.
        Get
            Return _ExceptionStateOnScreen
        End Get
    End Property

    Property PolicyTWID() As String
        Get
            Return _PolicyTWID
        End Get
        Set(ByVal value As String)
            _PolicyTWID = value
        End Set
    End Property

    Property ExceptionDBTableName() As String
        Get
            Return _ExceptionDBTableName
        End Get
        Set(ByVal value As String)
            _ExceptionDBTableName = value
        End Set
    End Property

    Property PolicyGroupGuid() As String  'GroupGuid is the GUID (MasterTW.MasterTW.GroupGuid) that links together 
        '"The larger idea and grand principle being promulgated in this dialog."  Habit name for HabitsRefined as an example
        Get
            Return _PolicyGroupGuid
        End Get
        Set(ByVal value As String)
            _PolicyGroupGuid = value
        End Set
    End Property

    ReadOnly Property PolicyChanged() As String
        Get
            Return _PolicyChanged
        End Get
    End Property

    Private Sub updatePolicyName(ByVal strName As String)
        Try

            RichTextBox1.Tag = strName
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    Private Sub ToolboxControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.ImageList1 = New System.Windows.Forms.ImageList
            Me.ImageList1.Images.Add("off", My.Resources.comp_off)
            Me.ImageList1.Images.Add("on", My.Resources.comp_on)

            ' The name is read from Tag only here, at Load, so a name set later is not shown. It
            ' goes into the RTF with \, { and } escaped so they show as plain text.
            RichTextBox1.Rtf = "{\rtf1\ansi Block \b " & RichTextBox1.Tag.ToString.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}") & " \b0Policy.}"

            ' The box gets a new caret whenever it gains focus, so the handlers below hide it
            ' again.
            HideCaret(RichTextBox1.Handle)
            Me.CheckBoxSwitch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.CheckBoxSwitch.FlatAppearance.BorderSize = 0
            Me.CheckBoxSwitch.FlatAppearance.BorderColor = Color.White
            Me.CheckBoxSwitch.FlatAppearance.CheckedBackColor = Color.White

            Me.CheckBoxSwitch.FlatAppearance.MouseDownBackColor = Color.White
            Me.CheckBoxSwitch.FlatAppearance.MouseOverBackColor = Color.White
            CheckBoxSwitch.FlatAppearance.MouseOverBackColor = Color.Transparent

        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Together these make the text act like a label: no selection, no copy shortcuts, no editing.
    ''' </summary>
    Private Sub RichTextBox1_GotFocus(sender As Object, e As EventArgs) Handles RichTextBox1.GotFocus
        Try
            RichTextBox1.SelectionLength = 0
            RichTextBox1.ShortcutsEnabled = False
            RichTextBox1.ReadOnly = True
            RichTextBox1.UseWaitCursor = False
            RichTextBox1.Capture = False
            HideCaret(RichTextBox1.Handle)
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Sub RichTextBox1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles RichTextBox1.MouseDoubleClick
        Try
            RichTextBox1.SelectionLength = 0
            RichTextBox1.ShortcutsEnabled = False
            RichTextBox1.ReadOnly = True
            RichTextBox1.UseWaitCursor = False
            RichTextBox1.Capture = False
            HideCaret(RichTextBox1.Handle)
            Me.Focus()
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Sub RichTextBox1_SelectionChanged(sender As Object, e As EventArgs) Handles RichTextBox1.SelectionChanged
        Try
            RichTextBox1.SelectionLength = 0
            RichTextBox1.ShortcutsEnabled = False
            RichTextBox1.ReadOnly = True
            RichTextBox1.UseWaitCursor = False
            RichTextBox1.Capture = False
            HideCaret(RichTextBox1.Handle)
            ' Moving focus to the row keeps the rich text box from holding focus and showing a
            ' caret or selection.
            Me.Focus()
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub


    Private Sub setSwitchPosition() 'This sets the switch on the screen according to the value for the exception extracted from the dB.
        Try
            ' _ExceptionStateOnDB is an Integer, so False converts to 0 here. Both 1 (perm) and -1
            ' (temp) turn the switch on.
            If _ExceptionStateOnDB = False Then
                CheckBoxSwitch.Checked = False
            Else
                CheckBoxSwitch.Checked = True
            End If

        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    Public Sub CheckBox1_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBoxSwitch.CheckedChanged
        Try
            _ExceptionStateOnScreen = CheckBoxSwitch.Checked 'Sets the exception state (True or False) to whatever the switch gets set to.
            If CheckBoxSwitch.Checked = True Then
                CheckBoxSwitch.BackgroundImage = My.Resources.comp_on
            Else
                CheckBoxSwitch.BackgroundImage = My.Resources.comp_off

            End If
            refreshDisplay()        'This must be last
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    Private Sub refreshDisplay()
        Try
            ' Screen state wins over the policy date. Excepted shows (255,194,140) with the date;
            ' otherwise (255,255,206), the designer colour, with no policy date, or (187,218,187)
            ' with one.
            If (ExceptionStateOnScreen = True) Then
                ' With no exception date the label reads only "Excepted on: ".
                showDate(True, "Excepted on: " & ExceptionDateOnDB)
                changeColor(Color.FromArgb(255, 194, 140))

            Else
                showDate(False)

                If (PolicyDateOnDb Is Nothing) Then
                    changeColor(Color.FromArgb(255, 255, 206))
                Else
                    changeColor(Color.FromArgb(187, 218, 187))
                End If
            End If
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub
    Private Sub changeColor(ByVal sysColor As Color)
        Try
            Panel1.BackColor = sysColor
            Label2.BackColor = sysColor
            RichTextBox1.BackColor = sysColor
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' When strDisplay is Nothing the label keeps its last text and only its visibility changes.
    ''' </summary>
    Private Sub showDate(ByVal desiredState As Boolean, Optional ByVal strDisplay As String = Nothing)
        Try
            If Not strDisplay Is Nothing Then
                Label2.Text = strDisplay 'strDisplay is assumed to be the full text to be displayed.
            End If
            Label2.Visible = desiredState 'Should be TRUE or False
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

    Private Function doSomethingWhenUndoClicked() As String
        Try
            _ExceptionDateOnScreen = ExceptionDateOnDB  'This holds the last value SET for the exception date: on screen, not yet committed to dB.
            Return ExceptionDateOnDB

        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return Nothing
        End Try
    End Function

    Private Function PromptPolicyActionWithTemp(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal permOrTempPrompt As ComputerPrompt) As Integer
        Try
            permOrTempPrompt.ShowDialog()
            ' iResponse is read here, before the caller disposes the prompt.
            Return permOrTempPrompt.iResponse

        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return 0
        End Try
    End Function

    Private Function simpleYesNoPrompt(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal strQuery As String) As Integer
        Try
            Dim dialogResult As Integer = MessageBox.Show(strQuery, "BriteRen Exception Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            Return dialogResult
        Catch ex As Exception
            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Checked already holds the new value when Click fires, because the click toggles the box
    ''' first. Changes made from code raise CheckedChanged but never reach this handler, so they are
    ''' not confirmed.
    ''' </summary>
    Private Sub CheckBoxPolicy_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSwitch.Click
        Try
            'The user is always asked to confirm an exception change. If the policy is not on the dB, the exception
            'is set to perm; otherwise the user chooses perm or temp.

            If CheckBoxSwitch.Checked = True Then 'It means the user just selected to put a policy exception on this computer            
                ' Is Nothing is stricter than = Nothing. An empty PolicyDateOnDb counts as a date
                ' here and leads to the perm/temp prompt.
                If (PolicyDateOnDb Is Nothing) Then 'There is no policyDate on the dB, meaning this policy is NOT in effect on
                    '                                  this computer under ANY circumstances currently
                    Dim answer As Integer = simpleYesNoPrompt(sender, e, "Are you sure you want to assign an exception from the '" & textboxpolicyName & "' policy" & " to this computer?")
                    ' MessageBox.Show returns DialogResult.OK as 1. Cancel, closing the box and a
                    ' failed prompt (0) all take the else branch.
                    If (answer = 1) Then

                        ' In this format "/" stands for the current culture's date separator, so
                        ' the stored text follows the machine's regional settings.
                        ExceptionDateOnDB = Date.Now.ToString("MM/dd/yyyy")
                        _ExceptionStateOnScreen = True
                        ' This must follow the date assignment above, because setting
                        ' ExceptionDateOnDB resets the state to -1. In this order the state ends
                        ' at 1.
                        ExceptionStateOnDB = 1
                        RaiseEvent UndoActionEvent(1)

                    Else 'User cancelled: turn the switch back off.
                        CheckBoxSwitch.Checked = False

                    End If

                Else 'There is a policyDate on the dB, meaning this policy is in effect on this computer under SOME circumstance.
                    Dim permTempPrompt As ComputerPrompt = New ComputerPrompt(textboxpolicyName) 'Creates the local reference to the Class
                    Dim promptResponse As Integer = PromptPolicyActionWithTemp(sender, e, permTempPrompt)
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here after its response has been read.
                    permTempPrompt.Dispose()
                    ' 0 means no answer or a failed prompt. Clearing the date sets the state to 0,
                    ' and setSwitchPosition turns the switch back off.
                    If (promptResponse = 0) Then
                        'No answer: clear the exception date.
                        ExceptionDateOnDB = Nothing

                    Else 'User selected either perm or temp
                        ExceptionDateOnDB = Date.Now.ToString("MM/dd/yyyy")
                        ExceptionStateOnDB = promptResponse
                        RaiseEvent UndoActionEvent(promptResponse) 'Either Temp or Perm.


                    End If

                End If

            Else 'User has selected to remove this computer's exception from the policy.
                Dim answer As Integer = simpleYesNoPrompt(sender, e, "Are you sure you want to remove this computer's exception from the '" & textboxpolicyName & "' policy?")
                If (answer = 1) Then
                    ' Checked is already False in this branch, so this raises no CheckedChanged.
                    CheckBoxSwitch.Checked = False 'This screen presentation should interact with the user only. 
                    '                       The virtual variable ExceptionStateOnDB is something else and is set immediately by the following codes

                    ExceptionDateOnDB = Nothing
                    ExceptionStateOnDB = 0
                    RaiseEvent UndoActionEvent(0)

                Else 'User cancelled: keep the exception.
                    ' Turning the switch back on raises CheckedChanged, which restores the on
                    ' image and the on-screen state.
                    CheckBoxSwitch.Checked = True

                End If
            End If
            refreshDisplay()        'This must be last

        Catch ex As Exception

            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
            refreshDisplay()        'This must be last
        End Try
    End Sub
    Sub setExceptionCondition() 'ExceptionCondition determines whether there is an this exception for this policy for this computer,
        'Perm, Temp or No exception at all which gets translated in to the proper value for ExceptionStateOnDB:
        ' no exception=0, Perm Exception=1, Temp Exception=-1

        Try
            ' In Visual Basic a String compared with = Nothing is also True for "", so an empty
            ' date counts as no exception.
            If (_ExceptionDateOnDB = Nothing) Then
                _ExceptionStateOnDB = 0 'Changes the exception state on the DB
            End If
            If Not (_ExceptionDateOnDB = Nothing) Then
                _ExceptionStateOnDB = -1  'on the Db to -1 (TempException).  It remains -1 until it expires 
            End If

        Catch ex As Exception

            System.Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString & " threw exception: " & ex.GetBaseException.ToString & "- " & ex.Message)
        End Try
    End Sub

End Class
End Namespace
