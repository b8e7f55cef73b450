' Plain stand-in of the host CAM program's API (not the maker's code): only the types and
' members that the suite calls, with plain behaviour, so the suite compiles and runs here.

Namespace EspritFeatures

  Partial Public Class ComFeature
    Inherits Global.Esprit.HostCollection(Of Object)
    Public Function Add(Optional arg1 As Object = Nothing) As Object
      _items.Add(arg1)
      Return arg1
    End Function
    Public Property CutSide As Object
    Public Property FeatureType As Object
    Public Property Length As Double
    Public Property MaterialRemoval As Boolean
    Public Function SnapPoint(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Partial Public Class ComFeatureElement
    Public Property CustomProperties As Global.EspritProperties.CustomProperties
    Public Property ElementObject As Object
  End Class

  Partial Public Class FeatureUtility
    ''' <summary>
    ''' Every method of this class returns Nothing whatever its arguments, so Length gives 0,
    ''' whereas the host's utility measures and walks the feature handed to it.
    ''' </summary>
    Public Function Direction(Optional arg1 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function ElementAlong(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing, Optional arg3 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function Length(Optional arg1 As Object = Nothing) As Double
      Return Nothing
    End Function
    Public Function LengthAlong(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
    Public Function PointAlong(Optional arg1 As Object = Nothing, Optional arg2 As Object = Nothing) As Object
      Return Nothing
    End Function
  End Class

  Public Enum geoFeatureMarker
    geoLeadIn = 0
    geoLeadOut = 1
    geoLink = 2
  End Enum

  Public Enum geoFeatureType
    geoChain = 0
    geoDraftConic = 1
    espFeatureChainSegment = 2
  End Enum

  Partial Public Interface IComChainFeature
    Property Depth As Double
    Property DraftAngle As Double
  End Interface

  Partial Public Interface IComDraftConicFeature
    Inherits IEnumerable
    Function Add(Optional arg1 As Object = Nothing) As Object
    Function CreateRuledFeature() As Object
    Property Depth As Double
    Property Draft As Boolean
    Property DraftAngle As Double
  End Interface

  Partial Public Interface IComFeature
    Inherits IEnumerable
    Default ReadOnly Property Item(index As Object) As Object
  End Interface

  Partial Public Class RuledFeatureUtility
  End Class

End Namespace
