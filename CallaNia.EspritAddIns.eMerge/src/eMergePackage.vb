Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Partial Public Class eMergePackage

    Friend Const MasterDataFileName As String = "eMergeData.xml"
    Friend Const QuotasFileName As String = "eMergeQuotas.xml"
    Private Const DraftConicFeaturesFileName As String = "DraftConicFeatures.dat"
    Private Const FeatureChainsFileName As String = "FeatureChains.dat"
    Private Const FeaturePtopsFileName As String = "FeaturePtops.dat"
    Private Const OperationsFileName As String = "Operations.dat"
    Private Const RuledFeaturesFileName As String = "RuledFeatures.dat"
    Private Const TurningFeatureChainsFileName As String = "TurningFeatureChains.dat"
    Private Const SolidsFileName As String = "Solids.x_b"

    Friend Const EmptyCabLength As Integer = 36
    Friend Const EmptyZipLength As Integer = 24

    Private AllDraftConicFeatures As Dictionary(Of String, DraftConicFeatureData)
    Private AllFeatureChains As Dictionary(Of String, FeatureChainData)
    Private AllFeaturePtops As Dictionary(Of String, FeaturePtopData)
    Private AllFeatureSets As Dictionary(Of String, FeatureSetData)
    Private AllFreeFormFeatures As Dictionary(Of String, FreeFormFeatureData)
    Private AllLayers As Dictionary(Of String, LayerData)
    Private AllOperations As Dictionary(Of String, OperationData)
    Private AllRuledFeatures As Dictionary(Of String, RuledFeatureData)
    Private AllSolids As Dictionary(Of String, SolidData)
    Private AllSTLModels As Dictionary(Of String, STLModelData)
    Private AllTools As Dictionary(Of String, ToolData)
    Private AllWorkPlanes As Dictionary(Of String, PlaneData)
    Private AllWorkCoordinates As Dictionary(Of String, WorkCoordinateData)
    Private AllHolesFeatures As Dictionary(Of String, HolesFeatureData)
    Private AllTurningFeatureChains As Dictionary(Of String, TurningFeatureChainData)

    Public Sub New()
    End Sub

    <System.Runtime.Serialization.OnDeserialized>
    Public Sub OnDeserialized(ByVal context As System.Runtime.Serialization.StreamingContext)
        _SelectAll = True
        Solids.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedDraftConicFeatures.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedFeatureChains.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedFeaturePtops.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedFeatureSets.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedFreeFormFeatures.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedLayers.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedOperations.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedRuledFeatures.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedSTLModels.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedTools.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedWorkCoordinates.ForEach(Sub(item) item.ParentPackage = Me)
        SelectedWorkPlanes.ForEach(Sub(item) item.ParentPackage = Me)
        If SelectedHolesFeatures IsNot Nothing Then
            SelectedHolesFeatures.ForEach(Sub(item) item.ParentPackage = Me)
        Else
            SelectedHolesFeatures = New List(Of HolesFeatureData)
        End If
        If SelectedTurningFeatureChains IsNot Nothing Then
            SelectedTurningFeatureChains.ForEach(Sub(item) item.ParentPackage = Me)
        Else
            SelectedTurningFeatureChains = New List(Of TurningFeatureChainData)
        End If
        _SystemUnitDescription = EnumDescriptions.GetUnitTypeDescription(SystemUnit)
    End Sub

    <Browsable(False)>
    Public BindingDraftConicFeatures As BindingList(Of DraftConicFeatureData)
    <Browsable(False)>
    Public BindingFeatureChains As BindingList(Of FeatureChainData)
    <Browsable(False)>
    Public BindingFeaturePtops As BindingList(Of FeaturePtopData)
    <Browsable(False)>
    Public BindingFeatureSets As BindingList(Of FeatureSetData)
    <Browsable(False)>
    Public BindingFreeFormFeatures As BindingList(Of FreeFormFeatureData)
    <Browsable(False)>
    Public BindingLayers As BindingList(Of LayerData)
    <Browsable(False)>
    Public BindingOperations As BindingList(Of OperationData)
    <Browsable(False)>
    Public BindingRuledFeatures As BindingList(Of RuledFeatureData)
    <Browsable(False)>
    Public BindingSolids As BindingList(Of SolidData)
    <Browsable(False)>
    Public BindingSTLModels As BindingList(Of STLModelData)
    <Browsable(False)>
    Public BindingTools As BindingList(Of ToolData)
    <Browsable(False)>
    Public BindingWorkPlanes As BindingList(Of PlaneData)
    <Browsable(False)>
    Public BindingWorkCoordinates As BindingList(Of WorkCoordinateData)
    <Browsable(False)>
    Public BindingHolesFeatures As BindingList(Of HolesFeatureData)
    <Browsable(False)>
    Public BindingTurningFeatureChains As BindingList(Of TurningFeatureChainData)
    <Browsable(False)>
    Public BindingFeatures As BindingList(Of IFeatureDataBase)

    Friend DraftConicFeatures As List(Of DraftConicFeatureData)
    Friend FeatureChains As List(Of FeatureChainData)
    Friend FeaturePtops As List(Of FeaturePtopData)
    Friend FeatureSets As List(Of FeatureSetData)
    Friend FreeFormFeatures As List(Of FreeFormFeatureData)
    Friend Layers As List(Of LayerData)
    Friend Operations As List(Of OperationData)
    Friend RuledFeatures As List(Of RuledFeatureData)
    <DataMember>
    Friend Solids As List(Of SolidData)
    Friend STLModels As List(Of STLModelData)
    Friend Tools As List(Of ToolData)
    Friend WorkPlanes As List(Of PlaneData)
    Friend WorkCoordinates As List(Of WorkCoordinateData)
    Friend HolesFeatures As List(Of HolesFeatureData)
    Friend TurningFeatureChains As List(Of TurningFeatureChainData)

    <DataMember(Name:="DraftConicFeatures")>
    Friend SelectedDraftConicFeatures As List(Of DraftConicFeatureData)
    <DataMember(Name:="FeatureChains")>
    Friend SelectedFeatureChains As List(Of FeatureChainData)
    <DataMember(Name:="FeaturePtops")>
    Friend SelectedFeaturePtops As List(Of FeaturePtopData)
    <DataMember(Name:="FeatureSets")>
    Friend SelectedFeatureSets As List(Of FeatureSetData)
    <DataMember(Name:="FreeFormFeatures")>
    Friend SelectedFreeFormFeatures As List(Of FreeFormFeatureData)
    <DataMember(Name:="Layers")>
    Friend SelectedLayers As List(Of LayerData)
    <DataMember(Name:="Operations")>
    Friend SelectedOperations As List(Of OperationData)
    <DataMember(Name:="RuledFeatures")>
    Friend SelectedRuledFeatures As List(Of RuledFeatureData)
    Friend SelectedSolids As List(Of SolidData)
    <DataMember(Name:="STLModels")>
    Friend SelectedSTLModels As List(Of STLModelData)
    <DataMember(Name:="Tools")>
    Friend SelectedTools As List(Of ToolData)
    <DataMember(Name:="WorkPlanes")>
    Friend SelectedWorkPlanes As List(Of PlaneData)
    <DataMember(Name:="WorkCoordinates")>
    Friend SelectedWorkCoordinates As List(Of WorkCoordinateData)
    <DataMember(Name:="HolesFeatures")>
    Friend SelectedHolesFeatures As List(Of HolesFeatureData)
    <DataMember(Name:="TurningFeatureChains")>
    Friend SelectedTurningFeatureChains As List(Of TurningFeatureChainData)

    Private _RebuildOperations As Boolean
    <Browsable(False)>
    Public Property RebuildOperations As Boolean
        Get
            Return _RebuildOperations
        End Get
        Set(value As Boolean)
            _RebuildOperations = value
        End Set
    End Property

    Private _SelectAll As Boolean
    <Browsable(False)>
    Public Property SelectAll As Boolean
        Get
            Return _SelectAll
        End Get
        Set(value As Boolean)
            If value <> _SelectAll Then
                _SelectAll = value
                GetSelected()
            End If
        End Set
    End Property

    Private _SystemUnit As EspritConstants.espUnitType
    <Browsable(False)>
    <DataMember()>
    Public Property SystemUnit As EspritConstants.espUnitType
        Get
            Return _SystemUnit
        End Get
        Set(value As EspritConstants.espUnitType)
            _SystemUnit = value
        End Set
    End Property

    Private _SystemUnitDescription As String
    <DisplayNameResource("DocumentUnit", False)>
    Public ReadOnly Property SystemUnitDescription As String
        Get
            Return _SystemUnitDescription
        End Get
    End Property

    Private _ItemCounts As eMergePackageItemCounts
    <DisplayNameResource("ItemCounts", False)>
    Public ReadOnly Property ItemCounts As eMergePackageItemCounts
        Get
            If _ItemCounts Is Nothing Then _ItemCounts = New eMergePackageItemCounts(Me)
            Return _ItemCounts
        End Get
    End Property

    Private _TotalCounts As eMergePackageTotalCounts
    <DisplayNameResource("TotalCounts", False)>
    Public ReadOnly Property TotalCounts As eMergePackageTotalCounts
        Get
            If _TotalCounts Is Nothing Then _TotalCounts = New eMergePackageTotalCounts(Me)
            Return _TotalCounts
        End Get
    End Property

    Private _SolidSession As EspritSolids.SolidSession
    Private ReadOnly Property SolidSession As EspritSolids.SolidSession
        Get
            If _SolidSession Is Nothing Then
                _SolidSession = CType(document.SolidSession, EspritSolids.SolidSession)
            End If
            Return _SolidSession
        End Get
    End Property

    Public Sub MakeBrowsable()

        BindingDraftConicFeatures = New BindingList(Of DraftConicFeatureData)(DraftConicFeatures)
        BindingFeatureChains = New BindingList(Of FeatureChainData)(FeatureChains)
        BindingFeaturePtops = New BindingList(Of FeaturePtopData)(FeaturePtops)
        BindingFeatureSets = New BindingList(Of FeatureSetData)(FeatureSets)
        BindingFreeFormFeatures = New BindingList(Of FreeFormFeatureData)(FreeFormFeatures)
        BindingLayers = New BindingList(Of LayerData)(Layers)
        BindingOperations = New BindingList(Of OperationData)(Operations)
        BindingRuledFeatures = New BindingList(Of RuledFeatureData)(RuledFeatures)
        BindingSolids = New BindingList(Of SolidData)(Solids)
        BindingSTLModels = New BindingList(Of STLModelData)(STLModels)
        BindingTools = New BindingList(Of ToolData)(Tools)
        BindingWorkPlanes = New BindingList(Of PlaneData)(WorkPlanes)
        BindingWorkCoordinates = New BindingList(Of WorkCoordinateData)(WorkCoordinates)
        BindingHolesFeatures = New BindingList(Of HolesFeatureData)(HolesFeatures)
        BindingTurningFeatureChains = New BindingList(Of TurningFeatureChainData)(TurningFeatureChains)

        'Add features for selection discovery
        Dim bindingFeaturesList As New List(Of IFeatureDataBase)
        With bindingFeaturesList
            If BindingDraftConicFeatures.Any Then .AddRange(BindingDraftConicFeatures.Cast(Of IFeatureData))
            If BindingFeatureChains.Any Then .AddRange(BindingFeatureChains.Cast(Of IFeatureData))
            If BindingFeaturePtops.Any Then .AddRange(BindingFeaturePtops.Cast(Of IFeatureData))
            If BindingFeatureSets.Any Then .AddRange(BindingFeatureSets.Cast(Of IFeatureData))
            If BindingFreeFormFeatures.Any Then .AddRange(BindingFreeFormFeatures.Cast(Of IFeatureData))
            If BindingRuledFeatures.Any Then .AddRange(BindingRuledFeatures.Cast(Of IFeatureData))
            If BindingHolesFeatures.Any Then .AddRange(BindingHolesFeatures.Cast(Of IFeatureDataBase))
            If BindingTurningFeatureChains.Any Then .AddRange(BindingTurningFeatureChains.Cast(Of IFeatureDataBase))
        End With
        BindingFeatures = New BindingList(Of IFeatureDataBase)(bindingFeaturesList)
    End Sub

    Public Sub Merge(Optional alignToPlane As Esprit.Plane = Nothing)

        'Save the active plane and WCS so that they can be restored after the merge
        Dim activePlane As Esprit.Plane = document.ActivePlane
        Dim activeWorkCoordinate As Esprit.WorkCoordinate = document.ActiveWorkCoordinate

        'Create all non-existent layers
        For Each layer In SelectedLayers

            Dim existingLayer As Esprit.Layer = Nothing
            If Not LayerUtilities.LayerExists(layer.Name, existingLayer) Then
                'Create layers that don't already exist
                LayerUtilities.GetLayer(layer.Name, layer.Visible, False)
            End If
        Next

        'Create all non-existent work planes
        For Each wp In SelectedWorkPlanes
            Dim matchingWorkPlane As Esprit.Plane = Nothing
            If PlaneUtilities.TryGetWorkPlane(wp.ToPlaneStructure, matchingWorkPlane) Then
                'Export work planes with duplicate DOF to the document default name set
                wp.Name = matchingWorkPlane.Name
            Else
                Dim matchingPlane As Esprit.Plane = Nothing
                If PlaneUtilities.PlaneExists(wp.Name, matchingPlane) Then
                    Dim suffix As Integer = 1
                    Dim nameInUse As Boolean = False
                    Dim uniqueName As String = Nothing

                    'Get the next suffix that would make the plane name unique
                    Do
                        suffix += 1
                        uniqueName = $"{wp.Name} ({suffix})"
                        nameInUse = PlaneUtilities.PlaneExists(uniqueName, matchingWorkPlane)
                    Loop While nameInUse

                    'Use the unique plane name for the new work plane
                    wp.Name = uniqueName
                End If
                wp.CopyTo(document.Planes.Add(wp.Name))
            End If
        Next

        'Selection set for generated references
        Dim generatedRefs As Esprit.SelectionSet = SelectionSetUtilities.GetSelectionSet()

        'work coordinates
        For Each workCoordinateData In SelectedWorkCoordinates
            Dim matchingWorkCoordinate As Esprit.WorkCoordinate = Nothing
            If Not workCoordinateData.HasEquivalent(document, matchingWorkCoordinate, True) Then
                Dim name As String = workCoordinateData.Name
                'rename conflicting work coordinates
                Dim names As List(Of String) = (From item As Esprit.WorkCoordinate In document.WorkCoordinates Select itemName = item.Name).ToList
                If names.Exists(Function(item) String.Equals(item, name, StringComparison.OrdinalIgnoreCase)) Then
                    Dim suffix As Integer = 1
                    Dim uniqueName As String = Nothing

                    'Get the next suffix that would make the WCS name unique
                    Do
                        suffix += 1
                        uniqueName = $"{name} ({suffix})"
                    Loop While names.Exists(Function(item) String.Equals(item, uniqueName, StringComparison.OrdinalIgnoreCase))

                    'Use the unique WCS name for the new work coordinate
                    workCoordinateData.Name = uniqueName
                End If
                Dim newWorkCoordinate As Esprit.WorkCoordinate = document.WorkCoordinates.Add(workCoordinateData.Name)
                workCoordinateData.CopyTo(newWorkCoordinate)
                generatedRefs.Add(newWorkCoordinate)
            End If
        Next

        'Features
        Dim fileName As String
        fileName = Path.Combine(importFolder, DraftConicFeaturesFileName)
        TryReadFeatures(Of Esprit.IDraftConicFeature, DraftConicFeatureData)(fileName, AllDraftConicFeatures, generatedRefs)
        fileName = Path.Combine(importFolder, FeatureChainsFileName)
        TryReadFeatures(Of Esprit.IFeatureChain, FeatureChainData)(fileName, AllFeatureChains, generatedRefs)
        fileName = Path.Combine(importFolder, FeaturePtopsFileName)
        TryReadFeaturePtops(fileName, AllFeaturePtops, generatedRefs)
        fileName = Path.Combine(importFolder, RuledFeaturesFileName)
        TryReadFeatures(Of Esprit.IRuledFeature, RuledFeatureData)(fileName, AllRuledFeatures, generatedRefs)

        'holes features
        For Each holesFeatureItem In SelectedHolesFeatures
            Dim holesFeature As Esprit.IHolesFeature = CType(document.HolesFeatures.Add(), Esprit.IHolesFeature)
            holesFeatureItem.CopyTo(holesFeature)
            generatedRefs.Add(holesFeature)
        Next

        fileName = Path.Combine(importFolder, TurningFeatureChainsFileName)
        TryReadFeaturesBase(Of Esprit.ITurningFeatureChain, TurningFeatureChainData)(fileName, AllTurningFeatureChains)

        'Won't be using the TryMerge command from the library,  as the EMerge package should be implicitly trusted.
        Dim solidsPath As String = Path.Combine(importFolder, SolidsFileName)
        If File.Exists(solidsPath) Then
            With document
                Dim maxSolid As Integer = .Solids.Count
                .MergeFile(solidsPath)
                With .Solids
                    'confirm all solids were merged
                    If (.Count - maxSolid) = Solids.Count Then
                        'add solids to generatedRefs
                        Dim index As Integer = .Count
                        For i As Integer = Solids.Count - 1 To 0 Step -1
                            Dim solid As Esprit.ISolid = .Item(index)
                            Dim solidDataItem As SolidData = Solids.Item(i)
                            If _SelectAll OrElse solidDataItem.Selected Then
                                generatedRefs.Add(solid)
                                solidDataItem.CopyTo(solid)
                            Else
                                document.GraphicsCollection.Remove(solid.GraphicsCollectionIndex)
                            End If
                            index -= 1
                        Next
                    End If
                End With
            End With
        End If

        'STL Models
        Dim currentLayer As Esprit.Layer = LayerUtilities.GetActiveLayer
        For Each stlModelData In SelectedSTLModels
            Dim stlPath As String = Path.Combine(importFolder, stlModelData.Key & ".stl")
            If File.Exists(stlPath) Then
                Dim emergeLayer = LayerUtilities.GetLayer(stlPath, False, True)
                If DocumentUtilities.TryMerge(stlPath) Then
                    Dim models = STLModelUtilities.GetSTLModels(emergeLayer)
                    If models.Count = 1 Then
                        Dim model As Esprit.ISTL_Model = models.First
                        generatedRefs.Add(model)
                        stlModelData.CopyTo(model)
                        LayerUtilities.RemoveLayer(emergeLayer.Name)
                    End If
                End If
            End If
        Next
        document.ActiveLayer = currentLayer

        RecreateFreeFormFeatures()
        RecreateFeatureSets()

        'Update associative references
        generatedRefs.OfType(Of Esprit.IFeature).ToList.ForEach(Sub(f) FeatureUtilities.SetFeaturePart(f, document.ActivePart))

        'Tools
        For Each toolData In SelectedTools
            Dim matchingTool As EspritTechnology.Tool = Nothing
            If Not ToolUtilities.ToolExists(toolData.ToolId, matchingTool) OrElse toolData.ToolStyle <> matchingTool.ToolStyle Then
                toolData.CopyToNew(document)
            End If
        Next

        Dim importingTechnologies As New Dictionary(Of String, List(Of EspritTechnology.ITechnology))
        For Each operationData In Operations
            Dim technologyUtility As EspritTechnology.TechnologyUtility = CType(document.TechnologyUtility, EspritTechnology.TechnologyUtility)
            Dim technologies As New List(Of EspritTechnology.ITechnology)
            For Each technologyString In operationData.Technology
                technologies.Add(CType(technologyUtility.OpenProcessFromString(technologyString), IEnumerable).Cast(Of EspritTechnology.ITechnology).ToArray.First)
            Next
            importingTechnologies.Add(operationData.Key, technologies)
        Next

        Dim importingToolPathItems As New Dictionary(Of String, Esprit.ToolPathItem())
        TryReadOperations(importingTechnologies, importingToolPathItems)

        'Import operations
        Dim newPartOperations As Esprit.PartOperations = document.ActivePart.PartOperations
        Dim workCoordinate As Esprit.WorkCoordinate = document.ActiveWorkCoordinate
        For Each operationData In SelectedOperations

            'Check for an operation group parent that was didn't get selected
            If Not String.IsNullOrWhiteSpace(operationData.ParentKey) _
            AndAlso operationData.ParentPackage.AllOperations.ContainsKey(operationData.ParentKey) _
            AndAlso operationData.ParentPackage.AllOperations(operationData.ParentKey).Selected = False Then
                Continue For
            End If

            'Get the associated feature
            Dim associatedFeature As Esprit.IFeature = Nothing
            If Not String.IsNullOrWhiteSpace(operationData.FeatureKey) Then
                TryGetFeature(operationData.FeatureType, operationData.FeatureKey, associatedFeature)
            End If

            'Get the corresponding technology
            Dim technology As EspritTechnology.ITechnology = importingTechnologies(operationData.Key).Item(0)

            Dim workCoord As WorkCoordinateData = Nothing
            If AllWorkCoordinates.TryGetValue(operationData.WorkCoordinateKey, workCoord) Then
                document.ActiveWorkCoordinate = workCoord.GraphicObject
            End If

            'Create the new operation
            Dim newPartOperation As Esprit.IPartOperation = Nothing
            Dim useDocumentUnit As Boolean = True

            If TechnologyUtilities.IsManual(technology) OrElse TechnologyUtilities.IsEngraving(technology) Then
                'Do not edit the technology unit system of Manual or Engraving operations, otherwise the UI will be incorrect
                useDocumentUnit = False

                'Get or create a plane that matches the operation's active work plane
                Dim activeWorkPlane As Esprit.Plane = GetWorkPlaneFromMatrix(operationData.WorkPlaneMatrix)
                document.ActivePlane = activeWorkPlane
            End If

            'We aren't verifying allowability of ops relative to feature type.
            'This prevents colonizing the dependency chain with orphans if a feature is filtered out. 
            Try
                If associatedFeature IsNot Nothing Then
                    newPartOperation = newPartOperations.Add(technology, associatedFeature)
                Else
                    newPartOperation = newPartOperations.Add(technology)
                End If
            Catch ex As Exception
            End Try

            If newPartOperation IsNot Nothing Then
                'add the imported gOps to the selection set
                generatedRefs.Add(newPartOperation)
                operationData.CopyTo(newPartOperation)
                With newPartOperation
                    If useDocumentUnit = False Then .Rebuildable = False
                    'Copy parameter 613 expression, if it exists
                    Dim feedOpParamFromData As EspritTechnology.Parameter = technology("613")
                    Dim operationNeedsRebuild As Boolean = .NeedsRebuild
                    If String.IsNullOrWhiteSpace(feedOpParamFromData.Expression) = False Then
                        CType(CType(newPartOperation.Technology, EspritTechnology.Technology)("613"), EspritTechnology.Parameter).Expression = feedOpParamFromData.Expression
                        If operationNeedsRebuild = False Then .NeedsRebuild = False
                    End If

                    'Don't calculate ToolPath if we will get it later via "RecalculateAllOperations" and "Rebuild"
                    If RebuildOperations = False Then
                        Dim toolPathItems() As Esprit.ToolPathItem = importingToolPathItems(operationData.Key)
                        If Not .ToolPath Is Nothing AndAlso Not toolPathItems Is Nothing Then
                            Dim toolPath As Esprit.ToolPath = .ToolPath
                            toolPath.Remove(1, toolPath.Count)
                            toolPath.AddArray(toolPathItems.ToArray())
                            toolPath.Close()
                            toolPath = Nothing
                            .NeedsPartialRebuild = False
                            .NeedsRebuild = False
                        End If
                    End If
                End With
            End If
        Next
        document.ActiveWorkCoordinate = workCoordinate
        If RebuildOperations Then
            'Recalc now -- Otherwise, timeline corruption can occasionally occur
            For Each op In SelectedOperations
                If op.GraphicObject IsNot Nothing _
                AndAlso op.Rebuildable = True Then
                    Try
                        op.GraphicObject.Rebuild()
                    Catch ex As Exception
                        'A failed rebuild is ignored
                    End Try
                End If
            Next
        End If

        newPartOperations = Nothing

        'Save the imported items as a selection set in the importing document
        SelectionsManager.SaveSelection(SelectionsManager.GetUniqueSelectionName(My.Resources.ImportedSelectionBaseName), generatedRefs)

        'Alignment to plane
        If alignToPlane IsNot Nothing AndAlso Not PlaneUtilities.IsXYZ(PlaneUtilities.GetPlaneStructure(alignToPlane)) Then
            generatedRefs.AlignPlane(alignToPlane)
        End If

        'Restore active plane and WCS
        document.ActivePlane = activePlane
        document.ActiveWorkCoordinate = activeWorkCoordinate

    End Sub

    Private Function GetWorkPlaneFromMatrix(ByVal matrix As ComMatrixData) As Esprit.Plane
        Dim newWorkPlane As Esprit.Plane = Nothing
        For Each plane As Esprit.Plane In document.Planes
            If plane.IsWork AndAlso
              PlaneIsEqual(plane, matrix) Then
                newWorkPlane = plane
            End If
        Next

        If newWorkPlane Is Nothing Then
            Dim newName As String = $"EMerge-{Guid.NewGuid.ToString}"
            newWorkPlane = document.Planes.Add(newName)
            newWorkPlane.X = matrix.P.X
            newWorkPlane.Y = matrix.P.Y
            newWorkPlane.Z = matrix.P.Z
            newWorkPlane.Ux = matrix.U.X
            newWorkPlane.Uy = matrix.U.Y
            newWorkPlane.Uz = matrix.U.Z
            newWorkPlane.Vx = matrix.V.X
            newWorkPlane.Vy = matrix.V.Y
            newWorkPlane.Vz = matrix.V.Z
            newWorkPlane.Wx = matrix.W.X
            newWorkPlane.Wy = matrix.W.Y
            newWorkPlane.Wz = matrix.W.Z
        End If
        Return newWorkPlane
    End Function

    Private Function PlaneIsEqual(ByVal pln As Esprit.Plane, ByVal matrix As ComMatrixData) As Boolean
        If DoublesAreEqual(pln.X, matrix.P.X) AndAlso
          DoublesAreEqual(pln.Y, matrix.P.Y) AndAlso
          DoublesAreEqual(pln.Z, matrix.P.Z) AndAlso
          DoublesAreEqual(pln.Ux, matrix.U.X) AndAlso
          DoublesAreEqual(pln.Uy, matrix.U.Y) AndAlso
          DoublesAreEqual(pln.Uz, matrix.U.Z) AndAlso
          DoublesAreEqual(pln.Vx, matrix.V.X) AndAlso
          DoublesAreEqual(pln.Vy, matrix.V.Y) AndAlso
          DoublesAreEqual(pln.Vz, matrix.V.Z) AndAlso
          DoublesAreEqual(pln.Wx, matrix.W.X) AndAlso
          DoublesAreEqual(pln.Wy, matrix.W.Y) AndAlso
          DoublesAreEqual(pln.Wz, matrix.W.Z) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function DoublesAreEqual(ByVal d1 As Double, ByVal d2 As Double) As Boolean
        Return (Math.Abs(d1 - d2) < 0.0000001)
    End Function

    Public Function Save(filename As String) As Boolean?

        Dim tempfile As String = Nothing
        Dim dataFileMap As New Dictionary(Of String, String)

        If TryWriteFeatures(SelectedDraftConicFeatures, tempfile) Then dataFileMap.Add(tempfile, DraftConicFeaturesFileName)
        If TryWriteFeatures(SelectedFeatureChains, tempfile) Then dataFileMap.Add(tempfile, FeatureChainsFileName)
        If TryWriteFeaturePtops(SelectedFeaturePtops, tempfile) Then dataFileMap.Add(tempfile, FeaturePtopsFileName)
        If TryWriteFeatures(SelectedRuledFeatures, tempfile) Then dataFileMap.Add(tempfile, RuledFeaturesFileName)
        If TryWriteFeatures(SelectedTurningFeatureChains, tempfile) Then dataFileMap.Add(tempfile, TurningFeatureChainsFileName)
        'retained for legacy compatibility/deserialization
        Dim maxTechStringLen As Integer = If(SelectedTools.Any, (From item In SelectedTools Select item.Technology.Length).Max, 0)
        If TryWriteOperations(SelectedOperations, tempfile, maxTechStringLen) Then dataFileMap.Add(tempfile, OperationsFileName)
        If maxTechStringLen > 8192 Then
            'With the arrival of long metric keys, the tech string length is now exceeding the legacy comt_offset quota.  This flag allows us to determine whether it is an instanced
            'legacy problem or one that can arrise from modern emerge files.  Basically, we want to rebuild everything if it is a legacy file.
            Dim quotas As New eMergeQuotas(maxTechStringLen + 1)
            Dim eMergeQuotasPath As String = Path.GetTempFileName
            SerializationUtilities.SerializeDataContract(quotas, eMergeQuotasPath)
            If File.Exists(eMergeQuotasPath) Then dataFileMap.Add(eMergeQuotasPath, QuotasFileName)
        End If

        If ItemCounts.SelectedSolidCount > 0 Then
            'save a copy of the solids file for most accurate translation, as the most up-to-date cache of each solid is
            'always on disk in the solids file.
            tempfile = Path.ChangeExtension(Path.GetTempFileName, ".x_b")
            document.SaveCopyAs(tempfile)
            If File.Exists(tempfile) Then dataFileMap.Add(tempfile, SolidsFileName)
        End If

        If STLModels.Any Then
            For Each stlData In STLModels
                document.Group.Clear()
                document.Group.Add(stlData.GraphicObject)
                tempfile = Path.ChangeExtension(Path.GetTempFileName, ".stl")
                document.SaveCopyAs(tempfile)
                If File.Exists(tempfile) Then dataFileMap.Add(tempfile, stlData.Key & ".stl")
            Next
        End If

        'save a copy of serialized emergeData to the same folder
        Dim datafilename As String = Path.GetTempFileName
        SerializationUtilities.SerializeDataContract(Me, datafilename)
        If File.Exists(datafilename) Then dataFileMap.Add(datafilename, MasterDataFileName)

        'Save as cab first, because it makes much smaller files, then zip if cab is not supported
        Dim saveCompressed As Boolean? = SaveCab(dataFileMap, filename)
        If saveCompressed Is Nothing OrElse saveCompressed = False Then saveCompressed = SaveZip(dataFileMap, filename)
        Return saveCompressed
    End Function

    Private Function SaveCab(dataFileMap As Dictionary(Of String, String), filename As String) As Boolean?
        Dim tempDataFolder As String = Nothing
        If Not DirectoryUtilities.TryGetTempFolder(tempDataFolder) Then Return Nothing
        For Each item In dataFileMap
            If File.Exists(item.Key) Then
                Dim tempfile As String = Path.Combine(tempDataFolder, item.Value)
                File.Copy(item.Key, tempfile)
            End If
        Next
        Dim tempCabFile As String = Path.GetTempFileName
        If Not CabinetUtilities.TryCreateArchive(tempDataFolder, tempCabFile) Then Return Nothing
        Dim fi As New FileInfo(tempCabFile)
        If fi.Length <= EmptyCabLength Then Return Nothing
        Return FileUtilities.TryOverwriteFile(tempCabFile, filename)
    End Function

    Private Function SaveZip(dataFileMap As Dictionary(Of String, String), filename As String) As Boolean?
        Dim tempzipfile As String = Path.GetTempFileName
        ZipUtilities.Zip(dataFileMap, tempzipfile)
        If Not File.Exists(tempzipfile) Then Return Nothing
        Dim fi As New FileInfo(tempzipfile)
        If fi.Length <= EmptyZipLength Then Return Nothing
        Return FileUtilities.TryOverwriteFile(tempzipfile, filename)
    End Function

    Private Function GetDataDictionary(Of T As Class, TData As {IDataWrapper(Of T), New})(objects As IEnumerable) As Dictionary(Of String, TData)
        Dim dataDictionary As New Dictionary(Of String, TData)
        For Each template As T In objects
            Dim wrapperData As New TData
            Dim mergeSelectable As IMergeSelectable = CType(wrapperData, IMergeSelectable)
            mergeSelectable.ParentPackage = Me
            wrapperData.AssignFrom(template)
            If Not dataDictionary.ContainsKey(mergeSelectable.Key) Then
                dataDictionary.Add(mergeSelectable.Key, wrapperData)
            End If
        Next

        Return dataDictionary
    End Function

    Private Function GetFeature(Of T As Esprit.IFeature, TData As {IFeatureDataBase(Of T, TData), New})(dataDictionary As Dictionary(Of String, TData), key As String) As T
        Dim returnFeature As T = Nothing
        Dim wrapperData As TData = Nothing
        If dataDictionary.TryGetValue(key, wrapperData) Then
            returnFeature = wrapperData.GraphicObject
        End If
        Return returnFeature
    End Function

    Private Function GetFeatures(Of T As Esprit.IFeature, TData As {IDataWrapper(Of T), New})(features As IEnumerable) As Dictionary(Of String, TData)
        Dim dataDictionary As New Dictionary(Of String, TData)
        For Each feature As T In features
            Dim wrapperData = New TData
            CType(wrapperData, IMergeSelectable).ParentPackage = Me
            dataDictionary.Add(feature.Key, wrapperData)
            wrapperData.AssignFrom(feature)
        Next
        Return dataDictionary
    End Function

    Public Sub GetSelected()
        If _SelectAll Then
            SelectedDraftConicFeatures = DraftConicFeatures
            SelectedFeatureChains = FeatureChains
            SelectedFeaturePtops = FeaturePtops
            SelectedFeatureSets = FeatureSets
            SelectedFreeFormFeatures = FreeFormFeatures
            SelectedLayers = Layers
            SelectedOperations = Operations
            SelectedRuledFeatures = RuledFeatures
            SelectedSolids = Solids
            SelectedSTLModels = STLModels
            SelectedTools = Tools
            SelectedWorkPlanes = WorkPlanes
            SelectedWorkCoordinates = WorkCoordinates
            SelectedHolesFeatures = HolesFeatures
            SelectedTurningFeatureChains = TurningFeatureChains
        Else
            SelectedDraftConicFeatures = GetSelected(Of DraftConicFeatureData)(DraftConicFeatures)
            SelectedFeatureChains = GetSelected(Of FeatureChainData)(FeatureChains)
            SelectedFeaturePtops = GetSelected(Of FeaturePtopData)(FeaturePtops)
            SelectedFeatureSets = GetSelected(Of FeatureSetData)(FeatureSets)
            SelectedFreeFormFeatures = GetSelected(Of FreeFormFeatureData)(FreeFormFeatures)
            SelectedLayers = GetSelected(Of LayerData)(Layers)
            SelectedOperations = GetSelected(Of OperationData)(Operations)
            SelectedRuledFeatures = GetSelected(Of RuledFeatureData)(RuledFeatures)
            SelectedSolids = GetSelected(Of SolidData)(Solids)
            SelectedSTLModels = GetSelected(Of STLModelData)(STLModels)
            SelectedTools = GetSelected(Of ToolData)(Tools)
            SelectedWorkPlanes = GetSelected(Of PlaneData)(WorkPlanes)
            SelectedWorkCoordinates = GetSelected(Of WorkCoordinateData)(WorkCoordinates)
            SelectedHolesFeatures = GetSelected(Of HolesFeatureData)(HolesFeatures)
            SelectedTurningFeatureChains = GetSelected(Of TurningFeatureChainData)(TurningFeatureChains)
        End If
    End Sub

    Private Function GetSelected(Of T As IMergeSelectable)(allAvailableItems As IEnumerable(Of T)) As List(Of T)
        'returning a list so we can add items to the collection
        Return (From item In allAvailableItems
                Where item.Selected).ToList
    End Function

    Private Function GetSTLModels() As IEnumerable(Of Esprit.STL_Model)
        Return document.GraphicsCollection.OfType(Of Esprit.STL_Model)()
    End Function

    Private Function GetWorkPlanes() As IEnumerable(Of Esprit.IPlane)
        Return From plane As Esprit.IPlane In document.Planes Where plane.IsWork
    End Function

    Private Sub RecreateFeatureSets()

        'Create each feature set before populating them in case of nested feature sets
        For Each featureSet In SelectedFeatureSets
            Dim gfsFeatureSet As Esprit.IFeatureSet = Nothing
            If featureSet.Type IsNot Nothing Then
                Try
                    gfsFeatureSet = document.FeatureSets.Add(featureSet.Type.Value)
                Catch ex As Exception
                    'generic featureset
                End Try
            End If
            If gfsFeatureSet Is Nothing Then
                gfsFeatureSet = document.FeatureSets.Add
            End If
            featureSet.CopyTo(gfsFeatureSet)
            TrySetPlane(Of Esprit.IFeatureSet, FeatureSetData)(featureSet)
            TrySetWorkCoordinate(Of Esprit.IFeatureSet, FeatureSetData)(featureSet)
        Next

        'Populate each feature set now that all feature sets exist
        For Each fsData In SelectedFeatureSets
            Dim gFeatureSet As Esprit.IFeatureSet = fsData.GraphicObject
            For Each nestedFeature In fsData.Items
                Dim gFeature As Esprit.IFeature = Nothing
                If TryGetFeature(nestedFeature.Value, nestedFeature.Key, gFeature) Then
                    gFeatureSet.Add(gFeature)
                End If
            Next
        Next

    End Sub

    Private Sub RecreateFreeFormFeatures()
        For Each featureData In SelectedFreeFormFeatures
            Dim gffFreeFormFeature As Esprit.IFreeFormFeature = document.FreeFormFeatures.Add
            featureData.CopyTo(gffFreeFormFeature)
            TrySetPlane(Of Esprit.IFreeFormFeature, FreeFormFeatureData)(featureData)
            TrySetWorkCoordinate(Of Esprit.IFreeFormFeature, FreeFormFeatureData)(featureData)

            For Each item In featureData.Items
                Dim itemElem As Object = Nothing
                Select Case item.ElementObjectType
                    Case 2002 'solid edge
                        Dim solidBodyIndex As Integer
                        If SolidEntityUtilities.SolidEntityExists(CType(AllSolids(item.SolidParentKey).GraphicObject.SolidBody, EspritSolids.SolidBody), CType(item.ElementObjectType, EspritSolids.SolidEntityType), item.SolidEntityIdentity, solidBodyIndex) Then
                            itemElem = SolidSession.GetSolidEntity(solidBodyIndex)
                        End If
                    Case 10 'solid
                        itemElem = AllSolids(item.GraphicObjectKey).GraphicObject
                    Case 17 'STL model
                        itemElem = AllSTLModels(item.GraphicObjectKey).GraphicObject
                    Case 19 'point
                        'points are not recreated
                End Select
                If itemElem IsNot Nothing Then
                    gffFreeFormFeature.Add(itemElem, item.Type).IsSurfaceNormalReversed = item.IsSurfaceNormalReversed
                End If
            Next
        Next

    End Sub

    Private Function TryGetFeature(type As EspritConstants.espGraphicObjectType, key As String, ByRef returnFeature As Esprit.IFeature) As Boolean
        returnFeature = Nothing
        Select Case type
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                returnFeature = GetFeature(Of Esprit.IFeatureChain, FeatureChainData)(AllFeatureChains, key)
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                returnFeature = GetFeature(Of Esprit.IFeaturePtop, FeaturePtopData)(AllFeaturePtops, key)
            Case EspritConstants.espGraphicObjectType.espFeatureSet
                returnFeature = GetFeature(Of Esprit.IFeatureSet, FeatureSetData)(AllFeatureSets, key)
            Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                returnFeature = GetFeature(Of Esprit.IFreeFormFeature, FreeFormFeatureData)(AllFreeFormFeatures, key)
            Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                returnFeature = GetFeature(Of Esprit.IDraftConicFeature, DraftConicFeatureData)(AllDraftConicFeatures, key)
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                returnFeature = GetFeature(Of Esprit.IRuledFeature, RuledFeatureData)(AllRuledFeatures, key)
            Case EspritConstants.espGraphicObjectType.espHolesFeature
                returnFeature = GetFeature(Of Esprit.IHolesFeature, HolesFeatureData)(AllHolesFeatures, key)
            Case EspritConstants.espGraphicObjectType.espTurningFeatureChain
                returnFeature = GetFeature(Of Esprit.ITurningFeatureChain, TurningFeatureChainData)(AllTurningFeatureChains, key)
        End Select
        Return returnFeature IsNot Nothing
    End Function

    Private Function TryReadFeaturePtops(dataFileName As String, dataDictionary As Dictionary(Of String, FeaturePtopData), returnMergedItems As Esprit.SelectionSet) As Boolean
        Dim filePath As String = Path.Combine(importFolder, dataFileName)
        If Not File.Exists(filePath) Then Return False

        Dim backingStream As IStream = Nothing
        If Not OleUtilities.TryOpenRead(filePath, backingStream) Then Return False
        Try
            Dim featurePtopCount As Integer? = OleUtilities.TryReadInt32(backingStream)
            If Not featurePtopCount.HasValue OrElse featurePtopCount = 0 Then Return False

            With document
                For k As Integer = 1 To featurePtopCount
                    Dim key As String = OleUtilities.TryReadInt32(backingStream).Value.ToString
                    Dim pointCount As Integer = OleUtilities.TryReadInt32(backingStream).Value
                    Dim x As Double = OleUtilities.TryReadDouble(backingStream)
                    Dim y As Double = OleUtilities.TryReadDouble(backingStream)
                    Dim z As Double = OleUtilities.TryReadDouble(backingStream)
                    Dim featurePtopData As FeaturePtopData = Nothing
                    If dataDictionary.TryGetValue(key, featurePtopData) _
                    AndAlso (_SelectAll OrElse featurePtopData.Selected) Then
                        Dim featurePtop As Esprit.IFeaturePtop = CType(.FeaturePtops, Esprit.IFeaturePtops).Add(.GetPoint(x, y, z))
                        For i As Integer = 2 To pointCount
                            x = OleUtilities.TryReadDouble(backingStream)
                            y = OleUtilities.TryReadDouble(backingStream)
                            z = OleUtilities.TryReadDouble(backingStream)
                            featurePtop.Add(.GetPoint(x, y, z))
                        Next
                        featurePtopData.CopyTo(featurePtop)
                        returnMergedItems.Add(featurePtop)
                        'Set the plane and WCS of the feature
                        TrySetPlane(Of Esprit.IFeaturePtop, FeaturePtopData)(featurePtopData)
                        TrySetWorkCoordinate(Of Esprit.IFeaturePtop, FeaturePtopData)(featurePtopData)
                    Else
                        For i As Integer = 2 To pointCount
                            OleUtilities.TryReadDouble(backingStream)
                            OleUtilities.TryReadDouble(backingStream)
                            OleUtilities.TryReadDouble(backingStream)
                        Next
                    End If
                Next
            End With
        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(backingStream)
        End Try

    End Function

    Private Function TryReadOperations(opTechnology As Dictionary(Of String, List(Of EspritTechnology.ITechnology)), ByRef returnToolPathItems As Dictionary(Of String, Esprit.ToolPathItem())) As Boolean

        Dim filePath As String = Path.Combine(importFolder, OperationsFileName)
        If Not File.Exists(filePath) Then Return False

        Dim backingStream As IStream = Nothing
        If Not OleUtilities.TryOpenRead(filePath, backingStream) Then Return False
        Try
            Dim opCount As Integer? = OleUtilities.TryReadInt32(backingStream)
            If Not opCount.HasValue OrElse opCount = 0 Then Return False

            'Each tool path item is stored as two Int32 values followed by 15 doubles
            Dim toolPathItemLength As Long = 2 * 4 + 15 * 8
            Dim fileLength As Long = New FileInfo(filePath).Length

            For i As Integer = 1 To opCount

                Dim opKey As String = OleUtilities.TryReadInt32(backingStream).Value.ToString
                Dim opTechList As List(Of EspritTechnology.ITechnology) = opTechnology(opKey)
                Dim techIndex As Integer = 0

                Dim planCount As Integer = OleUtilities.TryReadInt32(backingStream)
                If planCount < 0 OrElse CLng(planCount) * toolPathItemLength > fileLength Then Return False
                Dim templateToolPath(planCount - 1) As Esprit.ToolPathItem

                For p As Integer = 0 To planCount - 1
                    With templateToolPath(p)
                        .AuxCode = OleUtilities.TryReadInt32(backingStream)
                        .Type = OleUtilities.TryReadInt32(backingStream)
                        'element data
                        If .Type = EspritConstants.espToolPathItemType.espPath_Operation AndAlso techIndex < opTechList.Count Then
                            .data = opTechList.Item(techIndex)
                            techIndex += 1
                        End If
                        .ElementData = DirectCast(InitializedElementData.Clone, Double()) 'Because the "data" element aligns with the [1] index, that index hole seems to want to be filled in with a 0 value.
                        For e As Integer = 0 To 14
                            .ElementData(e) = OleUtilities.TryReadDouble(backingStream)
                        Next
                    End With
                Next

                'setting the value when opKey is added to the dictionary
                returnToolPathItems.Add(opKey, templateToolPath)
            Next

            Return returnToolPathItems.Any
        Finally
            System.Runtime.InteropServices.Marshal.ReleaseComObject(backingStream)
        End Try
    End Function

    Private Sub TrySetPlane(Of T As Esprit.IFeature, TData As {IFeatureData(Of T, TData), New})(featureData As TData)
        Dim returnPlane As PlaneData = Nothing
        Dim gPlane As Esprit.Plane = Nothing
        If AllWorkPlanes.TryGetValue(featureData.PlaneName, returnPlane) AndAlso PlaneUtilities.PlaneExists(returnPlane.Name, gPlane) Then
            featureData.SetPlane(gPlane)
        End If
    End Sub

    Private Sub TrySetWorkCoordinate(Of T As Esprit.IFeature, TData As {IFeatureData(Of T, TData), New})(featureData As TData)
        Dim returnWorkCoordinate As WorkCoordinateData = Nothing
        If AllWorkCoordinates.TryGetValue(featureData.WorkCoordinateKey, returnWorkCoordinate) Then
            featureData.SetWorkCoordinate(returnWorkCoordinate.GraphicObject)
        End If
    End Sub

    Private Function TryWriteFeatures(Of T As IFeatureDataBase)(selectedItems As List(Of T), ByRef returnFileName As String) As Boolean

        If Not selectedItems.Any Then Return False

        returnFileName = Path.GetTempFileName()
        Dim backingStream As IStream = Nothing
        If Not OleUtilities.TryOpenWrite(returnFileName, backingStream) Then Return False

        OleUtilities.TryWriteInt32(backingStream, selectedItems.Count)
        selectedItems.ForEach(Sub(item) OleUtilities.TryWriteFeatureWithKey(backingStream, item.Feature))

        backingStream.Commit(0)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(backingStream)
        Return File.Exists(returnFileName) AndAlso New FileInfo(returnFileName).Length > 0
    End Function

    Private Function TryWriteFeaturePtops(selectedItems As List(Of FeaturePtopData), ByRef returnFileName As String) As Boolean

        If Not selectedItems.Any Then Return False

        returnFileName = Path.GetTempFileName()
        Dim backingStream As IStream = Nothing
        If Not OleUtilities.TryOpenWrite(returnFileName, backingStream) Then Return False

        OleUtilities.TryWriteInt32(backingStream, selectedItems.Count)
        selectedItems.ForEach(Sub(item) WriteFeaturePtop(backingStream, item.GraphicObject))

        backingStream.Commit(0)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(backingStream)
        Return File.Exists(returnFileName) AndAlso New FileInfo(returnFileName).Length > 0
    End Function

    Private Function TryWriteOperations(selectedItems As List(Of OperationData), ByRef returnFileName As String, ByRef returnMaxTechStringLenth As Integer) As Boolean

        If Not selectedItems.Any Then Return False

        returnFileName = Path.GetTempFileName()
        Dim backingStream As IStream = Nothing
        If Not OleUtilities.TryOpenWrite(returnFileName, backingStream) Then Return False

        OleUtilities.TryWriteInt32(backingStream, selectedItems.Count)

        For Each op In selectedItems
            Dim techStringLength As Integer = (From item In op.Technology Select item.Length).Max
            If techStringLength > returnMaxTechStringLenth Then returnMaxTechStringLenth = techStringLength
            WriteOperationToolPath(backingStream, op.GraphicObject)
        Next
        backingStream.Commit(0)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(backingStream)

        Return File.Exists(returnFileName) AndAlso New FileInfo(returnFileName).Length > 0
    End Function

    Friend Sub UpdateReferenceCount(selectedObject As IMergeSelectable)
        If TypeOf selectedObject Is IGraphicObjectData Then

            Dim layerName As String = CType(selectedObject, IGraphicObjectData).LayerName
            Dim selected As Boolean = selectedObject.Selected
            UpdateReferenceCount(Of LayerData)(selected, AllLayers, layerName)

            If TypeOf selectedObject Is IFeatureData Then
                Dim featureData As IFeatureData = CType(selectedObject, IFeatureData)
                UpdateReferenceCount(Of PlaneData)(selected, AllWorkPlanes, featureData.PlaneName)
                UpdateReferenceCount(Of WorkCoordinateData)(selected, AllWorkCoordinates, featureData.WorkCoordinateKey)

                If TypeOf selectedObject Is FreeFormFeatureData Then
                    Dim freeFormFeatureData As FreeFormFeatureData = CType(selectedObject, FreeFormFeatureData)
                    For Each item In freeFormFeatureData.ParentItems
                        Select Case item.Value
                            Case EspritConstants.espGraphicObjectType.espSolid
                                UpdateReferenceCount(Of SolidData)(selected, AllSolids, item.Key)
                            Case EspritConstants.espGraphicObjectType.espSTL_Model
                                UpdateReferenceCount(Of STLModelData)(selected, AllSTLModels, item.Key)
                        End Select
                    Next

                ElseIf TypeOf selectedObject Is FeatureSetData Then
                    Dim featureSetData As FeatureSetData = CType(selectedObject, FeatureSetData)
                    For Each item In featureSetData.Items
                        UpdateReferenceCount(selected, item.Key, item.Value)
                    Next
                End If

            ElseIf TypeOf selectedObject Is OperationData Then
                Dim operationData As OperationData = CType(selectedObject, OperationData)
                UpdateReferenceCount(selected, operationData.FeatureKey, operationData.FeatureType)
                For Each toolId In operationData.ToolIds
                    UpdateReferenceCount(Of ToolData)(selected, AllTools, toolId)
                Next
                UpdateReferenceCount(Of WorkCoordinateData)(selected, AllWorkCoordinates, operationData.WorkCoordinateKey)
            End If
        End If
    End Sub

    Private Sub UpdateReferenceCount(selected As Boolean, featureKey As String, featureType As EspritConstants.espGraphicObjectType)
        Select Case featureType
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                UpdateReferenceCount(Of FeatureChainData)(selected, AllFeatureChains, featureKey)
            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                UpdateReferenceCount(Of FeaturePtopData)(selected, AllFeaturePtops, featureKey)
            Case EspritConstants.espGraphicObjectType.espFeatureSet
                UpdateReferenceCount(Of FeatureSetData)(selected, AllFeatureSets, featureKey)
            Case EspritConstants.espGraphicObjectType.espFreeFormFeature
                UpdateReferenceCount(Of FreeFormFeatureData)(selected, AllFreeFormFeatures, featureKey)
            Case EspritConstants.espGraphicObjectType.espDraftConicFeature
                UpdateReferenceCount(Of DraftConicFeatureData)(selected, AllDraftConicFeatures, featureKey)
            Case EspritConstants.espGraphicObjectType.espRuledFeature
                UpdateReferenceCount(Of RuledFeatureData)(selected, AllRuledFeatures, featureKey)
            Case EspritConstants.espGraphicObjectType.espHolesFeature
                UpdateReferenceCount(Of HolesFeatureData)(selected, AllHolesFeatures, featureKey)
            Case EspritConstants.espGraphicObjectType.espTurningFeatureChain
                UpdateReferenceCount(Of TurningFeatureChainData)(selected, AllTurningFeatureChains, featureKey)
        End Select
    End Sub

    Private Sub UpdateReferenceCount(Of T As IMergeSelectable)(selected As Boolean, dictionary As Dictionary(Of String, T), key As String)
        If dictionary Is Nothing Then Exit Sub
        Dim returnData As T = Nothing
        If key IsNot Nothing AndAlso dictionary.TryGetValue(key, returnData) Then
            Dim wasSelected As Boolean = returnData.Selected
            Dim increment As Integer = If(selected, 1, -1)
            returnData.ReferenceCount += increment
            If returnData.Selected <> wasSelected Then
                UpdateReferenceCount(returnData)
            End If
        End If
    End Sub

    Private Sub WriteFeaturePtop(backingStream As IStream, featurePtop As Esprit.IFeaturePtop)
        With featurePtop
            OleUtilities.TryWriteInt32(backingStream, CType(.Key, Integer))
            OleUtilities.TryWriteInt32(backingStream, .Count)
            For i As Integer = 1 To .Count
                With CType(.Item(i), Esprit.Point)
                    OleUtilities.TryWriteDouble(backingStream, .X)
                    OleUtilities.TryWriteDouble(backingStream, .Y)
                    OleUtilities.TryWriteDouble(backingStream, .Z)
                End With
            Next
        End With
    End Sub

    Private Sub WriteOperationToolPath(backingStream As IStream, operation As Esprit.IPartOperation)
        OleUtilities.TryWriteInt32(backingStream, CType(operation.Key, Integer))
        If operation.ToolPath Is Nothing Then
            OleUtilities.TryWriteInt32(backingStream, 0)
        Else
            Dim toolPathItems() As Esprit.ToolPathItem = ToolPathUtilities.GetItemCopyArray(operation.ToolPath)
            OleUtilities.TryWriteInt32(backingStream, toolPathItems.Count)
            For Each TPI In toolPathItems
                OleUtilities.TryWriteInt32(backingStream, TPI.AuxCode)
                OleUtilities.TryWriteInt32(backingStream, TPI.Type)
                For Each data In TPI.ElementData
                    OleUtilities.TryWriteDouble(backingStream, CType(data, Double))
                Next
            Next
        End If
    End Sub

    Private document As Esprit.Document
    Private importFolder As String

    Private Shared ReadOnly InitializedElementData(14) As Double

End Class
