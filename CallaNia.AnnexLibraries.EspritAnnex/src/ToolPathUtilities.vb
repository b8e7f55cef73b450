Option Strict On
Option Explicit On
Option Infer On

Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritTechnology
Imports EspritConstants
Imports CallaNia.AnnexLibraries.EspritAnnex.ToolUtilities

''' <summary>
''' Utilities for working with the Esprit.ToolPath and the Esprit.ToolPathItem.Data object, as well
''' as Esprit operation tools, gouges, and points in machine coordinates/machine space.
''' </summary>
Public Class ToolPathUtilities

   ''' <summary>
   ''' Upper bound 14 gives 15 elements, all 0.0. This array is only a template and is never handed
   ''' out directly.
   ''' </summary>
   Private Shared ReadOnly InitializedElementData(14) As Double

   ''' <summary>
   ''' Gets a copy of the InitializedElementData array with 15 0.0 doubles.
   ''' </summary>
   ''' <returns>A copy of the InitializedElementData array with 15 0.0 doubles.</returns>
   Public Shared Function GetInitializedElementDataArray() As Double()
      ' Clone gives each caller its own 15-element array, so writing into one item's ElementData
      ' cannot change the shared template or any other item.
      Return DirectCast(InitializedElementData.Clone(), Double())
   End Function

   'GetItemCopyArray and GetToolPathCount provided to avoid side effects
   Private Shared Function GetItemCopyArrayPrivate(
                                      toolPath As Esprit.IToolPath, startIndex As Integer, endIndex As Integer) _
                           As Esprit.ToolPathItem()

      ' The range is inclusive, so items 3 to 7 give a count of 5.
      Dim count As Integer = endIndex - startIndex + 1
      ' ToArray yields a zero-based .NET array, where element 0 holds toolpath item startIndex.
      Dim returnItems As Esprit.ToolPathItem() =
                           toolPath.ItemCopyArray(startIndex, count).Cast(Of Esprit.ToolPathItem).ToArray()
      ' Close is called after reading so a copy does not leave the toolpath open. The public
      ' wrappers rely on this to stay free of side effects.
      toolPath.Close()
      Return returnItems

   End Function

   ''' <summary>
   ''' Gets a one-based copy-array of all elements of a toolpath without side-effects.
   ''' </summary>
   ''' <param name="toolPath">The one-based toolpath to copy.</param>
   ''' <returns>A one-based copy-array of all elements of a toolpath.</returns>
   Public Shared Function GetItemCopyArray(
                                   toolPath As Esprit.IToolPath) As Esprit.ToolPathItem()

      ' Count is read through GetToolPathCount, which also closes the toolpath before the copy
      ' starts.
      Dim count As Integer = GetToolPathCount(toolPath)
      'Made work with empty toolPaths, on the condition that
      'they will need to return empty arrays, not exceptions
      If count <= 0 Then
         Return New Esprit.ToolPathItem() {}
      End If
      Return GetItemCopyArrayPrivate(toolPath, 1, count)

   End Function

   ''' <summary>
   ''' Gets a one-based copy-array of all elements of a toolpath in the supplied range without side-effects.
   ''' </summary>
   ''' <param name="toolPath">The one-based toolpath to copy.</param>
   ''' <param name="startIndex">The index of the first element to copy.</param>
   ''' <param name="endIndex">(Optional) The index of the last element to copy.</param>
   ''' <returns>A one-based copy-array of all elements of a toolpath in the supplied range.</returns>
   Public Shared Function GetItemCopyArray(
                                   toolPath As Esprit.IToolPath,
                                   startIndex As Integer,
                                   Optional endIndex As System.Nullable(Of Integer) = Nothing) As Esprit.ToolPathItem()
      Dim count As Integer = GetToolPathCount(toolPath)
      ' An empty toolpath has count 0, so any startIndex fails this check.
      If startIndex < 1 OrElse startIndex > count Then
         Throw New System.ArgumentOutOfRangeException("startIndex", "Value must be between 1 and the total Count.")
      End If

      ' A missing endIndex means copy through the last item.
      If Not endIndex.HasValue Then
         endIndex = count
      ElseIf endIndex < startIndex OrElse endIndex > count Then
         Throw New System.ArgumentOutOfRangeException("endIndex", "Value must be between startIndex and the total Count.")
      End If

      Return GetItemCopyArrayPrivate(toolPath, startIndex, endIndex.Value)

   End Function

   ''' <summary>
   ''' Gets a one-based copy-array of all elements of a toolpath from index 1 to the supplied index,
   ''' without side-effects.
   ''' </summary>
   ''' <param name="toolPath">The one-based toolpath to copy.</param>
   ''' <param name="endIndex">The index of the last element to copy.</param>
   ''' <returns>A one-based copy-array of all elements of a toolpath in the supplied range.</returns>
   Public Shared Function GetItemCopyArrayTo(toolPath As Esprit.IToolPath, endIndex As Integer) As Esprit.ToolPathItem()

      If endIndex < 1 OrElse endIndex > GetToolPathCount(toolPath) Then
         Throw New System.ArgumentOutOfRangeException("endIndex", "Value must be between 1 and the total Count.")
      End If
      Return GetItemCopyArrayPrivate(toolPath, 1, endIndex)

   End Function

   ''' <summary>
   ''' Gets the arc contained in a toolpath item (usually a curvature change item).
   ''' </summary>
   ''' <param name="toolPathItem">The item containing an arc.</param>
   ''' <returns>The arc contained in a toolpath item.</returns>
   Public Shared Function GetArc(
                             toolPathItem As Esprit.ToolPathItem) As ComArc

      ' Data that already holds an arc is returned as is. Otherwise the arc is rebuilt from
      ' ElementData.
      Dim returnArc As ComArc = TryCast(toolPathItem.data, ComArc)
      If returnArc Is Nothing Then
         ' The ElementData layout used here is 0-2 for the center, 3 for the radius, 4-6 for the
         ' start direction and 7-9 for the end direction, with 10 and 11 passed on to GetComArc.
         ' SmashHelix reads 10 and 11 as the start and end angles.
         Dim elementData() As Double = toolPathItem.ElementData
         Dim centerPoint As ComPoint = ComGeometryUtilities.GetComPoint(elementData(0), elementData(1), elementData(2))
         Dim startDirection As ComVector = ComGeometryUtilities.GetComVector(elementData(4), elementData(5), elementData(6), True)
         Dim endDirection As ComVector = ComGeometryUtilities.GetComVector(elementData(7), elementData(8), elementData(9), True)
         returnArc = ComGeometryUtilities.GetComArc(centerPoint, elementData(3), elementData(10), elementData(11),
                                                  startDirection, endDirection)
      End If

      Return returnArc

   End Function

   ''' <summary>
   ''' Gets a toolpath bounding box.
   ''' </summary>
   ''' <param name="operation">A toolpath operation.</param>
   ''' <param name="includePointElements">(Optional) Indicates whether to include
   ''' the bounding box with point elements included (that is, extending the bounding box
   ''' if elements have such extremes. The default value is False.</param>
   ''' <returns>An Esprit.IUnitBox.</returns>
   Public Shared Function GetBoundingBox(
                               operation As Esprit.PartOperation,
                               Optional includePointElements As Boolean = False) _
                            As IComPoint()
      Dim partOperation As Esprit.IPartOperation = operation

      Return GetBoundingBox(partOperation.ToolPath, includePointElements)

   End Function

   ''' <summary>
   ''' Gets a toolpath bounding box.
   ''' </summary>
   ''' <param name="toolPath">A toolpath operation.</param>
   ''' <param name="includePointElements">(Optional) Indicates whether to include
   ''' the bounding box with point elements included (that is, extending the bounding box
   ''' if elements have such extremes. The default value is False.</param>
   ''' <returns>An Esprit.IUnitBox.</returns>
   Public Shared Function GetBoundingBox(
                                              toolPath As Esprit.ToolPath,
                                              Optional includePointElements As Boolean = False) _
                                           As IComPoint()
      Dim itemCopyArray() As Esprit.ToolPathItem = ToolPathUtilities.GetItemCopyArray(toolPath)
      ' Only data of type ComGeoBounded feeds this box.
      Dim boxPoints() As ComPoint = ComGeometryUtilities.GetBoundingBox(GetComGeoBoundedData(itemCopyArray))
      If Not includePointElements Then
         Return boxPoints
      Else
         ' Point data is folded in by taking the per-axis minimum and maximum of every point item.
         ' The box is combined only when at least one point exists.
         With itemCopyArray.Select(Function(item) item.data).OfType(Of IComPoint)
            If .Any Then
               Dim minX As Double = .Select(Function(p) p.X).Min
               Dim minY As Double = .Select(Function(p) p.Y).Min
               Dim minZ As Double = .Select(Function(p) p.Z).Min
               Dim maxX As Double = .Select(Function(p) p.X).Max
               Dim maxY As Double = .Select(Function(p) p.Y).Max
               Dim maxZ As Double = .Select(Function(p) p.Z).Max
               Dim pointBox() As ComPoint = {ComGeometryUtilities.GetComPoint(minX, minY, minZ),
                                             ComGeometryUtilities.GetComPoint(maxX, maxY, maxZ)}

               ' CombineBoxes merges the geometry box with the two-point box of the point items.
               Return ComGeometryUtilities.CombineBoxes({boxPoints, pointBox})
            Else
               Return boxPoints
            End If
         End With
      End If

   End Function

   ''' <summary>
   ''' Enumerates the comGeoBase objects from the data items in the provided toolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The toolPathItems whose data objects are to be enumerated.</param>
   ''' <returns>An object that enumerates the comGeoBase objects from the data items
   ''' in the provided toolPathItems.</returns>
   Public Shared Function GetComGeoBaseData(
                               ByVal toolPathItems As IEnumerable(Of Esprit.ToolPathItem)) _
                           As IEnumerable(Of ComGeoBase)

      Return toolPathItems.Select(Function(item) item.data).OfType(Of ComGeoBase)

   End Function

   ''' <summary>
   ''' Enumerates the comGeoBounded objects from the data items in the provided toolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The toolPathItems whose data objects are to be enumerated.</param>
   ''' <returns>An object that enumerates the comGeoBounded objects from the data items
   ''' in the provided toolPathItems.</returns>
   Public Shared Function GetComGeoBoundedData(
                               ByVal toolPathItems As IEnumerable(Of Esprit.ToolPathItem)) _
                           As IEnumerable(Of ComGeoBounded)

      Return toolPathItems.Select(Function(item) item.data).OfType(Of ComGeoBounded)

   End Function

   ''' <summary>
   ''' Gets the complex arc contained in a toolpath item (usually a curvature change item).
   ''' </summary>
   ''' <param name="toolPathItem">The item containing an arc.</param>
   ''' <returns>The complex arc contained in a toolpath item.</returns>
   Public Shared Function GetComplexArc(
                             toolPathItem As Esprit.ToolPathItem) As ComComplexArc

      Dim returnComplexArc As ComComplexArc = TryCast(toolPathItem.data, ComComplexArc)
      If returnComplexArc Is Nothing Then
         Dim elementData() As Double = toolPathItem.ElementData
         Dim centerPoint As ComPoint = ComGeometryUtilities.GetComPoint(elementData(0), elementData(1), elementData(2))
         Dim startDirection As ComVector = ComGeometryUtilities.GetComVector(elementData(4), elementData(5), elementData(6), True)
         Dim endDirection As ComVector = ComGeometryUtilities.GetComVector(elementData(7), elementData(8), elementData(9), True)
         ' Uses the same slots as GetArc, adding elementData(12) and a trailing 0.0 argument.
         returnComplexArc = ComGeometryUtilities.GetComComplexArc(centerPoint, elementData(3),
                                                                elementData(10), elementData(11), elementData(12),
                                                                0.0, startDirection, endDirection)
      End If

      Return returnComplexArc

   End Function

   ''' <summary>
   ''' Gets the segment contained in a toolpath item (usually a curvature change item).
   ''' </summary>
   ''' <param name="toolPathItem">The item containing a segment.</param>
   ''' <returns>The segment contained in a toolpath item.</returns>
   Public Shared Function GetSegment(
                             toolPathItem As Esprit.ToolPathItem) As ComSegment

      Dim returnSegment As ComSegment = TryCast(toolPathItem.data, ComSegment)
      If returnSegment Is Nothing Then
         Dim elementData() As Double = toolPathItem.ElementData
         Dim startPoint As ComPoint = ComGeometryUtilities.GetComPoint(elementData(0), elementData(1), elementData(2))
         ' The end point comes from slots 6-8, and slots 3-5 are not read.
         Dim endPoint As ComPoint = ComGeometryUtilities.GetComPoint(elementData(6), elementData(7), elementData(8))
         returnSegment = ComGeometryUtilities.GetComSegment(startPoint, endPoint)
      End If

      Return returnSegment

   End Function

   ''' <summary>
   ''' Searches backward, so the last End Point in the toolpath wins. When none is found, the ByRef
   ''' index ends at 0 and Nothing is returned. An End Point item's data must be a ComPoint for the
   ''' DirectCast.
   ''' </summary>
   Public Shared Function GetOperationEndPoint(ByVal toolPath As Esprit.IToolPath,
                                          Optional ByRef returnEndPointIndex As Integer = Nothing) _
                                       As ComPoint
      With toolPath
         For returnEndPointIndex = .Count To 1 Step -1
            Dim toolPathItem As Esprit.ToolPathItem = .ItemCopy(returnEndPointIndex)
            If toolPathItem.Type = espToolPathItemType.espENDPOINT Then
               .Close()
               Return DirectCast(toolPathItem.data, ComPoint)
            End If
         Next
         .Close()
      End With

      Return Nothing

   End Function

   ''' <summary>
   ''' Gets the index of the operation's End Point, if any.
   ''' </summary>
   ''' <param name="toolPath">The operation toolpath whose end point index is to be found.</param>
   ''' <returns>The index of the operation's End Point, if any.</returns>
   Public Shared Function GetOperationEndPointIndex(ByVal toolPath As Esprit.ToolPath) As Integer
      With toolPath
         ' Returns the last End Point index, or 0 (the default Integer result) when there is none.
         For operationEndpointIndex As Integer = .Count To 1 Step -1
            If .ItemCopy(operationEndpointIndex).Type = espToolPathItemType.espENDPOINT Then
               .Close()
               Return operationEndpointIndex
            End If
         Next
         .Close()
      End With

   End Function

   ''' <summary>
   ''' Searches forward, so the first Start Point wins. When none is found, the ByRef index is left
   ''' at Count + 1 and Nothing is returned.
   ''' </summary>
   Public Shared Function GetOperationStartPoint(ByVal toolPath As Esprit.IToolPath,
                                                 Optional ByRef returnStartPointIndex As Integer = Nothing) _
                                                 As ComPoint

      With toolPath

         For returnStartPointIndex = 1 To .Count

            Dim toolPathItem As Esprit.ToolPathItem = .ItemCopy(returnStartPointIndex)
            If toolPathItem.Type = espToolPathItemType.espSTARTPOINT Then
               .Close()
               Return DirectCast(toolPathItem.data, ComPoint)
            End If

         Next returnStartPointIndex

         .Close()

      End With

      Return Nothing

   End Function

   ''' <summary>
   ''' Gets the index of the operation's Start Point, if any.
   ''' </summary>
   ''' <param name="toolPath">The operation toolpath whose Start Point index is to be found.</param>
   ''' <returns>The index of the operation's Start Point, if any.</returns>
   Public Shared Function GetOperationStartPointIndex(ByVal toolPath As Esprit.IToolPath) As Integer

      With toolPath
         ' Returns the first Start Point index, or 0 when there is none.
         For operationStartpointIndex As Integer = 1 To .Count
            If .ItemCopy(operationStartpointIndex).Type = espToolPathItemType.espSTARTPOINT Then
               .Close()
               Return operationStartpointIndex
            End If
         Next
         .Close()
      End With

   End Function

   ''' <summary>
   ''' Gets the position of the next useful toolpath item.
   ''' </summary>
   ''' <param name="fromIndex">The index at which to start looking for a useful toolpath item.</param>
   ''' <returns>The position of the next useful toolpath item.</returns>
   Public Shared Function GetNextToolPathPosition(toolPath As Esprit.IToolPath, fromIndex As Integer) _
                           As ComPoint

      With toolPath
         ' The search includes fromIndex itself and returns the start of the first item whose data
         ' is ComGeoBounded. Items without bounded data are passed over.
         For toolPathSearchIndex As Integer = fromIndex To .Count
            Dim boundedData As ComGeoBounded = TryCast(.ItemCopy(toolPathSearchIndex).data, ComGeoBounded)
            If boundedData IsNot Nothing Then
               .Close()
               Return DirectCast(boundedData.ExtremityPoint(geoExtremityType.geoStart), ComPoint)
            End If
         Next
         .Close()
      End With

      Return Nothing

   End Function

   ''' <summary>
   ''' Gets the position of the last useful toolpath item before the given index
   ''' without going back to the most recently completed operation.
   ''' </summary>
   ''' <param name="fromIndex">The index at which to start looking backwards for a useful toolpath item.</param>
   ''' <returns>The position of the last useful toolpath item before the given index
   ''' without going back to the most recently completed operation.</returns>
   Public Shared Function GetPreviousToolPathPosition(toolPath As Esprit.IToolPath, fromIndex As Integer) _
                           As ComPoint

      With toolPath

         ' The search starts one item before fromIndex and returns the end of the nearest earlier
         ' bounded item.
         For toolPathSearchIndex As Integer = fromIndex - 1 To 1 Step -1

            Dim boundedData As ComGeoBounded = TryCast(.ItemCopy(toolPathSearchIndex).data, ComGeoBounded)
            If boundedData IsNot Nothing Then
               .Close()

               Return DirectCast(boundedData.ExtremityPoint(geoExtremityType.geoEnd), ComPoint)
            End If

         Next toolPathSearchIndex

         .Close()

      End With

      Return Nothing

   End Function

   ''' <summary>
   ''' Gets the toolpath count of a toolpath.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to count.</param>
   ''' <returns>The toolpath count.</returns>
   Public Shared Function GetToolPathCount(
                                             toolPath As Esprit.IToolPath) _
                                          As Integer
      'toolpath.Count works fine when desired since IToolPath is a COM interface.
      'Added to give a VB.Net object level alternative

      Dim returnCount As Integer = toolPath.Count
      ' Close is called even though only Count was read, matching the other read helpers.
      toolPath.Close()

      Return returnCount

   End Function

   ''' <summary>
   ''' Determines whether the starting point of the toolpath occurs after any start point
   ''' or tool page, and, if so, gets the index of the first tool page. Otherwise, determines
   ''' whether the toolpath has no start point and, if so, gets the index of the first tool page.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to test and index.</param>
   ''' <param name="firstToolPageIndex">Out. If True, the index of the first tool page.</param>
   ''' <returns>True if the starting point of the toolpath occurs after any start point
   ''' or tool page; otherwise, False.</returns>
   Public Shared Function HasToolPageBeforeStartPoint(
                               toolPath As Esprit.IToolPath,
                               Optional ByRef firstToolPageIndex As Integer = Nothing) _
                            As Boolean

      With toolPath

         ' Whichever of a tool page or a Start Point comes first decides the result. If neither
         ' occurs, False is returned and the ByRef index is left at Count + 1.
         For firstToolPageIndex = 1 To .Count

            Dim toolPathItem As Esprit.ToolPathItem = .ItemCopy(firstToolPageIndex)
            If toolPathItem.Type = espToolPathItemType.espTOOLPAGE Then
               toolPath.Close()
               Return True
            ElseIf toolPathItem.Type = espToolPathItemType.espSTARTPOINT Then
               toolPath.Close()
               Return False
            Else
               toolPathItem = Nothing
            End If

         Next firstToolPageIndex

         .Close()

      End With

   End Function

   ''' <summary>
   ''' Indicates whether the supplied toolPathItem marks the beginning of an inserted set of items.
   ''' </summary>
   ''' <param name="toolPathItem">The toolPathItem to test.</param>
   ''' <returns>True if the supplied toolPathItem marks the beginning of an inserted set of items;
   ''' False otherwise.</returns>
   Public Shared Function IsBeginInsert(
                               toolPathItem As Esprit.ToolPathItem) _
                            As Boolean

      With toolPathItem
         ' Both the plain and production insert markers count, and every other type falls through
         ' to the default False.
         Select Case .Type
            Case espToolPathItemType.espBEGININSERT,
                 espToolPathItemType.espBEGININSERTPROD

               Return True

            Case Else

               'do nothing

         End Select
      End With

   End Function

   ''' <summary>
   ''' Indicates whether the supplied toolPathItem marks the end of an inserted set of items.
   ''' </summary>
   ''' <param name="toolPathItem">The toolPathItem to test.</param>
   ''' <returns>True if the supplied toolPathItem marks the end of an inserted set of items;
   ''' False otherwise.</returns>
   Public Shared Function IsEndInsert(
                               toolPathItem As Esprit.ToolPathItem) _
                            As Boolean

      With toolPathItem
         Select Case .Type
            Case espToolPathItemType.espENDINSERT,
                 espToolPathItemType.espENDINSERTPROD

               Return True

            Case Else

               'do nothing

         End Select
      End With

   End Function

   ''' <summary>
   ''' Indicates whether the toolpath item's type is espRAPID or espRAPID_Alternative.
   ''' </summary>
   ''' <param name="toolpathItem">The toolpath item to test.</param>
   ''' <returns>True if the toolpath item's type is espRAPID or espRAPID_Alternative;
   ''' otherwise False.</returns>
   Public Shared Function IsRapidType(toolpathItem As Esprit.ToolPathItem) As Boolean

      Return IsRapidType(toolpathItem.Type)

   End Function

   ''' <summary>
   ''' Indicates whether the toolpath item type is espRAPID or espRAPID_Alternative.
   ''' </summary>
   ''' <param name="toolpathItemType">The toolpath item type to test.</param>
   ''' <returns>True if the toolpath item's type is espRAPID or espRAPID_Alternative;
   ''' otherwise False.</returns>
   Public Shared Function IsRapidType(toolpathItemType As espToolPathItemType) As Boolean

      ' Three types count as rapid, including espRAPIDPATHINMACHSPACE, which
      ' CreateRapidSegmentItem and TryCreateRapidSegmentItem produce. Every other type returns the
      ' default False.
      Select Case toolpathItemType
         Case espToolPathItemType.espRAPID,
              espToolPathItemType.espRAPID_Alternative,
              espToolPathItemType.espRAPIDPATHINMACHSPACE

            Return True

      End Select

   End Function

   ''' <summary>
   ''' Indicates whether the toolpath item type is one of the wrapped toolpath item types.
   ''' </summary>
   ''' <param name="toolpathItemType">The toolpath item type to test.</param>
   ''' <returns>True if the toolpath item type is a wrapped type; otherwise False.</returns>
   Public Shared Function IsWrappedType(toolpathItemType As espToolPathItemType) As Boolean

      Select Case toolpathItemType
         ' This is the inclusive range of raw type values 73 to 77.
         Case CType(73, espToolPathItemType) To CType(77, espToolPathItemType)

            Return True

      End Select

   End Function

   ''' <summary>
   ''' Splits a toolpath item at a provided distance along the item from the start point.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to be modified.</param>
   ''' <param name="itemIndex">The 1-based index of the toolpath item to split.</param>
   ''' <param name="distance">The distance from the start of the segment.</param>
   ''' <param name="percentDistance">(Optional) Out. Indicates whether the distance
   ''' parameter is to be interpreted as a fraction of the total length of the element.
   ''' The default value is False.</param>
   ''' <param name="returnDistance">(Optional) Out. The absolute distance from the start
   ''' of the segment if percentDistance is True, or the (0.0 - 1.0) percentage of the element
   ''' length of the provided distance otherwise.</param>
   ''' <returns>True if the item index is valid and the toolpath item was actually split;
   ''' False otherwise.</returns>
   Public Shared Function SplitToolPathItem(
                                toolPath As Esprit.IToolPath,
                                itemIndex As Integer,
                                distance As Double,
                                Optional percentDistance As Boolean = False,
                                Optional ByRef returnDistance As Double = Nothing) _
                             As Boolean

      ' A zero distance needs no split, and returnDistance is left untouched on this path.
      If distance = 0.0 Then
         'no physical split needed
         Return False
      End If

      With toolPath

         Dim count As Integer = .Count

         If itemIndex > count OrElse itemIndex < 1 Then
            .Close()
            Return False
         End If

         ' Two copies of the same item become the two halves.
         Dim returnItems(1) As Esprit.ToolPathItem
         returnItems(0) = .ItemCopy(itemIndex)
         returnItems(1) = .ItemCopy(itemIndex)

         Dim returnGeoBoundeds(1) As ComGeoBounded

         returnGeoBoundeds(0) = TryCast(returnItems(0).data, ComGeoBounded)
         If returnGeoBoundeds(0) Is Nothing Then
            'can't split ComGeoBase elements
            'e.g., Esprit.ToolPathItem.Data is Nothing for Esprit.espToolPathItemType.espLEADOUT
            .Close()
            Return False
         End If

         ' Each half is limited at a different end, so the second half needs its own clone of the
         ' geometry.
         returnGeoBoundeds(1) = DirectCast(returnGeoBoundeds(0).Clone, ComGeoBounded)

         Dim splitPoint As ComPoint

         With returnGeoBoundeds(0)
            'set parameters

            If percentDistance Then
               ' A fraction of the length: 0.25 on an element 8 long gives 2.
               returnDistance = distance * .Length
            Else
               returnDistance = distance
            End If

            ' A split at or past either end would leave an empty half. When this returns False,
            ' returnDistance already holds the computed value.
            If Math.Abs(returnDistance) >= .Length Then
               'cannot split beyond either end point
               toolPath.Close()
               Return False
            End If

            ' A negative distance counts back from the end, so -3 on an element 10 long splits at
            ' 7.
            returnDistance = If(returnDistance > 0, returnDistance, .Length + returnDistance)

            splitPoint = DirectCast(.PointAlong(returnDistance), ComPoint)
            ' The first half keeps its start and ends at the split point, and the second half
            ' starts there.
            .Limit(splitPoint, geoExtremityType.geoEnd)
            returnGeoBoundeds(1).Limit(splitPoint, geoExtremityType.geoStart)

         End With

         returnItems(0).data = returnGeoBoundeds(0)
         returnItems(1).data = returnGeoBoundeds(1)
         ' Order matters here. The second half overwrites the original slot first, and then
         ' inserting the first half at the same index pushes the second half to itemIndex + 1.
         ' Inserting first would shift the slot that is about to be replaced.
         .Replace(itemIndex, returnItems(1))
         .Insert(itemIndex, returnItems(0))

         Dim newCount As Integer = .Count()
         .Close()

         ' The result is True only when the Insert actually grew the toolpath.
         Return newCount > count
      End With

   End Function

   ''' <summary>
   ''' Creates an End Point ToolPathItem.
   ''' </summary>
   ''' <param name="endPoint">The ComPoint object containing the endpoint position.</param>
   ''' <param name="auxCode">(Optional) The auxCode value of the toolpath item. The default value is -2.</param>
   ''' <returns>An End Point ToolPathItem.</returns>
   Public Shared Function CreateEndPointItem(ByVal endPoint As IComPoint,
                                      Optional auxCode As Integer = -2) _
                                   As Esprit.ToolPathItem

      ' The point must also be a ComGeoBase for this DirectCast, and CreateToolPathItem stores a
      ' clone of it.
      Return CreateToolPathItem(espToolPathItemType.espENDPOINT, auxCode, DirectCast(endPoint, ComGeoBase))

   End Function

   Private Shared Function CreateSegmentItem(
                               startPoint As IComPoint, endPoint As IComPoint,
                               segmentItemType As espToolPathItemType) _
                            As Esprit.ToolPathItem

      ' AuxCode is not set, so segment items carry the default 0.
      Return New Esprit.ToolPathItem() With {
         .ElementData = GetInitializedElementDataArray(),
         .data = ComGeometryUtilities.GetComSegment(startPoint, endPoint),
         .Type = segmentItemType
      }

   End Function

   Private Shared Function CreateSegmentItem(
                               segment As IComSegment,
                               segmentItemType As espToolPathItemType) _
                            As Esprit.ToolPathItem

      Return New Esprit.ToolPathItem() With {
         .ElementData = GetInitializedElementDataArray(),
         .data = segment,
         .Type = segmentItemType
      }

   End Function

   ''' <summary>
   ''' Creates a feed ToolPathItem containing the provided start point and end point.
   ''' </summary>
   ''' <param name="startPoint">The start point of the segment to be created.</param>
   ''' <param name="endPoint">The end point of the segment to be created.</param>
   ''' <returns>A feed ToolPathItem containing the provided start point and end point.</returns>
   Public Shared Function CreateFeedSegmentItem(
                               startPoint As IComPoint, endPoint As IComPoint) _
                            As Esprit.ToolPathItem

      Return CreateSegmentItem(startPoint, endPoint, espToolPathItemType.espLINEAR)

   End Function

   ''' <summary>
   ''' Creates a feed ToolPathItem containing the provided segment.
   ''' </summary>
   ''' <param name="segment">The segment to be used to create the ToolPathItem.</param>
   ''' <returns>A feed ToolPathItem containing the provided segment.</returns>
   Public Shared Function CreateFeedSegmentItem(
                               segment As IComSegment) _
                            As Esprit.ToolPathItem

      Return CreateSegmentItem(segment, espToolPathItemType.espLINEAR)

   End Function

   ''' <summary>
   ''' Creates a rapid ToolPathItem containing the provided start point and end point.
   ''' </summary>
   ''' <param name="startPoint">The start point of the segment to be created.</param>
   ''' <param name="endPoint">The end point of the segment to be created.</param>
   ''' <returns>A rapid ToolPathItem containing the provided start point and end point.</returns>
   Public Shared Function CreateRapidSegmentItem(
                               startPoint As IComPoint, endPoint As IComPoint) _
                            As Esprit.ToolPathItem

      Return CreateSegmentItem(startPoint, endPoint, espToolPathItemType.espRAPIDPATHINMACHSPACE)

   End Function

   ''' <summary>
   ''' Creates a rapid ToolPathItem containing the provided segment.
   ''' </summary>
   ''' <param name="segment">The segment to be used to create the ToolPathItem.</param>
   ''' <returns>A rapid ToolPathItem containing the provided segment.</returns>
   Public Shared Function CreateRapidSegmentItem(
                               segment As IComSegment) _
                            As Esprit.ToolPathItem

      Return CreateSegmentItem(segment, espToolPathItemType.espRAPIDPATHINMACHSPACE)

   End Function

   ''' <summary>
   ''' Creates a Start Point ToolPathItem.
   ''' </summary>
   ''' <param name="startPoint">The ComPoint object containing the Start Point position.</param>
   ''' <param name="auxCode">(Optional) The auxCode value of the toolpath item. The default value is -1.</param>
   ''' <returns>A Start Point ToolPathItem.</returns>
   Public Shared Function CreateStartPointItem(ByVal startPoint As IComPoint,
                                        Optional auxCode As Integer = -1) _
                                     As Esprit.ToolPathItem

      Return CreateToolPathItem(espToolPathItemType.espSTARTPOINT, auxCode, DirectCast(startPoint, ComGeoBase))

   End Function

   ''' <summary>
   ''' Creates a threading ToolPathItem containing the provided start point and end point.
   ''' </summary>
   ''' <param name="startPoint">The start point of the segment to be created.</param>
   ''' <param name="endPoint">The end point of the segment to be created.</param>
   ''' <returns>A threading ToolPathItem containing the provided start point and end point.</returns>
   Public Shared Function CreateThreadSegmentItem(
                               startPoint As IComPoint, endPoint As IComPoint) _
                            As Esprit.ToolPathItem

      Return CreateSegmentItem(startPoint, endPoint, espToolPathItemType.espTHREADKRE)

   End Function

   ''' <summary>
   ''' Adds a toolpath item with zero parameters and auxCode, and the provided type
   ''' to the provided list of toolpath items.
   ''' </summary>
   ''' <param name="toolPathItems">The collection to which a toolPath item
   ''' with the provided type is to be added.</param>
   ''' <param name="itemType">The toolPathItem type to be used in the new item.</param>
   ''' <param name="auxCode">(Optional) An integer assigned to the new item. The default value is 0.</param>
   Public Shared Sub AddToolPathItem(
                       toolPathItems As IList(Of Esprit.ToolPathItem),
                       itemType As espToolPathItemType,
                       Optional auxCode As Integer = 0)

      toolPathItems.Add(CreateToolPathItem(itemType, auxCode))

   End Sub

   ''' <summary>
   ''' Adds a toolpath item with the provided type, auxCode, and item element data
   ''' to the provided list of toolpath items.
   ''' </summary>
   ''' <param name="toolPathItems">The collection to which a toolPath item
   ''' with the provided values is to be added.</param>
   ''' <param name="itemType">The toolPathItem type to be used in the new item.</param>
   ''' <param name="auxCode">An integer assigned to the new item.</param>
   ''' <param name="itemElementData">The Double parameters to be assigned to the new
   ''' toolpath item.</param>
   Public Shared Sub AddToolPathItem(
                       toolPathItems As IList(Of Esprit.ToolPathItem),
                       itemType As espToolPathItemType,
                       auxCode As Integer,
                       ParamArray itemElementData() As Double)

      toolPathItems.Add(CreateToolPathItem(itemType, auxCode, itemElementData))

   End Sub

   ''' <summary>
   ''' Adds a toolpath item with the provided type, auxCode, and geometry data object
   ''' to the provided list of toolpath items.
   ''' </summary>
   ''' <param name="toolPathItems">The collection to which a toolPath item
   ''' with the provided values is to be added.</param>
   ''' <param name="itemType">The toolPathItem type to be used in the new item.</param>
   ''' <param name="auxCode">An integer assigned to the new item.</param>
   ''' <param name="dataObject">A comGeo object to be assigned to the Data field of the new
   ''' toolpath item.</param>
   Public Shared Sub AddToolPathItem(
                       toolPathItems As IList(Of Esprit.ToolPathItem),
                       itemType As espToolPathItemType,
                       auxCode As Integer,
                       dataObject As ComGeoBase)

      toolPathItems.Add(CreateToolPathItem(itemType, auxCode, dataObject))

   End Sub

   ''' <summary>
   ''' Creates a toolpath item with zero parameters and auxCode, and the provided type.
   ''' </summary>
   ''' <param name="itemType">The toolPathItem type to be used in the new item.</param>
   ''' <param name="auxCode">(Optional) An integer assigned to the new item. The default value is 0.</param>
   ''' <returns>A toolpath item with the provided type, auxCode, and item element data.</returns>
   Public Shared Function CreateToolPathItem(
                               itemType As espToolPathItemType,
                               Optional auxCode As Integer = 0) _
                            As Esprit.ToolPathItem

      ' Every new item gets its own zeroed ElementData array and no geometry.
      Return New Esprit.ToolPathItem() With {
         .AuxCode = auxCode,
         .data = Nothing,
         .ElementData = GetInitializedElementDataArray(),
         .Type = itemType
      }

   End Function

   ''' <summary>
   ''' Creates a toolpath item with the provided type, auxCode, and item element data.
   ''' </summary>
   ''' <param name="itemType">The toolPathItem type to be used in the new item.</param>
   ''' <param name="auxCode">An integer assigned to the new item.</param>
   ''' <param name="itemElementData">The Double parameters to be assigned to the new
   ''' toolpath item.</param>
   ''' <returns>A toolpath item with the provided type, auxCode, and item element data.</returns>
   Public Shared Function CreateToolPathItem(
                                  itemType As espToolPathItemType,
                                  auxCode As Integer,
                                  ParamArray itemElementData() As Double) _
                               As Esprit.ToolPathItem

      ' ToolPathItem is a value type here, so Nothing is a default instance whose fields can be
      ' set directly.
      Dim returnItem As Esprit.ToolPathItem = Nothing
      returnItem.AuxCode = auxCode
      returnItem.data = Nothing
      returnItem.ElementData = GetInitializedElementDataArray()

      ' An empty ParamArray has upper bound -1, which gives a copy length of 0 and an all-zero
      ' array.
      Dim elementUBound As Integer = itemElementData.GetUpperBound(0)

      ' At most 15 values are copied. Three values fill slots 0-2 and leave the rest at 0.0, while
      ' 20 values keep only the first 15.
      Array.Copy(sourceArray:=itemElementData, destinationArray:=returnItem.ElementData,
                 length:=If(elementUBound >= 14, 15, elementUBound + 1))

      returnItem.Type = itemType

      Return returnItem

   End Function

   ''' <summary>
   ''' Creates a toolpath item with the provided type, auxCode, and geometry data object.
   ''' </summary>
   ''' <param name="itemType">The toolPathItem type to be used in the new item.</param>
   ''' <param name="auxCode">An integer assigned to the new item.</param>
   ''' <param name="dataObject">A comGeo object to be assigned to the Data field of the new
   ''' toolpath item.</param>
   ''' <returns>A toolpath item with the provided type, auxCode, and geometry data object.</returns>
   Public Shared Function CreateToolPathItem(
                               itemType As espToolPathItemType,
                               auxCode As Integer,
                               dataObject As ComGeoBase) _
                            As Esprit.ToolPathItem

      ' The geometry is cloned, so later changes to the caller's object do not reach the item.
      Return New Esprit.ToolPathItem() With {
         .AuxCode = auxCode,
         .ElementData = GetInitializedElementDataArray(),
         .data = dataObject.Clone(),
         .Type = itemType
      }

   End Function

   ''' <summary>
   ''' Creates a toolpath item with the provided type, auxCode, and geometry data object.
   ''' </summary>
   ''' <param name="itemType">The toolPathItem type to be used in the new item.</param>
   ''' <param name="auxCode">An integer assigned to the new item.</param>
   ''' <param name="dataObject">An object containing the data element to be used in
   ''' the new toolpath item.</param>
   ''' <returns>A toolpath item with the provided type, auxCode, and dataObject.</returns>
   ''' <remarks>Provided for compatibility only; recommend use of CreateToolPathItem 
   ''' with strongly-typed dataObject argument instead.</remarks>
   <Obsolete(
      "Provided for compatibility only; recommend use of CreateToolPathItem(Int32, Int32, EspritGeometryBase.ComGeoBase) with strongly-typed dataObject argument instead.")>
   Public Shared Function CreateToolPathItem(
                               itemType As espToolPathItemType,
                               auxCode As Integer,
                               dataObject As Object) _
                            As Esprit.ToolPathItem

      ' Unlike the ComGeoBase overload, this stores the object without cloning.
      Return New Esprit.ToolPathItem() With {
         .AuxCode = auxCode,
         .ElementData = GetInitializedElementDataArray(),
         .data = dataObject,
         .Type = itemType
      }

   End Function

   ''' <summary>
   ''' Inserts a feed segment into the toolpath at the given index and closes the toolpath.
   ''' </summary>
   ''' <param name="toolPath">The toolpath into which the feed segment is to be inserted.</param>
   ''' <param name="itemIndex">The index at which to add the feed segment.</param>
   ''' <param name="startPoint">The start point for the segment to be added.</param>
   ''' <param name="endPoint">The end point for the segment to be added.</param>
   Public Shared Sub InsertFeedSegment(
                               toolPath As Esprit.IToolPath,
                               itemIndex As Integer, startPoint As IComPoint, endPoint As IComPoint)

      ' A zero-length segment is not inserted. The toolpath is then left untouched, so no Close is
      ' needed.
      If startPoint.IsSame(endPoint) Then
         Return
      End If

      With toolPath
         .Insert(itemIndex, CreateFeedSegmentItem(startPoint, endPoint))
         .Close()
      End With

   End Sub

   ''' <summary>
   ''' Inserts a rapid segment into the toolpath at the given index and closes the toolpath.
   ''' </summary>
   ''' <param name="toolPath">The toolpath into which the rapid segment is to be inserted.</param>
   ''' <param name="itemIndex">The index at which to add the rapid segment.</param>
   ''' <param name="startPoint">The start point for the segment to be added.</param>
   ''' <param name="endPoint">The end point for the segment to be added.</param>
   Public Shared Sub InsertRapidSegment(
                               toolPath As Esprit.IToolPath,
                               itemIndex As Integer, startPoint As IComPoint, endPoint As IComPoint)

      If startPoint.IsSame(endPoint) Then
         Return
      End If

      With toolPath
         .Insert(itemIndex, CreateRapidSegmentItem(startPoint, endPoint))
         .Close()
      End With

   End Sub

   ''' <summary>
   ''' Adds a curvature change preceded by a Begin Insert and followed by an End Insert
   ''' to the provided toolPathItems list.
   ''' </summary>
   ''' <param name="toolPathItems">The list of toolpath items to which a curvature change item
   ''' is to be added.</param>
   ''' <param name="CLCode">An integer identifying a curvature change item type.</param>
   ''' <param name="value">The new value of the curvature attribute.</param>
   Public Shared Sub AddCLCodeChange(
                               toolPathItems As List(Of Esprit.ToolPathItem),
                               CLCode As Integer, value As Double)

      toolPathItems.AddRange(CreateCLCodeChangeItems(CLCode, value))

   End Sub

   ''' <summary>
   ''' Adds curvature changes preceded by a Begin Insert item and followed by an End Insert item
   ''' to the provided toolPathItems list.
   ''' </summary>
   ''' <param name="toolPathItems">The list of toolpath items to which curvature change items
   ''' are to be added.</param>
   ''' <param name="CLCodesAndValues">A set of integers identifying a curvature change item type
   ''' paired with the double value of that attribute.</param>
   Public Shared Sub AddCLCodeChanges(
                               toolPathItems As List(Of Esprit.ToolPathItem),
                               ParamArray CLCodesAndValues() As Object)

      toolPathItems.AddRange(CreateCLCodeChangeItems(CLCodesAndValues))

   End Sub

   ''' <summary>
   ''' Adds a feed ToolPathItem containing the provided start point and end point
   ''' to the provided collection of ToolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The collection of ToolPathItems to which a feed ToolPathItem
   ''' containing the provided start point and end point is to be added.</param>
   ''' <param name="startPoint">The start point of the segment to be added.</param>
   ''' <param name="endPoint">The end point of the segment to be added.</param>
   Public Shared Sub AddFeedSegmentItem(
                         toolPathItems As IList(Of Esprit.ToolPathItem),
                         startPoint As IComPoint, endPoint As IComPoint)

      toolPathItems.Add(CreateFeedSegmentItem(startPoint, endPoint))

   End Sub

   ''' <summary>
   ''' Adds a feed ToolPathItem containing the provided segment to the provided
   ''' collection of ToolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The collection of ToolPathItems to which a feed ToolPathItem
   ''' containing the provided segment is to be added.</param>
   ''' <param name="segment">The segment to be added.</param>
   Public Shared Sub AddFeedSegmentItem(
                         toolPathItems As IList(Of Esprit.ToolPathItem),
                         segment As IComSegment)

      toolPathItems.Add(CreateFeedSegmentItem(segment))

   End Sub

   ''' <summary>
   ''' Adds a rapid ToolPathItem containing the provided start point and end point
   ''' to the provided collection of ToolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The collection of ToolPathItems to which a rapid ToolPathItem
   ''' containing the provided start point and end point is to be added.</param>
   ''' <param name="startPoint">The start point of the segment to be added.</param>
   ''' <param name="endPoint">The end point of the segment to be added.</param>
   Public Shared Sub AddRapidSegmentItem(
                         toolPathItems As IList(Of Esprit.ToolPathItem),
                         startPoint As IComPoint, endPoint As IComPoint)

      toolPathItems.Add(CreateRapidSegmentItem(startPoint, endPoint))

   End Sub

   ''' <summary>
   ''' Adds a rapid ToolPathItem containing the provided segment to the provided
   ''' collection of ToolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The collection of ToolPathItems to which a rapid ToolPathItem
   ''' containing the provided segment is to be added.</param>
   ''' <param name="segment">The segment to be added.</param>
   Public Shared Sub AddRapidSegmentItem(
                         toolPathItems As IList(Of Esprit.ToolPathItem),
                         segment As IComSegment)

      toolPathItems.Add(CreateRapidSegmentItem(segment))

   End Sub

   ''' <summary>
   ''' Creates an array containing a curvature change preceded by a Begin Insert and followed by
   ''' an End Insert.
   ''' </summary>
   ''' <param name="CLCode">An integer identifying a curvature change item type.</param>
   ''' <param name="value">The new value of the curvature attribute.</param>
   ''' <returns>An array containing a curvature change preceded by a Begin Insert and
   ''' followed by an End Insert.</returns>
   Public Shared Function CreateCLCodeChangeItems(
                               CLCode As Integer,
                               value As Double) _
                            As Esprit.ToolPathItem()

      ' The value goes into ElementData(0) of the middle item, with AuxCode 0.
      Return {
         CreateToolPathItem(espToolPathItemType.espBEGININSERT),
         CreateToolPathItem(CType(CLCode, espToolPathItemType), 0, value),
         CreateToolPathItem(espToolPathItemType.espENDINSERT)
      }

   End Function

   ''' <summary>
   ''' Creates a list containing curvature changes preceded by a Begin Insert item and
   ''' followed by an End Insert item.
   ''' </summary>
   ''' <param name="CLCodesAndValues">A set of integers identifying curvature change item types
   ''' paired with the double values of those attributes.</param>
   ''' <returns>A list containing curvature changes preceded by a Begin Insert item and
   ''' followed by an End Insert item.</returns>
   Public Shared Function CreateCLCodeChangeItems(
                               ParamArray CLCodesAndValues() As Object) _
                            As List(Of Esprit.ToolPathItem)

      Dim returnItems As New List(Of Esprit.ToolPathItem)
      Dim CLCodesAndValuesUpperBound As Integer = CLCodesAndValues.GetUpperBound(0)
      returnItems.Add(CreateToolPathItem(espToolPathItemType.espBEGININSERT))

      ' Arguments are read as code, value pairs, so (A, 1.5, B, 2.0) gives two items. With an odd
      ' count the last, unpaired code is ignored. With no arguments only the Begin and End Insert
      ' items are produced.
      For i As Integer = 1 To CLCodesAndValuesUpperBound Step 2

         ' DirectCast unboxes without numeric conversion. The value goes through CDbl and so
         ' accepts any convertible type.
         Dim CLCode As espToolPathItemType = DirectCast(CLCodesAndValues(i - 1), espToolPathItemType)
         Dim value As Double = CDbl(CLCodesAndValues(i))
         returnItems.Add(CreateToolPathItem(CLCode, 0, value))

      Next i

      returnItems.Add(CreateToolPathItem(espToolPathItemType.espENDINSERT))

      Return returnItems

   End Function

   ''' <summary>
   ''' Creates a list containing curvature changes preceded by a Begin Insert item and
   ''' followed by an End Insert item.
   ''' </summary>
   ''' <param name="CLCodesAndValues">A set of integers identifying curvature change item types
   ''' paired with the double values of those attributes.</param>
   ''' <returns>A list containing curvature changes preceded by a Begin Insert item and
   ''' followed by an End Insert item.</returns>
   Public Shared Function CreateCLCodeChangeItems(
                               CLCodesAndValues As IEnumerable(Of KeyValuePair(Of Integer, Double))) _
                            As List(Of Esprit.ToolPathItem)

      Dim returnItems As New List(Of Esprit.ToolPathItem) From {
         CreateToolPathItem(espToolPathItemType.espBEGININSERT)}

      For Each CLCodeDoublePair In CLCodesAndValues

         Dim CLCode As espToolPathItemType = CType(CLCodeDoublePair.Key, espToolPathItemType)
         returnItems.Add(CreateToolPathItem(CLCode, 0, CLCodeDoublePair.Value))

      Next CLCodeDoublePair

      returnItems.Add(CreateToolPathItem(espToolPathItemType.espENDINSERT))

      Return returnItems

   End Function

   ''' <summary>
   ''' Inserts a curvature change preceded by a Begin Insert item and followed by an End Insert item
   ''' into the provided toolpath at the provided index.
   ''' </summary>
   ''' <param name="toolPath">The toolpath into which the curvature change item is to be inserted.</param>
   ''' <param name="itemIndex">The index at which to add the curvature change item.</param>
   ''' <param name="CLCode">An integer identifying a curvature change item type.</param>
   ''' <param name="value">The new value of the curvature attribute.</param>
   Public Shared Sub InsertCLCodeChange(
                               toolPath As Esprit.IToolPath,
                               itemIndex As Integer, CLCode As Integer, value As Double)

      ' Each Insert lands at itemIndex and pushes earlier inserts down. Inserting End, then the
      ' code, then Begin yields Begin, code, End starting at itemIndex.
      With toolPath
         .Insert(itemIndex,
                 CreateToolPathItem(espToolPathItemType.espENDINSERT))
         .Insert(itemIndex,
                 CreateToolPathItem(CType(CLCode, espToolPathItemType), 0, value))
         .Insert(itemIndex,
                 CreateToolPathItem(espToolPathItemType.espBEGININSERT))
         .Close()
      End With

   End Sub

   ''' <summary>
   ''' Inserts a set of curvature changes preceded by their own Begin Insert items and followed by
   ''' their own End Insert items into the provided toolpath at the provided index.
   ''' </summary>
   ''' <param name="toolPath">The toolpath into which the curvature change items are to be inserted.</param>
   ''' <param name="itemIndex">The index at which to add the curvature change items.</param>
   ''' <param name="CLCodesAndValues">A set of integers identifying curvature change item types
   ''' paired with the double values of those attributes.</param>
   Public Shared Sub InsertCLCodeChanges(
                               toolPath As Esprit.IToolPath,
                               itemIndex As Integer,
                               ParamArray CLCodesAndValues() As Object)

      ' The same pairing rule as in CreateCLCodeChangeItems applies, so an unpaired trailing code
      ' is ignored.
      Dim CLCodesAndValuesUpperBound As Integer = CLCodesAndValues.GetUpperBound(0)

      With toolPath
         .Insert(itemIndex,
                 CreateToolPathItem(espToolPathItemType.espENDINSERT))

         ' Every code is inserted at the same index, so the pairs are walked from last to first to
         ' keep argument order. Pairs (A, 1), (B, 2) give Begin, A, B, End, and a single Begin and
         ' End Insert wrap the whole set.
         For i As Integer = ((CLCodesAndValuesUpperBound + 1) \ 2) * 2 - 1 To 1 Step -2

            Dim CLCode As espToolPathItemType = DirectCast(CLCodesAndValues(i - 1), espToolPathItemType)
            Dim value As Double = CDbl(CLCodesAndValues(i))
            .Insert(itemIndex,
                    CreateToolPathItem(CLCode, 0, value))

         Next i

         .Insert(itemIndex,
                 CreateToolPathItem(espToolPathItemType.espBEGININSERT))
         .Close()
      End With

   End Sub

   ''' <summary>
   ''' Determines whether toolpath items are found referencing the tool ID CL Code values,
   ''' and gets an array of referenced tool IDs.
   ''' </summary>
   ''' <param name="operation">The operation to be examined.</param>
   ''' <param name="returnToolIDs">Out. The array of tool IDs referenced by a curvature change item.</param>
   ''' <returns>True if referenced tool IDs are found; false otherwise.</returns>
   Public Shared Function OperationToolPathUsesTools(
                               ByVal operation As Esprit.PartOperation, ByRef returnToolIDs() As String) _
                            As Boolean

      ' There is one flag per entry of ToolIDCLCodeValues. The tool page AuxCode is used directly
      ' as the index, so it must lie in 0 to Length - 1.
      Dim toolIDsMaxIndex As Integer = ToolIDCLCodeValues.Length - 1
      Dim toolIDsInUse(toolIDsMaxIndex) As Boolean
      Dim toolIDList As New List(Of String)
      With operation

         For Each tpItem As Esprit.ToolPathItem In
            GetItemCopyArray(.ToolPath).Where(Function(item) item.Type = espToolPathItemType.espTOOLPAGE)

            ' Several tool pages with the same AuxCode set one flag, so each tool ID is reported
            ' once.
            toolIDsInUse(tpItem.AuxCode) = True

         Next tpItem

         Dim operationTechnology As Technology = DirectCast(.Technology, Technology)

         ' IDs are listed in AuxCode order, not in the order the tool pages appear.
         For counter As Integer = 0 To toolIDsMaxIndex

            If toolIDsInUse(counter) Then
               ' ToolIDCLCodesStr(counter) names the technology parameter whose value is reported
               ' as the ID.
               toolIDList.Add(DirectCast(operationTechnology(ToolIDCLCodesStr(counter)), IParameter).Value.ToString())
            End If

         Next counter

      End With

      Dim returnIDList As List(Of String) = toolIDList
      returnToolIDs = returnIDList.ToArray
      ' Returns False with an empty array when the toolpath has no tool pages.
      Return returnIDList.Any

   End Function

   ''' <summary>
   ''' Gets a List of Esprit.IGraphicObjects containing the projection
   ''' of operation toolpath elements onto Esprit.Plane toPlane at a default of
   ''' the current plane.
   ''' </summary>
   ''' <param name="operation">The operation whose toolpath is to be projected.</param>
   ''' <param name="topZLimit">The local z-depth of the projection plane.</param>
   ''' <param name="toPlane">(Optional) The plane onto which elements of the operation toolpath are
   ''' projected. The default value is the current Esprit plane.</param>
   ''' <param name="projectRapidMoves">(Optional) Indicates whether to project rapid moves onto
   ''' the projection plane. The default value is False.</param>
   ''' <returns>A List(Of Esprit.IGraphicObject) containing the projection of operation toolpath elements
   ''' onto Esprit.Plane toPlane at a default of the current plane.</returns>
   ''' <remarks>By default, only non-rapid toolpath items are projected onto the projection plane.</remarks>
   Public Shared Function ProjectToolpath(
                      ByVal operation As Esprit.PartOperation, ByVal topZLimit As Double,
                      Optional toPlane As Esprit.Plane = Nothing,
                      Optional projectRapidMoves As Boolean = False) _
                  As List(Of Esprit.IGraphicObject)

      Dim returnList As New List(Of Esprit.IGraphicObject)

      ' Nothing means the active plane of the current document.
      If toPlane Is Nothing Then
         toPlane = EspritManager.Document.ActivePlane
      End If

      Dim toMatrix As ComMatrix = PlaneUtilities.GetPlaneMatrix(toPlane)
      With toPlane
         ' The projection origin is shifted topZLimit along the plane's W axis. Origin (0, 0, 0),
         ' W (0, 0, 1) and topZLimit 5 give (0, 0, 5).
         toMatrix.P.SetXyz(.X + topZLimit * .Wx, .Y + topZLimit * .Wy, .Z + topZLimit * .Wz)
      End With

      Dim itemCopyArray() As Esprit.ToolPathItem = GetItemCopyArray(operation.ToolPath)

      If projectRapidMoves Then

         For index As Integer = itemCopyArray.GetLowerBound(0) To itemCopyArray.GetUpperBound(0)
            TryAddProjectedElement(itemCopyArray(index).data, toMatrix, returnList)
         Next index

      Else

         For index As Integer = itemCopyArray.GetLowerBound(0) To itemCopyArray.GetUpperBound(0)
            ' All three rapid types are left out, including machine-space rapids.
            If Not IsRapidType(itemCopyArray(index).Type) Then
               TryAddProjectedElement(itemCopyArray(index).data, toMatrix, returnList)
            End If
         Next index
      End If
      Return returnList

   End Function

   Private Shared Sub TryAddProjectedElement(
                         dataElement As Object, projectionMatrix As ComMatrix,
                         ByRef returnList As List(Of Esprit.IGraphicObject))

      Dim projectedElement As ComGeoBounded = Nothing
      ' Elements that cannot be projected, or whose graphic object cannot be added, are dropped
      ' without error.
      If GeometryManipulation.TryProjectW(dataElement, projectionMatrix, projectedElement) Then
         Dim newGraphicObject As Esprit.IGraphicObject = Nothing
         If GraphicsCollectionUtilities.TryAdd(projectedElement, newGraphicObject) Then
            returnList.Add(newGraphicObject)
         End If
      End If

   End Sub

   ''' <summary>
   ''' Replacing technology in the operation's toolpath is risky
   ''' but will be done carefully with this method.
   ''' Iterates through the toolpath of an operation,
   ''' replacing operation-level technology data and tool IDs
   ''' with those from the technology passed.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to be updated.</param>
   ''' <param name="replacementTechnology">The technology to be used to replace
   ''' the data on the toolPageItems of the toolpath.</param>
   Public Shared Sub ReplaceTechnology(
                         toolPath As Esprit.IToolPath,
                         replacementTechnology As Technology)

      With toolPath

         ' The upper bound is read once. Replace keeps the count unchanged, so the indices stay
         ' valid.
         For toolPathSearchIndex As Integer = 1 To .Count
            ' ItemCopy returns a copy, so every change below must be written back with Replace.
            Dim toolPathItem As Esprit.ToolPathItem = .ItemCopy(toolPathSearchIndex)

            With toolPathItem

               Select Case .Type

                  ' These divided insert markers are left unchanged.
                  Case espToolPathItemType.espDIVIDEDLYINSERTED, espToolPathItemType.espDIVIDEDWRAPENDINSERTED

                  'do nothing

                  Case CType(910, espToolPathItemType),
                     espToolPathItemType.espTOOLPAGENC

                     ' Tool page items take the replacement PostCode as their AuxCode.
                     .AuxCode = replacementTechnology.PostCode
                     toolPath.Replace(toolPathSearchIndex, toolPathItem)

                  Case espToolPathItemType.espTECHNOLOGY

                     ' The Technology item's data is replaced by the passed object itself.
                     .data = replacementTechnology
                     toolPath.Replace(toolPathSearchIndex, toolPathItem)

                  Case espToolPathItemType.espSTARTDIVIDEDINSERT

                     .AuxCode = replacementTechnology.PostCode
                     toolPath.Replace(toolPathSearchIndex, toolPathItem)
                     ' Items after the first divided insert start are not visited.
                     Exit For

               End Select

            End With

         Next toolPathSearchIndex

         .Close()

      End With

   End Sub

   ''' <summary>
   ''' Converts all elements of the supplied toolpath into Esprit.IGraphicObjects.
   ''' </summary>
   ''' <param name="operation">The operation containing the toolpath to be converted.</param>
   ''' <returns>An IEnumerable(Of Esprit.IGraphicObject) containing
   ''' all elements of the supplied toolpath.</returns>
   Public Shared Function SmashToolPath(
                               operation As Esprit.PartOperation) _
                           As IEnumerable(Of Esprit.IGraphicObject)

      ' The geometry from the ToolPath overload is added as graphic objects.
      Return ComGeometryUtilities.AddGeometry(SmashToolPath(operation.ToolPath))

   End Function

   ''' <summary>
   ''' Rebuilds a helix from ElementData, where 0-2 is the center, 3 the radius, 4-6 the X
   ''' direction, 7-9 the up direction, 10 and 11 the start and end angles in radians, and 12 the
   ''' total depth.
   ''' </summary>
   Private Shared Function SmashHelix(
                               helicalItem As Esprit.ToolPathItem) _
                            As ComGeoBounded

      Dim elementData() As Double = helicalItem.ElementData
      Dim centerPoint As ComPoint = ComGeometryUtilities.GetComPoint(elementData(0), elementData(1), elementData(2))
      Dim unitXVector As ComVector = ComGeometryUtilities.GetComVector(elementData(4), elementData(5), elementData(6), True)
      Dim unitUpVector As ComVector = ComGeometryUtilities.GetComVector(elementData(7), elementData(8), elementData(9), True)
      ' The helix axis is the unit cross product of the X and up directions.
      Dim unitAxisVector As IComVector = ComGeometryUtilities.CrossProduct(unitXVector, unitUpVector, True)
      Dim radius As Double = elementData(3)
      Dim startAngle As Double = elementData(10)
      Dim endAngle As Double = elementData(11)
      Dim totalDepth As Double = elementData(12)
      ' For example, start 0 and end 4π give 2 turns, and with a total depth of 10 the pitch is 5.
      Dim turns As Double = (endAngle - startAngle) / (2 * Math.PI)
      Dim pitch As Double = totalDepth / turns

      Dim helixStartPoint As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoint(centerPoint)
      ' The helix ends totalDepth along the axis from the center.
      Dim helixEndPoint As Esprit.Point =
         ComConversionUtilities.ConvertToVirtualPoint(ComGeometryUtilities.GetComPoint(centerPoint, unitAxisVector, totalDepth))
      ' The radial point lies radius along X from the center and is then rotated about the axis by
      ' the start angle, so the helix begins at the start angle.
      Dim radialPoint As IManipulation =
         DirectCast(ComGeometryUtilities.GetComPoint(centerPoint, unitXVector, radius), IManipulation)
      Dim axisLine As ComLine = ComGeometryUtilities.GetComLine(centerPoint, unitAxisVector)
      Dim helixRadialPoint As Esprit.Point =
         ComConversionUtilities.ConvertToVirtualPoint(DirectCast(radialPoint.Rotate(axisLine, startAngle, False), ComPoint))

      Return EspritManager.Document.Curves.Helix(helixStartPoint, helixEndPoint, helixRadialPoint, pitch, 0.0)

   End Function

   ''' <summary>
   ''' Converts all elements of the supplied toolpath into geometry elements.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to be converted.</param>
   ''' <returns>An IEnumerable(Of ComGeoBase) containing all elements of the supplied toolpath.</returns>
   Public Shared Function SmashToolPath(
                               toolPath As Esprit.ToolPath) _
                           As IEnumerable(Of ComGeoBase)

      Dim itemCopyArray() As Esprit.ToolPathItem = GetItemCopyArray(toolPath)
      ' The slower loop runs only when items of type 3017 or 64 are present. These items are read
      ' from ElementData rather than from data.
      Dim hasFiveAxisPoints As Boolean =
         itemCopyArray.Any(Function(item) item.Type = CType(3017, espToolPathItemType))
      Dim hasHelicalItems As Boolean =
         itemCopyArray.Any(Function(item) item.Type = CType(64, espToolPathItemType))

      If hasFiveAxisPoints OrElse hasHelicalItems Then

         Dim segmentPoints(1) As ComPoint
         Dim returnElements As New List(Of ComGeoBase)

         For Each toolPathItem As Esprit.ToolPathItem In itemCopyArray

            Select Case toolPathItem.Type

               Case CType(3017, espToolPathItemType)
                  segmentPoints(1) = ComGeometryUtilities.GetComPoint(toolPathItem.ElementData(0),
                                                                      toolPathItem.ElementData(1),
                                                                      toolPathItem.ElementData(2))
                  ' Consecutive type 3017 positions are joined by segments. A coincident next
                  ' position produces no segment but still becomes the new start.
                  If segmentPoints(0) IsNot Nothing AndAlso Not segmentPoints(0).IsSame(segmentPoints(1)) Then
                     Dim segment As ComSegment = ComGeometryUtilities.GetComSegment(segmentPoints(0), segmentPoints(1))
                     returnElements.Add(segment)
                  End If
                  segmentPoints(0) = segmentPoints(1)

               Case espToolPathItemType.espRAPID_Alternative
                  ' A RAPID_Alternative item breaks the chain, so the next type 3017 position
                  ' starts a new run instead of joining across it.
                  segmentPoints(0) = Nothing

               Case CType(64, espToolPathItemType)
                  Dim helix As ComGeoBounded = SmashHelix(toolPathItem)
                  If helix IsNot Nothing Then
                     returnElements.Add(helix)
                  End If

               ' Other items contribute their data only when it is ComGeoBase, so items without
               ' geometry are skipped.
               Case Else
                  Dim geoBase As ComGeoBase = TryCast(toolPathItem.data, ComGeoBase)
                  If geoBase IsNot Nothing Then
                     returnElements.Add(geoBase)
                  End If

            End Select

         Next toolPathItem

         Return returnElements

      Else

         ' This is a deferred query over the copied array, and items whose data is not ComGeoBase
         ' are dropped.
         Return itemCopyArray.Select(Function(item) item.data).OfType(Of ComGeoBase)

      End If

   End Function

   ''' <summary>
   ''' Ramps operation toolpath elements between fromItem and toItem.
   ''' </summary>
   ''' <param name="operation">The operation containing the toolpath elements
   ''' to be ramped.</param>
   ''' <param name="fromItem">The toolpath index of the first item to be ramped.</param>
   ''' <param name="toItem">The toolpath index of the last item to be ramped.</param>
   ''' <param name="totalIncrementalRampedDepth">The total incremental change in the
   ''' machine space z-location from fromItem to toItem.</param>
   Public Shared Sub RampToolPathFromTo(
                         operation As Esprit.PartOperation,
                         fromItem As Integer, toItem As Integer, totalIncrementalRampedDepth As Double)

      RampToolPathFromTo(operation.ToolPath, fromItem, toItem, totalIncrementalRampedDepth,
                         operation.WorkPlaneMatrix.W)

   End Sub

   ''' <summary>
   ''' Ramps elements of the supplied toolpath between fromItem and toItem.
   ''' </summary>
   ''' <param name="toolPath">The toolpath containing the elements to be ramped.</param>
   ''' <param name="fromItem">The toolpath index of the first item to be ramped.</param>
   ''' <param name="toItem">The toolpath index of the last item to be ramped.</param>
   ''' <param name="totalIncrementalRampedDepth">The total incremental change in the
   ''' z-location from fromItem to toItem.</param>
   ''' <param name="vector">A Vector normal to the plane of motion.</param>
   Public Shared Sub RampToolPathFromTo(
            toolPath As Esprit.IToolPath, fromItem As Integer, toItem As Integer,
            totalIncrementalRampedDepth As Double, vector As IComVector)

      ' A reversed range is swapped and the depth negated, so the ramp always runs from the lower
      ' index.
      If fromItem > toItem Then
         'Accommodate for backward lines
         'which could apply when a cutter comp vector is applied
         RampToolPathFromTo(toolPath, toItem, fromItem, -1.0 * totalIncrementalRampedDepth, vector)
         Return
      End If

      ' The length includes every bounded item in the range except rapids, which are not ramped.
      Dim computedTotalRampedLength As Double =
         GetComGeoBoundedData(GetItemCopyArray(toolPath, fromItem, toItem).Where(Function(item) Not IsRapidType(item))).Sum(Function(element) element.Length)

      ' A zero length would divide by zero below, so the toolpath is then left unchanged.
      If computedTotalRampedLength <> 0.0 Then

         Dim currentRampPosition As Double = 0.0
         Dim boundedElement As ComGeoBounded = Nothing
         ' This holds items fromItem to the end, and element 0 is toolpath item fromItem.
         Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath, fromItem)

         ' toolpathIndex is the zero-based toolpath position, so toolpathIndex - fromItem + 1 runs
         ' from 0 at item fromItem up to toItem - fromItem at item toItem.
         For toolpathIndex As Integer = fromItem - 1 To toItem - 1
            Dim toolPathItem As Esprit.ToolPathItem = toolPathItems(toolpathIndex - fromItem + 1)
            ' Rapids and items without bounded data are neither ramped nor counted toward the
            ' depth, and they keep their geometry.
            If ComGeometryUtilities.IsComGeoBounded(toolPathItem.data, boundedElement) AndAlso
               Not IsRapidType(toolPathItem) Then
               ' Each item's share of the depth follows its length. For a depth of -2 over items 3
               ' and 1 long, the increments are -1.5 and -0.5, and the second item starts at -1.5.
               Dim computedCurrentRampIncrement As Double =
                  totalIncrementalRampedDepth * boundedElement.Length / computedTotalRampedLength
               toolPathItem.data = RampElement(boundedElement, currentRampPosition,
                                               computedCurrentRampIncrement, vector)
               toolPathItems(toolpathIndex - fromItem + 1) = toolPathItem
               currentRampPosition += computedCurrentRampIncrement
            End If
         Next toolpathIndex

         ' Items after toItem are shifted by the accumulated ramp so the path continues from where
         ' the ramp ends. In the example above, they move by -2.
         For toolpathIndex As Integer = toItem To toolPath.Count - 1
            Dim toolPathItem As Esprit.ToolPathItem = toolPathItems(toolpathIndex - fromItem + 1)
            If ComGeometryUtilities.IsComGeoBounded(toolPathItem.data, boundedElement) AndAlso
               Not IsRapidType(toolPathItem) Then
               Dim translationVector As ComVector = ComGeometryUtilities.GetComVector(vector, currentRampPosition)
               toolPathItem.data = ManipulationUtilities.Translate(boundedElement, translationVector, False)
               toolPathItems(toolpathIndex - fromItem + 1) = toolPathItem
            End If
         Next toolpathIndex

         ' The array starts at fromItem, so it is written back from that index. ReplaceArray also
         ' closes the toolpath.
         ReplaceArray(toolPath, toolPathItems, fromItem)

      End If

   End Sub

   ''' <summary>
   ''' Gets the total length of all elements in a toolpath from fromItem to toItem.
   ''' </summary>
   ''' <param name="toolPath">The toolpath containing the elements
   ''' to be evaluated for length.</param>
   ''' <param name="fromItem">The toolPath index of the first item from which
   ''' length is to be computed.</param>
   ''' <param name="toItem">The toolPath index of the item to which length is to be computed.</param>
   ''' <returns>The total length of all elements in a toolpath from fromItem to toItem.</returns>
   Public Shared Function ToolPathLengthFromTo(
                              toolPath As Esprit.IToolPath,
                              fromItem As Integer, toItem As Integer) _
                           As Double

      ' Reversed ranges are swapped, so the length is the same in either direction.
      If fromItem > toItem Then
         'Accommodate for backward lines
         'which could apply when a cutter comp vector is applied
         Return ToolPathLengthFromTo(toolPath, toItem, fromItem)
      Else
         ' The range is inclusive, and items without bounded data add nothing.
         Return (
            From comGeoElement As ComGeoBounded In
                           GetComGeoBoundedData(GetItemCopyArray(toolPath, fromItem, toItem))
            Select comGeoElement.Length).Sum

      End If

   End Function

   ''' <summary>
   ''' Ramps an element by a provided distance along the provided vector from a provided
   ''' machine space z-location.
   ''' </summary>
   ''' <param name="element">The element to be ramped down.</param>
   ''' <param name="currentIncrementalZ">The z-location where the element would be ramped.</param>
   ''' <param name="elementIncrementalZ">The total incremental change in the machine space
   ''' z-location after ramping the element.</param>
   ''' <param name="vector">A Vector normal to the plane of motion.</param>
   ''' <returns>The ramped element.</returns>
   Private Shared Function RampElement(
                               element As ComGeoBounded,
                               currentIncrementalZ As Double, elementIncrementalZ As Double,
                               vector As IComVector) _
                            As ComGeoBounded

      With element

         ' Only segments and element types 6, 12 and 11 are changed, and any other type comes back
         ' unchanged.
         Select Case CType(.Type, geoElementType)

            Case geoElementType.geoSegment
               Dim returnSegment As ComSegment = ComGeometryUtilities.CComSegment(element)

               With returnSegment
                  ' The start moves to the current ramp position, and the end moves to that
                  ' position plus this element's increment.
                  .StartPoint =
                     ComGeometryUtilities.GetComPoint(.StartPoint, vector, currentIncrementalZ)
                  .EndPoint =
                     ComGeometryUtilities.GetComPoint(.EndPoint,
                                                      vector, currentIncrementalZ + elementIncrementalZ)
               End With

            Case CType(6, geoElementType)
               ' This element type is turned into a ComComplexArc, which is returned instead of
               ' the original.
               Dim returnArc As ComComplexArc = ComConversionUtilities.ConvertToComComplexArc(ComGeometryUtilities.CComArc(element))

               With returnArc
                  .CenterPoint =
                     ComGeometryUtilities.GetComPoint(.CenterPoint, vector, currentIncrementalZ)
                  ' The increment is assigned here, while the next two cases add it to the
                  ' existing DeltaZ.
                  .DeltaZ = elementIncrementalZ
               End With

               Return returnArc

            Case CType(12, geoElementType)
               Dim returnArc As ComComplexArc = ComGeometryUtilities.CComComplexArc(element)

               With returnArc
                  .CenterPoint =
                     ComGeometryUtilities.GetComPoint(.CenterPoint, vector, currentIncrementalZ)
                  .DeltaZ += elementIncrementalZ
               End With

            Case CType(11, geoElementType)
               Dim returnEllipseArc As ComEllipseArc = ComGeometryUtilities.CComEllipseArc(element)

               With returnEllipseArc
                  .CenterPoint =
                     ComGeometryUtilities.GetComPoint(.CenterPoint, vector, currentIncrementalZ)
                  .DeltaZ += elementIncrementalZ
               End With

         End Select

      End With

      Return element

   End Function

   ''' <summary>
   ''' Replaces the items of the toolpath from the provided index with the provided items
   ''' and closes the toolpath.
   ''' </summary>
   ''' <param name="toolpath">The toolpath to be updated.</param>
   ''' <param name="replacementToolPath">The replacement toolpath items.</param>
   ''' <param name="startingIndex">(Optional) The index of the first item to be replaced.
   ''' The default value is 1.</param>
   Public Shared Sub ReplaceArray(
                         toolpath As Esprit.IToolPath,
                         replacementToolPath As IEnumerable(Of Esprit.ToolPathItem),
                         Optional startingIndex As Integer = 1)

      With toolpath
         ' ToArray is needed because the COM ReplaceArray takes an array.
         .ReplaceArray(startingIndex, replacementToolPath.ToArray())
         .Close()
      End With

   End Sub

   ''' <summary>
   ''' Replaces the items of the toolpath from its Start Point with the provided items
   ''' and closes the toolpath.
   ''' </summary>
   ''' <param name="toolpath">The toolpath to be updated.</param>
   ''' <param name="replacementToolPath">The replacement toolpath items.</param>
   Public Shared Sub ReplaceFromStartPoint(
                         toolpath As Esprit.IToolPath,
                         replacementToolPath As IEnumerable(Of Esprit.ToolPathItem))

      With toolpath
         ' GetOperationStartPointIndex returns 0 when no Start Point exists, and that 0 is passed
         ' on unchanged. It also closes the toolpath before the replacement.
         Dim startPointIndex As Integer = GetOperationStartPointIndex(toolpath)
         .ReplaceArray(startPointIndex, replacementToolPath.ToArray())
         .Close()
      End With

   End Sub

   ''' <summary>
   ''' Applies Esprit.IToolPath.Insert to add a ToolPathItem containing
   ''' the provided start point and end point to the provided collection
   ''' of ToolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The collection of ToolPathItems to which a feed ToolPathItem
   ''' containing the provided start point and end point is to be added.</param>
   ''' <param name="startPoint">The start point of the segment to be added.</param>
   ''' <param name="endPoint">The end point of the segment to be added.</param>
   ''' <returns>True if the ToolPathItem was added to the provided list; False otherwise.</returns>
   Public Shared Function TryAddFeedSegmentItem(
                               toolPathItems As IList(Of Esprit.ToolPathItem),
                               startPoint As IComPoint, endPoint As IComPoint) _
                            As Boolean

      Dim feedSegmentItemNullable As Esprit.ToolPathItem? = Nothing

      If TryCreateFeedSegmentItem(startPoint, endPoint, feedSegmentItemNullable) Then
         toolPathItems.Add(feedSegmentItemNullable.Value)
         Return True
      End If

      Return False

   End Function

   ''' <summary>
   ''' Applies Esprit.IToolPath.Insert to add a ToolPathItem containing
   ''' the provided start point and end point to the provided collection
   ''' of ToolPathItems.
   ''' </summary>
   ''' <param name="toolPathItems">The collection of ToolPathItems to which a rapid ToolPathItem
   ''' containing the provided start point and end point is to be added.</param>
   ''' <param name="startPoint">The start point of the segment to be added.</param>
   ''' <param name="endPoint">The end point of the segment to be added.</param>
   ''' <returns>True if the ToolPathItem was added to the provided list; False otherwise.</returns>
   Public Shared Function TryAddRapidSegmentItem(
                               toolPathItems As IList(Of Esprit.ToolPathItem),
                               startPoint As IComPoint, endPoint As IComPoint) _
                            As Boolean

      Dim rapidSegmentItemNullable As Esprit.ToolPathItem? = Nothing

      If TryCreateRapidSegmentItem(startPoint, endPoint, rapidSegmentItemNullable) Then
         toolPathItems.Add(rapidSegmentItemNullable.Value)
         Return True
      End If

      Return False

   End Function

   Private Shared Function TryCreateSegmentItem(
                               startPoint As IComPoint, endPoint As IComPoint,
                               segmentItemType As espToolPathItemType,
                               ByRef returnSegmentItem As Esprit.ToolPathItem?) _
                            As Boolean

      'avoid the degenerate segment problem
      Dim segment As ComSegment = ComGeometryUtilities.GetComSegment(startPoint, endPoint)
      ' The segment is built first so its length can be tested against the system tolerance.
      Dim withinTolerance As Boolean = SystemToleranceProvider.WithinTolerance(segment.Length)

      If withinTolerance Then

         ' returnSegmentItem is left as the caller passed it.
         Return False

      Else

         ' AuxCode is not set, so it stays 0.
         returnSegmentItem =
            New Esprit.ToolPathItem() With {
               .ElementData = GetInitializedElementDataArray(),
               .data = segment,
               .Type = segmentItemType
            }

         Return True

      End If

   End Function

   ''' <summary>
   ''' Tries to create a feed ToolPathItem containing the provided start point and end point.
   ''' </summary>
   ''' <param name="startPoint">The start point of the segment to be created.</param>
   ''' <param name="endPoint">The end point of the segment to be created.</param>
   ''' <param name="returnFeedSegmentItem">Out. A feed ToolPathItem
   ''' containing the provided start point and end point if the
   ''' start point and end point are not within tolerance of each other; Nothing otherwise.</param>
   ''' <returns>True if the segment was created; False otherwise.</returns>
   Public Shared Function TryCreateFeedSegmentItem(
                               startPoint As IComPoint, endPoint As IComPoint,
                               ByRef returnFeedSegmentItem As Esprit.ToolPathItem?) _
                            As Boolean

      Return TryCreateSegmentItem(startPoint, endPoint, espToolPathItemType.espLINEAR,
                                  returnFeedSegmentItem)

   End Function

   ''' <summary>
   ''' Tries to create a rapid ToolPathItem containing the provided start point and end point.
   ''' </summary>
   ''' <param name="startPoint">The start point of the segment to be created.</param>
   ''' <param name="endPoint">The end point of the segment to be created.</param>
   ''' <param name="returnRapidSegmentItem">Out. A rapid ToolPathItem
   ''' containing the provided start point and end point if the
   ''' start point and end point are not within tolerance of each other; Nothing otherwise.</param>
   ''' <returns>True if the segment was created; False otherwise.</returns>
   Public Shared Function TryCreateRapidSegmentItem(
                               startPoint As IComPoint, endPoint As IComPoint,
                               ByRef returnRapidSegmentItem As Esprit.ToolPathItem?) _
                            As Boolean

      Return TryCreateSegmentItem(startPoint, endPoint, espToolPathItemType.espRAPIDPATHINMACHSPACE,
                                  returnRapidSegmentItem)

   End Function

   ''' <summary>
   ''' Determines whether a toolpath contains a component that contains a specified point.
   ''' </summary>
   ''' <param name="toolpath">The toolpath to be searched.</param>
   ''' <param name="pointOn">The point against which containment is tested.</param>
   ''' <param name="returnElement">Out. The found element if True; Nothing otherwise.</param>
   ''' <param name="returnToolPathItemIndex">(Optional) Out. The index of the
   ''' toolPathItem containing the element found by this function. The default value is 0.</param>
   ''' <param name="returnLengthAlongElement">(Optional) Out. The distance along the element at
   ''' pointOn if True; zero otherwise. The default value is 0.</param>
   ''' <param name="returnToolPathItem">(Optional) Out. The toolpath item containing
   ''' the element identified by this function. The default value is Nothing.</param>
   ''' <returns>True if a component of toolPath contains pointOn; false otherwise.</returns>
   Public Shared Function TryGetElementAlong(
                               toolpath As Esprit.IToolPath,
                               pointOn As IComPoint,
                               ByRef returnElement As ComGeoBase,
                               Optional ByRef returnToolPathItemIndex As Integer = Nothing,
                               Optional ByRef returnLengthAlongElement As Double = Nothing,
                               Optional ByRef returnToolPathItem As Esprit.ToolPathItem = Nothing) _
                            As Boolean

      Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolpath)

      ' The loop runs zero-based over the copy, and the index is raised by 1 before returning to
      ' give the one-based toolpath index.
      For returnToolPathItemIndex = 0 To toolPathItems.Count - 1

         returnToolPathItem = toolPathItems(returnToolPathItemIndex)

         If returnToolPathItem.data IsNot Nothing Then

            returnElement = TryCast(returnToolPathItem.data, ComGeoBase)
            ' Data that is not geometry is skipped.
            If returnElement Is Nothing Then
               Continue For
            End If

            Dim boundedElement As ComGeoBounded = TryCast(returnElement, ComGeoBounded)
            If boundedElement IsNot Nothing Then
               If ComGeometryUtilities.TryGetLengthAlong(boundedElement, pointOn, returnLengthAlongElement) Then
                  returnToolPathItemIndex += 1
                  Return True
               End If
            ElseIf returnElement.Type = geoElementType.geoPoint AndAlso
                   pointOn.IsSame(DirectCast(returnElement, IComPoint)) Then
               ' A point item matches only when pointOn is the same point.
               returnToolPathItemIndex += 1
               Return True
            End If

         ElseIf returnToolPathItem.Type = CType(3017, espToolPathItemType) OrElse
                returnToolPathItem.Type = espToolPathItemType.espRAPID_Alternative Then

            ' An item with no data, of type 3017 or RAPID_Alternative, carries a position in
            ' ElementData(0-2). Segments are built between it and the following items of those
            ' types.
            Dim segment As ComGeoBounded
            Dim segmentPoints(1) As IComPoint
            segmentPoints(0) = ComGeometryUtilities.GetComPoint(returnToolPathItem.ElementData(0),
                                                                returnToolPathItem.ElementData(1),
                                                                returnToolPathItem.ElementData(2))

            For nextItemIndex As Integer = returnToolPathItemIndex + 1 To toolPathItems.Count - 1

               returnToolPathItem = toolPathItems(nextItemIndex)

               ' Items of other types between positions are skipped without breaking the chain.
               Select Case returnToolPathItem.Type
                  Case CType(3017, espToolPathItemType), espToolPathItemType.espRAPID_Alternative
                     segmentPoints(1) = ComGeometryUtilities.GetComPoint(returnToolPathItem.ElementData(0),
                                                                         returnToolPathItem.ElementData(1),
                                                                         returnToolPathItem.ElementData(2))
                     segment = ComGeometryUtilities.GetComSegment(segmentPoints(0), segmentPoints(1))
                     If ComGeometryUtilities.TryGetLengthAlong(segment, pointOn, returnLengthAlongElement) Then
                        returnElement = segment
                        ' This is the one-based index of the item that ends the matching segment.
                        returnToolPathItemIndex = nextItemIndex + 1
                        Return True
                     End If
                     segmentPoints(0) = segmentPoints(1)
               End Select

            Next nextItemIndex

            ' The search ends here. Once a chain of items without data is entered, later items are
            ' not tested by the outer loop.
            Return False

         End If

      Next

      Return False

   End Function

   ''' <summary>
   ''' Determines whether a five-axis toolpath contains a segment between consecutive points
   ''' that contains a specified point, searching from the provided index.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to be searched.</param>
   ''' <param name="pointOn">The point against which containment is tested.</param>
   ''' <param name="startIndex">The index at which to start searching.</param>
   ''' <param name="returnElement">Out. The found element if True.</param>
   ''' <param name="returnToolPathItemIndex">(Optional) Out. The indices of the two
   ''' toolPathItems bounding the element found by this function.</param>
   ''' <param name="returnLengthAlongElement">(Optional) Out. The distance along the element at
   ''' pointOn if True.</param>
   ''' <param name="returnToolPathItem">(Optional) Out. The two toolpath items bounding
   ''' the element identified by this function.</param>
   ''' <returns>True if a component of toolPath contains pointOn; false otherwise.</returns>
   Public Shared Function TryGetElementAlong5x(
                               toolPath As Esprit.IToolPath,
                               pointOn As IComPoint,
                               startIndex As Integer,
                               ByRef returnElement As ComGeoBase,
                               Optional ByRef returnToolPathItemIndex() As Integer = Nothing,
                               Optional ByRef returnLengthAlongElement As Double = Nothing,
                               Optional ByRef returnToolPathItem() As Esprit.ToolPathItem = Nothing) _
                            As Boolean

      Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath)

      ' Searches forward from startIndex to the last item.
      Return TryGetElementAlong5x(toolPathItems, pointOn, startIndex, toolPathItems.Count, 1,
                                  returnElement, returnToolPathItemIndex,
                                  returnLengthAlongElement, returnToolPathItem)

   End Function

   ''' <summary>
   ''' Determines whether a five-axis toolpath contains a segment between consecutive points
   ''' that contains a specified point, searching from the provided index in the provided order.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to be searched.</param>
   ''' <param name="pointOn">The point against which containment is tested.</param>
   ''' <param name="startIndex">The index at which to start searching.</param>
   ''' <param name="returnElement">Out. The found element if True.</param>
   ''' <param name="descendingOrder">Indicates whether to search toward the start of the toolpath.</param>
   ''' <param name="returnToolPathItemIndex">(Optional) Out. The indices of the two
   ''' toolPathItems bounding the element found by this function.</param>
   ''' <param name="returnLengthAlongElement">(Optional) Out. The distance along the element at
   ''' pointOn if True.</param>
   ''' <param name="returnToolPathItem">(Optional) Out. The two toolpath items bounding
   ''' the element identified by this function.</param>
   ''' <returns>True if a component of toolPath contains pointOn; false otherwise.</returns>
   Public Shared Function TryGetElementAlong5x(
                               toolPath As Esprit.IToolPath,
                               pointOn As IComPoint,
                               startIndex As Integer,
                               ByRef returnElement As ComGeoBase,
                               descendingOrder As Boolean,
                               Optional ByRef returnToolPathItemIndex() As Integer = Nothing,
                               Optional ByRef returnLengthAlongElement As Double = Nothing,
                               Optional ByRef returnToolPathItem() As Esprit.ToolPathItem = Nothing) _
                            As Boolean

      Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath)

      If Not descendingOrder Then

         Return TryGetElementAlong5x(toolPathItems, pointOn, startIndex, toolPathItems.Count, 1,
                                     returnElement, returnToolPathItemIndex,
                                     returnLengthAlongElement, returnToolPathItem)

      Else

         ' Searches from startIndex back to item 1.
         Dim elementFound As Boolean =
            TryGetElementAlong5x(toolPathItems, pointOn, startIndex, 1, -1,
                                 returnElement, returnToolPathItemIndex,
                                 returnLengthAlongElement, returnToolPathItem)
         ' Indices are set only on success. They are reversed so the lower index comes first,
         ' matching the forward search.
         If returnToolPathItemIndex IsNot Nothing Then
            returnToolPathItemIndex = Enumerable.Reverse(returnToolPathItemIndex).ToArray()
         End If
         ' The private overload always creates this two-element array, so reversing it is valid
         ' even when nothing was found.
         returnToolPathItem = Enumerable.Reverse(returnToolPathItem).ToArray()

         Return elementFound

      End If

   End Function

   ''' <summary>
   ''' startIndex and endIndex are one-based and inclusive, and stepValue 1 or -1 sets the
   ''' direction. On success, returnToolPathItemIndex holds the one-based indices of the two items
   ''' bounding the segment, in search order.
   ''' </summary>
   Private Shared Function TryGetElementAlong5x(
                               toolPathItems As IEnumerable(Of Esprit.ToolPathItem),
                               pointOn As IComPoint,
                               startIndex As Integer,
                               endIndex As Integer,
                               stepValue As Integer,
                               ByRef returnElement As ComGeoBase,
                               Optional ByRef returnToolPathItemIndex() As Integer = Nothing,
                               Optional ByRef returnLengthAlongElement As Double = Nothing,
                               Optional ByRef returnToolPathItem() As Esprit.ToolPathItem = Nothing) _
                            As Boolean

      Dim segment As ComGeoBounded
      Dim segmentPoints(1) As IComPoint
      Dim itemIndices(1) As Integer

      returnToolPathItem = New Esprit.ToolPathItem() {Nothing, Nothing}

      ' Finds the first item of type 3017 or RAPID_Alternative. Exit For leaves itemIndices(0) at
      ' that item.
      For itemIndices(0) = startIndex - 1 To endIndex - 1 Step stepValue

         ' ElementAtOrDefault returns a default item instead of throwing for an index past either
         ' end.
         returnToolPathItem(0) = toolPathItems.ElementAtOrDefault(itemIndices(0))

         With returnToolPathItem(0)
            Select Case .Type
               Case CType(3017, espToolPathItemType), espToolPathItemType.espRAPID_Alternative
                  segmentPoints(0) = ComGeometryUtilities.GetComPoint(.ElementData(0), .ElementData(1), .ElementData(2))
                  Exit For
            End Select
         End With

      Next

      ' No point-carrying item exists in the range.
      If segmentPoints(0) Is Nothing Then
         Return False
      End If

      ' Each further point forms a segment with the previous one, and items of other types are
      ' passed over.
      For itemIndices(1) = itemIndices(0) + stepValue To endIndex - 1 Step stepValue

         returnToolPathItem(1) = toolPathItems.ElementAtOrDefault(itemIndices(1))

         With returnToolPathItem(1)
            Select Case .Type
               Case CType(3017, espToolPathItemType), espToolPathItemType.espRAPID_Alternative
                  segmentPoints(1) = ComGeometryUtilities.GetComPoint(.ElementData(0), .ElementData(1), .ElementData(2))
                  segment = ComGeometryUtilities.GetComSegment(segmentPoints(0), segmentPoints(1))

                  If ComGeometryUtilities.TryGetLengthAlong(segment, pointOn, returnLengthAlongElement) Then
                     returnElement = segment
                     returnToolPathItemIndex = {itemIndices(0) + 1, itemIndices(1) + 1}
                     Return True
                  End If

                  ' On a miss, the end point and its item become the start of the next segment.
                  segmentPoints(0) = segmentPoints(1)
                  itemIndices(0) = itemIndices(1)
                  returnToolPathItem(0) = returnToolPathItem(1)
            End Select
         End With

      Next

      Return False

   End Function

   ''' <summary>
   ''' Gets the next five-axis point of the toolpath from the provided index.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to be searched.</param>
   ''' <param name="startIndex">The index at which to start searching.</param>
   ''' <param name="returnPoint">Out. The point found if True.</param>
   ''' <param name="returnToolPathItemIndex">(Optional) Out. The index of the toolpath item
   ''' containing the point found.</param>
   ''' <param name="returnToolPathItem">(Optional) Out. The toolpath item containing the point found.</param>
   ''' <returns>True if a point was found; False otherwise.</returns>
   Public Shared Function TryGetNextPoint5x(
                               toolPath As Esprit.IToolPath,
                               startIndex As Integer,
                               ByRef returnPoint As IComPoint,
                               Optional ByRef returnToolPathItemIndex As Integer = Nothing,
                               Optional ByRef returnToolPathItem As Esprit.ToolPathItem = Nothing) _
                            As Boolean

      ' Copies from startIndex to the end, so startIndex itself is tested.
      Dim toolPathItems() As Esprit.ToolPathItem =
         GetItemCopyArrayPrivate(toolPath, startIndex, GetToolPathCount(toolPath))

      For itemIndex As Integer = 0 To toolPathItems.Count - 1

         returnToolPathItem = toolPathItems(itemIndex)

         Select Case returnToolPathItem.Type
            Case CType(3017, espToolPathItemType), espToolPathItemType.espRAPID_Alternative
               returnPoint = ComGeometryUtilities.GetComPoint(returnToolPathItem.ElementData(0),
                                                              returnToolPathItem.ElementData(1),
                                                              returnToolPathItem.ElementData(2))
               ' Element 0 is item startIndex, so startIndex 4 with a match at offset 2 gives
               ' index 6.
               returnToolPathItemIndex = itemIndex + startIndex
               Return True
         End Select

      Next itemIndex

      Return False

   End Function

   ''' <summary>
   ''' Gets the next five-axis point of the toolpath from the provided index in the provided order.
   ''' </summary>
   ''' <param name="toolPath">The toolpath to be searched.</param>
   ''' <param name="startIndex">The index at which to start searching.</param>
   ''' <param name="returnPoint">Out. The point found if True.</param>
   ''' <param name="descendingOrder">Indicates whether to search toward the start of the toolpath.</param>
   ''' <param name="returnToolPathItemIndex">(Optional) Out. The index of the toolpath item
   ''' containing the point found.</param>
   ''' <param name="returnToolPathItem">(Optional) Out. The toolpath item containing the point found.</param>
   ''' <returns>True if a point was found; False otherwise.</returns>
   Public Shared Function TryGetNextPoint5x(
                               toolPath As Esprit.IToolPath,
                               startIndex As Integer,
                               ByRef returnPoint As IComPoint,
                               descendingOrder As Boolean,
                               Optional ByRef returnToolPathItemIndex As Integer = Nothing,
                               Optional ByRef returnToolPathItem As Esprit.ToolPathItem = Nothing) _
                            As Boolean

      If Not descendingOrder Then

         Return TryGetNextPoint5x(toolPath, startIndex, returnPoint, returnToolPathItemIndex, returnToolPathItem)

      Else

         ' Copies items 1 to startIndex, which must lie within the toolpath or an
         ' ArgumentOutOfRangeException is thrown. startIndex itself is tested first.
         Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath, 1, startIndex)

         For itemIndex As Integer = toolPathItems.Count - 1 To 0 Step -1

            returnToolPathItem = toolPathItems(itemIndex)

            Select Case returnToolPathItem.Type
               Case CType(3017, espToolPathItemType), espToolPathItemType.espRAPID_Alternative
                  returnPoint = ComGeometryUtilities.GetComPoint(returnToolPathItem.ElementData(0),
                                                                 returnToolPathItem.ElementData(1),
                                                                 returnToolPathItem.ElementData(2))
                  ' The copy starts at item 1, so adding 1 gives the toolpath index.
                  returnToolPathItemIndex = itemIndex + 1
                  Return True
            End Select

         Next itemIndex

      End If

      Return False

   End Function

End Class
