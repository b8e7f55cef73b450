' Applies custom captions from an XML scheme to a technology's parameters, and finds that scheme
' next to a machine file. HasCustomSettingCaptionsScheme finds the file and reads it into one of
' two shared scheme properties, trying the localizable form before the plain one. Callers then
' pass groups from whichever scheme loaded to one of the ApplyCaptions overloads. Each overload
' walks a key-to-caption dictionary, looks up the parameter with that key on the technology and
' hands it to one of two applicators, chosen by the group's hide-if-empty flag. The shared
' properties and ActiveLanguage persist between calls and are set by other code.
Imports System.IO
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports EspritTechnology

Namespace Applications
Public Class CustomSettingCaptionManagement

    ''' <summary>
    ''' These are not cleared here, so a scheme from an earlier read stays until a caller resets it.
    ''' </summary>
    Friend Shared Property ActiveCaptionsScheme As CustomSettingCaptionsScheme
    Friend Shared Property ActiveCaptionsSchemeLocalizable As CustomSettingCaptionsSchemeLocalizable
    Friend Shared ActiveLanguage As espLanguage

    Private Const customSettingCaptionsFileSuffix As String = "_CustomCaptions.xml"

    Private Delegate Sub CaptionApplicator(parameter As Parameter, caption As String)
    ''' <summary>
    ''' True maps to the applicator that hides parameters with a blank caption, and False to the one
    ''' that leaves those parameters as they are.
    ''' </summary>
    Private Shared ReadOnly masterApplicator As Dictionary(Of Boolean, CaptionApplicator) = New Dictionary(Of Boolean, CaptionApplicator) From
    {
        {True, AddressOf ApplyCaptionHideIfEmpty},
        {False, AddressOf ApplyCaption}
    }

    Public Shared Sub ApplyCaptions(technology As ITechnology, customSettingCaptionsGroup As ICustomSettingCaptionsGroup)

        Dim applicator As CaptionApplicator
        If customSettingCaptionsGroup.HideCustomSettingsWithEmptyCaption Then
            applicator = AddressOf ApplyCaptionHideIfEmpty
        Else
            applicator = AddressOf ApplyCaption
        End If

        Dim parameter As Parameter = Nothing
        For Each custSetting As KeyValuePair(Of String, String) In customSettingCaptionsGroup.Captions.CaptionDictionary
            If TechnologyParameterUtilities.HasParameter(technology, custSetting.Key, parameter) Then applicator(parameter, custSetting.Value)
        Next
    End Sub

    Public Shared Sub ApplyCaptions(technology As ITechnology, customSettingCaptionsGroup As ICustomSettingCaptionsGroupLocalizable)

        With customSettingCaptionsGroup
            Dim custSettingCaption As ICustomSettingCaptionsLocalizable = Nothing
            ' Uses the captions for ActiveLanguage, or else the entry keyed by language value
            ' zero; if neither exists, the technology is left unchanged.
            If .LocalizedCaptions.TryGetValue(ActiveLanguage, custSettingCaption) OrElse .LocalizedCaptions.TryGetValue(CType(0, espLanguage), custSettingCaption) Then

                Dim applicator As CaptionApplicator = CustomSettingCaptionManagement.masterApplicator(.HideCustomSettingsWithEmptyCaption)
                Dim parameter As Parameter = Nothing
                For Each custSetting As KeyValuePair(Of String, String) In custSettingCaption.CaptionDictionary
                    If TechnologyParameterUtilities.HasParameter(technology, custSetting.Key, parameter) Then applicator(parameter, custSetting.Value)
                Next
            End If
        End With
    End Sub

    Private Shared Sub ApplyCaption(parameter As Parameter, caption As String)
        ' A blank or whitespace caption changes neither the caption nor the visibility.
        If String.IsNullOrWhiteSpace(caption) Then Exit Sub

        With parameter
            ' Applying a caption makes a hidden parameter visible again.
            If .Hidden Then .Hidden = False
            .Caption = caption
        End With
    End Sub

    Private Shared Sub ApplyCaptionHideIfEmpty(parameter As Parameter, caption As String)

        If String.IsNullOrWhiteSpace(caption) Then
            parameter.Hidden = True
        Else
            With parameter
                If .Hidden Then .Hidden = False
                .Caption = caption
            End With
        End If
    End Sub

    Public Shared Function GetCustomSettingCaptionsPath(machineFileName As String) As String
        ' Strips the extension and appends the suffix, so "Lathe.mch" becomes
        ' "Lathe_CustomCaptions.xml" in the same folder.
        Return Path.ChangeExtension(machineFileName, Nothing) + customSettingCaptionsFileSuffix
    End Function

    Public Shared Function HasCustomSettingCaptionsScheme(machineFileName As String, Optional ByRef returnXmlFilePath As String = Nothing) As Boolean

        returnXmlFilePath = GetCustomSettingCaptionsPath(machineFileName)
        If Not File.Exists(returnXmlFilePath) Then
            ' If no file is named after the machine, any caption file in that folder is used,
            ' taking the first one that GetFiles returns.
            Dim customSettingCaptionFiles = Directory.GetFiles(Directory.GetParent(returnXmlFilePath).FullName, "*" + customSettingCaptionsFileSuffix)
            If Not customSettingCaptionFiles.Any Then Return False
            returnXmlFilePath = customSettingCaptionFiles.First
        End If

        If File.Exists(returnXmlFilePath) Then
            ' The localizable format is tried first; if neither read succeeds, the function ends
            ' without a Return and so yields False.
            If SerializationUtilities.TryReadXml(returnXmlFilePath, ActiveCaptionsSchemeLocalizable) Then Return True

            If SerializationUtilities.TryReadXml(returnXmlFilePath, ActiveCaptionsScheme) Then Return True
        End If
    End Function
End Class
End Namespace
