Imports BriteRen.Policy.Except.Control
Imports BriteRen.Policy.Toggle.Control

Public Class PolicyControlsTests
    <Fact>
    Public Sub PolicySwitchRaisesCurrentPolicyStateAndUndoRaisesUndoButtonPressed()
        Dim pc As New PolicyControl With {.PolicyDisplayName = "USB Wall", .PolicyDateOnDB = "12/01/2026"}
        Using f = ShowOnForm(pc)
            Dim states As New List(Of Boolean)
            AddHandler pc.CurrentPolicyState, Sub(sender, e) states.Add(CType(sender, CheckBox).Checked)
            UserClick(Find(Of CheckBox)(pc, "CheckBox1"))
            Assert.Equal({True}, states)
            Assert.True(pc.PolicyChanged)

            Dim undone As Boolean = False
            AddHandler pc.UndoButtonPressed, Sub(state) undone = state
            Answer(Of UndoPrompt)(Sub(p) Find(Of Button)(p, "Button3").PerformClick())
            Dim link = Find(Of LinkLabel)(pc, "UndoButton")
            ClickLink(link)
            Assert.True(undone)
            Assert.False(pc.PolicyStateOnDB)
            Assert.Null(pc.PolicyDateOnDB)
            Assert.Equal(1, pc.PolicyTempBlockDelay)
        End Using
    End Sub

    <Fact>
    Public Sub ComputerExceptionRaisesUndoActionEventWithPromptChoice()
        Dim cpe As New ComputerPolicyException With {.textboxpolicyName = "USB Wall", .PolicyDateOnDb = "12/01/2026"}
        Using f = ShowOnForm(cpe)
            Dim values As New List(Of Integer)
            AddHandler cpe.UndoActionEvent, Sub(v) values.Add(v)
            Dim switch = Find(Of CheckBox)(cpe, "CheckBoxSwitch")

            ' With a policy date the perm or temp prompt answers; a temporary exception gives its minutes.
            Answer(Of ComputerPrompt)(Sub(p)
                                          p.RadioTemporary.Checked = True
                                          p.TrackBar1.Value = 30
                                          p.ButtonSave.PerformClick()
                                      End Sub)
            UserClick(switch)
            Assert.Equal({30}, values)
            Assert.Equal("30", cpe.ExceptionStateOnDB)

            ' Removing the exception is confirmed by a message box and gives 0.
            AnswerMessageBox("OK")
            UserClick(switch)
            Assert.Equal({30, 0}, values)
            Assert.Null(cpe.ExceptionDateOnDB)

            ' Cancelling the prompt leaves the switch off and raises nothing.
            Answer(Of ComputerPrompt)(Sub(p) p.ButtonCancel.PerformClick())
            UserClick(switch)
            Assert.Equal({30, 0}, values)
            Assert.False(switch.Checked)
        End Using
    End Sub
End Class
