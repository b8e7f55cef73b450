' Adds shortcuts to the ESPRIT output window: hiding it, showing it with an optional clear first,
' and writing text followed by a CRLF.
Imports System.Runtime.CompilerServices
Imports Esprit

Public Module OutputWindowExtensions
    <Extension()>
    Public Sub Hide(outputWindow As IOutputWindow)
        outputWindow.Visible = False
    End Sub

    <Extension()>
    Public Sub Show(outputWindow As IOutputWindow, Optional clear As Boolean = False)
        With outputWindow
            If clear Then .Clear()
            .Visible = True
        End With
    End Sub

    <Extension()>
    Public Sub WriteLine(outputWindow As IOutputWindow, text As String)
        outputWindow.Text(text & vbCrLf)
    End Sub
End Module
