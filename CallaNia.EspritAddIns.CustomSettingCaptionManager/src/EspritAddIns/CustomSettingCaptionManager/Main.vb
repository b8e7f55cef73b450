' Keeps the current document and its initial machine setup in module state, and reapplies
' custom-setting captions whenever that setup is assigned or modified. SetDocument must run first,
' because CheckInitialMachineSetup reads the document and setup fields it assigns. Each check
' clears both shared schemes, resolves the machine file path, loads the scheme beside it and
' applies captions to every part operation's technology. Because initialMachineSetup is
' WithEvents, assigning a new document's setup moves the OnModify subscription to that setup.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritTechnology

Namespace EspritAddIns.CustomSettingCaptionManager
Public Module Main

    Private document As Document
    Private WithEvents initialMachineSetup As MachineSetup
    Private technologyUtility As TechnologyUtility

    ''' <summary>
    ''' Takes the document the host opened and its machine setup, then reads the setup's scheme.
    ''' </summary>
    Friend Sub SetDocument()
        document = EspritManager.Document
        initialMachineSetup = document.InitialMachineSetup
        CheckInitialMachineSetup()
    End Sub

    Private Sub initialMachineSetup_OnModify() Handles initialMachineSetup.OnModify

        CheckInitialMachineSetup()
    End Sub
    Private Sub CheckInitialMachineSetup()
        ' Clearing first means that a machine without a caption file leaves no scheme from the
        ' previous machine in effect.
        Applications.CustomSettingCaptionManagement.ActiveCaptionsScheme = Nothing
        Applications.CustomSettingCaptionManagement.ActiveCaptionsSchemeLocalizable = Nothing

        Dim machSetupName = document.Application.ExpandPath(initialMachineSetup.MachineFileName)
        ' An empty expanded path leaves both schemes cleared and all captions unchanged.
        If String.IsNullOrWhiteSpace(machSetupName) Then Exit Sub

        Dim customSettingCaptionsFilePath As String = Nothing
        If Applications.CustomSettingCaptionManagement.HasCustomSettingCaptionsScheme(machSetupName, customSettingCaptionsFilePath) Then
            OutputWindowUtilities.WriteTrace(TraceLevel.Info, StringUtilities.SafeFormat(My.Resources.FoundCustomSettingCaptionScheme, "Found Custom Setting Caption Scheme: {0}", customSettingCaptionsFilePath), Nothing)
            ' Captions are applied only when a scheme was found; otherwise operations keep the
            ' captions they already have.
            For Each operation As PartOperation In document.PartOperations
                ApplyCaptions(operation.Technology)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the captions of the group that holds the technology's type, else of the default
    ''' group; a technology that neither fits keeps its captions.
    ''' </summary>
    Friend Sub ApplyCaptions(technology As ITechnology)
        Dim schemeLocalizable = Applications.CustomSettingCaptionManagement.ActiveCaptionsSchemeLocalizable
        Dim scheme = Applications.CustomSettingCaptionManagement.ActiveCaptionsScheme
        ' The localizable scheme takes precedence when both are set.
        If schemeLocalizable IsNot Nothing Then
            Dim group = FindGroup(schemeLocalizable, schemeLocalizable.DefaultGroupName, technology.TechnologyType)
            If group IsNot Nothing Then Applications.CustomSettingCaptionManagement.ApplyCaptions(technology, group)
        ElseIf scheme IsNot Nothing Then
            Dim group = FindGroup(scheme, scheme.DefaultGroupName, technology.TechnologyType)
            If group IsNot Nothing Then Applications.CustomSettingCaptionManagement.ApplyCaptions(technology, group)
        End If
    End Sub

    Private Function FindGroup(Of T As AnnexLibraries.EspritFieldMarshals.ITechnologyTypeGroup)(scheme As AnnexLibraries.EspritFieldMarshals.TechnologyTypeGroupManager(Of T), defaultGroupName As String, technologyType As EspritConstants.espTechnologyType) As T
        Dim group As AnnexLibraries.EspritFieldMarshals.ITechnologyTypeGroup = Nothing
        ' A group that lists the technology type wins over the default group; with no match and no
        ' default name, the result is Nothing.
        If scheme.AssignedTechnologyTypes.TryGetValue(technologyType, group) Then Return DirectCast(group, T)
        Dim defaultGroup As T = Nothing
        If defaultGroupName IsNot Nothing Then scheme.Groups.TryGetValue(defaultGroupName, defaultGroup)
        Return defaultGroup
    End Function
End Module
End Namespace
