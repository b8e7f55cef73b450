' Builds closed Esprit feature chains for four shapes: a circle with two parallel flats, a circle
' with one flat, a rectangle with optional corner fillets, and a slot. Each builder takes the
' absolute value of its sizes and checks them, then lays out arcs and segments around the document
' origin. It starts the chain at the midpoint of one straight side and adds the elements so that
' each one ends where the next one starts. For counterclockwise direction it reverses the chain.
' It then moves the chain to the center point in the given plane, or in the active plane if none
' is given, names it from a base name, and records the inputs as custom properties.
Option Explicit On
Option Strict On
Option Infer On

Imports CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex.ResourcesUtilities

Imports CallaNia.AnnexLibraries.EspritAnnex.AttributesUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.CustomPropertyUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.FeatureUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.GeometryUtilities


Public Class FeatureShapesUtilities
    ''' <summary>
    ''' Each base name is read from the resource manager for the resource culture, and If() falls
    ''' back to the literal when the lookup yields Nothing. These shared fields are writable and
    ''' serve as both the feature name prefix and the custom property set name.
    ''' </summary>
    Public Shared DDHoleFeatureBaseName As String = If(UtilityAnnex.ResourcesExtensions.TryGetString(My.Resources.Resources.ResourceManager, "FeatureShapesUtilities_DDHoleFeatureBaseName", My.Resources.Resources.Culture), "DD-Hole")

    Public Shared DHoleFeatureBaseName As String = If(UtilityAnnex.ResourcesExtensions.TryGetString(My.Resources.Resources.ResourceManager, "FeatureShapesUtilities_DHoleFeatureBaseName", My.Resources.Resources.Culture), "D-Hole")

    Public Shared RectangleFeatureBaseName As String = If(UtilityAnnex.ResourcesExtensions.TryGetString(My.Resources.Resources.ResourceManager, "FeatureShapesUtilities_RectangleFeatureBaseName", My.Resources.Resources.Culture), "Rectangle")

    Public Shared SlotFeatureBaseName As String = If(UtilityAnnex.ResourcesExtensions.TryGetString(My.Resources.Resources.ResourceManager, "FeatureShapesUtilities_SlotFeatureBaseName", My.Resources.Resources.Culture), "Slot")

    ''' <summary>
    ''' Builds a circle with two parallel flats, each distanceToFlat from the center and running
    ''' along flatAngle, which is given in radians.
    ''' </summary>
    Public Shared Function DDHole(ByVal center As Esprit.Point,
                                  ByVal radius As Double,
                                  ByVal distanceToFlat As Double,
                                  Optional ByVal flatAngle As Double = 0,
                                  Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwiseMachining,
                                  Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        ' Signs are dropped, so negative sizes give the same shape and the check below sees only
        ' magnitudes.
        distanceToFlat = Math.Abs(distanceToFlat)
        radius = Math.Abs(radius)

        ' A distanceToFlat above radius would make Acos return NaN, and zero would shrink both
        ' arcs to nothing. A value equal to radius is accepted: the arcs become half circles and
        ' the flats have zero length.
        If distanceToFlat > radius OrElse distanceToFlat = 0 Then
            Throw New ArgumentOutOfRangeException("Radius, DistanceToFlat", _
                                                  "DistanceToFlat cannot be zero and must be less than Radius.")
        End If

        ' deltaAngle is the angle at which a flat meets the circle. Example: radius 10,
        ' distanceToFlat 5 and flatAngle 0 give deltaAngle 60°. Arc 0 then runs from -30° to 30°
        ' with ends (8.66, -5) and (8.66, 5), arc 1 runs from 150° to 210°, and the flats lie on y
        ' = -5 and y = 5.
        Dim deltaAngle As Double = Math.Acos(distanceToFlat / radius)
        ' Element 1 is element 0 plus π, so the second arc is the first one turned half a turn.
        Dim startAngle#() = {flatAngle - PiHalves + deltaAngle, Math.PI}
        startAngle(1) += startAngle(0)
        Dim finishAngle#() = {flatAngle + PiHalves - deltaAngle, Math.PI}
        finishAngle(1) += finishAngle(0)
        Dim arcs As Esprit.Arc() = New Esprit.Arc(1) {}
        Dim vertex As Esprit.Point() = New Esprit.Point(4) {}
        Dim sides As Esprit.Segment() = New Esprit.Segment(2) {}

        Dim document As Esprit.Document = center.Document

        If plane Is Nothing Then plane = document.ActivePlane

        ' Both arcs are centered on the document origin, and the chain is moved to center later.
        ' Their ends fill vertex 1 to 4 in path order.
        For j As Integer = 0 To 1
            arcs(j) = document.GetArc(document.GetPoint(0, 0, 0), _
                                      radius, startAngle(j), finishAngle(j))
            With arcs(j)
                vertex(2 * j + 1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
                vertex(2 * j + 2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            End With
        Next

        ' The chain starts halfway along the flat that joins the end of arc 1 to the start of arc
        ' 0, which is (0, -5) in the example. Sides 0 and 2 are therefore the two halves of that
        ' flat.
        vertex(0) = GetMidPoint(vertex(1), vertex(4))

        sides(0) = document.GetSegment(vertex(0), vertex(1))
        sides(1) = document.GetSegment(vertex(2), vertex(3))
        sides(2) = document.GetSegment(vertex(4), vertex(0))

        ' The chain is created starting at vertex 0, so the elements must be added below in path
        ' order.
        Dim Result As Esprit.FeatureChain = CheckAttributes(document.FeatureChains.Add(vertex(0)))

        document = Nothing

        With Result
            .Add(sides(0))
            .Add(arcs(0))
            .Add(sides(1))
            .Add(arcs(1))
            .Add(sides(2))

            ' The elements are always added in one order, and counterclockwise machining is
            ' obtained by reversing the finished chain.
            If direction = EspritConstants.espClockDirection.espCounterClockwiseMachining Then
                Result.Reverse()
            End If
        End With

        ' The rotation is 0 because flatAngle has already oriented the geometry.
        FeatureUtilities.MoveFeatureToPointInPlane(Result, center, plane, 0)

        Result.Name = FeatureUtilities.GetFeatureNameNumbered(DDHoleFeatureBaseName, False)
        Result.Plane = plane

        'Add custom properties.
        Dim properties As EspritProperties.CustomProperties = CustomPropertyUtilities.AddCustomProperties(Result.CustomProperties, DDHoleFeatureBaseName, False, True, Nothing, Nothing)
        ' The stored values are the normalized inputs: absolute sizes, the flat angle converted to
        ' degrees by R2D, and the direction enum stored as a long.
        With center
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center X", .X, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Y", .Y, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Z", .Z, True, True, Nothing, Nothing)
        End With

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Radius", radius, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Distance To Flat", distanceToFlat, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Flat Angle", R2D(flatAngle), True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomLong(properties,
                                              "Direction", direction, True, True, Nothing, Nothing)

        Return Result

    End Function

    ''' <summary>
    ''' Builds a circle with one flat at distanceToFlat from the center. The flat runs parallel to
    ''' flatAngle, on the side facing flatAngle minus 90°.
    ''' </summary>
    Public Shared Function DHole(ByVal center As Esprit.Point,
                                 ByVal radius As Double,
                                 ByVal distanceToFlat As Double,
                                 Optional ByVal flatAngle As Double = 0,
                                 Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwiseMachining,
                                 Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        distanceToFlat = Math.Abs(distanceToFlat)
        radius = Math.Abs(radius)

        ' Unlike DDHole, zero is accepted here: deltaAngle becomes 90° and the arc is a half
        ' circle whose flat passes through the center. A value equal to radius gives a full circle
        ' with a zero-length flat.
        If distanceToFlat > radius Then
            Throw New ArgumentOutOfRangeException("Radius, DistanceToFlat", _
                                                  "DistanceToFlat must be less than Radius.")
        End If

        Dim deltaAngle As Double = Math.Acos(distanceToFlat / radius)
        Dim startAngle As Double = flatAngle - PiHalves + deltaAngle
        ' TwicePi is added so the finish lies past the start and the arc takes the long way round.
        ' Example: radius 10, distanceToFlat 5 and flatAngle 0 give an arc from -30° to 210°,
        ' spanning 240°, with ends (8.66, -5) and (-8.66, -5) and the flat on y = -5.
        Dim finishAngle As Double = flatAngle - PiHalves - deltaAngle + TwicePi
        Dim arc As Esprit.Arc
        Dim vertex As Esprit.Point() = New Esprit.Point(2) {}
        Dim sides As Esprit.Segment() = New Esprit.Segment(1) {}

        Dim document As Esprit.Document = center.Document

        If plane Is Nothing Then plane = document.ActivePlane

        arc = document.GetArc(document.GetPoint(0, 0, 0),
                              radius, startAngle, finishAngle)

        With arc
            vertex(1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
            vertex(2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
        End With

        ' The chain starts at the midpoint of the flat, (0, -5) in the example, and the flat is
        ' split into sides 0 and 1 on either side of the arc.
        vertex(0) = GetMidPoint(vertex(1), vertex(2))

        sides(0) = document.GetSegment(vertex(0), vertex(1))
        sides(1) = document.GetSegment(vertex(2), vertex(0))

        Dim Result As Esprit.FeatureChain = CheckAttributes(document.FeatureChains.Add(vertex(0)))

        document = Nothing

        With Result
            .Add(sides(0))
            .Add(arc)
            .Add(sides(1))

            If direction = EspritConstants.espClockDirection.espCounterClockwiseMachining Then
                Result.Reverse()
            End If
        End With

        ' The rotation is 0 because flatAngle is already built into the geometry.
        FeatureUtilities.MoveFeatureToPointInPlane(Result, center, plane, 0)
        Result.Name = FeatureUtilities.GetFeatureNameNumbered(DHoleFeatureBaseName, False)
        Result.Plane = plane

        'Add custom properties.
        Dim properties As EspritProperties.CustomProperties = CustomPropertyUtilities.AddCustomProperties(Result.CustomProperties, DHoleFeatureBaseName, False, True, Nothing, Nothing)
        With center
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center X", .X, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Y", .Y, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Z", .Z, True, True, Nothing, Nothing)
        End With

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Radius", radius, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Distance To Flat", distanceToFlat, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Flat Angle", R2D(flatAngle), True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomLong(properties,
                                              "Direction", direction, True, True, Nothing, Nothing)

        Return Result

    End Function

    ''' <summary>
    ''' Builds a rectangle with length along X and height along Y, centered on center and turned by
    ''' angle in radians, with fillets on the corners when filletRadius is above 0.
    ''' </summary>
    Public Shared Function Rectangle(ByVal center As Esprit.Point,
                                     ByVal length As Double,
                                     ByVal height As Double,
                                     Optional ByVal angle As Double = 0,
                                     Optional ByVal filletRadius As Double = 0,
                                     Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwiseMachining,
                                     Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        height = Math.Abs(height)
        length = Math.Abs(length)

        ' filletRadius is not made absolute, so the checks compare against twice its signed value.
        ' Equality passes and leaves zero-length sides between the fillets.
        Dim twoFillets As Double = 2 * filletRadius

        If height < twoFillets Then
            Throw New ArgumentOutOfRangeException("Height", _
                                                  "Height cannot be less than twice the FilletRadius.")
        End If

        If length < twoFillets Then
            Throw New ArgumentOutOfRangeException("Length", _
                                                  "Length cannot be less than twice the FilletRadius.")
        End If

        ' x and y locate the fillet centers, which are the corners themselves when filletRadius is
        ' 0. Example: length 40, height 20 and fillet 3 give x 17 and y 7.
        Dim x As Double = length / 2 - filletRadius
        Dim y As Double = height / 2 - filletRadius
        Dim arcs(4) As Esprit.Arc
        Dim vertex As Esprit.Point() = New Esprit.Point(8) {}
        Dim sides(4) As Esprit.Segment

        Dim document As Esprit.Document = center.Document

        If plane Is Nothing Then plane = document.ActivePlane

        ' The odd slots hold the four fillet centers counterclockwise from bottom right, and the
        ' even slots are filled from them below.
        vertex(1) = document.GetPoint(x, -y, 0)
        vertex(3) = document.GetPoint(x, y, 0)
        vertex(5) = document.GetPoint(-x, y, 0)
        vertex(7) = document.GetPoint(-x, -y, 0)

        If filletRadius > 0 Then
            ' Each quarter arc turns 90° about its center. In the example, arc 0 runs from (17,
            ' -10) to (20, -7) and arc 3 ends at (-17, -10).
            arcs(0) = document.GetArc(vertex(1),
                                      filletRadius, -PiHalves, 0)
            arcs(1) = document.GetArc(vertex(3),
                                      filletRadius, 0, PiHalves)
            arcs(2) = document.GetArc(vertex(5),
                                      filletRadius, PiHalves, Math.PI)
            arcs(3) = document.GetArc(vertex(7),
                                      filletRadius, Math.PI, THREE_PI_2)

            Dim arc As Esprit.Arc

            ' The arc ends overwrite vertex 1 to 8, replacing the centers. Vertex(2k+1) and
            ' vertex(2k+2) then mark where side k ends and side k+1 starts.
            For ix As Integer = 0 To 3
                arc = arcs(ix)
                With arc
                    vertex(2 * ix + 1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
                    vertex(2 * ix + 2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
                End With
            Next
        Else
            ' Without fillets, each corner is copied into the next slot so the same side indexing
            ' still holds: side k ends and side k+1 starts at the same corner.
            For ix As Integer = 1 To 7 Step 2
                vertex(ix + 1) = vertex(ix)
            Next
        End If

        ' The chain starts at the middle of the bottom edge, between vertex 8 and vertex 1, which
        ' is (0, -10) in the example. Sides 0 and 4 are the two halves of that edge.
        vertex(0) = GetMidPoint(vertex(8), vertex(1))

        sides(0) = document.GetSegment(vertex(0), vertex(1))
        sides(1) = document.GetSegment(vertex(2), vertex(3))
        sides(2) = document.GetSegment(vertex(4), vertex(5))
        sides(3) = document.GetSegment(vertex(6), vertex(7))
        sides(4) = document.GetSegment(vertex(8), vertex(0))

        Dim Result As Esprit.FeatureChain = CheckAttributes(document.FeatureChains.Add(vertex(0)))

        document = Nothing

        With Result
            ' With fillets, sides and arcs alternate along the path; without them, only the five
            ' segments are added.
            If filletRadius > 0 Then
                For ix As Integer = 0 To 3
                    .Add(sides(ix))
                    .Add(arcs(ix))
                Next

                .Add(sides(4))
            Else
                For ix As Integer = 0 To 4
                    .Add(sides(ix))
                Next
            End If

            If direction = EspritConstants.espClockDirection.espCounterClockwiseMachining Then
                Result.Reverse()
            End If
        End With

        ' The geometry was built axis-aligned, so angle is applied here as the rotation.
        FeatureUtilities.MoveFeatureToPointInPlane(Result, center, plane, angle)
        Result.Name = FeatureUtilities.GetFeatureNameNumbered(RectangleFeatureBaseName, False)
        Result.Plane = plane

        'Add custom properties.
        Dim properties As EspritProperties.CustomProperties = CustomPropertyUtilities.AddCustomProperties(Result.CustomProperties, RectangleFeatureBaseName, False, True, Nothing, Nothing)
        ' The fillet radius is stored as given, and the angle is stored in degrees.
        With center
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center X", .X, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Y", .Y, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Z", .Z, True, True, Nothing, Nothing)
        End With

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Length", length, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Height", height, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Angle", R2D(angle), True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Fillet Radius", filletRadius, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomLong(properties,
                                              "Direction", direction, True, True, Nothing, Nothing)

        Return Result

    End Function

    ''' <summary>
    ''' Builds a slot from two half circles joined by two straight sides. The diameter equals the
    ''' smaller of length and height, and the long axis follows angle when length exceeds height.
    ''' </summary>
    Public Shared Function Slot(ByVal center As Esprit.Point,
                                ByVal length As Double,
                                ByVal height As Double,
                                Optional ByVal angle As Double = 0,
                                Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwiseMachining,
                                Optional ByVal plane As Esprit.Plane = Nothing) As Esprit.FeatureChain

        height = Math.Abs(height)

        length = Math.Abs(length)

        ' A zero in either size would give the end arcs a radius of 0.
        If height = 0 Then
            Throw New ArgumentOutOfRangeException("Height", _
                                              "Height cannot be zero.")
        End If

        If length = 0 Then
            Throw New ArgumentOutOfRangeException("Length", _
                                              "Length cannot be zero.")
        End If

        Dim theAngle As Double
        Dim X As Double
        Dim Y As Double

        ' The smaller size sets the end radius Y and the larger sets the reach; when height is
        ' larger or equal, the axis turns 90° from angle. X is the offset from the slot center to
        ' each end-arc center, so length 40 and height 10 give Y 5 and X 15. Equal sizes give X 0,
        ' so both arcs share one center and form a circle with zero-length sides.
        If height < length Then
            theAngle = angle
            Y = height / 2
            X = length / 2 - Y
        Else
            theAngle = angle + PiHalves
            Y = length / 2
            X = height / 2 - Y
        End If

        ' (xr, yr) is the end-arc center offset rotated onto the slot axis, and the other center
        ' is its negative.
        Dim xr As Double = X * Math.Cos(theAngle)
        Dim yr As Double = X * Math.Sin(theAngle)

        Dim arcs(1) As Esprit.Arc
        Dim sides(2) As Esprit.Segment
        Dim vertex(4) As Esprit.Point

        Dim document As Esprit.Document = center.Document

        If plane Is Nothing Then plane = document.ActivePlane

        ' Arc 1 starts at the end angle that arc 0 stores, so the two half circles meet in angle.
        ' With angle 0 in the example, arc 0 runs from (15, -5) to (15, 5) and arc 1 runs from
        ' (-15, 5) to (-15, -5).
        arcs(0) = document.GetArc(document.GetPoint(xr, yr, 0),
                                  Y, theAngle - PiHalves, theAngle + PiHalves)
        arcs(1) = document.GetArc(document.GetPoint(-xr, -yr, 0),
                                  Y, arcs(0).EndAngle, theAngle + THREE_PI_2)


        Dim arc As Esprit.Arc
        For ix As Integer = 0 To 1
            arc = arcs(ix)
            With arc
                vertex(2 * ix + 1) = .Extremity(EspritConstants.espExtremityType.espExtremityStart)
                vertex(2 * ix + 2) = .Extremity(EspritConstants.espExtremityType.espExtremityEnd)
            End With
        Next

        ' The chain starts midway along the side between the end of arc 1 and the start of arc 0,
        ' which is (0, -5) in the example.
        vertex(0) = GetMidPoint(vertex(4), vertex(1))

        sides(0) = document.GetSegment(vertex(0), vertex(1))
        sides(1) = document.GetSegment(vertex(2), vertex(3))
        sides(2) = document.GetSegment(vertex(4), vertex(0))

        Dim Result As Esprit.FeatureChain = CheckAttributes(document.FeatureChains.Add(vertex(0)))

        document = Nothing

        With Result
            .Add(sides(0))
            .Add(arcs(0))
            .Add(sides(1))
            .Add(arcs(1))
            .Add(sides(2))

            If direction = EspritConstants.espClockDirection.espCounterClockwiseMachining Then
                Result.Reverse()
            End If
        End With

        ' The rotation is 0 because the axis angle is already built into the arc positions.
        FeatureUtilities.MoveFeatureToPointInPlane(Result, center, plane, 0)

        Result.Name = FeatureUtilities.GetFeatureNameNumbered(SlotFeatureBaseName, False)
        Result.Plane = plane

        'Add custom properties.
        Dim properties As EspritProperties.CustomProperties = CustomPropertyUtilities.AddCustomProperties(Result.CustomProperties, SlotFeatureBaseName, False, True, Nothing, Nothing)
        With center
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center X", .X, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Y", .Y, True, True, Nothing, Nothing)
            CustomPropertyUtilities.AddCustomDouble(properties,
                                                    "Center Z", .Z, True, True, Nothing, Nothing)
        End With

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Length", length, True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Height", height, True, True, Nothing, Nothing)

        ' The stored angle is the caller's angle in degrees, not the 90°-adjusted theAngle.
        CustomPropertyUtilities.AddCustomDouble(properties,
                                                "Angle", R2D(angle), True, True, Nothing, Nothing)

        CustomPropertyUtilities.AddCustomLong(properties,
                                              "Direction", direction, True, True, Nothing, Nothing)

        Return Result

    End Function

End Class
