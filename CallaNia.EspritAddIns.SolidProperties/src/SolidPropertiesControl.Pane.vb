Namespace CallaNia.EspritAddIns.SolidProperties
Partial Public Class SolidPropertiesControl

    ''' <summary>
    ''' Binds the control to a document: its visual attributes and group, the data of its solids
    ''' (all of them when addExistingSolids is set), the visualization lists and the reference
    ''' matrix of its active plane.
    ''' </summary>
    Friend Sub AddSolidsPane(document As Esprit.Document, addExistingSolids As Boolean)
        RemoveGroupHandlers()
        Me.document = document
        visualAttributes = document.VisualAttributes
        group = document.Group
        _SolidEntitiesData = New SolidEntitiesData(document)
        If addExistingSolids Then
            SolidEntitiesData.Add(document.Solids.Cast(Of Esprit.Solid))
        End If
        activeFaceTypesVisualization = New List(Of Esprit.VisualAttribute)
        activeFaceColorsVisualization = New List(Of Esprit.VisualAttribute)
        analysisVisualization = New List(Of Esprit.VisualAttribute)
        boundingBoxVisualization = New List(Of Esprit.VisualAttribute)
        BoundingBoxData.SetReferenceMatrix(document.ActivePlane)
        cachedActivePlaneName = document.ActivePlane.Name
        SetDataBindings(True)
        AddHandler group.OnAdd, AddressOf group_OnAdd
        AddHandler group.OnChanged, AddressOf group_OnChanged
        AddHandler group.OnRemove, AddressOf group_OnRemove
    End Sub

    ''' <summary>
    ''' Closes the dialogs, removes the visualizations (left to the host when the document is
    ''' closing), keeps the splitter position and lets go of the document's solids and group.
    ''' </summary>
    Friend Sub HideSolidsTab(closing As Boolean)
        If BoundingSolidDialogVisible() Then
            boundingSolidDialog.Close()
        End If
        If ItemBrowserDialogVisible() Then
            itemBrowserDialog.Close()
        End If
        If Not closing Then
            RemoveVisualizations()
        End If
        My.Settings.SplitterDistance = SplitContainer1.SplitterDistance
        My.Settings.Save()
        RemoveGroupHandlers()
        group = Nothing
        _SolidEntitiesData = Nothing
    End Sub

    Private Sub RemoveGroupHandlers()
        If group IsNot Nothing Then
            RemoveHandler group.OnAdd, AddressOf group_OnAdd
            RemoveHandler group.OnChanged, AddressOf group_OnChanged
            RemoveHandler group.OnRemove, AddressOf group_OnRemove
        End If
    End Sub

    ''' <summary>Adds the centre axis of a revolved face to the document as a segment.</summary>
    Private Sub CenterAxisSmash(faceData As SolidFaceData)
        Dim centerAxisSegment = GetCenterAxisLocalSegment(faceData)
        If centerAxisSegment Is Nothing Then
            Return
        End If
        TryAdd(centerAxisSegment)
        document.Refresh()
    End Sub

End Class
End Namespace
