' A Windows Forms toolbox control that shows one policy as an on/off switch (CheckBox1), a
' description label, an "Enabled since" label and an undo link. It tracks two states: whether the
' policy is on in the database (PolicyStateOnDB) and whether it is on screen
' (PolicyStateOnScreen). It also tracks the database enable date and two pairs of extra-data
' strings. updateDescription compares all of these to choose the description text, a display color
' and the misaligned/changed flags. Setting the DB state moves the switch, and the switch's
' CheckStateChanged handler copies the position into the screen state and refreshes the display.
' The host form reads PolicyChanged, assigns PolicySaveClicked after a save, and handles
' UndoButtonPressed, reading PolicyTempBlockDelay to learn which undo the user chose.
Imports System.Reflection
Imports Microsoft.VisualStudio.Shell

Namespace VSIXProject1
<ProvideToolboxControlAttribute("VSIXProject1.PolicyControl", False)> Partial Public Class PolicyControl
    'Access to the policyControl properties from a frmMain object is either via global variables or via policyControlList(i).propertyName
    'If using policyControlList(i).propertyName option, gets and sets go through these objects...

    Private _PolicyDBTableName As String
    Private _PolicyLTScriptGuid As String
    Private _PolicyLTUndoScriptGuid As String
    Private _PolicyGroupGuid As String
    ''' <summary>
    ''' Last state known to be stored in the database; its setter also moves the switch to match, so
    ''' it is the value a refresh treats as committed.
    ''' </summary>
    Private _PolicyStateOnDB As Boolean = False
    Private _PolicyStateOnScreen As Boolean = False
    ''' <summary>
    ''' Nothing means no enable date; setUndoState then hides the undo link and date label, and
    ''' updateDescription uses presence or absence to tell the misaligned, unsaved and aligned cases
    ''' apart.
    ''' </summary>
    Private _PolicyDateOnDB As String = Nothing
    Private _PolicyDateOnScreen As String = Nothing
    Private _PolicySaveClicked As Boolean = False
    ''' <summary>
    ''' Set only by updateDescription when both states are off but a date remains; the undo prompts
    ''' then show the unaligned confirmation text instead of the normal one.
    ''' </summary>
    Private _PolicyMisaligned As Boolean = False
    Private _PolicyInTempBlock As Boolean = False
    ''' <summary>
    ''' Minutes of a temporary suspension while PolicyInTempBlock is true, but also the output of an
    ''' undo prompt: 1 for a full undo, -1, or the number the temp dialog returned.
    ''' </summary>
    Private _PolicyTempBlockDelay As Integer = 0
    Private _PolicyTempBlockStartTime As String
    Private _IsInUndoProcess As Boolean = False
    ''' <summary>
    ''' On-screen values of the extra data; a non-Nothing associatedText1 switches updateDescription
    ''' into placeholder mode, and both are compared with PolicyExtraData1/2, the committed values
    ''' copied in on save.
    ''' </summary>
    Private _associatedText1 As String = Nothing
    Private _associatedText2 As String = Nothing
    Private _PolicyExtraData1 As String = Nothing
    Private _PolicyExtraData2 As String = Nothing
    Private _HasDependents As Boolean = False
    Private _NamedDependents As String = Nothing
    Private _PolicyDescriptionOff As String = "This policy is not active at this location."
    ''' <summary>
    ''' No default: when associatedText1 is set, updateDescription calls Replace on this and on
    ''' _PolicyDescriptionOn, so both must be assigned first or the call throws and the catch leaves
    ''' the description as it was.
    ''' </summary>
    Private _PolicyDescriptionOnNotSaved As String
    Private _PolicyDescriptionOffNotSaved As String = "When saved, this policy's monitor will be turned off.  This will not change any values and is not recommended - consider an UNDO instead."
    Private _PolicyDescriptionOffNotUndone As String = "This policy is currently inactive at this location but was activated without being undone.  Inconsistent settings may result."
    Private _PolicyDescriptionOn As String
    ''' <summary>
    ''' Public field that also backs PolicyUndoConfirmationDialogue, so writing either one changes
    ''' the same string.
    ''' </summary>
    Public _PolicyUndoConfirmationDialogue As String
    Public _PolicyUndoUnalignedConfirmation As String
    ''' <summary>
    ''' True when the screen state or edited data would need a save; cleared by PolicySaveClicked
    ''' and by a confirmed full undo.
    ''' </summary>
    Private _PolicyChanged As Boolean = False
    ''' <summary>
    ''' Computed by updateDescription and exposed read-only; this class applies it to no control
    ''' itself.
    ''' </summary>
    Private _PolicyDisplayColor As Color
    Private _isDisabled As Boolean = False
    Private _supportsTempUndo As Boolean = True
    Private _TargetsAllComputers As Boolean? = True

    'This class module adopts the role of describing the state of each control to the frmMain.
    Private _policyToggleEvent As Boolean
    ''' <summary>
    ''' Raised with True after every confirmed undo choice, full or temporary; the host tells them
    ''' apart by PolicyTempBlockDelay.
    ''' </summary>
    Public Event UndoButtonPressed(state As Boolean)

    ''' <summary>
    ''' Provides subs to allow frmMain to poll the current checkbox and DB states
    ''' </summary>

    Private _ClickMe As Boolean = False
    ''' <summary>
    ''' Reads the real checkbox rather than _ClickMe; assigning moves the switch, which fires
    ''' CheckBox1_CheckStateChanged and marks the policy changed unless the new position equals the
    ''' DB state.
    ''' </summary>
    Public Property ClickMe As Boolean
        Get
            Return CheckBox1.Checked
        End Get
        ' Defines behavior for when the property value is requested

        Set(ByVal Value As Boolean)
            FlipSwitchToOn(Value) ' Defines what to do when a new value is assigned
        End Set
    End Property
    ''' <summary>
    ''' Forwards subscriptions directly to CheckBox1.CheckStateChanged, so subscribers hear every
    ''' switch change; the RaiseEvent block is empty, so raising this event from the class does
    ''' nothing.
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
    ''' Reads and writes the policyName label directly.
    ''' </summary>
    Public Property PolicyDisplayName As String
        Get
            Return policyName.Text.ToString
        End Get
        Set(strName As String)
            updatePolicyName(strName)
        End Set
    End Property
    ''' <summary>
    ''' Backed by the PolicyDisplay label; updateDescription writes every computed description
    ''' through this property.
    ''' </summary>
    Public Property PolicyStateDescription As String
        Get
            Return PolicyDisplay.Text.ToString
        End Get
        Set(strDesc As String)
            updatePolicyDesc(strDesc)
        End Set
    End Property

    ''' <summary>
    ''' The explicit refreshDisplay is needed because setSwitchPosition raises CheckStateChanged
    ''' only when the checkbox actually changes; if it already matches, nothing else would refresh.
    ''' </summary>
    Public Property PolicyStateOnDB As Boolean
        Get
            Return _PolicyStateOnDB
        End Get
        Set(value As Boolean)
            _PolicyStateOnDB = value
            ' Moving the switch first lets CheckStateChanged update the screen state before the
            ' refresh reads it.
            setSwitchPosition()
            refreshDisplay()
        End Set
    End Property

    ''' <summary>
    ''' Does not refresh the display; callers rely on CheckBox1_CheckStateChanged calling
    ''' refreshDisplay afterwards.
    ''' </summary>
    Public Property PolicyStateOnScreen As Boolean
        Get
            Return _PolicyStateOnScreen
        End Get
        Set(value As Boolean)
            _PolicyStateOnScreen = value
        End Set
    End Property

    ''' <summary>
    ''' Used as a save trigger, not a state: reading always returns False, and assigning any value
    ''' runs the post-save bookkeeping below.
    ''' </summary>
    Public Property PolicySaveClicked As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
            _PolicySaveClicked = value
            ' Commits the edited extra data so a later updateDescription sees no data mismatch.
            If associatedText1 IsNot Nothing Then
                PolicyExtraData1 = associatedText1
            End If
            If associatedText2 IsNot Nothing Then
                PolicyExtraData2 = associatedText2
            End If
            ' Cleared before the DB state is set because the refresh that follows may set it
            ' again. For example, if the switch is on, the DB state was off and there is no DB
            ' date, the refresh lands in the blue branch and sets PolicyChanged back to True until
            ' a later refresh finds a date.
            _PolicyChanged = False
            If CheckBox1.Checked Then PolicyStateOnDB = True
            If Not CheckBox1.Checked Then PolicyStateOnDB = False

            ' Returns the flag to False so it only marks the moment of saving.
            _PolicySaveClicked = False

        End Set
    End Property

    ''' <summary>
    ''' Only swaps the switch image to the disabled bitmap; the checkbox stays clickable, and
    ''' clearing the flag restores the on or off image.
    ''' </summary>
    Public Property isDisabled As Boolean
        Get
            Return _isDisabled
        End Get
        Set(value As Boolean)
            _isDisabled = value
            toggleEnabledDisplay(isDisabled)
        End Set
    End Property

    Public Property supportsTempUndo As Boolean
        Get
            Return _supportsTempUndo
        End Get
        Set(value As Boolean)
            _supportsTempUndo = value
        End Set
    End Property

    Public Property TargetsAllComputers As Boolean?
        Get
            Return _TargetsAllComputers
        End Get
        Set(value As Boolean?)
            _TargetsAllComputers = value
        End Set
    End Property

    Public ReadOnly Property PolicyMisaligned As Boolean
        Get
            Return _PolicyMisaligned
        End Get
    End Property


    ''' <summary>
    ''' Each assignment re-runs updateDescription: True writes the suspension text and disables the
    ''' switch, False zeroes the delay and start time. Set PolicyTempBlockStartTime and
    ''' PolicyTempBlockDelay before setting this to True, because the text is built at that moment.
    ''' </summary>
    Public Property PolicyInTempBlock As Boolean
        Get
            Return _PolicyInTempBlock
        End Get
        Set(value As Boolean)
            _PolicyInTempBlock = value
            updateDescription()
        End Set
    End Property

    Public Property PolicyTempBlockDelay As Integer
        Get
            Return _PolicyTempBlockDelay
        End Get
        Set(value As Integer)
            _PolicyTempBlockDelay = value
        End Set
    End Property

    ''' <summary>
    ''' Held as text and inserted verbatim into the suspension description.
    ''' </summary>
    Public Property PolicyTempBlockStartTime As String
        Get
            Return _PolicyTempBlockStartTime
        End Get
        Set(value As String)
            _PolicyTempBlockStartTime = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True when the undo link is clicked; only this setter or disposal sets it back.
    ''' </summary>
    Public Property IsInUndoProcess As Boolean
        Get
            Return _IsInUndoProcess
        End Get
        Set(value As Boolean)
            _IsInUndoProcess = value
        End Set
    End Property

    ''' <summary>
    ''' Each assignment re-runs updateDescription, so changing the on-screen data immediately
    ''' updates the description and the changed flag.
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

    ''' <summary>
    ''' Provides subs to allow frmMain to ascertain the policy control descriptors.
    ''' </summary>
    Public Property PolicyDBTableName As String
        Get
            ' Besides naming the table for the host, the value "twnLogLogonEvents" replaces the
            ' confirmation text in ProvideUndoPrompt.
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
    Public Property PolicyDescriptionOff As String
        Get
            Return _PolicyDescriptionOff
        End Get
        Set(value As String)
            _PolicyDescriptionOff = value
        End Set
    End Property

    ''' <summary>
    ''' May contain the placeholders &lt;EDF1&gt; and &lt;EDF2&gt;, which updateDescription fills
    ''' from associatedText1 and associatedText2; PolicyDescriptionOn is treated the same way.
    ''' </summary>
    Public Property PolicyDescriptionOnNotSaved As String
        Get
            Return _PolicyDescriptionOnNotSaved
        End Get
        Set(value As String)
            _PolicyDescriptionOnNotSaved = value
        End Set
    End Property

    Public Property PolicyDescriptionOffNotSaved As String
        Get
            Return _PolicyDescriptionOffNotSaved
        End Get
        Set(value As String)
            _PolicyDescriptionOffNotSaved = value
        End Set
    End Property

    Public Property PolicyDescriptionOffNotUndone As String
        Get
            Return _PolicyDescriptionOffNotUndone
        End Get
        Set(value As String)
            _PolicyDescriptionOffNotUndone = value
        End Set
    End Property

    Public Property PolicyDescriptionOn As String
        Get
            Return _PolicyDescriptionOn
        End Get
        Set(value As String)
            _PolicyDescriptionOn = value
        End Set
    End Property

    ''' <summary>
    ''' Copied from PolicyDateOnDB by setUndoState and cleared when the switch is turned off.
    ''' </summary>
    Public Property PolicyDateOnScreen As String
        Get
            Return _PolicyDateOnScreen
        End Get
        Set(value As String)
            _PolicyDateOnScreen = value
        End Set
    End Property

    Public Property PolicyDateOnDB As String
        Get
            Return _PolicyDateOnDB
        End Get
        Set(value As String)
            _PolicyDateOnDB = value
        End Set
    End Property

    Public Property PolicyUndoConfirmationDialogue As String
        Get
            Return _PolicyUndoConfirmationDialogue
        End Get
        Set(value As String)
            _PolicyUndoConfirmationDialogue = value
        End Set
    End Property

    Public Property PolicyUndoUnalignedConfirmation As String
        Get
            Return _PolicyUndoUnalignedConfirmation
        End Get
        Set(value As String)
            _PolicyUndoUnalignedConfirmation = value
        End Set
    End Property

    ''' <summary>
    ''' Committed extra data; updateDescription compares it with associatedText1 to detect unsaved
    ''' edits.
    ''' </summary>
    Public Property PolicyExtraData1 As String
        Get
            Return _PolicyExtraData1
        End Get
        Set(value As String)
            _PolicyExtraData1 = value
        End Set
    End Property


    Public Property PolicyExtraData2 As String
        Get
            Return _PolicyExtraData2
        End Get
        Set(value As String)
            _PolicyExtraData2 = value
        End Set
    End Property


    Public ReadOnly Property PolicyChanged As Boolean
        Get
            Return _PolicyChanged
        End Get
    End Property

    ''' <summary>
    ''' Enables or disables the checkbox itself, unlike isDisabled, which only changes its image.
    ''' updateDescription calls this on every run, so the next refresh overrides a manual setting.
    ''' </summary>
    Public Sub SwitchDisabledForTemp(disableSwitch As Boolean)
        Try
            CheckBox1.Enabled = Not (disableSwitch)

        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Only stored here; no logic in this class reads it.
    ''' </summary>
    Public Property HasDependents As Boolean
        Get
            Return _HasDependents
        End Get
        Set(value As Boolean)
            _HasDependents = value
        End Set
    End Property

    Public Property NamedDependents As String
        Get
            Return _NamedDependents
        End Get
        Set(value As String)
            _NamedDependents = value
        End Set
    End Property

    Public ReadOnly Property PolicyDisplayColor As Color
        Get
            Return _PolicyDisplayColor
        End Get
    End Property

    ''' <summary>
    ''' Writes the name label; failures are logged to the console and otherwise ignored, as in every
    ''' helper here.
    ''' </summary>
    Private Sub updatePolicyName(strName As String)
        Try
            policyName.Text = strName
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    Private Sub updatePolicyDesc(strDesc As String)
        Try
            PolicyDisplay.Text = strDesc
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Builds an image list keyed "off", "on" and "disabled"; the switch images set elsewhere in
    ''' this class come straight from My.Resources.
    ''' </summary>
    Private Sub ToolboxControl1_Load(sender As Object, e As EventArgs) Handles MyClass.Load

        Try

            'Initialize the image list objects with bitmaps.
            m_clsImageList = New ImageList
            m_clsImageList.Images.Add("off", My.Resources.off)
            m_clsImageList.Images.Add("on", My.Resources._on)
            m_clsImageList.Images.Add("disabled", My.Resources.disabled)

        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try

    End Sub


    ''' <summary>
    ''' Setting Checked to its current value raises no CheckStateChanged, so assigning the position
    ''' the switch already has changes nothing.
    ''' </summary>
    Private Sub FlipSwitchToOn(OnState As Boolean)
        Try
            If OnState Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the DB state onto the switch; a real change runs CheckBox1_CheckStateChanged.
    ''' </summary>
    Private Sub setSwitchPosition()
        Try
            If _PolicyStateOnDB Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' A date makes the undo link visible and shows, for example, "Enabled since:" followed by the
    ''' date with no space; it also copies the date into PolicyDateOnScreen.
    ''' </summary>
    Private Sub setUndoState()

        Try
            If _PolicyDateOnDB Is Nothing Then
                UndoButton.Visible = False
                Label1.Visible = False
            Else
                UndoButton.Visible = True
                Label1.Text = ("Enabled since:" + PolicyDateOnDB.ToString)
                PolicyDateOnScreen = PolicyDateOnDB.ToString
                Label1.Visible = True
            End If
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    Private Sub setPolicyStateDescription(strDescription As String)
        Try
            PolicyDisplay.Text = strDescription
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Starts by assuming a change, then cancels it when the new position equals the DB state. For
    ''' example, if the DB state is on and the user switches off, PolicyChanged stays True and the
    ''' screen state becomes False.
    ''' </summary>
    Public Sub CheckBox1_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckStateChanged
        Try

            _PolicyChanged = True
            If CheckBox1.Checked Then
                If PolicyStateOnDB Then
                    'ENABLED on DB and switch is moved to on by user, therefore this is a typeless click action and is perhaps == to a nothing to do action
                    _PolicyChanged = False
                End If
                CheckBox1.BackgroundImage = My.Resources._on
                PolicyStateOnScreen = True
            Else
                'disabled on DB and user is apparently turning it off without moving it to on.
                If PolicyStateOnDB = False Then _PolicyChanged = False
                CheckBox1.BackgroundImage = My.Resources.off
                PolicyStateOnScreen = False
                ' Turning off discards the screen date and the edited extra data; each
                ' associatedText assignment runs updateDescription, and refreshDisplay then runs
                ' it once more.
                PolicyDateOnScreen = Nothing
                associatedText1 = Nothing
                associatedText2 = Nothing

            End If

            refreshDisplay()

        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes description, color and flags, then shows or hides the undo link and date label
    ''' from PolicyDateOnDB.
    ''' </summary>
    Private Sub refreshDisplay()
        Try
            updateDescription()
            setUndoState()
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try

    End Sub

    Private Function isEnableDateSet(strDate As String)
        Try
            If strDate Is Nothing Then Return False
            Return True
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Function

    ''' <summary>
    ''' Decision table in precedence order: temporary block, then both states off with a date, then
    ''' DB on but screen off with a date, then placeholder mode if associatedText1 is set, otherwise
    ''' plain mode. The inner checks are independent Ifs, and a combination no check matches leaves
    ''' the previous description, color and flags in place.
    ''' </summary>
    Private Sub updateDescription()
        Try
            If _PolicyInTempBlock Then
                PolicyStateDescription = "This policy has been temporarily suspended." &
                    "  The suspension was created at " & PolicyTempBlockStartTime &
                    " and will last " & PolicyTempBlockDelay & " minutes."
                SwitchDisabledForTemp(True)
            Else
                ' Assigning Nothing to an Integer stores 0, so every refresh outside a block
                ' zeroes the delay; the host must read PolicyTempBlockDelay inside its
                ' UndoButtonPressed handler, before any further refresh.
                PolicyTempBlockDelay = Nothing
                PolicyTempBlockStartTime = Nothing
                SwitchDisabledForTemp(False)

                'Turned OFF on DB -  OFF on DB aligns with OFF on SCREEN leaving a residue of ON DB until FormMain.POSTSAVECLEANUP -- caused by undo state with no undo button
                If Not PolicyStateOnDB AndAlso Not PolicyStateOnScreen AndAlso _PolicyDateOnDB <> Nothing Then
                    ' Off in both places but a date remains: the policy was enabled earlier and
                    ' never undone, so it is flagged misaligned and colored orange.
                    PolicyStateDescription = _PolicyDescriptionOffNotUndone
                    _PolicyMisaligned = True
                    _PolicyDisplayColor = Color.Orange


                Else
                    ' ENABLED on DB MISALIGNMENT - switched OFF  Possibility exists that this may have lead to some inconsistent settings
                    'and the possibility of undefined behaviour.  This is happening because the switch is being turned to off and this is secondary
                    ' to ON_DB, so the action will be switching the policy off on save.
                    If PolicyStateOnDB AndAlso Not PolicyStateOnScreen AndAlso _PolicyDateOnDB <> Nothing Then
                        ' The DB state is on and the switch is off, so a save will turn the policy
                        ' off.
                        PolicyStateDescription = _PolicyDescriptionOffNotSaved
                        'changes will be committed on save
                        'This stays true for policies marked OFF BUT STILL AWAITING SAVE
                        _PolicyDisplayColor = Color.Green

                    Else


                        'there are special circumstances that need to be addressed for the policy monitor BU extra data associated with it
                        ' pm edit window
                        If associatedText1 IsNot Nothing Then
                            ' Data is misaligned when the on-screen text differs from the
                            ' committed extra data in either slot.
                            Dim dataMisaligned = False
                            If Not PolicyExtraData1 = associatedText1 Then dataMisaligned = True
                            If Not PolicyExtraData2 = associatedText2 Then dataMisaligned = True

                            'asscoiatedText1/2 are always one set frame of data removed from control data.

                            Dim ED1 As String = associatedText1
                            ' For example, the template "Limit <EDF1>" with associatedText1 "5"
                            ' becomes "Limit 5"; if associatedText2 is Nothing, any <EDF2> stays
                            ' in the text as written.
                            Dim PDONS As String = PolicyDescriptionOnNotSaved.Replace("<EDF1>", ED1)
                            Dim PDON As String = PolicyDescriptionOn.Replace("<EDF1>", ED1)

                            If associatedText2 IsNot Nothing Then
                                Dim ED2 As String = associatedText2
                                Dim PDONSwith2 As String = PDONS.Replace("<EDF2>", ED2)
                                Dim PDONwith2 As String = PDON.Replace("<EDF2>", ED2)
                                PDONS = PDONSwith2
                                PDON = PDONwith2

                            End If

                            ' Unsaved edits show the not-saved text and, with the switch on, mark
                            ' the policy changed; this path leaves the color unchanged.
                            If dataMisaligned Then
                                PolicyStateDescription = PDONS
                                If CheckBox1.Checked Then _PolicyChanged = True
                            Else
                                'OFF on DB  - OFF on SCREEN - date exists should go to appropriate state and be discarded elsewhere
                                If Not PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB IsNot Nothing Then
                                    PolicyStateDescription = PDONS
                                    _PolicyChanged = True
                                    _PolicyDisplayColor = Color.Yellow
                                End If
                                ' ON DB ALIGNED - ON SCREEN SO Date is populated at FormMain_postsave_cleanup if necessary
                                If PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB IsNot Nothing Then
                                    PolicyStateDescription = PDON
                                    _PolicyMisaligned = False
                                    _PolicyChanged = False
                                    _PolicyDisplayColor = Color.Green
                                End If

                                ' On in both places but no date yet, which happens right after a
                                ' save; blue, and the policy still counts as changed.
                                If PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB Is Nothing Then
                                    PolicyStateDescription = PDON
                                    _PolicyMisaligned = False
                                    _PolicyChanged = True
                                    _PolicyDisplayColor = Color.Blue
                                End If

                                If Not PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB Is Nothing Then
                                    PolicyStateDescription = PDONS
                                    _PolicyChanged = True
                                    _PolicyDisplayColor = Color.Yellow
                                End If

                            End If
                        Else

                            'Turned ON on DB and ON on screen - Aligned - leaves date set until POST_SAVE_CLEANUP. Aligns = These scenarios reach POST_SAVE_CLEANUP if not normalised
                            ' UNDO what you suppose you did in ON DB aligns with OFF on DB
                            If Not PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB IsNot Nothing Then
                                ' Plain mode: the same combinations as above, but using the
                                ' description texts without placeholder substitution.
                                PolicyStateDescription = PolicyDescriptionOnNotSaved
                                _PolicyDisplayColor = Color.Yellow 'this is a message state, no save is available.
                            End If
                            If PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB IsNot Nothing Then
                                PolicyStateDescription = PolicyDescriptionOn
                                _PolicyMisaligned = False
                                _PolicyDisplayColor = Color.Green
                            End If

                            ' Same blue state as in placeholder mode, reached after a save before
                            ' any date is recorded.
                            If PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB Is Nothing Then
                                PolicyStateDescription = PolicyDescriptionOn
                                _PolicyMisaligned = False
                                _PolicyChanged = True
                                _PolicyDisplayColor = Color.Blue
                            End If

                            ' UNDO what you just did to policy after save clicked ON DB aligns with undo clicked before save 
                            ' OFF on DB - should display NOT SAVED msg OFF SCREEN = NO ACTION.
                            If Not PolicyStateOnDB AndAlso PolicyStateOnScreen AndAlso _PolicyDateOnDB Is Nothing Then
                                PolicyStateDescription = PolicyDescriptionOnNotSaved
                                _PolicyDisplayColor = Color.Yellow
                            End If

                            ' Off everywhere with no date: the default off text, and the only
                            ' plain-mode case with the switch off.
                            If Not PolicyStateOnDB AndAlso Not PolicyStateOnScreen AndAlso _PolicyDateOnDB Is Nothing Then
                                PolicyStateDescription = PolicyDescriptionOff
                                _PolicyMisaligned = False
                                _PolicyDisplayColor = Color.Yellow
                            End If
                        End If
                    End If
                End If

            End If

        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Marks the undo as started, then offers either the dialog with a temporary option or a plain
    ''' OK/Cancel box, depending on supportsTempUndo.
    ''' </summary>
    Private Sub UndoButton_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles UndoButton.LinkClicked
        Try
            _IsInUndoProcess = True
            If supportsTempUndo Then
                ProvideUndoPromptWithTempOption(sender, e)
            Else
                ProvideUndoPrompt(sender, e)
            End If
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    Private Sub ProvideUndoPrompt(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Try


            ' The unaligned confirmation replaces the normal text when the policy was left enabled
            ' without being undone.
            Dim strWarning As String = _PolicyUndoConfirmationDialogue
            If _PolicyMisaligned Then
                strWarning = _PolicyUndoUnalignedConfirmation
            End If
            Dim result As Integer = 0

            ' This table name replaces both confirmation texts with a fixed message about
            ' resetting logon event logging.
            If _PolicyDBTableName = "twnLogLogonEvents" Then
                result = MessageBox.Show("Press OK to remove the policy and set all computers at this location to default logon event logging settings.  ALL enabled policies dependent on this policy will also be Undone.", "BriteRen Policy Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show(strWarning, "BriteRen Policy Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            End If

            ' MessageBox.Show returns a DialogResult, stored here as an Integer and compared with
            ' OK; Cancel does nothing.
            If result = DialogResult.OK Then
                'do something according to which control was clicked
                PolicyExtraData1 = Nothing
                associatedText1 = Nothing
                associatedText2 = Nothing
                PolicyDateOnDB = Nothing
                PolicyDateOnScreen = Nothing
                ' Unchecking raises CheckStateChanged while the DB state is still on, which sets
                ' PolicyChanged; setting the DB state to False then refreshes. PolicyChanged is
                ' therefore cleared last, after both steps could have set it.
                CheckBox1.CheckState = CheckState.Unchecked

                PolicyStateOnDB = False
                _PolicyChanged = False
                ' 1 is the same delay value the temp-option path stores for a full undo (response
                ' 1).
                PolicyTempBlockDelay = 1
                RaiseEvent UndoButtonPressed(True)
            End If
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Shows an UndoPrompt dialog. A response of 0 means nothing is done, 1 means a full undo, and
    ''' any other value is only stored in PolicyTempBlockDelay before the event is raised.
    ''' </summary>
    Private Sub ProvideUndoPromptWithTempOption(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Try


            Dim strWarning As String = PolicyUndoConfirmationDialogue
            If PolicyMisaligned Then
                strWarning = PolicyUndoUnalignedConfirmation
            End If
            Dim permOrTempPrompt As New UndoPrompt(policyName.Text, PolicyMisaligned, strWarning, PolicyInTempBlock)

            Dim response As Integer = PromptPolicyActionWithTemp(sender, permOrTempPrompt)

            ' The response has already been copied out, so the dialog can be disposed before
            ' acting on it.
            permOrTempPrompt.Dispose()

            If Not response = 0 Then

                If response = 1 Then
                    'do something according to which control was clicked
                    PolicyInTempBlock = False

                    PolicyExtraData1 = Nothing
                    associatedText1 = Nothing
                    associatedText2 = Nothing
                    PolicyDateOnDB = Nothing
                    PolicyDateOnScreen = Nothing
                    ' Same reset order as ProvideUndoPrompt: uncheck, set the DB state to False,
                    ' then clear PolicyChanged last.
                    CheckBox1.CheckState = CheckState.Unchecked

                    PolicyStateOnDB = False
                    _PolicyChanged = False
                    PolicyTempBlockDelay = 1
                    RaiseEvent UndoButtonPressed(True)

                Else
                    If response = -1 Then
                        ' Only the delay is recorded; the switch, DB state and dates are left as
                        ' they are.
                        PolicyTempBlockDelay = -1
                        RaiseEvent UndoButtonPressed(True)
                    Else
                        ' Any other number is passed to the host unchanged through
                        ' PolicyTempBlockDelay; the control stays on.
                        PolicyTempBlockDelay = response
                        RaiseEvent UndoButtonPressed(True)
                    End If
                End If

            End If
        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the prompt modally and returns its iResponse; if showing it throws, the method returns
    ''' 0, which the caller treats as a cancel.
    ''' </summary>
    Private Function PromptPolicyActionWithTemp(sender As Object, permOrTempPrompt As UndoPrompt) As Integer
        Try


            permOrTempPrompt.ShowDialog()
            Return permOrTempPrompt.iResponse

        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)
            Return 0

        End Try
    End Function

    ''' <summary>
    ''' True shows the disabled image; False restores the image that matches the current switch
    ''' position.
    ''' </summary>
    Private Sub toggleEnabledDisplay(buttonState As Boolean)
        Try
            If buttonState = True Then
                CheckBox1.BackgroundImage = My.Resources.disabled
            Else
                CheckBox1.BackgroundImage = If(CheckBox1.Checked, My.Resources._on, My.Resources.off)
            End If

        Catch ex As Exception

            Console.WriteLine(MethodBase.GetCurrentMethod.ToString & " threw exception: " + ex.GetBaseException.ToString + "- " + ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Runs after disposal, resets every backing field to its default and ignores any exception
    ''' without logging, unlike the other handlers.
    ''' </summary>
    Private Sub PolicyControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            _PolicyDBTableName = Nothing
            _PolicyLTScriptGuid = Nothing
            _PolicyLTUndoScriptGuid = Nothing

            _PolicyGroupGuid = Nothing
            _PolicyStateOnDB = Nothing
            _PolicyStateOnScreen = Nothing
            _PolicyDateOnDB = Nothing
            _PolicyDateOnScreen = Nothing
            _PolicySaveClicked = Nothing
            _PolicyMisaligned = Nothing
            _PolicyInTempBlock = Nothing
            _PolicyTempBlockDelay = Nothing
            _PolicyTempBlockStartTime = Nothing
            _IsInUndoProcess = Nothing
            _associatedText1 = Nothing
            _associatedText2 = Nothing
            _PolicyExtraData1 = Nothing
            _PolicyExtraData2 = Nothing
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
            MyBase.Dispose(True)
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
