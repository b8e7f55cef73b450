' Turns a curvature map into a serializable list of color/curvature pairs. AssignFrom wraps each
' source entry in a ColorValuePairData, and CopyTo turns each wrapped entry back into a pair.
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization

Namespace GroupDisplay
  <DataContract([Namespace]:="http://www.callania.com/xmlns")>
  Public Class CurvatureParametersData
    Inherits SerializableDataWrapper(Of Esprit.CurvatureParameters, CurvatureParametersData)

    Public Sub New()
    End Sub

    Public Sub New(ByVal curvatureParameters As Esprit.CurvatureParameters)
      AssignFrom(curvatureParameters)
    End Sub

    Public Overrides Sub AssignFrom(ByVal curvatureParameters As Esprit.CurvatureParameters)
      With curvatureParameters
        ' A new list is made on each call, so assigning twice replaces the earlier entries instead
        ' of adding to them. Each source entry is cast to the pair type and wrapped in source
        ' order.
        Map = New List(Of ColorValuePairData)
        .Map.Cast(Of Esprit.COLORVALUEPAIR).ToList.ForEach(Sub(item) Map.Add(New ColorValuePairData(item)))
      End With
    End Sub

    ''' <summary>
    ''' Map must not be Nothing here, or Select throws. A deserialized payload with no Map element
    ''' would leave it unset.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef curvatureParameters As Esprit.CurvatureParameters)
      ' The whole map is written back, in the order it was read.
      curvatureParameters.Map = Map.Select(Function(item) item.CopyToNew()).ToArray()
    End Sub

    <DataMember()>
    Public Property Map As List(Of ColorValuePairData)

  End Class

End Namespace
