' Wraps a group display's curvature, normals and zebra settings as three serializable parts.
' AssignFrom always captures all three. CopyTo writes back only the parts whose Import flag is
' set, so a saved display can be applied part by part.
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization

Namespace GroupDisplay
  <DataContract([Namespace]:="http://www.callania.com/xmlns")>
  Public Class GroupDisplayData
    Inherits SerializableDataWrapper(Of Esprit.GroupDisplay, GroupDisplayData)

    Public Sub New()
    End Sub

    Public Sub New(ByVal groupDisplay As Esprit.GroupDisplay)
      AssignFrom(groupDisplay)
    End Sub

    Public Overrides Sub AssignFrom(ByVal groupDisplay As Esprit.GroupDisplay)
      With groupDisplay
        CurvatureParameters = New CurvatureParametersData(.CurvatureParameters)
        NormalsParameters = New NormalsParametersData(.NormalsParameters)
        ZebraParameters = New ZebraParametersData(.ZebraParameters)
      End With
    End Sub

    Public Overrides Sub CopyTo(ByRef groupDisplay As Esprit.GroupDisplay)
      ' Each target property is passed ByRef to a part's CopyTo. VB reads the property, lets
      ' CopyTo change the value, and then assigns it back to the target.
      With groupDisplay
        ' Example: with only ImportZebraParameters set to True, the target's curvature and normals
        ' settings stay as they were, and only its zebra settings are overwritten.
        If ImportCurvatureParameters Then CurvatureParameters.CopyTo(.CurvatureParameters)
        If ImportNormalsParameters Then NormalsParameters.CopyTo(.NormalsParameters)
        If ImportZebraParameters Then ZebraParameters.CopyTo(.ZebraParameters)
      End With
    End Sub

    <DataMember()>
    Public Property CurvatureParameters As CurvatureParametersData

    <DataMember()>
    Public Property NormalsParameters As NormalsParametersData

    <DataMember()>
    Public Property ZebraParameters As ZebraParametersData

    ''' <summary>
    ''' The three Import flags have no DataMember, so they are not serialized. After deserialization
    ''' they are False, and the caller must set them before CopyTo writes anything.
    ''' </summary>
    Public Property ImportCurvatureParameters As Boolean

    Public Property ImportNormalsParameters As Boolean

    Public Property ImportZebraParameters As Boolean

  End Class

End Namespace
