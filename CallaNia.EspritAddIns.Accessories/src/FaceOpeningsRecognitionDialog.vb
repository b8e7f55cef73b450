' A dialog that collects two lists of solid faces, starting and ending, picked in the Esprit
' document. Focusing a list box creates a face-only selection handler for it on first entry. Each
' pick the handler reports is added to that list box as text. Leaving the box ends the selection.
' F1 and the help button both open the same help.
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class FaceOpeningsRecognitionDialog

#Region " Data Members "

    Private ReadOnly document As Esprit.Document = AnnexLibraries.EspritAddIn.Document
    Private formManager As AnnexLibraries.UtilityAnnex.FormManager
    ''' <summary>
    ''' Index 0 serves the starting-faces list and index 1 the ending-faces list. Each handler is
    ''' created on the first Enter of its list box and kept afterwards, so its OnAdd is wired only
    ''' once.
    ''' </summary>
    Private ReadOnly selectionSetHandler(1) As SelectionSetHandler

#End Region

#Region " Protected Overridden Methods "

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        ' Setting Handled before the base call stops WinForms from passing the help request on to
        ' the parent control.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Me.formManager = New AnnexLibraries.UtilityAnnex.FormManager(Me, My.Settings, True)
    End Sub

#End Region

#Region " Events "

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub StartingFaces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstStartingFaces.Enter
        ' After the first Enter this branch is skipped, so later entries reuse the same handler
        ' and subscription.
        If Me.selectionSetHandler(0) Is Nothing Then
            Me.selectionSetHandler(0) = New SelectionSetHandler("TODO: Pick Starting Faces", New EspritConstants.espDigitizeType() {EspritConstants.espDigitizeType.espFACE}, True)
            AddHandler Me.selectionSetHandler(0).OnAdd, AddressOf Me.SelectionSetHandler0_OnAdd
        End If
    End Sub

    Private Sub StartingFaces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstStartingFaces.Leave
        ' Leave only follows an Enter, so the handler was created by StartingFaces_Enter.
        Me.selectionSetHandler(0).TerminateSelection()
    End Sub

    Private Sub EndingFaces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEndingFaces.Enter
        If Me.selectionSetHandler(1) Is Nothing Then
            Me.selectionSetHandler(1) = New SelectionSetHandler("TODO: Pick Ending Faces", New EspritConstants.espDigitizeType() {EspritConstants.espDigitizeType.espFACE}, False)
            AddHandler Me.selectionSetHandler(1).OnAdd, AddressOf Me.SelectionSetHandler1_OnAdd
        End If
    End Sub

    Private Sub EndingFaces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEndingFaces.Leave
        Me.selectionSetHandler(1).TerminateSelection()
    End Sub

    Private Sub SelectionSetHandler0_OnAdd(ByVal objects As Object(), ByVal DigitizedInfo As Object, ByRef clearSelection As Boolean)
        AddFaces(Me.lstStartingFaces, objects)
    End Sub

    Private Sub SelectionSetHandler1_OnAdd(ByVal objects As Object(), ByVal DigitizedInfo As Object, ByRef clearSelection As Boolean)
        AddFaces(Me.lstEndingFaces, objects)
    End Sub

    Private Sub AddFaces(ByVal listBox As ListBox, ByVal objects As Object())
        With listBox.Items
            ' Cast is lazy, so a non-SolidFace element throws InvalidCastException only after the
            ' faces before it have been added.
            For Each face As EspritSolids.SolidFace In objects.Cast(Of EspritSolids.SolidFace)()
                .Add("TODO: Face" & face.Identity)
            Next face
        End With
    End Sub

#End Region

End Class
