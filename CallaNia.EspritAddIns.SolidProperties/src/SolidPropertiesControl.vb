' Holds the state of a partial Windows Forms UserControl marked as designer-generated: a grid,
' menu items and dialogs declared WithEvents so that any Handles clauses in the class bind to
' them, plus the Esprit document and group it works against and many caches, flags and nullable
' last-seen values. Every field here is only declared, so each reference-type field starts as
' Nothing, each Boolean as False and each nullable as Nothing until other code of the class
' assigns it. Because the class is Partial, its other declarations merge with these into one type
' that shares all of this state.
Imports System.ComponentModel
Imports EspritConstants
Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SolidPropertiesControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets code elsewhere in the same assembly reach these controls, and
    ''' assigning a new instance moves any Handles-bound handlers to that object, while assigning
    ''' Nothing detaches them.
    ''' </summary>
    Friend WithEvents FaceColorsGrid As DataGridView
    Friend WithEvents CreateBoundingBoxMenuItem As ToolStripMenuItem
    Friend WithEvents GridDirectionMenuItem As ToolStripMenuItem
    Friend WithEvents UGridDirectionMenuItem As ToolStripMenuItem
    Friend WithEvents VGridDirectionMenuItem As ToolStripMenuItem
    Friend WithEvents UVGridDirectionMenuItem As ToolStripMenuItem
    Friend WithEvents CreateBoundingSolidMenuItem As ToolStripMenuItem
    Friend WithEvents mnuAlignParentSolidToActivePlane As ToolStripMenuItem
    Friend WithEvents mnuSmash As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator0 As ToolStripSeparator
    Friend WithEvents CreateFacingFeaturesMenuItem As ToolStripMenuItem
    Friend WithEvents mnuCreateFacingFeaturesAllSides As ToolStripMenuItem
    Friend WithEvents mnuCreateFacingFeaturesAllExcepBottom As ToolStripMenuItem
    Friend WithEvents mnuCreateFacingFeaturesTopOnly As ToolStripMenuItem
    Friend WithEvents mnuCenterAxis As ToolStripMenuItem
    Friend WithEvents mnuCenterAxisCreateFeature As ToolStripMenuItem
    Friend WithEvents mnuCenterAxisCreatePlane As ToolStripMenuItem
    Friend WithEvents mnuCenterAxisSmash As ToolStripMenuItem
    Friend WithEvents mnuCenterAxisCreatePlaneWorkPlaneOnly As ToolStripMenuItem
    Friend WithEvents mnuCenterAxisCreatePlaneWithViewPlane As ToolStripMenuItem
    Friend WithEvents mnuCreateWallFeature As ToolStripMenuItem
    Friend WithEvents mnuWithPlaneRotatedAboutX As ToolStripMenuItem
    Friend WithEvents mnuWithPlaneRotatedAboutY As ToolStripMenuItem

    ''' <summary>
    ''' Unlike the block above, these WithEvents fields are Private, so only this class can reassign
    ''' them and rebind their handlers.
    ''' </summary>
    Private WithEvents itemBrowserDialog As ItemBrowserDialog
    Private WithEvents itemBrowserDialogCenterAxisMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateFeature As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateWorkPlane As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateWorkPlaneOnly As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateWorkPlaneWithView As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisSmash As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateBoundingBoxMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateBoundingSolidMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesTopOnly As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesAllSidesMenuItem As ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesAllExceptBottomMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can attach to this document's events,
    ''' whereas the group field below can be handled that way.
    ''' </summary>
    Private document As Esprit.Document
    Friend WithEvents group As Esprit.Group
    Private visualAttributes As Esprit.VisualAttributes
    Private boundingSolidDialog As BoundingSolid

    ''' <summary>
    ''' A List field starts as Nothing, so it must be created before Add, Count or enumeration is
    ''' used on it.
    ''' </summary>
    Private cachedVisualAttributes As List(Of Esprit.VisualAttribute)
    Private cachedActivePlaneName As String
    Private lastSelectedGridItemFrom As GridItemSource
    Private optionsDialog As OptionsDialog

    'Used to store out of bounds percentages, so that it will be consistent when switching between faces:
    Private previousUIncrementPercent As Decimal?
    ''' <summary>
    ''' Decimal? starts as Nothing with HasValue False, which keeps the case of no stored percentage
    ''' apart from an actual 0.
    ''' </summary>
    Private previousVIncrementPercent As Decimal?

    ''' <summary>
    ''' Like the other Dictionary fields, this one is Nothing until created, and reading a key it
    ''' lacks through the indexer throws KeyNotFoundException.
    ''' </summary>
    Private _MainTabIndex As Dictionary(Of String, Integer)
    Private activeFaceData As SolidFaceData
    Private activeFaceSelection As SolidFace
    ''' <summary>
    ''' Color is a structure, so the nullable wrapper is what allows an absent color that differs
    ''' from Color.Empty.
    ''' </summary>
    Private activeFaceSelectionColor As Color?
    Private faceSelectionHistory As BindingList(Of Integer)
    ''' <summary>
    ''' These Boolean fields all start False and only change when some method of the class sets
    ''' them.
    ''' </summary>
    Private ignoreCheckedChanged As Boolean
    Private lastSelectedSolid As Esprit.Solid
    Private groupOnChangeTriggeredByRemove As Boolean
    Private ignoreGroupEvents As Boolean
    Private ignoreNextGroupOnChanged As Boolean
    Private bodyTypesGridFaceColorsColumnIndex As Integer
    Private activeFaceTypesVisualization As List(Of Esprit.VisualAttribute)
    Private allFaceTypeVisualAttributes As List(Of Esprit.VisualAttribute)
    Private faceTypesNeedsRefresh As Boolean
    Private faceTypesVisualizationNeedsRefresh As Boolean
    ''' <summary>
    ''' The array's length is fixed only when it is created; until then the field is Nothing and
    ''' indexing it throws NullReferenceException.
    ''' </summary>
    Private faceTypeVisualizationEnabled As Boolean()
    Private faceTypeMatchingFaceTags As List(Of Integer)
    Private ignoreFaceTypeMatchingFacesSelectedIndexChanged As Boolean
    Private activeFaceColorsVisualization As List(Of Esprit.VisualAttribute)
    Private faceColorsNeedsRefresh As Boolean
    Private lastCellMouseDownRow As Integer
    Private faceColorsColorBoxColumnIndex As Integer
    Private faceColorPaletteData As FaceColorPaletteData
    Private evaluationVisualization As Esprit.VisualAttribute
    Private evaluationNeedsRefresh As Boolean
    ''' <summary>
    ''' IComPoint and IComVector are interface types from the imported EspritGeometryBase namespace,
    ''' so these fields hold object references that stay Nothing until assigned.
    ''' </summary>
    Private evaluationP As IComPoint
    Private evaluationU As IComVector
    Private evaluationV As IComVector
    Private evaluationW As IComVector
    Private ignoreUVChange As Boolean
    ''' <summary>
    ''' Typed as Object, so any member used on it is resolved at run time or needs a cast, and a
    ''' wrong member name fails only when that line runs.
    ''' </summary>
    Private activeCurvatureProperties As Object
    Private analysisOriginVisualization As Esprit.VisualAttribute
    Private analysisVisualization As List(Of Esprit.VisualAttribute)
    Private analysisNeedsRefresh As Boolean
    Private analysisVisualizationVisible As Boolean
    Private WEnabled As Boolean
    Private previousUCoordinateIncrement As Decimal
    Private previousVCoordinateIncrement As Decimal
    Private boundingBoxVisualization As List(Of Esprit.VisualAttribute)
    Private exploreVisualization As Esprit.VisualAttribute
    Private pointItemVisualization As Esprit.VisualAttribute
    Private vectorItemVisualization As Esprit.VisualAttribute
    ''' <summary>
    ''' Two pairs of dictionaries map each SolidEntityType to a string, and every one of them is
    ''' Nothing until created.
    ''' </summary>
    Private _EntityTagTextSafe As Dictionary(Of SolidEntityType, String)
    Private _EntityTagText As Dictionary(Of SolidEntityType, String)
    Private _ExploreDetailsGroupTextSafe As Dictionary(Of SolidEntityType, String)
    Private _ExploreDetailsGroupText As Dictionary(Of SolidEntityType, String)
    Private lastSelectedFaceTag As Integer?
    Private lastSelectedFaceType As SolidSurfaceType?
    Private faceSelectorsDataSourceSet As Boolean
    ''' <summary>
    ''' espViewModeType comes from the imported EspritConstants namespace, and the nullable form
    ''' lets this field hold no mode before one is recorded.
    ''' </summary>
    Private lastViewMode As espViewModeType?
    Private lastBoundingBoxVisualized As BoundingBoxData
    ''' <summary>
    ''' The nullable direction starts as Nothing, so a check on HasValue tells whether any direction
    ''' has been stored yet.
    ''' </summary>
    Private lastBoundingBoxDirection As BoundingBoxDirection?
End Class
End Namespace
