' Wraps geometry objects from the Esprit COM libraries in serializable data classes that a
' property grid can expand. ComGeometryDataUtilities picks the wrapper class from an element's
' Type. ComGeometryDataList keeps each source object beside its wrapper in two index-aligned
' lists. Only the wrappers are written by the data contract serializer, and after reading, the
' list rebuilds new COM objects from them through CopyToNew. Each wrapper copies values in through
' AssignFrom, writes them back through CopyTo, and keeps rounded copies for display that Refresh
' recomputes from DisplayOptions.
Imports System.Runtime.Serialization
Imports EspritGeometryBase
Imports EspritGeometry
Imports CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.Serialization

Public Class ComGeometryDataUtilities
    ''' <summary>
    ''' Arcs for which SweepIsTwicePi accepts the start and end angles get ComArc360Data, which adds
    ''' a rounded diameter; every other arc gets plain ComArcData.
    ''' </summary>
    Public Shared Function GetComArcData(ByVal comArc As EspritGeometryBase.IComArc) As ComArcData
        With comArc
            If SweepIsTwicePi(.StartAngle, .EndAngle) Then
                Return New ComArc360Data(comArc)
            Else
                Return New ComArcData(comArc)
            End If
        End With
    End Function

    ''' <summary>
    ''' Dispatches on the element's Type and hands the same object to the matching wrapper's
    ''' constructor, relying on an implicit conversion to that constructor's parameter type.
    ''' Feature, feature element, unknown and any unlisted type throw NotImplementedException, so
    ''' ComGeometryDataList.Add fails for them.
    ''' </summary>
    Public Shared Function GetComGeoBaseData(ByVal comGeoBase As ComGeoBase) As TypeConverters.IExpandableProperty
        Select Case comGeoBase.Type
            Case geoElementType.geoArc
                Return GetComArcData(comGeoBase)
            Case geoElementType.geoCircle
                Return New ComCircleData(comGeoBase)
            Case geoElementType.geoComplexArc
                Return New ComComplexArcData(comGeoBase)
            Case geoElementType.geoCurve
                Return New ComCurveData(comGeoBase)
            Case geoElementType.geoEllipse
                Return New ComEllipseData(comGeoBase)
            Case geoElementType.geoEllipseArc
                Return New ComEllipseArcData(comGeoBase)
            Case geoElementType.geoLine
                Return New ComLineData(comGeoBase)
            Case geoElementType.geoPoint
                ' Points are cast explicitly and passed with Nothing as the second constructor
                ' argument.
                Return New ComPointData(CType(comGeoBase, EspritGeometryBase.IComPoint), Nothing)
            Case geoElementType.geoSegment
                Return New ComSegmentData(comGeoBase)
            Case geoElementType.geoVector
                Return New ComVectorData(comGeoBase)
            Case geoElementType.geoFeature
                Throw New System.NotImplementedException("ComGeoBase.Type geoFeature not supported")
            Case geoElementType.geoFeatureElement
                Throw New System.NotImplementedException("ComGeoBase.Type geoFeatureElement not supported")
            Case geoElementType.geoUnknown
                Throw New System.NotImplementedException("ComGeoBase.Type geoUnknown not supported")
            Case Else
                Throw New System.NotImplementedException
        End Select
    End Function

End Class

''' <summary>
''' The KnownType list lets the serializer resolve the concrete classes stored behind the
''' IComGeometryData interface in DataItems; a wrapper class missing from it cannot be written or
''' read back.
''' </summary>
<DataContract([Namespace]:="http://www.cadvendor.example/xmlns")>
<KnownType(GetType(ComArcData))>
<KnownType(GetType(ComArc360Data))>
<KnownType(GetType(ComCircleData))>
<KnownType(GetType(ComComplexArcData))>
<KnownType(GetType(ComEllipseArcData))>
<KnownType(GetType(ComEllipseData))>
<KnownType(GetType(ComLineData))>
<KnownType(GetType(ComPointData))>
<KnownType(GetType(ComSegmentData))>
<KnownType(GetType(ComVectorAngleData))>
<KnownType(GetType(ComVectorData))>
<KnownType(GetType(ComVectorDataHoleAxis))>
Public Class ComGeometryDataList

    Public Sub New(ByVal items As IEnumerable(Of ComGeoBase))
        AddRange(items)
    End Sub

    ''' <summary>
    ''' Converts first and only then appends to both lists. A conversion that throws therefore
    ''' leaves neither list changed, and index i of DataItems still describes index i of
    ''' GeometryItems. The IExpandableProperty result is converted to IComGeometryData at run time.
    ''' </summary>
    Public Sub Add(ByVal item As ComGeoBase)
        Dim data As IComGeometryData = ComGeometryDataUtilities.GetComGeoBaseData(item)
        DataItems.Add(data)
        GeometryItems.Add(item)
    End Sub

    ''' <summary>
    ''' ToList takes a snapshot of the sequence before adding; if one item throws, the items before
    ''' it stay added.
    ''' </summary>
    Public Sub AddRange(ByVal items As IEnumerable(Of ComGeoBase))
        items.ToList.ForEach(Sub(item) Add(item))
    End Sub

    ''' <summary>
    ''' Only the wrappers are serialized; the COM objects in _GeometryItems are not data members and
    ''' are rebuilt on deserialization.
    ''' </summary>
    <DataMember(Name:="DataItems")>
    Private _DataItems As New List(Of IComGeometryData)
    ''' <summary>
    ''' Returns the live list; adding or removing here without the matching change to GeometryItems
    ''' breaks the index pairing that Add keeps.
    ''' </summary>
    Public ReadOnly Property DataItems As List(Of IComGeometryData)
        Get
            Return _DataItems
        End Get
    End Property

    Private _GeometryItems As New List(Of ComGeoBase)
    ''' <summary>
    ''' Deferred filter: GeometryItems is read only when the result is enumerated, and elements that
    ''' are not ComGeoBounded are skipped.
    ''' </summary>
    Public Function GetBoundGeometryItems() As IEnumerable(Of ComGeoBounded)
        Return GeometryItems.OfType(Of ComGeoBounded)()
    End Function

    Public ReadOnly Property GeometryItems As List(Of ComGeoBase)
        Get
            Return _GeometryItems
        End Get
    End Property

    ''' <summary>
    ''' The serializer runs no constructors or field initializers, so _GeometryItems is Nothing here
    ''' and must be created before use. Each wrapper builds a fresh COM object through
    ''' CopyToNew(True), whose argument only selects the overload returning ComGeoBase. The rebuilt
    ''' objects are new instances.
    ''' </summary>
    <OnDeserialized()>
    Protected Sub OnDeserialized(streamingContext As StreamingContext)
        _GeometryItems = New List(Of ComGeoBase)
        For Each dataItem In DataItems
            GeometryItems.Add(dataItem.CopyToNew(True))
        Next dataItem
    End Sub

End Class

''' <summary>
''' Holds an arc's values for serialization and display; raw members are hidden from the grid and
''' shown through their rounded counterparts.
''' </summary>
<DataContract([Namespace]:="http://www.cadvendor.example/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComArcData
    Inherits SerializableDataWrapper(Of IComArc, ComArcData)
    Implements IComGeometryData(Of ComArc)
    Implements IExpandableProperty


    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            ' The fallback matters after deserialization, where the field initializer below has
            ' not run and _CollapsedValue is Nothing.
            Return If(_CollapsedValue, My.Resources.ArcLabel)
        End Get
    End Property

    Private _CollapsedValue As String = My.Resources.ArcLabel

    ''' <summary>
    ''' Leaves CenterPoint, U and V as Nothing; Refresh must not be called until they are assigned.
    ''' </summary>
    Sub New()
    End Sub

    Sub New(ByVal comArc As IComArc)
        AssignFrom(comArc)
    End Sub

    ''' <summary>
    ''' Direction and Length are read-only properties, so their backing fields are set directly. The
    ''' closing Refresh call is overridable, so a derived class such as ComArc360Data also gets its
    ''' own rounded values computed here.
    ''' </summary>
    Public Overrides Sub AssignFrom(ByVal comArc As IComArc)
        With comArc
            Me.CenterPoint = New ComPointData(.CenterPoint, Nothing)
            _Direction = .Direction
            Me.EndAngle = .EndAngle
            _Length = .Length
            Me.Radius = .Radius
            Me.StartAngle = .StartAngle
            Me.U = New ComVectorData(.U)
            Me.V = New ComVectorData(.V)
        End With
        Me.Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub

    ''' <summary>
    ''' Writes back only center, radius, the two angles and the U and V vectors, each point and
    ''' vector as a new COM object; Direction and Length are kept for display and not written.
    ''' </summary>
    Public Overloads Overrides Sub CopyTo(ByRef comArc As IComArc)
        With comArc
            .CenterPoint = Me.CenterPoint.CopyToNew
            .EndAngle = Me.EndAngle
            .Radius = Me.Radius
            .StartAngle = Me.StartAngle
            .U = Me.U.CopyToNew
            .V = Me.V.CopyToNew
        End With
    End Sub

    Public Overloads Sub CopyTo(ByRef comArc As ComArc) Implements IComGeometryData(Of ComArc).CopyTo
        CopyTo(CType(comArc, IComArc))
    End Sub

    ''' <summary>
    ''' The Boolean is ignored; it only gives this overload a different signature from the typed
    ''' CopyToNew below, so the non-generic interface can return ComGeoBase.
    ''' </summary>
    Protected Friend Overloads Function CopyToNew(ByVal bogus As Boolean) As ComGeoBase Implements IComGeometryData.CopyToNew
        Return CopyToNew()
    End Function

    ''' <summary>
    ''' Creates a new COM arc and fills it through CopyTo; the wrapper keeps no reference to it.
    ''' </summary>
    Public Overloads Function CopyToNew() As ComArc Implements IComGeometryData(Of ComArc).CopyToNew
        Dim newArc As EspritGeometry.ComArc = New EspritGeometry.ComArcClass
        CopyTo(newArc)
        Return newArc
    End Function


    ''' <summary>
    ''' Recomputes every rounded display value from the stored raw values, refreshing the point and
    ''' vectors too. For example, with NumberOfDecimalPlaces 3 a radius of 12.34567 shows as 12.346.
    ''' _Radius, _StartAngle and _EndAngle are the backing fields VB generates for the
    ''' auto-implemented properties.
    ''' </summary>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        Me.CenterPoint.Refresh(displayOptions)
        With displayOptions
            _LengthRounded = Math.Round(_Length, .NumberOfDecimalPlaces)
            _RadiusRounded = Math.Round(_Radius, .NumberOfDecimalPlaces)
            ' Angles pass through R2D before rounding and use the separate angle precision.
            _StartAngleRounded = Math.Round(R2D(_StartAngle), .NumberOfDecimalPlacesForAngle)
            _EndAngleRounded = Math.Round(R2D(_EndAngle), .NumberOfDecimalPlacesForAngle)
        End With
        Me.U.Refresh(displayOptions)
        Me.V.Refresh(displayOptions)
    End Sub

    <DataMember()>
    <DisplayNameResource("CenterPoint")>
    <[ReadOnly](True)>
    Public Property CenterPoint As ComPointData


    ''' <summary>
    ''' IsRequired False lets data without this member load; the field then stays 0, and the same
    ''' holds for Length.
    ''' </summary>
    <DataMember(IsRequired:=False, Name:="Direction")> _
    Protected _Direction As Integer
    <DisplayNameResource("Direction")> _
    Public ReadOnly Property Direction As Integer
        Get
            Return _Direction
        End Get
    End Property

    <DataMember(IsRequired:=False, Name:="Length")> _
    Protected _Length As Double
    <Browsable(False)> _
    Public ReadOnly Property Length As Double
        Get
            Return _Length
        End Get
    End Property
    ''' <summary>
    ''' Rounded values are not data members; after deserialization they stay 0 until Refresh runs.
    ''' </summary>
    Protected _LengthRounded As Double
    <DisplayNameResource("Length")> _
    Public ReadOnly Property LengthRounded As Double
        Get
            Return _LengthRounded
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the grid, with RadiusRounded shown in its place; the two angles below follow the
    ''' same pattern.
    ''' </summary>
    <Browsable(False)>
    <DataMember()>
    Public Property Radius As Double
    Protected _RadiusRounded As Double
    <DisplayNameResource("Radius")>
    Public ReadOnly Property RadiusRounded As Double
        Get
            Return _RadiusRounded
        End Get
    End Property

    <Browsable(False)>
    <DataMember()>
    Public Property StartAngle As Double
    <Browsable(False)>
    <DataMember()>
    Public Property EndAngle As Double
    Protected _StartAngleRounded As Double
    <DisplayNameResource("StartAngle")>
    Public ReadOnly Property StartAngleRounded As Double
        Get
            Return _StartAngleRounded
        End Get
    End Property
    Protected _EndAngleRounded As Double
    <DisplayNameResource("EndAngle")>
    Public ReadOnly Property EndAngleRounded As Double
        Get
            Return _EndAngleRounded
        End Get
    End Property


    <DataMember()>
    <DisplayNameResource("U")>
    <[ReadOnly](True)>
    Public Property U As ComVectorData

    <DataMember()>
    <DisplayNameResource("V")>
    <[ReadOnly](True)>
    Public Property V As ComVectorData

End Class

''' <summary>
''' Used for arcs whose sweep is a full turn, adding a rounded diameter to the arc values.
''' </summary>
<DataContract([Namespace]:="http://www.cadvendor.example/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComArc360Data
    Inherits ComArcData
    ''' <summary>
    ''' Calls the base AssignFrom, whose overridable Refresh reaches the override below, so the
    ''' diameter is set during construction.
    ''' </summary>
    Sub New(ByVal comArc As IComArc)
        MyBase.AssignFrom(comArc)
    End Sub

    ''' <summary>
    ''' Base values are rounded first, then the diameter from the raw radius: a radius of 5.12345
    ''' with two decimal places gives 10.2469, rounded to 10.25, not twice the rounded radius 5.12.
    ''' </summary>
    Public Overrides Sub Refresh(displayOptions As DisplayOptions)
        MyBase.Refresh(displayOptions)
        _DiameterRounded = Math.Round(2 * Radius, displayOptions.NumberOfDecimalPlaces)
    End Sub

    ''' <summary>
    ''' Each member below re-declares a base member with Overloads and forwards to the same storage,
    ''' so values agree whichever declaration a caller binds to; through a ComArcData reference the
    ''' base member is used.
    ''' </summary>
    <DataMember()>
    <DisplayNameResource("CenterPoint")>
    <[ReadOnly](True)>
    Public Overloads Property CenterPoint As ComPointData
        Get
            Return MyBase.CenterPoint
        End Get
        Set(value As ComPointData)
            MyBase.CenterPoint = value
        End Set
    End Property

    Private _DiameterRounded As Double
    <DisplayNameResource("Diameter")>
    Public ReadOnly Property DiameterRounded As Double
        Get
            Return _DiameterRounded
        End Get
    End Property
    <DisplayNameResource("Direction")>
    Public Overloads ReadOnly Property Direction As Integer
        Get
            Return _Direction
        End Get
    End Property
    <Browsable(False)>
    Public Overloads ReadOnly Property Length As Double
        Get
            Return _Length
        End Get
    End Property
    <DisplayNameResource("Length")>
    Public Overloads ReadOnly Property LengthRounded As Double
        Get
            Return _LengthRounded
        End Get
    End Property
    <DisplayNameResource("Radius")>
    Public Overloads ReadOnly Property RadiusRounded As Double
        Get
            Return _RadiusRounded
        End Get
    End Property
    <DisplayNameResource("StartAngle")>
    Public Overloads ReadOnly Property StartAngleRounded As Double
        Get
            Return _StartAngleRounded
        End Get
    End Property
    <DisplayNameResource("EndAngle")>
    Public Overloads ReadOnly Property EndAngleRounded As Double
        Get
            Return _EndAngleRounded
        End Get
    End Property
    <DataMember()>
    <DisplayNameResource("U")>
    <[ReadOnly](True)>
    Public Overloads Property U As ComVectorData
        Get
            Return MyBase.U
        End Get
        Set(value As ComVectorData)
            MyBase.U = value
        End Set
    End Property

    <DataMember()>
    <DisplayNameResource("V")>
    <[ReadOnly](True)>
    Public Overloads Property V As ComVectorData
        Get
            Return MyBase.V
        End Get
        Set(value As ComVectorData)
            MyBase.V = value
        End Set
    End Property

End Class

''' <summary>
''' Circle counterpart of ComArcData with the same AssignFrom, CopyTo and Refresh pattern, holding
''' only center, radius and the U and V vectors.
''' </summary>
<DataContract([Namespace]:="http://www.cadvendor.example/xmlns")>
<TypeConverter(GetType(ExpandableProperty))>
Public Class ComCircleData
    Inherits SerializableDataWrapper(Of IComCircle, ComCircleData)
    Implements IComGeometryData(Of ComCircle)
    Implements IExpandableProperty

    <Browsable(False)>
    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            Return If(_CollapsedValue, My.Resources.CircleLabel)
        End Get
    End Property

    Private _CollapsedValue As String = My.Resources.CircleLabel

    Sub New()
    End Sub

    Sub New(ByVal comCircle As IComCircle)
        AssignFrom(comCircle)
    End Sub

    Public Overrides Sub AssignFrom(ByVal comCircle As IComCircle)
        With comCircle
            Me.CenterPoint = New ComPointData(.CenterPoint, Nothing)
            Me.Radius = .Radius
            Me.U = New ComVectorData(.U)
            Me.V = New ComVectorData(.V)
        End With
        Me.Refresh(DefaultDisplayOptionsProvider.DefaultDisplayOptions)
    End Sub

    ''' <summary>
    ''' Writes back center, radius and vectors, each point and vector as a new COM object; the
    ''' diameter is display-only.
    ''' </summary>
    Public Overloads Overrides Sub CopyTo(ByRef comCircle As IComCircle)
        With comCircle
            .CenterPoint = Me.CenterPoint.CopyToNew
            .Radius = Me.Radius
            .U = Me.U.CopyToNew
            .V = Me.V.CopyToNew
        End With
    End Sub

    Public Overloads Sub CopyTo(ByRef comCircle As ComCircle) Implements IComGeometryData(Of ComCircle).CopyTo
        CopyTo(CType(comCircle, IComCircle))
    End Sub

    ''' <summary>
    ''' Same ignored Boolean as in ComArcData; this is the overload
    ''' ComGeometryDataList.OnDeserialized reaches.
    ''' </summary>
    Protected Friend Overloads Function CopyToNew(ByVal bogus As Boolean) As ComGeoBase Implements IComGeometryData.CopyToNew
        Return CopyToNew()
    End Function

    Public Overloads Function CopyToNew() As ComCircle Implements IComGeometryData(Of ComCircle).CopyToNew
        Dim newCircle As EspritGeometry.ComCircle = New EspritGeometry.ComCircleClass
        CopyTo(newCircle)
        Return newCircle
    End Function

    ''' <summary>
    ''' The diameter is twice the raw radius before rounding, so with one decimal place a radius of
    ''' 2.26 gives diameter 4.5 while the radius shows 2.3.
    ''' </summary>
    Public Overridable Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        Me.CenterPoint.Refresh(displayOptions)
        With displayOptions
            _DiameterRounded = Math.Round(2 * _Radius, .NumberOfDecimalPlaces)
            _RadiusRounded = Math.Round(_Radius, .NumberOfDecimalPlaces)
        End With
        Me.U.Refresh(displayOptions)
        Me.V.Refresh(displayOptions)
    End Sub

    <DataMember()>
    <DisplayNameResource("CenterPoint")>
    <[ReadOnly](True)>
    Public Property CenterPoint As ComPointData

    ''' <summary>
    ''' Unlike in ComArcData, these rounded fields are Private, so a derived class cannot set them.
    ''' </summary>
    Private _DiameterRounded As Double
    <DisplayNameResource("Diameter")>
    Public ReadOnly Property DiameterRounded As Double
        Get
            Return _DiameterRounded
        End Get
    End Property
    <Browsable(False)>
    <DataMember()>
    Public Property Radius As Double
    Private _RadiusRounded As Double
    <DisplayNameResource("Radius")>
    Public ReadOnly Property RadiusRounded As Double
        Get
            Return _RadiusRounded
        End Get
    End Property

    <DataMember()>
    <DisplayNameResource("U")>
    <[ReadOnly](True)>
    Public Property U As ComVectorData

    <DataMember()>
    <DisplayNameResource("V")>
    <[ReadOnly](True)>
    Public Property V As ComVectorData

End Class
