Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants

Partial Public Class AnalysisAccessories

#Region "Group Display"
    Private Shared ReadOnly zebraRandom As New Random()

    ''' <summary>
    ''' Draws two stripe colours at random, so each run shows the faces in new zebra stripes; the
    ''' resolution and strip width stay as they are.
    ''' </summary>
    Public Shared Sub ZebraDisplayRandomized()
        With EspritManager.Document.GroupDisplay
            Dim color1 As UInteger = CUInt(zebraRandom.Next(&H1000000))
            Dim color2 As UInteger
            ' Two equal colours would show no stripes at all.
            Do
                color2 = CUInt(zebraRandom.Next(&H1000000))
            Loop While color2 = color1
            .ZebraParameters.Color1 = color1
            .ZebraParameters.Color2 = color2
            .PlottingMethod = espGroupPlottingMethod.espZebra
        End With
        EspritManager.Document.Refresh(espRefreshType.espRefreshGroupDisplay)
    End Sub
#End Region

End Class
