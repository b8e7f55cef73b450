' Dialog for editing the settings of the points-along command, which are held in a
' PointsAlongInputData object. On load it reads the stored options, binds the controls to that
' object, and sets the form's icon and caption. OK saves the options, then stops on a zero maximum
' step with a message, or else closes with OK. The icon handle created on load is released when
' the form closes.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit

Public Class PointsAlongInput

#Region " Fields "
    Private document As Esprit.Document
    Private helpTopic As String
    Private inputDataPath As String
    Private formManager As FormManager
    Private iconHandle As IntPtr
#End Region

#Region " Properties "
    ''' <summary>
    ''' Holds the options that are loaded and saved through the OptionsManager
    ''' </summary>
    Friend ReadOnly Property InputData() As PointsAlongInputData
#End Region

#Region " Constructors "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region " Methods "
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, "CreatePointsAlong", Nothing)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overloads Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Although hidden, this box is still bound in SetDataBindings, so its value keeps coming
        ' from the loaded options.
        chkProjectToolpathToZ0.Visible = False

        document = AnnexLibraries.EspritAddIn.Document
        ' The backing field is passed because the read-only property has no setter, and the
        ' returned path is kept so btnOK_Click saves to the same place.
        inputDataPath = OptionsManager.GetOptions(Of PointsAlongInputData)("PointsAlongInput", _InputData, True, Nothing)
        formManager = New FormManager(Me, My.Settings, False)

        helpTopic = "PointsAlong"

        ' Icon.FromHandle does not take ownership of the handle from GetHicon, so it is kept here
        ' and destroyed in OnFormClosed.
        iconHandle = My.Resources.CreatePointsAlong16.GetHicon
        Dim formIcon As Icon = Icon.FromHandle(iconHandle)
        Icon = formIcon
        Text = My.Resources.CreatePointsAlongToolTip

        SetDataBindings()

    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        ' Resetting to IntPtr.Zero stops a repeated close from destroying the same handle twice.
        If iconHandle <> IntPtr.Zero Then
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
            iconHandle = IntPtr.Zero
        End If
    End Sub


    Private Sub btnOK_Click(sender As Object, e As EventArgs) _
        Handles btnOK.Click
        ' Options are saved before validation, so a zero maximum step is stored even when the
        ' dialog stays open.
        OptionsManager.Save(InputData, inputDataPath)

        If IsValid(InputData.MaximumStepAlong, My.Resources.CreatePointsAlongMaximumStepCannotBeZero) Then
            document.OpenUndoTransaction()
            document.CloseUndoTransaction(True)
            document.Refresh()

            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) _
        Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub textBox_ClickOrEnter(sender As Object, e As EventArgs) _
        Handles txtDiameter.Click, txtMaximumStep.Click, txtDiameter.Enter, txtMaximumStep.Enter
        Dim txtBox As TextBox = DirectCast(sender, TextBox)
        ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
        ' inside a box that already has focus places the caret.
        If Not TypeOf e Is MouseEventArgs Then txtBox.BeginInvoke(New MethodInvoker(AddressOf txtBox.SelectAll))
        txtBox = Nothing
    End Sub
#End Region

#Region " Helper Methods "
    <DllImport("user32.dll")>
    Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' For a Double, Nothing equals 0, so any nonzero value returns True, while zero shows the
    ''' message and the function returns its default False.
    ''' </summary>
    Private Function IsValid(value As Double, errorMessage As String) As Boolean
        If value <> Nothing Then
            IsValid = True
            Exit Function
        Else
            HelpUtilities.ShowMessageBox(Me, errorMessage, Text, Connect.HelpManager.HelpFilePath, helpTopic, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        End If
    End Function
#End Region

#Region " DataBinding Events "
    ''' <summary>
    ''' Property names are passed as strings and must match PointsAlongInputData exactly, so
    ''' renaming a property there breaks its binding.
    ''' </summary>
    Private Sub SetDataBindings()
        DisplayOptionsFormatter.BindDouble(txtDiameter, InputData, "PtopDiameter")
        DisplayOptionsFormatter.BindBoolean(chkRecalculatePerElement, _
                                   InputData, "RecalculatePerElement", True)
        DisplayOptionsFormatter.BindBoolean(chkProjectToolpathToZ0, _
                                   InputData, "ProjectToolpathToZ0", True)
        DisplayOptionsFormatter.BindDouble(txtMaximumStep, InputData, _
                            "MaximumStepAlong")
    End Sub

#End Region

End Class
''' <summary>
''' Both flags start True and both doubles start at 0, so without saved options the maximum step
''' fails IsValid until a value is entered.
''' </summary>
Public Class PointsAlongInputData
    Property MaximumStepAlong As Double
    Property RecalculatePerElement As Boolean = True
    Property ProjectToolpathToZ0 As Boolean = True
    Property PtopDiameter As Double
End Class
