' Dialog that turns arcs, circles and FeaturePtop objects added to the Esprit selection into
' center-line marks, each built as one dimension annotation. OnLoad loads per-document options
' through OptionsManager and binds them to the text boxes and to two percent check boxes it
' creates at runtime. OnFormClosing saves those options and the picture-visibility setting. Each
' selection addition goes to the array overload of CreateCenterLineDimension, which dispatches by
' type inside one undo transaction. The shape overloads pass a center, radius and U and V vectors
' to the core overload, which builds three segments per axis through GetSegments and
' GetRadialOffsetPoints. The options field must be loaded in OnLoad before any creation, because
' every overload reads it.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.Configuration
Imports CallaNia.General
Public Class CenterLineDimension
    ''' <summary>
    ''' Captured once when the form is constructed; every annotation, segment and undo call goes
    ''' through this document.
    ''' </summary>
    Private ReadOnly document As Esprit.Document = EspritAddIn.Document

    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private chkInsidePercent As CheckBox
    Private chkOutsidePercent As CheckBox
    Private formManager As FormWithPictureManager

    Private options As CenterLineDimensionOptions
    Private optionsPath As String

    Private WithEvents SelectionSetHandler As SelectionSetHandler

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' The options go to the path returned by GetOptions in OnLoad, so they are saved for the same
    ''' document they were read from.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As System.Windows.Forms.FormClosingEventArgs)
        'Save document specific options
        OptionsManager.Save(Of CenterLineDimensionOptions)(Me.options, Me.optionsPath)

        'Save shared settings
        Dim mySettings = My.Settings
        ' The picture counts as shown only while it is still a child of the layout panel, because
        ' HideShowDialogPicture moves it in and out of TableLayoutPanel1.
        mySettings.CenterLineDimensionShowPicture = TableLayoutPanel1.Controls.Contains(Me.PictureBox1)
        mySettings.Save()

        MyBase.OnFormClosing(e)
    End Sub


    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)

        ' Marked handled before the base call so the request is not also processed elsewhere once
        ' the help page is shown.
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' The percent boxes are created here, not in the designer, and each is placed on its group
        ' box's caption line.
        chkInsidePercent = CreatePercentCheckBox(grpInsideDimensions)
        chkOutsidePercent = CreatePercentCheckBox(grpOutsideDimensions)

        ' GetHicon creates an unmanaged icon handle that Icon.FromHandle does not own, so the icon
        ' is cloned to get a managed copy and the handle is then released with DestroyIcon.
        Dim iconHandle = (My.Resources.CenterLineDimension16).GetHicon()
        Using handleIcon = System.Drawing.Icon.FromHandle(iconHandle)
            Me.Icon = DirectCast(handleIcon.Clone(), System.Drawing.Icon)
        End Using
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
        PictureBox1.Image = My.Resources.CenterLineDimension0

        formManager = New FormWithPictureManager(Me, True)

        ' Hides the picture at startup when the last session closed with it hidden; the same
        ' toggle is used by the menu item.
        If Not My.Settings.CenterLineDimensionShowPicture Then
            FormWithPictureManager.HideShowDialogPicture(Me.TableLayoutPanel1, Me.PictureBox1, mnuHideShowDialogPicture)
        End If

        'Get the options for this file
        optionsPath = OptionsManager.GetOptions("CenterLineDimensionOptions", options, True, Nothing)
        ' Bindings need the options object that GetOptions has just filled, so this must follow
        ' it.
        Me.SetDataBindings()
    End Sub

    ''' <summary>
    ''' The percent boxes are anchored only to the top, so they are moved back to the right edge
    ''' whenever the form size changes.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        SetLocation(Me.chkInsidePercent)
        SetLocation(Me.chkOutsidePercent)
    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As System.EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub HideShowDialogPicture_Click(sender As Object, e As System.EventArgs) Handles mnuHideShowDialogPicture.Click
        FormWithPictureManager.HideShowDialogPicture(Me.TableLayoutPanel1, Me.PictureBox1, mnuHideShowDialogPicture)
    End Sub

    Private Sub SetDataBindings()
        DisplayOptionsFormatter.BindDouble(Me.txtCrossHairRadius, options, "CrossHairRadius")
        DisplayOptionsFormatter.BindDouble(Me.txtGapDistance, options, "InsideGapDistance")
        DisplayOptionsFormatter.BindDouble(Me.txtInsideRadius, options, "InsideRadius")
        DisplayOptionsFormatter.BindDouble(Me.txtExtension, options, "OutsideExtensionDistance")

        ' OnPropertyChanged writes the Checked state to the options as soon as it is clicked, not
        ' when focus leaves.
        Me.chkInsidePercent.DataBindings.Add("Checked", options, "InsideDimensionsPercent", False, DataSourceUpdateMode.OnPropertyChanged)
        Me.chkOutsidePercent.DataBindings.Add("Checked", options, "OutsideDimensionsPercent", False, DataSourceUpdateMode.OnPropertyChanged)
    End Sub


    Private Function CreatePercentCheckBox(ByVal parentGroup As GroupBox) As CheckBox
        Dim percentCheckBox = New CheckBox()
        parentGroup.Controls.Add(percentCheckBox)
        With percentCheckBox
            .Anchor = AnchorStyles.Top
            .AutoSize = True
            .CheckAlign = System.Drawing.ContentAlignment.TopRight
            .Text = My.Resources.PercentSign
            .TextAlign = System.Drawing.ContentAlignment.BottomRight
            .UseVisualStyleBackColor = True
        End With
        SetLocation(percentCheckBox)
        Return percentCheckBox
    End Function

    ''' <summary>
    ''' The null check matters because OnResize can run before OnLoad has created the check boxes.
    ''' </summary>
    Private Sub SetLocation(ByVal checkBox As CheckBox)
        If checkBox IsNot Nothing Then
            With checkBox
                ' Puts the box 5 pixels in from the group box's right edge and 2 pixels above its
                ' top, so it sits on the caption line; for example, a 200-wide group and a 30-wide
                ' box give x = 165.
                .Location = New System.Drawing.Point(.Parent.Width - .Width - 5, -2)
            End With
        End If
    End Sub

    Private Sub SelectionSetHandler_OnAdd(ByVal objects() As Object, ByVal DigitizedInfo As Object, ByRef clearSelection As Boolean) Handles SelectionSetHandler.OnAdd
        ' The document is redrawn only when at least one dimension was created, so selections of
        ' other object types cause no refresh.
        If CreateCenterLineDimension(objects).Any Then
            Me.document.Refresh()
        End If
    End Sub

    Private Sub TextBox_ClickOrEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExtension.Click, txtExtension.Enter, _
        txtCrossHairRadius.Click, txtCrossHairRadius.Enter, txtGapDistance.Click, txtGapDistance.Enter, txtInsideRadius.Click, txtInsideRadius.Enter

        Dim textBox = DirectCast(sender, TextBox)
        ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
        ' inside a box that already has focus places the caret.
        If Not TypeOf e Is MouseEventArgs Then textBox.BeginInvoke(New MethodInvoker(AddressOf textBox.SelectAll))
    End Sub

    ''' <summary>
    ''' Objects that are not arcs, circles or FeaturePtop objects are skipped. With enableUndo true,
    ''' everything created is grouped into one undo step.
    ''' </summary>
    Private Function CreateCenterLineDimension(ByVal objects() As Object, Optional ByVal enableUndo As Boolean = True) As List(Of Esprit.Dimension)
        Dim arc As Esprit.Arc = Nothing
        Dim circle As Esprit.Circle = Nothing
        Dim featurePtop As Esprit.FeaturePtop = Nothing

        Dim dimensions As New List(Of Esprit.Dimension)

        If enableUndo Then document.OpenUndoTransaction()
        For Each obj In objects
            If EspritAnnex.GraphicObjectUtilities.IsArc(obj, arc) Then
                dimensions.Add(CreateCenterLineDimension(arc))

            ElseIf EspritAnnex.GraphicObjectUtilities.IsCircle(obj, circle) Then
                dimensions.Add(CreateCenterLineDimension(circle))

            ElseIf EspritAnnex.GraphicObjectUtilities.IsFeaturePtop(obj, featurePtop) Then
                Dim featureResults = CreateCenterLineDimension(featurePtop)
                ' The FeaturePtop overload returns Nothing when its radius is not positive, so
                ' that case adds nothing.
                If featureResults IsNot Nothing Then
                    dimensions.AddRange(featureResults)
                End If
            End If
        Next
        If enableUndo Then
            ' Passes whether anything was created, so an empty selection closes the transaction
            ' differently from one that produced dimensions.
            document.CloseUndoTransaction(dimensions.Any)
        End If
        Return dimensions
    End Function

    Private Function CreateCenterLineDimension(ByVal arc As Esprit.Arc) As Esprit.Dimension
        With arc
            Dim u = EspritAnnex.ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
            Dim v = EspritAnnex.ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
            Return CreateCenterLineDimension(.CenterPoint, .Radius, u, v, options)
        End With
    End Function

    Private Function CreateCenterLineDimension(ByVal circle As Esprit.Circle) As Esprit.Dimension
        With circle
            Dim u = EspritAnnex.ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
            Dim v = EspritAnnex.ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
            Return CreateCenterLineDimension(.CenterPoint, .Radius, u, v, options)
        End With
    End Function

    Private Function CreateCenterLineDimension(ByVal featurePtop As Esprit.FeaturePtop) As Esprit.Dimension()
        With featurePtop

            ' Despite its name, this holds a radius: half of the larger of the counterbore
            ' diameter and the diameter. For example, 12 and 8 give 6.
            Dim diameter As Double = If(.CounterBoreDiameter > .Diameter, .CounterBoreDiameter, .Diameter) / 2
            If diameter <= 0 Then Return Nothing

            Dim results As New List(Of Esprit.Dimension)
            Dim u, v As EspritGeometry.ComVector
            With .Plane
                u = EspritAnnex.ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
                v = EspritAnnex.ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
            End With

            ' Items are 1-based, and each point gets its own dimension with the same radius and
            ' plane vectors.
            Dim pointCount = .Count
            For i = 1 To pointCount
                Dim point = DirectCast(.Item(i), Esprit.Point)
                results.Add(CreateCenterLineDimension(point, diameter, u, v, options))
            Next
            Return results.ToArray()
        End With

    End Function

    Private Function CreateCenterLineDimension(ByVal center As Esprit.IPoint, ByVal elementRadius As Double, ByVal U As EspritGeometryBase.IComVector, ByVal V As EspritGeometryBase.IComVector, _
        ByVal options As CenterLineDimensionOptions) As Esprit.Dimension

        ' Index 0 is the crosshair half-length, 1 the inside radius where the outer legs start,
        ' and 2 the outside extension where they end.
        Dim radialNumbers = {options.CrossHairRadius, options.InsideRadius, options.OutsideExtensionDistance}

        ' In percent mode the values are percentages of the element radius. For example, radius 10
        ' with crosshair 2 and inside 50 gives 0.2 and 5.
        If options.InsideDimensionsPercent OrElse options.OutsideDimensionsPercent Then
            Dim factor = elementRadius / 100
            If options.InsideDimensionsPercent Then
                radialNumbers(0) *= factor
                radialNumbers(1) *= factor
            End If
            If options.OutsideDimensionsPercent Then
                radialNumbers(2) *= factor
            End If
        End If

        ' The extension is measured beyond the element edge, so with radius 10 and extension 3 the
        ' legs end at 13 from the center.
        radialNumbers(2) += elementRadius

        Dim comPoint = DirectCast(center, EspritGeometry.ComPoint)
        Dim xAxisSegments = GetSegments(comPoint, radialNumbers, U)
        Dim yAxisSegments = GetSegments(comPoint, radialNumbers, V)

        Dim dimension As Esprit.Dimension = document.Annotations.AddDimension()
        ' The two crosshair segments become annotation segments and the four outer legs become
        ' arrowed objects, all in one dimension.
        dimension.ArrowType = 0
        dimension.AnnotationSegments.Add(xAxisSegments(1))
        dimension.AnnotationSegments.Add(yAxisSegments(1))
        dimension.ArrowedObjects.Add(xAxisSegments(0))
        dimension.ArrowedObjects.Add(xAxisSegments(2))
        dimension.ArrowedObjects.Add(yAxisSegments(0))
        dimension.ArrowedObjects.Add(yAxisSegments(2))

        With dimension.Notes.Add()
            ' GetXyz writes the center coordinates into the new note's X, Y and Z.
            center.GetXyz(.X, .Y, .Z)
        End With

        Return dimension.CheckAttributes
    End Function

    ''' <summary>
    ''' Results are ordered so points(i) and points(i + 3) bound segment i. With radii 0.2, 5 and
    ''' 13, the pairs are -13 to -5, -0.2 to 0.2, and 5 to 13.
    ''' </summary>
    Private Function GetRadialOffsetPoints(ByVal center As EspritGeometryBase.IComPoint, ByVal radius() As Double, ByVal vector As EspritGeometryBase.IComVector) As EspritGeometry.ComPoint()

        ' Get the radial point specified by the given center, direction vector and signed radial value
        Dim points(5) As EspritGeometry.ComPoint
        points(0) = EspritAnnex.ComGeometryUtilities.GetComPoint(center, vector, -radius(2))
        points(3) = EspritAnnex.ComGeometryUtilities.GetComPoint(center, vector, -radius(1))
        points(1) = EspritAnnex.ComGeometryUtilities.GetComPoint(center, vector, -radius(0))
        points(4) = EspritAnnex.ComGeometryUtilities.GetComPoint(center, vector, radius(0))
        points(2) = EspritAnnex.ComGeometryUtilities.GetComPoint(center, vector, radius(1))
        points(5) = EspritAnnex.ComGeometryUtilities.GetComPoint(center, vector, radius(2))
        Return points
    End Function

    ''' <summary>
    ''' Segment 1 is the crosshair through the center; segments 0 and 2 are the outer legs, with a
    ''' gap between the crosshair end and the inside radius.
    ''' </summary>
    Private Function GetSegments(ByVal center As EspritGeometryBase.IComPoint, ByVal radius() As Double, ByVal vector As EspritGeometryBase.IComVector) As Esprit.Segment()

        Dim comPoints = GetRadialOffsetPoints(center, radius, vector)

        Dim segments(2) As Esprit.Segment
        Dim points = EspritAnnex.ComConversionUtilities.ConvertToVirtualPoints(comPoints)
        Dim doc = Me.document
        For i = 0 To 2
            ' Pairs the first three points with the last three, matching the order produced by
            ' GetRadialOffsetPoints.
            segments(i) = doc.GetSegment(points(i), points(i + 3)).CheckAttributes
        Next
        Return segments
    End Function
End Class
