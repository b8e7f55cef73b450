' Mirrors the technology settings of a single selected part operation into a nested folder of
' custom properties on that operation, and hides that folder when the operation is removed from
' the watched group or when the manager disconnects. group_OnChanged acts only when the group
' holds exactly one item and that item is a part operation. For each entry it either creates it or
' brings its value, caption and visibility up to date, and it refreshes the document only if
' something changed. Disconnect and group_OnRemove both go through HideAdvancedProperties. The
' document and group fields are shared state that Disconnect reads only when group is not Nothing.
Imports System.Linq
Imports CallaNia.AnnexLibraries.EspritAnnex.CustomPropertyUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicObjectUtilities

Partial Public Class OperationPropertiesManager

    ''' <summary>
    ''' Name under which the folder is stored in each operation's custom properties; lookup,
    ''' creation and hiding all use it, so renaming it leaves folders saved under the old name
    ''' unrecognised.
    ''' </summary>
    Private Const AdvancedOperationPropertiesName As String = "Accessories.AdvancedOperationProperties"

    Private document As Esprit.Document
    ''' <summary>
    ''' Disconnect tests this field before it touches document, so a Nothing group makes Disconnect
    ''' do nothing.
    ''' </summary>
    Private group As Esprit.Group
    

    ''' <summary>
    ''' Hides the folder only when the group holds exactly one part operation, then calls
    ''' document_BeforeDocumentClose whenever group is set, whatever the group contains.
    ''' </summary>
    Friend Sub Disconnect()
        If group IsNot Nothing Then
            If group.Count = 1 Then
                Dim partOperation As Esprit.PartOperation = Nothing
                ' Item is indexed from 1 here, so this reads the group's only member.
                If IsPartOperation(group.Item(1), partOperation) Then
                    Dim partOperationCustomProperties As EspritProperties.CustomProperties = partOperation.CustomProperties
                    HideAdvancedProperties(partOperationCustomProperties)
                    ' Refreshes even if HideAdvancedProperties found nothing to hide, unlike
                    ' group_OnChanged, which refreshes only on change.
                    document.Refresh()
                End If
            End If

            ' Reached for any non-Nothing group, including an empty one or one with several items.
            document_BeforeDocumentClose()
        End If
    End Sub

    Private Sub group_OnChanged()
        ' With zero or several items nothing is updated, so folders already shown on other
        ' operations stay as they are.
        If group.Count = 1 Then
            Dim partOperation As Esprit.PartOperation = Nothing
            If IsPartOperation(group.Item(1), partOperation) Then
                Dim technology As EspritTechnology.Technology = partOperation.Technology

                Dim partOperationCustomProperties As EspritProperties.CustomProperties = partOperation.CustomProperties
                Dim advancedOperationCustomProperties As EspritProperties.CustomProperties = Nothing
                ' Starts False; any creation, value change, removal, caption change or visibility
                ' change sets it, and it is never reset to False.
                Dim modified As Boolean
                If Not HasCustomProperties(partOperationCustomProperties,
                                           AdvancedOperationPropertiesName,
                                           advancedOperationCustomProperties) Then

                    ' A newly created folder counts as a modification so that the document refresh
                    ' at the end runs.
                    advancedOperationCustomProperties =
                        AddCustomProperties(partOperationCustomProperties,
                                            AdvancedOperationPropertiesName,
                                            True,
                                            True,
                                            My.Resources.AdvancedOperationPropertiesFolderCaption,
                                            Nothing)
                    modified = True
                Else
                    ' The same folder object is used through the CustomProperty interface so its
                    ' caption and Visible flag can be updated.
                    Dim cp As EspritProperties.CustomProperty = advancedOperationCustomProperties
                    If UpdateCaptionAndMakeVisible(
                        cp,
                        caption:=My.Resources.AdvancedOperationPropertiesFolderCaption) Then

                        modified = True
                    End If
                End If

                ' PostCycleCode mirrors technology.PostCode and is always present once the folder
                ' exists.
                Dim postCycleCode As EspritProperties.CustomProperty = Nothing
                If Not HasCustomProperty(advancedOperationCustomProperties,
                                         "PostCycleCode",
                                         postCycleCode) Then

                    postCycleCode =
                        AddCustomInt32(advancedOperationCustomProperties,
                                       "PostCycleCode",
                                       technology.PostCode,
                                       True,
                                       True,
                                       My.Resources.AdvancedOperationPropertiesPostCycleCode,
                                       Nothing)
                    modified = True
                Else
                    ' The stored value is converted with CInt before comparison, so only a real
                    ' difference in the number marks a change.
                    If CInt(postCycleCode.Value) <> technology.PostCode Then
                        postCycleCode.Value = technology.PostCode
                        modified = True
                    End If
                    If UpdateCaptionAndMakeVisible(
                        postCycleCode,
                        caption:=My.Resources.AdvancedOperationPropertiesPostCycleCode) Then

                        modified = True
                    End If
                End If

                Dim technologySubType As EspritProperties.CustomProperty = Nothing
                If Not HasCustomProperty(advancedOperationCustomProperties,
                                         "TechnologySubType",
                                         technologySubType) Then

                    ' A subtype of 0 creates no entry, so a missing TechnologySubType entry stands
                    ' for a zero subtype.
                    If technology.TechnologySubType <> 0 Then
                        technologySubType =
                            AddCustomInt32(advancedOperationCustomProperties,
                                           "TechnologySubType",
                                           technology.TechnologySubType,
                                           True,
                                           True,
                                           My.Resources.AdvancedOperationPropertiesTechnologySubType,
                                           Nothing)
                        modified = True
                    End If
                Else
                    If CInt(technologySubType.Value) <> technology.TechnologySubType Then
                        ' Example: stored 3 and technology now 5 sets the value to 5; stored 3 and
                        ' technology now 0 removes the entry instead of storing 0.
                        If technology.TechnologySubType <> 0 Then
                            technologySubType.Value = technology.TechnologySubType
                            modified = True
                        Else
                            advancedOperationCustomProperties.Remove("TechnologySubType")
                            modified = True
                        End If
                    End If
                    If UpdateCaptionAndMakeVisible(
                        technologySubType,
                        caption:=My.Resources.AdvancedOperationPropertiesTechnologySubType) Then

                        modified = True
                    End If
                End If

                ' TypeName gives the runtime type name of the technology object, and Substring(1)
                ' drops its first character, so a name "XAbc" is stored as "Abc".
                Dim technologyClassName As String = TypeName(technology).Substring(1)
                Dim technologyClassNameCp As EspritProperties.CustomProperty = Nothing
                If Not HasCustomProperty(advancedOperationCustomProperties,
                                         "TechnologyClassName",
                                         technologyClassNameCp) Then

                    technologyClassNameCp =
                        AddCustomString(advancedOperationCustomProperties,
                                        "TechnologyClassName",
                                        technologyClassName,
                                        True,
                                        True,
                                        My.Resources.AdvancedOperationPropertiesTechnologyClassName,
                                        Nothing)
                    modified = True
                Else
                    If technologyClassNameCp.Value.ToString() <> technologyClassName Then
                        technologyClassNameCp.Value = technologyClassName
                        modified = True
                    End If
                    If UpdateCaptionAndMakeVisible(
                        technologyClassNameCp,
                        caption:=My.Resources.AdvancedOperationPropertiesTechnologyClassName) Then

                        modified = True
                    End If
                End If

                ' Computed exactly as at the class name above, so the
                ' TechnologyClassDescriptorValue entry holds the same text as TechnologyClassName.
                Dim technologyClassDescriptionValue = TypeName(technology).Substring(1)
                Dim technologyClassDescriptorCp As EspritProperties.CustomProperty = Nothing
                If Not HasCustomProperty(advancedOperationCustomProperties,
                                         "TechnologyClassDescriptorValue",
                                         technologyClassDescriptorCp) Then

                    technologyClassDescriptorCp =
                        AddCustomString(advancedOperationCustomProperties,
                                        "TechnologyClassDescriptorValue",
                                        technologyClassDescriptionValue,
                                        True,
                                        True,
                                        My.Resources.AdvancedOperationPropertiesTechnologyClassDescription,
                                        Nothing)
                    modified = True
                Else
                    If technologyClassDescriptorCp.Value.ToString() <> technologyClassDescriptionValue Then
                        technologyClassDescriptorCp.Value = technologyClassDescriptionValue
                        modified = True
                    End If
                    If UpdateCaptionAndMakeVisible(
                        technologyClassDescriptorCp,
                        caption:=My.Resources.AdvancedOperationPropertiesTechnologyClassDescription) Then

                        modified = True
                    End If
                End If


                ' The enum's name as text; the TechnologyTypeValue entry below stores the same
                ' enum as its integer.
                Dim technologyTypeName As String = technology.TechnologyType.ToString()
                Dim technologyTypeNameCp As EspritProperties.CustomProperty = Nothing
                If Not HasCustomProperty(advancedOperationCustomProperties,
                                         "TechnologyTypeName",
                                         technologyTypeNameCp) Then

                    technologyTypeNameCp =
                        AddCustomString(advancedOperationCustomProperties,
                                        "TechnologyTypeName",
                                        technologyTypeName,
                                        True,
                                        True,
                                        My.Resources.AdvancedOperationPropertiesTechnologyTypeName,
                                        Nothing)
                    modified = True
                Else
                    If technologyTypeNameCp.Value.ToString() <> technologyTypeName Then
                        technologyTypeNameCp.Value = technologyTypeName
                        modified = True
                    End If
                    If UpdateCaptionAndMakeVisible(
                        technologyTypeNameCp,
                        caption:=My.Resources.AdvancedOperationPropertiesTechnologyTypeName) Then

                        modified = True
                    End If
                End If

                Dim technologyTypeValue As EspritProperties.CustomProperty = Nothing
                If Not HasCustomProperty(advancedOperationCustomProperties,
                                         "TechnologyTypeValue",
                                         technologyTypeValue) Then

                    technologyTypeValue =
                        AddCustomInt32(advancedOperationCustomProperties,
                                       "TechnologyTypeValue",
                                       CType(technology.TechnologyType, Integer),
                                       True,
                                       True,
                                       My.Resources.AdvancedOperationPropertiesTechnologyTypeValue,
                                       Nothing)
                    modified = True
                Else
                    ' Both sides are compared as integers, so a change of technology type is
                    ' caught whether the stored value came from an integer or from the enum.
                    If CInt(technologyTypeValue.Value) <> CType(technology.TechnologyType, Integer) Then
                        technologyTypeValue.Value = technology.TechnologyType
                        modified = True
                    End If
                    If UpdateCaptionAndMakeVisible(
                        technologyTypeValue,
                        caption:=My.Resources.AdvancedOperationPropertiesTechnologyTypeValue) Then

                        modified = True
                    End If
                End If

                ' Refreshing only on change avoids redrawing when an operation is reselected with
                ' nothing new to write.
                If modified Then
                    document.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike group_OnChanged, this handles any number of removed objects, and OfType skips those
    ''' that are not part operations.
    ''' </summary>
    Private Sub group_OnRemove(ByRef objects As Array)
        Dim partOperations = objects.OfType(Of Esprit.PartOperation)()

        For Each partOperation In partOperations
            Dim partOperationCustomProperties As EspritProperties.CustomProperties = partOperation.CustomProperties
            HideAdvancedProperties(partOperationCustomProperties)
        Next
    End Sub

    ''' <summary>
    ''' AndAlso keeps the CType from running when the folder is missing and the out variable is
    ''' still Nothing. Folders that are already hidden are left untouched.
    ''' </summary>
    Private Sub HideAdvancedProperties(customProperties As EspritProperties.CustomProperties)
        Dim advancedOperationCustomProperties As EspritProperties.CustomProperties = Nothing
        If HasCustomProperties(customProperties,
                               AdvancedOperationPropertiesName,
                               advancedOperationCustomProperties) AndAlso
                 CType(advancedOperationCustomProperties, EspritProperties.CustomProperty).Visible Then

            HideAll(advancedOperationCustomProperties)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when either the caption or the visibility was changed, which lets callers fold
    ''' the result into their modified flag.
    ''' </summary>
    Private Function UpdateCaptionAndMakeVisible(customProperty As EspritProperties.CustomProperty, caption As String) As Boolean
        Dim modified = False
        ' The comparison ignores case, so a caption that differs only in letter case, such as
        ' "Post Code" against "POST CODE", is kept and does not count as a change.
        If Not customProperty.Caption.Equals(caption, StringComparison.OrdinalIgnoreCase) Then
            customProperty.Caption = caption
            modified = True
        End If
        If Not customProperty.Visible Then
            customProperty.Visible = True
            modified = True
        End If
        Return modified
    End Function

End Class
