' Dialog that lets the user pick one of six signed plane orientations and one of four quadrants,
' then builds an Esprit plane for that isometric view and activates it. Radio buttons serve the
' full layout and combo boxes the compact one. A radio button Click sets the matching combo index,
' and the combo's SelectedIndexChanged handler resolves the enum and calls SetViewPlane. The
' animation and compact-layout choices are read from My.Settings in OnLoad and saved when the form
' closes.
Imports CallaNia.AnnexLibraries.EspritAnnex.PlaneUtilities
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class CustomIsometricViews

  ''' <summary>
  ''' Both values stay zero, which matches no enum member, until a selection sets them; SetViewPlane
  ''' does nothing while either is zero.
  ''' </summary>
  Private Property Orientation As IsometricOrientation
  Private Property Quadrant As IsometricQuadrant
  Private document As Esprit.Document

  ''' <summary>
  ''' The sign marks the plus or minus side, and the magnitude (1 to 3) selects the plane pair and
  ''' the entry of axisLine used for quadrant rotation.
  ''' </summary>
  Public Enum IsometricOrientation
    YZ_XMinus = -1
    ZX_YMinus = -2
    XY_ZMinus = -3
    YZ_XPlus = 1
    ZX_YPlus = 2
    XY_ZPlus = 3
  End Enum

  Public Enum IsometricQuadrant
    Q1 = 1
    Q2 = 2
    Q3 = 3
    Q4 = 4
  End Enum

  Private formManager As FormManager
  ''' <summary>
  ''' Index 0 is the compact minimum size and index 1 the full one.
  ''' </summary>
  Private ReadOnly minSize() As Size = {New Size(250, 88), New Size(250, 157)}
  ''' <summary>
  ''' 157 - 88 = 69 pixels, the amount the form shrinks when it switches to compact mode.
  ''' </summary>
  Private ReadOnly heightDifference As Integer = minSize(1).Height - minSize(0).Height
  ''' <summary>
  ''' Roughly 0.7071, 0.5774, 0.8165 and 0.4082, the components of unit vectors along isometric
  ''' directions.
  ''' </summary>
  Private ReadOnly halfRoot2 As Double = Math.Sqrt(2) / 2.0
  Private ReadOnly rootOneThird As Double = Math.Sqrt(1.0 / 3.0)
  Private ReadOnly rootTwoThirds As Double = Math.Sqrt(2.0 / 3.0)
  Private ReadOnly halfRootTwoThirds As Double = rootTwoThirds / 2.0
  ''' <summary>
  ''' Indexed by Abs(Orientation) - 1, so YZ uses entry 0, ZX entry 1 and XY entry 2.
  ''' </summary>
  Private axisLine() As Esprit.Line
  Private viewPlane As Esprit.Plane

  ''' <summary>
  ''' Entry order fixes the combo indexes that ComboOrientation_SelectedIndexChanged converts back
  ''' to enum values, so it must not change.
  ''' </summary>
  Private ReadOnly orientations As New Dictionary(Of IsometricOrientation, String) From {
    {IsometricOrientation.XY_ZPlus, "XY Z+"},
    {IsometricOrientation.ZX_YPlus, "ZX Y+"},
    {IsometricOrientation.YZ_XPlus, "YZ X+"},
    {IsometricOrientation.XY_ZMinus, "XY Z-"},
    {IsometricOrientation.ZX_YMinus, "ZX Y-"},
    {IsometricOrientation.YZ_XMinus, "YZ X-"}
  }

  Private ReadOnly quadrants As New Dictionary(Of IsometricQuadrant, String) From {
    {IsometricQuadrant.Q1, "Q1"},
    {IsometricQuadrant.Q2, "Q2"},
    {IsometricQuadrant.Q3, "Q3"},
    {IsometricQuadrant.Q4, "Q4"}
  }

  Private orientationButtons As Dictionary(Of IsometricOrientation, RadioButton)
  Private quadrantButtons() As RadioButton

  ''' <summary>
  ''' Saves the menu check states so the next OnLoad restores them.
  ''' </summary>
  Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
    MyBase.OnFormClosing(e)

    With My.Settings
      .CustomIsometricViewsAnimation = mnuAnimation.Checked
      .CustomIsometricViewsCompactDialog = mnuCompactDialog.Checked
      .Save()
    End With
  End Sub

  Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
    Connect.HelpManager.ShowHelp(Me)
    hevent.Handled = True
    ' Marking the event handled before the base call stops the default help handling after our own
    ' help is shown.
    MyBase.OnHelpRequested(hevent)
  End Sub

  <System.Runtime.InteropServices.DllImport("user32.dll")>
  Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)

    ' GetHicon creates an unmanaged handle that Icon.FromHandle does not own, so the form keeps a
    ' clone and the handle is destroyed right after.
    Dim iconHandle As IntPtr = My.Resources.ShowCustomIsometricViewsDialog16.GetHicon
    Using handleIcon As Icon = Icon.FromHandle(iconHandle)
      Icon = CType(handleIcon.Clone(), Icon)
    End Using
    If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
    formManager = New FormManager(Me, My.Settings, True)

    orientationButtons = New Dictionary(Of IsometricOrientation, RadioButton) From {
      {IsometricOrientation.XY_ZPlus, rdoXY_ZPlus},
      {IsometricOrientation.ZX_YPlus, rdoZX_YPlus},
      {IsometricOrientation.YZ_XPlus, rdoYZ_XPlus},
      {IsometricOrientation.XY_ZMinus, rdoXY_ZMinus},
      {IsometricOrientation.ZX_YMinus, rdoZX_YMinus},
      {IsometricOrientation.YZ_XMinus, rdoYZ_XMinus}
    }

    quadrantButtons = {rdoQuadrant1, rdoQuadrant2, rdoQuadrant3, rdoQuadrant4}
    rdoXY_ZPlus.Text = "XY Z+"
    rdoZX_YPlus.Text = "ZX Y+"
    rdoYZ_XPlus.Text = "YZ X+"
    rdoXY_ZMinus.Text = "XY Z-"
    rdoZX_YMinus.Text = "ZX Y-"
    rdoYZ_XMinus.Text = "YZ X-"

    rdoQuadrant1.Text = "1"
    rdoQuadrant2.Text = "2"
    rdoQuadrant3.Text = "3"
    rdoQuadrant4.Text = "4"

    Call GetViewPlane()

    ' Each list item is a KeyValuePair, so SetDataSource makes the combo show the text while
    ' SelectedValue returns the enum.
    SetDataSource(cboOrientation, orientations.ToList)
    SetDataSource(cboQuadrant, quadrants.ToList)

    With My.Settings
      mnuAnimation.Checked = .CustomIsometricViewsAnimation
      mnuCompactDialog.Checked = .CustomIsometricViewsCompactDialog
    End With

    ' Applies the saved compact or full layout as if the menu item had been clicked.
    Call CompactDialog_Click(mnuCompactDialog, Nothing)
  End Sub

  Private Sub ComboOrientation_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) _
  Handles cboOrientation.SelectionChangeCommitted
    Orientation = CType(cboOrientation.SelectedValue, IsometricOrientation)
    orientationButtons(Orientation).Checked = True
  End Sub

  Private Sub ComboQuadrant_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) _
  Handles cboQuadrant.SelectionChangeCommitted
    Quadrant = CType(cboQuadrant.SelectedValue, IsometricQuadrant)
    ' Quadrant values start at 1 and the array at 0, so Q1 checks quadrantButtons(0).
    quadrantButtons(Quadrant - 1).Checked = True
  End Sub

  Private Sub ComboOrientation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles cboOrientation.SelectedIndexChanged
    Dim index As Integer = cboOrientation.SelectedIndex

    ' Index 0 to 2 gives 3 - index (0 gives XY_ZPlus = 3), and index 3 to 5 gives index - 6 (5
    ' gives -1, YZ_XMinus).
    Orientation = CType(If(index < 3, 3 - index, index - 6), IsometricOrientation)

    ' After a radio button Click the button is already checked, so the combo is synced and the
    ' view applied; otherwise only the radio button is checked.
    If orientationButtons(Orientation).Checked Then
      cboOrientation.SelectedValue = Orientation
      SetViewPlane()
    Else
      orientationButtons(Orientation).Checked = True
    End If
  End Sub

  Private Sub ComboQuadrant_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
  Handles cboQuadrant.SelectedIndexChanged
    ' Combo index 0 to 3 maps to Q1 to Q4.
    Quadrant = CType(cboQuadrant.SelectedIndex + 1, IsometricQuadrant)

    If quadrantButtons(Quadrant - 1).Checked Then
      cboQuadrant.SelectedValue = Quadrant
      SetViewPlane()
    Else
      quadrantButtons(Quadrant - 1).Checked = True
    End If
  End Sub

  Private Sub CompactDialog_Click(ByVal sender As Object, ByVal e As EventArgs) _
  Handles mnuCompactDialog.Click
    With TableLayoutPanel1.Controls
      If mnuCompactDialog.Checked Then
        .Remove(grpOrientation)
        .Remove(grpQuadrant)
        ' In compact mode the first row takes the height, and the 69-pixel shrink matches the
        ' removed group boxes.
        TableLayoutPanel1.RowStyles(0).Height = 100.0!
        MinimumSize = minSize(0)
        Size = New Size(Width, Height - heightDifference)

        If Not .Contains(grpOrientationCompact) Then
          .Add(grpOrientationCompact)
        End If

        If Not .Contains(grpQuadrantCompact) Then
          .Add(grpQuadrantCompact)
        End If

        ' Copies the current selection into the combos, which were hidden while the radio buttons
        ' were used.
        cboOrientation.SelectedValue = Orientation
        cboQuadrant.SelectedValue = Quadrant
      Else
        .Remove(grpOrientationCompact)
        .Remove(grpQuadrantCompact)
        TableLayoutPanel1.RowStyles(0).Height = 0
        ' Raising the minimum height back to 157 makes the form grow again, since the compact
        ' branch is the only one that changes Size directly.
        MinimumSize = minSize(1)

        If Not .Contains(grpOrientation) Then
          .Add(grpOrientation)
        End If

        If Not .Contains(grpQuadrant) Then
          .Add(grpQuadrant)
        End If
      End If
    End With
  End Sub

  Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As EventArgs) _
  Handles mnuHelp.Click
    Connect.HelpManager.ShowHelp(Me)
  End Sub

  ''' <summary>
  ''' Each radio button only moves its combo; the combo's SelectedIndexChanged handler does the
  ''' actual work.
  ''' </summary>
  Private Sub XY_ZPlus_Click(sender As Object, e As EventArgs) _
  Handles rdoXY_ZPlus.Click
    cboOrientation.SelectedIndex = 0
  End Sub

  Private Sub ZX_YPlus_Click(sender As Object, e As EventArgs) _
  Handles rdoZX_YPlus.Click
    cboOrientation.SelectedIndex = 1
  End Sub

  Private Sub YZ_XPlus_Click(sender As Object, e As EventArgs) _
  Handles rdoYZ_XPlus.Click
    cboOrientation.SelectedIndex = 2
  End Sub

  Private Sub XY_ZMinus_Click(sender As Object, e As EventArgs) _
  Handles rdoXY_ZMinus.Click
    cboOrientation.SelectedIndex = 3
  End Sub

  Private Sub ZX_YMinus_Click(sender As Object, e As EventArgs) _
  Handles rdoZX_YMinus.Click
    cboOrientation.SelectedIndex = 4
  End Sub

  Private Sub YZ_XMinus_Click(sender As Object, e As EventArgs) _
  Handles rdoYZ_XMinus.Click
    cboOrientation.SelectedIndex = 5
  End Sub

  Private Sub Quadrant1_Click(sender As Object, e As EventArgs) _
  Handles rdoQuadrant1.Click
    cboQuadrant.SelectedIndex = 0
  End Sub

  Private Sub Quadrant2_Click(sender As Object, e As EventArgs) _
  Handles rdoQuadrant2.Click
    cboQuadrant.SelectedIndex = 1
  End Sub

  Private Sub Quadrant3_Click(sender As Object, e As EventArgs) _
  Handles rdoQuadrant3.Click
    cboQuadrant.SelectedIndex = 2
  End Sub

  Private Sub Quadrant4_Click(sender As Object, e As EventArgs) _
  Handles rdoQuadrant4.Click
    cboQuadrant.SelectedIndex = 3
  End Sub

#Region "Routines"
  Private Sub SetDataSource(ByVal comboBox As ComboBox, ByVal dataSource As IList)
    comboBox.DisplayMember = "Value"
    comboBox.ValueMember = "Key"
    comboBox.DataSource = dataSource
  End Sub

  Private Sub SetViewPlane()
    ' AndAlso binds tighter than OrElse, so this exits if there is no document and GetViewPlane
    ' fails, or if either selection is still zero.
    If document Is Nothing AndAlso Not GetViewPlane() OrElse Orientation = Nothing OrElse Quadrant = Nothing Then
      Exit Sub
    End If

    Select Case Orientation
      Case IsometricOrientation.YZ_XMinus, IsometricOrientation.YZ_XPlus
        ' The nine values are three mutually perpendicular unit vectors; for example 0.8165² +
        ' 0.4082² + 0.4082² = 0.667 + 0.167 + 0.167 = 1. The third one, ±1/√3 on each axis, is the
        ' isometric diagonal.
        SetPlaneVectors(
          viewPlane, 0.0, halfRoot2, -halfRoot2, rootTwoThirds, halfRootTwoThirds,
          halfRootTwoThirds, rootOneThird, -rootOneThird, -rootOneThird
        )

      Case IsometricOrientation.ZX_YMinus, IsometricOrientation.ZX_YPlus
        SetPlaneVectors(
          viewPlane, -halfRoot2, 0.0, halfRoot2, halfRootTwoThirds, rootTwoThirds,
          halfRootTwoThirds, -rootOneThird, rootOneThird, -rootOneThird
        )

      Case IsometricOrientation.XY_ZMinus, IsometricOrientation.XY_ZPlus
        SetPlaneVectors(
          viewPlane, halfRoot2, -halfRoot2, 0.0, halfRootTwoThirds, halfRootTwoThirds,
          rootTwoThirds, -rootOneThird, -rootOneThird, rootOneThird
        )

      Case Else
        Exit Sub
    End Select

    ' Orientation -2 (ZX Y-) gives Abs - 1 = 1, so the rotation uses axisLine(1).
    Dim axis As Esprit.Line = axisLine(Math.Abs(Orientation) - 1)

    ' Positive orientations rotate from the base vectors, with Q3 left unrotated; negative ones
    ' first flip the plane half a turn, then rotate, with Q1 left unrotated.
    Select Case Math.Sign(Orientation)
      Case 1
        Select Case Quadrant
          Case IsometricQuadrant.Q1
            viewPlane.Rotate(axis, Math.PI)
          Case IsometricQuadrant.Q2
            viewPlane.Rotate(axis, -Math.PI / 2)
          Case IsometricQuadrant.Q4
            viewPlane.Rotate(axis, Math.PI / 2)
        End Select

      Case -1
        ' The half turn sends the view to the opposite side of the plane pair, which is why the
        ' quadrant angles in this branch mirror the positive case.
        viewPlane.RotateUVW(Math.PI, 0, 0)

        Select Case Quadrant
          Case IsometricQuadrant.Q2
            viewPlane.Rotate(axis, Math.PI / 2)
          Case IsometricQuadrant.Q3
            viewPlane.Rotate(axis, Math.PI)
          Case IsometricQuadrant.Q4
            viewPlane.Rotate(axis, -Math.PI / 2)
        End Select

      Case Else
        Exit Sub
    End Select

    With viewPlane
      ' With animation off, redraw is paused around Activate so that only the final Refresh shows
      ' the new view.
      If Not mnuAnimation.Checked Then
        .Document.SuspendRedraw()
      End If

      .Activate()

      If Not mnuAnimation.Checked Then
        .Document.ResumeRedraw()
      End If

      .Document.Refresh()
    End With
  End Sub
#End Region
End Class
