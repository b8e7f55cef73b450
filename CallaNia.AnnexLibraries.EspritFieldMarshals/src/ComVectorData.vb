Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
''' <summary>
''' For use by FieldMarshals. Copies a 
''' <see cref="EspritGeometry.ComVector">ComVector</see>.
''' Contains all the data necessary to construct the underlying ComVector.
''' Construction is accomplished by calling one of the overloaded CopyTo methods.
''' </summary>
'''  
''' <threadsafety instance="false">
''' The <see cref="EspritFieldMarshals"/> namespace is not thread safe.
''' The <see cref="ComVectorData"/> class is not thread safe.
''' </threadsafety>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
<System.ComponentModel.TypeConverter(GetType(ExpandableProperty))>
Public Class ComVectorData
	Inherits SerializableDataWrapper(Of EspritGeometryBase.IComVector, ComVectorData)
	Implements IComGeometryData(Of EspritGeometry.ComVector)
	Implements IExpandableProperty

#Region " Fields "
	''' <summary>
	''' The rounded copies and _CollapsedValue change only in Refresh. Setting X, Y or Z leaves
	''' them as they were, so call Refresh after changing the coordinates.
	''' </summary>
	Private _CollapsedValue As String
	Private _X As Double
	Private _Y As Double
	Private _Z As Double
	Private _XRounded As Double
	Private _YRounded As Double
	Private _ZRounded As Double
#End Region

#Region " Properties "

	<Browsable(False)>
	Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
		Get
			Return _CollapsedValue
		End Get
	End Property
#End Region

#Region " Constructors "

	''' <summary>
	''' Initializes a new instance of the <see cref="ComVectorData"/> class.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Constructs a new instance of <see cref="ComVectorData"/> from an <see cref="EspritGeometryBase.IComVector"/>.
	''' </summary>
	Public Sub New(comVector As EspritGeometryBase.IComVector)
		AssignFrom(comVector)
	End Sub

	''' <summary>
	''' Constructs a new instance of <see cref="ComVectorData"/> from x,y, and z values. 
	''' </summary>
	Public Sub New(x As Double,
	               y As Double,
	               z As Double)
		Me.X = x
		Me.Y = y
		Me.Z = z
		' Refresh runs after all three coordinates are set, because it reads the fields to
		' build the rounded values and the collapsed text.
		Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
	End Sub
#End Region

#Region " Methods "

	''' <summary>
	''' Assigns X,Y and Z from the passed object.
	''' </summary>
	Public Overrides Sub AssignFrom(comVector As EspritGeometryBase.IComVector)
		' VB passes a property ByRef through a temporary and writes it back, so the X, Y and Z
		' setters run after GetXyz returns. Those setters do not refresh, which is why Refresh
		' is called next.
		comVector.GetXyz(X, Y, Z)
		Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
	End Sub

	''' <summary>
	''' Copies the values to the passed <see cref="EspritGeometryBase.IComVector"/>.
	''' </summary>
	Public Overrides Sub CopyTo(ByRef comVector As EspritGeometryBase.IComVector)
		comVector.SetXyz(X, Y, Z)
	End Sub

	''' <summary>
	''' Copies the values to the passed <see cref="EspritGeometry.ComVector"/>.
	''' </summary>
	''' <param name="comVector">
	''' The specific type of geometric object is undefined, and only that it will implement
	''' ComVector of some kind.
	''' </param>
	Public Overloads Sub CopyTo(ByRef comVector As EspritGeometry.ComVector) Implements IComGeometryData(Of EspritGeometry.ComVector).CopyTo
		' The cast to the interface selects the Overrides overload. Without it, overload
		' resolution picks this same ComVector overload and the call recurses forever.
		Me.CopyTo(CType(comVector, EspritGeometryBase.IComVector))
	End Sub

	''' <summary>
	''' Copy the values to a new <see cref="EspritGeometryBase.ComGeoBase"/>.
	''' </summary>
	Protected Friend Function CopyToNew(bogus As Boolean) As EspritGeometryBase.ComGeoBase Implements IComGeometryData.CopyToNew
		' The Boolean argument is ignored. It only gives this interface member a signature
		' distinct from the public parameterless CopyToNew.
		Return CopyToNew()
	End Function

	''' <summary>
	''' Copies to a new <see cref="EspritGeometry.ComVector"/> and 
	''' returns it.
	''' </summary>
	Public Function CopyToNew() As EspritGeometry.ComVector Implements IComGeometryData(Of EspritGeometry.ComVector).CopyToNew
		Dim result As EspritGeometry.ComVector = New EspritGeometry.ComVectorClass
		CopyTo(result)
		Return result
	End Function

	''' <summary>
	''' Returns x, y, and z coordinates.
	''' </summary>
	Public Sub GetXYZ(ByRef x As Double, ByRef y As Double, ByRef z As Double)
		x = Me.X
		y = Me.Y
		z = Me.Z
	End Sub

	''' <summary>
	''' Sets the underlying properties based on the passed <see cref="DisplayOptions"/>
	''' </summary>
	Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
		With displayOptions
			' Math.Round accepts 0 to 15 decimals and rounds halves to even. The
			' DisplayOptions setters keep the counts in that range. Example: 1.23456789 with 4
			' places gives 1.2346.
			_XRounded = Math.Round(_X, .NumberOfDecimalPlaces)
			_YRounded = Math.Round(_Y, .NumberOfDecimalPlaces)
			_ZRounded = Math.Round(_Z, .NumberOfDecimalPlaces)
		End With
		' The collapsed text is built from the rounded values, not the raw coordinates.
		_CollapsedValue = StringUtilities.SafeFormat(My.Resources.Resources.XYZCoordinateFormat, "({0}, {1}, {2})", _XRounded, _YRounded, _ZRounded)
	End Sub

	''' <summary>
	'''  A <see cref="System.String">human-readable</see> form the <see cref="EspritGeometryBase.IComVector">IComVector</see>.
	''' </summary>
	Public Overrides Function ToString() As String
		' An instance made with the parameterless constructor returns Nothing here until
		' Refresh has run.
		Return _CollapsedValue
	End Function

#End Region

#Region " Properties "
	''' <summary>
	''' Only the raw coordinates are serialized and they are hidden from the grid. The grid
	''' shows the read-only rounded values instead.
	''' </summary>
	<Browsable(False)>
	<DataMember()>
	Public Property X As Double
		Get
			Return _X
		End Get
		Set(value As Double)
			_X = value
		End Set
	End Property

	<Browsable(False)>
	<DataMember()>
	Public Property Y As Double
		Get
			Return _Y
		End Get
		Set(value As Double)
			_Y = value
		End Set
	End Property

	<Browsable(False)>
	<DataMember()>
	Public Property Z As Double
		Get
			Return _Z
		End Get
		Set(value As Double)
			_Z = value
		End Set
	End Property

	<DisplayNameResource("X", False)>
	Public ReadOnly Property XRounded As Double
		Get
			Return _XRounded
		End Get
	End Property

	<DisplayNameResource("Y", False)>
	Public ReadOnly Property YRounded As Double
		Get
			Return _YRounded
		End Get
	End Property

	<DisplayNameResource("Z", False)>
	Public ReadOnly Property ZRounded As Double
		Get
			Return _ZRounded
		End Get
	End Property
#End Region
End Class

''' <summary>
''' For use by FieldMarshals. A <see cref="ComVectorData"/> that also exposes the angle
''' of the vector in the XY plane.
''' </summary>
'''  
''' <threadsafety instance="false">
''' The <see cref="EspritFieldMarshals"/> namespace is not thread safe.
''' The <see cref="ComVectorAngleData"/> class is not thread safe.
''' </threadsafety>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
<System.ComponentModel.TypeConverter(GetType(ExpandableProperty))>
Public Class ComVectorAngleData
	Inherits ComVectorData

#Region " Fields "
	Private _Angle As Double
	Private _AngleRounded As Double
#End Region

#Region " Constructors "
	''' <summary>
	''' Initializes a new instance of the <see cref="ComVectorAngleData"/> class.
	''' </summary>
	''' <param name="comVector">This can be a vector relative to a matrix.</param>
	''' <param name="withRespectToMatrix">optional, default is Nothing. If present, the
	''' <paramref name="comVector"/> is interpreted as being the local vector, defined respective 
	''' to the <paramref name="withRespectToMatrix"/>.</param>
	Public Sub New(comVector As EspritGeometryBase.IComVector,
	               Optional ByVal withRespectToMatrix As EspritGeometryBase.IComMatrix = Nothing)
		If withRespectToMatrix IsNot Nothing Then
			' The vector is converted to local coordinates before any value is stored, so X,
			' Y, Z and Angle all describe the local vector.
			comVector = ComGeometryUtilities.LocalVector(comVector, withRespectToMatrix)
		End If
		' AssignFrom already calls Refresh, and that call dispatches to this class's override,
		' so Angle is computed there as well.
		AssignFrom(comVector)
		Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
	End Sub

	Public Overrides Sub Refresh(displayOptions As DisplayOptions)
		MyBase.Refresh(displayOptions)
		' Angle is always recomputed from X and Y here, so a value put into Angle directly is
		' replaced on the next Refresh. Atan2 takes its sign from Y, and a zero vector gives
		' 0.
		_Angle = TrigonometryUtilities.R2D(Math.Atan2(Y, X))
		_AngleRounded = Math.Round(_Angle, displayOptions.NumberOfDecimalPlacesForAngle)
	End Sub

#End Region

	<Browsable(False)>
	<DataMember()>
	Public Property Angle As Double
		Get
			Return _Angle
		End Get
		Set(value As Double)
			_Angle = value
		End Set
	End Property

	<DisplayNameResource("Angle", False)>
	Public Property AngleRounded As Double
		Get
			Return _AngleRounded
		End Get

		Set(value As Double)
			' VB Mod keeps the sign of the dividend, so the stored angle lies in (-360, 360).
			' Example: 370 gives 10 and -450 gives -90. Z is left unchanged.
			_Angle = value Mod 360
			_AngleRounded = Math.Round(_Angle, DefaultDisplayOptionsProvider.DefaultDisplayOptions.NumberOfDecimalPlacesForAngle)
			Dim rads = TrigonometryUtilities.D2R(_Angle)
			X = Math.Cos(rads)
			Y = Math.Sin(rads)
			' MyBase.Refresh is used instead of this class's Refresh so that the angle just
			' entered is not recomputed from X and Y. The default display options are used,
			' not the grid's own options.
			MyBase.Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
		End Set
	End Property

End Class
