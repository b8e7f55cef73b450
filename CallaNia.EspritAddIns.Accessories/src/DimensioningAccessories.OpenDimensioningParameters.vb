Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class DimensioningAccessories

   ''' <summary>
   ''' The counterpart of SaveDimensioningParameters: reads a saved file into the configuration's
   ''' annotation, dimension, hatch and leader settings, and remembers the file for the next open
   ''' or save.
   ''' </summary>
   Public Shared Sub OpenDimensioningParameters()
      Dim fileName = FileUtilities.GetOpenFileName(
            ".xml",
            My.Resources.OpenDimensioningParametersFileToOpen,
            GetDimensioningParametersDefaultFileName(),
            Nothing,
            False)
      ' A blank name means the open dialog was cancelled.
      If String.IsNullOrWhiteSpace(fileName) Then
         Return
      End If
      Dim data As EspritFieldMarshals.Configuration.DimensioningParametersData = Nothing
      If Not Serialization.SerializationUtilities.TryReadXml(fileName, data) Then
         Connect.HelpManager.ShowError(My.Resources.OpenDimensioningParametersOpenFileError, My.Resources.OpenDimensioningParametersToolTip, "OpenDimensioningParameters")
         Return
      End If
      ' Every group must be in the file: CopyTo writes all four.
      If data.ConfigurationAnnotationData Is Nothing OrElse data.ConfigurationDimensionData Is Nothing OrElse
         data.ConfigurationHatchData Is Nothing OrElse data.ConfigurationLeaderData Is Nothing Then
         Connect.HelpManager.ShowError(My.Resources.OpenDimensioningParametersNoValidData, My.Resources.OpenDimensioningParametersToolTip, "OpenDimensioningParameters")
         Return
      End If
      Dim configuration As Esprit.IConfiguration = EspritManager.Configuration
      data.CopyTo(configuration)
      SaveDimensioningParametersDefaultFileName(fileName)
   End Sub   'OpenDimensioningParameters

End Class
