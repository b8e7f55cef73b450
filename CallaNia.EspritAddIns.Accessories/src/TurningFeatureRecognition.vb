' Finds the part feature that a turning command works on. OnCommand records the active document,
' work coordinate, plane and solid tolerance. It then takes a single selected feature chain
' directly, or otherwise asks for a pick through GetAnyElement, limited to feature chains and
' solid models. The chosen chain is stored in partFeature. The Is… helpers test the selection's
' type, and TryGetPartFeatureOrSolid wraps the interactive pick.
Imports CallaNia.AnnexLibraries

Public Class TurningFeatureRecognition
    Private document As Esprit.Document
    Private originalWorkCoordinate As Esprit.WorkCoordinate
    Private originalPlane As Esprit.Plane
    Private partFeature As Esprit.FeatureChain
    Private tolerance As Double
    ''' <summary>
    ''' Passed to GetAnyElement so the pick accepts only these two object types.
    ''' </summary>
    Private ReadOnly validItemTypes() As EspritConstants.espGraphicObjectType = New EspritConstants.espGraphicObjectType() _
    {
        EspritConstants.espGraphicObjectType.espFeatureChain,
        EspritConstants.espGraphicObjectType.espSolidModel
    }

    Public Sub OnCommand()
        document = EspritAnnex.EspritManager.Document
        originalWorkCoordinate = document.ActiveWorkCoordinate
        originalPlane = document.ActivePlane
        tolerance = document.Application.Configuration.SurfaceSolidTolerance
        Dim selectionGroup As Esprit.IGroup = document.[Group]
        Dim selectionCount As Integer = selectionGroup.Count
        ' With zero or several objects selected, selectionObject stays Nothing, both type tests
        ' fail, and control falls to the interactive pick.
        Dim selectionObject As Object = If(selectionCount = 1, selectionGroup(1), Nothing)
        selectionGroup = Nothing
        Dim featureChain As Esprit.FeatureChain = Nothing
        Dim solidBody As Esprit.Solid = Nothing
        If selectionCount = 1 AndAlso IsFeatureChain(selectionObject, featureChain) Then
            partFeature = featureChain
            ' Leaves partFeature set to the selected chain without asking for a pick.
            Return
        ElseIf selectionCount = 1 AndAlso IsSolidModel(selectionObject, solidBody) Then
        Else
            Dim graphicObject As Esprit.IGraphicObject = Nothing
            If Not TryGetPartFeatureOrSolid(graphicObject) Then
                Return
            End If
            ' A picked solid model leaves partFeature unchanged and simply ends the command.
            Select Case graphicObject.GraphicObjectType
                Case EspritConstants.espGraphicObjectType.espFeatureChain
                    partFeature = CType(graphicObject, Esprit.FeatureChain)
                Case Else
                    Return
            End Select
        End If
    End Sub

    ''' <summary>
    ''' TryCast yields Nothing instead of throwing for a non-chain object, so the result both
    ''' answers the test and comes back through the ByRef argument.
    ''' </summary>
    Private Function IsFeatureChain(testObject As Object, ByRef returnFeatureChain As Esprit.FeatureChain) As Boolean
        returnFeatureChain = TryCast(testObject, Esprit.FeatureChain)
        Return (returnFeatureChain IsNot Nothing)
    End Function

    Private Function IsSolidModel(testObject As Object, ByRef returnSolidModel As Esprit.Solid) As Boolean
        returnSolidModel = TryCast(testObject, Esprit.Solid)
        Return (returnSolidModel IsNot Nothing)
    End Function

    Private Function TryGetPartFeatureOrSolid(ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean
        ' Cleared first so callers get Nothing whenever the pick yields nothing or throws.
        returnGraphicObject = Nothing
        Dim returnValue As Boolean
        Try
            returnGraphicObject = document.GetAnyElement(My.Resources.SelectSolidModelOrPartFeature, validItemTypes)
            returnValue = (returnGraphicObject IsNot Nothing)
        Catch ex As Exception
            ' Any exception from GetAnyElement is reported as False, so OnCommand just returns.
            returnValue = False
        End Try

        Return returnValue
    End Function

End Class
