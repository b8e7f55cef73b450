' Holds string constants used as keys for feature custom properties. There is one general
' open-edge key and five keys for a draft conic feature: the start and end taper angle, the start
' and end land offset, and the radius style.
Option Explicit On
Option Strict On
Option Infer On

Public NotInheritable Class FeatureCustomProperties
    Public Const OpenEdge As String = "Feature_OpenEdge"
    Public Const TaperAngleStart As String = "DraftConicFeature_TaperAngleStart"
    Public Const TaperAngleEnd As String = "DraftConicFeature_TaperAngleEnd"
    Public Const LandOffsetStart As String = "DraftConicFeature_LandOffsetStart"
    Public Const LandOffsetEnd As String = "DraftConicFeature_LandOffsetEnd"
    Public Const RadiusStyle As String = "DraftConicFeature_RadiusStyle"

End Class
