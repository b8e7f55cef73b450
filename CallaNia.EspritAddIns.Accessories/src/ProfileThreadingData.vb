' Stores the settings for a profile threading cut (the profile feature, roughing pattern, maximum
' Z step-over, and start, thread and end lengths) and builds toolpath items from them.
' AddThreadPass appends one cutting segment at constant Y followed by rapids to a stored clearance
' point. GetRoughToolPath takes project-type items from a toolpath, keeps segments of constant Y,
' and splits each into points spaced by MaximumStepOverZ.
Imports CallaNia.AnnexLibraries.EspritAnnex

Public Class ProfileThreadingData
    Private clearance As Double
    Public Property ProfileFeature As Esprit.FeatureChain
    Public Enum ProfileThreadingRoughingPattern
        Alternating = 0
        Forward = 1
        Reverse = -1
    End Enum

    Public Property RoughingPattern As ProfileThreadingRoughingPattern
    Public Property MaximumStepOverZ As Double
    Public Property StartLength As Double
    Public Property ThreadLength As Double
    Public Property EndLength As Double

    ''' <summary>
    ''' Two-element array. AddThreadPass reads only index 1, so that entry must be set before any
    ''' pass is added.
    ''' </summary>
    Private clearancePoint(1) As EspritGeometry.ComPoint
    Private threadEndZ As Double

    Private Sub AddThreadPass(toolpathItems As List(Of Esprit.ToolPathItem), referencePoint As EspritGeometryBase.IComPoint, relativeLength As Double)
        Dim startPoint As EspritGeometry.ComPoint = ComGeometryUtilities.GetComPoint(referencePoint, StartLength, 0.0, 0.0)
        ' The end point reuses startPoint's Y, so each pass is a straight line at one Y that ends
        ' at threadEndZ.
        Dim endPoint As EspritGeometry.ComPoint = ComGeometryUtilities.GetComPoint(threadEndZ, startPoint.Y, 0.0)
        Dim moveSegment As EspritGeometry.ComSegment = ComGeometryUtilities.GetComSegment(startPoint, endPoint)
        Dim item As Esprit.ToolPathItem = ToolPathUtilities.CreateToolPathItem(CType(623, EspritConstants.espToolPathItemType), 0, moveSegment)
        toolpathItems.Add(item)
        ' After the cut, a rapid goes from the pass end to the clearance point, then a second
        ' rapid starts and ends at that same point.
        ToolPathUtilities.AddRapidSegmentItem(toolpathItems, endPoint, clearancePoint(1))
        ToolPathUtilities.AddRapidSegmentItem(toolpathItems, clearancePoint(1), clearancePoint(1))
    End Sub

    Private Function GetRoughToolPath() As List(Of Esprit.ToolPathItem)
        Dim oper As Esprit.IOperation = Nothing
        Dim tp As Esprit.IToolPath = oper.ToolPath

        Dim itemsArray() As Esprit.ToolPathItem = ToolPathUtilities.GetItemCopyArray(tp)
        ' Only project and project circular-arc items pass this filter.
        Dim query = From item In itemsArray
                    Where item.Type = EspritConstants.espToolPathItemType.espToolPath_Project OrElse item.Type = EspritConstants.espToolPathItemType.espToolPath_ProjectCircArc
        ' Keeps only item data that is a ComSegment whose start and end Y match within system
        ' tolerance.
        Dim segmentsQuery = From seg As EspritGeometry.ComSegment In (From item In query Where TypeOf item.data Is EspritGeometry.ComSegment Select item.data)
                            Where SystemToleranceProvider.EqualWithinTolerance(seg.StartPoint.Y, seg.EndPoint.Y)
        Dim radiusSegments As IEnumerable(Of EspritGeometry.ComSegment) = segmentsQuery

        Dim startZ As Double = Me.StartLength
        Dim endZ As Double = Me.EndLength
        Dim threadLen As Double = Me.ThreadLength

        Dim roughList As New List(Of Esprit.ToolPathItem)
        For Each seg As EspritGeometry.ComSegment In radiusSegments
            Dim pointCount As Integer = 0
            ' pointCount is filled by the call, and the points along the segment are spaced by
            ' MaximumStepOverZ.
            Dim pointList As List(Of EspritGeometryBase.IComPoint) = ComGeometryUtilities.GetPointsAlong(seg, Me.MaximumStepOverZ, pointCount)
            If Me.RoughingPattern = ProfileThreadingRoughingPattern.Alternating Then
                ' Integer division. For pointCount 5, halfCount is 3, so firstHalfList is p2, p1,
                ' p0 and secondHalfList is p3, p4.
                Dim halfCount As Integer = pointCount \ 2 + 1
                Dim firstHalfList As IEnumerable(Of EspritGeometryBase.IComPoint) = pointList.Take(halfCount).Reverse()
                Dim secondHalfList As IEnumerable(Of EspritGeometryBase.IComPoint) = pointList.Skip(halfCount)
            End If
        Next

        Return roughList
    End Function

End Class
