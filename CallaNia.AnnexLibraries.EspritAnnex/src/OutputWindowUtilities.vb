Imports CallaNia.AnnexLibraries

''' <summary>
''' Writes to the host's output window. Traces are written only up to the trace level: the shared
''' one (from the settings) or the level of the add-in that writes.
''' </summary>
Partial Public Class OutputWindowUtilities

    Private Shared _TraceLevel As TraceLevel? = Nothing

    Public Shared Property TraceLevel As TraceLevel
        Get
            Return If(_TraceLevel, My.Settings.OutputWindowTraceLevel)
        End Get
        Set(value As TraceLevel)
            _TraceLevel = value
        End Set
    End Property

    ''' <summary>Clears the output window and shows it.</summary>
    Public Shared Sub InitializeOutputWindow()
        With EspritManager.OutputWindow
            .Clear()
            .Visible = True
        End With
    End Sub

    Public Shared Sub WriteLine(text As String)
        EspritManager.OutputWindow?.Text(text & vbCrLf)
    End Sub

    Public Shared Sub WriteBlankLine()
        WriteLine(String.Empty)
    End Sub

    ''' <summary>Writes the texts on one line, separated by tabs.</summary>
    Public Shared Sub WriteColumns(texts As IEnumerable(Of String))
        WriteLine(String.Join(vbTab, texts))
    End Sub

    ''' <summary>
    ''' Writes the text, headed by its level, when the level is not above the shared trace level
    ''' or the add-in's own. Nothing is written at level Off.
    ''' </summary>
    Public Shared Sub WriteTrace(level As TraceLevel, text As String, Optional espritAddIn As IEspritAddIn = Nothing)
        If level = TraceLevel.Off Then Return
        If level <= TraceLevel OrElse (espritAddIn IsNot Nothing AndAlso level <= espritAddIn.OutputWindowTraceLevel) Then
            WriteLine(level.ToString() & ": " & text)
        End If
    End Sub

End Class
