Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritTechnology

Namespace EspritAddIns.CustomSettingCaptionManager
Public Module Main

    Private document As Document
    ''' <summary>
    ''' WithEvents lets OnModify trigger a rescan whenever the setup changes.
    ''' </summary>
    Private WithEvents initialMachineSetup As MachineSetup
    Private technologyUtility As TechnologyUtility

    Private Sub initialMachineSetup_OnModify() Handles initialMachineSetup.OnModify

        CheckInitialMachineSetup()
    End Sub
    Private Sub CheckInitialMachineSetup()
        ' Both schemes are cleared first, so a scheme from the previous machine can't outlive a
        ' setup that has none.
        Applications.CustomSettingCaptionManagement.ActiveCaptionsScheme = Nothing
        Applications.CustomSettingCaptionManagement.ActiveCaptionsSchemeLocalizable = Nothing

        Dim machSetupName = document.Application.ExpandPath(initialMachineSetup.MachineFileName)
        ' No machine file means no scheme stays active.
        If String.IsNullOrWhiteSpace(machSetupName) Then Exit Sub

        Dim customSettingCaptionsFilePath As String = Nothing
        If Applications.CustomSettingCaptionManagement.HasCustomSettingCaptionsScheme(machSetupName, customSettingCaptionsFilePath) Then
            OutputWindowUtilities.WriteTrace(TraceLevel.Info, StringUtilities.SafeFormat(My.Resources.FoundCustomSettingCaptionScheme, "Found Custom Setting Caption Scheme: {0}", customSettingCaptionsFilePath), Nothing)
        End If
    End Sub
End Module
End Namespace
