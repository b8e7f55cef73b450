Imports Esprit
Imports EspritConstants

''' <summary>
''' The curvature map of the document's group display: colours from red (the largest curvature)
''' to blue (flat), one for each curvature band.
''' </summary>
Public Class GroupDisplayUtilities

    ''' <summary>Bands of equal width, from flat to the curvature of the smallest radius.</summary>
    Public Shared Sub SetCurvatureEvenAcrossSpectrum(maximumRadius As Double, numberOfSteps As Integer)
        If maximumRadius <= 0 OrElse numberOfSteps < 1 Then Return
        Dim curvatures As New List(Of Double)
        For stepIndex As Integer = 0 To numberOfSteps
            curvatures.Add(stepIndex / (numberOfSteps * maximumRadius))
        Next
        SetCurvatureMap(curvatures)
    End Sub

    ''' <summary>
    ''' Bands growing by the base, from the curvature of the maximum radius to that of the minimum.
    ''' </summary>
    Public Shared Sub SetCurvatureLogarithmic(minimumRadius As Double, maximumRadius As Double, base As Double)
        If minimumRadius <= 0 OrElse maximumRadius < minimumRadius OrElse base <= 1 Then Return
        Dim curvatures As New List(Of Double) From {0}
        Dim curvature As Double = 1 / maximumRadius
        Do While curvature < 1 / minimumRadius
            curvatures.Add(curvature)
            curvature *= base
        Loop
        curvatures.Add(1 / minimumRadius)
        SetCurvatureMap(curvatures)
    End Sub

    Private Shared Sub SetCurvatureMap(curvatures As List(Of Double))
        Dim map(curvatures.Count - 1) As COLORVALUEPAIR
        For index As Integer = 0 To curvatures.Count - 1
            ' Hue from 240 (blue) down to 0 (red).
            Dim hue As Double = 240 * (1 - index / Math.Max(1, curvatures.Count - 1))
            map(index).Curvature = curvatures(index)
            map(index).Color = ToColorValue(hue)
        Next
        With EspritManager.Document.GroupDisplay
            .CurvatureParameters.Map = map
            .PlottingMethod = espGroupPlottingMethod.espCurvature
        End With
        EspritManager.Document.Refresh(espRefreshType.espRefreshGroupDisplay)
    End Sub

    ''' <summary>A full-saturation colour of the hue as the host's colour value (red in the low byte).</summary>
    Private Shared Function ToColorValue(hue As Double) As UInteger
        Dim sector As Integer = CInt(Math.Floor(hue / 60)) Mod 6
        Dim fraction As Double = hue / 60 - Math.Floor(hue / 60)
        Dim rising As Integer = CInt(255 * fraction), falling As Integer = CInt(255 * (1 - fraction))
        Dim rgb As Integer() = {255, rising, 0}
        Select Case sector
            Case 1 : rgb = {falling, 255, 0}
            Case 2 : rgb = {0, 255, rising}
            Case 3 : rgb = {0, falling, 255}
            Case 4 : rgb = {rising, 0, 255}
            Case 5 : rgb = {255, 0, falling}
        End Select
        Return CUInt(rgb(0) Or rgb(1) << 8 Or rgb(2) << 16)
    End Function

End Class
