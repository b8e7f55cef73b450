' Merges and compares Esprit bounding boxes. Combine returns the smallest box enclosing its
' inputs: the per-axis maximum of the max corners and the per-axis minimum of the min corners. The
' Overlap functions compare coordinate intervals on the chosen axes through
' SystemToleranceProvider, so boxes that touch or nearly touch count as overlapping. The
' TryCombineIfOverlap functions pair one overlap test with the two-box Combine and pass the merged
' box back through a ByRef argument. GetMaximumPoint and GetMinimumPoint turn a box's corners into
' ComPoints.
Imports System.Linq

Public Class BoundingBoxUtilities
    ''' <summary>
    ''' The sequence is enumerated once per coordinate, six passes in all, so a lazily built
    ''' sequence is evaluated six times. For example, boxes with x ranges 0..2 and 1..5 combine to x
    ''' 0..5.
    ''' </summary>
    Public Shared Function Combine(boundingBoxes As IEnumerable(Of Esprit.ESPBOUNDINGBOX)) As Esprit.ESPBOUNDINGBOX
        ' Assigning to the function name sets the return value, which the six assignments below
        ' then fill in field by field.
        Combine = New Esprit.ESPBOUNDINGBOX
        
        Combine.MaxPointx = boundingBoxes.Select(
            Function(b) b.MaxPointx
            ).Max
        
        Combine.MaxPointy = boundingBoxes.Select(
            Function(b) b.MaxPointy
            ).Max
        
        Combine.MaxPointz = boundingBoxes.Select(
            Function(b) b.MaxPointz
            ).Max
        
        Combine.MinPointx = boundingBoxes.Select(
            Function(b) b.MinPointx
            ).Min
        
        Combine.MinPointy = boundingBoxes.Select(
            Function(b) b.MinPointy
            ).Min
        
        Combine.MinPointz = boundingBoxes.Select(
            Function(b) b.MinPointz
            ).Min
    End Function
    ''' <summary>
    ''' Boxes need not touch. For example, x ranges 0..1 and 4..5 combine to 0..5, which includes
    ''' the gap between them.
    ''' </summary>
    Public Shared Function Combine(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX
        ) As Esprit.ESPBOUNDINGBOX
        Return New Esprit.ESPBOUNDINGBOX With {
            .MaxPointx = {
                firstBoundingBox.MaxPointx,
                secondBoundingBox.MaxPointx
                }.Max,
            .MaxPointy = {
                firstBoundingBox.MaxPointy,
                secondBoundingBox.MaxPointy
                }.Max,
            .MaxPointz = {
                firstBoundingBox.MaxPointz,
                secondBoundingBox.MaxPointz
                }.Max,
            .MinPointx = {
                firstBoundingBox.MinPointx,
                secondBoundingBox.MinPointx
                }.Min,
            .MinPointy = {
                firstBoundingBox.MinPointy,
                secondBoundingBox.MinPointy
                }.Min,
            .MinPointz = {
                firstBoundingBox.MinPointz,
                secondBoundingBox.MinPointz
                }.Min
            }
    End Function

    ''' <summary>
    ''' When the boxes do not overlap, the function ends without a Return, so it yields False. In
    ''' that case returnCombinedBox keeps whatever the caller passed in. Only X and Y are tested,
    ''' yet the merged box still spans the Z ranges of both boxes.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapXY(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX,
        ByRef returnCombinedBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        If BoundingBoxUtilities.OverlapXY(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = BoundingBoxUtilities.Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' The boxes must overlap on all three axes before they are merged. Otherwise the result is
    ''' False and returnCombinedBox is left untouched.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapXYZ(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX,
        ByRef returnCombinedBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        If BoundingBoxUtilities.OverlapXYZ(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = BoundingBoxUtilities.Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Only X is tested, so boxes far apart in Y or Z can still be merged into one large box.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapX(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX,
        ByRef returnCombinedBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        If BoundingBoxUtilities.OverlapX(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = BoundingBoxUtilities.Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Only Y is tested. Otherwise this is the same as the X version.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapY(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX,
        ByRef returnCombinedBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        If BoundingBoxUtilities.OverlapY(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = BoundingBoxUtilities.Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Only Z is tested. Otherwise this is the same as the X version.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapZ(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX,
        ByRef returnCombinedBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        If BoundingBoxUtilities.OverlapZ(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = BoundingBoxUtilities.Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Intervals [a1,b1] and [a2,b2] overlap when b1 &gt;= a2 and a1 &lt;= b2, each comparison made
    ''' within the system tolerance. For example, x 0..2 against 3..4 fails at 2 &gt;= 3. AndAlso
    ''' then skips the Y checks.
    ''' </summary>
    Public Shared Function OverlapXY(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        Return _
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointx,
                secondBoundingBox.MinPointx
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointx,
                secondBoundingBox.MaxPointx
                ) AndAlso
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointy,
                secondBoundingBox.MinPointy
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointy,
                secondBoundingBox.MaxPointy
                )
    End Function

    ''' <summary>
    ''' Same interval test as OverlapXY, with the Z pair added. All six comparisons must hold.
    ''' </summary>
    Public Shared Function OverlapXYZ(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        Return _
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointx,
                secondBoundingBox.MinPointx
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointx,
                secondBoundingBox.MaxPointx
                ) AndAlso
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointy,
                secondBoundingBox.MinPointy
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointy,
                secondBoundingBox.MaxPointy
                ) AndAlso
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointz,
                secondBoundingBox.MinPointz
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointz,
                secondBoundingBox.MaxPointz
                )
    End Function

    ''' <summary>
    ''' A shared edge counts as overlap. For example, x 0..2 against 2..4 passes, since 2 &gt;= 2
    ''' and 0 &lt;= 4.
    ''' </summary>
    Public Shared Function OverlapX(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        Return _
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointx,
                secondBoundingBox.MinPointx
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointx,
                secondBoundingBox.MaxPointx
                )
    End Function

    ''' <summary>
    ''' Same interval test as OverlapX, applied to Y.
    ''' </summary>
    Public Shared Function OverlapY(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        Return _
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointy,
                secondBoundingBox.MinPointy
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointy,
                secondBoundingBox.MaxPointy
                )
    End Function

    ''' <summary>
    ''' Same interval test as OverlapX, applied to Z.
    ''' </summary>
    Public Shared Function OverlapZ(
        firstBoundingBox As Esprit.ESPBOUNDINGBOX,
        secondBoundingBox As Esprit.ESPBOUNDINGBOX
        ) As Boolean
        Return _
            SystemToleranceProvider.GreaterThanOrEqualWithinTolerance( _
                firstBoundingBox.MaxPointz,
                secondBoundingBox.MinPointz
                ) AndAlso
            SystemToleranceProvider.LessThanOrEqualWithinTolerance( _
                firstBoundingBox.MinPointz,
                secondBoundingBox.MaxPointz
                )
    End Function

    ''' <summary>
    ''' Builds the corner made of all three maxima. It is a corner of the box, not necessarily a
    ''' point on the bounded geometry.
    ''' </summary>
    Public Shared Function GetMaximumPoint(
        boundingBox As Esprit.ESPBOUNDINGBOX
        ) As EspritGeometry.ComPoint
        Return ComGeometryUtilities.GetComPoint(
            boundingBox.MaxPointx,
            boundingBox.MaxPointy,
            boundingBox.MaxPointz
            )
    End Function

    ''' <summary>
    ''' Builds the corner made of all three minima. It is the opposite corner from GetMaximumPoint.
    ''' </summary>
    Public Shared Function GetMinimumPoint(
        boundingBox As Esprit.ESPBOUNDINGBOX
        ) As EspritGeometry.ComPoint
        Return ComGeometryUtilities.GetComPoint(
            boundingBox.MinPointx,
            boundingBox.MinPointy,
            boundingBox.MinPointz
            )
    End Function
End Class
