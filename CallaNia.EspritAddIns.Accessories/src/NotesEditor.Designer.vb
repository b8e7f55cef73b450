<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NotesEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotesEditor))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.rtbNotes = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStripRichTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsCut = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsBold = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsItalics = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsUnderline = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsStrikethrough = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsUpperCase = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsLowerCase = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsCapitalize = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsBullet = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsTextHighlightColor = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsApplyHighlightColor = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsChangeHighlightColor = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsResetHighlightColor = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsTextFontColor = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsApplyFontColor = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsChangeFontColor = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsResetFontColor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsIncreaseTextSize = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsDecreaseTextSize = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsToggleWordWrap = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStripTop = New System.Windows.Forms.MenuStrip
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyTextToProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRedo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiCut = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFormat = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiBold = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiItalics = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiUnderline = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiStrikethrough = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiUpperCase = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiLowerCase = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiUpperCapitalize = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiBullet = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiTextBackColorMain = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_Black = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_White = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_Red = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_Orange = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_Yellow = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_Green = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_Blue = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextBack_Purple = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiTextColorMain = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_Black = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_White = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_Red = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_Orange = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_Yellow = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_Green = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_Blue = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiText_Purple = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiIncreaseTextSize = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDecreaseTextSize = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiWordWrap = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripFontBottom = New System.Windows.Forms.ToolStrip
        Me.tsbBold = New System.Windows.Forms.ToolStripButton
        Me.tsbItalics = New System.Windows.Forms.ToolStripButton
        Me.tsbUnderline = New System.Windows.Forms.ToolStripButton
        Me.tsbStrikeThrough = New System.Windows.Forms.ToolStripButton
        Me.tsbUpperCase = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbBullet = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbApplyHighlightColor = New System.Windows.Forms.ToolStripSplitButton
        Me.tsbChangeHighlightColor = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbResetHighlightColor = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbApplyFontColor = New System.Windows.Forms.ToolStripSplitButton
        Me.tsbChangeFontColor = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbResetFontColor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbIncreaseTextSize = New System.Windows.Forms.ToolStripButton
        Me.tsbDecreaseTextSize = New System.Windows.Forms.ToolStripButton
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ContextMenuStripRichTextBox.SuspendLayout()
        Me.MenuStripTop.SuspendLayout()
        Me.ToolStripFontBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.rtbNotes)
        resources.ApplyResources(Me.ToolStripContainer1.ContentPanel, "ToolStripContainer1.ContentPanel")
        resources.ApplyResources(Me.ToolStripContainer1, "ToolStripContainer1")
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStripTop)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStripFontBottom)
        '
        'rtbNotes
        '
        resources.ApplyResources(Me.rtbNotes, "rtbNotes")
        Me.rtbNotes.ContextMenuStrip = Me.ContextMenuStripRichTextBox
        Me.rtbNotes.Name = "rtbNotes"
        '
        'ContextMenuStripRichTextBox
        '
        Me.ContextMenuStripRichTextBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsUndo, Me.cmsRedo, Me.ToolStripSeparator10, Me.cmsCut, Me.cmsCopy, Me.cmsPaste, Me.cmsDelete, Me.ToolStripSeparator11, Me.cmsSelectAll, Me.ToolStripSeparator12, Me.cmsBold, Me.cmsItalics, Me.cmsUnderline, Me.cmsStrikethrough, Me.ToolStripSeparator18, Me.cmsUpperCase, Me.cmsLowerCase, Me.cmsCapitalize, Me.ToolStripSeparator13, Me.cmsBullet, Me.ToolStripSeparator14, Me.cmsTextHighlightColor, Me.cmsTextFontColor, Me.ToolStripSeparator15, Me.cmsIncreaseTextSize, Me.cmsDecreaseTextSize, Me.ToolStripSeparator16, Me.cmsToggleWordWrap})
        Me.ContextMenuStripRichTextBox.Name = "ContextMenuStripRichTextBox"
        resources.ApplyResources(Me.ContextMenuStripRichTextBox, "ContextMenuStripRichTextBox")
        '
        'cmsUndo
        '
        Me.cmsUndo.Name = "cmsUndo"
        resources.ApplyResources(Me.cmsUndo, "cmsUndo")
        '
        'cmsRedo
        '
        Me.cmsRedo.Name = "cmsRedo"
        resources.ApplyResources(Me.cmsRedo, "cmsRedo")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'cmsCut
        '
        Me.cmsCut.Name = "cmsCut"
        resources.ApplyResources(Me.cmsCut, "cmsCut")
        '
        'cmsCopy
        '
        Me.cmsCopy.Name = "cmsCopy"
        resources.ApplyResources(Me.cmsCopy, "cmsCopy")
        '
        'cmsPaste
        '
        Me.cmsPaste.Name = "cmsPaste"
        resources.ApplyResources(Me.cmsPaste, "cmsPaste")
        '
        'cmsDelete
        '
        Me.cmsDelete.Name = "cmsDelete"
        resources.ApplyResources(Me.cmsDelete, "cmsDelete")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'cmsSelectAll
        '
        Me.cmsSelectAll.Name = "cmsSelectAll"
        resources.ApplyResources(Me.cmsSelectAll, "cmsSelectAll")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'cmsBold
        '
        Me.cmsBold.Name = "cmsBold"
        resources.ApplyResources(Me.cmsBold, "cmsBold")
        '
        'cmsItalics
        '
        Me.cmsItalics.Name = "cmsItalics"
        resources.ApplyResources(Me.cmsItalics, "cmsItalics")
        '
        'cmsUnderline
        '
        Me.cmsUnderline.Name = "cmsUnderline"
        resources.ApplyResources(Me.cmsUnderline, "cmsUnderline")
        '
        'cmsStrikethrough
        '
        Me.cmsStrikethrough.Name = "cmsStrikethrough"
        resources.ApplyResources(Me.cmsStrikethrough, "cmsStrikethrough")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'cmsUpperCase
        '
        Me.cmsUpperCase.Name = "cmsUpperCase"
        resources.ApplyResources(Me.cmsUpperCase, "cmsUpperCase")
        '
        'cmsLowerCase
        '
        Me.cmsLowerCase.Name = "cmsLowerCase"
        resources.ApplyResources(Me.cmsLowerCase, "cmsLowerCase")
        '
        'cmsCapitalize
        '
        Me.cmsCapitalize.Name = "cmsCapitalize"
        resources.ApplyResources(Me.cmsCapitalize, "cmsCapitalize")
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'cmsBullet
        '
        Me.cmsBullet.Name = "cmsBullet"
        resources.ApplyResources(Me.cmsBullet, "cmsBullet")
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'cmsTextHighlightColor
        '
        Me.cmsTextHighlightColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsApplyHighlightColor, Me.cmsChangeHighlightColor, Me.cmsResetHighlightColor})
        Me.cmsTextHighlightColor.Name = "cmsTextHighlightColor"
        resources.ApplyResources(Me.cmsTextHighlightColor, "cmsTextHighlightColor")
        '
        'cmsApplyHighlightColor
        '
        resources.ApplyResources(Me.cmsApplyHighlightColor, "cmsApplyHighlightColor")
        Me.cmsApplyHighlightColor.Image = My.Resources.Resources.TextHighlightColor
        Me.cmsApplyHighlightColor.Name = "cmsApplyHighlightColor"
        '
        'cmsChangeHighlightColor
        '
        Me.cmsChangeHighlightColor.Name = "cmsChangeHighlightColor"
        resources.ApplyResources(Me.cmsChangeHighlightColor, "cmsChangeHighlightColor")
        '
        'cmsResetHighlightColor
        '
        Me.cmsResetHighlightColor.Name = "cmsResetHighlightColor"
        resources.ApplyResources(Me.cmsResetHighlightColor, "cmsResetHighlightColor")
        '
        'cmsTextFontColor
        '
        Me.cmsTextFontColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsApplyFontColor, Me.cmsChangeFontColor, Me.cmsResetFontColor})
        Me.cmsTextFontColor.Name = "cmsTextFontColor"
        resources.ApplyResources(Me.cmsTextFontColor, "cmsTextFontColor")
        '
        'cmsApplyFontColor
        '
        resources.ApplyResources(Me.cmsApplyFontColor, "cmsApplyFontColor")
        Me.cmsApplyFontColor.Image = My.Resources.Resources.FontColor
        Me.cmsApplyFontColor.Name = "cmsApplyFontColor"
        '
        'cmsChangeFontColor
        '
        Me.cmsChangeFontColor.Name = "cmsChangeFontColor"
        resources.ApplyResources(Me.cmsChangeFontColor, "cmsChangeFontColor")
        '
        'cmsResetFontColor
        '
        Me.cmsResetFontColor.Name = "cmsResetFontColor"
        resources.ApplyResources(Me.cmsResetFontColor, "cmsResetFontColor")
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'cmsIncreaseTextSize
        '
        Me.cmsIncreaseTextSize.Name = "cmsIncreaseTextSize"
        resources.ApplyResources(Me.cmsIncreaseTextSize, "cmsIncreaseTextSize")
        '
        'cmsDecreaseTextSize
        '
        Me.cmsDecreaseTextSize.Name = "cmsDecreaseTextSize"
        resources.ApplyResources(Me.cmsDecreaseTextSize, "cmsDecreaseTextSize")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'cmsToggleWordWrap
        '
        Me.cmsToggleWordWrap.Name = "cmsToggleWordWrap"
        resources.ApplyResources(Me.cmsToggleWordWrap, "cmsToggleWordWrap")
        '
        'MenuStripTop
        '
        resources.ApplyResources(Me.MenuStripTop, "MenuStripTop")
        Me.MenuStripTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.tsmiEdit, Me.tsmiFormat, Me.HelpToolStripMenuItem})
        Me.MenuStripTop.Name = "MenuStripTop"
        '
        'tsmiFile
        '
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOpen, Me.mnuCopyTextToProperties})
        Me.tsmiFile.Name = "tsmiFile"
        resources.ApplyResources(Me.tsmiFile, "tsmiFile")
        '
        'tsmiOpen
        '
        Me.tsmiOpen.Name = "tsmiOpen"
        resources.ApplyResources(Me.tsmiOpen, "tsmiOpen")
        '
        'mnuCopyTextToProperties
        '
        Me.mnuCopyTextToProperties.CheckOnClick = True
        Me.mnuCopyTextToProperties.Name = "mnuCopyTextToDocumentProperties"
        resources.ApplyResources(Me.mnuCopyTextToProperties, "mnuCopyTextToDocumentProperties")
        '
        'tsmiEdit
        '
        Me.tsmiEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiUndo, Me.tsmiRedo, Me.ToolStripSeparator4, Me.tsmiCut, Me.tsmiCopy, Me.tsmiPaste, Me.tsmiDelete, Me.ToolStripSeparator5, Me.tsmiSelectAll})
        Me.tsmiEdit.Name = "tsmiEdit"
        resources.ApplyResources(Me.tsmiEdit, "tsmiEdit")
        '
        'tsmiUndo
        '
        Me.tsmiUndo.Name = "tsmiUndo"
        resources.ApplyResources(Me.tsmiUndo, "tsmiUndo")
        '
        'tsmiRedo
        '
        Me.tsmiRedo.Name = "tsmiRedo"
        resources.ApplyResources(Me.tsmiRedo, "tsmiRedo")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tsmiCut
        '
        Me.tsmiCut.Name = "tsmiCut"
        resources.ApplyResources(Me.tsmiCut, "tsmiCut")
        '
        'tsmiCopy
        '
        Me.tsmiCopy.Name = "tsmiCopy"
        resources.ApplyResources(Me.tsmiCopy, "tsmiCopy")
        '
        'tsmiPaste
        '
        Me.tsmiPaste.Name = "tsmiPaste"
        resources.ApplyResources(Me.tsmiPaste, "tsmiPaste")
        '
        'tsmiDelete
        '
        Me.tsmiDelete.Name = "tsmiDelete"
        resources.ApplyResources(Me.tsmiDelete, "tsmiDelete")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'tsmiSelectAll
        '
        Me.tsmiSelectAll.Name = "tsmiSelectAll"
        resources.ApplyResources(Me.tsmiSelectAll, "tsmiSelectAll")
        '
        'tsmiFormat
        '
        Me.tsmiFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBold, Me.tsmiItalics, Me.tsmiUnderline, Me.tsmiStrikethrough, Me.ToolStripSeparator17, Me.tsmiUpperCase, Me.tsmiLowerCase, Me.tsmiUpperCapitalize, Me.ToolStripSeparator7, Me.tsmiBullet, Me.ToolStripSeparator9, Me.tsmiTextBackColorMain, Me.tsmiTextColorMain, Me.ToolStripSeparator6, Me.tsmiIncreaseTextSize, Me.tsmiDecreaseTextSize, Me.ToolStripSeparator8, Me.tsmiWordWrap})
        Me.tsmiFormat.Name = "tsmiFormat"
        resources.ApplyResources(Me.tsmiFormat, "tsmiFormat")
        '
        'tsmiBold
        '
        Me.tsmiBold.Name = "tsmiBold"
        resources.ApplyResources(Me.tsmiBold, "tsmiBold")
        '
        'tsmiItalics
        '
        Me.tsmiItalics.Name = "tsmiItalics"
        resources.ApplyResources(Me.tsmiItalics, "tsmiItalics")
        '
        'tsmiUnderline
        '
        Me.tsmiUnderline.Name = "tsmiUnderline"
        resources.ApplyResources(Me.tsmiUnderline, "tsmiUnderline")
        '
        'tsmiStrikethrough
        '
        Me.tsmiStrikethrough.Name = "tsmiStrikethrough"
        resources.ApplyResources(Me.tsmiStrikethrough, "tsmiStrikethrough")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'tsmiUpperCase
        '
        Me.tsmiUpperCase.Name = "tsmiUpperCase"
        resources.ApplyResources(Me.tsmiUpperCase, "tsmiUpperCase")
        '
        'tsmiLowerCase
        '
        Me.tsmiLowerCase.Name = "tsmiLowerCase"
        resources.ApplyResources(Me.tsmiLowerCase, "tsmiLowerCase")
        '
        'tsmiUpperCapitalize
        '
        Me.tsmiUpperCapitalize.Name = "tsmiUpperCapitalize"
        resources.ApplyResources(Me.tsmiUpperCapitalize, "tsmiUpperCapitalize")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'tsmiBullet
        '
        Me.tsmiBullet.Name = "tsmiBullet"
        resources.ApplyResources(Me.tsmiBullet, "tsmiBullet")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'tsmiTextBackColorMain
        '
        Me.tsmiTextBackColorMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTextBack_Black, Me.tsmiTextBack_White, Me.tsmiTextBack_Red, Me.tsmiTextBack_Orange, Me.tsmiTextBack_Yellow, Me.tsmiTextBack_Green, Me.tsmiTextBack_Blue, Me.tsmiTextBack_Purple})
        Me.tsmiTextBackColorMain.Name = "tsmiTextBackColorMain"
        resources.ApplyResources(Me.tsmiTextBackColorMain, "tsmiTextBackColorMain")
        '
        'tsmiTextBack_Black
        '
        Me.tsmiTextBack_Black.BackColor = System.Drawing.Color.Black
        Me.tsmiTextBack_Black.Name = "tsmiTextBack_Black"
        resources.ApplyResources(Me.tsmiTextBack_Black, "tsmiTextBack_Black")
        '
        'tsmiTextBack_White
        '
        Me.tsmiTextBack_White.BackColor = System.Drawing.Color.White
        Me.tsmiTextBack_White.Name = "tsmiTextBack_White"
        resources.ApplyResources(Me.tsmiTextBack_White, "tsmiTextBack_White")
        '
        'tsmiTextBack_Red
        '
        Me.tsmiTextBack_Red.BackColor = System.Drawing.Color.Red
        Me.tsmiTextBack_Red.Name = "tsmiTextBack_Red"
        resources.ApplyResources(Me.tsmiTextBack_Red, "tsmiTextBack_Red")
        '
        'tsmiTextBack_Orange
        '
        Me.tsmiTextBack_Orange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tsmiTextBack_Orange.Name = "tsmiTextBack_Orange"
        resources.ApplyResources(Me.tsmiTextBack_Orange, "tsmiTextBack_Orange")
        '
        'tsmiTextBack_Yellow
        '
        Me.tsmiTextBack_Yellow.BackColor = System.Drawing.Color.Yellow
        Me.tsmiTextBack_Yellow.Name = "tsmiTextBack_Yellow"
        resources.ApplyResources(Me.tsmiTextBack_Yellow, "tsmiTextBack_Yellow")
        '
        'tsmiTextBack_Green
        '
        Me.tsmiTextBack_Green.BackColor = System.Drawing.Color.Green
        Me.tsmiTextBack_Green.Name = "tsmiTextBack_Green"
        resources.ApplyResources(Me.tsmiTextBack_Green, "tsmiTextBack_Green")
        '
        'tsmiTextBack_Blue
        '
        Me.tsmiTextBack_Blue.BackColor = System.Drawing.Color.Blue
        Me.tsmiTextBack_Blue.Name = "tsmiTextBack_Blue"
        resources.ApplyResources(Me.tsmiTextBack_Blue, "tsmiTextBack_Blue")
        '
        'tsmiTextBack_Purple
        '
        Me.tsmiTextBack_Purple.BackColor = System.Drawing.Color.Purple
        Me.tsmiTextBack_Purple.Name = "tsmiTextBack_Purple"
        resources.ApplyResources(Me.tsmiTextBack_Purple, "tsmiTextBack_Purple")
        '
        'tsmiTextColorMain
        '
        Me.tsmiTextColorMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiText_Black, Me.tsmiText_White, Me.tsmiText_Red, Me.tsmiText_Orange, Me.tsmiText_Yellow, Me.tsmiText_Green, Me.tsmiText_Blue, Me.tsmiText_Purple})
        Me.tsmiTextColorMain.Name = "tsmiTextColorMain"
        resources.ApplyResources(Me.tsmiTextColorMain, "tsmiTextColorMain")
        '
        'tsmiText_Black
        '
        Me.tsmiText_Black.BackColor = System.Drawing.Color.Black
        Me.tsmiText_Black.Name = "tsmiText_Black"
        resources.ApplyResources(Me.tsmiText_Black, "tsmiText_Black")
        '
        'tsmiText_White
        '
        Me.tsmiText_White.BackColor = System.Drawing.Color.White
        Me.tsmiText_White.Name = "tsmiText_White"
        resources.ApplyResources(Me.tsmiText_White, "tsmiText_White")
        '
        'tsmiText_Red
        '
        Me.tsmiText_Red.BackColor = System.Drawing.Color.Red
        Me.tsmiText_Red.Name = "tsmiText_Red"
        resources.ApplyResources(Me.tsmiText_Red, "tsmiText_Red")
        '
        'tsmiText_Orange
        '
        Me.tsmiText_Orange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tsmiText_Orange.Name = "tsmiText_Orange"
        resources.ApplyResources(Me.tsmiText_Orange, "tsmiText_Orange")
        '
        'tsmiText_Yellow
        '
        Me.tsmiText_Yellow.BackColor = System.Drawing.Color.Yellow
        Me.tsmiText_Yellow.Name = "tsmiText_Yellow"
        resources.ApplyResources(Me.tsmiText_Yellow, "tsmiText_Yellow")
        '
        'tsmiText_Green
        '
        Me.tsmiText_Green.BackColor = System.Drawing.Color.Green
        Me.tsmiText_Green.Name = "tsmiText_Green"
        resources.ApplyResources(Me.tsmiText_Green, "tsmiText_Green")
        '
        'tsmiText_Blue
        '
        Me.tsmiText_Blue.BackColor = System.Drawing.Color.Blue
        Me.tsmiText_Blue.Name = "tsmiText_Blue"
        resources.ApplyResources(Me.tsmiText_Blue, "tsmiText_Blue")
        '
        'tsmiText_Purple
        '
        Me.tsmiText_Purple.BackColor = System.Drawing.Color.Purple
        Me.tsmiText_Purple.Name = "tsmiText_Purple"
        resources.ApplyResources(Me.tsmiText_Purple, "tsmiText_Purple")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'tsmiIncreaseTextSize
        '
        Me.tsmiIncreaseTextSize.Name = "tsmiIncreaseTextSize"
        resources.ApplyResources(Me.tsmiIncreaseTextSize, "tsmiIncreaseTextSize")
        '
        'tsmiDecreaseTextSize
        '
        Me.tsmiDecreaseTextSize.Name = "tsmiDecreaseTextSize"
        resources.ApplyResources(Me.tsmiDecreaseTextSize, "tsmiDecreaseTextSize")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'tsmiWordWrap
        '
        Me.tsmiWordWrap.Name = "tsmiWordWrap"
        resources.ApplyResources(Me.tsmiWordWrap, "tsmiWordWrap")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'ToolStripFontBottom
        '
        resources.ApplyResources(Me.ToolStripFontBottom, "ToolStripFontBottom")
        Me.ToolStripFontBottom.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripFontBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbBold, Me.tsbItalics, Me.tsbUnderline, Me.tsbStrikeThrough, Me.tsbUpperCase, Me.ToolStripSeparator3, Me.tsbBullet, Me.ToolStripSeparator1, Me.tsbApplyHighlightColor, Me.tsbApplyFontColor, Me.ToolStripSeparator2, Me.tsbIncreaseTextSize, Me.tsbDecreaseTextSize})
        Me.ToolStripFontBottom.Name = "ToolStripFontBottom"
        '
        'tsbBold
        '
        Me.tsbBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbBold, "tsbBold")
        Me.tsbBold.Name = "tsbBold"
        '
        'tsbItalics
        '
        Me.tsbItalics.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbItalics, "tsbItalics")
        Me.tsbItalics.Name = "tsbItalics"
        '
        'tsbUnderline
        '
        Me.tsbUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbUnderline, "tsbUnderline")
        Me.tsbUnderline.Name = "tsbUnderline"
        '
        'tsbStrikeThrough
        '
        Me.tsbStrikeThrough.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbStrikeThrough, "tsbStrikeThrough")
        Me.tsbStrikeThrough.Name = "tsbStrikeThrough"
        '
        'tsbUpperCase
        '
        Me.tsbUpperCase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbUpperCase, "tsbUpperCase")
        Me.tsbUpperCase.Name = "tsbUpperCase"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsbBullet
        '
        resources.ApplyResources(Me.tsbBullet, "tsbBullet")
        Me.tsbBullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBullet.Image = My.Resources.Resources.Bullets_16
        Me.tsbBullet.Name = "tsbBullet"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbApplyHighlightColor
        '
        Me.tsbApplyHighlightColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbChangeHighlightColor, Me.tsbResetHighlightColor})
        resources.ApplyResources(Me.tsbApplyHighlightColor, "tsbApplyHighlightColor")
        Me.tsbApplyHighlightColor.Image = My.Resources.Resources.TextHighlightColor
        Me.tsbApplyHighlightColor.Name = "tsbApplyHighlightColor"
        '
        'tsbChangeHighlightColor
        '
        Me.tsbChangeHighlightColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbChangeHighlightColor, "tsbChangeHighlightColor")
        Me.tsbChangeHighlightColor.Name = "tsbChangeHighlightColor"
        '
        'tsbResetHighlightColor
        '
        Me.tsbResetHighlightColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbResetHighlightColor, "tsbResetHighlightColor")
        Me.tsbResetHighlightColor.Name = "tsbResetHighlightColor"
        '
        'tsbApplyFontColor
        '
        Me.tsbApplyFontColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbChangeFontColor, Me.tsbResetFontColor})
        resources.ApplyResources(Me.tsbApplyFontColor, "tsbApplyFontColor")
        Me.tsbApplyFontColor.Image = My.Resources.Resources.FontColor
        Me.tsbApplyFontColor.Name = "tsbApplyFontColor"
        '
        'tsbChangeFontColor
        '
        Me.tsbChangeFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbChangeFontColor, "tsbChangeFontColor")
        Me.tsbChangeFontColor.Name = "tsbChangeFontColor"
        '
        'tsbResetFontColor
        '
        Me.tsbResetFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbResetFontColor, "tsbResetFontColor")
        Me.tsbResetFontColor.Name = "tsbResetFontColor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbIncreaseTextSize
        '
        Me.tsbIncreaseTextSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbIncreaseTextSize, "tsbIncreaseTextSize")
        Me.tsbIncreaseTextSize.Name = "tsbIncreaseTextSize"
        '
        'tsbDecreaseTextSize
        '
        Me.tsbDecreaseTextSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbDecreaseTextSize, "tsbDecreaseTextSize")
        Me.tsbDecreaseTextSize.Name = "tsbDecreaseTextSize"
        '
        'NotesEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "NotesEditor"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ContextMenuStripRichTextBox.ResumeLayout(False)
        Me.MenuStripTop.ResumeLayout(False)
        Me.MenuStripTop.PerformLayout()
        Me.ToolStripFontBottom.ResumeLayout(False)
        Me.ToolStripFontBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents rtbNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripFontBottom As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbItalics As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStrikeThrough As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUpperCase As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbBullet As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbIncreaseTextSize As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDecreaseTextSize As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStripTop As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiWordWrap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiItalics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUnderline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiStrikethrough As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUpperCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBullet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiTextBackColorMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextColorMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiIncreaseTextSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDecreaseTextSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiTextBack_Black As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextBack_White As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextBack_Red As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextBack_Orange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextBack_Yellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextBack_Green As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextBack_Blue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTextBack_Purple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_Black As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_White As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_Red As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_Orange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_Yellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_Green As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_Blue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiText_Purple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsBold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsItalics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUnderline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsStrikethrough As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUpperCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsBullet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsTextHighlightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsTextFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsIncreaseTextSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDecreaseTextSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsToggleWordWrap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiLowerCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUpperCapitalize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsLowerCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCapitalize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbApplyHighlightColor As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbChangeHighlightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbResetHighlightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbApplyFontColor As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbChangeFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbResetFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsApplyHighlightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsChangeHighlightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsResetHighlightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsApplyFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsChangeFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsResetFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyTextToProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
