Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.Serialization
''' <summary>
''' For use by FieldMarshals. Defines a 2-point axis descriptor for a circular-symmetric feature.
''' </summary>
''' <threadsafety instance="false">
''' The <see cref="EspritFieldMarshals"/> namespace is not thread safe.
''' The <see cref="ComVectorDataHoleAxis"/> class is not thread safe.
''' </threadsafety>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
<System.ComponentModel.TypeConverter(GetType(ExpandableProperty))>
Public Class ComVectorDataHoleAxis
	Inherits SerializableDataWrapper(Of EspritGeometryBase.IComSegment, ComVectorDataHoleAxis)
	Implements IComGeometryData(Of EspritGeometry.ComSegment)
	Implements IExpandableProperty

	Private _CollapsedValue As String
	''' <summary>
	''' TopCenter, BottomCenter and Vector are Nothing after the parameterless constructor.
	''' Refresh dereferences all three, so it needs AssignFrom or deserialized values first.
	''' </summary>
	Private _TopCenter As ComPointData
	Private _BottomCenter As ComPointData
	Private _Vector As ComVectorData
	<DataMember(Name:="Length")>
	Private _Length As Double
	Private _LengthRounded As Double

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
	''' Initializes a new instance of the <see cref="ComVectorDataHoleAxis"/> class.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Constructs a new instance of <see cref="ComVectorDataHoleAxis"/> from an <see cref="EspritGeometryBase.IComSegment"/>.
	''' </summary>
	Public Sub New(axisSegment As EspritGeometryBase.IComSegment)
		AssignFrom(axisSegment)
	End Sub
#End Region

#Region " Methods "

	''' <summary>
	''' Assigns the top center, bottom center, length and vector from the passed segment.
	''' </summary>
	Public Overrides Sub AssignFrom(axisSegment As EspritGeometryBase.IComSegment)
		With axisSegment
			' The segment's StartPoint becomes TopCenter and its EndPoint becomes
			' BottomCenter.
			TopCenter = New ComPointData(.StartPoint)
			BottomCenter = New ComPointData(.EndPoint)
			_Length = .Length
			Dim comVector As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(.StartPoint, .EndPoint, True)
			' Vector is the reverse of the vector GetComVector builds from StartPoint to
			' EndPoint.
			comVector.Reverse()
			Vector = New ComVectorData(comVector)
			' The collapsed text is taken from Vector here. Refresh does not rebuild it, so it
			' keeps the options in force when Vector was built.
			_CollapsedValue = Vector.CollapsedValue
		End With
		Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
	End Sub

	''' <summary>
	''' Copies the values to the passed <see cref="EspritGeometryBase.IComSegment"/>.
	''' </summary>
	Public Overrides Sub CopyTo(ByRef axisSegment As EspritGeometryBase.IComSegment)
		With axisSegment
			' Only the two points are written. Length and Vector are not copied to the
			' segment.
			.EndPoint = CType(BottomCenter.CopyToNew(), EspritGeometryBase.IComPoint)
			.StartPoint = CType(TopCenter.CopyToNew(), EspritGeometryBase.IComPoint)
		End With
	End Sub
	
	''' <summary>
	''' Copies the values to the passed <see cref="EspritGeometry.ComSegment"/>.
	''' </summary>
	''' <param name="comSegment">
	''' The specific type of geometric object is undefined, and only that it will implement
	''' ComSegment of some kind.
	''' </param>
	Public Overloads Sub CopyTo(ByRef comSegment As EspritGeometry.ComSegment) Implements IComGeometryData(Of EspritGeometry.ComSegment).CopyTo
		' The cast selects the Overrides overload. Without it this overload would call itself
		' forever.
		CopyTo(CType(comSegment, EspritGeometryBase.IComSegment))
	End Sub

	''' <summary>
	''' Copy the values to a new <see cref="EspritGeometryBase.ComGeoBase"/>.
	''' </summary>
	Protected Friend Function CopyToNew(bogus As Boolean) As EspritGeometryBase.ComGeoBase Implements IComGeometryData.CopyToNew
		Return CopyToNew()
	End Function
	
	''' <summary>
	''' Copies to a new <see cref="EspritGeometry.ComSegment"/> and returns it.
	''' </summary>
	Public Function CopyToNew() As EspritGeometry.ComSegment Implements IComGeometryData(Of EspritGeometry.ComSegment).CopyToNew
		Dim result As EspritGeometry.ComSegment = New EspritGeometry.ComSegmentClass()
		CopyTo(result)
		Return result
	End Function

	Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
		_LengthRounded = Math.Round(Length, displayOptions.NumberOfDecimalPlaces)
		TopCenter.Refresh(displayOptions)
		BottomCenter.Refresh(displayOptions)
		Vector.Refresh(displayOptions)
	End Sub

	''' <summary>
	''' Returns the <see cref="ComVectorDataHoleAxis">reverse of this axis</see>.
	''' </summary>
	''' <param name="createCopy">if True, will create a copy of the this Axis, reverse it, and return the copy</param>
	''' <returns>The reversed copy of this axis 
	''' if <paramref name="createCopy"/> is True, otherwise returns this axis, reversed.</returns>
	Public Function Reverse(Optional createCopy As Boolean = False) As ComVectorDataHoleAxis
		' Reversing goes through a new segment and AssignFrom so that both centers, Vector,
		' Length and the collapsed text are rebuilt together. With createCopy False, this
		' instance gets new ComPointData objects, so references taken earlier keep the old
		' values. With True, this instance is not changed.
		Dim reversedSegment = CopyToNew()
		reversedSegment.Reverse()
		If createCopy Then
			Return New ComVectorDataHoleAxis(reversedSegment)
		Else
			AssignFrom(reversedSegment)
			Return Me
		End If
	End Function
#End Region

#Region " Properties "
	<DataMember()>
	<DisplayNameResource("TopCenter", False)>
	<[ReadOnly](True)>
	Public Property TopCenter As ComPointData
		Get
			Return _TopCenter
		End Get
		Set(value As ComPointData)
			_TopCenter = value
		End Set
	End Property

	<DataMember()>
	<DisplayNameResource("BottomCenter", False)>
	<[ReadOnly](True)>
	Public Property BottomCenter As ComPointData
		Get
			Return _BottomCenter
		End Get
		Set(value As ComPointData)
			_BottomCenter = value
		End Set
	End Property

	<DataMember()>
	<DisplayNameResource("Vector", False)>
	<[ReadOnly](True)>
	Public Property Vector As ComVectorData
		Get
			Return _Vector
		End Get
		Set(value As ComVectorData)
			_Vector = value
		End Set
	End Property

	''' <summary>
	''' Length is hidden from the grid. The grid shows LengthRounded, which changes only in
	''' Refresh.
	''' </summary>
	<Browsable(False)>
	Public ReadOnly Property Length As Double
		Get
			Return _Length
		End Get
	End Property

	<DataMember()>
	<DisplayNameResource("Length", False)>
	<[ReadOnly](True)>
	Public Property LengthRounded As Double
		Get
			Return _LengthRounded
		End Get
		Private Set(value As Double)
			_LengthRounded = value
		End Set
	End Property
#End Region
End Class
