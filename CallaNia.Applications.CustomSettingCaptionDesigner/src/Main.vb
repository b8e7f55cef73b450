' Holds the designer's shared state and previews a technology for the row selected in a grid.
' ViewTechnology takes the first selected row's bound descriptor and builds a technology of that
' type in the requested or last-used unit. It applies the active captions group to that technology
' and gets a tech page control for it. ShowTechnologyViewer then places that page in one viewer
' window that is created once and reused.
Option Strict On
Option Explicit On
Option Infer Off

Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.Applications.CustomSettingCaptionDesigner.CallaNia.InternalLibraries.ProgramAnnex
Imports ESPRIT.TechEditor.TechControls
Imports System.Windows.Forms

Public Module Main
    Friend activeCaptionsScheme As New CustomSettingCaptionsSchemeLocalizable
    Friend activeCaptionsGroup As ICustomSettingCaptionsGroupLocalizable
    Friend activeTechnologyTypeGroup As ITechnologyTypeGroup
    Friend technologyViewer As TechnologyViewer
    Friend technologyTypeGroupModified As Boolean
    Friend unsavedChanges As Boolean
    ''' <summary>
    ''' Unit remembered from the last ViewTechnology call that passed one; calls that omit the unit
    ''' reuse it.
    ''' </summary>
    Friend lastPreviewUnit As espUnitType

    Friend Sub ShowTechnologyViewer(owner As IWin32Window, technologyPageControl As TechPage)
        ' The viewer is created only once; its FormClosing handler hides it instead of closing on
        ' user close, so this instance stays usable.
        If technologyViewer Is Nothing Then
            technologyViewer = New TechnologyViewer
        End If

        With technologyViewer
            .SetTechnologyPageControl(technologyPageControl)
            ' A viewer that is already visible only has its page swapped and is not shown again.
            If .Visible = False Then
                .BringToFront()
                .Show(owner)
            End If
        End With
    End Sub

    Friend Sub ViewTechnology(owner As IWin32Window, sender As DataGridView, Optional unit As espUnitType? = Nothing)
        Dim selectedRows As DataGridViewSelectedRowCollection = sender.SelectedRows
        ' With no selected row the method does nothing and shows no message.
        If selectedRows.Count > 0 Then
            ' Only the first selected row is used, and its bound item must be a
            ' TechnologyTypeDescriptor or DirectCast throws.
            Dim selectedTechnologyType As espTechnologyType = DirectCast(selectedRows(0).DataBoundItem, TechnologyTypeDescriptor).TechnologyType

            ' For example, a call with a unit stores it here, and a later call without one builds
            ' its technology in that same unit.
            If unit.HasValue Then
                lastPreviewUnit = unit.Value
            Else
                unit = lastPreviewUnit
            End If
            Dim technology As EspritTechnology.ITechnology = EspritManager.TechnologyUtility.CreateTechnology(selectedTechnologyType, unit.Value)
            ' Captions are applied before the page control is built, so the preview shows them.
            Global.CallaNia.Applications.CustomSettingCaptionManagement.ApplyCaptions(technology, activeCaptionsGroup)
            Dim technologyPageControl As TechPage = Nothing
            If TechnologyEditorUtilities.TryGetTechnologyPageControl(technology, technologyPageControl, False, espTechEditType.espTET_DEFAULT) Then
                ShowTechnologyViewer(owner, technologyPageControl)
            Else
                MessageBox.Show(owner, My.Resources.UnableToDisplayTechnology, My.Application.Info.Title)
            End If
        End If
    End Sub
End Module
