Imports System.IO
Imports System.Runtime.InteropServices.ComTypes
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' The package of a document (export) and the package opened from an .emp file (import): the
''' document reference, the import folder, the lookup tables and item lists, and the features read
''' back from the package's streams.
''' </summary>
Partial Public Class eMergePackage

    ''' <summary>
    ''' Every supported item of the document; the grouped items start selected. Items that others
    ''' refer to are read first, so a selected feature or operation can count its references.
    ''' </summary>
    Public Sub New(document As Esprit.Document)
        Me.document = document
        _SystemUnit = document.SystemUnit
        _SystemUnitDescription = EnumDescriptions.GetUnitTypeDescription(_SystemUnit)
        AllLayers = GetDataDictionary(Of Esprit.ILayer, LayerData)(document.Layers)
        AllWorkPlanes = GetDataDictionary(Of Esprit.IPlane, PlaneData)(GetWorkPlanes())
        AllWorkCoordinates = GetDataDictionary(Of Esprit.WorkCoordinate, WorkCoordinateData)(document.WorkCoordinates)
        AllSolids = GetDataDictionary(Of Esprit.ISolid, SolidData)(document.Solids)
        AllSTLModels = GetDataDictionary(Of Esprit.ISTL_Model, STLModelData)(GetSTLModels())
        AllTools = GetDataDictionary(Of EspritTechnology.ITool, ToolData)(If(CType(document.Tools, IEnumerable), {}))
        AllDraftConicFeatures = GetFeatures(Of Esprit.IDraftConicFeature, DraftConicFeatureData)(document.DraftConicFeatures)
        AllFeatureChains = GetFeatures(Of Esprit.IFeatureChain, FeatureChainData)(document.FeatureChains)
        AllFeaturePtops = GetFeatures(Of Esprit.IFeaturePtop, FeaturePtopData)(document.FeaturePtops)
        AllRuledFeatures = GetFeatures(Of Esprit.IRuledFeature, RuledFeatureData)(document.RuledFeatures)
        AllHolesFeatures = GetFeatures(Of Esprit.IHolesFeature, HolesFeatureData)(document.HolesFeatures)
        AllTurningFeatureChains = GetFeatures(Of Esprit.ITurningFeatureChain, TurningFeatureChainData)(document.TurningFeatureChains)
        AllFreeFormFeatures = GetFeatures(Of Esprit.IFreeFormFeature, FreeFormFeatureData)(document.FreeFormFeatures)
        AllFeatureSets = GetFeatures(Of Esprit.IFeatureSet, FeatureSetData)(document.FeatureSets)
        AllOperations = GetDataDictionary(Of Esprit.IPartOperation, OperationData)(document.PartOperations)

        DraftConicFeatures = AllDraftConicFeatures.Values.ToList
        FeatureChains = AllFeatureChains.Values.ToList
        FeaturePtops = AllFeaturePtops.Values.ToList
        FeatureSets = AllFeatureSets.Values.ToList
        FreeFormFeatures = AllFreeFormFeatures.Values.ToList
        Layers = AllLayers.Values.ToList
        Operations = AllOperations.Values.ToList
        RuledFeatures = AllRuledFeatures.Values.ToList
        Solids = AllSolids.Values.ToList
        STLModels = AllSTLModels.Values.ToList
        Tools = AllTools.Values.ToList
        WorkPlanes = AllWorkPlanes.Values.ToList
        WorkCoordinates = AllWorkCoordinates.Values.ToList
        HolesFeatures = AllHolesFeatures.Values.ToList
        TurningFeatureChains = AllTurningFeatureChains.Values.ToList
        GetSelected()
    End Sub

    ''' <summary>
    ''' Unpacks the package (cabinet or ZIP) into a temporary folder and reads its master data for
    ''' a merge into the document. Nothing for an empty archive, False when it cannot be read.
    ''' </summary>
    Friend Shared Function TryOpen(document As Esprit.Document, fileName As String, ByRef returnPackage As eMergePackage) As Boolean?
        returnPackage = Nothing
        Try
            Dim isCab As Boolean = CabinetUtilities.IsCabFile(fileName)
            If New FileInfo(fileName).Length <= If(isCab, EmptyCabLength, EmptyZipLength) Then Return Nothing

            Dim folder As String = Nothing
            If Not DirectoryUtilities.TryGetTempFolder(folder) Then Return False
            If Not If(isCab, CabinetUtilities.TryUnpackArchive(fileName, folder), ZipUtilities.Unzip(fileName, folder)) Then Return False

            ' Packages with long technology strings carry the string quota they need.
            Dim maxStringContentLength As Integer = eMergeQuotas.DefaultMaxStringContentLength
            Dim quotas As eMergeQuotas = Nothing
            If SerializationUtilities.TryReadXml(Path.Combine(folder, QuotasFileName), quotas) Then
                maxStringContentLength = Math.Max(maxStringContentLength, quotas.MaxStringContentLength)
            End If
            Dim package As eMergePackage = Nothing
            If Not SerializationUtilities.TryReadXml(Path.Combine(folder, MasterDataFileName), package, maxStringContentLength) Then Return False

            package.document = document
            package.importFolder = folder
            package.FillFromSelected()
            returnPackage = package
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A package read from a file holds only the selected items: they become the item lists, and
    ''' the lookup tables are built from them.
    ''' </summary>
    Private Sub FillFromSelected()
        DraftConicFeatures = SelectedDraftConicFeatures
        FeatureChains = SelectedFeatureChains
        FeaturePtops = SelectedFeaturePtops
        FeatureSets = SelectedFeatureSets
        FreeFormFeatures = SelectedFreeFormFeatures
        Layers = SelectedLayers
        Operations = SelectedOperations
        RuledFeatures = SelectedRuledFeatures
        STLModels = SelectedSTLModels
        Tools = SelectedTools
        WorkPlanes = SelectedWorkPlanes
        WorkCoordinates = SelectedWorkCoordinates
        HolesFeatures = SelectedHolesFeatures
        TurningFeatureChains = SelectedTurningFeatureChains

        AllDraftConicFeatures = ToDictionary(DraftConicFeatures)
        AllFeatureChains = ToDictionary(FeatureChains)
        AllFeaturePtops = ToDictionary(FeaturePtops)
        AllFeatureSets = ToDictionary(FeatureSets)
        AllFreeFormFeatures = ToDictionary(FreeFormFeatures)
        AllLayers = ToDictionary(Layers)
        AllOperations = ToDictionary(Operations)
        AllRuledFeatures = ToDictionary(RuledFeatures)
        AllSolids = ToDictionary(Solids)
        AllSTLModels = ToDictionary(STLModels)
        AllTools = ToDictionary(Tools)
        AllWorkPlanes = ToDictionary(WorkPlanes)
        AllWorkCoordinates = ToDictionary(WorkCoordinates)
        AllHolesFeatures = ToDictionary(HolesFeatures)
        AllTurningFeatureChains = ToDictionary(TurningFeatureChains)
        GetSelected()
    End Sub

    Private Shared Function ToDictionary(Of TData As IMergeSelectable)(items As List(Of TData)) As Dictionary(Of String, TData)
        Dim dataDictionary As New Dictionary(Of String, TData)
        For Each item In items
            If Not dataDictionary.ContainsKey(item.Key) Then dataDictionary.Add(item.Key, item)
        Next
        Return dataDictionary
    End Function

    ''' <summary>
    ''' Reads the features of a package stream (count, then key and feature for each), adds those
    ''' to be merged to the document, and sets their data, plane and work coordinate.
    ''' </summary>
    Private Function TryReadFeatures(Of T As Esprit.IFeature, TData As {IFeatureData(Of T, TData), New})(fileName As String, dataDictionary As Dictionary(Of String, TData), returnMergedItems As Esprit.SelectionSet) As Boolean
        Dim merged As List(Of TData) = ReadFeatures(Of T, TData)(fileName, dataDictionary)
        For Each featureData In merged
            returnMergedItems.Add(featureData.GraphicObject)
            TrySetPlane(Of T, TData)(featureData)
            TrySetWorkCoordinate(Of T, TData)(featureData)
        Next
        Return merged.Any
    End Function

    ''' <summary>The same as TryReadFeatures for features without plane or work coordinate.</summary>
    Private Function TryReadFeaturesBase(Of T As Esprit.IFeature, TData As {IFeatureDataBase(Of T, TData), New})(fileName As String, dataDictionary As Dictionary(Of String, TData)) As Boolean
        Return ReadFeatures(Of T, TData)(fileName, dataDictionary).Any
    End Function

    Private Function ReadFeatures(Of T As Esprit.IFeature, TData As {IFeatureDataBase(Of T, TData), New})(fileName As String, dataDictionary As Dictionary(Of String, TData)) As List(Of TData)
        Dim merged As New List(Of TData)
        Dim backingStream As IStream = Nothing
        If Not File.Exists(fileName) OrElse Not OleUtilities.TryOpenRead(fileName, backingStream) Then Return merged

        Dim featureCount As Integer? = OleUtilities.TryReadInt32(backingStream)
        For i As Integer = 1 To featureCount.GetValueOrDefault
            Dim key As Integer? = OleUtilities.TryReadInt32(backingStream)
            Dim comFeature As EspritFeatures.ComFeature = Nothing
            If Not key.HasValue OrElse Not OleUtilities.TryReadFeature(backingStream, comFeature) Then Exit For
            Dim featureData As TData = Nothing
            If dataDictionary.TryGetValue(key.Value.ToString, featureData) AndAlso (_SelectAll OrElse featureData.Selected) Then
                Dim feature As T = DirectCast(CObj(document.GraphicsCollection.AddFeature(comFeature)), T)
                featureData.CopyTo(feature)
                merged.Add(featureData)
            End If
        Next
        System.Runtime.InteropServices.Marshal.ReleaseComObject(backingStream)
        Return merged
    End Function

End Class
