'------------------------------------------------------------------------------
' My.Resources of the MeasurePlus add-in: the strings the code reads by name and the add-in icon;
' the labels of its property grids are read by id through ResourceManager.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CallaNia.EspritAddIns.MeasurePlus.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property MeasurePlus() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("MeasurePlus", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Active Plane.</summary>
        Friend ReadOnly Property ActivePlane() As String
            Get
                Return ResourceManager.GetString("ActivePlane", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Active Work Coordinate.</summary>
        Friend ReadOnly Property ActiveWorkCoordinate() As String
            Get
                Return ResourceManager.GetString("ActiveWorkCoordinate", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Measures coordinates, distances and angles between elements picked in the graphics..</summary>
        Friend ReadOnly Property AddInDescription() As String
            Get
                Return ResourceManager.GetString("AddInDescription", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Measure.</summary>
        Friend ReadOnly Property AddInFriendlyName() As String
            Get
                Return ResourceManager.GetString("AddInFriendlyName", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Arc {0}.</summary>
        Friend ReadOnly Property ElementLabelArc() As String
            Get
                Return ResourceManager.GetString("ElementLabelArc", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Circle {0}.</summary>
        Friend ReadOnly Property ElementLabelCircle() As String
            Get
                Return ResourceManager.GetString("ElementLabelCircle", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Curve {0}.</summary>
        Friend ReadOnly Property ElementLabelCurve() As String
            Get
                Return ResourceManager.GetString("ElementLabelCurve", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Draft Conic Feature {0}.</summary>
        Friend ReadOnly Property ElementLabelDraftConicFeature() As String
            Get
                Return ResourceManager.GetString("ElementLabelDraftConicFeature", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Feature Chain {0}.</summary>
        Friend ReadOnly Property ElementLabelFeatureChain() As String
            Get
                Return ResourceManager.GetString("ElementLabelFeatureChain", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Feature Ptop {0}.</summary>
        Friend ReadOnly Property ElementLabelFeaturePtop() As String
            Get
                Return ResourceManager.GetString("ElementLabelFeaturePtop", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Line {0}.</summary>
        Friend ReadOnly Property ElementLabelLine() As String
            Get
                Return ResourceManager.GetString("ElementLabelLine", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Operation {0}.</summary>
        Friend ReadOnly Property ElementLabelOperation() As String
            Get
                Return ResourceManager.GetString("ElementLabelOperation", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Point {0}.</summary>
        Friend ReadOnly Property ElementLabelPoint() As String
            Get
                Return ResourceManager.GetString("ElementLabelPoint", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Ruled Feature {0}.</summary>
        Friend ReadOnly Property ElementLabelRuledFeature() As String
            Get
                Return ResourceManager.GetString("ElementLabelRuledFeature", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Segment {0}.</summary>
        Friend ReadOnly Property ElementLabelSegment() As String
            Get
                Return ResourceManager.GetString("ElementLabelSegment", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to SolidEdge {0}.</summary>
        Friend ReadOnly Property ElementLabelSolidEdge() As String
            Get
                Return ResourceManager.GetString("ElementLabelSolidEdge", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to SolidFace {0}.</summary>
        Friend ReadOnly Property ElementLabelSolidFace() As String
            Get
                Return ResourceManager.GetString("ElementLabelSolidFace", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to SolidVertex {0}.</summary>
        Friend ReadOnly Property ElementLabelSolidVertex() As String
            Get
                Return ResourceManager.GetString("ElementLabelSolidVertex", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Work Coordinate {0}.</summary>
        Friend ReadOnly Property ElementLabelWorkCoordinate() As String
            Get
                Return ResourceManager.GetString("ElementLabelWorkCoordinate", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The datum modes are disabled. Enable them?.</summary>
        Friend ReadOnly Property EnableDatumModesPrompt() As String
            Get
                Return ResourceManager.GetString("EnableDatumModesPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The faces are adjacent: their shortest distance is zero..</summary>
        Friend ReadOnly Property FacesAreAdjacent() As String
            Get
                Return ResourceManager.GetString("FacesAreAdjacent", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to First Element.</summary>
        Friend ReadOnly Property FirstElement() As String
            Get
                Return ResourceManager.GetString("FirstElement", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to First Element and Item.</summary>
        Friend ReadOnly Property FirstElementAndItem() As String
            Get
                Return ResourceManager.GetString("FirstElementAndItem", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to First Face: Go to UV.</summary>
        Friend ReadOnly Property FirstFaceGoToUV() As String
            Get
                Return ResourceManager.GetString("FirstFaceGoToUV", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to The shortest distance between the elements could not be found..</summary>
        Friend ReadOnly Property GetShortestFailed() As String
            Get
                Return ResourceManager.GetString("GetShortestFailed", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Global Origin.</summary>
        Friend ReadOnly Property GlobalOrigin() As String
            Get
                Return ResourceManager.GetString("GlobalOrigin", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Go to UV.</summary>
        Friend ReadOnly Property GoToUV() As String
            Get
                Return ResourceManager.GetString("GoToUV", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Hide Visualization.</summary>
        Friend ReadOnly Property HideVisualization() As String
            Get
                Return ResourceManager.GetString("HideVisualization", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Invalid length entered..</summary>
        Friend ReadOnly Property InvalidLengthEntered() As String
            Get
                Return ResourceManager.GetString("InvalidLengthEntered", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Invalid percent value entered..</summary>
        Friend ReadOnly Property InvalidPercentValueEntered() As String
            Get
                Return ResourceManager.GetString("InvalidPercentValueEntered", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Invalid value entered..</summary>
        Friend ReadOnly Property InvalidValueEntered() As String
            Get
                Return ResourceManager.GetString("InvalidValueEntered", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Length.</summary>
        Friend ReadOnly Property Length() As String
            Get
                Return ResourceManager.GetString("Length", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Location.</summary>
        Friend ReadOnly Property Location() As String
            Get
                Return ResourceManager.GetString("Location", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Mode: {0}.</summary>
        Friend ReadOnly Property ModeDisplay() As String
            Get
                Return ResourceManager.GetString("ModeDisplay", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Second Element.</summary>
        Friend ReadOnly Property SecondElement() As String
            Get
                Return ResourceManager.GetString("SecondElement", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Second Element and Item.</summary>
        Friend ReadOnly Property SecondElementAndItem() As String
            Get
                Return ResourceManager.GetString("SecondElementAndItem", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Second Face: Go to UV.</summary>
        Friend ReadOnly Property SecondFaceGoToUV() As String
            Get
                Return ResourceManager.GetString("SecondFaceGoToUV", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Select the datum element.</summary>
        Friend ReadOnly Property SelectDatumElementPrompt() As String
            Get
                Return ResourceManager.GetString("SelectDatumElementPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Select an element.</summary>
        Friend ReadOnly Property SelectElementPrompt() As String
            Get
                Return ResourceManager.GetString("SelectElementPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Select the first element.</summary>
        Friend ReadOnly Property SelectFirstElementPrompt() As String
            Get
                Return ResourceManager.GetString("SelectFirstElementPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Select the second element.</summary>
        Friend ReadOnly Property SelectSecondElementPrompt() As String
            Get
                Return ResourceManager.GetString("SelectSecondElementPrompt", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Show Visualization.</summary>
        Friend ReadOnly Property ShowVisualization() As String
            Get
                Return ResourceManager.GetString("ShowVisualization", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Center Point.</summary>
        Friend ReadOnly Property SnapLocationCenterPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationCenterPoint", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Digitized.</summary>
        Friend ReadOnly Property SnapLocationDigitized() As String
            Get
                Return ResourceManager.GetString("SnapLocationDigitized", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to End Point.</summary>
        Friend ReadOnly Property SnapLocationEndPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationEndPoint", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Mid Point.</summary>
        Friend ReadOnly Property SnapLocationMidPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationMidPoint", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Nearest Extremity.</summary>
        Friend ReadOnly Property SnapLocationNearestExtremity() As String
            Get
                Return ResourceManager.GetString("SnapLocationNearestExtremity", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to Start Point.</summary>
        Friend ReadOnly Property SnapLocationStartPoint() As String
            Get
                Return ResourceManager.GetString("SnapLocationStartPoint", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to U Increment and Percent.</summary>
        Friend ReadOnly Property UIncrementAndPercent() As String
            Get
                Return ResourceManager.GetString("UIncrementAndPercent", resourceCulture)
            End Get
        End Property

        '''<summary>Looks up a localized string similar to V Increment and Percent.</summary>
        Friend ReadOnly Property VIncrementAndPercent() As String
            Get
                Return ResourceManager.GetString("VIncrementAndPercent", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
