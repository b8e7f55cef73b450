' Copies the current selection into a two-direction grid of translated copies. The form loads
' persisted options, binds six text boxes to them, and on OK runs the translation and saves the
' options. GridTranslationOptions holds two counts, spacings and angles. Its Execute applies two
' Translate passes with copies added to the selection set, so the second pass repeats the whole
' row built by the first. When the active plane is not parallel to XYZ, the selection is aligned
' into that plane's system before the passes and back afterwards.
Imports Esprit
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports System.Runtime.Serialization

Public Class GridTranslation
    Private frmManager As FormManager
    Private optionsPath As String
    Private options As GridTranslationOptions

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        hevent.Handled = True

        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' GetHicon creates an unmanaged handle, and the clone is a managed copy, so the handle can
        ' be destroyed afterwards without invalidating the form icon.
        Dim iconHandle As IntPtr = My.Resources.GridTranslation16.GetHicon
        Me.Icon = CType(System.Drawing.Icon.FromHandle(iconHandle).Clone(), System.Drawing.Icon)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
        frmManager = New FormManager(Me, My.Settings, False)
        ' options is not assigned anywhere else, so this call must fill it before SetDataBindings
        ' binds to that instance. The returned path is kept for Save in btnOK_Click.
        optionsPath = OptionsManager.GetOptions(Of GridTranslationOptions)("GridTranslation", options, True)
        SetDataBindings()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Passing True wraps the whole grid in one undo transaction, and the options are saved
        ' only after the run.
        options.Execute(True)
        OptionsManager.Save(Of GridTranslationOptions)(options, optionsPath)
        Close()
    End Sub

    Private Sub TextBox_ClickOrEnter(sender As Object, e As EventArgs) Handles txtNumber1.Click, txtNumber2.Click, _
        txtDistance1.Click, txtDistance2.Click, txtAngle1.Click, txtAngle2.Click, txtNumber1.Enter, txtNumber2.Enter, _
        txtDistance1.Enter, txtDistance2.Enter, txtAngle1.Enter, txtAngle2.Enter

        With DirectCast(sender, TextBox)
            ' Selects all once pending mouse input is handled; a click in a focused box places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub

    ''' <summary>
    ''' Bound edits go through the property setters, so a typed zero or negative count or distance
    ''' is ignored and the previous value stays.
    ''' </summary>
    Private Sub SetDataBindings()
        DisplayOptionsFormatter.BindInteger(txtNumber1, options, NameOf(options.Number1))
        DisplayOptionsFormatter.BindInteger(txtNumber2, options, NameOf(options.Number2))
        DisplayOptionsFormatter.BindDouble(txtDistance1, options, NameOf(options.Distance1))
        DisplayOptionsFormatter.BindDouble(txtDistance2, options, NameOf(options.Distance2))
        DisplayOptionsFormatter.BindAngle(txtAngle1, options, NameOf(options.Angle1))
        DisplayOptionsFormatter.BindAngle(txtAngle2, options, NameOf(options.Angle2))
    End Sub
End Class

Public Class GridTranslationOptions
    ''' <summary>
    ''' By default each direction has 2 copies at spacing 1, and the constructor sets Angle2 to 90,
    ''' giving a square grid along X and Y.
    ''' </summary>
    Private _Number1 As Integer = 2
    Private _Number2 As Integer = 2

    Private _Distance1 As Double = 1
    Private _Distance2 As Double = 1

    Private _Angle1 As Double
    Private _Angle2 As Double

    Public Sub New()
        Angle2 = 90
    End Sub

    <DataMember>
    Public Property Number1 As Integer
        Get
            Return _Number1
        End Get
        Set(value As Integer)
            ' The count includes the original, so Execute passes Number minus one copies to
            ' Translate.
            If value > 0 Then _Number1 = value
        End Set
    End Property

    <DataMember>
    Public Property Number2 As Integer
        Get
            Return _Number2
        End Get
        Set(value As Integer)
            If value > 0 Then _Number2 = value
        End Set
    End Property

    <DataMember>
    Public Property Distance1 As Double
        Get
            Return _Distance1
        End Get
        Set(value As Double)
            If value > 0 Then _Distance1 = value
        End Set
    End Property

    <DataMember>
    Public Property Distance2 As Double
        Get
            Return _Distance2
        End Get
        Set(value As Double)
            If value > 0 Then _Distance2 = value
        End Set
    End Property

    <DataMember>
    Public Property Angle1 As Double
        Get
            Return _Angle1
        End Get
        Set(value As Double)
            _Angle1 = value
        End Set
    End Property

    <DataMember>
    Public Property Angle2 As Double
        Get
            Return _Angle2
        End Get
        Set(value As Double)
            _Angle2 = value
        End Set
    End Property

    ''' <summary>
    ''' Angles are in degrees and unrestricted, and they are converted to radians before use.
    ''' </summary>
    Public Sub Execute(Optional enableUndo As Boolean = False)
        Dim doc As IDualDocument = EspritManager.Document

        If enableUndo Then doc.OpenUndoTransaction()

        Dim selSet As SelectionSet = EspritAnnex.SelectionSetUtilities.GetSelectionSet
        selSet.AddGroup()
        selSet.AddCopiesToSelectionSet = True
        ' The count is taken before alignment and passed to RemoveOriginals, so only the
        ' pre-alignment items are dropped.
        Dim count As Integer = selSet.Count

        Dim isParallel As Boolean = PlaneUtilities.IsParallelToXYZ(doc.ActivePlane)

        If Not isParallel Then
            selSet.AlignPlane(doc.ActivePlane, espAlignPlaneMode.espAlignPlaneModeIntoNewSystem, 1)
            SelectionSetUtilities.RemoveOriginals(selSet, count)
        End If

        Dim numbers() As Integer = {Number1, Number2}
        Dim distances() As Double = {Distance1, Distance2}
        Dim angles() As Double = {CommonTrig.ToRadians(Angle1), CommonTrig.ToRadians(Angle2)}

        ' With Number1=3, Distance1=2, Angle1=0, the first pass is Translate(2,0,0,2), which adds
        ' copies at x=2 and x=4. With Number2=2, Distance2=1, Angle2=90, the second pass is
        ' Translate(≈0,1,0,1), which copies all three items to y=1, giving six.
        For i As Integer = 0 To 1
            selSet.Translate(distances(i) * Math.Cos(angles(i)), _
                             distances(i) * Math.Sin(angles(i)), _
                             0, _
                             numbers(i) - 1)
        Next

        ' Uses IntoExistingSystem so the grid returns to the original coordinates, and this runs
        ' before the undo transaction closes.
        If Not isParallel Then selSet.AlignPlane(doc.ActivePlane, espAlignPlaneMode.espAlignPlaneModeIntoExistingSystem, 1)
        If enableUndo Then doc.CloseUndoTransaction(True)

        ' The working selection set is removed only after the undo transaction has closed.
        SelectionSetUtilities.RemoveSelectionSet(selSet)
    End Sub
End Class
