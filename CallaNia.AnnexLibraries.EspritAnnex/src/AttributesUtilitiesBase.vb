' Copies, compares and sets the color, line type and line weight of Esprit graphic objects. Both
' CopyAttributes overloads read the source's three values and pass them to the single-object
' SetAttributes. The sequence, array and selection-set overloads each loop back into that same
' single-object setter. Each setter returns what it was given, so calls can be chained.
Imports Esprit
Imports EspritConstants

Public MustInherit Class AttributesUtilitiesBase
    Public Shared Sub CopyAttributes(ByVal fromGraphicObject As IGraphicObject, ByVal toGraphicObject As IGraphicObject)
        With fromGraphicObject
            SetAttributes(toGraphicObject, .Color, .LineType, .LineWeight)
        End With
    End Sub

    Public Shared Sub CopyAttributes(ByVal fromGraphicObject As IGraphicObject, ByVal toGraphicObject As IGraphicObject, ByVal includeLayerAttribute As Boolean)
        With fromGraphicObject
            SetAttributes(toGraphicObject, .Color, .LineType, .LineWeight)
            ' Only this overload can copy the layer, and only when the flag is set; the
            ' two-argument overload leaves the target's layer unchanged.
            If includeLayerAttribute Then
                toGraphicObject.Layer = .Layer
            End If
        End With
    End Sub

    ''' <summary>
    ''' Layer is not compared, so two objects on different layers still count as the same when their
    ''' color, line type and line weight match.
    ''' </summary>
    Public Shared Function SameAttributes(ByVal firstGraphicObject As IGraphicObject, ByVal secondGraphicObject As IGraphicObject) As Boolean
        With firstGraphicObject
            If .Color <> secondGraphicObject.Color Then
                Return False
            ElseIf .LineType <> secondGraphicObject.LineType Then
                Return False
            ElseIf .LineWeight <> secondGraphicObject.LineWeight Then
                Return False
            End If
        End With

        Return True
    End Function

    Public Shared Function SetAttributes(Of T As IGraphicObject)(ByVal graphicObject As T, ByVal colorValue As UInt32, ByVal lineTypeValue As espLineType, ByVal lineWeightValue As espLineWeight) As T
        graphicObject.Color = colorValue
        graphicObject.LineType = lineTypeValue
        graphicObject.LineWeight = lineWeightValue

        Return graphicObject
    End Function

    Public Shared Function SetAttributes(Of T As IGraphicObject)(ByVal graphicObjects As System.Collections.Generic.IEnumerable(Of T), ByVal colorValue As UInt32, ByVal lineTypeValue As espLineType, ByVal lineWeightValue As espLineWeight) As System.Collections.Generic.IEnumerable(Of T)
        ' ToList walks the sequence once so that ForEach is available. The original sequence is
        ' returned, not the list, so a lazily built source is enumerated again if the caller
        ' iterates the result.
        graphicObjects.ToList().ForEach(Sub(item As T) SetAttributes(item, colorValue, lineTypeValue, lineWeightValue))

        Return graphicObjects
    End Function

    Public Shared Function SetAttributes(Of T As IGraphicObject)(ByVal graphicObjects As T(), ByVal colorValue As UInt32, ByVal lineTypeValue As espLineType, ByVal lineWeightValue As espLineWeight) As T()
        graphicObjects.ToList().ForEach(Sub(item As T) SetAttributes(item, colorValue, lineTypeValue, lineWeightValue))

        Return graphicObjects
    End Function

    Public Shared Function SetAttributes(ByVal selectionSet As SelectionSet, ByVal colorValue As UInt32, ByVal lineTypeValue As espLineType, ByVal lineWeightValue As espLineWeight) As SelectionSet
        With selectionSet
            ' The loop runs from 1 to Count, so the selection set is indexed from 1.
            For iIndex As Integer = 1 To .Count
                Dim graphicObject As GraphicObject = Nothing

                ' Only items that pass the graphic-object check have their attributes set; all
                ' other items are skipped without error.
                If GraphicObjectUtilities.IsGraphicObject(.Item(iIndex), graphicObject) Then SetAttributes(graphicObject, colorValue, lineTypeValue, lineWeightValue)
            Next
        End With

        Return selectionSet
    End Function
End Class
