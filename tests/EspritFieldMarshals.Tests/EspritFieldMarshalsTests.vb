Imports System.ComponentModel
Imports System.IO
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.Configuration
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.FeatureShapes
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of the field marshals, run as the add-ins run them: the host application is reached
''' through EspritManager, and each test works in a new document of the host stand-in.
''' </summary>
Public Class EspritFieldMarshalsTests

    ''' <summary>
    ''' One application stands in for the host for the whole test process.
    ''' </summary>
    Private Shared ReadOnly host As New Esprit.Application()

    ''' <summary>
    ''' The shared constructor binds EspritManager to the host once, before any test runs, so
    ''' EspritManager.Document and GraphicsCollection reach the host's document.
    ''' </summary>
    Shared Sub New()
        EspritManager.GetEspritManager(host)
    End Sub

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts in a new document; counts such
    ''' as the five chains in the shape test depend on nothing left by earlier tests.
    ''' </summary>
    Public Sub New()
        host.NewDocument()
    End Sub

    <Fact>
    Public Sub GeometrySnapshotsRoundTripThroughXmlIntoADocument()
        Dim arc As New ComArcClass() With {.CenterPoint = New ComPointClass(1, 1, 0), .Radius = 2, .StartAngle = 0, .EndAngle = Math.PI / 2}
        Dim circle As New ComCircleClass() With {.CenterPoint = New ComPointClass(5, 5, 0), .Radius = 1.5}
        Dim segment As New ComSegmentClass() With {.StartPoint = New ComPointClass(0, 0, 0), .EndPoint = New ComPointClass(3, 4, 0)}
        ' The order of the snapshot (point, segment, arc, circle) is the order the assertions
        ' expect back from AddElements, at indexes 0 to 3.
        Dim snapshot As New ComGeometryDataList(New ComGeoBase() {New ComPointClass(1, 2, 3), segment, arc, circle})

        Dim restored As ComGeometryDataList = Nothing
        ' The snapshot goes to XML and back before it reaches the document, so what is added comes
        ' from the deserialized copy; TryDeserialize fills restored by reference and reports
        ' success.
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(snapshot), restored))
        Dim added = EspritManager.GraphicsCollection.AddElements(restored.GeometryItems)

        Dim point = Assert.IsAssignableFrom(Of Esprit.Point)(added(0))
        Assert.Equal({1.0, 2.0, 3.0}, {point.X, point.Y, point.Z})
        ' The segment from (0, 0) to (3, 4) has length 5.
        Assert.Equal(5.0, Assert.IsType(Of Esprit.Segment)(added(1)).Length, 6)
        Dim addedArc = Assert.IsType(Of Esprit.Arc)(added(2))
        Assert.Equal({2.0, Math.PI / 2}, {addedArc.Radius, addedArc.EndAngle})
        Assert.Equal(1.5, Assert.IsType(Of Esprit.Circle)(added(3)).Radius)
    End Sub

    <Fact>
    Public Sub PlaneFeatureAndCustomPropertiesCopyBackIntoADocument()
        Dim document = EspritManager.Document
        Dim source = document.Planes.Add("Tilted")
        ' U is set to (0, 1) and V to (-1, 0), a quarter turn about Z, with X moved to 4; the copy
        ' must carry all four values.
        source.X = 4 : source.Uy = 1 : source.Ux = 0 : source.Vx = -1 : source.Vy = 0
        Dim target As Esprit.IPlane = document.Planes.Add("Copy")
        ' Call lets a statement start with New, since a Visual Basic statement cannot begin with a
        ' New expression.
        Call New PlaneData(source).CopyTo(target)
        Assert.Equal({4.0, 0.0, 1.0, -1.0}, {target.X, target.Ux, target.Uy, target.Vx})

        Dim owner = document.GetPoint(0, 0, 0)
        CustomPropertyUtilities.AddCustomDouble(owner.CustomProperties, "Depth", 2.5)
        Dim properties As CustomPropertiesData = Nothing
        ' The properties pass through XML before being copied, so the 2.5 on the other point comes
        ' from the snapshot, not from the owner.
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(New CustomPropertiesData(owner.CustomProperties)), properties))
        Dim other = document.GetPoint(1, 0, 0)
        properties.CopyTo(other.CustomProperties)
        Assert.Equal(2.5, CDbl(other.CustomProperties.Item("Depth").Value))

        ' A chain feature built from one 2-unit segment along X.
        Dim comFeature = FeatureUtilities.GetComFeature({New ComSegmentClass() With {.StartPoint = New ComPointClass(0, 0, 0), .EndPoint = New ComPointClass(2, 0, 0)}}, EspritFeatures.geoFeatureType.geoChain)
        Dim featureSource As New EspritFeatures.ComFeatureClass() With {.Name = "Slot", .WorkPlaneNumber = 3}
        Dim featureData As ComFeatureData = Nothing
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(New ComFeatureData(featureSource)), featureData))
        ' CopyToNew gives a new feature with the name and work plane number of the deserialized
        ' data: "Slot" and 3.
        Dim copy = featureData.CopyToNew()
        Assert.Equal({"Slot", "3"}, {copy.Name, copy.WorkPlaneNumber.ToString()})
        comFeature.Name = copy.Name
        ' Adding the feature to the graphics collection yields a FeatureChain that carries the
        ' copied name.
        Dim chain = Assert.IsType(Of Esprit.FeatureChain)(EspritManager.GraphicsCollection.Add(comFeature))
        Assert.Equal("Slot", chain.Name)
    End Sub

    <Fact>
    Public Sub AListPropertyKeepsItsSelectionThroughASnapshot()
        Dim owner = EspritManager.Document.GetPoint(0, 0, 0)
        ' A list-type property whose value is "Mist"; after the snapshot and copy, the other
        ' point's property must read "Mist" too.
        owner.CustomProperties.Add("Coolant", "Coolant", espPropertyType.espPTList, "Mist")
        Dim properties As CustomPropertiesData = Nothing
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(New CustomPropertiesData(owner.CustomProperties)), properties))
        Dim other = EspritManager.Document.GetPoint(1, 0, 0)
        properties.CopyTo(other.CustomProperties)
        Assert.Equal("Mist", other.CustomProperties.Item("Coolant").Value)
    End Sub

    <Fact>
    Public Sub ShapeFeaturesAreCreatedInTheDocumentFromTheirParameters()
        ' Every shape is placed around this reference point at (10, 20, 0).
        Dim center = EspritManager.Document.GetPoint(10, 20, 0)
        Dim dHole As DHoleFeature = Nothing, ddHole As DDHoleFeature = Nothing, rectangle As RectangleFeature = Nothing
        Dim slot As SlotFeature = Nothing, polygon As PolygonFeature = Nothing
        ' A diameter of 10 gives a radius of 5, so a flat offset of 3 cuts the circle and creation
        ' succeeds.
        Assert.True(DHoleFeature.TryCreate(New DHoleData() With {.Diameter = 10, .FlatOffset = 3}, center, dHole))
        Assert.True(DDHoleFeature.TryCreate(New DDHoleData() With {.Diameter = 10, .FlatOffset = 3}, center, ddHole))
        Assert.True(RectangleFeature.TryCreate(New RectangleData() With {.Length = 6, .Height = 4}, center, rectangle))
        Assert.True(SlotFeature.TryCreate(New SlotData() With {.Length = 8, .Height = 2}, center, slot))
        Assert.True(PolygonFeature.TryCreate(New PolygonData() With {.NumberOfSides = 6, .SideLength = 3}, center, polygon))

        ' Each successful TryCreate adds one feature chain, so the new document holds five.
        Dim chains = EspritManager.GraphicsCollection.OfType(Of Esprit.FeatureChain)().ToList()
        Assert.Equal(5, chains.Count)
        ' The rectangle is 6 by 4 around the reference point.
        Dim rectangleChain = CType(rectangle.Feature, Esprit.FeatureChain)
        ' A 6 by 4 rectangle has area 24.
        Assert.Equal(24.0, rectangleChain.Area, 6)
        ' The hexagon's chain has one element for each of its six sides.
        Assert.Equal(6, CType(polygon.Feature, Esprit.FeatureChain).Count)
    End Sub

    <Fact>
    Public Sub CatalogueFiltersSelectTheirTypesAndACaptionSchemeSavesAndLoads()
        ' The Makino filter returns at least one type, and only types of the Makino EDM machine
        ' type.
        Dim makino = TechnologyTypeDescriptorUtilities.TechnologyTypeDescriptors(TechnologyTypeDescriptorFilter.SolidWireMakino)
        Assert.NotEmpty(makino)
        Assert.All(makino, Sub(item) Assert.Equal(TechnologyTypeDescriptorUtilities.EdmMachineType.Makino, item.EDMMachineType.Value))
        ' The milling tools filter keeps only its menu category and includes the end mill.
        Dim tools = TechnologyTypeDescriptorUtilities.TechnologyTypeDescriptors(TechnologyTypeDescriptorFilter.MillingTools)
        Assert.All(tools, Sub(item) Assert.Equal(TechnologyTypeDescriptorUtilities.MenuCategory.MillingTools, item.MenuCategory))
        Assert.Contains(tools, Function(item) item.TechnologyType = espTechnologyType.espMillEndMill)

        Dim scheme As New CustomSettingCaptionsScheme()
        Dim group As New CustomSettingCaptionsGroup(scheme.AddGroup("Drilling"), True)
        ' The caption is set through a cast, because Captions is read here as
        ' CustomSettingCaptions to reach CustomSetting1.
        CType(group.Captions, CustomSettingCaptions).CustomSetting1 = "Peck depth"
        scheme.Groups.Add(group.Name, group)
        scheme.AddTechnologyTypes(group, New List(Of espTechnologyType) From {espTechnologyType.espMillCenterDrill})
        ' GetTempFileName makes an empty file, which the serializer writes over; it is deleted
        ' once read back.
        Dim fileName = Path.GetTempFileName()
        Assert.True(SerializationUtilities.SerializeDataContract(scheme, fileName))
        Dim loaded As CustomSettingCaptionsScheme = Nothing
        Assert.True(SerializationUtilities.TryReadXml(fileName, loaded))
        File.Delete(fileName)
        Dim loadedGroup = loaded.Groups("Drilling")
        Assert.Equal("Peck depth", CType(loadedGroup.Captions, CustomSettingCaptions).CustomSetting1)
        ' After loading, the center drill maps to the loaded group itself, and it is no longer
        ' among the available types.
        Assert.Same(loadedGroup, loaded.AssignedTechnologyTypes(espTechnologyType.espMillCenterDrill))
        Assert.DoesNotContain(espTechnologyType.espMillCenterDrill, loaded.AvailableTechnologyTypes)
    End Sub

    <Fact>
    Public Sub DimensioningParametersSaveAndLoadAndTextsComeFromResources()
        Dim configuration = EspritManager.Configuration
        ' The annotation font is an IFontDisp, so TestFont stands in and keeps the values set on
        ' it.
        configuration.ConfigurationAnnotation.Font = New TestFont() With {.Name = "Arial", .Size = 12.5D, .Bold = True}
        configuration.ConfigurationDimension.Prefix = "R"
        configuration.ConfigurationHatch.Step = 2.5
        configuration.ConfigurationLeader.ArrowWidth = 0.75
        Dim fileName = Path.GetTempFileName()
        Assert.True(SerializationUtilities.SerializeDataContract(New DimensioningParametersData(configuration), fileName))

        ' The second configuration is given a font of the test's own type before the copy, so the
        ' cast after CopyTo can read it.
        Dim other As New Esprit.Configuration()
        other.ConfigurationAnnotation.Font = New TestFont()
        Dim loaded As DimensioningParametersData = Nothing
        Assert.True(SerializationUtilities.TryReadXml(fileName, loaded))
        File.Delete(fileName)
        loaded.CopyTo(other)
        Dim font = CType(other.ConfigurationAnnotation.Font, TestFont)
        ' The invariant culture keeps 12.5, 2.5 and 0.75 written with a point on any machine
        ' culture.
        Assert.Equal({"Arial", "12.5", "True"}, {font.Name, font.Size.ToString(Globalization.CultureInfo.InvariantCulture), font.Bold.ToString()})
        Assert.Equal({"R", "2.5", "0.75"}, {other.ConfigurationDimension.Prefix, other.ConfigurationHatch.Step.ToString(Globalization.CultureInfo.InvariantCulture), other.ConfigurationLeader.ArrowWidth.ToString(Globalization.CultureInfo.InvariantCulture)})

        ' The display name and the direction texts come from resources; the converter maps a
        ' description to its member and back.
        Dim depth = TypeDescriptor.GetProperties(GetType(DHoleData))("Depth")
        Assert.Equal("Feature shape depth", depth.DisplayName)
        Dim converter = TypeDescriptor.GetConverter(GetType(ShapeFeatureDirection))
        Assert.Equal("Direction clockwise", converter.ConvertToString(ShapeFeatureDirection.CW))
        Assert.Equal(ShapeFeatureDirection.CCW, converter.ConvertFromString("Direction counter clockwise"))
        ' The descriptions dictionary gives the same text as the converter.
        Assert.Equal("Direction clockwise", FeatureShapes.ShapeFeatureDirectionDescriptions(ShapeFeatureDirection.CW))
    End Sub

    <Fact>
    Public Sub ShapeDialogDataSavesAndLoads()
        Dim rectangle As RectangleData = Nothing, slot As SlotData = Nothing, polygon As PolygonData = Nothing
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(New RectangleData() With {.Length = 6, .Height = 4}), rectangle))
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(New SlotData() With {.Length = 8, .Height = 2}), slot))
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(New PolygonData() With {.NumberOfSides = 6, .SideLength = 3, .FilletRadius = 0.5}), polygon))
        Assert.Equal({6.0, 4.0, 8.0, 2.0}, {rectangle.Length, rectangle.Height, slot.Length, slot.Height})
        Assert.Equal({6.0, 3.0, 0.5}, {polygon.NumberOfSides, polygon.SideLength, polygon.FilletRadius})
    End Sub

    <Fact>
    Public Sub CenterLineOptionsSaveAndLoad()
        Dim options As New CenterLineDimensionOptions() With {.CrossHairRadius = 5, .InsideGapDistance = 3, .OutsideExtensionDistance = 7, .InsideDimensionsPercent = False}
        Dim loaded As CenterLineDimensionOptions = Nothing
        Assert.True(SerializationUtilities.TryDeserialize(SerializationUtilities.SerializeDataContract(options), loaded))
        ' InsideRadius is never set, yet it loads as 8: CrossHairRadius 5 plus InsideGapDistance
        ' 3.
        Assert.Equal({5.0, 8.0, 3.0, 7.0}, {loaded.CrossHairRadius, loaded.InsideRadius, loaded.InsideGapDistance, loaded.OutsideExtensionDistance})
        Assert.False(loaded.InsideDimensionsPercent)
    End Sub

    <Fact>
    Public Sub RulesTheJobsRestOn()
        ' A D-hole's flat must cut its circle: an offset at or past the radius, or a radius at or
        ' below the offset, is ignored.
        Dim hole As New DHoleData() With {.Diameter = 10, .FlatOffset = 3}
        ' An offset of 5 reaches the radius of 5, so it is ignored and stays 3.
        hole.FlatOffset = 5
        ' A diameter of 6 gives a radius of 3, no larger than the offset of 3, so it is ignored
        ' and stays 10.
        hole.Diameter = 6
        Assert.Equal({10.0, 3.0}, {hole.Diameter, hole.FlatOffset})

        ' A technology type has one owner: adding it to a second group moves it, removing it makes
        ' it available again.
        Dim scheme As New CustomSettingCaptionsScheme()
        Dim first As New CustomSettingCaptionsGroup(scheme.AddGroup("First"), False)
        Dim second As New CustomSettingCaptionsGroup(scheme.AddGroup("Second"), False)
        scheme.Groups.Add(first.Name, first)
        scheme.Groups.Add(second.Name, second)
        Dim drill As New List(Of espTechnologyType) From {espTechnologyType.espMillCenterDrill}
        scheme.AddTechnologyTypes(first, drill)
        ' Adding the center drill to the second group takes it away from the first, which is left
        ' empty.
        scheme.AddTechnologyTypes(second, drill)
        Assert.Empty(first.TechnologyTypes)
        Assert.Same(second, scheme.AssignedTechnologyTypes(espTechnologyType.espMillCenterDrill))
        ' Removing the group returns its types to the available list and drops their assignment.
        scheme.RemoveGroup(second)
        Assert.Contains(espTechnologyType.espMillCenterDrill, scheme.AvailableTechnologyTypes)
        Assert.False(scheme.AssignedTechnologyTypes.ContainsKey(espTechnologyType.espMillCenterDrill))

        ' Text that is no description is read as a member name.
        Assert.Equal(ShapeFeatureDirection.CW, TypeDescriptor.GetConverter(GetType(ShapeFeatureDirection)).ConvertFromString("CW"))
    End Sub

End Class

''' <summary>The OLE font that the host hands out for annotations: it keeps what is set.</summary>
Public Class TestFont
    Implements stdole.IFontDisp
    ''' <summary>
    ''' Plain auto-properties, so each value set is read back unchanged; Name starts as an empty
    ''' string rather than Nothing.
    ''' </summary>
    Public Property Bold As Boolean Implements stdole.IFontDisp.Bold
    Public Property Charset As Short Implements stdole.IFontDisp.Charset
    Public Property Italic As Boolean Implements stdole.IFontDisp.Italic
    Public Property Name As String = "" Implements stdole.IFontDisp.Name
    Public Property Size As Decimal Implements stdole.IFontDisp.Size
    Public Property Strikethrough As Boolean Implements stdole.IFontDisp.Strikethrough
    Public Property Underline As Boolean Implements stdole.IFontDisp.Underline
    Public Property Weight As Short Implements stdole.IFontDisp.Weight
End Class
