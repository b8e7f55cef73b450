' Applies per-machine custom captions to the parameters of a technology object, and locates and
' loads the XML scheme that supplies them. HasCustomSettingCaptionsScheme finds the captions file
' beside a machine file, or any captions file in the same folder. It stores the parsed scheme in
' one of two shared properties, trying the localizable format before the plain one. ApplyCaptions
' walks a group's caption dictionary. For each key the technology has as a parameter, it sets the
' caption, or hides parameters with blank captions when the group asks for that. The localizable
' overload picks its caption set using the shared ActiveLanguage.
Imports System.IO
Imports CallaNia.AnnexLibraries.EspritAnnex.TechnologyParameterUtilities
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.Serialization

Namespace CallaNia.Applications
Public Class CustomSettingCaptionManagement

    Friend Shared Property ActiveCaptionsScheme As CustomSettingCaptionsScheme

    Friend Shared Property ActiveCaptionsSchemeLocalizable As CustomSettingCaptionsSchemeLocalizable

    ''' <summary>
    ''' Read by the localizable ApplyCaptions to choose which caption set to use, so it must be set
    ''' before that call.
    ''' </summary>
    Friend Shared ActiveLanguage As EspritConstants.espLanguage

    Private Const customSettingCaptionsFileSuffix As String = "_CustomCaptions.xml"

    Public Shared Sub ApplyCaptions(technology As EspritTechnology.ITechnology,
                                         customSettingCaptionsGroup As ICustomSettingCaptionsGroup)

        Dim parameter As EspritTechnology.Parameter = Nothing

        ' The flag is checked once, outside the loop. Each branch then applies the same applicator
        ' to every matching parameter.
        If customSettingCaptionsGroup.HideCustomSettingsWithEmptyCaption Then
            For Each kvp In customSettingCaptionsGroup.Captions.CaptionDictionary
                ' Keys with no matching parameter in this technology are skipped silently.
                If technology.HasParameter(kvp.Key, parameter) Then
                    CustomSettingCaptionManagement.ApplyCaptionHideIfEmpty(parameter, kvp.Value)
                End If
            Next
        Else
            For Each kvp In customSettingCaptionsGroup.Captions.CaptionDictionary
                If technology.HasParameter(kvp.Key, parameter) Then
                    CustomSettingCaptionManagement.ApplyCaption(parameter, kvp.Value)
                End If
            Next
        End If
    End Sub

    Public Shared Sub ApplyCaptions(technology As EspritTechnology.ITechnology,
                                         customSettingCaptionsGroup As ICustomSettingCaptionsGroupLocalizable)


        With customSettingCaptionsGroup
            Dim captions As ICustomSettingCaptionsLocalizable = Nothing

            ' The caption set for the active language is preferred, with the entry stored under
            ' Nothing as the fallback. If neither exists, the technology is left unchanged.
            If .LocalizedCaptions.TryGetValue(ActiveLanguage, captions) _
                OrElse .LocalizedCaptions.TryGetValue(Nothing, captions) Then


                ' Chooses between the two applicators by the hide flag, which replaces the if/else
                ' of the non-localizable overload.
                Dim caption As CaptionApplicator = masterApplicator(.HideCustomSettingsWithEmptyCaption)

                Dim parameter As EspritTechnology.Parameter = Nothing

                With captions
                    For Each kvp In .CaptionDictionary
                        If technology.HasParameter(kvp.Key, parameter) Then
                            caption(parameter, kvp.Value)
                        End If
                    Next
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' This table is keyed by HideCustomSettingsWithEmptyCaption. True hides parameters with blank
    ''' captions, and False leaves them as they are.
    ''' </summary>
    Private Shared ReadOnly masterApplicator As Dictionary(Of Boolean, CaptionApplicator) = New Dictionary(Of Boolean, CaptionApplicator) From {
        {True, AddressOf ApplyCaptionHideIfEmpty},
        {False, AddressOf ApplyCaption}}

    Private Delegate Sub CaptionApplicator(parameter As EspritTechnology.Parameter,
                                           caption As String)

    Private Shared Sub ApplyCaption(parameter As EspritTechnology.Parameter,
                                    caption As String)

        ' Blank or whitespace captions leave the parameter untouched, keeping both its current
        ' caption and its visibility.
        If String.IsNullOrWhiteSpace(caption) Then Return

        With parameter
            ' A parameter that receives a caption is always made visible.
            If .Hidden Then .Hidden = False
            .Caption = caption
        End With
    End Sub

    Private Shared Sub ApplyCaptionHideIfEmpty(parameter As EspritTechnology.Parameter,
                                               caption As String)

        With parameter
            ' In hide mode, a blank caption hides the parameter but keeps its existing caption
            ' text.
            If String.IsNullOrWhiteSpace(caption) Then
                .Hidden = True
            Else
                If .Hidden Then .Hidden = False
                .Caption = caption
            End If
        End With
    End Sub

    Public Shared Function GetCustomSettingCaptionsPath(machineFileName As String) As String
        ' Example: "C:\Machines\Mill.xyz" becomes "C:\Machines\Mill_CustomCaptions.xml".
        ' ChangeExtension with Nothing removes only the last extension.
        Return Path.ChangeExtension(machineFileName, Nothing) & CustomSettingCaptionManagement.customSettingCaptionsFileSuffix
    End Function

    Public Shared Function HasCustomSettingCaptionsScheme(machineFileName As String,
                                                          Optional ByRef returnXmlFilePath As String = Nothing) As Boolean

        returnXmlFilePath = CustomSettingCaptionManagement.GetCustomSettingCaptionsPath(machineFileName)

        If Not File.Exists(returnXmlFilePath) Then

            ' Falls back to any *_CustomCaptions.xml file in the same folder, and takes whichever
            ' file GetFiles lists first.
            Dim viableXmlFiles As String() = Directory.GetFiles(Directory.GetParent(returnXmlFilePath).FullName,
                                                               "*" & CustomSettingCaptionManagement.customSettingCaptionsFileSuffix)

            If Not viableXmlFiles.Any() Then Return False

            returnXmlFilePath = viableXmlFiles.First()
        End If

        If Not File.Exists(returnXmlFilePath) Then Return False

        ' The localizable format is tried first. On success, the parsed scheme is written to the
        ' matching shared property through ByRef, and the plain format is not attempted.
        If SerializationUtilities.TryReadXml(returnXmlFilePath, ActiveCaptionsSchemeLocalizable) Then
            Return True
        ElseIf SerializationUtilities.TryReadXml(returnXmlFilePath, ActiveCaptionsScheme) Then
            Return True
        End If

        Return False
    End Function
End Class
End Namespace
