' Holds one color-and-curvature pair in a serializable form: AssignFrom copies Color and Curvature
' from the wrapped pair, and CopyTo writes the same two values back.
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization

Namespace GroupDisplay
  <DataContract([Namespace]:="http://www.callania.com/xmlns")>
  Public Class ColorValuePairData

    Inherits SerializableDataWrapperConstructibleData(Of Esprit.COLORVALUEPAIR, ColorValuePairData)

    Public Sub New()
    End Sub

    Public Sub New(ByVal colorValuePair As Esprit.COLORVALUEPAIR)
      AssignFrom(colorValuePair)
    End Sub

    ''' <summary>
    ''' Only Color and Curvature are carried over. Any other member of the source pair is left out
    ''' of the serialized form.
    ''' </summary>
    Public Overrides Sub AssignFrom(ByVal colorValuePair As Esprit.COLORVALUEPAIR)
      Color = colorValuePair.Color
      Curvature = colorValuePair.Curvature
    End Sub

    Public Overrides Sub CopyTo(ByRef colorValuePair As Esprit.COLORVALUEPAIR)
      colorValuePair.Color = Color
      colorValuePair.Curvature = Curvature
    End Sub

    <DataMember()>
    Public Property Color As UInteger

    <DataMember()>
    Public Property Curvature As Double

  End Class

End Namespace
