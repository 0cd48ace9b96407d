''' <summary>
''' Drives the controls as a user would: answers the modal dialogs that they show (while armed, a
''' timer on the UI thread finds the first visible form of the type and hands it to the answer)
''' and raises a control's own event method, so that the handlers joined to it run.
''' </summary>
Public Module Dialogs
    Public Sub Answer(Of T As Form)(answer As Action(Of T), Optional match As Func(Of T, Boolean) = Nothing)
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick, Sub()
                                  Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (match Is Nothing OrElse match(x)))
                                  If f IsNot Nothing Then
                                      tick.Stop()
                                      answer(f)
                                  End If
                              End Sub
        tick.Start()
    End Sub

    ''' <summary>Presses the button of the open MessageBox whose text is given.</summary>
    Public Sub AnswerMessageBox(buttonText As String)
        Answer(Of Form)(Sub(f)
                            f.Controls.OfType(Of Button)().First(Function(b) b.Text = buttonText).PerformClick()
                        End Sub, Function(x) x.GetType().Name = "MessageBoxForm")
    End Sub

    '''<summary>Clicks a control as the mouse does: OnClick (which toggles a check box) then OnMouseClick.</summary>
    Public Sub UserClick(target As Control)
        Raise(target, "OnClick", EventArgs.Empty)
        Raise(target, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    '''<summary>Until disposed, hands every visible form of the type to the answer, each time it is found open.</summary>
    Public Function KeepAnswering(Of T As Form)(answer As Action(Of T)) As IDisposable
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick, Sub()
                                  For Each f In Application.OpenForms.OfType(Of T)().Where(Function(x) x.Visible).ToList()
                                      answer(f)
                                  Next
                              End Sub
        tick.Start()
        Return tick
    End Function

    '''<summary>Until disposed, presses the button of every message box (and VB input box) that opens.</summary>
    Public Function KeepAnswering(buttonText As String) As IDisposable
        Return KeepAnswering(Of Form)(Sub(f)
                                          If f.GetType().Name = "Form" Then Return
                                          Dim b = f.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = buttonText)
                                          If b IsNot Nothing Then b.PerformClick()
                                      End Sub)
    End Function

    Public Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Calls the protected On... method of a control or component, e.g. OnLinkClicked, or a timer's OnTick.</summary>
    Public Sub Raise(target As Object, method As String, args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, {args})
    End Sub

    Public Sub ClickLink(link As LinkLabel)
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    Private ReadOnly LogUiException As Threading.ThreadExceptionEventHandler = Sub(sender, e) Console.WriteLine("UI exception: " & e.Exception.Message)

    ''' <summary>
    ''' Shows a control on a form, so that it loads and handles its events. As the host's console does,
    ''' an exception that escapes an event handler is logged, not shown (under Mono the exception
    ''' switches' calls to user32 throw on every load).
    ''' </summary>
    Public Function ShowOnForm(c As Control) As Form
        RemoveHandler Application.ThreadException, LogUiException
        AddHandler Application.ThreadException, LogUiException
        Dim f As New Form With {.Width = 1200, .Height = 900}
        f.Show()
        Application.DoEvents()
        f.Controls.Add(c)
        Application.DoEvents()
        Return f
    End Function
End Module
