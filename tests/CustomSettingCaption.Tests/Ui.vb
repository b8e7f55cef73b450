Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Drives the Designer's windows as a user does: modal dialogs (input boxes, message boxes, file
''' dialogs, the group editor) are answered in turn by a timer while the action that shows them runs.
''' </summary>
Friend Module Ui

    Friend Sub Pump(Optional milliseconds As Integer = 150)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>Runs the action; each modal dialog it shows gets the next answer.</summary>
    Friend Sub AnswerDialogs(action As Action, ParamArray answers As Action(Of Form)())
        Dim answered As New HashSet(Of Form)
        Dim nextAnswer As Integer = 0
        Dim failure As Exception = Nothing
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(open) open.Modal AndAlso open.Visible)
                                       If dialog Is Nothing OrElse answered.Contains(dialog) Then Return
                                       answered.Add(dialog)
                                       If nextAnswer >= answers.Length Then
                                           ' A dialog nobody expected is closed, so the run goes on to fail.
                                           Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(dialog)
                                           If failure Is Nothing Then failure = New Exception("Unexpected dialog: " & dialog.Text & " " & CStr(message))
                                           dialog.Close()
                                           Return
                                       End If
                                       nextAnswer += 1
                                       Dim answer As Action(Of Form) = answers(nextAnswer - 1)
                                       ' Answered after this tick, so dialogs that the answer opens get their turn.
                                       dialog.BeginInvoke(New Action(Sub()
                                                                         Try
                                                                             answer(dialog)
                                                                         Catch ex As Exception
                                                                             failure = ex
                                                                             dialog.Close()
                                                                         End Try
                                                                     End Sub))
                                   End Sub
            timer.Start()
            action()
            timer.Stop()
        End Using
        Pump()
        If failure IsNot Nothing Then Throw New Exception("Answering a dialog failed.", failure)
        Assert.Equal(answers.Length, nextAnswer)
    End Sub

    Friend Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

    ''' <summary>Clicks the dialog's button whose text (without the access key) is the one given.</summary>
    Friend Function Click(text As String) As Action(Of Form)
        Return Sub(dialog) AllControls(dialog).OfType(Of Button)().First(Function(button) button.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Types the text into an input box and clicks OK.</summary>
    Friend Function Type(text As String) As Action(Of Form)
        Return Sub(dialog)
                   AllControls(dialog).OfType(Of TextBox)().First().Text = text
                   Click("OK")(dialog)
               End Sub
    End Function

    ''' <summary>Types the path into a file dialog's name box and clicks its Open or Save button.</summary>
    Friend Function ChooseFile(path As String) As Action(Of Form)
        Return Sub(dialog)
                   ' The dialog first lists its folder, which also resets the name box.
                   Pump(700)
                   Dim controls = AllControls(dialog).ToList()
                   Dim label As Label = controls.OfType(Of Label)().First(Function(candidate) candidate.Text = "File name:")
                   controls.OfType(Of ComboBox)().Where(Function(box) box.GetType() Is GetType(ComboBox)).OrderBy(Function(box) Math.Abs(box.Top - label.Top)).First().Text = path
                   controls.OfType(Of Button)().First(Function(button) button.Text.Replace("&", "") = "Open" OrElse button.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Types into a combo box's text box. Editing the text leaves no item of the list selected, as
    ''' Windows does; Mono keeps the bound list's position, so the selection is cleared by hand.
    ''' </summary>
    Friend Sub TypeInto(box As ComboBox, text As String)
        CType(GetType(ComboBox).GetField("textbox_ctrl", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), TextBox).Text = text
        GetType(ComboBox).GetField("selected_index", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(box, -1)
    End Sub

    ''' <summary>Raises a control's event the way a user's choice does (e.g. SelectionChangeCommitted).</summary>
    Friend Sub Raise(control As Control, onEventMethod As String)
        control.GetType().GetMethod(onEventMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

End Module
