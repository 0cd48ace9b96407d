' A Windows Forms user control that shows one policy as an on/off switch (CheckBox1), with a name
' label, a description label, an "Enabled since" label and an undo link. It compares the saved
' state (PolicyStateOnDB, PolicyDateOnDB, PolicyExtraData1-3) with what is on screen (the checkbox
' and associatedText1-3). From that comparison updateDescription picks the description text, a
' status color and the changed and misaligned flags. The host sets the saved state, which moves
' the switch and refreshes the display, and saves through the PolicySaveClicked setter. The undo
' link shows a confirmation, clears the state, writes an outcome code into PolicyTempBlockDelay
' and raises UndoButtonPressed.
Imports Microsoft.VisualStudio.Shell

Namespace BriteRen.Policy.Toggle.Control
''' <summary>
''' The attribute registers the control in the designer toolbox under this full type name, and False
''' marks it as a Windows Forms control rather than a WPF one.
''' </summary>
<ProvideToolboxControl("BriteRen.Policy.Toggle.Control.PolicyControl", False)>
Public Class PolicyControl


    ''' <summary>
    ''' These four identifiers are only stored for the host; of them, this class reads only
    ''' _PolicyDBTableName, when ProvideUndoPrompt chooses its confirmation text.
    ''' </summary>
    Private _PolicyDBTableName As String
    Private _PolicyLTScriptGuid As String
    Private _PolicyLTUndoScriptGuid As String
    Private _PolicyGroupGuid As String
    ''' <summary>
    ''' The saved state of the policy. Its property setter also moves the switch, so the host should
    ''' assign the property rather than rely on this field.
    ''' </summary>
    Private _PolicyStateOnDB As Boolean = False
    ''' <summary>
    ''' Mirrors CheckBox1. It is written only by the CheckStateChanged handler, so it lags the
    ''' checkbox until that handler has run.
    ''' </summary>
    Private _PolicyStateOnScreen As Boolean = False
    ''' <summary>
    ''' Nothing means no saved activation date. When it is set, the undo link and date label are
    ''' shown, and every state branch in updateDescription tests it.
    ''' </summary>
    Private _PolicyDateOnDB As String = Nothing
    Private _PolicyDateOnScreen As String = Nothing
    ''' <summary>
    ''' Set and cleared again inside the PolicySaveClicked setter, so it is True only while that
    ''' setter runs.
    ''' </summary>
    Private _PolicySaveClicked As Boolean = False
    ''' <summary>
    ''' Set True only when both the saved and on-screen states are off but a saved date remains. It
    ''' chooses the unaligned undo confirmation text.
    ''' </summary>
    Private _PolicyMisaligned As Boolean = False
    ''' <summary>
    ''' While this is True, updateDescription shows only the suspension text, built from the start
    ''' time and delay below, and disables the switch.
    ''' </summary>
    Private _PolicyInTempBlock As Boolean = False
    ''' <summary>
    ''' Besides a suspension length, the undo paths store an outcome code here: 1 for a permanent
    ''' undo, -1, or the dialog's other response.
    ''' </summary>
    Private _PolicyTempBlockDelay As Integer = 0
    Private _PolicyTempBlockStartTime As String
    ''' <summary>
    ''' Set True when the undo link is clicked. Inside this class it is reset only on dispose.
    ''' </summary>
    Private _IsInUndoProcess As Boolean = False
    ''' <summary>
    ''' The extra values currently shown for the policy. They are compared with PolicyExtraData1-3
    ''' to detect unsaved edits. The first two fill the &lt;EDF1&gt; and &lt;EDF2&gt; placeholders,
    ''' and the third is only compared.
    ''' </summary>
    Private _associatedText1 As String = Nothing
    Private _associatedText2 As String = Nothing
    Private _associatedText3 As String = Nothing

    ''' <summary>
    ''' The snapshot of associatedText1-3 taken when the policy is saved.
    ''' </summary>
    Private _PolicyExtraData1 As String = Nothing
    Private _PolicyExtraData2 As String = Nothing
    Private _PolicyExtraData3 As String = Nothing
    Private _HasDependents As Boolean = False
    Private _NamedDependents As String = Nothing

    ''' <summary>
    ''' Only these three texts have defaults. PolicyDescriptionOn and PolicyDescriptionOnNotSaved
    ''' must be set by the host before the display can show an on state.
    ''' </summary>
    Private _PolicyDescriptionOff As String _
        = "This policy is not active at this location."
    Private _PolicyDescriptionOnNotSaved As String
    Private _PolicyDescriptionOffNotSaved As String _
        = "When saved, this policy's monitor will be turned off.  This will not change any values and is not recommended - consider an UNDO instead."
    Private _PolicyDescriptionOffNotUndone As String _
        = "This policy is currently inactive at this location but was activated without being undone.  Inconsistent settings may result."
    Private _PolicyDescriptionOn As String
    ''' <summary>
    ''' These two public fields also back the PolicyUndoConfirmationDialogue and
    ''' PolicyUndoUnalignedConfirmation properties, so writing either the field or the property has
    ''' the same effect.
    ''' </summary>
    Public _PolicyUndoConfirmationDialogue As String
    Public _PolicyUndoUnalignedConfirmation As String


    ''' <summary>
    ''' True when the on-screen state differs from the saved one. It is recomputed by the
    ''' CheckStateChanged handler and by updateDescription.
    ''' </summary>
    Private _PolicyChanged As Boolean = False
    ''' <summary>
    ''' A status color chosen by updateDescription for each state combination and exposed read-only
    ''' to the host.
    ''' </summary>
    Private _PolicyDisplayColor As Color
    Private _isDisabled As Boolean = False
    ''' <summary>
    ''' Chooses between the simple OK/Cancel undo prompt and the UndoPrompt dialog that also offers
    ''' temporary options.
    ''' </summary>
    Private _supportsTempUndo As Boolean = True
    Private _TargetsAllComputers As Boolean? = True

    Private _policyToggleEvent As Boolean
    ''' <summary>
    ''' Raised with True after a confirmed undo or a temporary choice. The host tells these apart by
    ''' reading PolicyTempBlockDelay.
    ''' </summary>
    Public Event UndoButtonPressed(ByVal state As Boolean)

    Private _ClickMe As Boolean = False


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Reads the checkbox directly. The setter goes through FlipSwitchToOn, so assigning a value
    ''' different from the current one runs the CheckStateChanged handler and refreshes the display.
    ''' </summary>
    Property ClickMe As Boolean
        Get
            Return CheckBox1.Checked
        End Get
        Set(value As Boolean)
            FlipSwitchToOn(value)
        End Set
    End Property

    ''' <summary>
    ''' Subscribers are attached straight to CheckBox1.CheckStateChanged, so they fire on every
    ''' switch change with the checkbox as sender. The RaiseEvent block is empty, so raising this
    ''' event from code does nothing.
    ''' </summary>
    Public Custom Event CurrentPolicyState As EventHandler
        AddHandler(value As EventHandler)
            AddHandler CheckBox1.CheckStateChanged, value
        End AddHandler
        RemoveHandler(value As EventHandler)
            RemoveHandler CheckBox1.CheckStateChanged, value
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
        End RaiseEvent
    End Event


    ''' <summary>
    ''' Reads and writes the policyName label; the setter's errors are only logged.
    ''' </summary>
    Public Property PolicyDisplayName As String
        Get
            Return policyName.Text.ToString()
        End Get
        Set(strName As String)
            updatePolicyName(strName)

        End Set
    End Property
    ''' <summary>
    ''' Backed by the PolicyDisplay label. updateDescription writes every description through this
    ''' setter.
    ''' </summary>
    Public Property PolicyStateDescription As String
        Get
            Return PolicyDisplay.Text.ToString()
        End Get
        Set(strDesc As String)
            updatePolicyDesc(strDesc)

        End Set
    End Property

    ''' <summary>
    ''' The order matters. setSwitchPosition may fire CheckStateChanged, which recomputes
    ''' _PolicyChanged against the new saved state. refreshDisplay then runs in every case, so the
    ''' undo link and date label follow PolicyDateOnDB even when the checkbox did not change.
    ''' </summary>
    Public Property PolicyStateOnDB As Boolean
        Get
            Return _PolicyStateOnDB
        End Get
        Set(ByVal value As Boolean)
            _PolicyStateOnDB = value
            setSwitchPosition()
            refreshDisplay()
        End Set
    End Property
    Public Property PolicyStateOnScreen As Boolean
        Get
            Return _PolicyStateOnScreen
        End Get
        Set(ByVal value As Boolean)
            _PolicyStateOnScreen = value
        End Set
    End Property



    ''' <summary>
    ''' The setter performs the save bookkeeping. Associated texts that are not Nothing are copied
    ''' into PolicyExtraData1-3, so the next updateDescription finds no text change. Texts that are
    ''' Nothing leave the earlier snapshot in place.
    ''' </summary>
    Public Property PolicySaveClicked As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            _PolicySaveClicked = value
            If Not (associatedText1 Is Nothing) Then
                PolicyExtraData1 = associatedText1
            End If
            If Not (associatedText2 Is Nothing) Then
                PolicyExtraData2 = associatedText2
            End If
            If Not (associatedText3 Is Nothing) Then
                PolicyExtraData3 = associatedText3
            End If

            ' The flag is cleared before the saved state is assigned, but the refresh that follows
            ' can set it again. For example, after saving an on switch without first setting
            ' PolicyDateOnDB, the on/on/no-date branch sets _PolicyChanged True and the color
            ' blue.
            _PolicyChanged = False
            ' The saved state is taken from the checkbox, and setting PolicyStateOnDB re-runs
            ' setSwitchPosition and refreshDisplay.
            If Me.CheckBox1.Checked Then
                Me.PolicyStateOnDB = True
            End If
            If Not Me.CheckBox1.Checked Then
                Me.PolicyStateOnDB = False
            End If
            _PolicySaveClicked = False
        End Set
    End Property
    ''' <summary>
    ''' The stored flag is passed on to toggleEnabledDisplay to pick the switch image.
    ''' </summary>
    Public Property isDisabled As Boolean
        Get
            Return _isDisabled
        End Get
        Set(ByVal value As Boolean)
            _isDisabled = value
            toggleEnabledDisplay(isDisabled)
        End Set
    End Property

    Public Property supportsTempUndo As Boolean
        Get
            Return _supportsTempUndo
        End Get
        Set(ByVal value As Boolean)
            _supportsTempUndo = value
        End Set
    End Property
    Public Property TargetsAllComputers As Boolean?
        Get
            Return _TargetsAllComputers
        End Get
        Set(ByVal value As Boolean?)
            _TargetsAllComputers = value
        End Set
    End Property
    ''' <summary>
    ''' Changed only by updateDescription, so its value reflects the most recent refresh.
    ''' </summary>
    Public ReadOnly Property PolicyMisaligned As Boolean
        Get
            Return _PolicyMisaligned

        End Get
        
    End Property

    ''' <summary>
    ''' The setter calls updateDescription directly rather than refreshDisplay, so the undo link is
    ''' not updated. Set PolicyTempBlockStartTime and PolicyTempBlockDelay before setting this to
    ''' True, because the suspension text is built at that moment.
    ''' </summary>
    Public Property PolicyInTempBlock As Boolean
        Get
            Return _PolicyInTempBlock
        End Get
        Set(ByVal value As Boolean)
            _PolicyInTempBlock = value
            updateDescription()
        End Set
    End Property
    ''' <summary>
    ''' Plain storage, but updateDescription resets it to 0 on every refresh outside a temporary
    ''' block. A code written by the undo paths therefore survives only until the next refresh.
    ''' </summary>
    Public Property PolicyTempBlockDelay As Integer
        Get
            Return _PolicyTempBlockDelay
        End Get
        Set(ByVal value As Integer)
            _PolicyTempBlockDelay = value
        End Set
    End Property
    Public Property PolicyTempBlockStartTime As String
        Get
            Return _PolicyTempBlockStartTime
        End Get
        Set(ByVal value As String)
            _PolicyTempBlockStartTime = value
        End Set
    End Property
    ''' <summary>
    ''' The host can read or reset this. The undo link sets it True before any prompt is shown,
    ''' whether or not the prompt is confirmed.
    ''' </summary>
    Public Property IsInUndoProcess As Boolean
        Get
            Return _IsInUndoProcess
        End Get
        Set(ByVal value As Boolean)
            _IsInUndoProcess = value

        End Set
    End Property
    ''' <summary>
    ''' Each associated-text setter re-runs updateDescription. Setting all three in a row recomputes
    ''' the description three times, and setting associatedText1 to Nothing moves updateDescription
    ''' to its placeholder-free branch.
    ''' </summary>
    Public Property associatedText1 As String
        Get
            Return _associatedText1
        End Get
        Set(value As String)
            _associatedText1 = value
            updateDescription()
        End Set
    End Property

    Public Property associatedText2 As String
        Get
            Return _associatedText2
        End Get
        Set(value As String)
            _associatedText2 = value
            updateDescription()
        End Set
    End Property

    Public Property associatedText3 As String
        Get
            Return _associatedText3
        End Get
        Set(value As String)
            _associatedText3 = value
            updateDescription()
        End Set
    End Property

    ''' <summary>
    ''' These four properties are plain storage; the values are held for the host.
    ''' </summary>
    Public Property PolicyDBTableName As String
        Get
            Return _PolicyDBTableName
        End Get
        Set(value As String)
            _PolicyDBTableName = value
        End Set
    End Property
    Public Property PolicyLTScriptGuid As String
        Get
            Return _PolicyLTScriptGuid
        End Get
        Set(value As String)
            _PolicyLTScriptGuid = value
        End Set
    End Property
    Public Property PolicyLTUndoScriptGuid As String
        Get
            Return _PolicyLTUndoScriptGuid
        End Get
        Set(value As String)
            _PolicyLTUndoScriptGuid = value
        End Set
    End Property
    Public Property PolicyGroupGuid As String
        Get
            Return _PolicyGroupGuid
        End Get
        Set(value As String)
            _PolicyGroupGuid = value
        End Set
    End Property
    ''' <summary>
    ''' Setting a description template does not refresh the display; the new text appears at the
    ''' next updateDescription.
    ''' </summary>
    Public Property PolicyDescriptionOff As String
        Get
            Return _PolicyDescriptionOff
        End Get
        Set(ByVal value As String)
            _PolicyDescriptionOff = value
        End Set
    End Property
    ''' <summary>
    ''' May contain &lt;EDF1&gt; and &lt;EDF2&gt;, which updateDescription replaces with
    ''' associatedText1 and associatedText2 when associatedText1 is set.
    ''' </summary>
    Public Property PolicyDescriptionOnNotSaved As String
        Get
            Return _PolicyDescriptionOnNotSaved
        End Get
        Set(ByVal value As String)
            _PolicyDescriptionOnNotSaved = value
        End Set
    End Property
    Public Property PolicyDescriptionOffNotSaved As String
        Get
            Return _PolicyDescriptionOffNotSaved
        End Get
        Set(ByVal value As String)
            _PolicyDescriptionOffNotSaved = value
        End Set
    End Property

    Public Property PolicyDescriptionOffNotUndone As String
        Get
            Return _PolicyDescriptionOffNotUndone
        End Get
        Set(ByVal value As String)
            _PolicyDescriptionOffNotUndone = value
        End Set
    End Property
    Public Property PolicyDescriptionOn As String
        Get
            Return _PolicyDescriptionOn
        End Get
        Set(ByVal value As String)
            _PolicyDescriptionOn = value
        End Set
    End Property
    ''' <summary>
    ''' Written by setUndoState from the saved date and cleared when the switch is turned off.
    ''' </summary>
    Public Property PolicyDateOnScreen As String
        Get
            Return _PolicyDateOnScreen
        End Get
        Set(ByVal value As String)
            _PolicyDateOnScreen = value
        End Set
    End Property
    ''' <summary>
    ''' The setter does not refresh the display. Set it before PolicyStateOnDB so that the refresh
    ''' triggered by that setter sees the date.
    ''' </summary>
    Public Property PolicyDateOnDB As String
        Get
            Return _PolicyDateOnDB
        End Get
        Set(ByVal value As String)
            _PolicyDateOnDB = value
        End Set
    End Property
    ''' <summary>
    ''' Used as the normal undo confirmation text. When the policy is misaligned,
    ''' PolicyUndoUnalignedConfirmation is used instead.
    ''' </summary>
    Public Property PolicyUndoConfirmationDialogue As String
        Get
            Return _PolicyUndoConfirmationDialogue
        End Get
        Set(ByVal value As String)
            _PolicyUndoConfirmationDialogue = value
        End Set
    End Property
    Public Property PolicyUndoUnalignedConfirmation As String
        Get
            Return _PolicyUndoUnalignedConfirmation
        End Get
        Set(ByVal value As String)
            _PolicyUndoUnalignedConfirmation = value
        End Set
    End Property
    ''' <summary>
    ''' Saved values compared against associatedText1-3. They are cleared by a confirmed undo and
    ''' refilled by PolicySaveClicked.
    ''' </summary>
    Public Property PolicyExtraData1 As String
        Get
            Return _PolicyExtraData1
        End Get
        Set(ByVal value As String)
            _PolicyExtraData1 = value
        End Set
    End Property
    Public Property PolicyExtraData2 As String
        Get
            Return _PolicyExtraData2
        End Get
        Set(ByVal value As String)
            _PolicyExtraData2 = value
        End Set
    End Property
    Public Property PolicyExtraData3 As String
        Get
            Return _PolicyExtraData3
        End Get
        Set(ByVal value As String)
            _PolicyExtraData3 = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only for the host. It is computed inside the class from the checkbox, the saved state
    ''' and the associated texts.
    ''' </summary>
    ReadOnly Property PolicyChanged As Boolean
        Get
            Return _PolicyChanged
        End Get
    End Property


    ''' <summary>
    ''' HasDependents and NamedDependents are plain storage for the host.
    ''' </summary>
    Property HasDependents As Boolean
        Get
            Return _HasDependents
        End Get
        Set(value As Boolean)

            _HasDependents = value
        End Set
    End Property

    Property NamedDependents As String
        Get
            Return _NamedDependents
        End Get
        Set(value As String)
            _NamedDependents = value
        End Set
    End Property


    ReadOnly Property PolicyDisplayColor As Color
        Get
            Return _PolicyDisplayColor
        End Get

    End Property

    ''' <summary>
    ''' Like every handler in this class, it catches any exception, writes the method name, base
    ''' exception and message to the console, and carries on.
    ''' </summary>
    Private Sub updatePolicyName(strName As String)

        Try
            policyName.Text = strName
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    Private Sub updatePolicyDesc(strDesc As String)

        Try
            Me.PolicyDisplay.Text = strDesc
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Runs once when the control loads and builds an image list keyed "off", "on" and "disabled"
    ''' from the resources. The switch image is set elsewhere straight from the resources.
    ''' </summary>
    Private Sub ToolboxControl1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            m_clsImageList = New ImageList
            m_clsImageList.Images.Add("off", My.Resources.off)
            m_clsImageList.Images.Add("on", My.Resources._on)
            m_clsImageList.Images.Add("disabled", My.Resources.disabled)
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' Assigning Checked raises CheckStateChanged only when the value actually changes.
    ''' </summary>
    Private Sub FlipSwitchToOn(OnState As Boolean)
        Try
            CheckBox1.Checked = OnState
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Moves the switch to the saved state. If the switch already matches, no CheckStateChanged
    ''' fires and _PolicyChanged is left unchanged.
    ''' </summary>
    Private Sub setSwitchPosition()
        Try
            Me.CheckBox1.Checked = Me.PolicyStateOnDB
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' The undo link and date label are shown only when a saved date exists. For a saved date D the
    ''' label reads "Enabled since:D" with no space, and D is also copied to PolicyDateOnScreen.
    ''' </summary>
    Private Sub setUndoState()
        Try
            If _PolicyDateOnDB Is Nothing Then
                UndoButton.Visible = False
                Label1.Visible = False
            Else
                UndoButton.Visible = True
                Label1.Text = "Enabled since:" & PolicyDateOnDB.ToString()
                PolicyDateOnScreen = PolicyDateOnDB.ToString()
                Label1.Visible = True
            End If
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' Writes the description label directly, bypassing the PolicyStateDescription property.
    ''' </summary>
    Private Sub setPolicyStateDescription(strDescription As String)
        Try
            Me.PolicyDisplay.Text = strDescription
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' Starts by assuming a change, then clears it when the new switch position matches the saved
    ''' state. For example, if the saved state is on and the user unchecks, _PolicyChanged stays
    ''' True, the off image is shown and the associated texts are discarded.
    ''' </summary>
    Sub CheckBox1_CheckStateChanged(ByVal sender As Object, e As EventArgs) Handles CheckBox1.CheckStateChanged
        Try
            _PolicyChanged = True
            If CheckBox1.Checked Then
                If PolicyStateOnDB Then
                    _PolicyChanged = False
                End If
                CheckBox1.BackgroundImage = My.Resources._on
                PolicyStateOnScreen = True
            Else
                If Not PolicyStateOnDB Then
                    _PolicyChanged = False
                End If
                CheckBox1.BackgroundImage = My.Resources.off
                PolicyStateOnScreen = False
                ' Turning the switch off discards the on-screen date and texts. Each
                ' associatedText setter refreshes the description on its own, and refreshDisplay
                ' below recomputes it once more along with the undo state.
                PolicyDateOnScreen = Nothing
                associatedText1 = Nothing
                associatedText2 = Nothing
                associatedText3 = Nothing

            End If

            refreshDisplay()
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Changes CheckBox1.Enabled. It is called by updateDescription to lock the switch during a
    ''' temporary block and unlock it otherwise.
    ''' </summary>
    Public Sub SwitchDisabledForTemp(ByVal disableSwitch As Boolean)
        Try
            CheckBox1.Enabled = Not disableSwitch
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' The description is computed first, then the undo link and date label are set from the saved
    ''' date.
    ''' </summary>
    Private Sub refreshDisplay()
        Try

            updateDescription()
            setUndoState()
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Checks are made in a fixed order, and the first match exits early. A temporary block
    ''' overrides everything, then off/off with a saved date, then saved on with the screen off. The
    ''' remaining cases split on whether associatedText1 is set.
    ''' </summary>
    Private Sub updateDescription()
        Try
            If _PolicyInTempBlock Then
                PolicyStateDescription = "This policy has been temporarily suspended.  The suspension was created at " & PolicyTempBlockStartTime & " and will last " & PolicyTempBlockDelay & " minutes."
                SwitchDisabledForTemp(True)
                Exit Sub
            Else
                ' Outside a temporary block the delay and start time are cleared and the switch is
                ' re-enabled. This is why the host must read any undo code in PolicyTempBlockDelay
                ' before a refresh occurs.
                PolicyTempBlockDelay = 0
                PolicyTempBlockStartTime = Nothing
                SwitchDisabledForTemp(False)
            End If
            ' Both states are off but a saved date remains, so the policy was activated and never
            ' undone. It is flagged misaligned and colored orange.
            If PolicyStateOnDB = False AndAlso PolicyStateOnScreen = False AndAlso _PolicyDateOnDB <> Nothing Then
                PolicyStateDescription = PolicyDescriptionOffNotUndone
                _PolicyMisaligned = True
                _PolicyDisplayColor = Color.Orange
                Exit Sub
            End If

            ' The policy is saved on but switched off on screen and not yet saved, so the
            ' off-not-saved text and green are used.
            If PolicyStateOnDB AndAlso PolicyStateOnScreen = False Then
                PolicyStateDescription = PolicyDescriptionOffNotSaved
                _PolicyDisplayColor = Color.Green
                Exit Sub
            End If

            ' Any difference between a current text and its saved snapshot counts as an unsaved
            ' edit. For example, a saved PolicyExtraData1 of "a" with associatedText1 of "b" sets
            ' textChanged.
            If Not (associatedText1 Is Nothing) Then
                Dim textChanged As Boolean = False
                If PolicyExtraData1 <> associatedText1 Then
                    textChanged = True
                End If
                If PolicyExtraData2 <> associatedText2 Then
                    textChanged = True
                End If
                If PolicyExtraData3 <> associatedText3 Then
                    textChanged = True
                End If
                Dim et1 As String = associatedText1
                ' Both templates must be set before associatedText1 gets a value. A Nothing
                ' template makes Replace throw, the catch only logs it, and the previous
                ' description stays on screen.
                Dim descriptionOnNotSaved As String = Me.PolicyDescriptionOnNotSaved.Replace("<EDF1>", et1)
                Dim descriptionOnSaved As String = Me.PolicyDescriptionOn.Replace("<EDF1>", et1)
                ' When associatedText2 is Nothing, any <EDF2> placeholder is left in the text
                ' unchanged.
                If Not (associatedText2 Is Nothing) Then
                    Dim et2 As String = associatedText2
                    Dim descriptionOnNotSavedET2 As String = descriptionOnNotSaved.Replace("<EDF2>", et2)
                    Dim descriptionOnSavedET2 As String = descriptionOnSaved.Replace("<EDF2>", et2)
                    descriptionOnNotSaved = descriptionOnNotSavedET2
                    descriptionOnSaved = descriptionOnSavedET2
                End If
                ' An unsaved edit shows the not-saved text, but only marks a change while the
                ' switch is on. The color is left as it was.
                If textChanged Then
                    PolicyStateDescription = descriptionOnNotSaved
                    If CheckBox1.Checked Then
                        _PolicyChanged = True
                    End If

                Else
                    ' With the screen on, the four cases below are chosen by the saved state and
                    ' whether a saved date exists. For example, saved on with a date gives the
                    ' saved text, green and no change, while saved on without a date gives blue
                    ' and a change.
                    If PolicyStateOnDB = False AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB IsNot Nothing) Then
                        PolicyStateDescription = descriptionOnNotSaved
                        _PolicyChanged = True
                        _PolicyDisplayColor = Color.Yellow
                    End If
                    If PolicyStateOnDB = True AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB IsNot Nothing) Then
                        PolicyStateDescription = descriptionOnSaved
                        _PolicyMisaligned = False
                        _PolicyChanged = False
                        _PolicyDisplayColor = Color.Green
                    End If
                    If PolicyStateOnDB = True AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB Is Nothing) Then
                        PolicyStateDescription = descriptionOnSaved
                        _PolicyMisaligned = False
                        _PolicyChanged = True
                        _PolicyDisplayColor = Color.Blue
                    End If
                    If PolicyStateOnDB = False AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB Is Nothing) Then
                        PolicyStateDescription = descriptionOnNotSaved
                        _PolicyChanged = True
                        _PolicyDisplayColor = Color.Yellow
                    End If
                End If
            Else
                ' The same cases without placeholder substitution, plus off/off with no date,
                ' which gives the plain off text. Here the two yellow not-saved cases leave
                ' _PolicyChanged as it was.
                If PolicyStateOnDB = False AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB IsNot Nothing) Then
                    PolicyStateDescription = PolicyDescriptionOnNotSaved
                    _PolicyDisplayColor = Color.Yellow
                End If
                If PolicyStateOnDB = True AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB IsNot Nothing) Then
                    PolicyStateDescription = PolicyDescriptionOn
                    _PolicyMisaligned = False
                    _PolicyDisplayColor = Color.Green
                End If
                If PolicyStateOnDB = True AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB Is Nothing) Then
                    PolicyStateDescription = PolicyDescriptionOn
                    _PolicyMisaligned = False
                    _PolicyChanged = True
                    _PolicyDisplayColor = Color.Blue
                End If
                If PolicyStateOnDB = False AndAlso PolicyStateOnScreen = True AndAlso (_PolicyDateOnDB Is Nothing) Then
                    PolicyStateDescription = PolicyDescriptionOnNotSaved
                    _PolicyDisplayColor = Color.Yellow
                End If
                If PolicyStateOnDB = False AndAlso PolicyStateOnScreen = False AndAlso (_PolicyDateOnDB Is Nothing) Then
                    PolicyStateDescription = PolicyDescriptionOff
                    _PolicyMisaligned = False
                    _PolicyDisplayColor = Color.Yellow
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Marks the undo process, then shows the temporary-option dialog or the plain OK/Cancel
    ''' prompt, depending on supportsTempUndo.
    ''' </summary>
    Private Sub UndoButton_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles UndoButton.LinkClicked
        Try
            _IsInUndoProcess = True
            If _supportsTempUndo Then
                ProvideUndoPromptWithTempOption(sender, e)
            Else
                ProvideUndoPrompt(sender, e)
            End If

        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' The misaligned flag picks the unaligned confirmation text. A table name equal to the literal
    ''' below gets its own fixed message instead.
    ''' </summary>
    Private Sub ProvideUndoPrompt(ByVal sender As Object, e As LinkLabelLinkClickedEventArgs)
        Try
            Dim theUndoPromptText As String = Me._PolicyUndoConfirmationDialogue
            If Me._PolicyMisaligned = True Then
                theUndoPromptText = Me._PolicyUndoUnalignedConfirmation
            End If
            Dim i As Integer = 0
            If Me._PolicyDBTableName = "twnLogLogonEvents" Then
                i = MessageBox.Show("Press OK to remove the policy and set all computers at this location to default logon event logging settings.  ALL enabled policies dependent on this policy will also be Undone.", "BriteRen Policy Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            Else
                i = MessageBox.Show(theUndoPromptText, "BriteRen Policy Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)

            End If

            ' On OK the saved and on-screen data are cleared before the switch is unchecked and
            ' the saved state set off. The final refresh then reaches the off/off/no-date branch
            ' and hides the undo link. The delay of 1 signals a permanent undo to the handler. On
            ' Cancel nothing changes apart from _IsInUndoProcess.
            If i = vbOK Then
                Me.PolicyExtraData1 = Nothing
                Me.PolicyExtraData2 = Nothing
                Me.PolicyExtraData3 = Nothing
                Me.associatedText1 = Nothing
                Me.associatedText2 = Nothing
                Me.associatedText3 = Nothing
                Me.PolicyDateOnDB = Nothing
                Me.PolicyDateOnScreen = Nothing
                Me.CheckBox1.CheckState = CheckState.Unchecked
                Me.PolicyStateOnDB = False
                _PolicyChanged = False
                PolicyTempBlockDelay = 1
                RaiseEvent UndoButtonPressed(True)

            End If
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' The response codes are: 0 means cancelled or failed, so nothing happens; 1 means a permanent
    ''' undo that clears everything; -1 is passed on as -1. Any other value is stored as the delay,
    ''' so a response of 30 sets PolicyTempBlockDelay to 30 and raises the event.
    ''' </summary>
    Private Sub ProvideUndoPromptWithTempOption(ByVal sender As Object, e As LinkLabelLinkClickedEventArgs)
        Try
            Dim theUndoPromptText As String = PolicyUndoConfirmationDialogue
            If PolicyMisaligned = True Then
                theUndoPromptText = PolicyUndoUnalignedConfirmation
            End If

            Dim undoPromptDialog As New UndoPrompt(policyName.Text, PolicyMisaligned, theUndoPromptText, PolicyInTempBlock)
            Dim promptResponse As Integer = PromptPolicyActionWithTemp(sender, undoPromptDialog)
            ' The dialog is disposed only after PromptPolicyActionWithTemp has read its response.
            undoPromptDialog.Dispose()
            If Not (promptResponse = 0) Then
                If promptResponse = 1 Then
                    ' The temporary block is cleared first, so the refreshes caused by the
                    ' clearing below take the normal branches and re-enable the switch.
                    PolicyInTempBlock = False
                    PolicyExtraData1 = Nothing
                    PolicyExtraData2 = Nothing
                    PolicyExtraData3 = Nothing
                    associatedText1 = Nothing
                    associatedText2 = Nothing
                    associatedText3 = Nothing
                    PolicyDateOnDB = Nothing
                    PolicyDateOnScreen = Nothing
                    CheckBox1.CheckState = CheckState.Unchecked
                    PolicyStateOnDB = False
                    _PolicyChanged = False
                    PolicyTempBlockDelay = 1
                    RaiseEvent UndoButtonPressed(True)
                ElseIf promptResponse = -1 Then

                    PolicyTempBlockDelay = -1
                    RaiseEvent UndoButtonPressed(True)
                Else
                    PolicyTempBlockDelay = promptResponse
                    RaiseEvent UndoButtonPressed(True)
                End If
            End If

        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Shows the dialog modally and reads its iResponse once it closes. Any exception yields 0,
    ''' which the caller treats as a cancel.
    ''' </summary>
    Private Function PromptPolicyActionWithTemp(ByVal sender As Object, ByVal permOrTempPrompt As UndoPrompt) As Integer
        Dim promptResponse As Integer
        Try
            permOrTempPrompt.ShowDialog()

            promptResponse = permOrTempPrompt.iResponse
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            promptResponse = 0
        End Try
        Return promptResponse
    End Function

    ''' <summary>
    ''' Only the image changes; CheckBox1 stays enabled. Re-enabling shows the on or off image
    ''' that matches the checked state.
    ''' </summary>
    Private Sub toggleEnabledDisplay(buttonState As Boolean)
        ' The disabled image replaces the switch image without touching Enabled or the checked
        ' state.
        Try
            If buttonState = True Then
                CheckBox1.BackgroundImage = My.Resources.disabled
            Else
                CheckBox1.BackgroundImage = If(CheckBox1.Checked, My.Resources._on, My.Resources.off)
            End If
        Catch ex As Exception
            Console.WriteLine(System.Reflection.MethodBase.GetCurrentMethod().ToString() + " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Resets every field once the control is disposed, so property reads afterwards return
    ''' defaults. Unlike the other handlers, this one swallows exceptions without logging them.
    ''' </summary>
    Private Sub PolicyControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            _PolicyDBTableName = Nothing
            _PolicyLTScriptGuid = Nothing
            _PolicyLTUndoScriptGuid = Nothing
            _PolicyGroupGuid = Nothing
            _PolicyStateOnDB = False
            _PolicyStateOnScreen = False
            _PolicyDateOnDB = Nothing
            _PolicyDateOnScreen = Nothing
            _PolicySaveClicked = False
            _PolicyMisaligned = False
            _PolicyInTempBlock = False
            _PolicyTempBlockDelay = 0
            _PolicyTempBlockStartTime = Nothing
            _IsInUndoProcess = False
            _associatedText1 = Nothing
            _associatedText2 = Nothing
            _associatedText3 = Nothing

            _PolicyExtraData1 = Nothing
            _PolicyExtraData2 = Nothing
            _PolicyExtraData3 = Nothing
            _HasDependents = Nothing
            _NamedDependents = Nothing

            _PolicyDescriptionOff = Nothing
            _PolicyDescriptionOnNotSaved = Nothing
            _PolicyDescriptionOffNotSaved = Nothing
            _PolicyDescriptionOffNotUndone = Nothing
            _PolicyDescriptionOn = Nothing
            _PolicyUndoConfirmationDialogue = Nothing
            _PolicyUndoUnalignedConfirmation = Nothing


            _PolicyChanged = Nothing
            _PolicyDisplayColor = Nothing
            _isDisabled = Nothing
            _supportsTempUndo = Nothing
            _TargetsAllComputers = Nothing
            ' Take yourself off the Finalization queue 
            ' to prevent finalization code for this object
            ' from executing a second time.
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
