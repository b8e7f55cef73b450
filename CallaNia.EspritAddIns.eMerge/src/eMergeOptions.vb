' Supplies resource-backed attribute classes, the shared default display options and two sets of
' read-only counts for an eMergePackage. The three attribute classes only point their base
' attributes at this project's resource manager, so ids given to them, such as on the count
' properties below, are looked up in this project's resources. eMergePackageTotalCounts and
' eMergePackageItemCounts keep a reference to one package and compute each value on demand from
' its collections. They read the full collections when SelectAll is set and the selected ones
' otherwise. Nothing is cached, so a count reflects the package at the moment it is read.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Friend NotInheritable Class CategoryResourceAttribute : Inherits AnnexLibraries.EspritFieldMarshals.CategoryResourceAttribute
    ''' <summary>
    ''' An omitted prefixWithTab is Nothing, which for Boolean means False, and both arguments pass
    ''' unchanged to the base constructor.
    ''' </summary>
    Public Sub New(categoryResourceId As String, Optional prefixWithTab As Boolean = Nothing)
        MyBase.New(categoryResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            ' This override is the only thing the class adds, making resource ids resolve against
            ' this project's generated resources.
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property
End Class
''' <summary>
''' Follows the same pattern as CategoryResourceAttribute, for description text.
''' </summary>
Friend NotInheritable Class DescriptionResourceAttribute : Inherits AnnexLibraries.EspritFieldMarshals.DescriptionResourceAttribute
    Public Sub New(descriptionResourceId As String, Optional prefixWithTab As Boolean = Nothing)
        MyBase.New(descriptionResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property
End Class
''' <summary>
''' Follows the same pattern again, for display names, and is the attribute used on the count
''' properties below.
''' </summary>
Friend NotInheritable Class DisplayNameResourceAttribute : Inherits AnnexLibraries.EspritFieldMarshals.DisplayNameResourceAttribute
    Public Sub New(displayNameResourceId As String, Optional prefixWithTab As Boolean = Nothing)
        MyBase.New(displayNameResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property
End Class

''' <summary>
''' This module manages the default eMergeOptions instance.
''' </summary>
Friend Module DefaultMergeOptionsProvider

    ''' <summary>
    ''' The default display options.
    ''' </summary>
    Public ReadOnly Property DefaultDisplayOptions As eMergeOptions
        Get
            ' Both properties hand out the one instance created when the module initializes, so a
            ' change made through either is seen through the other.
            Return DefaultMergeOptions
        End Get
    End Property

    ''' <summary>
    ''' Gets the default eMerge options
    ''' </summary>
    ''' <value>The default options.</value>
    Public ReadOnly Property DefaultMergeOptions As New eMergeOptions

End Module

''' <summary>
''' This class stores information which controls how eMerge data is displayed in the UI.
''' </summary>
Public Class eMergeOptions

    Inherits CallaNia.AnnexLibraries.EspritFieldMarshals.DisplayOptions

    ''' <summary>
    ''' Initializes a new instance of the <see cref="eMergeOptions"/> class.
    ''' </summary>
    Sub New()

        MyBase.New()

    End Sub

End Class

<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class eMergePackageTotalCounts

    ''' <summary>
    ''' Every property dereferences this, so a package must be supplied. The counts follow later
    ''' changes to that package's collections and its SelectAll flag.
    ''' </summary>
    Private ReadOnly parent As eMergePackage
    Public Sub New(parentPackage As eMergePackage)
        parent = parentPackage

    End Sub

#Region "COMPUTED DATA MEMBERS"

    <DisplayNameResource("AllSelectedFeatures", False)>
    Public ReadOnly Property SelectedFeatureCount As Integer
        Get
            Dim count As Integer

            ' SelectAll switches between every collection and the selected subsets, and the eight
            ' feature kinds are summed. For example, with SelectAll False, 2 selected feature
            ' chains and 3 selected holes features give 5.
            If parent.SelectAll Then
                count = parent.DraftConicFeatures.Count + parent.FeatureChains.Count + parent.FeaturePtops.Count _
                + parent.FeatureSets.Count + parent.FreeFormFeatures.Count + parent.RuledFeatures.Count + parent.HolesFeatures.Count _
                + parent.TurningFeatureChains.Count

            Else
                count = parent.SelectedDraftConicFeatures.Count + parent.SelectedFeatureChains.Count + parent.SelectedFeaturePtops.Count _
                + parent.SelectedFeatureSets.Count + parent.SelectedFreeFormFeatures.Count + parent.SelectedRuledFeatures.Count + parent.SelectedHolesFeatures.Count _
                + parent.SelectedTurningFeatureChains.Count

            End If

            Return count

        End Get
    End Property

    <DisplayNameResource("AllSelectedItems", False)>
    Public ReadOnly Property SelectedItemCount As Integer
        Get
            Dim count As Integer

            If parent.SelectAll Then
                ' Reusing SelectedFeatureCount applies the same SelectAll choice to both parts,
                ' and the seven non-feature kinds are added on top. Continuing the example, 1
                ' selected layer and 4 selected tools raise the total to 10.
                count = SelectedFeatureCount + parent.Layers.Count + parent.Operations.Count + parent.Solids.Count _
                + parent.STLModels.Count + parent.Tools.Count + parent.WorkCoordinates.Count _
                + parent.WorkPlanes.Count

            Else
                count = SelectedFeatureCount + parent.SelectedLayers.Count + parent.SelectedOperations.Count + parent.SelectedSolids.Count _
                + parent.SelectedSTLModels.Count + parent.SelectedTools.Count + parent.SelectedWorkCoordinates.Count _
                + parent.SelectedWorkPlanes.Count

            End If

            Return count

        End Get
    End Property

#End Region

End Class

<TypeConverter(GetType(TypeConverters.ExpandableProperty))>
Public Class eMergePackageItemCounts

    Private ReadOnly parent As eMergePackage
    Public Sub New(parentPackage As eMergePackage)
        ' Holds the same kind of package reference as eMergePackageTotalCounts, and each count
        ' here is computed on demand from it.
        parent = parentPackage

    End Sub

#Region "COMPUTED DATA MEMBERS"

    <DisplayNameResource("DraftConicFeatures", False)>
    Public ReadOnly Property SelectedDraftConicFeatureCount As Integer
        Get
            ' Each of the fifteen per-kind counts here uses the same SelectAll rule as
            ' eMergePackageTotalCounts. Together they add up to its SelectedItemCount, and the
            ' eight feature kinds add up to its SelectedFeatureCount, so a new collection kind
            ' must be added in both classes to keep the sums matching.
            Return If(parent.SelectAll, parent.DraftConicFeatures.Count, parent.SelectedDraftConicFeatures.Count)

        End Get
    End Property

    <DisplayNameResource("FeatureChains", False)>
    Public ReadOnly Property SelectedFeatureChainCount As Integer
        Get
            Return If(parent.SelectAll, parent.FeatureChains.Count, parent.SelectedFeatureChains.Count)

        End Get
    End Property

    <DisplayNameResource("FeaturePtops", False)>
    Public ReadOnly Property SelectedFeaturePtopCount As Integer
        Get
            Return If(parent.SelectAll, parent.FeaturePtops.Count, parent.SelectedFeaturePtops.Count)

        End Get
    End Property

    <DisplayNameResource("FeatureSets", False)>
    Public ReadOnly Property SelectedFeatureSetCount As Integer
        Get
            Return If(parent.SelectAll, parent.FeatureSets.Count, parent.SelectedFeatureSets.Count)

        End Get
    End Property

    <DisplayNameResource("FreeFormFeatures", False)>
    Public ReadOnly Property SelectedFreeFormFeatureCount As Integer
        Get
            Return If(parent.SelectAll, parent.FreeFormFeatures.Count, parent.SelectedFreeFormFeatures.Count)

        End Get
    End Property

    <DisplayNameResource("HolesFeatures", False)>
    Public ReadOnly Property SelectedHolesFeatureCount As Integer
        Get
            Return If(parent.SelectAll, parent.HolesFeatures.Count, parent.SelectedHolesFeatures.Count)

        End Get
    End Property

    <DisplayNameResource("Layers", False)>
    Public ReadOnly Property SelectedLayerCount As Integer
        Get
            ' Layers is one of the seven kinds that SelectedItemCount includes but
            ' SelectedFeatureCount does not.
            Return If(parent.SelectAll, parent.Layers.Count, parent.SelectedLayers.Count)

        End Get
    End Property

    <DisplayNameResource("Operations", False)>
    Public ReadOnly Property SelectedOperationCount As Integer
        Get
            Return If(parent.SelectAll, parent.Operations.Count, parent.SelectedOperations.Count)

        End Get
    End Property

    <DisplayNameResource("RuledFeatures", False)>
    Public ReadOnly Property SelectedRuledFeatureCount As Integer
        Get
            Return If(parent.SelectAll, parent.RuledFeatures.Count, parent.SelectedRuledFeatures.Count)

        End Get
    End Property

    <DisplayNameResource("Solids", False)>
    Public ReadOnly Property SelectedSolidCount As Integer
        Get
            Return If(parent.SelectAll, parent.Solids.Count, parent.SelectedSolids.Count)

        End Get
    End Property

    <DisplayNameResource("STLModels", False)>
    Public ReadOnly Property SelectedSTLModelCount As Integer
        Get
            Return If(parent.SelectAll, parent.STLModels.Count, parent.SelectedSTLModels.Count)

        End Get
    End Property

    <DisplayNameResource("Tools", False)>
    Public ReadOnly Property SelectedToolCount As Integer
        Get
            Return If(parent.SelectAll, parent.Tools.Count, parent.SelectedTools.Count)

        End Get
    End Property

    <DisplayNameResource("TurningFeatureChains", False)>
    Public ReadOnly Property SelectedTurningFeatureChainCount As Integer
        Get
            ' Turning feature chains count as a feature kind in the totals, although the
            ' properties here are listed by name rather than grouped.
            Return If(parent.SelectAll, parent.TurningFeatureChains.Count, parent.SelectedTurningFeatureChains.Count)

        End Get
    End Property

    <DisplayNameResource("WorkPlanes", False)>
    Public ReadOnly Property SelectedWorkPlaneCount As Integer
        Get
            Return If(parent.SelectAll, parent.WorkPlanes.Count, parent.SelectedWorkPlanes.Count)

        End Get
    End Property

    <DisplayNameResource("WorkCoordinates", False)>
    Public ReadOnly Property SelectedWorkCoordinateCount As Integer
        Get
            ' Work coordinates are a non-feature kind, so this value reaches SelectedItemCount
            ' only.
            Return If(parent.SelectAll, parent.WorkCoordinates.Count, parent.SelectedWorkCoordinates.Count)

        End Get
    End Property

#End Region

End Class
