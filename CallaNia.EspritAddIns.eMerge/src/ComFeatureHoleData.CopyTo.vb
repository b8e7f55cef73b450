Imports EspritFeatures

Partial Public Class ComFeatureHoleData
    ''' <summary>
    ''' Writes every captured value back onto the hole, and adds one hole item of each captured
    ''' item's type, filled from that item.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef comFeatureHole As ComFeatureHole)
        With comFeatureHole
            .BoreDepth = Me.BoreDepth
            .BoreDiameter = Me.BoreDiameter
            .BottomAngleDeg = Me.BottomAngleDeg
            .ChamferAngleDeg = Me.ChamferAngleDeg
            .ChamferDiameter = Me.ChamferDiameter
            ' The hole's own collection receives the captured custom properties. When none were
            ' captured, the hole keeps whatever properties it already has.
            If Me.CustomProperties IsNot Nothing Then
                Me.CustomProperties.CopyTo(.CustomProperties)
            End If
            .HeadClearance = Me.HeadClearance
            .HoleDepth = Me.HoleDepth
            .HoleDiameter = Me.HoleDiameter
            ' Nothing here clears the hole's existing items first. Each captured item adds one new
            ' item of its own Type through Add, and that new item is then filled from the captured
            ' data.
            If Me.HoleItems IsNot Nothing Then
                For Each itemData In Me.HoleItems
                    Dim item As IComFeatureHoleItem = .HoleItems.Add(itemData.Type)
                    itemData.CopyTo(item)
                Next
            End If
            ' Normal and point are assigned from CopyToNew. When either was captured as Nothing,
            ' the hole's current value is left unchanged.
            If Me.HoleNormal IsNot Nothing Then .HoleNormal = Me.HoleNormal.CopyToNew()
            If Me.HolePoint IsNot Nothing Then .HolePoint = Me.HolePoint.CopyToNew()
            .MajorDiameter = Me.MajorDiameter
            .MinorDiameter = Me.MinorDiameter
            .ThreadDepth = Me.ThreadDepth
            .ThreadDiameter = Me.ThreadDiameter
            .ThreadPitch = Me.ThreadPitch
            .ThroughAll = Me.ThroughAll
            .Type = Me.Type
        End With
    End Sub
End Class
