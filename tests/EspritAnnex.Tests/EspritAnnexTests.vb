Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritProperties

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Rules of the annex that the add-in start does not reach: typed custom properties, the
''' document the manager keeps, and layers removed with their objects.
''' </summary>
Public Class EspritAnnexTests

    ' The manager keeps the first application for the whole process, as in the host.
    Private Shared ReadOnly application As New Esprit.Application()

    ''' <summary>
    ''' The shared constructor runs once, before any test in the class touches the manager, so the
    ''' annex manager is bound to the shared application before the first document opens; the
    ''' document test relies on this, since it expects the manager to follow that application's
    ''' opens and closes.
    ''' </summary>
    Shared Sub New()
        EspritAnnexManager.GetEspritAnnexManager(application)
    End Sub

    <Fact>
    Public Sub CustomPropertiesKeepOneValueOfOneTypeUnderEachName()
        ' The same nested set is handed back when a set of that name already exists, so a second
        ' call with "Set" adds nothing.
        Dim properties As New CustomProperties()
        Dim nested = CustomPropertyUtilities.AddCustomProperties(properties, "Set", False, True, Nothing, Nothing)
        Assert.Same(nested, CustomPropertyUtilities.AddCustomProperties(properties, "Set", False, True, Nothing, Nothing))

        ' A second double under a name that already holds a double replaces its value: 2.5 then
        ' 4.0 leaves 4.0.
        CustomPropertyUtilities.AddCustomDouble(nested, "Radius", 2.5, True, True, Nothing, Nothing)
        CustomPropertyUtilities.AddCustomDouble(nested, "Radius", 4.0, True, True, Nothing, Nothing)
        Assert.Equal(4.0, CustomPropertyUtilities.GetCustomDoubleValue(nested, "Radius").Value)
        ' A name taken by a double refuses every other type: adding a string gives Nothing, no
        ' string appears, and setting a Boolean reports failure.
        Assert.Null(CustomPropertyUtilities.AddCustomString(nested, "Radius", "four", False, True, Nothing, Nothing))
        Assert.False(CustomPropertyUtilities.HasCustomString(nested, "Radius"))
        Assert.False(CustomPropertyUtilities.TrySetCustomBooleanValue(nested, "Radius", True))

        ' Removing the nested set by name reports success, and afterwards the set is no longer
        ' found.
        Assert.True(CustomPropertyUtilities.RemoveCustomProperty(properties, "Set"))
        Assert.False(CustomPropertyUtilities.HasCustomProperties(properties, "Set"))
    End Sub

    <Fact>
    Public Sub TheManagerKeepsEachOpenDocumentOnceAndLetsItGoWhenItCloses()
        ' The handler records each file name passed to InitializeDocument, in the order the events
        ' are raised.
        Dim initialized As New List(Of String)
        Dim handler As EspritManager.InitializeDocumentEventHandler = Sub(fileName) initialized.Add(fileName)
        AddHandler EspritManager.InitializeDocument, handler
        ' The handler is removed and the document closed in Finally, so a failed assertion leaves
        ' no extra handler and no open document for the later tests that share the application.
        Try
            Dim opened = application.OpenDocument("part.esp")
            Assert.Same(opened, EspritManager.Document)
            Assert.Same(opened.GraphicsCollection, EspritManager.GraphicsCollection)
            Assert.Equal({"part.esp"}, initialized)

            ' Closing clears both the document and its graphics collection from the manager.
            application.CloseDocument()
            Assert.Null(EspritManager.GraphicsCollection)
            Assert.Null(EspritManager.Document)

            ' A new document from a template raises the event too, with the template's name, after
            ' "part.esp".
            application.NewDocument("template.esp")
            Assert.Equal({"part.esp", "template.esp"}, initialized)
        Finally
            RemoveHandler EspritManager.InitializeDocument, handler
            application.CloseDocument()
        End Try
    End Sub

    <Fact>
    Public Sub RemovingALayerRemovesItsObjectsAndActivatesAnother()
        Dim document = application.OpenDocument("layers.esp")
        Try
            Dim kept = document.Points.Add(0, 0, 0)
            ' Points added after this call land on the returned layer, as the next assertion
            ' shows.
            Dim layer = LayerUtilities.GetLayer("Temporary", False, True)
            Dim onLayer = document.Points.Add(1, 1, 1)
            Assert.Same(layer, onLayer.Layer)

            ' Removing the layer deletes the point on it, keeps the earlier point, and leaves the
            ' first layer active.
            Assert.True(LayerUtilities.RemoveLayer("Temporary"))
            Assert.Equal({kept}, document.Points.Cast(Of Esprit.Point)())
            Assert.False(LayerUtilities.LayerExists("Temporary"))
            Assert.Same(document.Layers.Item(1), document.ActiveLayer)
        Finally
            application.CloseDocument()
        End Try
    End Sub

    <Fact>
    Public Sub ANegativeStartElementCountsFromTheEndOfAClosedChain()
        Dim document = application.OpenDocument("chain.esp")
        Try
            ' The corners of a 10 by 10 square; segment i joins corner i to corner (i + 1) Mod 4,
            ' so the last one runs from (0, 10) back to (0, 0) and closes the chain.
            Dim corners = {document.Points.Add(0, 0, 0), document.Points.Add(10, 0, 0), document.Points.Add(10, 10, 0), document.Points.Add(0, 10, 0)}
            Dim chain = document.FeatureChains.Add(corners(0))
            For i = 0 To 3
                chain.Add(document.Segments.Add(corners(i), corners((i + 1) Mod 4)))
            Next
            ' Items are counted from 1, so item 4 is the closing segment.
            Dim last = chain.Item(4)
            ' A start of -1 counts from the end: the last element becomes item 1 and the count
            ' stays at 4.
            FeatureUtilities.ChangeStartElement(chain, -1)
            Assert.Same(last, chain.Item(1))
            Assert.Equal(4, chain.Count)
        Finally
            application.CloseDocument()
        End Try
    End Sub

    <Fact>
    Public Sub AVectorIsTheSameAsAnEqualVectorOfAnyLength()
        ' Length counts in the comparison: (0, 6, 8) points the same way as (0, 3, 4) but is twice
        ' as long, and is not the same.
        Assert.True(ComGeometryUtilities.IsSameTolerance(New ComVectorClass(0, 3, 4), New ComVectorClass(0, 3, 4)))
        Assert.False(ComGeometryUtilities.IsSameTolerance(New ComVectorClass(0, 3, 4), New ComVectorClass(0, 6, 8)))
    End Sub

    <Fact>
    Public Sub TheBoxOfAListLeavesOutAnElementThatHasNoBox()
        ' The 3-4-5 segment spans (0, 0) to (3, 4); the segment with no end point adds nothing, so
        ' the box corners stay (0, 0) and (3, 4).
        Dim segment As New ComSegmentClass() With {.StartPoint = New ComPointClass(0, 0, 0), .EndPoint = New ComPointClass(3, 4, 0)}
        Dim unfinished As New ComSegmentClass() With {.EndPoint = Nothing}
        Dim box = ComGeometryUtilities.GetBoundingBox(New ComGeoBounded() {segment, unfinished})
        Assert.Equal({0.0, 0.0, 3.0, 4.0}, {box(0).X, box(0).Y, box(1).X, box(1).Y})
    End Sub

    <Fact>
    Public Sub TheComplementOfAnArcLiesInTheArcsPlane()
        ' A quarter arc in the XZ plane; its complement runs on from its end, around the rest.
        Dim arc As New ComArcClass() With {.CenterPoint = New ComPointClass(0, 0, 0), .Radius = 2, .StartAngle = 0, .EndAngle = Math.PI / 2,
                                           .U = New ComVectorClass(1, 0, 0), .V = New ComVectorClass(0, 0, 1)}
        ' U along X and V along Z put the arc in the XZ plane; the complement starts at the arc's
        ' end point and its mean point has a Y of 0 to six places.
        Dim complement = ComGeometryUtilities.GetComplement(arc)
        Assert.True(complement.SnapPoint(geoSnapType.geoSnapStart).IsSameTolerance(arc.SnapPoint(geoSnapType.geoSnapEnd), 0.000001))
        Assert.Equal(0.0, complement.SnapPoint(geoSnapType.geoSnapMean).Y, 6)
    End Sub

End Class
