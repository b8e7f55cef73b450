Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports Esprit

''' <summary>
''' Represents a point in 3D space composed of doubles (not variants).
''' </summary>
<DataContract([Namespace]:="http://www.callania.com/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComPointData
    Inherits SerializableDataWrapper(Of EspritGeometryBase.IComPoint, ComPointData)
    Implements IComGeometryData(Of EspritGeometry.ComPoint)
    Implements IExpandableProperty

    Private _CollapsedValue As String
    Private _X, _Y, _Z As Double
    Private _XRounded, _YRounded, _ZRounded As Double

    <Browsable(False)> Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            Return _CollapsedValue
        End Get
    End Property

    ''' <summary>
    ''' This leaves the label Nothing, so ToString returns Nothing until Refresh or SetXYZ runs.
    ''' Every other constructor ends in Refresh.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' When a matrix is given, the point is first replaced by its LocalPoint against that
    ''' matrix, so the stored coordinates are relative to it.
    ''' </summary>
    Public Sub New(comPoint As EspritGeometryBase.IComPoint, Optional withRespectToMatrix As EspritGeometryBase.IComMatrix = Nothing)
        Me.New()
        If (withRespectToMatrix IsNot Nothing) Then
            comPoint = comPoint.LocalPoint(withRespectToMatrix)
        End If
        AssignFrom(CType(comPoint, EspritGeometry.ComPoint))
    End Sub

    ''' <summary>
    ''' The object must also support IComPoint, or CType throws InvalidCastException.
    ''' </summary>
    Public Sub New(point As Esprit.IPoint, Optional withRespectToMatrix As EspritGeometryBase.IComMatrix = Nothing)
        Me.New(CType(point, EspritGeometryBase.IComPoint), withRespectToMatrix)
    End Sub

    Public Sub New(x As Double, y As Double, z As Double)
        Me.New()
        SetXYZ(x, y, z)
    End Sub

    ''' <summary>
    ''' Assigns from the given point to the current <see cref="ComPointData"/> object.
    ''' </summary>
    ''' <param name="comPoint">The object from which to assign the coordinates.</param>
    Public Overrides Sub AssignFrom(comPoint As EspritGeometryBase.IComPoint)
        ' When VB passes a property to a ByRef parameter, it uses a temporary and writes that
        ' back through the setter after the call. This is how X, Y and Z receive the values.
        comPoint.GetXyz(Me.X, Me.Y, Me.Z)
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub
    ''' <summary>
    ''' Copies the X, Y, Z coordinates into the given point.
    ''' </summary>
    ''' <param name="comPoint">The object to store the coordinates in.</param>
    Public Overrides Sub CopyTo(ByRef comPoint As EspritGeometryBase.IComPoint)
        ' Writes the full-precision values. The rounded ones are for display only.
        comPoint.SetXyz(Me.X, Me.Y, Me.Z)
    End Sub
    Public Overloads Sub CopyTo(ByRef comPoint As EspritGeometry.ComPoint) Implements IComGeometryData(Of EspritGeometry.ComPoint).CopyTo
        CopyTo(CType(comPoint, EspritGeometryBase.IComPoint))
    End Sub
    Public Overloads Sub CopyTo(point As Esprit.IPoint)
        CopyTo(CType(point, EspritGeometryBase.IComPoint))
    End Sub
    Protected Friend Overloads Function CopyToNew(bogus As Boolean) As EspritGeometryBase.ComGeoBase Implements IComGeometryData.CopyToNew
        Return CopyToNew()
    End Function
    Public Overloads Function CopyToNew() As EspritGeometry.ComPoint Implements IComGeometryData(Of EspritGeometry.ComPoint).CopyToNew
        Dim point As EspritGeometry.ComPoint = New EspritGeometry.ComPointClass()
        CopyTo(point)
        Return point
    End Function
    ''' <summary>
    ''' Gets the X, Y, Z coordinate values of the point.
    ''' </summary>
    ''' <param name="x">The location in which to store the x value.</param>
    ''' <param name="y">The location in which to store the y value.</param>
    ''' <param name="z">The location in which to store the z value.</param>
    Public Sub GetXYZ(ByRef x As Double, ByRef y As Double, ByRef z As Double)
        x = Me.X
        y = Me.Y
        z = Me.Z
    End Sub
    ''' <summary>
    ''' Refreshes the rounded values of the points according to the <paramref name="displayOptions"/> that were passed in.
    ''' </summary>
    ''' <param name="displayOptions">The <see cref="DisplayOptions"/> to use when rounding the Coordinates.</param>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        With displayOptions
            Me._XRounded = Math.Round(Me._X, .NumberOfDecimalPlaces)
            Me._YRounded = Math.Round(Me._Y, .NumberOfDecimalPlaces)
            Me._ZRounded = Math.Round(Me._Z, .NumberOfDecimalPlaces)
        End With
        ' The label is rebuilt from the rounded values. For example, 1.2345, 4.5 and 0 at two
        ' places give 1.23, 4.5 and 0.
        _CollapsedValue = StringUtilities.SafeFormat(My.Resources.XYZCoordinateFormat, "({0}, {1}, {2})", _XRounded, _YRounded, _ZRounded)
    End Sub
    ''' <summary>
    ''' Always rounds with the default display options, replacing any other options applied by
    ''' an earlier Refresh.
    ''' </summary>
    Public Sub SetXYZ(x As Double, y As Double, z As Double)
        Me.X = x
        Me.Y = y
        Me.Z = z
        Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub

    ''' <summary>
    ''' Returns the last label built by Refresh, not the live coordinates.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _CollapsedValue
    End Function

    ''' <summary>
    ''' Setting X, Y or Z alone updates neither the rounded values nor the label. Use SetXYZ or
    ''' call Refresh.
    ''' </summary>
    <Browsable(False)> <DataMember()>
    Public Property X As Double
        Get
            Return Me._X
        End Get
        Set(value As Double)
            Me._X = value
        End Set
    End Property
    <Browsable(False)> <DataMember()>
    Public Property Y As Double
        Get
            Return Me._Y
        End Get
        Set(value As Double)
            Me._Y = value
        End Set
    End Property
    <Browsable(False)> <DataMember()>
    Public Property Z As Double
        Get
            Return Me._Z
        End Get
        Set(value As Double)
            Me._Z = value
        End Set
    End Property

    <DisplayNameResource("X", False)>
    Public ReadOnly Property XRounded As Double
        Get
            Return Me._XRounded
        End Get
    End Property
    <DisplayNameResource("Y", False)>
    Public ReadOnly Property YRounded As Double
        Get
            Return Me._YRounded
        End Get
    End Property
    <DisplayNameResource("Z", False)>
    Public ReadOnly Property ZRounded As Double
        Get
            Return Me._ZRounded
        End Get
    End Property

End Class
