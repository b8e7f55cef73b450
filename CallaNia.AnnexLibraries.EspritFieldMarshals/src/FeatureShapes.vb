' Builds closed 2D profiles (a single-flat and a double-flat hole, a rectangle, a slot and a
' regular polygon) for features in an ESPRIT document, using serializable parameter objects. Each
' data class holds and checks its own parameters. Each feature class keeps a private copy of its
' data, snapshots the reference point and active plane, computes its profile as bounded curves
' around the origin, and passes them with a resource name to a two-argument TryRebuild.
' TrySetFeature on the data base class turns a ComFeature to the requested direction and adds it
' inside an undo transaction, which locks FeatureType from then on. Shared dictionaries map the
' enums to localized text, and the CW/CCW values -1/+1 are used directly as signs in the geometry.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.MathAnnex
Imports EspritConstants
Imports EspritFeatures
Imports EspritGeometry
Imports EspritGeometryBase
Imports Microsoft.VisualBasic

Partial Public Class FeatureShapes

#Region " Fields "

    ''' <summary>
    ''' Cache behind ShapeFeatureTypeDescriptions; stays Nothing until that property is first read.
    ''' </summary>
    Private Shared _ShapeFeatureTypeDescriptions As Dictionary(Of ShapeFeatureType, String)

    ''' <summary>
    ''' Cache behind StartPointTypeDescriptions, filled on the first read.
    ''' </summary>
    Private Shared _StartPointTypeDescriptions As Dictionary(Of PolygonStartPointType, String)

#End Region ' Fields

    ''' <summary>Descriptions of the feature types.</summary>
    Public Shared ReadOnly Property ShapeFeatureTypeDescriptions() As Dictionary(Of ShapeFeatureType, String)
        Get
            ' The dictionary is built once and then reused. Resource strings are therefore read
            ' under whatever culture is current at the first read, and later culture changes do
            ' not refresh them.
            If _ShapeFeatureTypeDescriptions Is Nothing Then
                _ShapeFeatureTypeDescriptions = New Dictionary(Of ShapeFeatureType, String) From {
                    {ShapeFeatureType.Chain, My.Resources.FeatureShapeFeatureTypeChain},
                    {ShapeFeatureType.DraftConic, My.Resources.FeatureShapeFeatureTypeDraftConic},
                    {ShapeFeatureType.Ruled, My.Resources.FeatureShapeFeatureTypeRuled}}
            End If
            Return _ShapeFeatureTypeDescriptions
        End Get
    End Property ' ShapeFeatureTypeDescriptions

    ''' <summary>Descriptions of the polygon start point types.</summary>
    Public Shared ReadOnly Property StartPointTypeDescriptions() As Dictionary(Of PolygonStartPointType, String)
        Get
            ' Same lazy pattern as ShapeFeatureTypeDescriptions: one entry for each of the three
            ' PolygonStartPointType members, cached after the first read.
            If _StartPointTypeDescriptions Is Nothing Then
                _StartPointTypeDescriptions = New Dictionary(Of PolygonStartPointType, String) From {
                    {PolygonStartPointType.Center, My.Resources.PolygonStartPointTypeCenter},
                    {PolygonStartPointType.SideMidpoint, My.Resources.PolygonStartPointTypeSideMidpoint},
                    {PolygonStartPointType.Vertex, My.Resources.PolygonStartPointTypeVertex}}
            End If
            Return _StartPointTypeDescriptions
        End Get
    End Property ' StartPointTypeDescriptions

    ''' <summary>
    ''' Declared outside the Fields region but follows the same lazy pattern as the other two
    ''' caches.
    ''' </summary>
    Private Shared _ShapeFeatureDirectionDescriptions As Dictionary(Of ShapeFeatureDirection, String)

    ''' <summary>Descriptions of the feature directions.</summary>
    Public Shared ReadOnly Property ShapeFeatureDirectionDescriptions() As Dictionary(Of ShapeFeatureDirection, String)
        Get
            ' Maps both ShapeFeatureDirection members, CW and CCW, to their localized direction
            ' names on the first read.
            If _ShapeFeatureDirectionDescriptions Is Nothing Then
                _ShapeFeatureDirectionDescriptions = New Dictionary(Of ShapeFeatureDirection, String) From {
                    {ShapeFeatureDirection.CW, My.Resources.DirectionClockwise},
                    {ShapeFeatureDirection.CCW, My.Resources.DirectionCounterClockwise}}
            End If
            Return _ShapeFeatureDirectionDescriptions
        End Get
    End Property ' ShapeFeatureDirectionDescriptions

#Region " Interfaces "

    ''' <summary>
    ''' Parameters common to every shape, plus the step that places a prepared ComFeature into the
    ''' document. FeatureShapeDataBase is the implementation here, and FeatureShapeBase.Feature
    ''' depends on Data being one.
    ''' </summary>
    Public Interface IFeatureShapeData
        Property FeatureType() As ShapeFeatureType
        Property Depth() As Double
        Property DraftAngle() As Double
        Property Direction() As ShapeFeatureDirection
        Property LandDepth() As Double

        ''' <summary>
        ''' Returns True when the feature was added; FeatureShapeDataBase.TrySetFeature first
        ''' matches the profile's direction to Direction.
        ''' </summary>
        Function TrySetFeature(ByVal fromComFeature As EspritFeatures.ComFeature) As Boolean

    End Interface ' IFeatureShapeData

    ''' <summary>
    ''' Size and rotation shared by RectangleData and SlotData. Angle is in degrees and is converted
    ''' with D2R when a profile is built.
    ''' </summary>
    Public Interface IRectangleSlotDataBase
        Property Length() As Double
        Property Height() As Double
        Property Angle() As Double

    End Interface ' IRectangleSlotDataBase

    ''' <summary>
    ''' FlatOffset is measured from the center to a flat, so it has to stay below half of Diameter.
    ''' DHoleDataBase enforces this in both setters.
    ''' </summary>
    Public Interface IDHoleData
        Property Diameter() As Double
        Property FlatAngle() As Double
        Property FlatOffset() As Double

    End Interface ' IDHoleData

    ''' <summary>
    ''' Implemented by FeatureShapeBase; pairs a data object with the reference point and plane
    ''' captured when the shape was constructed.
    ''' </summary>
    Public Interface IFeatureShape
        ''' <summary>Esprit feature data.</summary>
        ReadOnly Property Data As IFeatureShapeData

        ''' <summary>Esprit feature.</summary>
        ReadOnly Property Feature() As Esprit.IFeature

        ''' <summary>For how to align to later return to the current system plane.</summary>
        ReadOnly Property ReferencePlaneData As ComMatrixData

        ''' <summary>The current user coordinate system's (UCS) active plane in which the feature was created.</summary>
        ReadOnly Property ReferencePoint As Esprit.IPoint

        ''' <summary>For how to align to the current system plane.</summary>
        ReadOnly Property ReferencePointData As ComPointData

        ''' <summary>
        ''' Recomputes the profile from Data and reports whether that succeeded.
        ''' </summary>
        Function TryRebuild() As Boolean

    End Interface ' IFeatureShape

#End Region ' Interfaces

#Region " Classes "

#Region " Feature Shape Data "

    ''' <summary>
    ''' Abstract parameter holder serialized as a data contract. Subclasses add shape-specific
    ''' sizes, and each one offers a Shared CopyFrom that returns a detached copy.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public MustInherit Class FeatureShapeDataBase
        Implements IFeatureShapeData

#Region " Fields "

        ''' <summary>
        ''' The default 1.0 matches the DefaultValue attribute on Depth, so property grids show an
        ''' untouched value as default.
        ''' </summary>
        Private _Depth As Double = 1.0R

        ''' <summary>
        ''' CCW equals +1; the geometry code multiplies angles by CInt(Direction).
        ''' </summary>
        Private _Direction As ShapeFeatureDirection = ShapeFeatureDirection.CCW

        Private _DraftAngle As Double

        ''' <summary>
        ''' Defaults to DraftConic. Once a feature has been stored, the FeatureType setter stops
        ''' changing it.
        ''' </summary>
        Protected _FeatureType As ShapeFeatureType = ShapeFeatureType.DraftConic

        Private _LandDepth As Double

#End Region ' Fields

        ''' <summary>
        ''' Copies only the five parameter fields, read through their public getters. The stored
        ''' Feature is not copied, so a copy starts unattached and its FeatureType stays settable.
        ''' Subclass overloads call this first and then copy their own fields.
        ''' </summary>
        Protected Sub CopyFrom(ByVal source As FeatureShapeDataBase)
            With source
                Me._Depth = .Depth
                Me._Direction = .Direction
                Me._DraftAngle = .DraftAngle
                Me._FeatureType = .FeatureType
                Me._LandDepth = .LandDepth
            End With ' source
        End Sub ' CopyFrom

        ''' <summary>
        ''' Adds the profile to the document as a feature, first turning it to match Direction.
        ''' A rectangle with CW and no fillet is reversed outright without measuring.
        ''' Every other case is reversed only when the
        ''' measured direction differs from Direction. Any exception while reversing is
        ''' swallowed, and the unreversed profile is added. Returns True only when both the add
        ''' and the attribute check complete.
        ''' </summary>
        Public Function TrySetFeature(ByVal fromComFeature As EspritFeatures.ComFeature) As Boolean Implements IFeatureShapeData.TrySetFeature
            With Me
                ' Errors while measuring or reversing are ignored, so the profile can still be
                ' added with the orientation it was built in.
                Try
                    With FeatureUtilities.FeatureUtility
                        ' A CW rectangle is reversed only when FilletRadius is 0, without any
                        ' measurement. A filleted CW rectangle takes this branch too, so it skips
                        ' the ElseIf tests below and is left as built.
                        If Me.Direction = ShapeFeatureDirection.CW AndAlso TypeOf Me Is RectangleData Then
                            If CType(Me, RectangleData).FilletRadius = 0.0R Then
                                fromComFeature = .Reverse(fromComFeature)
                            End If

                        ElseIf Me.Direction = ShapeFeatureDirection.CCW AndAlso TypeOf Me Is PolygonData Then
                            ' A CCW polygon is reversed only when it has no fillet and its
                            ' measured direction differs. A filleted CCW polygon is left as built.
                            If CType(Me, PolygonData).FilletRadius = 0.0R AndAlso .Direction(fromComFeature) <> Me.Direction Then
                                fromComFeature = .Reverse(fromComFeature)
                            End If

                        ' Every other combination (slots, D-holes, CCW rectangles, CW polygons)
                        ' compares the measured direction with Direction and reverses on a
                        ' mismatch. Reverse returns the feature that is passed on to the add
                        ' below.
                        ElseIf .Direction(fromComFeature) <> Me.Direction Then
                            fromComFeature = .Reverse(fromComFeature)

                        End If

                    End With ' FeatureUtilities.FeatureUtility
                Catch e As Exception
                End Try

                ' add to graphics collection
                EspritManager.Document.OpenUndoTransaction()
                ' The transaction is opened before the add, so the changes made by Add and
                ' CheckAttributes are grouped together. The Finally block closes it on success and
                ' on failure.
                Try
                    ' Storing into the Feature backing field also freezes FeatureType and is what
                    ' FeatureShapeBase.Feature returns.
                    ._Feature = EspritManager.GraphicsCollection.Add(fromComFeature)
                    AttributesUtilities.CheckAttributes(._Feature)
                    Return True
                Catch e As Exception
                Finally
                    ' Runs even after the Return True above. The flag passed tells
                    ' CloseUndoTransaction whether a feature is stored.
                    EspritManager.Document.CloseUndoTransaction(._Feature IsNot Nothing)
                End Try
                ' Reached only when Add or CheckAttributes threw.
                Return False
            End With ' Me
        End Function ' TrySetFeature

        ''' <summary>Feature depth.</summary>
        <System.Runtime.Serialization.DataMember(), DefaultValue(1.0R), DisplayNameResource("FeatureShapeDepth")> _
        Public Property Depth() As Double _
        Implements IFeatureShapeData.Depth
            Get
                Return Me._Depth
            End Get
            Set(ByVal value As Double)
                ' Zero is ignored and the previous depth is kept; negative values are accepted
                ' unchanged.
                If value <> 0.0R Then
                    Me._Depth = value
                End If
            End Set
        End Property ' Depth

        ''' <summary>Feature direction.</summary>
        <System.Runtime.Serialization.DataMember(), DefaultValue(ShapeFeatureDirection.CCW), DisplayNameResource("FeatureShapeDirection")> _
        Public Property Direction() As ShapeFeatureDirection _
        Implements IFeatureShapeData.Direction
            Get
                Return Me._Direction
            End Get
            Set(ByVal value As ShapeFeatureDirection)
                Me._Direction = value
            End Set
        End Property ' Direction

        ''' <summary>Feature draft angle.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("FeatureShapeDraftAngle")> _
        Public Property DraftAngle() As Double _
        Implements IFeatureShapeData.DraftAngle
            Get
                Return Me._DraftAngle
            End Get
            Set(ByVal value As Double)
                Me._DraftAngle = value
            End Set
        End Property ' DraftAngle

        ''' <summary>Feature.</summary>
        Protected Friend Property Feature() As Esprit.IFeature

        ''' <summary>Feature type.</summary>
        <System.Runtime.Serialization.DataMember(), DefaultValue(ShapeFeatureType.DraftConic), DisplayNameResource("FeatureShapeFeatureType")> _
        Public Property FeatureType() As ShapeFeatureType _
        Implements IFeatureShapeData.FeatureType
            Get
                Return Me._FeatureType
            End Get
            Set(ByVal value As ShapeFeatureType)
                ' FeatureType can change only before a feature has been added. After TrySetFeature
                ' stores one, assignments are dropped without error.
                If Me._Feature Is Nothing Then ' Only set this if not yet set in ESPRIT
                    Me._FeatureType = value
                End If
            End Set
        End Property ' FeatureType

        ''' <summary>Land / Boss depth.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("FeatureShapeLandDepth")> _
        Public Property LandDepth() As Double _
        Implements IFeatureShapeData.LandDepth
            Get
                Return Me._LandDepth
            End Get
            Set(ByVal value As Double)
                Me._LandDepth = value
            End Set
        End Property ' LandDepth

    End Class ' FeatureShapeDataBase

#Region " DHoleData "

    ''' <summary>
    ''' The two radial sizes guard each other. Radius must stay above FlatOffset, and FlatOffset
    ''' must stay strictly between 0 and Radius, so the flat always cuts inside the circle. Defaults
    ''' are radius 0.5, diameter 1.0 and offset 0.25.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public MustInherit Class DHoleDataBase
        Inherits FeatureShapeDataBase
        Implements IDHoleData

#Region " Fields "

        ''' <summary>
        ''' Kept equal to half of _Diameter; the Radius setter updates both together.
        ''' </summary>
        Private _Radius As Double = 0.5R

        Private _Diameter As Double = 1.0R

        Private _FlatAngle As Double

        ''' <summary>
        ''' With the default radius 0.5, the flat sits halfway between the center and the rim.
        ''' </summary>
        Private _FlatOffset As Double = 0.25R

#End Region ' Fields

        ''' <summary>
        ''' Assigns the private fields directly and bypasses the setter checks, so the copy holds
        ''' exactly the source's values.
        ''' </summary>
        Protected Overloads Sub CopyFrom(ByVal source As DHoleDataBase)
            MyBase.CopyFrom(source)
            With source
                Me._Radius = .Radius
                Me._Diameter = .Diameter
                Me._FlatAngle = .FlatAngle
                Me._FlatOffset = .FlatOffset
            End With ' source
        End Sub ' CopyFrom

        ''' <summary>Root radius.</summary>
        <System.Runtime.Serialization.IgnoreDataMember()> _
        Protected Friend Property Radius() As Double
            Get
                ' Not serialized. It is restored through the Diameter member, whose setter passes
                ' through this property.
                Return Me._Radius
            End Get
            Set(ByVal value As Double)
                ' The sign is dropped, so Diameter = -2 behaves like Diameter = 2.
                value = Math.Abs(value)
                ' Values not above the current flat offset are ignored. With offset 0.25, Diameter
                ' = 0.4 gives radius 0.2 and is rejected, so FlatOffset has to be lowered first.
                ' Diameter is recomputed from the radius, which keeps the two in step.
                If value > Me._FlatOffset Then
                    Me._Radius = value
                    Me._Diameter = Me._Radius * 2.0R
                End If
            End Set
        End Property ' Radius

        ''' <summary>Root diameter.</summary>
        <System.Runtime.Serialization.DataMember(Name:="Diameter"), DisplayNameResource("Diameter")> _
        Public Property Diameter() As Double Implements IDHoleData.Diameter
            Get
                Return Me._Diameter
            End Get
            Set(ByVal value As Double)
                ' Every diameter change goes through Radius and is subject to the same offset
                ' check.
                Me.Radius = value / 2.0R
            End Set
        End Property ' Diameter

        ''' <summary>Flat angle.</summary>
        <System.Runtime.Serialization.DataMember(Name:="FlatAngle"), DisplayNameResource("FeatureShapeFlatAngle")> _
        Public Property FlatAngle() As Double Implements IDHoleData.FlatAngle
            Get
                Return Me._FlatAngle
            End Get
            Set(ByVal value As Double)
                Me._FlatAngle = value
            End Set
        End Property ' FlatAngle

        ''' <summary>Flat offset.</summary>
        <System.Runtime.Serialization.DataMember(Name:="FlatOffset"), DisplayNameResource("FeatureShapeFlatOffset")> _
        Public Property FlatOffset() As Double Implements IDHoleData.FlatOffset
            Get
                Return Me._FlatOffset
            End Get
            Set(ByVal value As Double)
                ' The sign is dropped, and the value is kept only when 0 < value < radius. With
                ' radius 0.5, 0.3 is kept but 0 or 0.5 is ignored. This keeps the Acos argument in
                ' TryRebuild inside (0, 1).
                value = Math.Abs(value)
                If value > 0 AndAlso value < Me._Radius Then
                    Me._FlatOffset = value
                End If
            End Set
        End Property ' FlatOffset

    End Class ' DHoleDataBase

    ''' <summary>
    ''' Adds no fields. The hole shape comes from DHoleFeature, which cuts one flat.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class DHoleData
        Inherits DHoleDataBase

        Public Sub New()
            MyBase.New()
        End Sub ' New

        ''' <summary>
        ''' Private, so copies are made only through the Shared CopyFrom factory.
        ''' </summary>
        Private Sub New(ByVal source As DHoleData)
            MyBase.New()
            MyBase.CopyFrom(source)
        End Sub ' New

        ''' <summary>
        ''' Returns a new, independent instance. Feature classes keep this copy, so later edits to
        ''' the caller's object do not reach a built shape.
        ''' </summary>
        Public Shared Function CopyFrom(ByVal source As DHoleData) As DHoleData
            Return New DHoleData(source)
        End Function ' CopyFrom

    End Class ' DHoleData

    ''' <summary>
    ''' Same parameters as DHoleData; DDHoleFeature uses them to cut two opposite flats.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class DDHoleData
        Inherits DHoleDataBase

        Public Sub New()
            MyBase.New()
        End Sub ' New

        Private Sub New(ByVal source As DDHoleData)
            MyBase.New()
            MyBase.CopyFrom(source)
        End Sub ' New

        Public Shared Function CopyFrom(ByVal source As DDHoleData) As DDHoleData
            Return New DDHoleData(source)
        End Function ' CopyFrom

    End Class ' DDHoleData

#End Region ' DHoleData

#Region " RectangleSlotData "

    ''' <summary>
    ''' Length and Height each refuse zero but keep their sign. SlotFeature and
    ''' RectangleData.FilletRadius take absolute values where they need them. Defaults are 2.5 by
    ''' 1.0.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public MustInherit Class RectangleSlotDataBase
        Inherits FeatureShapeDataBase
        Implements IRectangleSlotDataBase

#Region " Fields "

        Private _Length As Double = 2.5R

        Private _Height As Double = 1.0R

        Private _Angle As Double

#End Region ' Fields

        ''' <summary>
        ''' Assigns the fields directly, after the base copy, without re-running the setter checks.
        ''' </summary>
        Protected Overloads Sub CopyFrom(ByVal source As RectangleSlotDataBase)
            MyBase.CopyFrom(source)
            With source
                Me._Length = .Length
                Me._Height = .Height
                Me._Angle = .Angle
            End With ' source
        End Sub ' CopyFrom

        ''' <summary>Length.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("Length")> _
        Public Property Length() As Double Implements IRectangleSlotDataBase.Length
            Get
                Return Me._Length
            End Get
            Set(ByVal value As Double)
                ' Zero is ignored so the shape never collapses to a line; negative values are
                ' kept.
                If value <> 0 Then
                    Me._Length = value
                End If
            End Set
        End Property ' Length

        ''' <summary>Height.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("Height")> _
        Public Property Height() As Double Implements IRectangleSlotDataBase.Height
            Get
                Return Me._Height
            End Get
            Set(ByVal value As Double)
                If value <> 0 Then
                    Me._Height = value
                End If
            End Set
        End Property ' Height

        ''' <summary>Angle.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("Angle")> _
        Public Property Angle() As Double Implements IRectangleSlotDataBase.Angle
            Get
                Return Me._Angle
            End Get
            Set(ByVal value As Double)
                Me._Angle = value
            End Set
        End Property ' Angle

    End Class ' RectangleSlotDataBase

    ''' <summary>
    ''' Adds an optional corner fillet to the rectangle parameters.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class RectangleData
        Inherits RectangleSlotDataBase

#Region " Fields "

        ''' <summary>
        ''' Zero means sharp corners. RectangleFeature.TryRebuild and TrySetFeature both branch on
        ''' whether it is 0.
        ''' </summary>
        Private _FilletRadius As Double

#End Region ' Fields

        Public Sub New()
            MyBase.New()
        End Sub ' New

        ''' <summary>
        ''' The base copy runs first, then the fillet radius is copied directly.
        ''' </summary>
        Private Sub New(ByVal source As RectangleData)
            MyBase.New()
            MyBase.CopyFrom(source)
            With source
                Me._FilletRadius = .FilletRadius
            End With ' source
        End Sub ' New

        Public Shared Function CopyFrom(ByVal source As RectangleData) As RectangleData
            Return New RectangleData(source)
        End Function ' CopyFrom

        ''' <summary>Fillet radius.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("FilletRadius")> _
        Public Property FilletRadius() As Double
            Get
                Return Me._FilletRadius
            End Get
            Set(ByVal value As Double)
                ' The sign is dropped, and the radius must be strictly less than half of both
                ' sides so some straight edge remains. With 2.5 by 1.0, 0.4 is kept but 0.5 is
                ' ignored. The check uses the sizes current when the radius is assigned.
                value = Math.Abs(value)
                If value < Math.Abs(Me.Height) / 2.0R AndAlso value < Math.Abs(Me.Length) / 2.0R Then
                    Me._FilletRadius = value
                End If
            End Set
        End Property ' FilletRadius

    End Class ' RectangleData

    ''' <summary>
    ''' No extra fields; the ends of the profile are full half circles whose radius comes from the
    ''' shorter side.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class SlotData
        Inherits RectangleSlotDataBase

        Public Sub New()
            MyBase.New()
        End Sub ' New

        Private Sub New(ByVal source As SlotData)
            MyBase.New()
            MyBase.CopyFrom(source)
        End Sub ' New

        Public Shared Function CopyFrom(ByVal source As SlotData) As SlotData
            Return New SlotData(source)
        End Function ' CopyFrom

    End Class ' SlotData

#End Region ' RectangleSlotData

#Region " PolygonData "

    ''' <summary>
    ''' Regular polygon parameters. The fillet bound depends on SideLength, which is why
    ''' deserialization needs the flag below.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class PolygonData
        Inherits FeatureShapeDataBase

#Region " Fields "

        ''' <summary>
        ''' At least 3, since the setter rejects smaller counts; the default is a triangle.
        ''' </summary>
        Private _NumberOfSides As Integer = 3

        Private _SideLength As Double = 1.0R

        Private _FilletRadius As Double

        Private _StartAngle As Double

        Private _StartPointType As PolygonStartPointType = PolygonStartPointType.Vertex

        ''' <summary>
        ''' True only between the OnDeserializing and OnDeserialized callbacks, and lets
        ''' FilletRadius skip its side-length check during that window.
        ''' </summary>
        Private _Deserializing As Boolean

#End Region ' Fields

        Public Sub New()
            MyBase.New()
        End Sub ' New

        Private Sub New(ByVal source As PolygonData)
            MyBase.New()
            MyBase.CopyFrom(source)
            With source
                Me._FilletRadius = .FilletRadius
                Me._NumberOfSides = .NumberOfSides
                Me._SideLength = .SideLength
                Me._StartAngle = .StartAngle
                Me._StartPointType = .StartPointType
            End With ' source
        End Sub ' New

        Public Shared Function CopyFrom(ByVal source As PolygonData) As PolygonData
            Return New PolygonData(source)
        End Function ' CopyFrom

        ''' <summary>
        ''' Data contract members are read in alphabetical order by default, so FilletRadius arrives
        ''' before SideLength. Setting the flag here lets the stored radius through instead of
        ''' testing it against the default side.
        ''' </summary>
        <System.Runtime.Serialization.OnDeserializing()> _
        Private Sub OnDeserializing(ByVal context As System.Runtime.Serialization.StreamingContext)
            Me._Deserializing = True
        End Sub ' OnDeserializing

        <System.Runtime.Serialization.OnDeserialized()> _
        Private Sub OnDeserialized(ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Restores normal validation once all members have been read.
            Me._Deserializing = False
        End Sub ' OnDeserialized

        ''' <summary>Number of sides.</summary>
        <System.Runtime.Serialization.DataMember(Name:="NumberOfSides"), DefaultValue(3), DisplayNameResource("NumberOfSides")> _
        Public Property NumberOfSides() As Integer
            Get
                Return Me._NumberOfSides
            End Get
            Set(ByVal value As Integer)
                ' Counts below 3 are ignored, so a built polygon always has at least three sides.
                If value >= 3 Then
                    Me._NumberOfSides = value
                End If
            End Set
        End Property ' NumberOfSides

        ''' <summary>Side length.</summary>
        <System.Runtime.Serialization.DataMember(Name:="SideLength"), DisplayNameResource("SideLength")> _
        Public Property SideLength() As Double
            Get
                Return Me._SideLength
            End Get
            Set(ByVal value As Double)
                ' Zero is ignored; a negative length is kept.
                If value <> 0.0R Then
                    Me._SideLength = value
                End If
            End Set
        End Property ' SideLength

        ''' <summary>Fillet radius.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("FilletRadius")> _
        Public Property FilletRadius() As Double
            Get
                Return Me._FilletRadius
            End Get
            Set(ByVal value As Double)
                value = Math.Abs(value)
                ' Outside deserialization, the radius has to stay below half of SideLength as
                ' stored; with side 1.0 it must be under 0.5.
                If Me._Deserializing OrElse value < Me.SideLength / 2.0R Then
                    Me._FilletRadius = value
                End If
            End Set
        End Property ' FilletRadius

        ''' <summary>Start angle.</summary>
        <System.Runtime.Serialization.DataMember(), DisplayNameResource("StartAngle")> _
        Public Property StartAngle() As Double
            Get
                ' Degrees. PolygonFeature converts it with D2R and turns the first side by it.
                Return Me._StartAngle
            End Get
            Set(ByVal value As Double)
                Me._StartAngle = value
            End Set
        End Property ' StartAngle

        ''' <summary>Geometry location.</summary>
        <System.Runtime.Serialization.DataMember(), DefaultValue(PolygonStartPointType.Vertex), DisplayNameResource("PolygonStartPointType")> _
        Public Property StartPointType() As PolygonStartPointType
            Get
                Return Me._StartPointType
            End Get
            Set(ByVal value As PolygonStartPointType)
                ' Chooses which point of the polygon lands on the origin;
                ' PolygonFeature.TryGetGeometry applies it.
                Me._StartPointType = value
            End Set
        End Property ' StartPointType

    End Class ' PolygonData

#End Region ' PolygonData

#Region " GenevaCamData "

    ''' <summary>
    ''' Parameters stored without any range checks; the class is private to FeatureShapes.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Private Class GenevaCamData
        Inherits FeatureShapeDataBase

#Region " Fields "

        Private _NumberOfSlots As Integer

        Private _Diameter As Double

        Private _DriveWheelCenterDistance As Double

        Private _DriveWheelDwellDiameter As Double

        Private _SlotDepth As Double

        Private _SlotWidth As Double

#End Region ' Fields

        Public Sub New()
            MyBase.New()
        End Sub ' New

        ''' <summary>
        ''' The base copy runs first, then the six slot and wheel fields are copied directly.
        ''' </summary>
        Private Sub New(ByVal source As GenevaCamData)
            MyBase.New()
            MyBase.CopyFrom(source)
            With source
                Me._NumberOfSlots = .NumberOfSlots
                Me._Diameter = .Diameter
                Me._DriveWheelCenterDistance = .DriveWheelCenterDistance
                Me._DriveWheelDwellDiameter = .DriveWheelDwellDiameter
                Me._SlotDepth = .SlotDepth
                Me._SlotWidth = .SlotWidth
            End With ' source
        End Sub ' New

        Public Shared Function CopyFrom(ByVal source As GenevaCamData) As GenevaCamData
            Return New GenevaCamData(source)
        End Function ' CopyFrom

        <System.Runtime.Serialization.DataMember()> _
        Public Property NumberOfSlots() As Integer
            Get
                Return Me._NumberOfSlots
            End Get
            Set(ByVal value As Integer)
                Me._NumberOfSlots = value
            End Set
        End Property ' NumberOfSlots

        <System.Runtime.Serialization.DataMember()> _
        Public Property Diameter() As Double
            Get
                Return Me._Diameter
            End Get
            Set(ByVal value As Double)
                Me._Diameter = value
            End Set
        End Property ' Diameter

        <System.Runtime.Serialization.DataMember()> _
        Public Property DriveWheelCenterDistance() As Double
            Get
                Return Me._DriveWheelCenterDistance
            End Get
            Set(ByVal value As Double)
                Me._DriveWheelCenterDistance = value
            End Set
        End Property ' DriveWheelCenterDistance

        <System.Runtime.Serialization.DataMember()> _
        Public Property DriveWheelDwellDiameter() As Double
            Get
                Return Me._DriveWheelDwellDiameter
            End Get
            Set(ByVal value As Double)
                Me._DriveWheelDwellDiameter = value
            End Set
        End Property ' DriveWheelDwellDiameter

        <System.Runtime.Serialization.DataMember()> _
        Public Property SlotDepth() As Double
            Get
                Return Me._SlotDepth
            End Get
            Set(ByVal value As Double)
                Me._SlotDepth = value
            End Set
        End Property ' SlotDepth

        <System.Runtime.Serialization.DataMember()> _
        Public Property SlotWidth() As Double
            Get
                Return Me._SlotWidth
            End Get
            Set(ByVal value As Double)
                Me._SlotWidth = value
            End Set
        End Property ' SlotWidth

    End Class ' GenevaCamData

#End Region ' GenevaCamData

#End Region ' Feature Shape Data

#Region " Feature Shapes "

    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Partial Public MustInherit Class FeatureShapeBase
        Implements IFeatureShape

        ' System

        Protected Shared document As Esprit.Document

#Region " Fields "

        ''' <summary>
        ''' Snapshot of the active plane's matrix at construction, serialized as ReferencePlane.
        ''' AlignToReference uses it to undo that plane's orientation.
        ''' </summary>
        <System.Runtime.Serialization.DataMember(Name:="ReferencePlane")> _
        Private _ReferencePlaneData As ComMatrixData

        ''' <summary>
        ''' Live ESPRIT point. It is not serialized, so after deserialization it is Nothing until
        ''' the ReferencePoint getter rebuilds it from _ReferencePointData.
        ''' </summary>
        Protected _ReferencePoint As Esprit.IPoint

        ''' <summary>
        ''' Coordinates copied from the reference point at construction; serialized so the point can
        ''' be recreated later.
        ''' </summary>
        <System.Runtime.Serialization.DataMember(Name:="ReferencePoint")> _
        Private _ReferencePointData As ComPointData

#End Region ' Fields

        ''' <summary>
        ''' Each concrete shape returns its own FeatureShapeDataBase subclass, and Feature below
        ''' casts to that type.
        ''' </summary>
        Public MustOverride ReadOnly Property Data() As IFeatureShapeData Implements IFeatureShape.Data

        ''' <summary>
        ''' The Shared TryCreate methods call this once, right after construction.
        ''' </summary>
        Public MustOverride Function TryRebuild() As Boolean Implements IFeatureShape.TryRebuild

        ''' <summary>Esprit feature.</summary>
        <ComponentModel.Browsable(False)> _
        Public ReadOnly Property Feature() As Esprit.IFeature _
        Implements IFeatureShape.Feature
            Get
                ' Returns what the data object's TrySetFeature stored, so it is Nothing until a
                ' feature has been added.
                Return DirectCast(Me.Data, FeatureShapeDataBase).Feature
            End Get
        End Property ' Feature

        ''' <summary>For how to align to later return to the current system plane.</summary>
        <ComponentModel.Browsable(False)> _
        Public ReadOnly Property ReferencePlaneData() As ComMatrixData _
        Implements IFeatureShape.ReferencePlaneData
            Get
                Return Me._ReferencePlaneData
            End Get
        End Property ' ReferencePlaneData

        ''' <summary>The current user coordinate system's (UCS) active plane in which the feature was created.</summary>
        <ComponentModel.Browsable(False)> _
        Public ReadOnly Property ReferencePoint() As Esprit.IPoint _
        Implements IFeatureShape.ReferencePoint
            Get
                ' Recreated lazily from the stored coordinates. This needs the Shared document,
                ' which only a constructor sets, so on a deserialized object with no shape
                ' constructed yet it returns Nothing.
                If Me._ReferencePoint Is Nothing AndAlso document IsNot Nothing Then
                    With Me._ReferencePointData
                        Me._ReferencePoint = document.GetPoint(.X, .Y, .Z)
                    End With ' Me._ReferencePointData
                End If
                Return Me._ReferencePoint
            End Get
        End Property ' ReferencePoint

        ''' <summary>For how to align to the current system plane.</summary>
        <ComponentModel.Browsable(False)> _
        Public ReadOnly Property ReferencePointData() As ComPointData _
        Implements IFeatureShape.ReferencePointData
            Get
                Return Me._ReferencePointData
            End Get
        End Property ' ReferencePointData

        ''' <summary>
        ''' referencePoint must not be Nothing because its Document is read first. The Shared
        ''' document is overwritten on every construction, so all shapes use the document of the
        ''' last reference point given.
        ''' </summary>
        Protected Sub New(ByVal referencePoint As Esprit.IPoint)
            FeatureShapeBase.document = referencePoint.Document
            Me._ReferencePoint = referencePoint
            ' Reads the document assigned on the line above, so these two lines must stay in this
            ' order.
            Me._ReferencePlaneData = New ComMatrixData(PlaneUtilities.GetPlaneMatrix(document.ActivePlane))
            Me._ReferencePointData = New ComPointData(Me._ReferencePoint, Nothing)
        End Sub ' New

        ''' <summary>For given ComGeoBounded elements, translates the entire geometry to align with the reference point.</summary>
        ''' <param name="comFeatureElements">The elements that define the feature.</param>
        Private Sub AlignToReference(ByVal comFeatureElements As IEnumerable(Of ComGeoBounded))
            ' resetting the reference plane to XY for repositioning
            Dim planeMatrix As ComMatrix = Me.ReferencePlaneData.CopyToNew
            ' Set translation vector from reference point used to create the original shape feature.
            Dim translateVector As ComVector = ComGeometryUtilities.GetComVector(ComGeometryUtilities.CComPoint(Me.ReferencePoint), False)
            ' When the stored plane is the standard XY orientation, only a translation is needed.
            If planeMatrix.IsXYZ Then
                ' If the original reference plane is XY aligned then simply translate the geometry that started at 0,0,0.
                For Each element As ComGeoBounded In comFeatureElements
                    ' Moves by the reference point's coordinates, so a profile built around the
                    ' origin ends up around that point; a point at (10, 5, 0) puts the profile's
                    ' origin at (10, 5, 0).
                    CType(element, IManipulation).Translate(translateVector, False)
                Next ' element
            Else
                ' If the original reference plane is not XY, then translate the geometry to the WCS origin,
                ' re-orient the plane to the WCS, and then translate the geometry to the reference point.
                ' Setting the origin to WCS origin translates the geometry to the WCS origin.
                planeMatrix.P = ComOrigin
                ' Each element is first transformed by the plane matrix with its origin zeroed,
                ' then moved by the same vector as in the XY case. Rotating after translating
                ' would also swing the offset, so the order matters.
                For Each element As ComGeoBounded In comFeatureElements
                    With CType(element, IManipulation)
                        .ManipulateByMatrix(planeMatrix, False)
                        ' Now add the translation vector to the geometry.
                        .Translate(translateVector, False)
                    End With ' element
                Next ' element
            End If
        End Sub ' AlignToReference

    End Class ' FeatureShapeBase

#Region " DHole "

    ''' <summary>
    ''' Common parent of the single-flat and double-flat hole features.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public MustInherit Class DHoleBase
        Inherits FeatureShapeBase

#Region " Fields "

        <System.Runtime.Serialization.DataMember(Name:="Center")> _
        Private _Center As ComPointData

#End Region ' Fields

        ''' <summary>Reference center point.</summary>
        <DisplayNameResource("CenterPoint")> _
        Public ReadOnly Property Center() As ComPointData
            Get
                Return Me._Center
            End Get
        End Property ' Center

        ''' <summary>
        ''' Only passes the reference point to FeatureShapeBase, which takes the point and plane
        ''' snapshots.
        ''' </summary>
        Protected Sub New(ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
        End Sub ' New

    End Class ' DHoleBase

    ''' <summary>
    ''' Single-flat hole: one arc closed by one flat, traced starting from the flat's midpoint.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class DHoleFeature
        Inherits DHoleBase

#Region " Fields "

        ''' <summary>
        ''' Private copy of the caller's data, made in the constructor and serialized as Data.
        ''' </summary>
        <System.Runtime.Serialization.DataMember(Name:="Data")> _
        Protected _Data As DHoleData

#End Region ' Fields

        ''' <summary>DHole data.</summary>
        <ComponentModel.Browsable(False)> _
        Public Overrides ReadOnly Property Data As IFeatureShapeData
            Get
                Return Me._Data
            End Get
        End Property ' Data

        ''' <summary>
        ''' Private, so instances come only from TryCreate, which rebuilds them immediately.
        ''' </summary>
        Private Sub New(ByVal data As DHoleData, ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
            ' Keeps an independent copy, so edits to the caller's data after creation do not
            ' affect this shape.
            Me._Data = DHoleData.CopyFrom(data)
        End Sub ' New

        ''' <summary>
        ''' Builds the shape from a copy of data and rebuilds it. On success returnFeatureShape
        ''' holds the new shape; on failure it is reset to Nothing, so callers never receive an
        ''' unbuilt shape.
        ''' </summary>
        Public Overloads Shared Function TryCreate(ByVal data As DHoleData, ByVal referencePoint As Esprit.IPoint, _
                Optional ByRef returnFeatureShape As DHoleFeature = Nothing) As Boolean
            returnFeatureShape = New DHoleFeature(data, referencePoint)
            If returnFeatureShape.TryRebuild Then
                Return True
            End If ' returnFeatureShape.TryRebuild
            returnFeatureShape = Nothing
            Return False
        End Function ' TryCreate

        Public Overrides Function TryRebuild() As Boolean
            Dim flatAngle As Double = D2R(Me._Data.FlatAngle)
            ' flatTheta is the half-angle of the chord cut by the flat, acos(offset / radius).
            ' With radius 0.5 and offset 0.25 it is acos(0.5) = 60°.
            Dim flatTheta As Double = Math.Acos(Me._Data.FlatOffset / Me._Data.Radius)

            ' Direction is -1 or +1, so the flat faces FlatAngle - 90° for CCW and FlatAngle + 90°
            ' for CW. With FlatAngle 0, CCW and flatTheta 60°, the arc runs from -30° to 210°.
            ' That leaves the flat along y = -0.25, from (-0.433, -0.25) to (0.433, -0.25). For CW
            ' the arc runs from 150° to 390° and the flat lies along y = +0.25.
            Dim startAngle As Double = flatAngle - CInt(Me._Data.Direction) * PiHalves + flatTheta
            ' Adding TwicePi keeps endAngle above startAngle, so the arc goes the long way round
            ' and spans 2π - 2·flatTheta, 240° in the example.
            Dim endAngle As Double = flatAngle - CInt(Me._Data.Direction) * PiHalves - flatTheta + TwicePi
            Dim arc As ComArc = ComGeometryUtilities.GetComArc(ComOrigin, Me._Data.Radius, startAngle, endAngle, Nothing, Nothing)
            ' Index 0 is used as the arc's start and index 1 as its end.
            Dim comEndPoints() As IComPoint = ComGeometryUtilities.GetExtremityPoints(arc)
            ' Midpoint of the flat, (0, -0.25) in the CCW example. The loop starts and ends here,
            ' so the flat is split into two segments.
            Dim comMidPoint As ComPoint = ComGeometryUtilities.GetMidPoint(comEndPoints(1), comEndPoints(0))
            Dim comFacetSegments() As ComSegment = {ComGeometryUtilities.GetComSegment(comMidPoint, comEndPoints(0)), _
                                                    ComGeometryUtilities.GetComSegment(comEndPoints(1), comMidPoint)}

            ' convert to shape elements
            Dim comFeatureElements As New List(Of ComGeoBounded) From {comFacetSegments(0), arc, comFacetSegments(1)}

            ' The order is half flat, arc, half flat, one closed loop. It is passed with the
            ' shape's resource name to the two-argument TryRebuild.
            Return comFeatureElements.Any AndAlso Me.TryRebuild(My.Resources.FeatureShapesDHole, comFeatureElements)
        End Function ' TryRebuild

    End Class ' DHoleFeature

    ''' <summary>
    ''' Double-flat hole: two arcs joined by two parallel flats, traced starting from the middle of
    ''' one flat.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class DDHoleFeature
        Inherits DHoleBase

        ''' <summary>DDHole data.</summary>
        <System.Runtime.Serialization.DataMember(Name:="Data")> _
        Protected _Data As DDHoleData

        <ComponentModel.Browsable(False)> _
        Public Overrides ReadOnly Property Data As IFeatureShapeData
            Get
                Return Me._Data
            End Get
        End Property ' Data

        ''' <summary>
        ''' Private so that only TryCreate constructs it; it stores an independent copy of data.
        ''' </summary>
        Private Sub New(ByVal data As DDHoleData, ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
            Me._Data = DDHoleData.CopyFrom(data)
        End Sub ' New

        ''' <summary>
        ''' Same contract as DHoleFeature.TryCreate: the out shape is Nothing whenever rebuilding
        ''' fails.
        ''' </summary>
        Public Overloads Shared Function TryCreate(ByVal data As DDHoleData, ByVal referencePoint As Esprit.IPoint,
                Optional ByRef returnFeatureShape As DDHoleFeature = Nothing) As Boolean
            returnFeatureShape = New DDHoleFeature(data, referencePoint)
            If returnFeatureShape.TryRebuild Then
                Return True  ' Created and rebuilt
            End If ' returnFeatureShape.TryRebuild
            returnFeatureShape = Nothing
            Return False ' failed to rebuild
        End Function ' TryCreate

        Public Overrides Function TryRebuild() As Boolean
            Dim flatAngle As Double = D2R(Me._Data.FlatAngle)
            ' Same half-chord angle as the single flat: 60° for radius 0.5 and offset 0.25.
            Dim flatTheta As Double = Math.Acos(Me._Data.FlatOffset / Me._Data.Radius)
            ' Each remaining arc spans π minus the two half-chords. The defaults give 180° - 120°
            ' = 60°.
            Dim flatPhi As Double = Math.PI - 2 * flatTheta

            ' The two arcs start 180° apart. With FlatAngle 0 and CCW they start at -30° and 150°,
            ' covering -30°..30° and 150°..210°, and the flats lie along y = ±0.25. CW swaps the
            ' two start angles, which swaps which arc comes first.
            Dim startArcAngles() As Double = {flatAngle - CInt(Me._Data.Direction) * PiHalves + flatTheta,
                                              flatAngle + CInt(Me._Data.Direction) * PiHalves + flatTheta}

            ' generate arcs around the origin
            Dim comArcs(1) As ComArc
            ' Jagged array: comEndPoints(i)(0) is arc i's start and comEndPoints(i)(1) is its end.
            Dim comEndPoints(1)() As IComPoint
            For i As Integer = 0 To 1
                ' Both arcs share the origin and radius, and each runs flatPhi onward from its own
                ' start.
                comArcs(i) = ComGeometryUtilities.GetComArc(ComOrigin, Me._Data.Radius, startArcAngles(i), startArcAngles(i) + flatPhi, Nothing, Nothing)
                comEndPoints(i) = ComGeometryUtilities.GetExtremityPoints(comArcs(i))
            Next ' i

            ' generate segments between the arcs

            Dim comMidPoint As ComPoint = ComGeometryUtilities.GetMidPoint(comEndPoints(1)(1), comEndPoints(0)(0))
            ' The first half of one flat, then the whole opposite flat from arc 0's end to arc 1's
            ' start, then the other half from arc 1's end back to the midpoint. In the CCW default
            ' the loop starts at (0, -0.25) and the middle segment runs from (0.433, 0.25) to
            ' (-0.433, 0.25).
            Dim comFacetSegments() As ComSegment = {ComGeometryUtilities.GetComSegment(comMidPoint, comEndPoints(0)(0)),
                                                    ComGeometryUtilities.GetComSegment(comEndPoints(0)(1), comEndPoints(1)(0)),
                                                    ComGeometryUtilities.GetComSegment(comEndPoints(1)(1), comMidPoint)}

            ' convert to shape elements
            Dim comFeatureElements As New List(Of ComGeoBounded) From {comFacetSegments(0), comArcs(0),
                                                                       comFacetSegments(1), comArcs(1),
                                                                       comFacetSegments(2)}


            ' Five elements in travel order: half flat, arc, flat, arc, half flat.
            Return comFeatureElements.Any AndAlso Me.TryRebuild(My.Resources.FeatureShapesDDHole, comFeatureElements)
        End Function ' TryRebuild

    End Class ' DDHoleFeature

#End Region ' DHole

#Region " RectangleSlot "

    ''' <summary>
    ''' Common parent of RectangleFeature and SlotFeature; only forwards the reference point.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public MustInherit Class RectangleSlotBase
        Inherits FeatureShapeBase

#Region " Fields "

        <System.Runtime.Serialization.DataMember(Name:="Center")> _
        Private _Center As ComPointData

#End Region ' Fields

        ''' <summary>Reference center point.</summary>
        <DisplayNameResource("CenterPoint")> _
        Public ReadOnly Property Center() As ComPointData
            Get
                Return Me._Center
            End Get
        End Property ' Center

        Protected Sub New(ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
        End Sub ' New

    End Class ' RectangleSlotBase

    ''' <summary>
    ''' Rectangle centered on the origin, with optional corner fillets, turned by Angle.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class RectangleFeature
        Inherits RectangleSlotBase

        ''' <summary>Rectangle data.</summary>
        <System.Runtime.Serialization.DataMember(Name:="Data")> _
        Protected _Data As RectangleData

        <ComponentModel.Browsable(False)> _
        Public Overrides ReadOnly Property Data As IFeatureShapeData
            Get
                Return Me._Data
            End Get
        End Property ' Data

        ''' <summary>
        ''' Private so that only TryCreate constructs it; it keeps an independent copy of data.
        ''' </summary>
        Private Sub New(ByVal data As RectangleData, ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
            Me._Data = RectangleData.CopyFrom(data)
        End Sub ' New

        ''' <summary>
        ''' Same contract as the other TryCreate methods: Nothing is returned in the out shape on
        ''' failure.
        ''' </summary>
        Public Overloads Shared Function TryCreate(ByVal data As RectangleData, ByVal referencePoint As Esprit.IPoint,
                Optional ByRef returnFeatureShape As RectangleFeature = Nothing) As Boolean
            returnFeatureShape = New RectangleFeature(data, referencePoint)
            If returnFeatureShape.TryRebuild Then
                Return True  ' Created and rebuilt
            End If ' returnFeatureShape.TryRebuild
            returnFeatureShape = Nothing
            Return False ' failed to rebuild
        End Function ' TryCreate

        Public Overrides Function TryRebuild() As Boolean
            ' Create the geometry for the profile of the feature.
            Dim comFeatureElements As New List(Of ComGeoBounded)

            With Me._Data
                ' Filleted layout when FilletRadius is above 0, otherwise four sharp corners.
                ' RectangleData accepts only non-negative radii.
                If .FilletRadius > 0.0R Then
                    Dim radius As Double = .FilletRadius
                    ' width holds half of Length and halfWidth holds half of Height.
                    Dim width As Double = .Length / 2.0R
                    Dim halfWidth As Double = .Height / 2
                    ' pX and pY place the fillet centers, inset from the sides by the radius.
                    ' Length 2.5, Height 1.0 and radius 0.2 give centers at (±1.05, ±0.3).
                    Dim pX As Double = width - radius
                    Dim pY As Double = halfWidth - radius
                    ' Fillet centers run counterclockwise starting at the lower right.
                    Dim cornerPoints() As ComPoint = {ComGeometryUtilities.GetComPoint(pX, -pY, 0.0R),
                                                      ComGeometryUtilities.GetComPoint(pX, pY, 0.0R),
                                                      ComGeometryUtilities.GetComPoint(-pX, pY, 0.0R),
                                                      ComGeometryUtilities.GetComPoint(-pX, -pY, 0.0R)}
                    ' Each arc is a quarter turn facing out from its corner: lower right -90°..0°,
                    ' upper right 0°..90°, upper left 90°..180°, lower left -180°..-90°. In the
                    ' example arc 0 runs from (1.05, -0.5) to (1.25, -0.3).
                    Dim filletArcs() As ComArc = {ComGeometryUtilities.GetComArc(cornerPoints(0), radius, -PiHalves, 0.0R, Nothing, Nothing),
                                                  ComGeometryUtilities.GetComArc(cornerPoints(1), radius, 0.0R, PiHalves, Nothing, Nothing),
                                                  ComGeometryUtilities.GetComArc(cornerPoints(2), radius, PiHalves, Math.PI, Nothing, Nothing),
                                                  ComGeometryUtilities.GetComArc(cornerPoints(3), radius, -Math.PI, -PiHalves, Nothing, Nothing)}
                    ' comEndPoints(k)(0) is arc k's start and comEndPoints(k)(1) is its end, which
                    ' is how the segments below join them.
                    Dim comEndPoints()() As IComPoint = {ComGeometryUtilities.GetExtremityPoints(filletArcs(0)),
                                                          ComGeometryUtilities.GetExtremityPoints(filletArcs(1)),
                                                          ComGeometryUtilities.GetExtremityPoints(filletArcs(2)),
                                                          ComGeometryUtilities.GetExtremityPoints(filletArcs(3))}

                    ' Generate the segments among the arcs
                    Dim comMidPoint As ComPoint = ComGeometryUtilities.GetMidPoint(comEndPoints(3)(1), comEndPoints(0)(0))
                    ' The midpoint of the bottom edge, (0, -0.5) in the example, splits that edge
                    ' so the loop starts and ends there. The other three segments are the straight
                    ' sides between neighbouring arcs.
                    Dim comFilletSegments() As ComSegment = {ComGeometryUtilities.GetComSegment(comMidPoint, comEndPoints(0)(0)),
                                                             ComGeometryUtilities.GetComSegment(comEndPoints(0)(1), comEndPoints(1)(0)),
                                                             ComGeometryUtilities.GetComSegment(comEndPoints(1)(1), comEndPoints(2)(0)),
                                                             ComGeometryUtilities.GetComSegment(comEndPoints(2)(1), comEndPoints(3)(0)),
                                                             ComGeometryUtilities.GetComSegment(comEndPoints(3)(1), comMidPoint)}

                    ' Create the feature shape element collection in counter clock wise order starting with the first (zero) corner point.
                    For i As Integer = 0 To 3
                        ' Alternating segment and arc gives segment 0, arc 0, … segment 3, arc 3.
                        ' Segment 4 then closes back to the midpoint, nine elements in all.
                        comFeatureElements.Add(comFilletSegments(i))
                        comFeatureElements.Add(filletArcs(i))
                    Next ' i
                    comFeatureElements.Add(comFilletSegments(4))
                Else
                    ' Same half sizes without the fillet inset; the defaults 2.5 by 1.0 put the
                    ' corners at (±1.25, ±0.5).
                    Dim width As Double = .Length / 2
                    Dim halfWidth As Double = .Height / 2
                    Dim cornerPoints() As ComPoint = {ComGeometryUtilities.GetComPoint(width, -halfWidth, 0.0R),
                                                      ComGeometryUtilities.GetComPoint(width, halfWidth, 0.0R),
                                                      ComGeometryUtilities.GetComPoint(-width, halfWidth, 0.0R),
                                                      ComGeometryUtilities.GetComPoint(-width, -halfWidth, 0.0R)}

                    ' Start at the midpoint between the last and the first corner point
                    Dim comMidPoint As ComPoint = ComGeometryUtilities.GetMidPoint(cornerPoints(3), cornerPoints(0))
                    ' Five segments: half of the bottom edge, then the right, top and left sides,
                    ' then the other half of the bottom edge back to (0, -0.5).
                    Dim comFacetSegments() As ComSegment = {ComGeometryUtilities.GetComSegment(comMidPoint, cornerPoints(0)),
                                                            ComGeometryUtilities.GetComSegment(cornerPoints(0), cornerPoints(1)),
                                                            ComGeometryUtilities.GetComSegment(cornerPoints(1), cornerPoints(2)),
                                                            ComGeometryUtilities.GetComSegment(cornerPoints(2), cornerPoints(3)),
                                                            ComGeometryUtilities.GetComSegment(cornerPoints(3), comMidPoint)}

                    ' Create the feature shape element collection in counter clock wise order starting with that midpoint
                    comFeatureElements.AddRange(comFacetSegments)
                End If
            End With ' Me._Data

            ' Angle is in degrees. CW adds 180°, which turns the counterclockwise-built loop so
            ' its start point lies on the opposite edge; travel direction is left to
            ' TrySetFeature.
            Dim angle As Double = D2R(Me._Data.Angle)
            If Me._Data.Direction = ShapeFeatureDirection.CW Then
                angle += Math.PI
            End If
            For Each element As ComGeoBounded In comFeatureElements
                ' Rotation is about the Z axis through the origin, so the rectangle stays centered
                ' there.
                CType(element, IManipulation).Rotate(ComZAxis, angle, False)
            Next ' element

            ' Passes the elements with the rectangle resource name to the two-argument TryRebuild.
            Return comFeatureElements.Any AndAlso Me.TryRebuild(My.Resources.FeatureShapesRectangle, comFeatureElements)
        End Function ' TryRebuild

    End Class ' RectangleFeature

    ''' <summary>
    ''' Slot: two half-circle ends joined by straight sides, centered on the origin and turned by
    ''' Angle.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class SlotFeature
        Inherits RectangleSlotBase

        ''' <summary>Slot data.</summary>
        <System.Runtime.Serialization.DataMember(Name:="Data")> _
        Protected _Data As SlotData

        <ComponentModel.Browsable(False)> _
        Public Overrides ReadOnly Property Data As IFeatureShapeData
            Get
                Return Me._Data
            End Get
        End Property ' Data

        ''' <summary>
        ''' Private so that only TryCreate constructs it; it stores an independent copy of data.
        ''' </summary>
        Private Sub New(ByVal data As SlotData, ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
            Me._Data = SlotData.CopyFrom(data)
        End Sub ' New

        Public Overloads Shared Function TryCreate(ByVal data As SlotData, ByVal referencePoint As Esprit.IPoint,
                Optional ByRef returnFeatureShape As SlotFeature = Nothing) As Boolean
            ' Same contract as the other TryCreate methods: the out shape is Nothing when
            ' rebuilding fails.
            returnFeatureShape = New SlotFeature(data, referencePoint)
            If returnFeatureShape.TryRebuild Then
                Return True  ' Created and rebuilt
            End If ' returnFeatureShape.TryRebuild
            returnFeatureShape = Nothing
            Return False ' failed to rebuild
        End Function ' TryCreate

        Public Overrides Function TryRebuild() As Boolean
            ' Create the geometry for the profile of the feature.
            Dim angle As Double = D2R(Me._Data.Angle)
            ' The signs are dropped, so negative sizes give the same slot.
            Dim height As Double = Math.Abs(Me._Data.Height)
            Dim length As Double = Math.Abs(Me._Data.Length)
            Dim radius As Double
            Dim atX As Double
            ' The shorter side sets the end radius, and the slot is laid out along X. Length 2.5
            ' and Height 1.0 give radius 0.5 and arc centers at x = ±0.75.
            If height < length Then
                radius = height / 2
                atX = (length / 2) - radius
            Else
                ' When Height is the longer side, or the sides are equal, the same X-aligned
                ' layout is built with the roles swapped and then turned 90°. Length 1.0 and
                ' Height 3.0 give radius 0.5 and centers at ±1.0, laid along Y after the turn.
                ' Equal sides give atX = 0, a full circle with zero-length straight segments.
                angle += PiHalves
                radius = length / 2
                atX = (height / 2) - radius
            End If

            ' Determine two centers for each arc of the slot.
            Dim origins() As ComPoint = {ComGeometryUtilities.GetComPoint(atX, 0.0R, 0.0R),
                                         ComGeometryUtilities.GetComPoint(-atX, 0.0R, 0.0R)}
            ' The right end is a half circle from -90° to 90° and the left end from 90° to 270°,
            ' both counterclockwise.
            Dim arcs() As ComArc = {ComGeometryUtilities.GetComArc(origins(0), radius, -PiHalves, PiHalves, Nothing, Nothing),
                                    ComGeometryUtilities.GetComArc(origins(1), radius, PiHalves, 3 * PiHalves, Nothing, Nothing)}

            Dim comEndPoints()() As IComPoint = {ComGeometryUtilities.GetExtremityPoints(arcs(0)),
                                                 ComGeometryUtilities.GetExtremityPoints(arcs(1))}

            ' Generate the segments among the arcs
            Dim comMidPoint As ComPoint = ComGeometryUtilities.GetMidPoint(comEndPoints(1)(1), comEndPoints(0)(0))
            ' In the 2.5 by 1.0 example: bottom half from (0, -0.5) to (0.75, -0.5), top side from
            ' (0.75, 0.5) to (-0.75, 0.5), then (-0.75, -0.5) back to (0, -0.5).
            Dim comFacetSegments() As ComSegment = {ComGeometryUtilities.GetComSegment(comMidPoint, comEndPoints(0)(0)),
                                                    ComGeometryUtilities.GetComSegment(comEndPoints(0)(1), comEndPoints(1)(0)),
                                                    ComGeometryUtilities.GetComSegment(comEndPoints(1)(1), comMidPoint)}

            ' CW adds 180° and moves the start point to the opposite side, as in RectangleFeature.
            If Me._Data.Direction = ShapeFeatureDirection.CW Then
                angle += Math.PI
            End If

            ' Add both Facet and Arc elements to element collection for proper geometry construction 
            Dim comFeatureElements As New List(Of ComGeoBounded) From {comFacetSegments(0), arcs(0), comFacetSegments(1), arcs(1), comFacetSegments(2)}
            ' Every element turns by the same angle about Z through the origin, so the slot keeps
            ' its center.
            For Each element As ComGeoBounded In comFeatureElements
                CType(element, IManipulation).Rotate(ComZAxis, angle, False)
            Next ' element

            ' Passes the five elements with the slot resource name to the two-argument TryRebuild.
            Return comFeatureElements.Any AndAlso Me.TryRebuild(My.Resources.FeatureShapesSlot, comFeatureElements)

        End Function ' TryRebuild

    End Class ' SlotFeature

#End Region ' RectangleSlot

#Region " Polygon "

    ''' <summary>
    ''' Regular polygon that can be anchored at a vertex, side midpoint or center, with optional
    ''' corner fillets.
    ''' </summary>
    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Public Class PolygonFeature
        Inherits FeatureShapeBase

        ''' <summary>Polygon data.</summary>
        <System.Runtime.Serialization.DataMember(Name:="Data")> _
        Protected _Data As PolygonData

        <ComponentModel.Browsable(False)> _
        Public Overrides ReadOnly Property Data As IFeatureShapeData
            Get
                Return Me._Data
            End Get
        End Property ' Data

        ''' <summary>
        ''' Private so that instances come only from TryCreate or the Shared TryGetGeometry; both
        ''' store a copy of data.
        ''' </summary>
        Private Sub New(ByVal data As PolygonData, ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
            Me._Data = PolygonData.CopyFrom(data)
        End Sub ' New

        Public Overloads Shared Function TryCreate(ByVal data As PolygonData, ByVal referencePoint As Esprit.IPoint,
                Optional ByRef returnFeatureShape As PolygonFeature = Nothing) As Boolean
            ' Same contract as the other TryCreate methods: the out shape is Nothing on failure.
            returnFeatureShape = New PolygonFeature(data, referencePoint)
            If returnFeatureShape.TryRebuild Then
                Return True  ' Created and rebuilt
            End If ' returnFeatureShape.TryRebuild
            returnFeatureShape = Nothing
            Return False ' failed to rebuild
        End Function ' TryCreate

        ''' <summary>
        ''' Gets the Polygon geometry.
        ''' </summary>
        ''' <param name="data">Polygon data.</param>
        ''' <param name="referencePoint">Reference point.</param>
        ''' <returns>True if any geometry was built.</returns>
        Public Overloads Shared Function TryGetGeometry(ByVal data As PolygonData, ByVal referencePoint As Esprit.IPoint,
                                                        ByRef returnGeometry As List(Of ComGeoBounded)) As Boolean
            ' Builds a temporary shape only to compute its geometry; this path adds nothing to the
            ' document, though the constructor still sets the Shared document.
            Dim shape As New PolygonFeature(data, referencePoint)
            Return shape.TryGetGeometry(returnGeometry)
        End Function

        ''' <summary>
        ''' Every side starts as the same segment of length SideLength; each is turned by its
        ''' accumulated exterior angle and chained end to start, then the corners may be filleted.
        ''' Segment 0 is always added to returnGeometry, so the list is never empty.
        ''' </summary>
        Private Overloads Function TryGetGeometry(ByRef returnGeometry As List(Of ComGeoBounded)) As Boolean
            ' Set up the data for the segments
            Dim halfSideLength As Double = Me._Data.SideLength / 2
            Dim numberOfSide As Integer = Me._Data.NumberOfSides
            ' The exterior turn per side, signed by Direction: a CCW triangle gives +120°, a CW
            ' one -120°.
            Dim deltaTheta As Double = CInt(Me._Data.Direction) * TwicePi / CDbl(numberOfSide)
            ' Always positive; used only in the Center offset below.
            Dim halfDeltaTheta As Double = Math.Abs(deltaTheta / 2)
            Dim startAngle As Double = D2R(Me._Data.StartAngle)
            Dim translationVector As ComVector = Nothing

            ' Vertex leaves the first vertex on the origin. The other two cases compute a vector
            ' that shifts the first side so a different point lands there.
            Select Case Me._Data.StartPointType
                Case PolygonStartPointType.Center
                    ' r is the circumradius. For three sides of 1.0, r = 0.5 / sin 60° ≈ 0.577 and
                    ' theta = 30°, so the first vertex moves to (-0.5, -0.289) and the triangle's
                    ' center sits on the origin. A square of side 1 moves by (-0.5, -0.5).
                    Dim r As Double = halfSideLength / Math.Sin(halfDeltaTheta)
                    Dim theta As Double = startAngle + CInt(Me._Data.Direction) * (PiHalves - halfDeltaTheta)
                    translationVector = ComGeometryUtilities.GetComVector(-r * Math.Cos(theta), -r * Math.Sin(theta), 0.0R, False)
                Case PolygonStartPointType.SideMidpoint
                    ' Moves back by half a side along the first side's direction, so the origin
                    ' becomes the midpoint of side 0. With StartAngle 0 and side 1.0, side 0 runs
                    ' from (-0.5, 0) to (0.5, 0).
                    translationVector = ComGeometryUtilities.GetComVector(-halfSideLength * Math.Cos(startAngle), -halfSideLength * Math.Sin(startAngle), 0.0R, False)
                Case PolygonStartPointType.Vertex
                    ' Nothing to do for this case in this Select Case constuct (Is the default setup).
            End Select

            ' Build the segments around the origin and move
            Dim comFacetSegments(numberOfSide - 1) As ComSegment
            ' Each side starts as a segment from the origin to (SideLength, 0) before being turned
            ' and moved.
            For i As Integer = 0 To numberOfSide - 1
                comFacetSegments(i) = ComGeometryUtilities.GetComSegment(ComOrigin,
                                                                         ComGeometryUtilities.GetComPoint(Me._Data.SideLength, 0.0R, 0.0R))
                With CType(comFacetSegments(i), IManipulation)
                    If i = 0 Then
                        ' Only the first side is turned by StartAngle alone and then shifted by
                        ' the start-point vector.
                        .Rotate(ComZAxis, startAngle, False)
                        If translationVector IsNot Nothing Then
                            .Translate(translationVector, False)
                        End If ' translationVector
                    Else
                        ' Side i is turned by i exterior angles and then moved so it starts where
                        ' side i-1 ends. For a triangle of side 1.0, anchored at a vertex and CCW:
                        ' (0,0)-(1,0), (1,0)-(0.5,0.866), then (0.5,0.866)-(0,0), which closes the
                        ' loop.
                        .Rotate(ComZAxis, startAngle + (i * deltaTheta), False)
                        With CType(comFacetSegments(i - 1), IComSegment).EndPoint
                            ' Reuses translationVector, so the start-point shift is no longer held
                            ' after side 0.
                            translationVector = ComGeometryUtilities.GetComVector(.X, .Y, .Z, False)
                        End With ' comFacetSegments(i - 1).EndPoint
                        .Translate(translationVector, False)
                    End If ' i = 0
                End With ' comFacetSegments(i)
            Next ' i

            ' Fillet the corners if the FilletRadius is greater than zero.
            returnGeometry = New List(Of ComGeoBounded)

            ' Corners are filleted only for a positive radius; the setter stores only non-negative
            ' values.
            If Me._Data.FilletRadius > 0.0R Then
                For i As Integer = 0 To numberOfSide - 1
                    ' j is the next side, wrapping to 0 after the last, so the final corner joins
                    ' side n-1 back to side 0.
                    Dim j As Integer = If(i < (numberOfSide - 1), i + 1, 0)
                    ' The pick points, two thirds along side i and one third along side j, both
                    ' lie near the corner the two sides share; they go to GeoUtility.Fillet with
                    ' the radius.
                    Dim filPts() As IComPoint = {CType(comFacetSegments(i), IComSegment).PointAlong(2.0R * CType(comFacetSegments(i), IComSegment).Length / 3.0R),
                                                 CType(comFacetSegments(j), IComSegment).PointAlong(CType(comFacetSegments(j), IComSegment).Length / 3.0R)}
                    Try
                        ' The result is treated as an enumerable of bounded elements holding the
                        ' arc and the trimmed sides.
                        Dim arcAndLines As IEnumerable(Of ComGeoBounded) = CType(GeoUtility.Fillet(comFacetSegments(i), filPts(0), comFacetSegments(j), filPts(1), Me._Data.FilletRadius), IEnumerable).Cast(Of ComGeoBounded)()
                        Dim filletArc As ComArc = arcAndLines.OfType(Of ComArc).FirstOrDefault
                        If Not filletArc Is Nothing Then
                            Dim facetSegments As IEnumerable(Of ComSegment) = arcAndLines.OfType(Of ComSegment)
                            ' The first segment replaces side i and the last replaces side j, so
                            ' side j is already trimmed at its start when its own corner is
                            ' filleted on the next pass.
                            comFacetSegments(i) = facetSegments.First
                            comFacetSegments(j) = facetSegments.Last
                            ' Side 0 is held back because its start is trimmed only by the last
                            ' corner; it is inserted at the front after the loop.
                            If i > 0 Then
                                returnGeometry.Add(comFacetSegments(i))
                            End If
                            returnGeometry.Add(filletArc)
                        End If ' filletArc
                    Catch ex As Exception
                        ' If filleting throws, side i is added as it stands (unless it is side 0)
                        ' and that corner gets no arc.
                        If i > 0 Then
                            returnGeometry.Add(comFacetSegments(i))
                        End If
                    End Try
                Next ' i
                ' Side 0, trimmed at both ends by now, goes first, so the list reads side 0, arc,
                ' side 1, arc, … side n-1, arc.
                returnGeometry.Insert(0, comFacetSegments(0))
            Else
                ' Without fillets the chained sides are already in travel order.
                returnGeometry.AddRange(comFacetSegments)
            End If

            Return returnGeometry.Any
        End Function ' TryGetGeometry

        Public Overrides Function TryRebuild() As Boolean
            Dim comFeatureElements As List(Of ComGeoBounded) = Nothing
            ' Builds the geometry, then passes it with the polygon resource name to the
            ' two-argument TryRebuild. That call is skipped when no geometry was built.
            Return Me.TryGetGeometry(comFeatureElements) AndAlso Me.TryRebuild(My.Resources.FeatureShapesPolygon, comFeatureElements)
        End Function ' TryRebuild

    End Class ' PolygonFeature

#End Region ' Polygon

#Region " GenevaCam "

    <System.Runtime.Serialization.DataContract(Namespace:="http://www.callania.com/xmlns")> _
    Private Class GenevaCamFeature
        Inherits FeatureShapeBase

        ''' <summary>GenevaCam data.</summary>
        <System.Runtime.Serialization.DataMember(Name:="Data")> _
        Protected _Data As GenevaCamData

        <ComponentModel.Browsable(False)> _
        Public Overrides ReadOnly Property Data As IFeatureShapeData
            Get
                Return Me._Data
            End Get
        End Property ' Data

        ''' <summary>
        ''' Private; keeps an independent copy of data like the other shapes.
        ''' </summary>
        Private Sub New(ByVal data As GenevaCamData, ByVal referencePoint As Esprit.IPoint)
            MyBase.New(referencePoint)
            Me._Data = GenevaCamData.CopyFrom(data)
        End Sub ' New

        ''' <summary>
        ''' Follows the same TryCreate contract as the other shapes.
        ''' </summary>
        Public Overloads Shared Function TryCreate(ByVal data As GenevaCamData, ByVal referencePoint As Esprit.IPoint,
                Optional ByRef returnFeatureShape As GenevaCamFeature = Nothing) As Boolean

            returnFeatureShape = New GenevaCamFeature(data, referencePoint)
            If returnFeatureShape.TryRebuild Then
                Return True  ' Created and rebuilt
            End If ' returnFeatureShape.TryRebuild
            returnFeatureShape = Nothing
            Return False ' failed to rebuild
        End Function ' TryCreate

        Public Overrides Function TryRebuild() As Boolean
            Return Nothing
        End Function ' TryRebuild

    End Class ' GenevaCamFeature

#End Region ' GenevaCam

#End Region ' Feature Shapes

#End Region ' Classes

#Region " Enumerations "

    ''' <summary>
    ''' PolygonFeature.TryGetGeometry uses this to choose which point of the polygon sits on the
    ''' origin. EnumResourceConverter is attached so the values display through their
    ''' DescriptionResource texts.
    ''' </summary>
    <ComponentModel.TypeConverter(GetType(EnumResourceConverter(Of PolygonStartPointType)))>
    Public Enum PolygonStartPointType

        ''' <summary>Indicates center is the start point type.</summary>
        <DescriptionResource("PolygonStartPointCenter")>
        Center

        ''' <summary>Indicates side midpoint is the start point type.</summary>
        <DescriptionResource("PolygonStartPointSideMidpoint")>
        SideMidpoint

        ''' <summary>Indicates vertex is the start point type.</summary>
        <DescriptionResource("PolygonStartPointVertex")>
        Vertex

    End Enum ' PolygonStartPointType

    ''' <summary>
    ''' The DescriptionResource keys match the resources used in ShapeFeatureTypeDescriptions.
    ''' FeatureShapeDataBase defaults to DraftConic.
    ''' </summary>
    <ComponentModel.TypeConverter(GetType(EnumResourceConverter(Of ShapeFeatureType)))>
    Public Enum ShapeFeatureType

        ''' <summary>Indicates chain feature.</summary>
        <DescriptionResource("FeatureShapeFeatureTypeChain")>
        Chain = 6

        ''' <summary>Indicates draft conic feature.</summary>
        <DescriptionResource("FeatureShapeFeatureTypeDraftConic")>
        DraftConic = 1001

        ''' <summary>Indicates ruled feature.</summary>
        <DescriptionResource("FeatureShapeFeatureTypeRuled")>
        Ruled = 1002

    End Enum ' ShapeFeatureType

    ''' <summary>
    ''' The values -1 and +1 are used directly as signs: the D-hole start angles, the polygon turn
    ''' angle and the polygon Center offset all multiply by CInt(Direction). A member with any other
    ''' value would scale those angles instead of just flipping them.
    ''' </summary>
    <ComponentModel.TypeConverter(GetType(EnumResourceConverter(Of ShapeFeatureDirection)))>
    Public Enum ShapeFeatureDirection

        ''' <summary>Specifies clockwise path. This member is a constant equal to -1.</summary>
        <DescriptionResource("DirectionClockwise")>
        CW = -1

        ''' <summary>Specifies counterclockwise path. This member is a constant equal to +1.</summary>
        <DescriptionResource("DirectionCounterClockwise")>
        CCW = +1

    End Enum ' ShapeFeatureDirection

#End Region ' Enumerations

End Class ' FeatureShapes
