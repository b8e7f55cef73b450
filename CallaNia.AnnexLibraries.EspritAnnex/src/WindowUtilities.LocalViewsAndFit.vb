Imports Esprit
Imports EspritGeometry

Partial Public Class WindowUtilities

    ''' <summary>Looks at the active work plane from its front (along its V axis).</summary>
    Public Shared Sub LocalFrontView(window As Window, fit As Boolean)
        SetLocalView(window, Function(u, v, w) ComGeometryUtilities.GetComMatrix(ComGeometryUtilities.GetComPoint(0, 0, 0), u, w, Negate(v)), fit)
    End Sub

    ''' <summary>Looks down the active work plane's W axis.</summary>
    Public Shared Sub LocalTopView(window As Window, fit As Boolean)
        SetLocalView(window, Function(u, v, w) ComGeometryUtilities.GetComMatrix(ComGeometryUtilities.GetComPoint(0, 0, 0), u, v, w), fit)
    End Sub

    ''' <summary>Looks at the active work plane from its left (along its U axis).</summary>
    Public Shared Sub LocalLeftView(window As Window, fit As Boolean)
        SetLocalView(window, Function(u, v, w) ComGeometryUtilities.GetComMatrix(ComGeometryUtilities.GetComPoint(0, 0, 0), Negate(v), w, Negate(u)), fit)
    End Sub

    ''' <summary>Looks at the active work plane from the corner between its U, V and W axes.</summary>
    Public Shared Sub LocalIsometricView(window As Window, fit As Boolean)
        SetLocalView(window, Function(u, v, w)
                                 Dim viewW = Sum(Sum(u, v), w)
                                 Dim viewU = ComGeometryUtilities.CrossProduct(w, viewW, True)
                                 Dim viewV = ComGeometryUtilities.CrossProduct(viewW, viewU, True)
                                 viewW.Normalize()
                                 Return ComGeometryUtilities.GetComMatrix(ComGeometryUtilities.GetComPoint(0, 0, 0), viewU, viewV, viewW)
                             End Function, fit)
    End Sub

    ''' <summary>Centres the active window's view on the object.</summary>
    Public Shared Sub CenterView(graphicObject As Object)
        Dim corners = GetBox(graphicObject)
        If corners Is Nothing Then Return
        With EspritManager.Document.Windows.ActiveWindow
            .ViewCenter = ComGeometryUtilities.GetComPoint((corners(0) + corners(3)) / 2, (corners(1) + corners(4)) / 2, (corners(2) + corners(5)) / 2)
        End With
    End Sub

    ''' <summary>Zooms the active window so the object fills the fraction of it.</summary>
    Public Shared Sub FitView(graphicObject As Object, fraction As Double)
        Dim corners = GetBox(graphicObject)
        If corners Is Nothing Then Return
        ZoomArea(ComGeometryUtilities.GetComPoint(corners(0), corners(1), corners(2)),
                 ComGeometryUtilities.GetComPoint(corners(3), corners(4), corners(5)), fraction)
    End Sub

    Private Shared Sub SetLocalView(window As Window, viewOf As Func(Of ComVector, ComVector, ComVector, ComMatrix), fit As Boolean)
        Dim plane As Plane = EspritManager.Document.ActivePlane
        window.ViewMatrix = viewOf(PlaneUtilities.GetUVector(plane), PlaneUtilities.GetVVector(plane), PlaneUtilities.GetWVector(plane))
        If fit Then window.Fit()
    End Sub

    Private Shared Function Negate(vector As ComVector) As ComVector
        Return ComGeometryUtilities.GetComVector(-vector.X, -vector.Y, -vector.Z)
    End Function

    Private Shared Function Sum(a As ComVector, b As ComVector) As ComVector
        Return ComGeometryUtilities.GetComVector(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
    End Function

    ''' <summary>The extent of a feature's points: minimum X, Y, Z then maximum X, Y, Z.</summary>
    Private Shared Function GetBox(graphicObject As Object) As Double()
        Dim points As New List(Of Esprit.IPoint)
        Dim items = TryCast(graphicObject, IEnumerable)
        If items IsNot Nothing Then
            For Each item In items
                If TypeOf item Is Esprit.IPoint Then points.Add(CType(item, Esprit.IPoint))
            Next
        End If
        points.AddRange(GeometryUtilities.GetExtremityPoints(graphicObject).OfType(Of Esprit.IPoint)())
        If points.Count = 0 Then Return Nothing
        Return {points.Min(Function(p) p.X), points.Min(Function(p) p.Y), points.Min(Function(p) p.Z),
                points.Max(Function(p) p.X), points.Max(Function(p) p.Y), points.Max(Function(p) p.Z)}
    End Function

End Class
