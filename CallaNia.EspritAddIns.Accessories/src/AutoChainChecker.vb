' Adjusts feature chains just built by auto-chaining so that they start or end at points the user
' has grouped. ParseGraphicsArrayForFeatureChains picks the feature chains out of a graphics array
' and collects the grouped points once. It then passes each chain to CheckFeatureChain and
' refreshes the document if any chain was changed. Closed chains may be reversed to the configured
' default direction and get a new start point. Open chains are trimmed at grouped points that lie
' on their first or last item. AbortOldAutoChain is a separate gate: it asks whether to go on and
' can save an autosave backup first.
Imports CallaNia.AnnexLibraries.EspritAnnex

Public Class AutoChainChecker

    ''' <summary>
    ''' Shared switch: when False, closed chains keep the direction they were built with.
    ''' </summary>
    Public Shared CheckFeatureDirection As Boolean = True
    Private Shared ReadOnly oldAutoChainConfirmationMessage As String = My.Resources.OldAutoChainConfirmationMessage1 & vbCrLf & My.Resources.OldAutoChainConfirmationMessage2 & vbCrLf & My.Resources.OldAutoChainConfirmationMessage3

    ''' <summary>
    ''' Returns True only when the confirmation prompt is turned on and the user answers No.
    ''' Otherwise, if autosave is on, a backup is attempted before continuing.
    ''' </summary>
    Public Shared Function AbortOldAutoChain() As Boolean
        Dim abort As Boolean
        If My.Settings.PromptForOldAutoChainConfirmation AndAlso Connect.HelpManager.ShowMessage(oldAutoChainConfirmationMessage, My.Resources.AutoChainCheckerTitle, "AutoChainOptions", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            abort = True
        ElseIf AutoSaveUtilities.AutoSaveEnabled() Then
            AutoSaveUtilities.TrySaveBackupFile()
        End If
        Return abort
    End Function

    ''' <summary>
    ''' Returns True when the chain was reversed, re-started or trimmed. Chain items are indexed
    ''' from 1, so featureChain(1) is the first item and featureChain(Count) the last.
    ''' </summary>
    Private Shared Function CheckFeatureChain(featureChain As Esprit.FeatureChain, groupedPoints As List(Of Esprit.Point)) As Boolean
        Dim chainSplit As Boolean
        Dim reversed As Boolean
        If featureChain.IsClosed Then
            If CheckFeatureDirection AndAlso FeatureUtilities.FeatureDirection(featureChain) <> My.Settings.DefaultClosedChainDirection Then
                featureChain.Reverse()
                reversed = True
            End If
            ' Only the first grouped point found on a closed chain becomes its start point, and
            ' any later points are ignored.
            For i As Integer = 0 To groupedPoints.Count - 1
                Dim groupedPoint As Esprit.Point = groupedPoints(i)
                If FeatureUtilities.IsPointOn(featureChain, groupedPoint, 0) Then
                    FeatureUtilities.ChangeStartPoint(featureChain, groupedPoint)
                    Return True
                End If
            Next
            Return reversed
        ElseIf featureChain.Count = 1 Then
            Return False
        Else
            Dim firstItem As EspritGeometryBase.ComGeoBounded = CType(featureChain(1), EspritGeometryBase.ComGeoBounded)
            Dim lastItem As EspritGeometryBase.ComGeoBounded = CType(featureChain(featureChain.Count), EspritGeometryBase.ComGeoBounded)
            For i As Integer = 0 To groupedPoints.Count - 1
                Dim groupedPoint As Esprit.Point = groupedPoints(i)
                Dim comPoint As EspritGeometryBase.IComPoint = CType(groupedPoint, EspritGeometryBase.IComPoint)
                ' To trim the start, the chain is reversed so that its start becomes its end. It
                ' is then split at the point, the piece beyond the point is removed, and the chain
                ' is reversed back. For example, with three segments and a grouped point partway
                ' along the first segment, the chain then begins at that point.
                If IsPointOn(firstItem, comPoint) Then
                    With featureChain
                        .Reverse()
                        If FeatureUtilities.Split(featureChain, groupedPoint) Then
                            .RemoveEnd()
                            ' A second successful split means both ends have been trimmed, so the
                            ' loop stops. The chain is restored to its forward direction before
                            ' returning.
                            If chainSplit Then
                                .Reverse()
                                Return True
                            End If
                            chainSplit = True
                        End If
                        .Reverse()
                    End With
                End If
                ' The end is trimmed without reversing, since RemoveEnd already drops the piece
                ' after the split point.
                If IsPointOn(lastItem, comPoint) AndAlso FeatureUtilities.Split(featureChain, groupedPoint) Then
                    featureChain.RemoveEnd()
                    If chainSplit Then
                        Return True
                    End If
                    chainSplit = True
                End If
            Next
            Return chainSplit
        End If
    End Function

    Private Shared Function GetGroupedPoints() As List(Of Esprit.Point)
        ' Gets the grouped points from whichever source is smaller: the group selection when it
        ' holds fewer items than the document has points, and otherwise a scan of every document
        ' point for its Grouped flag.
        If EspritManager.Group.Count < EspritManager.Document.Points.Count Then
            Dim selectionSet As Esprit.SelectionSet = SelectionSetUtilities.GetGroupSelection()
            Dim points As List(Of Esprit.Point) = SelectionSetUtilities.GetGroupSelection().OfType(Of Esprit.Point)().ToList()
            SelectionSetUtilities.RemoveSelectionSet(selectionSet)
            Return points
        Else
            Return EspritManager.Document.Points.Cast(Of Esprit.Point)().Where(Function(item) item.Grouped).ToList()
        End If
    End Function

    ''' <summary>
    ''' A point counts as on the item only if the item reports it on within the system tolerance and
    ''' the closest point it returns is also within that tolerance of the given point.
    ''' </summary>
    Public Shared Function IsPointOn(comGeoBounded As EspritGeometryBase.ComGeoBounded, point As EspritGeometryBase.IComPoint) As Boolean
        Dim closestPoint As EspritGeometryBase.IComPoint = New EspritGeometry.ComPoint
        Dim tolerance As Double = SystemToleranceProvider.DefaultSystemTolerance.Value
        Return comGeoBounded.IsPointOn(point, tolerance, tolerance, closestPoint) AndAlso point.IsSameTolerance(closestPoint, tolerance)
    End Function

    Public Shared Sub ParseGraphicsArrayForFeatureChains(graphicsArray As Esprit.GraphicsArray)
        Dim featureChains As IEnumerable(Of Esprit.FeatureChain) = graphicsArray.Cast(Of Esprit.GraphicObject)().OfType(Of Esprit.FeatureChain)()
        Dim groupedPoints As List(Of Esprit.Point)
        Dim changed As Boolean
        ' Grouped points are fetched only when the array holds at least one feature chain, and the
        ' document is refreshed once at the end rather than once per chain.
        If featureChains.Any() Then
            groupedPoints = GetGroupedPoints()
            For Each chain As Esprit.FeatureChain In featureChains
                If CheckFeatureChain(chain, groupedPoints) Then
                    changed = True
                End If
            Next
            If changed Then
                graphicsArray.Document.Refresh()
            End If
        End If
    End Sub

End Class
