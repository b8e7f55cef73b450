' Merges the per-body color palettes of several solid bodies into one list of palette items. There
' is one item per distinct face color, and it holds the face tags from every body that uses that
' color. The list is built once in the constructor and ordered from the most-used color to the
' least-used.
Namespace CallaNia.EspritAddIns.SolidProperties

    Public Class FaceColorPaletteData

        Public Sub New(solidBodiesData As IEnumerable(Of SolidBodyData))
            Dim paletteDictionary As New Dictionary(Of Drawing.Color, FaceColorPaletteItem)
            For Each solidBodyData As SolidBodyData In solidBodiesData
                For Each pair As KeyValuePair(Of Drawing.Color, List(Of Integer)) In solidBodyData.ColorPalette
                    Dim item As FaceColorPaletteItem = Nothing
                    If Not paletteDictionary.TryGetValue(pair.Key, item) Then
                        ' The item takes a copy, so later AddRange calls leave the body's ColorPalette as it is.
                        item = New FaceColorPaletteItem With {.Color = pair.Key, .FaceTags = New List(Of Integer)(pair.Value)}
                        paletteDictionary.Add(pair.Key, item)
                    Else
                        item.FaceTags.AddRange(pair.Value)
                    End If
                Next
            Next
            ' OrderByDescending is stable, so colors with equal face counts keep the order in
            ' which they were first met across the bodies.
            Me._Items = paletteDictionary.Values.OrderByDescending(Function(item) item.Count).ToList()
        End Sub

        Public ReadOnly Property FaceTags As Dictionary(Of Drawing.Color, List(Of Integer))

        Public ReadOnly Property Items As New List(Of FaceColorPaletteItem)

    End Class

End Namespace
