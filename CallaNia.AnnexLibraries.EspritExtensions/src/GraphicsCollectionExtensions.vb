Imports System.Runtime.CompilerServices
Imports Esprit

''' <summary>
''' Key lookups that return False instead of throwing. Each overload follows the same pattern.
''' </summary>
Public Module GraphicsCollectionExtensions
    ''' <summary>
    ''' Extension methods on the collection interfaces, so a call reads
    ''' annotations.ContainsKey("A1", found); the out parameter is Optional ByRef, so a caller may
    ''' omit it and the call becomes a plain existence test.
    ''' </summary>
    <Extension()>
    Public Function ContainsKey(annotations As IAnnotations, key As String, Optional ByRef returnAnnotation As Annotation = Nothing) As Boolean
        ' Reset first, so a failed lookup never leaves the caller's earlier value in place.
        returnAnnotation = Nothing
        ' If annotations itself is Nothing, the indexer call raises a NullReferenceException
        ' inside this Try, so a missing collection also yields False instead of throwing.
        Try
            ' The indexer throws when the key is absent. Every exception is caught, so a missing
            ' key and any other failure both end as False.
            returnAnnotation = annotations(key)
        Catch ex As Exception
        End Try

        ' True only when the indexer returned an object. A lookup that yields Nothing without
        ' throwing also counts as absent.
        Return returnAnnotation IsNot Nothing
    End Function

    ''' <summary>
    ''' Overload resolution picks this version from the static type of the collection, so a variable
    ''' typed as IArcs reaches it.
    ''' </summary>
    <Extension()>
    Public Function ContainsKey(arcs As IArcs, key As String, Optional ByRef returnArc As Arc = Nothing) As Boolean
        ' The reset also protects the result: without it, a caller whose variable already held an
        ' arc would get True for a missing key, because the return test reads this same variable.
        returnArc = Nothing
        Try
            returnArc = arcs(key)
        Catch ex As Exception
        End Try

        Return returnArc IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(circles As ICircles, key As String, Optional ByRef returnCircle As Circle = Nothing) As Boolean
        returnCircle = Nothing
        Try
            ' Example: circles.ContainsKey("C9", c) with no circle keyed "C9" sets c to Nothing,
            ' the indexer throws, the catch discards it, and the result is False with c still
            ' Nothing.
            returnCircle = circles(key)
        Catch ex As Exception
        End Try

        Return returnCircle IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(curves As ICurves, key As String, Optional ByRef returnCurve As Curve = Nothing) As Boolean
        returnCurve = Nothing
        Try
            ' The key reaches the indexer unchanged; no trimming or case folding happens here, so
            ' matching is whatever the curves indexer does.
            returnCurve = curves(key)
        Catch ex As Exception
        End Try

        Return returnCurve IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(draftconicfeatures As IDraftConicFeatures, key As String, Optional ByRef returnDraftConicFeature As DraftConicFeature = Nothing) As Boolean
        returnDraftConicFeature = Nothing
        Try
            ' Each miss goes through one thrown and caught exception, so checking many absent keys
            ' in a loop costs one exception per key.
            returnDraftConicFeature = draftconicfeatures(key)
        Catch ex As Exception
        End Try

        Return returnDraftConicFeature IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(featurechains As IFeatureChains, key As String, Optional ByRef returnFeatureChain As FeatureChain = Nothing) As Boolean
        returnFeatureChain = Nothing
        Try
            ' Every exception type is discarded, including ones that have nothing to do with a
            ' missing key, so the caller cannot tell a missing key from any other failure.
            returnFeatureChain = featurechains(key)
        Catch ex As Exception
        End Try

        Return returnFeatureChain IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(featureptops As IFeaturePtops, key As String, Optional ByRef returnFeaturePtop As FeaturePtop = Nothing) As Boolean
        returnFeaturePtop = Nothing
        Try
            returnFeaturePtop = featureptops(key)
        Catch ex As Exception
        End Try

        ' True means the caller's variable now refers to the object the indexer returned.
        Return returnFeaturePtop IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(featuresets As IFeatureSets, key As String, Optional ByRef returnFeatureSet As FeatureSet = Nothing) As Boolean
        returnFeatureSet = Nothing
        Try
            returnFeatureSet = featuresets(key)
        Catch ex As Exception
        End Try

        Return returnFeatureSet IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(freeformfeatures As IFreeFormFeatures, key As String, Optional ByRef returnFreeFormFeature As FreeFormFeature = Nothing) As Boolean
        returnFreeFormFeature = Nothing
        Try
            returnFreeFormFeature = freeformfeatures(key)
        Catch ex As Exception
        End Try

        Return returnFreeFormFeature IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(lines As ILines, key As String, Optional ByRef returnLine As Line = Nothing) As Boolean
        returnLine = Nothing
        Try
            returnLine = lines(key)
        Catch ex As Exception
        End Try

        Return returnLine IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(machineOperations As IMachineOperations, key As String, Optional ByRef returnMachineOperation As MachineOperation = Nothing) As Boolean
        ' On False, returnMachineOperation is Nothing on every path, whether the indexer threw or
        ' returned Nothing.
        returnMachineOperation = Nothing
        Try
            returnMachineOperation = machineOperations(key)
        Catch ex As Exception
        End Try

        Return returnMachineOperation IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(partOperations As IPartOperations, key As String, Optional ByRef returnPartOperation As PartOperation = Nothing) As Boolean
        returnPartOperation = Nothing
        Try
            returnPartOperation = partOperations(key)
        Catch ex As Exception
        End Try

        Return returnPartOperation IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(points As IPoints, key As String, Optional ByRef returnPoint As Point = Nothing) As Boolean
        returnPoint = Nothing
        Try
            ' Example: points.ContainsKey("P1", p) with a point keyed "P1" leaves p referring to
            ' that point and returns True.
            returnPoint = points(key)
        Catch ex As Exception
        End Try

        Return returnPoint IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(ruledfeatures As IRuledFeatures, key As String, Optional ByRef returnRuledFeature As RuledFeature = Nothing) As Boolean
        returnRuledFeature = Nothing
        Try
            returnRuledFeature = ruledfeatures(key)
        Catch ex As Exception
        End Try

        Return returnRuledFeature IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(segments As ISegments, key As String, Optional ByRef returnSegment As Segment = Nothing) As Boolean
        returnSegment = Nothing
        Try
            returnSegment = segments(key)
        Catch ex As Exception
        End Try

        Return returnSegment IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(solids As ISolids, key As String, Optional ByRef returnSolid As Solid = Nothing) As Boolean
        returnSolid = Nothing
        Try
            returnSolid = solids(key)
        Catch ex As Exception
        End Try

        Return returnSolid IsNot Nothing
    End Function

    <Extension()>
    Public Function ContainsKey(workcoordinates As IWorkCoordinates, key As String, Optional ByRef returnWorkCoordinate As WorkCoordinate = Nothing) As Boolean
        returnWorkCoordinate = Nothing
        Try
            ' A key passed as Nothing is handed to the indexer as is, and gives False whenever the
            ' indexer throws or returns Nothing.
            returnWorkCoordinate = workcoordinates(key)
        Catch ex As Exception
        End Try

        Return returnWorkCoordinate IsNot Nothing
    End Function
End Module
