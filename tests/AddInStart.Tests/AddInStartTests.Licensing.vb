Imports System.Windows.Forms
Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Public Class AddInStartTests

    <Fact>
    Public Sub TheHostRefusesTheAccessoryAndTheMessageNamesIt()
        Dim shown As String = CloseNextMessageBox(Sub() host.Run("click Test.Licensed"))
        Assert.Contains("FirstTestAddIn: not licensed", RecordingAddIn.Events)
        Assert.Contains("Accessories - MeasurePlus", shown)
        Assert.Contains("85", shown)
    End Sub

    ''' <summary>
    ''' Runs an action that shows a message box, closes the box as the user would and returns its
    ''' caption and text (Mono's message box keeps the text in a field).
    ''' </summary>
    Private Shared Function CloseNextMessageBox(action As Action) As String
        Dim shown As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault()
                If box Is Nothing Then Return
                Dim textField = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                shown = box.Text & vbLf & CStr(textField?.GetValue(box))
                timer.Stop()
                box.Close()
            End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return shown
    End Function

End Class
