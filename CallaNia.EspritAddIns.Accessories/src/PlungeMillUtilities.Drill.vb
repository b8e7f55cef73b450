' Supplies the pieces the plunge operation builders rely on: a default technology chosen by the
' document's machining type, a lookup from a technology's companion-key CL code to an existing
' part operation, and parameter hiding that fixes a value while marking it hidden. The
' operation-based plunge checks only cast the operation's technology and defer to the
' technology-based checks, which can also write the technology's subtype.
Option Strict On

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports ComTypes = Esprit

Partial Public Class PlungeMillUtilities

#Region "Get Technology"

    Public Shared Function GetTechnology(millType As EspritConstants.espTechnologyType, latheMillType As EspritConstants.espTechnologyType) As EspritTechnology.Technology

        Dim technologyNew As EspritTechnology.Technology
        ' Machining type value 1 selects millType and any other value selects latheMillType; both
        ' branches pass the same system unit.
        If EspritManager.Document.MachiningType = CType(1, EspritConstants.espMachiningType) Then
            technologyNew = TechnologyUtilities.CreateDefaultTechnology(millType, EspritManager.SystemUnit(CType(70, EspritConstants.espUnitType)))
        Else
            technologyNew = TechnologyUtilities.CreateDefaultTechnology(latheMillType, EspritManager.SystemUnit(CType(70, EspritConstants.espUnitType)))
        End If

        Return technologyNew
    End Function

    Public Shared Function HasCompanionOperation(technology As EspritTechnology.ITechnology, ByRef returnOperation As ComTypes.PartOperation) As Boolean
        ' With no companion key the result is False and returnOperation is left as the caller
        ' passed it; otherwise both come from PartOperationExists, given the key's value as a
        ' string.
        If Not technology.HasClCode(PlungeMillCLCodes.CL_.CompanionOperationKey) Then
            Return False
        End If

        Dim companionOperationKeyValue As String = CStr(technology(PlungeMillCLCodes.CLStr_.CompanionOperationKey).Value)

        Return GraphicsCollectionUtilities.PartOperationExists(companionOperationKeyValue, returnOperation)
    End Function

    Public Shared Sub HideParameter(technology As EspritTechnology.Technology, clCodeStr As String, value As Object)
        Dim parameter As EspritTechnology.Parameter = technology(clCodeStr)
        parameter.Hidden = True
        parameter.Value = value
    End Sub

    Friend Shared Sub HideParametersNotUsedByPreDrill(technology As EspritTechnology.Technology)
        ' hide properties that might default from a previous operation
        HideParameter(technology, "229", False)
        HideParameter(technology, "174", 0)
        HideParameter(technology, "1734", False)
        HideParameter(technology, "461", True)
    End Sub

    Public Shared Function IsPlungeDrill(operation As ComTypes.PartOperation) As Boolean
        Return IsPlungeDrill(CType(operation.Technology, EspritTechnology.Technology))
    End Function

    Public Shared Function IsPlungeMill(operation As ComTypes.PartOperation) As Boolean
        Return IsPlungeMill(CType(operation.Technology, EspritTechnology.Technology))
    End Function

    Public Shared Function IsPlungePattern(operation As ComTypes.PartOperation) As Boolean
        Return False
    End Function

#End Region

End Class
