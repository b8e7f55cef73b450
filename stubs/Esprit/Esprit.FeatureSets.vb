' Plain stand-in of the host CAM program's API (not the maker's code): the members that the
' Accessories commands of part 2 (analysis, features, layers and planes, transformation,
' dimensioning) call beyond ForAccessories.vb, with plain behaviour.
Imports EspritConstants

Namespace Esprit

  Partial Public Class FeatureSets
    ''' <summary>A new, empty set for features of the type.</summary>
    Public Function Add(featureType As espFeatureType) As FeatureSet
      Return Add()
    End Function
  End Class

End Namespace
