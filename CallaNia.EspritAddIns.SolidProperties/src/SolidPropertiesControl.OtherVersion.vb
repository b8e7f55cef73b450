' Holds an item browser dialog and a set of tool strip menu items as event-bound fields of the
' user control, and exposes the group through a read-only property. Because the fields are
' declared WithEvents, any Handles clauses in the class are wired to whatever instance each field
' holds at the time.
Option Strict On
Option Explicit On

Imports System.Resources

Imports Esprit = CallaNia.Esprit
Imports EspritConstants = CallaNia.Esprit.Constants
Imports ApplicationFramework = CallaNia.EspritAddIns.ApplicationFramework
Imports Utility = CallaNia.Utility


Namespace CallaNia.EspritAddIns.SolidProperties

Partial Public Class SolidPropertiesControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Assigning a new dialog here moves its Handles-based event handlers from the previous
    ''' instance to the new one; setting the field to Nothing detaches them.
    ''' </summary>
    Private WithEvents itemBrowserDialog As ItemBrowserDialog
    Private WithEvents itemBrowserDialogCenterAxisMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateFeature As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateWorkPlane As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateWorkPlaneOnly As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisCreateWorkPlaneWithView As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCenterAxisSmash As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateBoundingBoxMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateBoundingSolidMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesTopOnly As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesAllSidesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents itemBrowserDialogCreateFacingFeaturesAllExceptBottomMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region " Private Properties "

    ''' <summary>
    ''' Has no setter, so callers can't replace the group through it; it returns the current value
    ''' of _group.
    ''' </summary>
    Private ReadOnly Property group() As Esprit.Group
        Get
            Return _group
        End Get
    End Property

#End Region

End Class

End Namespace
