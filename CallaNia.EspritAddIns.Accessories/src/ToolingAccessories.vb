' Holds the shared entry points for add-in commands that work with tools and solid faces.
' CustomMillFromFaces takes the grouped face selection and propagates by revolution from the first
' face. It keeps the connected faces that are planar, parallel to the active plane and flat in its
' Z. It then asks feature recognition for face-profile and turning-profile features on a new plane
' copied from the active plane, and writes their counts to the output window. The two dialog
' methods show a modeless dialog only when the document has tools to list, and otherwise show an
' error.
Imports System.Collections.Generic
Imports System.Linq
Imports EspritSolids
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class ToolingAccessories

    ''' <summary>
    ''' Shared across all calls and handed to ShowModelessDialog together with the dialog type.
    ''' </summary>
    Friend Shared customToolPlotter As CustomToolPlotter
    Friend Shared toolUsageDialog As ToolUsageDialog

    Public Shared Sub CustomInsertFromProfile()

    End Sub

    Public Shared Sub CustomMillFromProfile()

    End Sub

    Public Shared Sub CustomMillFromFaces()
        Dim groupPrompt = My.Resources.GroupSelectBeforeRunning
        Dim groupError = My.Resources.GroupErrorNoFacesSelected
        Dim groupTooltip = My.Resources.CustomMillFromFacesToolTip

        Dim selectedSolidFaces As IEnumerable(Of SolidFace) = Nothing
        Dim facesSelection As Esprit.SelectionSet = Nothing
        ' Continues only when the helper returns True, which also fills selectedSolidFaces and
        ' facesSelection.
        If GroupUtilities.TryGetGroupedItemsOfType(Of SolidFace)(groupPrompt, groupError, groupTooltip, selectedSolidFaces, facesSelection) Then

            Dim propagator = SolidEntityUtilities.GetPropagator()
            Dim allConnectedFaces As SolidFaces = Nothing
            ' Only the first selected face seeds the propagation, and the default system tolerance
            ' is passed for both tolerance arguments. The connected faces come back through
            ' allConnectedFaces.
            propagator.PropagateByRevolved(selectedSolidFaces.ElementAt(0), Nothing, True, SystemToleranceProvider.DefaultSystemTolerance.Value, SystemToleranceProvider.DefaultSystemTolerance.Value, allConnectedFaces)

            ' A result of one face is just the seed, so nothing is built unless propagation found
            ' more.
            If allConnectedFaces.Count > 1 Then

                ' The query is lazy and is evaluated only when the loop below enumerates it.
                Dim allPlanarConnectedFaces = From item As SolidFace In allConnectedFaces Where item.SolidSurface.SurfaceType = 1

                Dim localPlane As EspritGeometryBase.IComMatrix = PlaneUtilities.GetPlaneMatrix(EspritManager.Document.ActivePlane)
                Dim planarFaces = SelectionSetUtilities.GetSelectionSet()

                ' Check each face to see if it is on the local plane
                For Each solidSurface In allPlanarConnectedFaces
                    Dim localZ As Double
                    ' A face is added only when its normal is parallel to the plane's W axis and
                    ' its box has one Z height.
                    If CheckPlanarFace(solidSurface, localPlane, localZ) Then
                        planarFaces.Add(solidSurface)
                    End If
                Next

                ' A new GUID gives a plane name that does not match an existing plane.
                Dim tempPlaneName As System.Guid = Guid.NewGuid()   ' This is, hopefully, very safe
                Dim tempPlane As Esprit.Plane = PlaneUtilities.GetPlane(tempPlaneName.ToString(), False)
                ' Overwrite the local Plane added with the original where the Z=0
                With localPlane
                    ' Copies the active plane's origin and W, U and V axes onto the temporary
                    ' plane.
                    PlaneUtilities.SetOriginAndVectors(tempPlane, .P, .W, .U, .V)
                End With

                Dim featureRecognition As Esprit.FeatureRecognition = EspritManager.FeatureRecognition
                ' Any exception from the face-profile call is caught without output, so the
                ' turning-profile attempt below still runs.
                Try
                    Dim faceProfileFeatures = featureRecognition.CreateFaceProfileFeatures(planarFaces, New Esprit.Plane() {tempPlane})
                    ' Writes the count, or nothing after the text when no array came back.
                    OutputWindowUtilities.WriteLine("faceProfileFeatures.Length = " & If(faceProfileFeatures Is Nothing, Nothing, CStr(faceProfileFeatures.Length)))
                Catch ex As Exception

                End Try

                Try
                    ' Uses the same planar faces and temporary plane, requesting a right-side
                    ' profile returned as features, with the default tolerance for all three
                    ' tolerance arguments.
                    Dim turningProfileFeatures = featureRecognition.CreateTurningProfile(planarFaces, tempPlane,
                                                                    EspritConstants.espTurningProfileType.espTurningProfileTypeRight, EspritConstants.espGraphicObjectReturnType.espReturnFeature, EspritConstants.espTurningProfileLocationType.espTurningProfileLocationOnSketchPlaneUsingToolPlane,
                                                                    SystemToleranceProvider.DefaultSystemTolerance.Value, SystemToleranceProvider.DefaultSystemTolerance.Value, SystemToleranceProvider.DefaultSystemTolerance.Value)
                    OutputWindowUtilities.WriteLine("turningProfileFeatures.Length = " & If(turningProfileFeatures Is Nothing, Nothing, CStr(turningProfileFeatures.Length)))
                Catch ex As Exception
                    OutputWindowUtilities.WriteLine("CreateTurningProfile error: " & ex.Message)
                End Try

                featureRecognition = Nothing
            Else
                ' Only one face was found, or no faces were found connected to the initially selected face
            End If
        End If
    End Sub

    Private Shared Function CheckPlanarFace(ByVal solidFace As SolidFace, ByVal referenceMatrix As EspritGeometryBase.IComMatrix, ByRef returnLocalZ As Double) As Boolean
        Dim result As Boolean
        Dim resultLimits As New FaceLimits(solidFace)
        ' The normal is sampled at the midpoint of the face's U and V parameter ranges.
        If ComGeometryUtilities.AreParallel(solidFace.SolidSurface.NormalAlong(resultLimits.U.Average, resultLimits.V.Average), referenceMatrix.W) Then
            Dim boundingBox = SolidEntityUtilities.GetBoundingBox(AddressOf solidFace.Box, referenceMatrix)
            ' Equal minimum and maximum Z in the reference frame means the face lies at one
            ' height. For example, 2.0 and 2.0000001 give returnLocalZ of about 2.00000005.
            If SystemToleranceProvider.EqualWithinTolerance(boundingBox(0).Z, boundingBox(1).Z) Then
                returnLocalZ = (boundingBox(0).Z + boundingBox(1).Z) / 2
                result = True
            End If
        Else
            ' A face that is parallel but not flat also returns False, because result keeps its
            ' default.
            result = False
        End If
        Return result
    End Function

    Public Shared Sub CustomMillToolCreator()

    End Sub

    Public Shared Sub TryPlotCustomToolGeometry()
        Dim toolsWithCustomGeometry = CustomToolPlotter.GetToolsWithCustomGeometry()
        ' Both a Nothing result and an empty result lead to the error message.
        If Not toolsWithCustomGeometry Is Nothing AndAlso toolsWithCustomGeometry.Any() Then
            ModelessFormAssistant.ShowModelessDialog(Of CustomToolPlotter)(customToolPlotter, Nothing)
        Else
            ' Display error message that no tools with custom geometry exist in this file
            Connect.HelpManager.ShowError(My.Resources.PlotCustomToolGeometryNoCustomToolsEspritEdge, My.Resources.PlotCustomToolGeometryToolTip, "PlotCustomToolGeometry")
        End If
    End Sub

    Public Shared Sub TryShowToolUsageDialog()
        ' With zero tools the error is shown with the "ShowToolUsage" key instead of opening the
        ' dialog.
        If EspritManager.Tools.Count > 0 Then
            ModelessFormAssistant.ShowModelessDialog(Of ToolUsageDialog)(toolUsageDialog, Nothing)
        Else
            ' Display error message that no tools exist in this file
            Connect.HelpManager.ShowError(My.Resources.ShowToolUsageDialogNoToolsEspritEdge, My.Resources.ShowToolUsageDialogToolTip, "ShowToolUsage")
        End If
    End Sub

End Class
