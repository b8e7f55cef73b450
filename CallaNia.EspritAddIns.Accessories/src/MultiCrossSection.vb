' A dialog for editing multiple cross-section settings held in MultiCrossSectionInputData. The
' constructor loads stored options through OptionsManager and keeps the returned path, binds the
' controls to that data object and applies limits from the bounding box. Every close writes the
' data back to the same path. Changing the step strategy swaps which step field is visible.
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.EspritAddIns.Accessories.MultiCrossSectionInputData

Public Class MultiCrossSection

    Public ReadOnly MultiCrossSectionInputData As MultiCrossSectionInputData
    Private ReadOnly inputDataPath As String
    Private ReadOnly formManager As FormManager

    ''' <summary>
    ''' Frees the native handle made by GetHicon, because Icon.FromHandle does not take ownership of
    ''' it and disposing the wrapper leaves it allocated.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    Public Sub New(ByVal boundingBox As Esprit.ESPBOUNDINGBOX)
        InitializeComponent()

        ' Option selects on starting.
        With TableLayoutPanel1.Controls
            ' Taking these controls out of the layout keeps them off the form, though
            ' txtSynchronizeTo still shares the click and enter handler below.
            .Remove(grpSynchronizeStartPoints)
            .Remove(txtSynchronizeTo)
        End With

        Dim hIcon As IntPtr = My.Resources.MultiCrossSection16.GetHicon
        Using tempIcon As Icon = Icon.FromHandle(hIcon)
            ' The clone is kept rather than tempIcon, since tempIcon still depends on the handle
            ' destroyed on the next line.
            Me.Icon = DirectCast(tempIcon.Clone(), Icon)
        End Using
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)

        ' This must run before SetDataBindings, so the bindings attach to the loaded data.
        inputDataPath = OptionsManager.GetOptions("MultiCrossSection", MultiCrossSectionInputData, True, Nothing)

        SetDataBindings()

        ' Set limits for this form.
        MultiCrossSectionInputData.SetLimits(boundingBox)
        formManager = New FormManager(Me, My.Settings, False)
    End Sub

    ''' <summary>
    ''' Saves on every close, whatever the DialogResult, so Cancel and the window's close button
    ''' also store the edited values.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        OptionsManager.Save(MultiCrossSectionInputData, inputDataPath)
        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>
    ''' Marks the request handled before the base raises the event, so it does not pass on to parent
    ''' controls.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Private Sub SetDataBindings()
        ' Each combo box shows description text from a list while binding to the enum property
        ' named by NameOf.
        DisplayOptionsFormatter.BindEnum(cboSectionOrder, SectionOrderTypeDescriptions.ToList(), Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.SectionOrder))
        DisplayOptionsFormatter.BindEnum(cboStepStrategy, StepStrategyTypeDescriptions.ToList(), Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.StepStrategy))

        ' Z limit values.
        DisplayOptionsFormatter.BindDouble(txtTopZLimit, Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.TopZLimit), True, True)
        DisplayOptionsFormatter.BindDouble(txtBottomZLimit, Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.BottomZLimit), True, True)

        DisplayOptionsFormatter.BindInteger(txtNumberOfSections, Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.NumberOfSections), True)
        DisplayOptionsFormatter.BindDouble(txtMaximumStep, Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.MaximumStep), True, True)
        DisplayOptionsFormatter.BindDouble(txtStepBetweenSections, Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.StepBetweenSections), True, True)

        ' OnPropertyChanged writes the checkbox state to the data as soon as it changes, not when
        ' the control is validated.
        chkIngnoreInternalFeatures.DataBindings.Add("Checked", Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.IgnoreInternalFeatures), False, DataSourceUpdateMode.OnPropertyChanged)
        chkIgnoreVerticalHoles.DataBindings.Add("Checked", Me.MultiCrossSectionInputData, NameOf(Me.MultiCrossSectionInputData.IgnoreVerticalHoles), False, DataSourceUpdateMode.OnPropertyChanged)

        ' Sets field visibility for the loaded strategy once, since the binding itself may not
        ' raise SelectedIndexChanged.
        StepStrategyChanged()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub StepStrategy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStepStrategy.SelectedIndexChanged
        StepStrategyChanged()
    End Sub

    Private Sub TextBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtMaximumStep.Click, txtStepBetweenSections.Click, txtSynchronizeTo.Click, txtBottomZLimit.Click, txtTopZLimit.Click, txtNumberOfSections.Click, txtMaximumStep.Enter, txtStepBetweenSections.Enter, txtSynchronizeTo.Enter, txtBottomZLimit.Enter, txtTopZLimit.Enter, txtNumberOfSections.Enter
        Dim txt = DirectCast(sender, TextBox)
        ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
        ' inside a box that already has focus places the caret.
        If Not TypeOf e Is MouseEventArgs Then txt.BeginInvoke(New MethodInvoker(AddressOf txt.SelectAll))
        txt = Nothing
    End Sub

    ''' <summary>
    ''' Index 0 shows Maximum Step and hides Step Between Sections. Any other index, including -1
    ''' when nothing is selected, does the reverse.
    ''' </summary>
    Public Sub StepStrategyChanged()
        ' Toggle fields according to the selected step strategy.
        If cboStepStrategy.SelectedIndex = 0 Then
            ' Uniform step size, nonuniform num sections.
            lblStepBetweenSections.Visible = False
            txtStepBetweenSections.Visible = False
            lblMaximumStep.Visible = True
            txtMaximumStep.Visible = True
        Else
            ' Uniform num sections, nonuniform step size.
            lblMaximumStep.Visible = False
            txtMaximumStep.Visible = False
            lblStepBetweenSections.Visible = True
            txtStepBetweenSections.Visible = True
        End If
    End Sub
End Class
