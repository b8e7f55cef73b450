Imports CallaNia.AnnexLibraries.EspritAnnex

Partial Class WrapUnwrapInputDialog

    ''' <summary>
    ''' Unwraps the grouped features about the axis of the combo box: the counterpart of
    ''' WrapFeatures, undoing its quarter turn first.
    ''' </summary>
    Private Sub UnwrapFeatures()
        Dim origin As Esprit.Point = document.GetPoint(0, 0, 0)
        Dim startsQ1OrQ2 As Boolean
        With SelectionSetUtilities.GetSelectionSet
            Select Case DirectCast(cboAxis.SelectedValue, WrapAxis)
                Case WrapAxis.X
                    For Each feature In groupedFeatures
                        .Add(UnwrapFeatureAboutX(feature, inputData, startsQ1OrQ2))
                    Next
                Case WrapAxis.Y
                    For Each feature In groupedFeatures
                        .Add(UnwrapFeatureAboutY(feature, inputData, startsQ1OrQ2))
                    Next
                Case WrapAxis.Z
                    For Each feature In groupedFeatures
                        .Add(UnwrapFeatureAboutZ(feature, inputData, startsQ1OrQ2))
                    Next
            End Select
        End With
    End Sub

End Class
