' Describes a planar solid face for a property grid by sampling its surface at the middle of the
' face's U and V limits. The constructor builds a local frame there with GetMatrix and turns it
' into roll, pitch and yaw with FindRollPitchYaw. It also derives rotary angles from the frame's
' normal with GetRotaryAngle. Refresh formats the normal and rotary angles, and can be called
' again to apply other display options.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.MathAnnex
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class SurfacePlaneData
    Implements IExpandableProperty

    Public Sub New(ByVal solidFace As SolidFace, ByVal solidFaceDataParent As SolidFaceData)

        Dim faceLimitsDisplay As FaceLimitsDisplay = solidFaceDataParent.FaceLimits
        Dim comMatrix As ComMatrix = GetMatrix(solidFace, faceLimitsDisplay.U.Average, faceLimitsDisplay.V.Average)
        Dim rollPitchYaw As Double() = FindRollPitchYaw(comMatrix)
        Dim normalVector As IComVector = comMatrix.W

        ' FindRollPitchYaw returns radians, so each angle is converted to degrees before being
        ' stored as the point's X, Y and Z.
        _EulerAngles = New ComPointData(ComGeometryUtilities.GetComPoint(TrigonometryUtilities.R2D(rollPitchYaw(0)), TrigonometryUtilities.R2D(rollPitchYaw(1)), TrigonometryUtilities.R2D(rollPitchYaw(2))), Nothing)

        _Normal = New ComVectorData(normalVector)

        With _Normal
            ' Each component is the angle of the normal projected onto one coordinate plane: Z
            ' over Y, X over Z, then Y over X. A normal of (0, 0, 1) gives 90, 0 and 90.
            _RotaryAngles = New ComPointData(ComGeometryUtilities.GetComPoint(GetRotaryAngle(.Z, .Y), GetRotaryAngle(.X, .Z), GetRotaryAngle(.Y, .X)), Nothing)
        End With

        Refresh(DefaultSolidPropertyOptionsProvider.DefaultSolidPropertyOptions)

    End Sub

    Private Shared Function GetMatrix(solidFace As SolidFace, coordinateU As Double, coordinateV As Double) As ComMatrix

        With solidFace.SolidSurface

            Dim comVector As IComVector = .NormalAlong(coordinateU, coordinateV)
            ' Items 0, 1 and 2 of the evaluation are used as the surface point, the U tangent and
            ' the V tangent.
            Dim comPoints As IEnumerable(Of ComPoint) = CType(.Evaluate(coordinateU, coordinateV, 1, 1), IEnumerable).Cast(Of ComPoint)()
            Dim tangentU As ComVector = ComGeometryUtilities.GetComVector(comPoints(1), True)
            Dim tangentV As ComVector = ComGeometryUtilities.GetComVector(comPoints(2), True)

            ' Reversing both the V tangent and the normal keeps the frame's handedness unchanged,
            ' because two axes are flipped together.
            If Not solidFace.SameSenseAsSurface Then
                tangentV.Reverse()
                comVector.Reverse()
            End If

            GetMatrix = ComGeometryUtilities.GetComMatrix(comPoints(0), tangentU, tangentV, comVector)

        End With

    End Function

    Private Shared Function GetRotaryAngle(ByVal rise As Double, ByVal run As Double) As Double

        ' A zero run gives plus or minus 90 by the sign of rise. This differs from Atan2 only when
        ' both are zero, which yields 90 instead of 0.
        GetRotaryAngle = TrigonometryUtilities.R2D(If(run <> 0, Math.Atan2(rise, run), If(rise >= 0, Math.PI / 2, -Math.PI / 2)))

    End Function

    ''' <summary>
    ''' Roll and pitch come from the Z components of U, V and W, and yaw from U's X and Y. Pitch's
    ''' second Atan2 argument is never negative, so pitch stays within -90 to 90 degrees.
    ''' </summary>
    Private Shared Function FindRollPitchYaw(ByVal matrix As IComMatrix) As Double()

        Dim rollPitchYaw(2) As Double

        With matrix
            rollPitchYaw(0) = Math.Atan2(.V.Z, .W.Z)
            rollPitchYaw(1) = Math.Atan2(-.U.Z, Math.Sqrt(.V.Z * .V.Z + .W.Z * .W.Z))
            rollPitchYaw(2) = Math.Atan2(.U.Y, .U.X)
        End With

        FindRollPitchYaw = rollPitchYaw

    End Function

    Public Sub Refresh(ByVal displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh

        _Normal.Refresh(displayOptions)
        _RotaryAngles.Refresh(displayOptions)

    End Sub

    Private _CollapsedValue As String = SolidSurfaceData.SurfaceTypeDescriptor(SolidSurfaceType.Plane)
    Private _Normal As ComVectorData
    Private _RotaryAngles As ComPointData
    Private ReadOnly _EulerAngles As ComPointData

    <CollapsedValue()>
    <Browsable(False)>
    Public ReadOnly Property CollapsedValue() As String Implements IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    <DisplayNameResource("NormalVector", False)>
    Public ReadOnly Property Normal() As ComVectorData
        Get
            Return _Normal
        End Get
    End Property

    <DisplayNameResource("RotaryAngles", False)>
    Public ReadOnly Property RotaryAngles() As ComPointData
        Get
            Return _RotaryAngles
        End Get
    End Property


End Class
End Namespace
