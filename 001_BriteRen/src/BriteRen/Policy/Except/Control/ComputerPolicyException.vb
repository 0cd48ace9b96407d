' A Windows Forms user control that shows one policy as an on/off switch under a read-only title
' and lets the user grant or remove this computer's exception from that policy. The host sets the
' policy name, the policy date and the exception date. The exception-date setter derives the
' stored state code, moves the switch and recolours the control. A user click on the switch asks
' for confirmation, or shows a ComputerPrompt when a policy date exists, then updates the date and
' state and raises UndoActionEvent with the new state code. The on-screen state follows the
' checkbox through its CheckedChanged handler.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles
Imports Microsoft.Win32
Imports Microsoft.VisualStudio.Shell

Namespace BriteRen.Policy.Except.Control
''' <summary>
''' Registers the control with the Visual Studio toolbox; the False argument marks it as a Windows
''' Forms control, not a WPF one.
''' </summary>
<ProvideToolboxControl("BriteRen.Policy.Exception.Control.ToolboxControl1", False)>
Public Class ComputerPolicyException
    Private _PolicyTWID As String
    Private _ExceptionDBTableName As String
    Private _PolicyGroupGuid As String

    Private _PolicyID As String

    Private _PolicyDateOnDb As String = Nothing


    Private _ExceptionStateOnScreen As Boolean = False
    ''' <summary>
    ''' The False initializer converts to 0. Any nonzero value means an exception is held: -1 comes
    ''' from setExceptionCondition, and 1 or a prompt response comes from the click handler.
    ''' </summary>
    Private _ExceptionStateOnDB As Integer = False

    Private _ExceptionDateOnDB As String = Nothing


    Private _ExceptionDateOnScreen As String = Nothing

    Private _PolicySaveClicked As Boolean = False
    Private _PolicyChanged As Boolean = False

    Public Event UndoActionEvent(value As Integer)
    ''' <summary>
    ''' user32 HideCaret stops the caret from being drawn in the given window, so the title box
    ''' never shows an insertion point.
    ''' </summary>
    Private Declare Function HideCaret Lib "user32" (ByVal hwnd As IntPtr) As Integer

    ''' <summary>
    ''' Wraps an Integer behind a String, so the getter returns text such as "1" or "-1", and the
    ''' setter needs numeric text or the conversion throws. Setting it does not move the switch or
    ''' redraw; only the ExceptionDateOnDB setter does.
    ''' </summary>
    Property ExceptionStateOnDB As String
        Get
            Return _ExceptionStateOnDB
        End Get
        Set(value As String)
            _ExceptionStateOnDB = value
        End Set
    End Property

    ''' <summary>
    ''' The name is kept in the title box's Tag; it must be assigned before Load, which reads
    ''' Tag.ToString to build the title.
    ''' </summary>
    Property textboxpolicyName As String
        Get
            Return RichTextBox1.Tag.ToString
        End Get
        Set(value As String)
            updatePolicyName(value)
        End Set
    End Property


    ''' <summary>
    ''' Setting this redraws at once, because whether a policy date is present picks the background
    ''' colour when no exception is shown.
    ''' </summary>
    Property PolicyDateOnDb As String
        Get
            Return _PolicyDateOnDb
        End Get
        Set(value As String)
            _PolicyDateOnDb = value
            refreshDisplay()
        End Set
    End Property

    ''' <summary>
    ''' Order matters here: setExceptionCondition first turns the date into a state code, and
    ''' setSwitchPosition then uses that code to check or uncheck the switch. Changing Checked
    ''' raises CheckedChanged, which updates the on-screen state before the final redraw.
    ''' </summary>
    Property ExceptionDateOnDB As String
        Get
            Return _ExceptionDateOnDB
        End Get
        Set(value As String)
            _ExceptionDateOnDB = value
            setExceptionCondition()
            setSwitchPosition()
            refreshDisplay()
        End Set
    End Property

    ReadOnly Property ExceptionStateOnScreen As Boolean
        Get
            Return _ExceptionStateOnScreen


        End Get
    End Property

    Property PolicyTWID As String
        Get
            Return _PolicyTWID
        End Get
        Set(value As String)
            _PolicyTWID = value
        End Set
    End Property

    Property ExceptionDBTableName As String
        Get
            Return _ExceptionDBTableName
        End Get
        Set(value As String)
            _ExceptionDBTableName = value
        End Set
    End Property

    Property PolicyGroupGuid As String
        Get
            Return _PolicyGroupGuid
        End Get
        Set(value As String)
            _PolicyGroupGuid = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Boolean field as text, "True" or "False".
    ''' </summary>
    ReadOnly Property PolicyChanged As String
        Get
            Return _PolicyChanged

        End Get

    End Property

    Private Sub updatePolicyName(strName As String)
        RichTextBox1.Tag = strName
    End Sub

    Private Sub ToolboxControl1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tempFont As Font = RichTextBox1.SelectionFont
        Dim tempFontstyle As FontStyle
        ' tempFontstyle is never assigned, so it keeps the default FontStyle.Regular. The title is
        ' assembled at the caret as "Block ", then the name in the box's original font, then "
        ' Policy", with the two fixed parts in regular style.
        Dim strTitleString As String = RichTextBox1.Tag.ToString
        RichTextBox1.SelectionFont = New Font(tempFont.FontFamily, tempFont.Size, tempFontstyle)
        RichTextBox1.SelectedText = "Block "

        RichTextBox1.SelectionFont = tempFont


        RichTextBox1.SelectedText = strTitleString

        RichTextBox1.SelectionFont = New Font(tempFont.FontFamily, tempFont.Size, tempFontstyle)
        RichTextBox1.SelectedText = " Policy"


        ' set properties to ensure that user cannot edit text in rich text box
        RichTextBox1.SelectionLength = 0
        ' The box is made read-only with shortcuts disabled, so the text built above cannot be
        ' edited, pasted over or cut.
        RichTextBox1.ShortcutsEnabled = False
        RichTextBox1.ReadOnly = True
        RichTextBox1.UseWaitCursor = False
        RichTextBox1.Capture = False


        ' hides caret movement or text selection in rich text box
        strTitleString = Nothing
        HideCaret(RichTextBox1.Handle)
    End Sub

    ''' <summary>
    ''' GotFocus, double-click and selection change each reapply the same read-only settings and
    ''' hide the caret again, because focus or selection can make the caret show once more.
    ''' </summary>
    Private Sub RichTextBox1_GotFocus(sender As Object, e As EventArgs) Handles RichTextBox1.GotFocus
        ' set properties to ensure that user cannot edit text in rich text box
        RichTextBox1.SelectionLength = 0
        RichTextBox1.ShortcutsEnabled = False
        RichTextBox1.ReadOnly = True
        RichTextBox1.UseWaitCursor = False
        RichTextBox1.Capture = False


        ' hides caret movement or text selection in rich text box

        HideCaret(RichTextBox1.Handle)
    End Sub

    Private Sub RichTextBox1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles RichTextBox1.MouseDoubleClick
        ' set properties to ensure that user cannot edit text in rich text box
        RichTextBox1.SelectionLength = 0
        RichTextBox1.ShortcutsEnabled = False
        RichTextBox1.ReadOnly = True
        RichTextBox1.UseWaitCursor = False
        RichTextBox1.Capture = False


        ' hides caret movement or text selection in rich text box


        HideCaret(RichTextBox1.Handle)
        ' Moves focus from the title box back to the user control, so a double-click cannot leave
        ' the box focused.
        Me.Focus()
    End Sub

    Private Sub RichTextBox1_SelectionChanged(sender As Object, e As EventArgs) Handles RichTextBox1.SelectionChanged
        ' set properties to ensure that user cannot edit text in rich text box
        RichTextBox1.SelectionLength = 0
        RichTextBox1.ShortcutsEnabled = False
        RichTextBox1.ReadOnly = True
        RichTextBox1.UseWaitCursor = False
        RichTextBox1.Capture = False


        ' hides caret movement or text selection in rich text box

        HideCaret(RichTextBox1.Handle)
        Me.Focus()
    End Sub

    Private Sub setSwitchPosition()
        ' Any nonzero state code checks the switch and 0 unchecks it. Because the change goes
        ' through Checked, CheckedChanged runs only when the value actually changes.
        CheckBoxSwitch.Checked = If(_ExceptionStateOnDB, True, False)

    End Sub

    ''' <summary>
    ''' Runs for both user clicks and code that sets Checked, and keeps _ExceptionStateOnScreen, the
    ''' switch image and the colours in step with the switch.
    ''' </summary>
    Sub CheckBox1_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBoxSwitch.CheckedChanged
        Try
            _ExceptionStateOnScreen = CheckBoxSwitch.Checked

            If CheckBoxSwitch.Checked Then
                CheckBoxSwitch.BackgroundImage = My.Resources.Resources.comp_on
            Else
                CheckBoxSwitch.BackgroundImage = My.Resources.Resources.comp_off
            End If

            refreshDisplay()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub refreshDisplay()
        ' An exception shown on screen takes precedence. Otherwise the colour depends only on
        ' whether PolicyDateOnDb is Nothing.
        If ExceptionStateOnScreen Then
            showDate(True, "Excepted on: " & ExceptionDateOnDB)
            changeColor(Color.FromArgb(255, 194, 140))
        Else
            showDate(False)
            If PolicyDateOnDb Is Nothing Then
                changeColor(Color.FromArgb(255, 255, 206))
            Else
                changeColor(Color.FromArgb(187, 218, 187))
            End If
        End If
    End Sub

    Private Sub changeColor(sysColor As Color)
        Try
            Panel1.BackColor = sysColor
            Label2.BackColor = sysColor
            RichTextBox1.BackColor = sysColor
        Catch ex As Exception
            Console.WriteLine("Error in changeColor: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' When no text is passed, the label keeps its previous text and only its visibility changes.
    ''' </summary>
    Private Sub showDate(desiredState As Boolean, Optional strDisplay As String = Nothing)
        If strDisplay Is Nothing Then
        Else
            Label2.Text = strDisplay
        End If

        Label2.Visible = desiredState
    End Sub

    ''' <summary>
    ''' Copies the stored exception date into the on-screen date and returns it.
    ''' </summary>
    Private Function doSomethingWhenUndoClicked() As String
        _ExceptionDateOnScreen = ExceptionDateOnDB
        Return ExceptionDateOnDB
    End Function

    ''' <summary>
    ''' Shows the prompt modally and returns its iResponse. The caller treats 0 as cancel and stores
    ''' any other value as the state code.
    ''' </summary>
    Private Function PromptPolicyActionWithTemp(sender As Object, e As EventArgs, permOrTempPrompt As ComputerPrompt) As Integer

        permOrTempPrompt.ShowDialog()
        Return permOrTempPrompt.iResponse
    End Function

    ''' <summary>
    ''' MessageBox.Show returns a DialogResult, so OK gives 1 and Cancel gives 2, which is why
    ''' callers test for 1.
    ''' </summary>
    Private Function simpleYesNoPrompt(sender As Object, e As EventArgs, strQuery As String) As Integer

        Return MessageBox.Show(strQuery, "BriteRen Exception Confirmation",
MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
    End Function


    ''' <summary>
    ''' This handles Click, raised for mouse and keyboard after the click has already toggled Checked, so
    ''' Checked is the new position, and cancelling has to put it back. Setting Checked from code
    ''' never reaches this handler.
    ''' </summary>
    Private Sub CheckBoxPolicy_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSwitch.Click
        ' Result would be either ok or cancel.
        If CheckBoxSwitch.Checked Then
            ' If the switch is on, deal with prompts for exceptions

            If PolicyDateOnDb Is Nothing Then
                ' prompt user for an exception
                Dim intchoice As Integer = simpleYesNoPrompt(sender, e, "Are you sure you want to assign an exception from the '" & textboxpolicyName & "' policy to this computer?")
                ' If yes is clicked
                If intchoice = 1 Then

                    ' The date is stored as text in month/day/year form.
                    Dim dtCurrentDate As DateTime = Date.Now
                    ExceptionDateOnDB = dtCurrentDate.ToString("MM/dd/yyyy")

                    _ExceptionStateOnScreen = True
                    ' This must come after the date setter: that setter already set the code to
                    ' -1, and this overwrites it, so ExceptionStateOnDB reads back "1".
                    ExceptionStateOnDB = 1
                    RaiseEvent UndoActionEvent(1)

                Else
                    ' Cancel puts the switch back to off. That change raises CheckedChanged, which
                    ' clears the on-screen state.
                    CheckBoxSwitch.Checked = False

                End If

            Else
                Dim newprompt As New ComputerPrompt(textboxpolicyName)
                Dim intChoice As Integer = PromptPolicyActionWithTemp(sender, e, newprompt)

                newprompt.Dispose()


                ' If the prompt returns 0, clearing the date sets the state to 0 and unchecks the
                ' switch through the date setter, which undoes the click.
                If intChoice = 0 Then
                    ExceptionDateOnDB = Nothing

                Else
                    Dim dtCurrentDate As DateTime = Date.Now

                    ExceptionDateOnDB = dtCurrentDate.ToString("MM/dd/yyyy")
                    _ExceptionStateOnScreen = True
                    ' Overwrites the -1 set by the date setter with the prompt's response. For
                    ' example, a response of 2 is stored and reads back as "2", and it is also the
                    ' value passed to UndoActionEvent.
                    ExceptionStateOnDB = intChoice
                    RaiseEvent UndoActionEvent(intChoice)

                End If

            End If

        Else
            ' if the switch is off, deal with prompts for deleting exceptions


            Dim intchoice As Integer = simpleYesNoPrompt(sender, e, "Are you sure you want to remove this computer's exception from the '" & textboxpolicyName & "' policy?")

            ' If yes is clicked
            If intchoice = 1 Then

                ' Checked is already False after the click, so this raises no CheckedChanged. The
                ' on-screen state is therefore cleared explicitly on the next line.
                CheckBoxSwitch.Checked = False
                _ExceptionStateOnScreen = False
                ' Clearing the date sets the state code to 0 and keeps the switch off. The
                ' explicit 0 below stores the same value again.
                ExceptionDateOnDB = Nothing
                ExceptionStateOnDB = 0
                RaiseEvent UndoActionEvent(0)
            Else
                ' Cancel turns the switch back on. The resulting CheckedChanged restores the
                ' on-screen exception state.
                CheckBoxSwitch.Checked = True

            End If



        End If

        ' Redraws after every branch, including the cancelled ones, so the colour and date label
        ' match the final switch position.
        refreshDisplay()
    End Sub

    Public Sub setExceptionCondition()
        ' Derives the stored state code from the date alone: an unset date gives 0, and any date
        ' gives -1, which later checks the switch.
        If _ExceptionDateOnDB = Nothing Then
            _ExceptionStateOnDB = 0

        End If
        If _ExceptionDateOnDB <> Nothing Then
            _ExceptionStateOnDB = -1

        End If
    End Sub


End Class
End Namespace
