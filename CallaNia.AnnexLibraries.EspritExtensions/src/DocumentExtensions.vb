' Extension helpers on an Esprit document for its notes text, its windows, and its reference
' origin and axes. Notes are kept as one string with CrLf between lines: AppendNotes builds it and
' GetNotes splits it back. Origin and the axis getters first look up a fixed key in the document's
' Points or Lines collection. When that lookup throws, they build a fresh point or line instead,
' and the axes are built through Origin.
Imports System.Runtime.CompilerServices
Public Module DocumentExtensions

#Region "Constants"

    ''' <summary>
    ''' Lookup keys for the document's stored origin point and axis lines. Origin and GetAxis fall
    ''' back to constructed geometry when the lookup by key throws.
    ''' </summary>
    Private Const OriginKey As String = "0"
    Private Const XAxisKey As String = "-1"
    Private Const YAxisKey As String = "-2"
    Private Const ZAxisKey As String = "-3"

#End Region

#Region "Document Extensions"

    <Extension>
    Public Sub AppendNotes(document As Esprit.Document, textLine As String)

        With document.DocumentProperties

            ' Empty or whitespace-only notes are replaced rather than appended to. Otherwise a
            ' CrLf is added only when one is missing, so notes "A" plus "B" and notes "A"+CrLf
            ' plus "B" both give "A", CrLf, "B".
            If String.IsNullOrWhiteSpace(.Notes) Then

                .Notes = textLine

            ElseIf .Notes.EndsWith(ControlChars.CrLf) Then

                .Notes += textLine

            Else

                .Notes += ControlChars.CrLf + textLine

            End If

        End With

    End Sub

    <Extension>
    Public Sub AppendNotes(document As Esprit.Document, textLines As IEnumerable(Of String))

        With document.DocumentProperties

            For Each textLine As String In textLines

                ' Every line is appended as the single-line overload does. An empty
                ' sequence leaves the notes unchanged.
                document.AppendNotes(textLine)

            Next

        End With

    End Sub

    Private Function GetAxis(document As Esprit.Document, key As String, Ux As Double, Uy As Double, Uz As Double) As Esprit.Line

        With document

            Try

                Return .Lines(key)

            Catch ex As Exception

                ' Any exception from the keyed lookup is treated as absence. The fallback line
                ' runs through Origin in the given direction.
                Return .GetLine(.Origin, Ux, Uy, Uz)

            End Try

        End With

    End Function

    <Extension>
    Public Function GetNotes(document As Esprit.Document) As String()

        ' Notes that end in CrLf yield a trailing empty element, e.g. "A"+CrLf+"B"+CrLf gives
        ' {"A", "B", ""}.
        Return Strings.Split(document.DocumentProperties.Notes, ControlChars.CrLf)

    End Function

    <Extension>
    Public Sub Fit(document As Esprit.Document)

        document.Windows.ActiveWindow.Fit()

    End Sub

    <Extension>
    Public Sub FitAll(document As Esprit.Document)

        ' Unlike Fit, which touches only the active window without refreshing, this fits and then
        ' redraws every window of the document.
        For Each window As Esprit.Window In document.Windows

            window.Fit()
            window.Refresh()

        Next

    End Sub

    <Extension>
    Public Function Origin(document As Esprit.Document) As Esprit.Point

        With document

            Try

                Return .Points(OriginKey)

            Catch ex As Exception

                Return .GetPoint(0, 0, 0)

            End Try

        End With

    End Function

    <Extension>
    Public Sub RefreshAll(document As Esprit.Document)

        For Each window As Esprit.Window In document.Windows

            window.Refresh()

        Next

    End Sub

    <Extension>
    Public Function ToList(windows As Esprit.IWindows) As List(Of Esprit.IWindow)

        Dim list As New List(Of Esprit.IWindow)

        With list
            For Each window As Esprit.IWindow In windows
                .Add(window)
            Next
        End With

        Return list

    End Function

    <Extension>
    Public Function XAxis(document As Esprit.Document) As Esprit.Line

        Return GetAxis(document, XAxisKey, 1, 0, 0)

    End Function

    <Extension>
    Public Function YAxis(document As Esprit.Document) As Esprit.Line

        Return GetAxis(document, YAxisKey, 0, 1, 0)

    End Function

    <Extension>
    Public Function ZAxis(document As Esprit.Document) As Esprit.Line

        Return GetAxis(document, ZAxisKey, 0, 0, 1)

    End Function

#End Region
End Module
