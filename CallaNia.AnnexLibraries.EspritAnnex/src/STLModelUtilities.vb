' Finds the STL models in the active ESPRIT document, deletes them, and converts an STL file to
' the other unit system. Conversion merges the file onto a temporary layer, scales the first STL
' model found there about the origin, exports it to a new file and then removes the layer.
' SetSTLFileOptions and ResetSTLFileOptions share previousAutoScale. The restore writes back
' whatever the last non-restore call saved, so each save should be paired with one later restore.
Imports Esprit
Imports EspritConstants
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class STLModelUtilities

#Region " Public Fields"

  ' Holds the user configured option to show or hide the conversion STLFile model when the STL file is being loaded into
  ' a new ESPRIT document during the conversion task.
  Public Shared ShowSTLModelConversion As Boolean

#End Region

#Region " Private Fields"

  ' Holds the user configured STLFile option for "Auto Scale" for the conversion task.
  Private Shared previousAutoScale As Boolean

#End Region

#Region " Public Shared Methods"

  ''' <summary>
  ''' OfType is deferred, so the graphics collection is filtered again each time the result is
  ''' enumerated.
  ''' </summary>
  Public Shared Function GetSTLModels() As IEnumerable(Of STL_Model)
    Return EspritManager.GraphicsCollection.OfType(Of STL_Model)
  End Function

  Public Shared Function GetSTLModels(ByVal onLayer As Layer) As IEnumerable(Of STL_Model)
    ' Models are matched by layer name, not by layer object, so any layer with the same name
    ' counts.
    Dim layerName As String = onLayer.Name
    Return GetSTLModels().Where(Function(item As STL_Model) item.Layer.Name = layerName)
  End Function

  Public Shared Sub SetSTLFileOptions(Optional ByVal restorePrevious As Boolean = False)
    With EspritManager.Configuration.STLFile
      If restorePrevious Then
        .AutoScale = previousAutoScale
      Else
        ' A second save before a restore would record the False written by the first save, and the
        ' original setting would be lost.
        previousAutoScale = .AutoScale
        .AutoScale = False
      End If
    End With
  End Sub

  Public Shared Sub ResetSTLFileOptions()
    SetSTLFileOptions(True)
  End Sub

  ''' <summary>
  ''' Returns False when the renaming step fails. Otherwise returns whether the export succeeded. If
  ''' no STL model lands on the temporary layer, the result stays False.
  ''' </summary>
  Public Shared Function ConvertSTLFile(ByVal stlFilePath As String, ByVal conversionFactor As Double, ByRef convertedSTLFilePath As String) As Boolean
    Dim stlFileAlias As String = stlFilePath
    If Not PathNameUtilities.HasExtension(stlFilePath, ".stl") Then
      stlFileAlias = stlFilePath & ".stl"
      ' The file is moved, not copied, so after this point it exists only under the ".stl" name.
      If Not FileUtilities.TryMoveFile(stlFilePath, stlFileAlias) Then
        Return False
      End If
    End If

    Dim tempLayer As Layer = LayerUtilities.GetLayer("Merge " & stlFilePath, False, True)
    Dim tempLayerName As String = tempLayer.Name
    tempLayer.Visible = ShowSTLModelConversion
    Dim result As Boolean = False

    If DocumentUtilities.TryMerge(stlFileAlias) Then
      With EspritManager.Document
        ' Only the first STL model on the temporary layer is converted and exported. Exit For ends
        ' the loop after it.
        For Each item As GraphicObject In .GraphicsCollection
          If item.GraphicObjectType = espGraphicObjectType.espSTL_Model AndAlso item.Layer.Name = tempLayerName Then
            STLModelUtilities.ConvertSTLModel(item, conversionFactor)
            ' A caller-supplied target path is used as given. A blank one is derived here and
            ' handed back through the ByRef parameter.
            If String.IsNullOrWhiteSpace(convertedSTLFilePath) Then
              Dim fileName As String = IO.Path.GetFileName(stlFilePath)
              Dim systemUnitNames() As String = SystemUnitUtilities.SystemUnitNames()
              ' With the document in Inch, the names are {"Inch","Metric"}. For "part Inch.stl",
              ' the location is 5. The result keeps "part " and appends Replace's tail from
              ' position 6, "Metric.stl", giving "part Metric.stl".
              Dim location As Integer = fileName.IndexOf(systemUnitNames(0), System.StringComparison.OrdinalIgnoreCase)
              If location < 0 Then
                ' When no unit word is found, "dir\part.stl" becomes "dir\part (Metric).stl" under
                ' an Inch document.
                convertedSTLFilePath = IO.Path.ChangeExtension(stlFilePath, Nothing) & " (" & systemUnitNames(1) & ").stl"
              Else
                Dim parentFolder As String = System.IO.Directory.GetParent(stlFilePath).FullName
                convertedSTLFilePath = System.IO.Path.Combine(parentFolder, fileName.Substring(0, location) & Replace(fileName, systemUnitNames(0), systemUnitNames(1), location + 1, , CompareMethod.Text))
              End If
            End If

            result = ExportSTLModel(item, convertedSTLFilePath)
            Exit For
          End If
        Next
      End With
    End If

    ' The layer is removed whether or not the merge succeeded.
    LayerUtilities.RemoveLayer(tempLayer.Name)

    Return result
  End Function

  Public Shared Sub ConvertSTLModel(ByVal stlModel As GraphicObject, ByVal conversionFactor As Double)
    Dim stlSelectionSet As SelectionSet = SelectionSetUtilities.GetSelectionSet()
    stlSelectionSet.Add(stlModel)
    With stlSelectionSet
      ' Scaling is uniform about the document origin, so a factor of 25.4 turns a 2-unit edge into
      ' 50.8.
      .ScaleUniform(stlModel.Document.GetPoint(0, 0, 0), conversionFactor, False)
    End With

    ' The temporary selection set is removed by name after use.
    stlModel.Document.SelectionSets.Remove(stlSelectionSet.Name)
  End Sub

  Public Shared Sub DeleteSTLModels()
    With EspritManager.Document
      .OpenUndoTransaction()
      ' The models are copied to a list first, so the collection is not read lazily while items
      ' are being removed. The removals sit inside one undo transaction.
      Dim stlModels As List(Of STL_Model) = GetSTLModels().ToList()
      Dim collStlModels As GraphicsCollection = .GraphicsCollection
      stlModels.ForEach(Sub(model As STL_Model) collStlModels.Remove(model.GraphicsCollectionIndex))
      .CloseUndoTransaction(True)
    End With
  End Sub

  Public Shared Sub DeleteSTLModels(ByVal onLayer As Layer)
    With onLayer.Document
      .OpenUndoTransaction()
      Dim stlModels As List(Of STL_Model) = GetSTLModels(onLayer).ToList()
      Dim collStlModels As GraphicsCollection = .GraphicsCollection
      stlModels.ForEach(Sub(model As STL_Model) collStlModels.Remove(model.GraphicsCollectionIndex))
      .CloseUndoTransaction(True)
    End With
  End Sub

  <Obsolete("Retained for compatibility only; Use GetSTLModels().Count directly instead.")>
  Public Shared Function STLModelCount(ByVal document As Document) As Integer
    Return GetSTLModels().Count()
  End Function

  <Obsolete("Retained for compatibility only; Use GetSTLModels(onLayer).Count instead.")>
  Public Shared Function STLModelCount(ByVal onLayer As Layer) As Integer
    Return GetSTLModels(onLayer).Count()
  End Function

  Public Shared Function TryGetLastStlModel(ByRef returnLastStlModel As STL_Model) As Boolean
    returnLastStlModel = GetSTLModels().LastOrDefault()
    ' Collection order decides which model is "last". When there are no models, the result is
    ' Nothing and False.
    Return returnLastStlModel IsNot Nothing
  End Function

#End Region

  ''' <summary>Exports one STL model to a file; False when the host refuses it.</summary>
  Public Shared Function ExportSTLModel(ByVal stlModel As GraphicObject, ByVal filePath As String) As Boolean
    Try
      stlModel.Document.ExportFile(filePath, New Object() {stlModel})
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

End Class
