' Carries the four zebra display settings as serializable values. AssignFrom copies the two
' colors, resolution and strip width from the source, and CopyTo writes them back field for field.
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization

Namespace GroupDisplay
  <DataContract([Namespace]:="http://www.callania.com/xmlns")>
  Public Class ZebraParametersData
    Inherits SerializableDataWrapper(Of Esprit.ZebraParameters, ZebraParametersData)

    Public Sub New()
    End Sub

    Public Sub New(ByVal zebraParameters As Esprit.ZebraParameters)
      AssignFrom(zebraParameters)
    End Sub

    Public Overrides Sub AssignFrom(ByVal zebraParameters As Esprit.ZebraParameters)
      With zebraParameters
        Color1 = .Color1
        Color2 = .Color2
        Resolution = .Resolution
        StripWidth = .StripWidth
      End With
    End Sub

    ''' <summary>
    ''' Each field goes back to the member of the same name. Color1 and Color2 keep their places,
    ''' and Resolution and StripWidth are restored exactly as they were read.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef zebraParameters As Esprit.ZebraParameters)
      With zebraParameters
        .Color1 = Color1
        .Color2 = Color2
        .Resolution = Resolution
        .StripWidth = StripWidth
      End With
    End Sub

    <DataMember()>
    Public Property Color1 As UInteger

    <DataMember()>
    Public Property Color2 As UInteger

    <DataMember()>
    Public Property Resolution As Integer

    <DataMember()>
    Public Property StripWidth As Integer

  End Class

End Namespace
