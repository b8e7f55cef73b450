' Reads, fills, counts and toggles the Esprit session's group, which every method reaches through
' EspritManager.Group as shared global state. Most queries walk the group by 1-based index and
' sort each item with GraphicObjectUtilities.IsGraphicObject or
' SolidEntityUtilities.IsSolidEntity, which hand back the typed item through a ByRef argument. The
' per-type IsGrouped wrappers funnel into a few general overloads, and some of them pass a
' document collection so the check can scan whichever side is smaller. Other methods copy the
' group into a SelectionSet from SelectionSetUtilities, or set graphic objects' Grouped flags
' directly.
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms
Imports Esprit
Imports EspritSolids

''' <summary>
''' Exposes only Shared members, and no state is kept in the class between calls.
''' </summary>
Public Class GroupUtilities

#Region "Public Methods"

#Region "Add To Group"

	''' <summary>
	''' With validateItems True, espNull graphic objects and solid entities that HasIdentity rejects
	''' are removed from the caller's SelectionSet instead of being grouped. Items of neither kind
	''' are skipped and stay in the set. Without validation, every item goes to Group.Add unchecked
	''' and the set is left as it was.
	''' </summary>
	Public Shared Sub AddSelectionSetToGroup(selectionSet As SelectionSet, _
		Optional ByVal clearPreviousGroup As Boolean = False, _
		Optional validateItems As Boolean = False)

		Dim EspritGroup As Esprit.Group = EspritManager.Group
		' Clearing first makes the group hold only this set's items; otherwise they are added to
		' whatever is already grouped.
		If clearPreviousGroup Then EspritGroup.Clear()

		With selectionSet

			' Go backwards so that items removed from the SelectionSet
			'   do not affect the index of subsequent items to process

			Dim i As Integer, z As Integer
			Dim obj As GraphicObject
			Dim solid As SolidEntity

			If validateItems Then

				' For example, with Count = 3, removing item 3 leaves items 1 and 2 where they
				' were, so the loop still reaches each of them.
				For i = .Count To 1 Step -1

					' Validate that each item is either a GraphicObject
					'   or a SolidEntity and meets the following criteria:
					'       - GraphicObject added if its type is not espNull
					'       - SolidEntity added if it has an ID
					'       - Remove from SelectionSet if not eligible to be
					'          added to Group

					obj = Nothing
					' Both are reset on each pass so that neither carries an item over from an
					' earlier iteration.
					solid = Nothing
					If GraphicObjectUtilities.IsGraphicObject(.Item(i), obj) Then
						If obj.GraphicObjectType <> EspritConstants.espGraphicObjectType.espNull Then
							EspritGroup.Add(obj)
						Else
							.Remove(i)
						End If
					ElseIf SolidEntityUtilities.IsSolidEntity(.Item(i), solid) Then
						If SolidEntityUtilities.HasIdentity(solid, 0) Then
							EspritGroup.Add(solid)
						Else
							.Remove(i)
						End If
					End If
				Next

			Else

				' Loop through entire SelectionSet
				'	and add all items to Group

				For z = 1 To .Count
					' Forward order is fine here because nothing is removed from the set.
					EspritGroup.Add(.Item(z))
				Next

			End If

		End With

	End Sub

#End Region

#Region "Group Check"

	''' <summary>
	''' Cast is lazy and FirstOrDefault stops at the first grouped item, so elements after it are
	''' never cast. A Nothing collection, or a non-T element met before a match, throws. The empty
	''' Catch swallows that exception and the function falls through to the default False, leaving
	''' returnFirstItem as the caller passed it.
	''' </summary>
	Public Shared Function AnyItemGrouped(Of T As Esprit.IGraphicObject _
                                              )(collection As System.Collections.IEnumerable, _
                                                ByRef returnFirstItem As T) _
	As Boolean
		Try
			returnFirstItem = collection.Cast(Of T).FirstOrDefault(Function(item) item.Grouped)
			Return returnFirstItem IsNot Nothing

		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' Any walks the sequence only until the first grouped item. The returned sequence stays
	''' deferred, so each later enumeration recasts the elements and rereads Grouped. A cast failure
	''' then surfaces in the caller rather than inside this Try.
	''' </summary>
	Public Shared Function AnyItemGrouped(Of T As Esprit.IGraphicObject _
                                              )(collection As System.Collections.IEnumerable, _
                                                ByRef returnGroupedItems As IEnumerable(Of T)) _
	As Boolean
		Try
			returnGroupedItems = collection.Cast(Of T).Where(Function(item) item.Grouped)
			Return returnGroupedItems.Any
		Catch ex As Exception
		End Try
	End Function


	''' <summary>
	''' SingleOrDefault throws when two or more items are grouped, and the Catch turns that into
	''' False. So none and several both return False; in the several case, returnSingleItem keeps
	''' its incoming value.
	''' </summary>
	Public Shared Function SingleItemGrouped(Of T As Esprit.IGraphicObject _
                                                 )(collection As System.Collections.IEnumerable, _
                                                  ByRef returnSingleItem As T) _
	As Boolean
		Try
			returnSingleItem = collection.Cast(Of T).SingleOrDefault(Function(item) item.Grouped)
			Return returnSingleItem IsNot Nothing
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' Returns Nothing for a Nothing collection through the ?. operator. The query is deferred, so
	''' cast errors arise when the caller enumerates the result, outside this Try.
	''' </summary>
	Public Shared Function GetGroupedItems(Of T As Esprit.IGraphicObject _
                                               )(collection As System.Collections.IEnumerable) _
	As Generic.IEnumerable(Of T)

		Try
			Return collection?.Cast(Of T).Where(Function(item) item.Grouped)
		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Builds a new list on each call, in group order, skipping items that are not graphic objects.
	''' An empty group gives an empty list, not Nothing.
	''' </summary>
	Public Shared Function GetGroupedGraphicObjects() As List(Of Esprit.GraphicObject)
        Dim graphicObject As Esprit.GraphicObject = Nothing
        Dim groupedGraphicObjects As List(Of Esprit.GraphicObject) = New List(Of Esprit.GraphicObject)()

        Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) Then
					groupedGraphicObjects.Add(graphicObject)
				End If
			Next
		End With
		Return groupedGraphicObjects
	End Function

	Public Shared Function GetGroupedSolidEntities() As List(Of EspritSolids.SolidEntity)
        Dim solidEntity As EspritSolids.SolidEntity = Nothing
        Dim groupedSolidEntities As List(Of EspritSolids.SolidEntity) = New List(Of EspritSolids.SolidEntity)()
        Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If SolidEntityUtilities.IsSolidEntity(.Item(i), solidEntity) Then
					groupedSolidEntities.Add(solidEntity)
				End If
			Next
		End With
		Return groupedSolidEntities
	End Function

#End Region

#Region "Group Items"

	''' <summary>
	''' Marks objects through their Grouped flag rather than through Group.Add. Only objects that
	''' are not espNull, lie on a visible layer and whose Key converts to an integer above 0 are
	''' grouped. AndAlso stops at the first failed test, so CInt(.Key) runs only for visible
	''' non-null objects.
	''' </summary>
	Public Shared Sub GroupAll()
		EspritManager.Group.Clear()
		For Each graphicObject As Esprit.GraphicObject In EspritManager.GraphicsCollection
			With graphicObject
				If .GraphicObjectType <> EspritConstants.espGraphicObjectType.espNull AndAlso _
				  .Layer.Visible AndAlso CInt(.Key) > 0 Then .Grouped = True
			End With
		Next
	End Sub

#End Region

#Region "Group Empty"

	''' <summary>
	''' Returns True only when the group has no items. The message appears only then, and only when
	''' errorMessage holds non-whitespace text; the application window owns the message box.
	''' </summary>
	Public Shared Function GroupIsEmpty(Optional ByVal errorMessage As String = Nothing) As Boolean
		Dim result As Boolean
		If EspritManager.Group.Count = 0 Then
			result = True
			If Not String.IsNullOrWhiteSpace(errorMessage) Then _
			  MessageBox.Show(EspritManager.ApplicationWindow, errorMessage)
		End If
		Return result
	End Function

	Public Shared Function GroupIsEmpty(ByVal errorMessageText As String, _
	  ByVal caption As String) As Boolean

		Dim result As Boolean
		If EspritManager.Group.Count = 0 Then
			result = True
			If Not String.IsNullOrWhiteSpace(errorMessageText) Then _
			  MessageBox.Show(EspritManager.ApplicationWindow, errorMessageText, caption)
		End If
		Return result
	End Function

#End Region

#Region "Group To SelectionSet"

	''' <summary>
	''' Passes the selection set from SelectionSetUtilities.GetSelectionSet to
	''' AddGroupToSelectionSet and returns whatever that call returns.
	''' </summary>
	Public Shared Function GroupToSelectionSet() As SelectionSet
		Return SelectionSetUtilities.AddGroupToSelectionSet(SelectionSetUtilities.GetSelectionSet)
	End Function

	Public Shared Function GroupToSelectionSet(ByVal baseName As String, _
	  Optional ByVal generateUniqueName As Boolean = False) As SelectionSet

		Return SelectionSetUtilities.AddGroupToSelectionSet(SelectionSetUtilities.GetSelectionSet(baseName, _
		  generateUniqueName))
	End Function

#End Region

#Region "Count Grouped"

	''' <summary>
	''' Counts only graphic objects of the given type; solid entities and other items are ignored.
	''' For example, a group of two lines, one arc and a face gives 2 for espLine.
	''' </summary>
	Public Shared Function GroupedGraphicObjectCount( _
	  ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Integer
		Dim result As Integer = 0
		Dim graphicObject As Esprit.GraphicObject = Nothing
		Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) Then
					If graphicObject.GraphicObjectType = matchingGraphicObjectType Then result += 1
				End If
			Next
		End With
		Return result
	End Function

#End Region

#Region "GraphicObject Is Grouped"

	''' <summary>
	''' Returns at the first match, so the whole group is scanned only when no item has that type.
	''' </summary>
	Public Shared Function GraphicObjectIsGrouped( _
	  ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Boolean
        Dim graphicObject As Esprit.GraphicObject = Nothing
        Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) AndAlso _
				  graphicObject.GraphicObjectType = matchingGraphicObjectType Then Return True
			Next
		End With
		Return False
	End Function

	''' <summary>
	''' Scans whichever side is smaller. When the group holds fewer than itemCount items, it walks
	''' the group by type; otherwise, including equal counts, it checks each item's Grouped flag.
	''' For example, with 500 grouped items and 3 arcs, only the 3 arcs are checked. The collection
	''' branch never consults matchingGraphicObjectType, so items must hold only that type.
	''' </summary>
	Public Shared Function GraphicObjectIsGrouped(ByVal itemCount As Integer, _
	  ByVal items As IEnumerable, _
	  ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Boolean
        Dim graphicObject As Esprit.GraphicObject = Nothing
        Dim obj As Esprit.Group = EspritManager.Group
		With obj
			If .Count < itemCount Then
				For i As Integer = 1 To .Count
					If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) AndAlso _
					  graphicObject.GraphicObjectType = matchingGraphicObjectType Then Return True
				Next
			Else
				Return items.Cast(Of Esprit.GraphicObject).Any(Function(item) item.Grouped)
			End If
		End With
		Return False
	End Function

	''' <summary>
	''' True when any grouped graphic object has a type in matchingGraphicObjectTypes; an empty list
	''' gives False.
	''' </summary>
	Public Shared Function GraphicObjectIsGrouped( _
	  ByVal matchingGraphicObjectTypes As Generic.IEnumerable( _
	  Of EspritConstants.espGraphicObjectType)) As Boolean

        Dim graphicObject As Esprit.GraphicObject = Nothing
        Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) AndAlso _
				  matchingGraphicObjectTypes.Contains(graphicObject.GraphicObjectType) _
				  Then Return True
			Next
		End With
		Return False
	End Function

#End Region

#Region "SolidEntity Is Grouped"

	''' <summary>
	''' Counts grouped solid entities whose Type equals the given value; graphic objects are
	''' ignored.
	''' </summary>
	Public Shared Function GroupedSolidEntityCount(ByVal matchingSolidEntityType _
	  As EspritSolids.SolidEntityType) As Integer
		Dim result As Integer = 0
		Dim solidEntity As EspritSolids.SolidEntity = Nothing
		Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If SolidEntityUtilities.IsSolidEntity(.Item(i), solidEntity) AndAlso _
				  solidEntity.Type = matchingSolidEntityType Then result += 1
			Next
		End With
		Return result
	End Function

	''' <summary>
	''' Both ByRef lists are replaced with new ones, so their earlier contents are discarded. An
	''' item recognized as a graphic object is never tested as a solid entity, and items of neither
	''' kind are dropped. When groupedSolidEntities is omitted, that list is still built but not
	''' returned.
	''' </summary>
	Public Shared Sub SeparateGroup( _
	  ByRef groupedGraphicObjects As List(Of Esprit.GraphicObject), _
	  Optional ByRef groupedSolidEntities As List(Of EspritSolids.SolidEntity) = Nothing)

		groupedGraphicObjects = New List(Of Esprit.GraphicObject)
		groupedSolidEntities = New List(Of EspritSolids.SolidEntity)
		Dim graphicObject As Esprit.GraphicObject = Nothing
		Dim solidEntity As EspritSolids.SolidEntity = Nothing
		Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) Then
					groupedGraphicObjects.Add(graphicObject)
				ElseIf SolidEntityUtilities.IsSolidEntity(.Item(i), solidEntity) Then
					groupedSolidEntities.Add(solidEntity)
				End If
			Next
		End With
	End Sub

	''' <summary>
	''' Annotations, dimensions, hatches, leaders, STL models and surfaces are checked by scanning
	''' the group for the type. Wrappers such as ArcIsGrouped instead pass a document collection and
	''' its Count to the overload that scans the smaller side.
	''' </summary>
	Public Shared Function AnnotationIsGrouped() As Boolean
		Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espAnnotation)
	End Function

	Public Shared Function ArcIsGrouped() As Boolean
        Dim graphicObjects As Esprit.Arcs = EspritManager.Document.Arcs
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espArc)
	End Function

	Public Shared Function CircleIsGrouped() As Boolean
        Dim graphicObjects As Esprit.Circles = EspritManager.Document.Circles
        Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espCircle)
	End Function

	Public Shared Function CurveIsGrouped() As Boolean
        Dim graphicObjects As Esprit.Curves = EspritManager.Document.Curves
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espCurve)
	End Function

	Public Shared Function DimensionIsGrouped() As Boolean
		Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espDimension)
	End Function

	Public Shared Function DraftConicFeatureIsGrouped() As Boolean
        Dim graphicObjects As Esprit.DraftConicFeatures = EspritManager.Document.DraftConicFeatures
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espDraftConicFeature)
	End Function

	Public Shared Function FeatureChainIsGrouped() As Boolean
        Dim graphicObjects As  Esprit.FeatureChains = EspritManager.Document.FeatureChains
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espFeatureChain)
	End Function

	Public Shared Function FeaturePtopIsGrouped() As Boolean
        Dim graphicObjects As Esprit.FeaturePtops = EspritManager.Document.FeaturePtops
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espFeaturePtop)
	End Function

	Public Shared Function FeatureSetIsGrouped() As Boolean
        Dim graphicObjects As Esprit.FeatureSets = EspritManager.Document.FeatureSets
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espFeatureSet)
	End Function

	Public Shared Function FreeFormFeatureIsGrouped() As Boolean
        Dim graphicObjects As Esprit.FreeFormFeatures = EspritManager.Document.FreeFormFeatures
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espFreeFormFeature)
	End Function

	Public Shared Function HatchIsGrouped() As Boolean
		Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espHatch)
	End Function

	Public Shared Function LeaderIsGrouped() As Boolean
		Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espLeader)
	End Function

	Public Shared Function LineIsGrouped() As Boolean
        Dim graphicObjects As Esprit.Lines = EspritManager.Document.Lines
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espLine)
	End Function

	''' <summary>
	''' Operations come from EspritManager.PartOperations rather than from the document.
	''' </summary>
	Public Shared Function OperationIsGrouped() As Boolean
        Dim operations As Esprit.PartOperations = EspritManager.PartOperations
        Return GraphicObjectIsGrouped(operations.Count, _
			operations, EspritConstants.espGraphicObjectType.espOperation)
	End Function

	''' <summary>
	''' Ignores the group and reads each operation's own Grouped and Suppress flags. Returns True
	''' when any operation is grouped and not suppressed.
	''' </summary>
	Public Shared Function OperationIsGroupedAndNotSuppressed() As Boolean
        Return OperationUtilities.GetPartOperations().Any(Function(op) op.Grouped AndAlso Not op.Suppress)
	End Function

	Public Shared Function PointIsGrouped() As Boolean
        Dim graphicObjects As Esprit.Points = EspritManager.Document.Points
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espPoint)
	End Function

	Public Shared Function RuledFeatureIsGrouped() As Boolean
        Dim graphicObjects As Esprit.RuledFeatures = EspritManager.Document.RuledFeatures
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espRuledFeature)
	End Function

	Public Shared Function SegmentIsGrouped() As Boolean
        Dim graphicObjects As Esprit.Segments = EspritManager.Document.Segments
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espSegment)
	End Function

	Public Shared Function SolidModelIsGrouped() As Boolean
        Dim graphicObjects As Esprit.Solids = EspritManager.Document.Solids
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espSolid)
	End Function

	Public Shared Function STL_ModelIsGrouped() As Boolean
		Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSTL_Model)
	End Function

	Public Shared Function SurfaceIsGrouped() As Boolean
		Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSurface)
	End Function

	Public Shared Function WorkCoordinateIsGrouped() As Boolean
        Dim graphicObjects As  Esprit.WorkCoordinates = EspritManager.Document.WorkCoordinates
		Return GraphicObjectIsGrouped(graphicObjects.Count, _
		  graphicObjects, EspritConstants.espGraphicObjectType.espWorkCoordinate)
	End Function

	Public Shared Function SolidEntityIsGrouped(ByVal matchingSolidEntityType _
	  As EspritSolids.SolidEntityType) As Boolean

		Dim solidEntity As EspritSolids.SolidEntity = Nothing
		Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				If SolidEntityUtilities.IsSolidEntity(.Item(i), solidEntity) AndAlso _
				  solidEntity.Type = matchingSolidEntityType Then Return True
			Next
		End With
		Return False
	End Function

	''' <summary>
	''' The Class constraint lets TryCast convert each group item to T. Returns True with the first
	''' match in returnFirstGroupedSolidEntity. With no match it falls through to False, leaving the
	''' argument Nothing after a non-empty scan, or unchanged when the group is empty.
	''' </summary>
	Public Shared Function SolidEntityIsGrouped(Of T As {Class, _
                                                    EspritSolids.ISolidEntity _
                                                    })(ByRef returnFirstGroupedSolidEntity As T) _
	As Boolean

		Dim obj As Esprit.Group = EspritManager.Group
		With obj
			For i As Integer = 1 To .Count
				returnFirstGroupedSolidEntity = TryCast(.Item(i), T)
				If (returnFirstGroupedSolidEntity IsNot Nothing) Then Return True
			Next
		End With
	End Function


	''' <summary>
	''' The Optional ByRef parameter lets callers omit the output. Its type fixes T as SolidEdge for
	''' SolidEntityIsGrouped, and the wrappers below do the same for faces, loops and vertices.
	''' </summary>
	Public Shared Function SolidEdgeIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidEdge = Nothing) _
	As Boolean
		Return SolidEntityIsGrouped(returnFirstGroupedEntity)
	End Function

	Public Shared Function SolidFaceIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidFace = Nothing) _
	As Boolean
		Return SolidEntityIsGrouped(returnFirstGroupedEntity)
	End Function

	Public Shared Function SolidLoopIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidLoop = Nothing) _
	As Boolean
		Return SolidEntityIsGrouped(returnFirstGroupedEntity)
	End Function

	Public Shared Function SolidVertexIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidVertex = Nothing) _
	As Boolean
		Return SolidEntityIsGrouped(returnFirstGroupedEntity)
	End Function

#End Region

#Region "Reset Group"

	Public Shared Sub ResetGroup()
		' The items at positions 1 to Count are captured as Object before Clear empties the group;
		' those items are what is passed back to Add.
		Dim groupIndices As New List(Of Object)
		With EspritManager.Group
			For index As Integer = 1 To .Count
				groupIndices.Add(.Item(index))
			Next
			' Clear has to come after the copy; the items are then re-added in their original
			' order.
			.Clear()
			groupIndices.ForEach(Sub(item) .Add(item))
		End With
	End Sub

#End Region

#Region "Swap Group"

	''' <summary>
	''' Inverts Grouped for each object that passes the same filter as GroupAll, without clearing
	''' the group first. espNull objects and objects on hidden layers keep their state.
	''' </summary>
	Public Shared Sub SwapGroup()
		For Each graphicObject As Esprit.GraphicObject In EspritManager.GraphicsCollection
			With graphicObject
				If .GraphicObjectType <> EspritConstants.espGraphicObjectType.espNull AndAlso _
				  .Layer.Visible AndAlso CInt(.Key) > 0 Then .Grouped = Not .Grouped
			End With
		Next
	End Sub

#End Region

#Region "Try Get Items Of Type"

	''' <summary>
	''' When the caller passes no SelectionSet, a temporary one is made and removed afterward. A
	''' passed set is kept and the group is appended to it, so returnItems can include items that
	''' were already there. OfType silently skips items that are not T.
	''' </summary>
	Public Shared Function TryGetGroupedItemsOfType(Of T As Class)(ByRef returnItems As IEnumerable(Of T), _
	  Optional ByRef returnSelectionSet As SelectionSet = Nothing) As Boolean

		Dim newSelectionSet As Boolean = returnSelectionSet Is Nothing

		If newSelectionSet Then returnSelectionSet = SelectionSetUtilities.GetSelectionSet()

		returnSelectionSet.AddGroup()
		' ToList fills the list now, before any temporary set is removed, rather than leaving a
		' query over that set.
		returnItems = returnSelectionSet.OfType(Of T).ToList()

		If newSelectionSet Then SelectionSetUtilities.RemoveSelectionSet(returnSelectionSet)

		Return returnItems.Any()

	End Function

	''' <summary>
	''' On an empty group, it shows the first message (when non-blank) and returns False without
	''' setting returnItems. Otherwise it works like the overload above. When no item is a T, it
	''' shows the second message and falls through to False, with returnItems set to an empty list.
	''' </summary>
	Public Shared Function TryGetGroupedItemsOfType(Of T As Class)(ByVal groupIsEmptyErrorMessage As String, _
	  ByVal groupHasNoItemsOfTypeErrorMessage As String, ByVal messageBoxCaption As String, _
	  ByRef returnItems As IEnumerable(Of T), _
	  Optional ByRef returnSelectionSet As SelectionSet = Nothing) As Boolean

		If GroupIsEmpty(groupIsEmptyErrorMessage, messageBoxCaption) Then

			Return False

		Else

			Dim newSelectionSet As Boolean = returnSelectionSet Is Nothing

			If newSelectionSet Then returnSelectionSet = SelectionSetUtilities.GetSelectionSet()

			returnSelectionSet.AddGroup()
			returnItems = returnSelectionSet.OfType(Of T).ToList()

			If newSelectionSet Then SelectionSetUtilities.RemoveSelectionSet(returnSelectionSet)

			If returnItems.Any Then

				Return True

			Else

				MessageBox.Show(EspritManager.ApplicationWindow, groupHasNoItemsOfTypeErrorMessage, _
				  messageBoxCaption)

			End If

		End If

	End Function

#End Region

#End Region

End Class
