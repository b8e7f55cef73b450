Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Answers the modal dialogs (message boxes, file dialogs, input forms) that a command shows, in
''' turn, as the user would, while the command runs.
''' </summary>
Friend Module Dialogs

    ''' <summary>
    ''' Polls on a WinForms timer, which ticks only while a message loop runs, so ticks arrive while
    ''' the action sits in a dialog's modal loop. Each tick answers at most one dialog, using the
    ''' answers in the order given. Dialogs that appear after the answers run out are left alone.
    ''' </summary>
    Friend Sub AnswerDialogs(action As Action, ParamArray answers As Action(Of Form)())
        ' Holds the dialogs already answered. A dialog still closing after its answer stays in
        ' OpenForms for a tick or two and must not take the next answer.
        Dim answered As New HashSet(Of Form)
        Dim nextAnswer As Integer = 0
        Dim failure As Exception = Nothing
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' LastOrDefault takes the most recently opened visible
                                       ' modal form, so a dialog shown from inside another dialog
                                       ' is answered before its owner.
                                       Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(open) open.Modal AndAlso open.Visible)
                                       ' Nothing to do when no modal dialog is open, when this one
                                       ' has already been answered, or when every answer has been
                                       ' used.
                                       If dialog Is Nothing OrElse answered.Contains(dialog) OrElse nextAnswer >= answers.Length Then Return
                                       answered.Add(dialog)
                                       ' The counter moves before the answer runs, so an answer
                                       ' that throws still counts as used.
                                       nextAnswer += 1
                                       Dim answer As Action(Of Form) = answers(nextAnswer - 1)
                                       ' BeginInvoke runs the answer on the dialog's own message
                                       ' loop after this tick handler returns, so a click that
                                       ' closes the dialog does not run inside the timer event.
                                       dialog.BeginInvoke(New Action(Sub()
                                                                         Try
                                                                             answer(dialog)
                                                                         Catch ex As Exception
                                                                             ' The exception is stored rather than thrown inside
                                                                             ' the message loop. Closing the dialog ends its
                                                                             ' modal call, so the action can return and the
                                                                             ' failure is rethrown below.
                                                                             failure = ex
                                                                             dialog.Close()
                                                                         End Try
                                                                     End Sub))
                                   End Sub
            ' Started before the action because the action blocks until its last dialog closes.
            timer.Start()
            action()
            timer.Stop()
        End Using
        ' Pumps messages for 150 ms after the action returns, so answers still posted with
        ' BeginInvoke and pending closes finish before the results are checked.
        Dim until As Date = Now.AddMilliseconds(150)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
        ' Wraps the stored failure so the test fails with the answer's own exception as its cause.
        If failure IsNot Nothing Then Throw New Exception("Answering a dialog failed.", failure)
        ' Every answer must have been used. For example, three answers given but only two dialogs
        ' shown fails here with 3 against 2.
        Assert.Equal(answers.Length, nextAnswer)
    End Sub

    Friend Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Depth-first: each child comes right before its own descendants, so buttons and boxes
        ' nested in panels are found.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

    ''' <summary>Clicks the dialog's button whose text (without the access key) is the one given.</summary>
    Friend Function Click(text As String) As Action(Of Form)
        ' Removing "&" lets "&Yes" match "Yes". First throws when no button has that text.
        Return Sub(dialog) AllControls(dialog).OfType(Of Button)().First(Function(button) button.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Types the path into a file dialog's name box and clicks its Open or Save button.</summary>
    Friend Function ChooseFile(path As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim controls = AllControls(dialog).ToList()
                   ' The file dialog's name box is found by its position next to this label, not
                   ' by name.
                   Dim label As Label = controls.OfType(Of Label)().First(Function(candidate) candidate.Text = "File name:")
                   ' Only controls of exactly the ComboBox type count, not subclasses. The one
                   ' whose Top is closest to the label wins: with the label at Top 300 and boxes
                   ' at 40 and 298, the box at 298 gets the path.
                   controls.OfType(Of ComboBox)().Where(Function(box) box.GetType() Is GetType(ComboBox)).OrderBy(Function(box) Math.Abs(box.Top - label.Top)).First().Text = path
                   ' Clicks whichever of Open or Save the dialog offers, so the same answer serves
                   ' both kinds of file dialog.
                   controls.OfType(Of Button)().First(Function(button) button.Text.Replace("&", "") = "Open" OrElse button.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>Types the text into an input box and clicks OK.</summary>
    Friend Function TypeText(text As String) As Action(Of Form)
        Return Sub(dialog)
                   ' Takes the first TextBox in depth-first order, which is the input box's only
                   ' one.
                   AllControls(dialog).OfType(Of TextBox)().First().Text = text
                   Click("OK")(dialog)
               End Sub
    End Function

End Module
