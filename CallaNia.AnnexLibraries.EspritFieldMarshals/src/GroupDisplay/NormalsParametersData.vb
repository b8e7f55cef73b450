' Carries the color and height of a normals display as serializable values. AssignFrom copies them
' in and CopyTo copies them back.
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization

Namespace GroupDisplay
  <DataContract([Namespace]:="http://www.callania.com/xmlns")>
  Public Class NormalsParametersData
    Inherits SerializableDataWrapper(Of Esprit.NormalsParameters, NormalsParametersData)

    Public Sub New()
    End Sub

    Public Sub New(ByVal normalsParameters As Esprit.NormalsParameters)
      AssignFrom(normalsParameters)
    End Sub

    Public Overrides Sub AssignFrom(ByVal normalsParameters As Esprit.NormalsParameters)
      With normalsParameters
        Color = .Color
        Height = .Height
      End With
    End Sub

    ''' <summary>
    ''' CopyTo writes back the same two fields that AssignFrom reads, so a value round-trips
    ''' unchanged. A new field must be added to both methods and marked DataMember before it is
    ''' saved.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef normalsParameters As Esprit.NormalsParameters)
      With normalsParameters
        .Color = Color
        .Height = Height
      End With
    End Sub

    <DataMember()>
    Public Property Color As UInteger

    <DataMember()>
    Public Property Height As Integer

  End Class

End Namespace
