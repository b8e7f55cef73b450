Partial Class MeasureControl

    Inherits UserControl

    Friend WithEvents Coordinates0 As PropertyGrid
    Friend WithEvents MeasureControlContextMenu As ContextMenuStrip
    Friend WithEvents ContextCreatePointAtFirstLocation As ToolStripMenuItem
    Friend WithEvents ContextCreatePointAtSecondLocation As ToolStripMenuItem
    Friend WithEvents ContextCreateSegmentOnMeasurement As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ContextGoToUVFirstFace As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_0_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_0_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_50_50 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_100_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV0_100_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUVSecondFace As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_0_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_0_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_50_50 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_100_0 As ToolStripMenuItem
    Friend WithEvents ContextGoToUV1_100_100 As ToolStripMenuItem
    Friend WithEvents ContextGoToUVSeparator As ToolStripSeparator
    Friend WithEvents ContextGroupFirstElement As ToolStripMenuItem
    Friend WithEvents ContextGroupSecondElement As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ContextSmashFirstElement As ToolStripMenuItem
    Friend WithEvents ContextSmashSecondElement As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ContextClearHistory As ToolStripMenuItem
    Friend WithEvents ContextVisualizationVisibility As ToolStripMenuItem
    Friend WithEvents ContextLogTotalDistance As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ContextHelp As ToolStripMenuItem
    Friend WithEvents ContextOptions As ToolStripMenuItem
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents ModifyMenuButton As ToolStripDropDownButton
    Friend WithEvents GoToUVFirstFace As ToolStripMenuItem
    Friend WithEvents GoToUV0_0_0 As ToolStripMenuItem
    Friend WithEvents GoToUV0_0_100 As ToolStripMenuItem
    Friend WithEvents GoToUV0_50_50 As ToolStripMenuItem
    Friend WithEvents GoToUV0_100_0 As ToolStripMenuItem
    Friend WithEvents GoToUV0_100_100 As ToolStripMenuItem
    Friend WithEvents GoToUVSecondFace As ToolStripMenuItem
    Friend WithEvents GoToUV1_0_0 As ToolStripMenuItem
    Friend WithEvents GoToUV1_0_100 As ToolStripMenuItem
    Friend WithEvents GoToUV1_50_50 As ToolStripMenuItem
End Class
