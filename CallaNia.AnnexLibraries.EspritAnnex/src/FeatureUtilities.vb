''' <summary>
''' Utility class containing methods for working with Features
''' </summary>
Public Class FeatureUtilities
    ''' <summary>
    ''' Cached wrapper created on first read of the FeatureUtility property. The length, direction
    ''' and along-feature queries below all go through that property, so they share one instance
    ''' until NullifyComObjects clears this field.
    ''' </summary>
    Private Shared _FeatureUtility As EspritFeatures.FeatureUtility
    ''' <summary>
    ''' Cached the same way and read through RuledFeatureUtility; apart from that property, only the
    ''' release and nullify helpers touch it.
    ''' </summary>
    Private Shared _RuledFeatureUtility As EspritFeatures.RuledFeatureUtility

#Region " Add to FeatureSet "
    ''' <summary>
    ''' Add the specified features to the feature set.
    ''' If no FeatureSet is provided, a new feature set will be created containing the specified graphic objects.
    ''' </summary>
    ''' <param name="featuresToAdd"></param>
    ''' <param name="toFeatureSet">Optional.  If no FeatureSet is provided, 
    ''' a new feature set will be created containing the specified graphic objects.</param>
    ''' <remarks></remarks>
    Public Shared Function AddFeatures(featuresToAdd As IEnumerable(Of Esprit.IFeature), Optional toFeatureSet As Esprit.FeatureSet = Nothing) As Esprit.FeatureSet
        ' When the caller passes no set, a new empty one is added to the current document, so the
        ' method always returns a set that lives in the document.
        If toFeatureSet Is Nothing Then
            toFeatureSet = EspritManager.Document.FeatureSets.Add
        End If

        ' ToList materialises the input first, so a lazy query is evaluated once before any
        ' feature is added, and features are added in input order.
        featuresToAdd.ToList.ForEach(Sub(feature) toFeatureSet.Add(feature))

        Return toFeatureSet
    End Function
#End Region

#Region " Get Lists "
    ''' <summary>
    ''' Each list getter wraps a live document collection in a deferred Cast query. Nothing is read
    ''' until enumeration, every enumeration sees the collection's current contents, and an item of
    ''' another type makes Cast throw InvalidCastException at that point.
    ''' </summary>
    Public Shared Function GetDraftConicFeatures() As IEnumerable(Of Esprit.DraftConicFeature)
        Return EspritManager.Document.DraftConicFeatures.Cast(Of Esprit.DraftConicFeature)
    End Function
    Public Shared Function GetFeatureChains() As IEnumerable(Of Esprit.FeatureChain)
        Return EspritManager.Document.FeatureChains.Cast(Of Esprit.FeatureChain)
    End Function
    Public Shared Function GetFeaturePtops() As IEnumerable(Of Esprit.FeaturePtop)
        Return EspritManager.Document.FeaturePtops.Cast(Of Esprit.FeaturePtop)
    End Function
    Public Shared Function GetFeatureSets() As IEnumerable(Of Esprit.FeatureSet)
        Return EspritManager.Document.FeatureSets.Cast(Of Esprit.FeatureSet)
    End Function
    Public Shared Function GetFreeFormFeatures() As IEnumerable(Of Esprit.FreeFormFeature)
        Return EspritManager.Document.FreeFormFeatures.Cast(Of Esprit.FreeFormFeature)
    End Function
    Public Shared Function GetRuledFeatures() As IEnumerable(Of Esprit.RuledFeature)
        Return EspritManager.Document.RuledFeatures.Cast(Of Esprit.RuledFeature)
    End Function
#End Region

#Region " Get Grouped "
    ''' <summary>
    ''' The grouped filters reuse the list getters, so they stay deferred too; a feature grouped
    ''' after the call still shows up when the result is enumerated later.
    ''' </summary>
    Public Shared Function GetGroupedDraftConicFeatures() As IEnumerable(Of Esprit.DraftConicFeature)
        Return GetDraftConicFeatures().Where(Function(f) f.Grouped)
    End Function
    ''' <summary>
    ''' Unlike the typed filters, this scans the whole graphics collection and keeps whatever
    ''' implements IFeature, so every feature kind, feature sets included, is covered in one pass.
    ''' </summary>
    Public Shared Function GetGroupedFeatures() As IEnumerable(Of Esprit.IFeature)
        Return EspritManager.GraphicsCollection.OfType(Of Esprit.IFeature).Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetGroupedFeatureChains() As IEnumerable(Of Esprit.FeatureChain)
        Return GetFeatureChains().Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetGroupedFeatureChains(includeChainsFromGroupedFeatureSets As Boolean) _
    As IEnumerable(Of Esprit.FeatureChain)
        ' Without the flag this is the plain overload. With it, chains that sit inside a grouped
        ' feature set are added even when the chains themselves are not grouped.
        If Not includeChainsFromGroupedFeatureSets Then
            Return GetGroupedFeatureChains()
        End If
        Dim theGroupedChains = GetGroupedFeatureChains()
        ' Concat can list a chain twice, for example when it is grouped and also belongs to a
        ' grouped set, or belongs to two grouped sets; Distinct keeps only its first occurrence
        ' under the default equality of the wrappers.
        Return theGroupedChains.Concat(GetFeatureChains(GetGroupedFeatureSets())).Distinct()
    End Function
    Public Shared Function GetGroupedFeaturePtops() As IEnumerable(Of Esprit.FeaturePtop)
        Return GetFeaturePtops().Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetGroupedFeatureSets() As IEnumerable(Of Esprit.FeatureSet)
        Return GetFeatureSets().Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetGroupedFreeFormFeatures() As IEnumerable(Of Esprit.FreeFormFeature)
        Return GetFreeFormFeatures().Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetGroupedRuledFeatures() As IEnumerable(Of Esprit.RuledFeature)
        Return GetRuledFeatures().Where(Function(f) f.Grouped)
    End Function
#End Region

#Region " Get Names "
    ''' <summary>
    ''' The name getters project from the deferred lists, so names come in document collection order
    ''' and duplicate names are kept.
    ''' </summary>
    Public Shared Function GetDraftConicFeatureNames() As IEnumerable(Of String)
        Return GetDraftConicFeatures.Select(Function(f) f.Name)
    End Function
    Public Shared Function GetFeatureChainNames() As IEnumerable(Of String)
        Return GetFeatureChains.Select(Function(f) f.Name)
    End Function
    Public Shared Function GetFeaturePtopNames() As IEnumerable(Of String)
        Return GetFeaturePtops.Select(Function(f) f.Name)
    End Function
    Public Shared Function GetFeatureSetNames() As IEnumerable(Of String)
        Return GetFeatureSets.Select(Function(f) f.Name)
    End Function
    Public Shared Function GetFreeFormFeatureNames() As IEnumerable(Of String)
        Return GetFreeFormFeatures.Select(Function(f) f.Name)
    End Function
    Public Shared Function GetRuledFeatureNames() As IEnumerable(Of String)
        Return GetRuledFeatures.Select(Function(f) f.Name)
    End Function
#End Region

#Region " Turning Features "
    ''' <summary>
    ''' Turning-related lists follow the same deferred Cast pattern, each over its own document
    ''' collection.
    ''' </summary>
    Public Shared Function GetAdditiveFeatures() As IEnumerable(Of Esprit.AdditiveFeature)
        Return EspritManager.Document.AdditiveFeatures.Cast(Of Esprit.AdditiveFeature)
    End Function
    Public Shared Function GetHolesFeatures() As IEnumerable(Of Esprit.HolesFeature)
        Return EspritManager.Document.HolesFeatures.Cast(Of Esprit.HolesFeature)
    End Function
    Public Shared Function GetTurningFeatureChains() As IEnumerable(Of Esprit.TurningFeatureChain)
        Return EspritManager.Document.TurningFeatureChains.Cast(Of Esprit.TurningFeatureChain)
    End Function
    Public Shared Function GetGroupedAdditiveFeatures() As IEnumerable(Of Esprit.AdditiveFeature)
        Return GetAdditiveFeatures().Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetGroupedHolesFeatures() As IEnumerable(Of Esprit.HolesFeature)
        Return GetHolesFeatures().Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetGroupedTurningFeatureChains() As IEnumerable(Of Esprit.TurningFeatureChain)
        Return GetTurningFeatureChains().Where(Function(f) f.Grouped)
    End Function
    Public Shared Function GetAdditiveFeatureNames() As IEnumerable(Of String)
        Return GetAdditiveFeatures.Select(Function(f) f.Name)
    End Function
    Public Shared Function GetHolesFeaturesNames() As IEnumerable(Of String)
        Return GetHolesFeatures.Select(Function(f) f.Name)
    End Function
    Public Shared Function GetTurningFeatureChainNames() As IEnumerable(Of String)
        Return GetTurningFeatureChains.Select(Function(f) f.Name)
    End Function
#End Region

    ''' <summary>
    ''' FinalReleaseComObject drops the whole reference count of the runtime callable wrapper. The
    ''' fields must not be used again until NullifyComObjects has cleared them, after which the
    ''' properties create fresh instances.
    ''' </summary>
    Friend Shared Sub FinalReleaseComObjects()
        ' IsComObject guards against a field that holds a managed object, for which
        ' FinalReleaseComObject would throw ArgumentException.
        If _FeatureUtility IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(_FeatureUtility) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(_FeatureUtility)
        If _RuledFeatureUtility IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(_RuledFeatureUtility) Then Runtime.InteropServices.Marshal.FinalReleaseComObject(_RuledFeatureUtility)
    End Sub
    ''' <summary>
    ''' Clearing the fields makes the next read of either property construct a new utility. Call
    ''' this after FinalReleaseComObjects, because calling it first would leave that method nothing
    ''' to release.
    ''' </summary>
    Friend Shared Sub NullifyComObjects()
        _FeatureUtility = Nothing
        _RuledFeatureUtility = Nothing
    End Sub

    Public Shared ReadOnly Property FeatureUtility As EspritFeatures.FeatureUtility
        Get
            ' Lazy creation: the first read builds the utility, and later reads return the same
            ' object until the field is cleared.
            If _FeatureUtility Is Nothing Then _FeatureUtility = New EspritFeatures.FeatureUtility
            Return _FeatureUtility
        End Get
    End Property
    Public Shared ReadOnly Property RuledFeatureUtility As EspritFeatures.RuledFeatureUtility
        Get
            ' Same lazy pattern as FeatureUtility, backed by its own field.
            If _RuledFeatureUtility Is Nothing Then _RuledFeatureUtility = New EspritFeatures.RuledFeatureUtility
            Return _RuledFeatureUtility
        End Get
    End Property

    ''' <summary>
    ''' Exposes the COM-level feature behind a document feature. DirectCast throws
    ''' InvalidCastException when ComGraphicObject is not a ComFeature, and the TryGet...Along
    ''' overloads rely on this conversion.
    ''' </summary>
    Public Shared Function CComFeature(feature As Esprit.IFeature) As EspritFeatures.ComFeature
        Return DirectCast(feature.ComGraphicObject, EspritFeatures.ComFeature)
    End Function
    ''' <summary>
    ''' Rotates a closed chain so that element newStartElementNumber comes first, keeping the cyclic
    ''' order. Example with A B C D and 3: A and B are appended (A B C D A B), the chain is
    ''' reversed, trimmed at position count + 1, and reversed again, giving C D A B.
    ''' </summary>
    Private Shared Function ChangeFeatureChainStart(featureChain As Esprit.FeatureChain,
                                                    newStartElementNumber As Integer) As Esprit.FeatureChain
        With featureChain
            ' The original length is captured before appending, because the trim position depends
            ' on the pre-append count.
            Dim count = .Count
            For i = 1 To newStartElementNumber - 1
                .Add(.Item(i))
            Next
            ' Reversing moves the original A and B, which must go, behind the appended copies, so
            ' trimming at count + 1 removes the originals rather than the copies. The second
            ' Reverse restores the original direction of travel.
            .Reverse()
            .RemoveEnd(count + 1)
            .Reverse()
        End With
        Return featureChain
    End Function
    ''' <summary>
    ''' Rotates a point-to-point feature without reversing: the leading points are appended at the
    ''' end and then deleted from the front. Example with P1 P2 P3 P4 and 3: P1 P2 are added (P1 P2
    ''' P3 P4 P1 P2), then indexes 2 and 1 are removed, leaving P3 P4 P1 P2.
    ''' </summary>
    Private Shared Function ChangeFeaturePtopStart(featurePtop As Esprit.FeaturePtop,
                                                   newStartElementNumber As Integer) As Esprit.FeaturePtop
        With featurePtop
            Dim count = newStartElementNumber - 1
            For i = 1 To count
                .Add(.Item(i))
            Next
            ' Removal runs from the highest index down, so each Remove leaves the indexes still to
            ' be removed unchanged.
            For j = count To 1 Step -1
                .Remove(j)
            Next
        End With
        Return featurePtop
    End Function
    Public Shared Function ChangeStartElement(featureChain As Esprit.FeatureChain,
                                              newStartElementNumber As Integer) As Esprit.FeatureChain
        ' Rotating only makes sense on a closed profile, where the element after the last one is
        ' the first; open chains are rejected before anything is modified.
        With featureChain
            If Not .IsClosed Then Throw New ArgumentException(
                 "featureChain must be closed for ChangeStartElement().", "featureChain")
            ' Negative numbers count back from the end, so the accepted range is -Count to Count.
            ' A value of 0 or 1 makes the append loop run zero times.
            If Math.Abs(newStartElementNumber) > .Count Then Throw New ArgumentOutOfRangeException(
                 "NewStartElementNumber", "Value cannot be greater than the featureChain.Count")

            ' Example with Count 5: -1 becomes 5 (the last element) and -2 becomes 4.
            If newStartElementNumber < 0 Then
                newStartElementNumber = .Count + newStartElementNumber + 1
            End If

            ChangeFeatureChainStart(featureChain, newStartElementNumber)
        End With
        Return featureChain
    End Function
    Public Shared Function ChangeStartPoint(featureChain As Esprit.FeatureChain,
                                            newStartPoint As Esprit.Point) As Esprit.FeatureChain
        ' Same closed-chain precondition as ChangeStartElement, checked before the chain is split.
        With featureChain
            If Not .IsClosed Then Throw New ArgumentException(
                 "featureChain must be closed for ChangeStartPoint().", "featureChain")

            ' Splitting first makes newStartPoint the start of an element. The Split wrapper
            ' swallows errors, so a point off the chain or already on an element boundary leaves
            ' the chain as it was, and the search below decides the outcome.
            Split(featureChain, newStartPoint)

            ' The first element whose start point matches becomes the new start. If none matches,
            ' the chain is returned unrotated, though it may already have been split.
            For i = 1 To .Count
                If GeometryUtilities.IsSamePoint(GeometryUtilities.GetStartPoint(.Item(i)), newStartPoint) Then
                    Return ChangeFeatureChainStart(featureChain, i)
                End If
            Next
        End With
        Return featureChain
    End Function

    Public Shared Function ChangeStartElement(featurePtop As Esprit.FeaturePtop,
                                              newStartElementNumber As Integer) As Esprit.FeaturePtop
        With featurePtop
            ' Same index rules as the chain overload, negatives counting back from the end, but a
            ' point feature need not be closed.
            If Math.Abs(newStartElementNumber) > .Count Then Throw New ArgumentOutOfRangeException(
                "NewStartElementNumber", "Value cannot be greater than the featurePtop.Count")

            If newStartElementNumber < 0 Then
                newStartElementNumber = .Count + newStartElementNumber + 1
            End If

            ChangeFeaturePtopStart(featurePtop, newStartElementNumber)
        End With
        Return featurePtop
    End Function
    Public Shared Function ChangeStartPoint(featurePtop As Esprit.FeaturePtop,
                                            newStartPoint As Esprit.Point) As Esprit.FeaturePtop
        With featurePtop
            ' Items are matched against the point directly. Only the first match is used, and with
            ' no match the feature comes back unchanged.
            For i = 1 To .Count
                If GeometryUtilities.IsSamePoint(.Item(i), newStartPoint) Then
                    Return ChangeFeaturePtopStart(featurePtop, i)
                End If
            Next
        End With
        Return featurePtop
    End Function

    Public Shared Sub CopyMachiningAttributes(fromFeatureChain As Esprit.FeatureChain,
                                              toFeatureChain As Esprit.FeatureChain)
        ' Copies machining settings onto an existing chain one property at a time; the target's
        ' geometry, colour and layer are untouched.
        With toFeatureChain
            .CutSide = fromFeatureChain.CutSide
            .Depth = fromFeatureChain.Depth
            .DraftAngle = fromFeatureChain.DraftAngle
            Try
                ' A lead point is copied only when the target already has one. Each assignment
                ' sits in its own Try, so a failure on the lead-in does not stop the lead-out or
                ' the remaining attributes from being copied.
                If .LeadInPoint IsNot Nothing Then .LeadInPoint = fromFeatureChain.LeadInPoint
            Catch exception As Exception
            End Try
            Try
                If .LeadOutPoint IsNot Nothing Then .LeadOutPoint = fromFeatureChain.LeadOutPoint
            Catch exception As Exception
            End Try

            .MaxZ = fromFeatureChain.MaxZ
            .MinZ = fromFeatureChain.MinZ
            ' The target also takes the source's name, so after this call two chains in the
            ' document can share a name.
            .Name = fromFeatureChain.Name
            .Plane = fromFeatureChain.Plane
            .Through = fromFeatureChain.Through
            Dim featureType As EspritConstants.espFeatureType
            If HasValidFeatureType(fromFeatureChain, featureType) Then .Type = featureType
            .WorkCoordinate = fromFeatureChain.WorkCoordinate
        End With
    End Sub

    Public Shared Sub CopyMachiningAttributes(fromFeaturePtop As Esprit.FeaturePtop,
                                              toFeaturePtop As Esprit.FeaturePtop)
        ' Point-feature counterpart: hole sizes and angles, depth, plane, through flag and work
        ' coordinate are copied, again including the name.
        With toFeaturePtop
            .BottomAngle = fromFeaturePtop.BottomAngle
            .ChamferAngle = fromFeaturePtop.ChamferAngle
            .CounterBoreDepth = fromFeaturePtop.CounterBoreDepth
            .CounterBoreDiameter = fromFeaturePtop.CounterBoreDiameter
            .Depth = fromFeaturePtop.Depth
            .Diameter = fromFeaturePtop.Diameter
            .Name = fromFeaturePtop.Name
            .Plane = fromFeaturePtop.Plane
            .Through = fromFeaturePtop.Through
            Dim featureType As EspritConstants.espFeatureType
            If HasValidFeatureType(fromFeaturePtop, featureType) Then .Type = featureType
            .WorkCoordinate = fromFeaturePtop.WorkCoordinate
        End With
    End Sub

    ''' <summary>
    ''' Create a FeatureChain using the Points of the specified FeaturePtop.
    ''' </summary>
    ''' <param name="fromFeaturePtop">The FeaturePtop from which the Points are copied.</param>
    ''' <param name="toFeatureChain">Optional.  Add Points to the existing FeatureChain.
    ''' If no FeatureChain is provided, a new FeatureChain will be created with the attributes of 
    ''' fromFeaturePtop assigned to it.</param>
    ''' <returns>Returns the modified or created featureChain.</returns>
    ''' <remarks></remarks>
    Public Shared Function CopyToChain(fromFeaturePtop As Esprit.FeaturePtop,
                                       Optional ByRef toFeatureChain As Esprit.FeatureChain = Nothing) _
    As Esprit.FeatureChain
        ' The source's points are read into a sequence filtered to Esprit.Point items.
        Dim allPoints = GetItems(fromFeaturePtop)

        Dim pointsToAdd = allPoints
        ' A new chain has to be created from a starting point, so the first point seeds it and is
        ' skipped in the loop; an existing chain instead gets every point appended after its
        ' current end. On this path an empty point feature makes First throw
        ' InvalidOperationException.
        If toFeatureChain Is Nothing Then
            toFeatureChain = EspritManager.Document.FeatureChains.Add(allPoints.First())
            ' Attributes are copied only onto a chain this method created; a chain passed in by
            ' the caller keeps its own.
            AttributesUtilitiesBase.CopyAttributes(fromFeaturePtop, toFeatureChain)
            pointsToAdd = allPoints.Skip(1)
        End If

        For Each point In pointsToAdd
            toFeatureChain.Add(point)
        Next

        ' Because toFeatureChain is ByRef, a newly created chain is also left in the caller's
        ' variable.
        Return toFeatureChain
    End Function
    Public Shared Function CreatePtop(startPoint As EspritGeometryBase.IComPoint) As Esprit.FeaturePtop
        ' The point is converted to a virtual point to seed a new point feature, which then passes
        ' through AttributesUtilities.CheckAttributes, and that call's result is returned.
        Dim virtualPoint = ComConversionUtilities.ConvertToVirtualPoint(startPoint)
        Return AttributesUtilities.CheckAttributes(EspritManager.Document.FeaturePtops.Add(virtualPoint))
    End Function

    Public Shared Function CreatePtop(points As IEnumerable(Of EspritGeometryBase.IComPoint)) _
    As Esprit.FeaturePtop
        ' Null or empty input yields Nothing rather than an empty feature, since a point feature
        ' is created from its first point.
        If points Is Nothing OrElse Not points.Any Then Return Nothing

        Dim thePtop = CreatePtop(points.First)
        ' The remaining points are converted and appended in input order. The input is enumerated
        ' several times (Any, First, Skip), so a lazy query runs more than once.
        points.Skip(1).ToList.ForEach(Sub(p) thePtop.Add(ComConversionUtilities.ConvertToVirtualPoint(p)))
        Return thePtop
    End Function
    Public Shared Function FeatureDirection(featureChain As Esprit.FeatureChain) As _
                  EspritConstants.espClockDirection
        With featureChain
            ' Direction is asked of FeatureUtility only for closed chains; for an open chain the
            ' function reaches its end and returns the enum's default value.
            If .IsClosed Then Return FeatureUtility.Direction(DirectCast(.ComGraphicObject, EspritFeatures.ComFeature))
        End With
    End Function
    Public Shared Function FeatureSetContains(featureSet As Esprit.FeatureSet,
                                              feature As Esprit.IFeature,
                                              Optional ByRef returnIndex As Integer? = Nothing) As Boolean
        ' A feature set is never reported as containing itself.
        If IsSameFeature(featureSet, feature) Then Return False

        ' Membership is decided by Key plus GraphicObjectType, the same rule as IsSameFeature.
        ' returnIndex doubles as the loop counter, so on success it holds the 1-based position of
        ' the match.
        Dim fKey = feature.Key
        Dim fType = feature.GraphicObjectType
        With featureSet
            For returnIndex = 1 To .Count
                With .Item(returnIndex.Value)
                    If .Key = fKey AndAlso .GraphicObjectType = fType Then Return True
                End With
            Next
            ' With no match the index is reset to Nothing, and the function returns False by
            ' default.
            returnIndex = Nothing
        End With
    End Function

    ''' <summary>
    ''' Searches the document's FeatureChains collection for a FeatureChain with the specified name.
    ''' </summary>
    ''' <param name="checkName">The name of the FeatureChain to search for.</param>
    ''' <param name="returnFeatureChain">The FeatureChain with the specified name, if found.</param>
    ''' <param name="ignoreCase">
    ''' Optional. Indicates whether or not case should be ignored. 
    ''' If omitted or <c>False</c>, then case is considered in the comparison.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if the FeatureChain with the specified name was found, otherwise <c>False</c>.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function FeatureWithNameExists(checkName As String,
                                                 Optional ByRef returnFeatureChain As Esprit.FeatureChain = Nothing,
                                                 Optional ignoreCase As Boolean = False) As Boolean
        ' returnFeatureChain is reused as the loop probe, so on a match it already holds the
        ' chain. String.Compare with the ignoreCase flag compares using the current culture, and
        ' the first chain in collection order wins.
        For Each featureChain As Esprit.FeatureChain In EspritManager.Document.FeatureChains
            returnFeatureChain = featureChain
            If String.Compare(checkName, returnFeatureChain.Name, ignoreCase) = 0 Then Return True
        Next
        ' Cleared so a failed search never leaves the last chain checked in the caller's variable;
        ' the function then returns False by default.
        returnFeatureChain = Nothing
    End Function
    Public Shared Function GetArea(feature As Esprit.IDraftConicFeature) As Double
        ' Open profiles report 0, and a COMException from reading IsClosed or Area also becomes 0,
        ' so a failed read looks the same as an open feature.
        Try
            Return If(feature.IsClosed, feature.Area, 0)
        Catch ex As Runtime.InteropServices.COMException
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same rule as the draft conic overload: 0 for open profiles and for COM failures.
    ''' </summary>
    Public Shared Function GetArea(feature As Esprit.IFeatureChain) As Double
        Try
            Return If(feature.IsClosed, feature.Area, 0)
        Catch ex As Runtime.InteropServices.COMException
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same rule for ruled features.
    ''' </summary>
    Public Shared Function GetArea(feature As Esprit.IRuledFeature) As Double
        Try
            Return If(feature.IsClosed, feature.Area, 0)
        Catch ex As Runtime.InteropServices.COMException
            Return 0
        End Try
    End Function
    Public Shared Function GetBoundingBox(feature As Esprit.FeatureChain) As EspritGeometryBase.IComPoint()
        ' Only the bounded geometry of the chain feeds the box (see GetGeometry), so items that
        ' are not ComGeoBounded do not widen it.
        Return ComGeometryUtilities.GetBoundingBox(GetGeometry(feature))
    End Function
    Public Shared Function GetCustomProperties(feature As Esprit.IFeature,
                                               propertiesFolderName As String,
                                               Optional caption As String = Nothing) As EspritProperties.CustomProperties
        ' Folder lookup is left to CustomPropertyUtilities, using the feature's own
        ' CustomProperties collection as the store.
        Return CustomPropertyUtilities.GetCustomProperties(feature.CustomProperties,
                                                           propertiesFolderName, caption)
    End Function
    Public Shared Function GetBoundingBox(feature As Esprit.TurningFeatureChain) As EspritGeometryBase.IComPoint()
        Return ComGeometryUtilities.GetBoundingBox(GetGeometry(feature))
    End Function
    Public Shared Function GetExtremityPoints(feature As Esprit.IFeature) As Esprit.Point()
        ' Dispatch is on GraphicObjectType because the five feature kinds expose Extremity on
        ' separate types. Each branch returns a two-item array from Extremity(0) and Extremity(2),
        ' and any other kind, feature sets included, throws ArgumentOutOfRangeException.
        Select Case feature.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                With DirectCast(feature, Esprit.FeatureChain)
                    Return {.Extremity(0), .Extremity(2)}
                End With

            Case EspritConstants.espGraphicObjectType.espDraftConic
                With DirectCast(feature, Esprit.DraftConicFeature)
                    Return {.Extremity(0), .Extremity(2)}
                End With

            Case EspritConstants.espGraphicObjectType.espRuledFeature
                With DirectCast(feature, Esprit.RuledFeature)
                    Return {.Extremity(0), .Extremity(2)}
                End With

            Case EspritConstants.espGraphicObjectType.espTurningFeatureChain
                With DirectCast(feature, Esprit.TurningFeatureChain)
                    Return {.Extremity(0), .Extremity(2)}
                End With

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                With DirectCast(feature, Esprit.FeaturePtop)
                    Return {.Extremity(0), .Extremity(2)}
                End With

            Case Else
                Throw New ArgumentOutOfRangeException("feature", TypeName(feature) & " not supported.")
        End Select
    End Function
    ''' <summary>
    ''' Returns baseName followed by one more than the highest numeric suffix found after baseName
    ''' among chain names. Example with base "Pocket" and chains Pocket3, Pocket10 and PocketA: 10
    ''' is the highest, so the result is "Pocket11". With no numbered match the result is "Pocket1".
    ''' </summary>
    Public Shared Function GetFeatureNameNumbered(baseName As String, Optional ignoreCase As Boolean = False) As String
        Dim baseNameLength = baseName.Length
        Dim lastKnownIndex = 0
        Dim compare = If(ignoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)

        For Each feature As Esprit.FeatureChain In EspritManager.Document.FeatureChains
            ' The prefix test is ordinal, and case-sensitive unless ignoreCase is set. The length
            ' check keeps Substring from throwing on names shorter than the base.
            If feature.Name.Length >= baseNameLength AndAlso
              String.Equals(baseName, feature.Name.Substring(0, baseNameLength), compare) Then
                Dim numberString = feature.Name.Substring(baseNameLength)

                ' A name equal to the bare base leaves an empty suffix, which IsNumeric rejects,
                ' so it does not count as number 0.
                If IsNumeric(numberString) Then
                    Dim indexNumber As Integer = CInt(numberString)
                    ' The running maximum starts at 0, so zero or negative suffixes never raise
                    ' it.
                    If indexNumber > lastKnownIndex Then
                        lastKnownIndex = indexNumber
                    End If
                End If
            End If
        Next

        Return baseName & (lastKnownIndex + 1)
    End Function
    Public Shared Function GetFeatureChains(fromFeatureSet As Esprit.FeatureSet) As IEnumerable(Of Esprit.FeatureChain)
        ' Members of the set that are not FeatureChains, such as nested sets or point features,
        ' are filtered out.
        Return GetFeatureSetItems(Of Esprit.FeatureChain)(fromFeatureSet)
    End Function
    Public Shared Function GetFeatureChains(fromFeatureSets As IEnumerable(Of Esprit.FeatureSet)) _
    As IEnumerable(Of Esprit.FeatureChain)
        ' Flattens several sets in order; a chain that belongs to two sets appears twice.
        Return fromFeatureSets.SelectMany(Function(featureSet) GetFeatureChains(featureSet))
    End Function
    Public Shared Function GetFeaturePlane(feature As Esprit.IFeature) As Esprit.Plane
        ' Known feature kinds are read through their typed Plane property. Any other kind falls
        ' back to a late-bound read whose result becomes Nothing if it is not a Plane, and that
        ' path throws if the object has no Plane member.
        Select Case feature.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espDraftConic
                Return DirectCast(feature, Esprit.DraftConicFeature).Plane
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Return DirectCast(feature, Esprit.FeatureChain).Plane
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                Return DirectCast(feature, Esprit.FeaturePtop).Plane
            Case EspritConstants.espGraphicObjectType.espFeatureSet
                Return DirectCast(feature, Esprit.FeatureSet).Plane
            Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                Return DirectCast(feature, Esprit.FreeFormFeature).Plane
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                Return DirectCast(feature, Esprit.RuledFeature).Plane
            Case Else
                Return TryCast(CallByName(feature, "Plane", CallType.Get), Esprit.Plane)
        End Select
    End Function
    Public Shared Function GetFeatureWorkCoordinate(feature As Esprit.IFeature) As Esprit.WorkCoordinate
        ' Same dispatch as GetFeaturePlane, with the same late-bound fallback and TryCast to
        ' Nothing.
        Select Case feature.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espDraftConic
                Return DirectCast(feature, Esprit.DraftConicFeature).WorkCoordinate
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                Return DirectCast(feature, Esprit.FeatureChain).WorkCoordinate
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                Return DirectCast(feature, Esprit.FeaturePtop).WorkCoordinate
            Case EspritConstants.espGraphicObjectType.espFeatureSet
                Return DirectCast(feature, Esprit.FeatureSet).WorkCoordinate
            Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                Return DirectCast(feature, Esprit.FreeFormFeature).WorkCoordinate
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                Return DirectCast(feature, Esprit.RuledFeature).WorkCoordinate
            Case Else
                Return TryCast(CallByName(feature, "WorkCoordinate", CallType.Get), Esprit.WorkCoordinate)
        End Select
    End Function
    Public Shared Function GetGeometry(featureChain As Esprit.FeatureChain) _
    As IEnumerable(Of EspritGeometryBase.ComGeoBounded)
        ' Keeps only ComGeoBounded items, so the result can be shorter than the chain's Count.
        Return GetItems(featureChain).OfType(Of EspritGeometryBase.ComGeoBounded)
    End Function

    Public Shared Function GetGeometry(turningTurningFeatureChain As Esprit.TurningFeatureChain) _
    As IEnumerable(Of EspritGeometryBase.ComGeoBounded)
        Return GetItems(turningTurningFeatureChain).OfType(Of EspritGeometryBase.ComGeoBounded)
    End Function

    Public Shared Function GetItems(turningTurningFeatureChain As Esprit.TurningFeatureChain) _
      As List(Of Esprit.IGraphicObject)
        ' Copies the chain's 1-based items into a 0-based list, so list index k holds chain item k
        ' + 1.
        Dim allItems As New List(Of Esprit.IGraphicObject)
        For i = 1 To turningTurningFeatureChain.Count
            allItems.Add(turningTurningFeatureChain(i))
        Next
        Return allItems
    End Function
    Public Shared Function GetItems(featureChain As Esprit.FeatureChain) _
      As List(Of Esprit.IGraphicObject)
        Dim allItems As New List(Of Esprit.IGraphicObject)
        For i = 1 To featureChain.Count
            allItems.Add(featureChain(i))
        Next
        Return allItems
    End Function
    Public Shared Function GetItems(featurePtop As Esprit.FeaturePtop) _
    As IEnumerable(Of Esprit.Point)
        ' The feature is read into a list at call time, and the OfType filter then keeps only
        ' Esprit.Point items.
        Dim allItems As New List(Of Esprit.IGraphicObject)
        For i = 1 To featurePtop.Count
            allItems.Add(featurePtop(i))
        Next
        Return allItems.OfType(Of Esprit.Point)
    End Function

    Public Shared Function GetItems(featureSet As Esprit.FeatureSet) _
      As List(Of Esprit.IGraphicObject)
        ' A snapshot of the set's members at call time, in set order.
        Dim allItems As New List(Of Esprit.IGraphicObject)
        For i = 1 To featureSet.Count
            allItems.Add(featureSet(i))
        Next
        Return allItems
    End Function
    Public Shared Function GetFeatureSetItems(Of returnT As Esprit.IFeature)(featureSet As Esprit.FeatureSet) _
    As IEnumerable(Of returnT)
        ' Generic filter over that snapshot; returnT must be a feature type, and members of other
        ' types are dropped silently.
        Return GetItems(featureSet).OfType(Of returnT)()
    End Function

    Public Shared Function GetLength(feature As Esprit.IFeature) As Double
        Try
            ' Any failure yields 0, whether from a non-ComFeature object or from FeatureUtility,
            ' so a zero length can also mean the length could not be read.
            Dim comFeature = DirectCast(feature.ComGraphicObject, EspritFeatures.ComFeature)
            Return FeatureUtility.Length(comFeature)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Shared Function GetNearestPointAlong(featurePtop As Esprit.IFeaturePtop,
                                                referencePoint As EspritGeometryBase.IComPoint,
                                                Optional ByRef returnElementIndex As Integer = Nothing) _
    As EspritGeometryBase.IComPoint
        ' Linear scan for the point closest to referencePoint. The feature must hold at least one
        ' point, since Item(1) is read unconditionally. Example: points at distances 4, 2 and 3
        ' return the second point with index 2.
        With featurePtop
            returnElementIndex = 1
            ' The first point is the starting candidate; DirectCast throws if an item is not an
            ' IComPoint.
            Dim nearestPoint = DirectCast(.Item(1), EspritGeometryBase.IComPoint)
            Dim nearestDistance = ComGeometryUtilities.Distance2Points(referencePoint, nearestPoint)

            For i = 2 To .Count
                Dim checkPoint = DirectCast(.Item(i), EspritGeometryBase.IComPoint)
                Dim distance = ComGeometryUtilities.Distance2Points(checkPoint, referencePoint)
                ' Only a strictly smaller distance replaces the candidate, so ties keep the
                ' earlier point.
                If distance < nearestDistance Then
                    ' The index is updated before the tolerance check, so an early return still
                    ' reports the index of the point returned.
                    returnElementIndex = i
                    ' A point within system tolerance of the reference cannot be beaten, so the
                    ' scan stops there.
                    If SystemToleranceProvider.WithinTolerance(distance) Then Return checkPoint

                    nearestDistance = distance
                    nearestPoint = checkPoint
                End If
            Next

            Return nearestPoint
        End With
    End Function
    Public Shared Function HasValidFeatureType(feature As Esprit.IFeature,
                                               ByRef returnFeatureType As EspritConstants.espFeatureType) _
    As Boolean
        Return False
    End Function
    Public Shared Function IndexOfFirstFeatureSegment(featureChain As Esprit.FeatureChain,
                                                      Optional ByRef returnFirstSegment As Esprit.Segment = Nothing) _
    As Integer
        ' Returns the 1-based index of the first Segment and passes that segment out. With no
        ' segment the function returns 0, the Integer default, and the out segment is Nothing; the
        ' limit functions below test for that 0.
        With featureChain
            For i = 1 To .Count
                Dim gType = .Item(i).GraphicObjectType
                If gType = EspritConstants.espGraphicObjectType.espSegment Then
                    returnFirstSegment = DirectCast(.Item(i), Esprit.Segment)
                    Return i
                End If
            Next

            returnFirstSegment = Nothing
        End With
    End Function
    Public Shared Function IsCircular(featureChain As Esprit.FeatureChain,
                                      Optional ByRef returnCircleRepresentation As Esprit.Circle = Nothing) As Boolean
        ' A null or empty chain is not circular. The first item must be an arc, and a single arc
        ' qualifies on its own.
        If featureChain Is Nothing OrElse featureChain.Count = 0 Then Return False

        With featureChain
            Dim masterArc = TryCast(.Item(1), Esprit.Arc)
            If masterArc Is Nothing Then Return False

            If .Count > 1 Then
                ' The first arc's centre and normal are the reference that every later element is
                ' compared against.
                Dim masterCenterPoint = ComGeometryUtilities.CComPoint(masterArc.CenterPoint)
                Dim masterNormal = ComGeometryUtilities.GetNormal(masterArc)

                For i = 2 To .Count
                    Dim arc = TryCast(.Item(i), EspritGeometry.ComArc)
                    If arc Is Nothing Then Return False   ' Not circular if include non-arcs
                    ' Not same circle if radius different.
                    If Not SystemToleranceProvider.EqualWithinTolerance(masterArc.Radius, arc.Radius) Then Return False
                    ' Not same circle if centerpoint different.
                    Dim arcCenterPoint = ComGeometryUtilities.CComPoint(arc.CenterPoint)
                    If Not masterCenterPoint.IsSameTolerance(
                      arcCenterPoint, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                        Return False
                    End If
                    ' Not same circle if plane normal different.
                    Dim arcNormal = ComGeometryUtilities.GetNormal(arc)
                    If Not masterNormal.IsSameTolerance(arcNormal, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                        Return False
                    End If
                Next
            End If

            ' The circle is built from the first arc's centre and radius, then SetCircleVectors
            ' gives it that arc's orientation. The out parameter is assigned only on success, so
            ' after False it still holds the caller's value.
            With masterArc
                returnCircleRepresentation = featureChain.Document.GetCircle(.CenterPoint, .Radius)
            End With
            GeometryUtilities.SetCircleVectors(returnCircleRepresentation, masterArc)
            Return True
        End With
    End Function

    Public Shared Function IsPointOn(featureChain As Esprit.FeatureChain,
                                     point As EspritGeometryBase.IComPoint,
                                     Optional ByRef returnIndex As Integer = Nothing) As Boolean
        ' Walks the COM elements rather than the document items so each element's geometry can
        ' test containment using the system tolerance.
        With DirectCast(featureChain.ComGraphicObject, EspritFeatures.ComFeature)
            For returnIndex = 1 To .Count
                ' Elements without bounded geometry are skipped. The first element that contains
                ' the point wins, and its 1-based index is left in returnIndex.
                Dim element = TryCast(.Item(returnIndex).ElementObject, EspritGeometryBase.ComGeoBounded)
                If element IsNot Nothing Then
                    With element
                        If .IsPointOn(point,
                                      SystemToleranceProvider.DefaultSystemTolerance.Value,
                                      SystemToleranceProvider.DefaultSystemTolerance.Value) Then Return True
                    End With
                End If
            Next
            ' With no hit the index is set to Nothing, which is 0 for Integer, and the function
            ' returns False.
            returnIndex = Nothing
        End With
    End Function
    Public Shared Function IsPointOn(featureChain As Esprit.FeatureChain,
                                     point As Esprit.Point,
                                     Optional ByRef returnIndex As Integer = Nothing) As Boolean
        ' This overload only reinterprets the document point as its COM interface and reuses the
        ' search above.
        Return IsPointOn(featureChain, DirectCast(point, EspritGeometryBase.IComPoint), returnIndex)
    End Function

    Public Shared Function IsSameFeature(feature1 As Esprit.IFeature,
                                         feature2 As Esprit.IFeature) As Boolean
        With feature1
            ' Identity needs both Key and object type, so objects of different kinds that share a
            ' key are kept apart.
            Return .Key = feature2.Key AndAlso .GraphicObjectType = feature2.GraphicObjectType
        End With
    End Function
    Public Shared Function IsSingleArc(featureChain As Esprit.FeatureChain,
                                       Optional ByRef returnSingleArc As Esprit.Arc = Nothing) As Boolean
        With featureChain
            ' Only a chain with exactly one item can pass; any other count returns False without
            ' touching returnSingleArc.
            If .Count = 1 Then
                returnSingleArc = TryCast(.Item(1), Esprit.Arc)
                Return returnSingleArc IsNot Nothing
            End If
        End With

    End Function
    Public Shared Function LinearFeatureLimitsX(featureChain As Esprit.FeatureChain) As Double()
        ' Computes the X extent of the chain's straight segments as {min, max}. Arcs and other
        ' items are ignored, and a chain with no segment returns {0, 0}. Example with segments
        ' from x 2 to 5 and from x 7 to 1: the first gives {2, 5}, and the second widens it to {1,
        ' 7}.
        Dim returnLimits(1) As Double
        Dim returnSegment As Esprit.Segment = Nothing
        Dim indexFirstSegment = IndexOfFirstFeatureSegment(featureChain, returnSegment)

        ' Seeding from the first segment rather than from zeros keeps 0 out of the result when
        ' every segment lies away from the origin.
        If indexFirstSegment > 0 Then
            With returnSegment
                returnLimits(0) = Math.Min(.XStart, .XEnd)
                returnLimits(1) = Math.Max(.XStart, .XEnd)
            End With
            With featureChain
                ' Later segments can only widen the range, and each one contributes both its start
                ' and its end.
                For i = indexFirstSegment + 1 To .Count
                    If .Item(i).GraphicObjectType = EspritConstants.espGraphicObjectType.espSegment Then
                        returnSegment = DirectCast(.Item(i), Esprit.Segment)
                        With returnSegment
                            returnLimits(0) = {returnLimits(0), .XStart, .XEnd}.Min
                            returnLimits(1) = {returnLimits(1), .XStart, .XEnd}.Max
                        End With
                    End If
                Next
            End With
        End If
        Return returnLimits
    End Function
    Public Shared Function LinearFeatureLimitsY(featureChain As Esprit.FeatureChain) As Double()
        ' Same scheme as LinearFeatureLimitsX, applied to the Y coordinates.
        Dim returnLimits(1) As Double
        Dim returnSegment As Esprit.Segment = Nothing
        Dim indexFirstSegment = IndexOfFirstFeatureSegment(featureChain, returnSegment)

        If indexFirstSegment > 0 Then
            With returnSegment
                returnLimits(0) = Math.Min(.YStart, .YEnd)
                returnLimits(1) = Math.Max(.YStart, .YEnd)
            End With
            With featureChain
                For i = indexFirstSegment + 1 To .Count
                    If .Item(i).GraphicObjectType = EspritConstants.espGraphicObjectType.espSegment Then
                        returnSegment = DirectCast(.Item(i), Esprit.Segment)
                        With returnSegment
                            returnLimits(0) = {returnLimits(0), .YStart, .YEnd}.Min
                            returnLimits(1) = {returnLimits(1), .YStart, .YEnd}.Max
                        End With
                    End If
                Next
            End With
        End If
        Return returnLimits
    End Function
    Public Shared Function LinearFeatureLimitsZ(featureChain As Esprit.FeatureChain) As Double()
        ' Same scheme again, applied to the Z coordinates.
        Dim returnLimits(1) As Double
        Dim returnSegment As Esprit.Segment = Nothing
        Dim indexFirstSegment = IndexOfFirstFeatureSegment(featureChain, returnSegment)

        If indexFirstSegment > 0 Then
            With returnSegment
                returnLimits(0) = Math.Min(.ZStart, .ZEnd)
                returnLimits(1) = Math.Max(.ZStart, .ZEnd)
            End With
            With featureChain
                For i = indexFirstSegment + 1 To .Count
                    If .Item(i).GraphicObjectType = EspritConstants.espGraphicObjectType.espSegment Then
                        returnSegment = DirectCast(.Item(i), Esprit.Segment)
                        With returnSegment
                            returnLimits(0) = {returnLimits(0), .ZStart, .ZEnd}.Min
                            returnLimits(1) = {returnLimits(1), .ZStart, .ZEnd}.Max
                        End With
                    End If
                Next
            End With
        End If
        Return returnLimits
    End Function

    Public Shared Sub MoveFeatureToPointInPlane(feature As Esprit.IFeature,
                                                point As Esprit.Point,
                                                plane As Esprit.Plane,
                                                Optional rotateByAngle As Double = 0.0)
        ' The transforms go through a selection set that holds just this feature: align to the
        ' plane, translate by the point's coordinates, then optionally rotate.
        Dim selectionSet = SelectionSetUtilities.GetSelectionSet()

        selectionSet.Add(feature)
        selectionSet.AlignPlane(plane, EspritConstants.espAlignPlaneMode.espAlignPlaneToFeatureSet)
        ' The point's world X, Y and Z are used directly as translation offsets after the
        ' alignment.
        selectionSet.Translate(point.X, point.Y, point.Z)

        ' If rotation is supplied then rotation must be applied after translation.
        If rotateByAngle <> 0 Then selectionSet.Rotate(GeometryUtilities.NormalToPlaneThroughPoint(plane, point), rotateByAngle)

        ' The temporary selection set is deleted by name so that repeated calls do not leave sets
        ' behind in the document.
        selectionSet.Document.SelectionSets.Remove(selectionSet.Name)
    End Sub

    Public Shared Function ProjectNormal(featureChain As Esprit.FeatureChain,
                                         ontoPlane As Esprit.Plane,
                                         ByRef returnProjectedFeature As Esprit.FeatureChain) As Boolean
        ' Reset first so a failed projection reports Nothing rather than the caller's old value.
        returnProjectedFeature = Nothing
        With SelectionSetUtilities.GetSelectionSet()
            .Add(featureChain)
            ' With copies enabled, the original stays at item 1 and the projected copy is added as
            ' item 2, which is what the Count check reads.
            .AddCopiesToSelectionSet = True
            .ProjectNormal(ontoPlane)
            If .Count > 1 Then
                returnProjectedFeature = TryCast(.Item(2), Esprit.FeatureChain)
            End If

            ' The selection set is removed before returning, whether or not a copy was produced.
            .Document.SelectionSets.Remove(.Name)
        End With
        Return returnProjectedFeature IsNot Nothing
    End Function
    Public Shared Sub RemoveFeatureChains(featureChains As IEnumerable(Of Esprit.FeatureChain))
        ' Both removal helpers delegate to GraphicObjectUtilities; the point-feature overload
        ' takes an array rather than a sequence.
        GraphicObjectUtilities.RemoveGraphicObjects(featureChains)
    End Sub
    Public Shared Sub RemoveFeaturePtops(featurePtops() As Esprit.FeaturePtop)
        GraphicObjectUtilities.RemoveGraphicObjects(featurePtops)
    End Sub

    Public Shared Sub RemoveFromFeatureSet(featureSet As Esprit.FeatureSet, featureToRemove As Esprit.IFeature)
        With featureSet
            ' Searching from the last member means only the last occurrence is removed. Exit For
            ' stops after one removal, and a feature not in the set leaves the set unchanged.
            For i = .Count To 1 Step -1
                Dim existingFeature = TryCast(.Item(i), Esprit.IFeature)
                If existingFeature IsNot Nothing AndAlso IsSameFeature(existingFeature, featureToRemove) Then
                    .Remove(i)
                    Exit For
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Scans from the end so that removals do not shift indexes still to be visited. Contains tests
    ''' the wrapper objects themselves, not Key and type as IsSameFeature does.
    ''' </summary>
    Public Shared Sub RemoveRange(featureSet As Esprit.FeatureSet,
                                  featuresToRemove As IEnumerable(Of Esprit.IFeature))
        With featureSet
            Dim itemCount = .Count
            ' featuresToRemove is counted here and searched once per member, so a lazy query is
            ' evaluated repeatedly.
            Dim rangeCount = featuresToRemove.Count

            For i = .Count To 1 Step -1
                Dim feature = TryCast(.Item(i), Esprit.IFeature)
                If feature IsNot Nothing AndAlso featuresToRemove.Contains(feature) Then
                    .Remove(i)
                    If (.Count - itemCount) = rangeCount Then Exit For
                End If
            Next
        End With
    End Sub
    Public Shared Sub RestartPtop(ptop As Esprit.FeaturePtop, newStartPoint As EspritGeometryBase.IComPoint)
        With ptop
            ' After the insert the new point is item 1, and removing items Count down to 2 deletes
            ' all the others, leaving a point feature with that single point.
            .Insert(1, ComConversionUtilities.ConvertToVirtualPoint(newStartPoint))
            For i = .Count To 2 Step -1 : .Remove(i) : Next
        End With
    End Sub
    Public Shared Function ReverseHoleDirection(ByRef featurePtop As Esprit.FeaturePtop,
                                                Optional createCopy As Boolean = False) As Esprit.FeaturePtop
        ' Flips a hole point feature end for end about its own plane. Only the first point sets
        ' the offsets, and Depth sets how far the mirrored hole is lowered.
        If featurePtop Is Nothing Then Throw New ArgumentNullException("featurePtop")

        Dim theFinalFeaturePtop As Esprit.FeaturePtop
        Dim thePtopPlane As Esprit.Plane
        Dim thePtopPoint As Esprit.Point
        Dim theOffsets(1) As Double
        Dim theSelectionSet As Esprit.SelectionSet

        With featurePtop
            thePtopPlane = .Plane
            thePtopPoint = DirectCast(.Item(1), Esprit.Point)
            ' Offset 0 cancels the point's local Z, bringing it onto the plane; offset 1 is that
            ' local Z minus Depth. Example: local Z 5 and Depth 10 give offsets -5 and -5, each
            ' applied along the plane's Wx, Wy, Wz direction.
            theOffsets(0) = -PlaneUtilities.LocalZ(thePtopPoint, .Plane)
            theOffsets(1) = (-theOffsets(0)) - .Depth
        End With
        theSelectionSet = SelectionSetUtilities.GetSelectionSet()
        With theSelectionSet
            ' The shared selection set is emptied first so that only this feature is transformed.
            ' createCopy decides whether the transforms make a new feature or move the original.
            .RemoveAll()
            .AddCopiesToSelectionSet = createCopy
            .Add(featurePtop)
        End With

        With thePtopPlane
            ' First translate the original entity below the plane of origin.
            theSelectionSet.Translate(.Wx * theOffsets(0), _
                                      .Wy * theOffsets(0), _
                                      .Wz * theOffsets(0))
            ' The bottom point will now be at World zero.

            theSelectionSet.Mirror(thePtopPlane, False)
            ' The bottom point remains at World zero, but now the hole is elevated.

            If createCopy Then
                ' Now lower the mirrored hole to remain below the plane of origin, with the depth
                ' remaining below the plane of origin.  This is applied to the copy only.
                ' The bottom point will now be at World zero.
                theSelectionSet.Translate(.Wx * theOffsets(1), _
                                          .Wy * theOffsets(1), _
                                          .Wz * theOffsets(1), _
                                          1)
                ' Including the original entity after translation, the count will now be two entities.
                ' The second entity is the reverse direction copy.
                Dim theCopy = If(
                    theSelectionSet.Count = 2,
                    TryCast(theSelectionSet.Item(2), Esprit.FeaturePtop),
                    Nothing
                    )
                ' If the second item is not a point feature, the original is returned instead, so
                ' createCopy being True does not guarantee a new object.
                theFinalFeaturePtop = If(theCopy, featurePtop)
            Else
                ' Now lower the mirrored hole to remain below the plane of origin, with the depth
                ' remaining below the plane of origin.  This is applied to the original.
                ' The bottom point will now be at World zero.
                theSelectionSet.Translate(.Wx * theOffsets(1), _
                                          .Wy * theOffsets(1), _
                                          .Wz * theOffsets(1))
                theFinalFeaturePtop = featurePtop
            End If
        End With

        Return theFinalFeaturePtop
    End Function
    Public Shared Function SetFeaturePlane(feature As Esprit.IFeature,
                                           plane As Esprit.Plane) As Esprit.IFeature
        ' Setter counterpart of GetFeaturePlane. For other kinds a late-bound set is tried and any
        ' error is swallowed, so the feature can come back unchanged without notice.
        Select Case feature.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espDraftConic
                DirectCast(feature, Esprit.DraftConicFeature).Plane = plane
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                DirectCast(feature, Esprit.FeatureChain).Plane = plane
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                DirectCast(feature, Esprit.FeaturePtop).Plane = plane
            Case EspritConstants.espGraphicObjectType.espFeatureSet
                DirectCast(feature, Esprit.FeatureSet).Plane = plane
            Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                DirectCast(feature, Esprit.FreeFormFeature).Plane = plane
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                DirectCast(feature, Esprit.RuledFeature).Plane = plane
            Case Else
                Try
                    CallByName(feature, "Plane", CallType.Set, plane)
                Catch ex As Exception
                End Try
        End Select

        Return feature
    End Function
    Public Shared Function SetFeatureWorkCoordinate(feature As Esprit.IFeature,
                                                    workCoordinate As Esprit.WorkCoordinate) As Esprit.IFeature
        ' Same dispatch and silent fallback as SetFeaturePlane, for the work coordinate.
        Select Case feature.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espDraftConic
                DirectCast(feature, Esprit.DraftConicFeature).WorkCoordinate = workCoordinate
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                DirectCast(feature, Esprit.FeatureChain).WorkCoordinate = workCoordinate
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                DirectCast(feature, Esprit.FeaturePtop).WorkCoordinate = workCoordinate
            Case EspritConstants.espGraphicObjectType.espFeatureSet
                DirectCast(feature, Esprit.FeatureSet).WorkCoordinate = workCoordinate
            Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                DirectCast(feature, Esprit.FreeFormFeature).WorkCoordinate = workCoordinate
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                DirectCast(feature, Esprit.RuledFeature).WorkCoordinate = workCoordinate
            Case Else
                Try
                    CallByName(feature, "WorkCoordinate", CallType.Set, workCoordinate)
                Catch ex As Exception
                End Try
        End Select
        Return feature
    End Function
    Public Shared Function SetFeaturePart(feature As Esprit.IFeature,
                                          part As Esprit.Part) As Esprit.IFeature
        ' In addition to the kinds handled by the plane setter, holes features are set directly
        ' here.
        Select Case feature.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espDraftConic
                DirectCast(feature, Esprit.DraftConicFeature).Part = part
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                DirectCast(feature, Esprit.FeatureChain).Part = part
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                DirectCast(feature, Esprit.FeaturePtop).Part = part
            Case EspritConstants.espGraphicObjectType.espFeatureSet
                DirectCast(feature, Esprit.FeatureSet).Part = part
            Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                DirectCast(feature, Esprit.FreeFormFeature).Part = part
            Case EspritConstants.espGraphicObjectType.espHoles
                DirectCast(feature, Esprit.HolesFeature).Part = part
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                DirectCast(feature, Esprit.RuledFeature).Part = part
            ' Turning feature chains have an empty branch, so they are left unchanged and never
            ' reach the late-bound fallback.
            Case EspritConstants.espGraphicObjectType.espTurningFeatureChain
            Case Else
                ' Late-bound set for any other kind; failures are swallowed and the feature is
                ' returned as it is.
                Try
                    CallByName(feature, "Part", CallType.Set, part)
                Catch ex As Exception
                End Try
        End Select
        Return feature
    End Function
    Public Shared Function Smash(comFeature As EspritFeatures.ComFeature) _
      As Dictionary(Of EspritFeatures.geoFeatureMarker, List(Of EspritGeometryBase.ComGeoBounded))
        ' Groups a COM feature's bounded geometry under the link, lead-in and lead-out markers
        ' that separate it, working backwards from the last element.
        Dim smashDictionary As New Dictionary(Of EspritFeatures.geoFeatureMarker, List(Of EspritGeometryBase.ComGeoBounded))
        Dim geometryCollection As New List(Of EspritGeometryBase.ComGeoBounded)

        With comFeature

            ' Going from the end, geometry is collected until a marker is met; the run collected
            ' so far is stored under that marker and a fresh list begins. Each list therefore
            ' holds the geometry after its marker, in reverse order. Example, with markers
            ' carrying no geometry: LeadIn, g1, g2, LeadOut gives LeadOut → empty and LeadIn → g2,
            ' g1.
            For i = .Count To 1 Step -1
                With .Item(i)
                    Dim element = TryCast(.ElementObject, EspritGeometryBase.ComGeoBounded)
                    If element IsNot Nothing Then
                        geometryCollection.Add(element)
                    ElseIf .Marker = EspritFeatures.geoFeatureMarker.geoLink OrElse
                           .Marker = EspritFeatures.geoFeatureMarker.geoLeadIn OrElse
                           .Marker = EspritFeatures.geoFeatureMarker.geoLeadOut Then
                        ' Dictionary.Add throws ArgumentException if the same marker kind appears
                        ' a second time.
                        smashDictionary.Add(.Marker, geometryCollection)
                        geometryCollection = New List(Of EspritGeometryBase.ComGeoBounded)
                    End If
                End With
            Next

        End With
        ' Geometry before the first marker stays in the last list and is not put in the
        ' dictionary.
        Return smashDictionary
    End Function
    Public Shared Function TrySmash(feature As Esprit.IFeature,
                                    ByRef returnGeo As Dictionary(Of EspritFeatures.geoFeatureMarker, List(Of EspritGeometryBase.ComGeoBounded))) As Boolean
        Dim comFeature As EspritFeatures.ComFeature

        ' Objects that are not COM features fail at once. Each supported kind is turned into a
        ' ruled COM feature before Smash groups its geometry by marker.
        comFeature = TryCast(feature.ComGraphicObject, EspritFeatures.ComFeature)
        If comFeature IsNot Nothing Then
            Select Case feature.GraphicObjectType
                Case EspritConstants.espGraphicObjectType.espDraftConic
                    With DirectCast(comFeature, EspritFeatures.IComDraftConicFeature)
                        ' This creates with surrounding markers (Link, In, Out), but doesn't remove
                        ' geoMachine from ends.
                        Dim ruledConicFeature As EspritFeatures.ComFeature = .CreateRuledFeature
                        If ruledConicFeature Is Nothing Then Return False
                        returnGeo = Smash(ruledConicFeature)
                        Return True
                    End With

                Case EspritConstants.espGraphicObjectType.espFeatureChain
                    ' A chain is first copied into a standalone draft conic COM feature and then
                    ' made ruled; ToDraftConic does not add its copy to the document.
                    Dim conicRuled As EspritFeatures.ComFeature = ToDraftConic(DirectCast(feature, Esprit.FeatureChain)).CreateRuledFeature()
                    If conicRuled Is Nothing Then Return False
                    returnGeo = Smash(conicRuled)
                    Return True

                Case EspritConstants.espGraphicObjectType.espRuledFeature
                    ' A ruled feature is smashed as it is, without conversion.
                    returnGeo = Smash(comFeature)
                    Return True

                Case Else
                    Return False
            End Select
        End If
        Return False
    End Function
    Public Shared Function Split(featureChain As Esprit.FeatureChain,
                                 splitPoint As Esprit.Point) As Boolean
        With featureChain
            ' Growth in the element count is the only success signal; an exception from Split is
            ' swallowed and reported as False.
            Dim count = .Count
            Try : featureChain.Split(splitPoint) : Catch ex As Exception : End Try
            Return .Count > count
        End With
    End Function
    Public Shared Function SubFeatureChain(parentFeature As Esprit.FeatureChain,
                                           startIndex As Integer, endIndex As Integer) As Esprit.FeatureChain
        ' Builds a new chain in the parent's document from parent items startIndex to endIndex,
        ' both 1-based and inclusive, beginning at the start point of the item at startIndex.
        With parentFeature
            Dim theSibling As Esprit.FeatureChain

            With .Document.FeatureChains
                Dim startObject = parentFeature.Item(startIndex)
                Dim i As Integer

                If startIndex <= endIndex Then
                    ' Simple case, not crossing the zero vector.
                    theSibling = .Add(GeometryUtilities.GetStartPoint(startObject))
                    For i = startIndex To endIndex
                        theSibling.Add(parentFeature.Item(i))
                    Next
                Else
                    ' On a closed parent the range wraps past the last element. Example with 6
                    ' elements, start 5 and end 2: items 5, 6, 1 and 2 are added in that order.
                    If parentFeature.IsClosed Then
                        theSibling = .Add(GeometryUtilities.GetStartPoint(startObject))
                        ' Add those at start index to end of parent.
                        For i = startIndex To parentFeature.Count
                            theSibling.Add(parentFeature.Item(i))
                        Next
                        For i = 1 To endIndex
                            theSibling.Add(parentFeature.Item(i))
                        Next
                    Else
                        ' For an open parent with startIndex after endIndex, elements
                        ' endIndex..startIndex are added and then reversed. Start 4 and end 2 add
                        ' 2 3 4, and the result then runs from element 4 back to element 2.
                        theSibling = .Add(GeometryUtilities.GetStartPoint(startObject))
                        For i = endIndex To startIndex
                            theSibling.Add(parentFeature.Item(i))
                        Next
                        theSibling.Reverse()
                    End If
                End If
            End With

            ' Display attributes are copied from the parent only when the application is set to
            ' use default attributes.
            If .Document.Application.Configuration.UseDefaultAttributes Then
                With theSibling
                    .Color = parentFeature.Color
                    .Layer = parentFeature.Layer
                    .LineType = parentFeature.LineType
                    .LineWeight = parentFeature.LineWeight
                End With
            End If

            Return theSibling
        End With
    End Function

    Public Shared Function ToDraftConic(featureChain As Esprit.FeatureChain) _
    As EspritFeatures.IComDraftConicFeature
        ' Builds a standalone COM feature, not added to the document, typed as a draft conic and
        ' carrying the chain's cut side, material removal, elements, depth and draft. TrySmash
        ' uses it to reach a ruled feature from a chain.
        Dim comFeature = DirectCast(featureChain.ComGraphicObject, EspritFeatures.ComFeature)
        Dim newComFeature As New EspritFeatures.ComFeature
        With newComFeature
            .CutSide = featureChain.CutSide
            .MaterialRemoval = featureChain.MaterialRemoval
            .FeatureType = EspritFeatures.geoFeatureType.geoDraftConic
        End With

        Dim draftConic = DirectCast(newComFeature, EspritFeatures.IComDraftConicFeature)

        With draftConic
            ' Elements are added in the chain's order, from 1 to Count.
            For i = 1 To comFeature.Count
                .Add(comFeature.Item(i))
            Next
            .Depth = featureChain.Depth
            .Draft = featureChain.Draft
        End With
        Return draftConic
    End Function

#Region " TryGet?AlongComponents "
    Public Shared Function TryGetElementAlong(comFeature As EspritFeatures.ComFeature,
                                              pointOn As EspritGeometryBase.IComPoint,
                                              ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement,
                                              Optional ByRef returnElementIndex As Integer = Nothing,
                                              Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        ' Two-step lookup: TryGetLengthAlong gives the distance along the whole feature to
        ' pointOn, and FeatureUtility.ElementAlong maps that distance to a 1-based element index
        ' and the remaining length within that element.
        Dim lengthAlong As Double
        If TryGetLengthAlong(comFeature, pointOn, lengthAlong) Then
            Try
                ' Errors from ElementAlong, or from Item with the index it returns, become False;
                ' out parameters set before the error may stay changed.
                returnElementIndex = FeatureUtility.ElementAlong(comFeature, lengthAlong, returnLengthAlongElement)
                returnComFeatureElement = comFeature.Item(returnElementIndex)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
        Return False
    End Function
    Public Shared Function TryGetElementAlong(draftConicFeature As Esprit.IDraftConicFeature,
                                              pointOn As EspritGeometryBase.IComPoint,
                                              ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement,
                                              Optional ByRef returnElementIndex As Integer = Nothing,
                                              Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        ' The draft conic and chain overloads convert with CComFeature and share the length-based
        ' search; a wrong underlying type throws from CComFeature, outside any Try.
        Return TryGetElementAlong(CComFeature(draftConicFeature), pointOn, returnComFeatureElement,
                                  returnElementIndex, returnLengthAlongElement)
    End Function
    Public Shared Function TryGetElementAlong(featureChain As Esprit.IFeatureChain,
                                              pointOn As EspritGeometryBase.IComPoint,
                                              ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement,
                                              Optional ByRef returnElementIndex As Integer = Nothing,
                                              Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        Return TryGetElementAlong(CComFeature(featureChain), pointOn, returnComFeatureElement,
                                  returnElementIndex, returnLengthAlongElement)
    End Function
    Public Shared Function TryGetElementAlong(ruledFeature As Esprit.IRuledFeature,
                                              pointOn As EspritGeometryBase.IComPoint,
                                              ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement,
                                              Optional ByRef returnElementIndex As Integer = Nothing,
                                              Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        ' Ruled features use the element-by-element scan in TryGetElementObjectAlong instead, and
        ' the element object it finds is discarded here.
        Dim returnElementObject As EspritGeometryBase.ComGeoBase = Nothing
        Return TryGetElementObjectAlong(ruledFeature, pointOn, returnElementObject,
                                        returnElementIndex, returnLengthAlongElement, returnComFeatureElement)
    End Function
    Public Shared Function TryGetElementIndexAlong(comFeature As EspritFeatures.ComFeature,
                                                   pointOn As EspritGeometryBase.IComPoint,
                                                   ByRef returnElementIndex As Integer,
                                                   Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        ' Same length-then-element lookup, handing back only the index and the length within the
        ' element.
        Dim lengthAlong As Double
        If TryGetLengthAlong(comFeature, pointOn, lengthAlong) Then
            Try
                returnElementIndex = FeatureUtility.ElementAlong(comFeature, lengthAlong, returnLengthAlongElement)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
        Return False
    End Function
    Public Shared Function TryGetElementIndexAlong(draftConicFeature As Esprit.IDraftConicFeature,
                                                   pointOn As EspritGeometryBase.IComPoint,
                                                   ByRef returnElementIndex As Integer,
                                                   Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        Return TryGetElementIndexAlong(CComFeature(draftConicFeature), pointOn,
                                       returnElementIndex, returnLengthAlongElement)
    End Function
    Public Shared Function TryGetElementIndexAlong(featureChain As Esprit.IFeatureChain,
                                                   pointOn As EspritGeometryBase.IComPoint,
                                                   ByRef returnElementIndex As Integer,
                                                   Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        Return TryGetElementIndexAlong(CComFeature(featureChain), pointOn,
                                       returnElementIndex, returnLengthAlongElement)
    End Function
    Public Shared Function TryGetElementIndexAlong(ruledFeature As Esprit.IRuledFeature,
                                                   pointOn As EspritGeometryBase.IComPoint,
                                                   ByRef returnElementIndex As Integer,
                                                   Optional ByRef returnLengthAlongElement As Double = Nothing) As Boolean
        ' Throwaway locals receive the outputs that this overload does not expose.
        Dim returnElementObject As EspritGeometryBase.ComGeoBase = Nothing
        Dim returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        Return TryGetElementObjectAlong(ruledFeature, pointOn, returnElementObject,
                                        returnElementIndex, returnLengthAlongElement, returnComFeatureElement)
    End Function
    Public Shared Function TryGetElementObjectAlong(comFeature As EspritFeatures.ComFeature,
                                                    pointOn As EspritGeometryBase.IComPoint,
                                                    ByRef returnElementObject As EspritGeometryBase.ComGeoBase,
                                                    Optional ByRef returnElementIndex As Integer = Nothing,
                                                    Optional ByRef returnLengthAlongElement As Double = Nothing,
                                                    Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean
        ' Like TryGetElementAlong on a COM feature, but also hands out the element's
        ' ElementObject.
        Dim lengthAlong As Double
        If TryGetLengthAlong(comFeature, pointOn, lengthAlong) Then
            Try
                returnElementIndex = FeatureUtility.ElementAlong(comFeature, lengthAlong, returnLengthAlongElement)
                returnComFeatureElement = comFeature.Item(returnElementIndex)
                returnElementObject = returnComFeatureElement.ElementObject
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
        Return False
    End Function

    Public Shared Function TryGetElementObjectAlong(draftConicFeature As Esprit.IDraftConicFeature,
                                                    pointOn As EspritGeometryBase.IComPoint,
                                                    ByRef returnElementObject As EspritGeometryBase.ComGeoBase,
                                                    Optional ByRef returnElementIndex As Integer = Nothing,
                                                    Optional ByRef returnLengthAlongElement As Double = Nothing,
                                                    Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean
        Return TryGetElementObjectAlong(CComFeature(draftConicFeature), pointOn, returnElementObject,
                                        returnElementIndex, returnLengthAlongElement, returnComFeatureElement)
    End Function
    Public Shared Function TryGetElementObjectAlong(featureChain As Esprit.IFeatureChain,
                                                    pointOn As EspritGeometryBase.IComPoint,
                                                    ByRef returnElementObject As EspritGeometryBase.ComGeoBase,
                                                    Optional ByRef returnElementIndex As Integer = Nothing,
                                                    Optional ByRef returnLengthAlongElement As Double = Nothing,
                                                    Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean
        Return TryGetElementObjectAlong(CComFeature(featureChain), pointOn, returnElementObject,
                                        returnElementIndex, returnLengthAlongElement, returnComFeatureElement)
    End Function
    Public Shared Function TryGetElementObjectAlong(ruledFeature As Esprit.IRuledFeature,
                                                    pointOn As EspritGeometryBase.IComPoint,
                                                    ByRef returnElementObject As EspritGeometryBase.ComGeoBase,
                                                    Optional ByRef returnElementIndex As Integer = Nothing,
                                                    Optional ByRef returnLengthAlongElement As Double = Nothing,
                                                    Optional ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement = Nothing) As Boolean
        ' The scan stops at the first element that contains pointOn. Bounded geometry is tested by
        ' ComGeometryUtilities.TryGetLengthAlong, which also fills in the length within the
        ' element; a point element matches when pointOn is the same point.
        With ruledFeature
            ' returnElementIndex is the loop counter, so after a full scan without a match it
            ' holds Count + 1 and the function returns False by default.
            For returnElementIndex = 1 To .Count
                returnComFeatureElement = .Item(returnElementIndex)
                With returnComFeatureElement
                    If .ElementObject IsNot Nothing Then
                        returnElementObject = .ElementObject
                        Dim geoElement = TryCast(returnElementObject, EspritGeometryBase.ComGeoBounded)
                        If geoElement IsNot Nothing Then
                            ' A failed length test moves on to the next element instead of ending
                            ' the search.
                            If Not ComGeometryUtilities.TryGetLengthAlong(
                              geoElement, pointOn, returnLengthAlongElement) Then Continue For
                            Return True
                        ElseIf returnElementObject.Type = EspritGeometryBase.geoElementType.geoPoint AndAlso
                          pointOn.IsSame(returnElementObject) Then
                            Return True
                        End If
                    End If
                End With
            Next
        End With
    End Function

    Public Shared Function TryGetLengthAlong(comFeature As EspritFeatures.ComFeature,
                                             pointOn As EspritGeometryBase.IComPoint,
                                             ByRef returnLength As Double) As Boolean
        Try
            ' FeatureUtility.LengthAlong does the measuring. Any exception becomes False, and
            ' returnLength is left unchanged on failure.
            returnLength = FeatureUtility.LengthAlong(comFeature, pointOn)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function TryGetLengthAlong(draftConicFeature As Esprit.IDraftConicFeature,
                                             pointOn As EspritGeometryBase.IComPoint,
                                             ByRef returnLength As Double) As Boolean
        Return TryGetLengthAlong(CComFeature(draftConicFeature), pointOn, returnLength)
    End Function
    Public Shared Function TryGetLengthAlong(featureChain As Esprit.IFeatureChain,
                                             pointOn As EspritGeometryBase.IComPoint,
                                             ByRef returnLength As Double) As Boolean
        Return TryGetLengthAlong(CComFeature(featureChain), pointOn, returnLength)
    End Function
#End Region

#Region " Create Feature from IComGeoBounded Elements "

    Private Shared Function GetComFeature(firstElement As EspritGeometryBase.ComGeoBounded) _
    As EspritFeatures.ComFeature
        ' Private seed used by GetComFeatures: a new chain-typed COM feature holding one element.
        Dim returnComFeature As New EspritFeatures.ComFeature
        With returnComFeature
            .FeatureType = EspritFeatures.geoFeatureType.geoChain
            .Add(GetComFeatureElement(firstElement))
        End With
        Return returnComFeature
    End Function
    Public Shared Function GetComFeature(elements As IEnumerable(Of EspritGeometryBase.ComGeoBounded)) _
    As EspritFeatures.ComFeature
        ' Unlike the other overloads, no feature type is set here, so the COM feature keeps its
        ' default type.
        Dim returnComFeature = New EspritFeatures.ComFeature
        elements.ToList.ForEach(Sub(element) returnComFeature.Add(GetComFeatureElement(element)))
        Return returnComFeature
    End Function
    Public Shared Function GetComFeature(elements As IEnumerable(Of EspritGeometryBase.ComGeoBounded),
                                         featureType As EspritFeatures.geoFeatureType) _
    As EspritFeatures.ComFeature
        Dim returnComFeature As New EspritFeatures.ComFeature
        ' The type is set before the elements are added.
        returnComFeature.FeatureType = featureType
        elements.ToList.ForEach(Sub(element) returnComFeature.Add(GetComFeatureElement(element)))
        Return returnComFeature
    End Function
    Public Shared Function GetComFeatureElement(element As EspritGeometryBase.ComGeoBounded) _
    As EspritFeatures.ComFeatureElement
        ' Each element gets its own empty custom property collection, which the land offset, open
        ' edge, radius style and taper angle accessors below read and write.
        Dim returnComFeatureElement As New EspritFeatures.ComFeatureElement
        With returnComFeatureElement
            .CustomProperties = New EspritProperties.CustomProperties
            .ElementObject = element
        End With
        Return returnComFeatureElement
    End Function
    Public Shared Function GetComFeatures(elements As IEnumerable(Of EspritGeometryBase.ComGeoBounded)) _
    As List(Of EspritFeatures.ComFeature)
        ' Splits a run of geometry into connected features. An element joins the current feature
        ' when its start meets that feature's end within system tolerance; otherwise it opens a
        ' new one. Example: (0,0)-(1,0), (1,0)-(1,1), (5,5)-(6,5) give two features, the first
        ' with two elements. An empty input makes First throw.
        Dim returnComFeatures As New List(Of EspritFeatures.ComFeature)

        Dim compiler = GetComFeature(elements.First)
        returnComFeatures.Add(compiler)

        For Each element In elements.Skip(1)
            ' The end point is read again on every pass, because adding an element moves the
            ' current feature's end.
            Dim compilerEndPoint = compiler.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapToEnd)
            Dim readerStartPoint = element.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapToStart)
            If compilerEndPoint.IsSameTolerance(
              readerStartPoint, SystemToleranceProvider.DefaultSystemTolerance.Value) Then
                compiler.Add(GetComFeatureElement(element))
            Else
                compiler = GetComFeature(element)
                returnComFeatures.Add(compiler)
            End If
        Next
        Return returnComFeatures
    End Function

#Region " Feature Element Custom Properties "
    Public Shared Function GetLandOffsetEnd(feature As Esprit.IFeature, index As Integer) As Double
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        ' The element-level getters go through TryGetComFeatureElement and return 0, or False,
        ' when the index is outside 1..Count. The value itself is read from the element's custom
        ' properties by name.
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Dim properties = DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties)
            Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_LandOffsetEnd").Value
        Else
            Return 0
        End If
    End Function
    Public Shared Function GetLandOffsetEnd(feature As EspritFeatures.IComFeature, index As Integer) As Double
        ' The IComFeature overloads skip the range check, so a bad index surfaces as whatever Item
        ' throws.
        Dim properties = DirectCast(feature.Item(index).CustomProperties, EspritProperties.CustomProperties)
        Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_LandOffsetEnd").Value
    End Function
    Public Shared Function SetLandOffsetEnd(feature As Esprit.IFeature, index As Integer,
                                            Optional newValue As Double = 0) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        ' Setters return False for an out-of-range index and otherwise pass on the result of the
        ' TrySet call.
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Return CustomPropertyUtilities.TrySetCustomDoubleValue(
              DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties),
              "DraftConicFeature_LandOffsetEnd", newValue)
        Else
            Return False
        End If
    End Function

    Public Shared Function GetLandOffsetStart(feature As Esprit.IFeature, index As Integer) As Double
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Dim properties = DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties)
            Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_LandOffsetStart").Value
        Else
            Return 0
        End If
    End Function
    Public Shared Function GetLandOffsetStart(feature As EspritFeatures.IComFeature, index As Integer) As Double
        Dim properties = DirectCast(feature.Item(index).CustomProperties, EspritProperties.CustomProperties)
        Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_LandOffsetStart").Value
    End Function
    Public Shared Function SetLandOffsetStart(feature As Esprit.IFeature, index As Integer,
                                              Optional newValue As Double = 0) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Return CustomPropertyUtilities.TrySetCustomDoubleValue(
              DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties),
              "DraftConicFeature_LandOffsetStart", newValue)
        Else
            Return False
        End If
    End Function

    Public Shared Function GetOpenEdge(feature As Esprit.IFeature, index As Integer) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Dim properties = DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties)
            Return CustomPropertyUtilities.GetCustomBooleanValue(properties, "Feature_OpenEdge").Value
        Else
            Return False
        End If
    End Function
    Public Shared Function GetOpenEdge(feature As EspritFeatures.IComFeature, index As Integer) As Boolean
        Dim properties = DirectCast(feature.Item(index).CustomProperties, EspritProperties.CustomProperties)
        Return CustomPropertyUtilities.GetCustomBooleanValue(properties, "Feature_OpenEdge").Value
    End Function
    Public Shared Function SetOpenEdge(feature As Esprit.IFeature, index As Integer,
                                       Optional newValue As Boolean = True) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Return CustomPropertyUtilities.TrySetCustomBooleanValue(
              DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties),
              "Feature_OpenEdge", newValue)
        Else
            Return False
        End If
    End Function
    Public Shared Function ToggleOpenEdge(feature As Esprit.IFeature, index As Integer) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        ' Flips the stored open-edge flag of one element, and returns False for an out-of-range
        ' index.
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Return CustomPropertyUtilities.TryToggleCustomBooleanValue(
              DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties),
              "Feature_OpenEdge")
        Else
            Return False
        End If
    End Function

    Public Shared Function GetRadiusStyle(feature As Esprit.IFeature, index As Integer) As Integer
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Dim properties = DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties)
            ' Radius style is stored and read as a 32-bit integer property.
            Return CustomPropertyUtilities.GetCustomInt32Value(properties, "DraftConicFeature_RadiusStyle").Value
        Else
            Return 0
        End If
    End Function
    Public Shared Function GetRadiusStyle(feature As EspritFeatures.IComFeature, index As Integer) As Integer
        Dim properties = DirectCast(feature.Item(index).CustomProperties, EspritProperties.CustomProperties)
        Return CustomPropertyUtilities.GetCustomInt32Value(properties, "DraftConicFeature_RadiusStyle").Value
    End Function
    Public Shared Function SetRadiusStyle(feature As Esprit.IFeature, index As Integer,
                                          Optional newValue As Integer = 0) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Return CustomPropertyUtilities.TrySetCustomInt32Value(
              DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties),
              "DraftConicFeature_RadiusStyle", newValue)
        Else
            Return False
        End If
    End Function

    Public Shared Function GetTaperAngleStart(feature As Esprit.IFeature, index As Integer) As Double
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Dim properties = DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties)
            Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_TaperAngleStart").Value
        Else
            Return 0
        End If
    End Function
    Public Shared Function GetTaperAngleStart(feature As EspritFeatures.IComFeature, index As Integer) As Double
        Dim properties = DirectCast(feature.Item(index).CustomProperties, EspritProperties.CustomProperties)
        Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_TaperAngleStart").Value
    End Function
    Public Shared Function SetTaperAngleStart(feature As Esprit.IFeature, index As Integer,
                                              Optional newValue As Double = 0) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Return CustomPropertyUtilities.TrySetCustomDoubleValue(
              DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties),
              "DraftConicFeature_TaperAngleStart", newValue)
        Else
            Return False
        End If
    End Function
    Public Shared Sub SetTaperAngle(comFeature As EspritFeatures.IComDraftConicFeature, taperAngleValue As Double)
        ' Writes the same value to both the start and end taper angles of every element; the
        ' result of each write is ignored.
        For Each element As EspritFeatures.ComFeatureElement In comFeature
            Dim properties = DirectCast(element.CustomProperties, EspritProperties.CustomProperties)
            CustomPropertyUtilities.TrySetCustomDoubleValue(properties, "DraftConicFeature_TaperAngleStart", taperAngleValue)
            CustomPropertyUtilities.TrySetCustomDoubleValue(properties, "DraftConicFeature_TaperAngleEnd", taperAngleValue)
        Next
    End Sub

    Public Shared Function GetTaperAngleEnd(feature As Esprit.IFeature, index As Integer) As Double
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Dim properties = DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties)
            Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_TaperAngleEnd").Value
        Else
            Return 0
        End If
    End Function
    Public Shared Function GetTaperAngleEnd(feature As EspritFeatures.IComFeature, index As Integer) As Double
        Dim properties = DirectCast(feature.Item(index).CustomProperties, EspritProperties.CustomProperties)
        Return CustomPropertyUtilities.GetCustomDoubleValue(properties, "DraftConicFeature_TaperAngleEnd").Value
    End Function
    Public Shared Function SetTaperAngleEnd(feature As Esprit.IFeature, index As Integer,
                                            Optional newValue As Double = 0) As Boolean
        Dim comFeatureElement As EspritFeatures.ComFeatureElement = Nothing
        If TryGetComFeatureElement(feature, index, comFeatureElement) Then
            Return CustomPropertyUtilities.TrySetCustomDoubleValue(
              DirectCast(comFeatureElement.CustomProperties, EspritProperties.CustomProperties),
              "DraftConicFeature_TaperAngleEnd", newValue)
        Else
            Return False
        End If
    End Function

    Public Shared Function TryGetComFeatureElement(feature As Esprit.IFeature, index As Integer,
                                                   ByRef returnComFeatureElement As EspritFeatures.ComFeatureElement) As Boolean
        returnComFeatureElement = Nothing
        ' DirectCast throws if the feature's COM object is not a ComFeature; otherwise the range
        ' test keeps Item from being called with a bad index.
        With DirectCast(feature.ComGraphicObject, EspritFeatures.ComFeature)
            If index >= 1 AndAlso index <= .Count Then
                returnComFeatureElement = .Item(index)
            End If
        End With
        Return returnComFeatureElement IsNot Nothing
    End Function
#End Region

    Public Shared Function ToFeatureSet(features As IEnumerable(Of Esprit.IFeature)) As Esprit.FeatureSet
        Dim returnFeatureSet As Esprit.FeatureSet
        ' Null or empty input yields Nothing. Otherwise the set is made in the first feature's
        ' document, and every feature is added in input order.
        If features Is Nothing OrElse Not features.Any Then
            returnFeatureSet = Nothing
        Else
            returnFeatureSet = features.First.Document.FeatureSets.Add
            features.ToList.ForEach(Sub(feature) returnFeatureSet.Add(feature))
        End If
        Return returnFeatureSet
    End Function
    Public Shared Function ToFeatureSet(features As IEnumerable(Of Esprit.IFeature),
                                        featureType As EspritConstants.espFeatureType) As Esprit.FeatureSet
        Dim returnFeatureSet As Esprit.FeatureSet
        If features Is Nothing OrElse Not features.Any Then
            returnFeatureSet = Nothing
        Else
            ' Same as the overload above, but the set is created with the given feature type.
            returnFeatureSet = features.First.Document.FeatureSets.Add(featureType)
            features.ToList.ForEach(Sub(feature) returnFeatureSet.Add(feature))
        End If
        Return returnFeatureSet
    End Function
    Public Shared Function TryGetFeatureSetContaining(feature As Esprit.IFeature,
                                                      ByRef returnFeatureSet As Esprit.FeatureSet,
                                                      Optional ByRef returnIndex As Integer? = Nothing) As Boolean
        Dim foundIndex As Integer? = Nothing
        ' FirstOrDefault stops at the first set that contains the feature, so foundIndex, written
        ' by each FeatureSetContains call, holds the position in that set. When no set matches it
        ' ends as Nothing, because every failed search resets it.
        returnFeatureSet = GetFeatureSets().FirstOrDefault(Function(item) FeatureSetContains(item, feature, foundIndex))
        returnIndex = foundIndex
        Return returnFeatureSet IsNot Nothing
    End Function
    Public Shared Function TrySetFeatureType(feature As Esprit.IFeature,
                                             newType As EspritConstants.espFeatureType) As Boolean
        Return False
    End Function

    Private Shared Function GetComChainFeature(geometryElements As IEnumerable(Of EspritGeometryBase.ComGeoBounded),
                                               Optional depth As Double = 0,
                                               Optional draftAngle As Double = 0) As EspritFeatures.IComChainFeature
        ' A nonzero draft angle needs a depth, and the check runs before any COM object is built.
        ' Example: depth 0 with angle 5 throws, while depth 0 with angle 0 is allowed.
        If draftAngle <> 0 AndAlso depth = 0 Then
            Throw New ArgumentException("Depth cannot be zero if draft angle <> 0.", "Depth")
        End If

        Dim noCam = DirectCast(GetComFeature(geometryElements, EspritFeatures.geoFeatureType.geoChain), EspritFeatures.IComChainFeature)

        noCam.Depth = depth
        ' The angle is passed through D2R before it is stored on the COM feature.
        noCam.DraftAngle = CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities.D2R(draftAngle)

        Return noCam
    End Function
    Private Shared Function GetComDraftConicFeature(geometryElements As IEnumerable(Of EspritGeometryBase.ComGeoBounded),
                                                    Optional depth As Double = 0,
                                                    Optional draftAngle As Double = 0) As EspritFeatures.IComDraftConicFeature
        If draftAngle <> 0 AndAlso depth = 0 Then
            Throw New ArgumentException("Depth cannot be zero if draft angle <> 0.", "Depth")
        End If

        ' Same construction as GetComChainFeature, but the COM feature is typed as a draft conic.
        Dim noCam = DirectCast(GetComFeature(geometryElements, EspritFeatures.geoFeatureType.geoDraftConic), EspritFeatures.IComDraftConicFeature)

        noCam.Depth = depth
        noCam.DraftAngle = CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities.D2R(draftAngle)

        Return noCam
    End Function

    Public Shared Function CreateFeatureChain(geometryElements As IEnumerable(Of EspritGeometryBase.ComGeoBounded),
                                              Optional depth As Double = 0,
                                              Optional draftAngle As Double = 0,
                                              Optional baseName As String = Nothing,
                                              Optional enableUndo As Boolean = True) _
    As Esprit.FeatureChain
        ' The COM feature is built first, so argument errors throw before any undo transaction is
        ' opened.
        Dim noCam As EspritFeatures.IComChainFeature = GetComChainFeature(geometryElements, depth, draftAngle)

        Dim featureChain As Esprit.FeatureChain = Nothing
        ' Renaming happens only when creation succeeded and a nonblank base name was given;
        ' otherwise the chain keeps the name it was created with. A failed creation returns
        ' Nothing.
        If TryCreateFeature(noCam, enableUndo, featureChain) AndAlso
          Not String.IsNullOrWhiteSpace(baseName) Then
            ' Names are read after the new chain was added, and GetUniqueFeatureName receives them
            ' together with the base name.
            Dim existingNames = GetFeatureChainNames()
            featureChain.Name = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.GetUniqueFeatureName(baseName, existingNames)
        End If

        Return featureChain
    End Function

    Public Shared Function CreateDraftConicFeature(geometryElements As IEnumerable(Of EspritGeometryBase.ComGeoBounded),
                                                   Optional depth As Double = 0,
                                                   Optional draftAngle As Double = 0,
                                                   Optional baseName As String = Nothing,
                                                   Optional enableUndo As Boolean = True) _
    As Esprit.DraftConicFeature
        Dim noCam As EspritFeatures.IComDraftConicFeature = GetComDraftConicFeature(geometryElements, depth, draftAngle)

        Dim noDraft As Esprit.DraftConicFeature = Nothing
        If TryCreateFeature(noCam, enableUndo, noDraft) Then
            If Not String.IsNullOrWhiteSpace(baseName) Then
                Dim existingNames = GetDraftConicFeatureNames.ToList
                noDraft.Name = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.GetUniqueFeatureName(baseName, existingNames)
            Else
                ' Without a base name, the resource format is filled with the feature's Key, and
                ' "{0} Draft Conic" is passed as the alternative format.
                noDraft.Name = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.SafeFormat(My.Resources.DraftConicFeaturesDefaultName,
                                                                                                  "{0} Draft Conic", noDraft.Key)
            End If
        End If
        Return noDraft
    End Function

    Public Shared Function CreateRuledFeature(geometryElements As IEnumerable(Of EspritGeometryBase.ComGeoBounded),
                                              Optional depth As Double = 0,
                                              Optional draftAngle As Double = 0,
                                              Optional baseName As String = Nothing,
                                              Optional enableUndo As Boolean = True) _
    As Esprit.RuledFeature
        Dim ruled As Esprit.RuledFeature = Nothing
        ' A ruled feature is produced by way of a temporary draft conic feature, which is added to
        ' the document without undo.
        Dim noCam As EspritFeatures.IComDraftConicFeature = GetComDraftConicFeature(geometryElements, depth, draftAngle)

        Dim noDraft As Esprit.DraftConicFeature = Nothing
        If TryCreateFeature(noCam, False, noDraft) Then
            Dim ruledComFeature As EspritFeatures.ComFeature =
              DirectCast(noDraft.ComGraphicObject, EspritFeatures.IComDraftConicFeature).CreateRuledFeature
            ' Only the final ruled feature is added inside an undo transaction, and only when
            ' enableUndo is set.
            If TryCreateFeature(ruledComFeature, enableUndo, ruled) Then
                If Not String.IsNullOrWhiteSpace(baseName) Then
                    Dim existingNames = GetRuledFeatureNames.ToList
                    ruled.Name = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.GetUniqueFeatureName(baseName, existingNames)
                Else
                    ruled.Name = CallaNia.AnnexLibraries.UtilityAnnex.StringUtilities.SafeFormat(My.Resources.RuledFeaturesDefaultName,
                                                                                                    "{0} Ruled", ruled.Key)
                End If
            End If

            ' Remove the intermediate draft conic feature.
            EspritManager.GraphicsCollection.Remove(noDraft.GraphicsCollectionIndex)
        End If
        ' Nothing is returned if either creation step fails.
        Return ruled
    End Function

    Private Shared Function TryCreateFeature(Of T As Esprit.IFeature) _
    (comFeature As EspritFeatures.IComFeature, enableUndo As Boolean, ByRef returnFeature As T) As Boolean
        ' The transaction is opened before the add. The Finally block always closes it, committing
        ' only when a feature was obtained.
        If enableUndo Then EspritManager.Document.OpenUndoTransaction()

        Try
            ' Adding the COM feature to the graphics collection creates the document feature.
            ' DirectCast to T throws if the created object is of another type, which lands in the
            ' Catch and returns False.
            returnFeature = DirectCast(EspritManager.GraphicsCollection.Add(comFeature), T)
            AttributesUtilities.CheckAttributes(returnFeature)
            Return True
        Catch ex As Exception
            Return False
        Finally
            If enableUndo Then EspritManager.Document.CloseUndoTransaction(returnFeature IsNot Nothing)
        End Try
    End Function

    Public Shared Function GetDirection(geometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded)) _
    As EspritConstants.espClockDirection?
        ' The geometry is wrapped in a temporary COM feature with no feature type set, just to ask
        ' its direction; Nothing means the direction could not be computed.
        Dim comFeature = GetComFeature(geometry)

        Try
            Return FeatureUtility.Direction(comFeature)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region
End Class
