Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CallaNia.EspritAddIns.SolidProperties.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInDescription() As String
            Get
                Return ResourceManager.GetString("AddInDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInDescriptionEspritEdge() As String
            Get
                Return ResourceManager.GetString("AddInDescriptionEspritEdge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddInFriendlyName() As String
            Get
                Return ResourceManager.GetString("AddInFriendlyName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AddStockToWorkpiece() As String
            Get
                Return ResourceManager.GetString("AddStockToWorkpiece", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdjacentEdges() As String
            Get
                Return ResourceManager.GetString("AdjacentEdges", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AdjacentFaces() As String
            Get
                Return ResourceManager.GetString("AdjacentFaces", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AnalysisGrid() As String
            Get
                Return ResourceManager.GetString("AnalysisGrid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property AspectRatio() As String
            Get
                Return ResourceManager.GetString("AspectRatio", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property backward() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backward", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyColor() As String
            Get
                Return ResourceManager.GetString("BodyColor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyDetails() As String
            Get
                Return ResourceManager.GetString("BodyDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyGeneralInformation() As String
            Get
                Return ResourceManager.GetString("BodyGeneralInformation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTag() As String
            Get
                Return ResourceManager.GetString("BodyTag", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyType() As String
            Get
                Return ResourceManager.GetString("BodyType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTypeAcorn() As String
            Get
                Return ResourceManager.GetString("BodyTypeAcorn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTypeGeneral() As String
            Get
                Return ResourceManager.GetString("BodyTypeGeneral", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTypeMinimum() As String
            Get
                Return ResourceManager.GetString("BodyTypeMinimum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTypeSheet() As String
            Get
                Return ResourceManager.GetString("BodyTypeSheet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTypeSolid() As String
            Get
                Return ResourceManager.GetString("BodyTypeSolid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTypeUnknown() As String
            Get
                Return ResourceManager.GetString("BodyTypeUnknown", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BodyTypeWire() As String
            Get
                Return ResourceManager.GetString("BodyTypeWire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingBox() As String
            Get
                Return ResourceManager.GetString("BoundingBox", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingBoxCenter() As String
            Get
                Return ResourceManager.GetString("BoundingBoxCenter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidFacingFeaturesNone() As String
            Get
                Return ResourceManager.GetString("BoundingSolidFacingFeaturesNone", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidMarginsNone() As String
            Get
                Return ResourceManager.GetString("BoundingSolidMarginsNone", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidMarginsPerAxis() As String
            Get
                Return ResourceManager.GetString("BoundingSolidMarginsPerAxis", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidMarginsPerSide() As String
            Get
                Return ResourceManager.GetString("BoundingSolidMarginsPerSide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidMarginsUniform() As String
            Get
                Return ResourceManager.GetString("BoundingSolidMarginsUniform", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidMarginsUniformXY() As String
            Get
                Return ResourceManager.GetString("BoundingSolidMarginsUniformXY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidName() As String
            Get
                Return ResourceManager.GetString("BoundingSolidName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidUnableToCreate() As String
            Get
                Return ResourceManager.GetString("BoundingSolidUnableToCreate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BoundingSolidUnableToCreateEspritEdge() As String
            Get
                Return ResourceManager.GetString("BoundingSolidUnableToCreateEspritEdge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BrowsableItems() As String
            Get
                Return ResourceManager.GetString("BrowsableItems", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CADFile() As String
            Get
                Return ResourceManager.GetString("CADFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Center() As String
            Get
                Return ResourceManager.GetString("Center", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CenterAxis() As String
            Get
                Return ResourceManager.GetString("CenterAxis", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CenterView() As String
            Get
                Return ResourceManager.GetString("CenterView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateBoundingBox() As String
            Get
                Return ResourceManager.GetString("CreateBoundingBox", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateBoundingSolid() As String
            Get
                Return ResourceManager.GetString("CreateBoundingSolid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateBoxCenter() As String
            Get
                Return ResourceManager.GetString("CreateBoxCenter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateFacingFeatures() As String
            Get
                Return ResourceManager.GetString("CreateFacingFeatures", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreatePlaneNameFormat() As String
            Get
                Return ResourceManager.GetString("CreatePlaneNameFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateSideCenters() As String
            Get
                Return ResourceManager.GetString("CreateSideCenters", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateWallFeatureFeatureName() As String
            Get
                Return ResourceManager.GetString("CreateWallFeatureFeatureName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateWallFeatureRotateXPlaneName() As String
            Get
                Return ResourceManager.GetString("CreateWallFeatureRotateXPlaneName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property CreateWallFeatureRotateYPlaneName() As String
            Get
                Return ResourceManager.GetString("CreateWallFeatureRotateYPlaneName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Curvature() As String
            Get
                Return ResourceManager.GetString("Curvature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Diameter() As String
            Get
                Return ResourceManager.GetString("Diameter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DraftAngle() As String
            Get
                Return ResourceManager.GetString("DraftAngle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgeDetails() As String
            Get
                Return ResourceManager.GetString("EdgeDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgeGeometry() As String
            Get
                Return ResourceManager.GetString("EdgeGeometry", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgesAdjacentToVertexTagged() As String
            Get
                Return ResourceManager.GetString("EdgesAdjacentToVertexTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgesOnFace() As String
            Get
                Return ResourceManager.GetString("EdgesOnFace", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgesOnFaceTagged() As String
            Get
                Return ResourceManager.GetString("EdgesOnFaceTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgesOnLoop() As String
            Get
                Return ResourceManager.GetString("EdgesOnLoop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgesOnLoopTagged() As String
            Get
                Return ResourceManager.GetString("EdgesOnLoopTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EdgeTag() As String
            Get
                Return ResourceManager.GetString("EdgeTag", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EndBlendRadiusU() As String
            Get
                Return ResourceManager.GetString("EndBlendRadiusU", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EndBlendRadiusV() As String
            Get
                Return ResourceManager.GetString("EndBlendRadiusV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EndRadius() As String
            Get
                Return ResourceManager.GetString("EndRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EulerAngles() As String
            Get
                Return ResourceManager.GetString("EulerAngles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property EvaluationPoint() As String
            Get
                Return ResourceManager.GetString("EvaluationPoint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceColor() As String
            Get
                Return ResourceManager.GetString("FaceColor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceColors() As String
            Get
                Return ResourceManager.GetString("FaceColors", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceCount() As String
            Get
                Return ResourceManager.GetString("FaceCount", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceDetails() As String
            Get
                Return ResourceManager.GetString("FaceDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceEvaluation() As String
            Get
                Return ResourceManager.GetString("FaceEvaluation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceLimits() As String
            Get
                Return ResourceManager.GetString("FaceLimits", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacesAdjacentToEdgeTagged() As String
            Get
                Return ResourceManager.GetString("FacesAdjacentToEdgeTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacesAdjacentToFaceTagged() As String
            Get
                Return ResourceManager.GetString("FacesAdjacentToFaceTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacesAdjacentToLoopTagged() As String
            Get
                Return ResourceManager.GetString("FacesAdjacentToLoopTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacesAdjacentToVertexTagged() As String
            Get
                Return ResourceManager.GetString("FacesAdjacentToVertexTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacesOnBody() As String
            Get
                Return ResourceManager.GetString("FacesOnBody", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacesOnBodyTagged() As String
            Get
                Return ResourceManager.GetString("FacesOnBodyTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTag() As String
            Get
                Return ResourceManager.GetString("FaceTag", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeBlend() As String
            Get
                Return ResourceManager.GetString("FaceTypeBlend", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeCone() As String
            Get
                Return ResourceManager.GetString("FaceTypeCone", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeCylinder() As String
            Get
                Return ResourceManager.GetString("FaceTypeCylinder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeDetails() As String
            Get
                Return ResourceManager.GetString("FaceTypeDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeDetailsTagged() As String
            Get
                Return ResourceManager.GetString("FaceTypeDetailsTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeNurb() As String
            Get
                Return ResourceManager.GetString("FaceTypeNurb", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeOffset() As String
            Get
                Return ResourceManager.GetString("FaceTypeOffset", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypePlane() As String
            Get
                Return ResourceManager.GetString("FaceTypePlane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeSphere() As String
            Get
                Return ResourceManager.GetString("FaceTypeSphere", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeSpun() As String
            Get
                Return ResourceManager.GetString("FaceTypeSpun", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeSwept() As String
            Get
                Return ResourceManager.GetString("FaceTypeSwept", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeTorus() As String
            Get
                Return ResourceManager.GetString("FaceTypeTorus", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FaceTypeUnknown() As String
            Get
                Return ResourceManager.GetString("FaceTypeUnknown", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureNameBack() As String
            Get
                Return ResourceManager.GetString("FacingFeatureNameBack", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureNameBottom() As String
            Get
                Return ResourceManager.GetString("FacingFeatureNameBottom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureNameDefault() As String
            Get
                Return ResourceManager.GetString("FacingFeatureNameDefault", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureNameFront() As String
            Get
                Return ResourceManager.GetString("FacingFeatureNameFront", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureNameLeft() As String
            Get
                Return ResourceManager.GetString("FacingFeatureNameLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureNameRight() As String
            Get
                Return ResourceManager.GetString("FacingFeatureNameRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureNameTop() As String
            Get
                Return ResourceManager.GetString("FacingFeatureNameTop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeaturesAllExceptBottom() As String
            Get
                Return ResourceManager.GetString("FacingFeaturesAllExceptBottom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeaturesAllSides() As String
            Get
                Return ResourceManager.GetString("FacingFeaturesAllSides", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeatureSetName() As String
            Get
                Return ResourceManager.GetString("FacingFeatureSetName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FacingFeaturesTopOnly() As String
            Get
                Return ResourceManager.GetString("FacingFeaturesTopOnly", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FirstCorner() As String
            Get
                Return ResourceManager.GetString("FirstCorner", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FitView() As String
            Get
                Return ResourceManager.GetString("FitView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property forward() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("forward", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property General() As String
            Get
                Return ResourceManager.GetString("General", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Geometry() As String
            Get
                Return ResourceManager.GetString("Geometry", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property HelpMenuItemText() As String
            Get
                Return ResourceManager.GetString("HelpMenuItemText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property HideVisualization() As String
            Get
                Return ResourceManager.GetString("HideVisualization", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Identification() As String
            Get
                Return ResourceManager.GetString("Identification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Identity() As String
            Get
                Return ResourceManager.GetString("Identity", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property IsBody() As String
            Get
                Return ResourceManager.GetString("IsBody", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property IsClosed() As String
            Get
                Return ResourceManager.GetString("IsClosed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property IsEdge() As String
            Get
                Return ResourceManager.GetString("IsEdge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property IsFace() As String
            Get
                Return ResourceManager.GetString("IsFace", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property IsLoop() As String
            Get
                Return ResourceManager.GetString("IsLoop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property IsVertex() As String
            Get
                Return ResourceManager.GetString("IsVertex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ItemBrowserDialogText() As String
            Get
                Return ResourceManager.GetString("ItemBrowserDialogText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LayerName() As String
            Get
                Return ResourceManager.GetString("LayerName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Length() As String
            Get
                Return ResourceManager.GetString("Length", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LengthInch() As String
            Get
                Return ResourceManager.GetString("LengthInch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LengthMetric() As String
            Get
                Return ResourceManager.GetString("LengthMetric", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoopDetails() As String
            Get
                Return ResourceManager.GetString("LoopDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoopsContaining() As String
            Get
                Return ResourceManager.GetString("LoopsContaining", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoopsContainingEdgeTagged() As String
            Get
                Return ResourceManager.GetString("LoopsContainingEdgeTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoopsContainingVertexTagged() As String
            Get
                Return ResourceManager.GetString("LoopsContainingVertexTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoopsOnFace() As String
            Get
                Return ResourceManager.GetString("LoopsOnFace", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoopsOnFaceTagged() As String
            Get
                Return ResourceManager.GetString("LoopsOnFaceTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoopTag() As String
            Get
                Return ResourceManager.GetString("LoopTag", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LowerInterval() As String
            Get
                Return ResourceManager.GetString("LowerInterval", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MajorDiameter() As String
            Get
                Return ResourceManager.GetString("MajorDiameter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MajorRadius() As String
            Get
                Return ResourceManager.GetString("MajorRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MatchingFacesOfTypeGroupText() As String
            Get
                Return ResourceManager.GetString("MatchingFacesOfTypeGroupText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Max() As String
            Get
                Return ResourceManager.GetString("Max", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MaximumCurvature() As String
            Get
                Return ResourceManager.GetString("MaximumCurvature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MaximumRadius() As String
            Get
                Return ResourceManager.GetString("MaximumRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Min() As String
            Get
                Return ResourceManager.GetString("Min", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MinimumCurvature() As String
            Get
                Return ResourceManager.GetString("MinimumCurvature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MinimumRadius() As String
            Get
                Return ResourceManager.GetString("MinimumRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MinorDiameter() As String
            Get
                Return ResourceManager.GetString("MinorDiameter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property MinorRadius() As String
            Get
                Return ResourceManager.GetString("MinorRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property NormalVector() As String
            Get
                Return ResourceManager.GetString("NormalVector", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OptionsMenuItemText() As String
            Get
                Return ResourceManager.GetString("OptionsMenuItemText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OriginP() As String
            Get
                Return ResourceManager.GetString("OriginP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PercentIncrement() As String
            Get
                Return ResourceManager.GetString("PercentIncrement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PhysicalProperties() As String
            Get
                Return ResourceManager.GetString("PhysicalProperties", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PhysicalPropertiesArea() As String
            Get
                Return ResourceManager.GetString("PhysicalPropertiesArea", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PhysicalPropertiesClickToCalculate() As String
            Get
                Return ResourceManager.GetString("PhysicalPropertiesClickToCalculate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PhysicalPropertiesGravityPoint() As String
            Get
                Return ResourceManager.GetString("PhysicalPropertiesGravityPoint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PhysicalPropertiesMass() As String
            Get
                Return ResourceManager.GetString("PhysicalPropertiesMass", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PhysicalPropertiesMomentOfInertia() As String
            Get
                Return ResourceManager.GetString("PhysicalPropertiesMomentOfInertia", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PhysicalPropertiesVolume() As String
            Get
                Return ResourceManager.GetString("PhysicalPropertiesVolume", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Radius() As String
            Get
                Return ResourceManager.GetString("Radius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Range() As String
            Get
                Return ResourceManager.GetString("Range", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property RotaryAngles() As String
            Get
                Return ResourceManager.GetString("RotaryAngles", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SameSenseAsCurve() As String
            Get
                Return ResourceManager.GetString("SameSenseAsCurve", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SameSenseAsSurface() As String
            Get
                Return ResourceManager.GetString("SameSenseAsSurface", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SecondCorner() As String
            Get
                Return ResourceManager.GetString("SecondCorner", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectBody() As String
            Get
                Return ResourceManager.GetString("SelectBody", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectedFace() As String
            Get
                Return ResourceManager.GetString("SelectedFace", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectedFacesTypeDetails() As String
            Get
                Return ResourceManager.GetString("SelectedFacesTypeDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectFace() As String
            Get
                Return ResourceManager.GetString("SelectFace", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectFacesForTypeDetails() As String
            Get
                Return ResourceManager.GetString("SelectFacesForTypeDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectFaceToEvaluate() As String
            Get
                Return ResourceManager.GetString("SelectFaceToEvaluate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SelectionArrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelectionArrow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SelectSolidOrSubElementToExplore() As String
            Get
                Return ResourceManager.GetString("SelectSolidOrSubElementToExplore", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ShowVisualization() As String
            Get
                Return ResourceManager.GetString("ShowVisualization", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SlantLength() As String
            Get
                Return ResourceManager.GetString("SlantLength", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SmashMenuItemText() As String
            Get
                Return ResourceManager.GetString("SmashMenuItemText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SmashNormals() As String
            Get
                Return ResourceManager.GetString("SmashNormals", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SolidKey() As String
            Get
                Return ResourceManager.GetString("SolidKey", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property SolidProperties() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SolidProperties", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SolidsTabCaption() As String
            Get
                Return ResourceManager.GetString("SolidsTabCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SpunAngle() As String
            Get
                Return ResourceManager.GetString("SpunAngle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StartBlendRadiusU() As String
            Get
                Return ResourceManager.GetString("StartBlendRadiusU", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StartBlendRadiusV() As String
            Get
                Return ResourceManager.GetString("StartBlendRadiusV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property StartRadius() As String
            Get
                Return ResourceManager.GetString("StartRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SubElement() As String
            Get
                Return ResourceManager.GetString("SubElement", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Tag() As String
            Get
                Return ResourceManager.GetString("Tag", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property U() As String
            Get
                Return ResourceManager.GetString("U", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property UCurvature() As String
            Get
                Return ResourceManager.GetString("UCurvature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property UnitCubeInch() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("UnitCubeInch", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property UnitCubeMetric() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("UnitCubeMetric", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property UpperInterval() As String
            Get
                Return ResourceManager.GetString("UpperInterval", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property URadius() As String
            Get
                Return ResourceManager.GetString("URadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property UVector() As String
            Get
                Return ResourceManager.GetString("UVector", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property V() As String
            Get
                Return ResourceManager.GetString("V", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VCurvature() As String
            Get
                Return ResourceManager.GetString("VCurvature", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VertexDetails() As String
            Get
                Return ResourceManager.GetString("VertexDetails", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VertexTag() As String
            Get
                Return ResourceManager.GetString("VertexTag", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnBody() As String
            Get
                Return ResourceManager.GetString("VerticesOnBody", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnBodyTagged() As String
            Get
                Return ResourceManager.GetString("VerticesOnBodyTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnEdge() As String
            Get
                Return ResourceManager.GetString("VerticesOnEdge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnEdgeTagged() As String
            Get
                Return ResourceManager.GetString("VerticesOnEdgeTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnFace() As String
            Get
                Return ResourceManager.GetString("VerticesOnFace", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnFaceTagged() As String
            Get
                Return ResourceManager.GetString("VerticesOnFaceTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnLoop() As String
            Get
                Return ResourceManager.GetString("VerticesOnLoop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VerticesOnLoopTagged() As String
            Get
                Return ResourceManager.GetString("VerticesOnLoopTagged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VisualizationColors() As String
            Get
                Return ResourceManager.GetString("VisualizationColors", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VisualizationWeights() As String
            Get
                Return ResourceManager.GetString("VisualizationWeights", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VRadius() As String
            Get
                Return ResourceManager.GetString("VRadius", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property VVector() As String
            Get
                Return ResourceManager.GetString("VVector", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property WVector() As String
            Get
                Return ResourceManager.GetString("WVector", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property X() As String
            Get
                Return ResourceManager.GetString("X", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property XComponent() As String
            Get
                Return ResourceManager.GetString("XComponent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Y() As String
            Get
                Return ResourceManager.GetString("Y", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property YComponent() As String
            Get
                Return ResourceManager.GetString("YComponent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Z() As String
            Get
                Return ResourceManager.GetString("Z", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ZComponent() As String
            Get
                Return ResourceManager.GetString("ZComponent", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
