' Represents a location on a solid face, driven by percentages of the face's U and V parameter
' ranges. The constructor captures the face limits, the underlying surface and the digitized
' point's percentages; InitializeUV then wires two NumericUpDown controls for the percentages and
' two text boxes bound to the increment properties, and ClearUV detaches them again. A change in
' either control converts both percentages to parameters and moves the location with
' SolidSurface.PointAlong, while SetLocation with updatePercentages writes percentages back
' without re-triggering that conversion. Raw fields keep exact values for the math, and the
' underscored fields hold rounded copies for display, recomputed by Refresh.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports EspritSolids
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.MathAnnex
Public Class LocationOnFace
    Inherits LocationBase

    ''' <summary>
    ''' Starting percentages of the digitized point, used only as the controls' initial values in
    ''' InitializeUV.
    ''' </summary>
    Private ReadOnly rawUPercent As Decimal
    Private ReadOnly rawVPercent As Decimal
    Private numericUpDownU As NumericUpDown
    Private numericUpDownV As NumericUpDown

    Private WithEvents textBoxUIncrement As TextBox
    Private WithEvents textBoxVIncrement As TextBox

    Private parentForm As Control
    Private ReadOnly solidSurface As SolidSurface


    Private _SolidFace As SolidFace
    ''' <summary>
    ''' Set while SetLocation writes percentages back into the controls, so
    ''' numericUpDown_ValueChanged ignores the events that this raises.
    ''' </summary>
    Private suppressValueChanged As Boolean


    ''' <summary>
    ''' Each raw field holds the exact face limit, range or increment; its underscored partner is
    ''' the rounded copy that Refresh computes for the grid.
    ''' </summary>
    Private ReadOnly rawUMaximum As Decimal
    Private _UMaximum As Decimal
    Private ReadOnly rawUMinimum As Decimal
    Private _UMinimum As Decimal
    Private rawUIncrementPercent As Decimal
    Private _UIncrementPercent As Decimal
    Private ReadOnly rawURange As Decimal
    Private _URange As Decimal

    Private ReadOnly rawVMaximum As Decimal
    Private _VMaximum As Decimal
    Private ReadOnly rawVMinimum As Decimal
    Private _VMinimum As Decimal
    Private rawVIncrementPercent As Decimal
    Private _VIncrementPercent As Decimal
    Private ReadOnly rawVRange As Decimal
    Private _VRange As Decimal



    Public Sub New(ByVal solidFace As SolidFace, ByVal digitizedPoint As EspritGeometryBase.IComPoint, ByVal digitizedSurfacePercentUV() As Double)
        MyBase.New(digitizedPoint)

        _SolidFace = solidFace

        Dim UV(3) As Double
        With solidFace
            ' FaceLimits fills minimum U, maximum U, minimum V and maximum V in that order, as the
            ' assignments below read them.
            .FaceLimits(UV(0), UV(1), UV(2), UV(3))
            solidSurface = .SolidSurface
        End With

        rawUIncrementPercent = DefaultMeasureOptionsProvider.DefaultMeasureOptions.UIncrementPercent
        rawVIncrementPercent = DefaultMeasureOptionsProvider.DefaultMeasureOptions.VIncrementPercent

        rawUMaximum = UV(1)
        rawUMinimum = UV(0)
        rawURange = rawUMaximum - rawUMinimum

        rawVMaximum = UV(3)
        rawVMinimum = UV(2)
        rawVRange = rawVMaximum - rawVMinimum

        rawUPercent = digitizedSurfacePercentUV(0).ToPercent
        ' When the face runs opposite to its surface, V is mirrored so percentages follow the
        ' face, and 30 percent along the surface becomes 70; GetVCoordinate and GetVPercentage
        ' apply the same mirror, keeping controls and surface consistent.
        If solidFace.SameSenseAsSurface Then
            rawVPercent = digitizedSurfacePercentUV(1).ToPercent
        Else
            rawVPercent = 100 - digitizedSurfacePercentUV(1).ToPercent
        End If
    End Sub

    Public Overrides Function Clone() As ILocation
        ' The base clone is shallow, so the clone shares the face, surface, controls and
        ' parent form with the original. Only the location is replaced, with Location.Clone(),
        ' and the original's LocationChanged handlers are cleared.
        Dim cloned As LocationOnFace = DirectCast(MyBase.Clone(), LocationOnFace)
        Return cloned
    End Function


    ''' <summary>
    ''' ByRef so that the caller's field becomes Nothing; it removes the four handlers
    ''' InitializeNumericUpDown adds, so a control reused elsewhere no longer moves this location.
    ''' </summary>
    Private Sub ClearNumericUpDown(ByRef numericUpDown As NumericUpDown)
        If Not numericUpDown Is Nothing Then
            With numericUpDown
                RemoveHandler .Click, AddressOf NumericUpDown_EnterOrMouseUp
                RemoveHandler .Enter, AddressOf NumericUpDown_EnterOrMouseUp
                RemoveHandler .KeyUp, AddressOf NumericUpDown_KeyUp
                RemoveHandler .ValueChanged, AddressOf numericUpDown_ValueChanged
            End With
            numericUpDown = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The text box fields are WithEvents, so setting one to Nothing through this ByRef parameter
    ''' also detaches the Handles-clause handlers along with the binding.
    ''' </summary>
    Private Sub ClearTextBox(ByRef textBox As TextBox)
        If Not textBox Is Nothing Then
            With textBox
                .DataBindings.Clear()
            End With
            textBox = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Call before the controls are handed to another LocationOnFace, or this instance keeps
    ''' reacting to them.
    ''' </summary>
    Public Sub ClearUV()
        ClearTextBox(textBoxUIncrement)
        ClearTextBox(textBoxVIncrement)
        ClearNumericUpDown(numericUpDownU)
        ClearNumericUpDown(numericUpDownV)
    End Sub

    ''' <summary>
    ''' Linear map from percent to parameter with no clamping: with U limits 2 and 6, 25 percent
    ''' gives 2 + 4 * 0.25 = 3.
    ''' </summary>
    Public Function GetUCoordinate(ByVal percent As Decimal) As Double
        GetUCoordinate = rawUMinimum + (rawURange * (percent / 100))
    End Function

    ''' <summary>
    ''' Inverse of GetUCoordinate, clamped to 0..100, so with limits 2 and 6, U 3 gives 25; a zero
    ''' range makes the Double division non-finite, and CDec then throws an OverflowException.
    ''' </summary>
    Private Function GetUPercentage(ByVal newU As Double) As Decimal
        Dim percentage As Decimal = CDec((newU - CDbl(rawUMinimum)) / CDbl(rawURange)) * 100
        Return ValidatePercentage(percentage)
    End Function

    ''' <summary>
    ''' Mirrors the percent first when the face is reversed: with V limits 0 and 10, 30 percent on a
    ''' reversed face gives 7.
    ''' </summary>
    Public Function GetVCoordinate(ByVal percent As Decimal) As Double
        If Not _SolidFace.SameSenseAsSurface Then percent = 100 - percent
        Return rawVMinimum + (rawVRange * (percent / 100))
    End Function

    ''' <summary>
    ''' Mirrors after dividing so it stays the inverse of GetVCoordinate: on a reversed face with
    ''' limits 0 and 10, V 7 gives 70 and then 30.
    ''' </summary>
    Private Function GetVPercentage(ByVal newV As Double) As Decimal
        Dim percentage As Decimal = CDec((newV - CDbl(rawVMinimum)) / CDbl(rawVRange)) * 100
        If Not _SolidFace.SameSenseAsSurface Then percentage = 100 - percentage
        Return ValidatePercentage(percentage)
    End Function


    ''' <summary>
    ''' Clamps to the controls' 0..100 range so the result can be assigned as a Value: 104.2 becomes
    ''' 100 and -0.5 becomes 0.
    ''' </summary>
    Private Function ValidatePercentage(ByVal newValue As Decimal) As Decimal
        Select Case newValue
            Case 0 To 100
                Return newValue
            Case Is > 100
                Return 100
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Maximum and Minimum are set before Value so the value is checked against 0..100, and
    ''' handlers are attached only after Value so this first assignment does not fire
    ''' numericUpDown_ValueChanged and move the location.
    ''' </summary>
    Private Sub InitializeNumericUpDown(ByRef numericUpDown As NumericUpDown, ByVal increment As Decimal, ByVal value As Decimal)
        With numericUpDown
            .DecimalPlaces = NumberOfDecimalPlacesForPercent
            .Maximum = 100
            .Minimum = Decimal.Zero
            .Increment = increment
            .Value = value
            AddHandler .Click, AddressOf NumericUpDown_EnterOrMouseUp
            AddHandler .Enter, AddressOf NumericUpDown_EnterOrMouseUp
            AddHandler numericUpDown.KeyUp, AddressOf NumericUpDown_KeyUp
            AddHandler .ValueChanged, AddressOf numericUpDown_ValueChanged
        End With

    End Sub

    ''' <summary>
    ''' Clearing first keeps repeated InitializeUV calls from adding a second Text binding, which
    ''' the binding collection rejects.
    ''' </summary>
    Private Sub InitializeTextBox(ByRef textBox As TextBox, ByVal dataMember As String)
        With textBox
            .DataBindings.Clear()
            .DataBindings.Add(New System.Windows.Forms.Binding("Text", Me, dataMember))
        End With
    End Sub


    ''' <summary>
    ''' Refresh runs first so the rounded increments handed to the controls reflect the current
    ''' options. The ByRef parameters are only read, and the instance keeps its own references until
    ''' ClearUV. Assigning the WithEvents text box fields attaches their Handles-clause handlers.
    ''' </summary>
    Public Sub InitializeUV(ByVal parentForm As Control, ByRef numericUpDownU As NumericUpDown, ByRef numericUpDownV As NumericUpDown, ByRef textBoxUIncrement As TextBox, ByRef textBoxVIncrement As TextBox)
        Me.parentForm = parentForm
        Refresh()

        Me.numericUpDownU = numericUpDownU
        InitializeNumericUpDown(Me.numericUpDownU, _UIncrementPercent, rawUPercent)
        Me.numericUpDownV = numericUpDownV
        InitializeNumericUpDown(Me.numericUpDownV, _VIncrementPercent, rawVPercent)

        Me.textBoxUIncrement = textBoxUIncrement
        InitializeTextBox(Me.textBoxUIncrement, "UIncrementPercent")

        Me.textBoxVIncrement = textBoxVIncrement
        InitializeTextBox(Me.textBoxVIncrement, "VIncrementPercent")
    End Sub

    ''' <summary>
    ''' Only U's handler is detached, so setting U cannot move the location with the new U and the
    ''' old V. The V assignment then raises one ValueChanged using both new values, unless
    ''' suppressValueChanged is set or V is unchanged. The guard checks only U because InitializeUV
    ''' and ClearUV set and clear both controls together.
    ''' </summary>
    Public Sub SetUV(ByVal UValue As Decimal, ByVal VValue As Decimal)
        If Not numericUpDownU Is Nothing Then
            With numericUpDownU
                RemoveHandler .ValueChanged, AddressOf numericUpDown_ValueChanged
                .Value = UValue
                AddHandler .ValueChanged, AddressOf numericUpDown_ValueChanged
            End With
            numericUpDownV.Value = VValue
        End If
    End Sub

    <Browsable(False)>
    Public ReadOnly Property SolidFace As SolidFace
        Get
            Return _SolidFace
        End Get
    End Property

    <CategoryResource("U", False)>
    <DisplayNameResource("Maximum", False)>
    Public ReadOnly Property UMaximum As Decimal
        Get
            Return _UMaximum
        End Get
    End Property

    <CategoryResource("U", False)>
    <DisplayNameResource("Minimum", False)>
    Public ReadOnly Property UMinimum As Decimal
        Get
            Return _UMinimum
        End Get
    End Property

    <CategoryResource("U", False)>
    <DisplayNameResource("PercentIncrement", False)>
    Public Property UIncrementPercent As Decimal
        Get
            Return _UIncrementPercent
        End Get
        Set(ByVal value As Decimal)
            ' Compared with the unrounded value; values outside 0..100 are ignored and the getter
            ' stays unchanged, which the text box KeyUp handler detects. The control receives the
            ' unrounded increment, and because accepted values go to numericUpDownU, the setter
            ' expects InitializeUV to have run.
            If rawUIncrementPercent <> value AndAlso value >= Decimal.Zero AndAlso value <= 100 Then
                rawUIncrementPercent = value
                _UIncrementPercent = Math.Round(rawUIncrementPercent, NumberOfDecimalPlacesForPercent)

                numericUpDownU.Increment = rawUIncrementPercent
            End If
        End Set
    End Property

    <CategoryResource("U", False)>
    <DisplayNameResource("Range", False)>
    Public ReadOnly Property URange As Decimal
        Get
            Return _URange
        End Get
    End Property

    <CategoryResource("V", False)>
    <DisplayNameResource("Maximum", False)>
    Public ReadOnly Property VMaximum As Decimal
        Get
            Return _VMaximum
        End Get
    End Property

    <CategoryResource("V", False)>
    <DisplayNameResource("Minimum", False)>
    Public ReadOnly Property VMinimum As Decimal
        Get
            Return _VMinimum
        End Get
    End Property

    <CategoryResource("V", False)>
    <DisplayNameResource("PercentIncrement", False)>
    Public Property VIncrementPercent As Decimal
        Get
            Return _VIncrementPercent
        End Get
        Set(ByVal value As Decimal)
            ' Same rules as UIncrementPercent, applied to V and numericUpDownV.
            If rawVIncrementPercent <> value AndAlso value >= Decimal.Zero AndAlso value <= 100 Then
                rawVIncrementPercent = value

                _VIncrementPercent = Math.Round(rawVIncrementPercent, NumberOfDecimalPlacesForPercent)

                numericUpDownV.Increment = rawVIncrementPercent
            End If
        End Set
    End Property


    <CategoryResource("V", False)>
    <DisplayNameResource("Range", False)>
    Public ReadOnly Property VRange As Decimal
        Get
            Return _VRange
        End Get
    End Property

    ''' <summary>
    ''' Re-reads the place count into the shared field, so the new count applies to every instance,
    ''' then re-rounds the display copies from the raw values. With 4 places, a raw maximum of
    ''' 6.2831853 reads as 6.2832, and the raw values themselves stay unrounded.
    ''' </summary>
    Public Overridable Sub Refresh()
        MyBase.Refresh()

        NumberOfDecimalPlacesParametricUV = DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesParametricUV

        _UIncrementPercent = Math.Round(rawUIncrementPercent, NumberOfDecimalPlacesForPercent)
        _VIncrementPercent = Math.Round(rawVIncrementPercent, NumberOfDecimalPlacesForPercent)

        _UMaximum = Math.Round(rawUMaximum, NumberOfDecimalPlacesParametricUV)
        _UMinimum = Math.Round(rawUMinimum, NumberOfDecimalPlacesParametricUV)
        _VMaximum = Math.Round(rawVMaximum, NumberOfDecimalPlacesParametricUV)
        _VMinimum = Math.Round(rawVMinimum, NumberOfDecimalPlacesParametricUV)

        _URange = Math.Round(rawURange, NumberOfDecimalPlacesParametricUV)
        _VRange = Math.Round(rawVRange, NumberOfDecimalPlacesParametricUV)
    End Sub

    ''' <summary>
    ''' Replaces _Location with a new point from the surface and raises LocationChanged; the control
    ''' handler uses it, so the controls are left as they are.
    ''' </summary>
    Protected Overridable Sub SetLocation(ByVal U As Double, ByVal V As Double)
        _Location = solidSurface.PointAlong(U, V)
        OnLocationChanged()
    End Sub

    ''' <summary>
    ''' For moves that come from outside the controls, this optionally writes the matching
    ''' percentages back. suppressValueChanged stops the V assignment in SetUV from recomputing the
    ''' location from clamped percentages, and Finally clears it even if SetUV throws.
    ''' </summary>
    Protected Friend Overridable Sub SetLocation(ByVal U As Double, ByVal V As Double, ByVal updatePercentages As Boolean)
        _Location = solidSurface.PointAlong(U, V)
        If updatePercentages Then
            suppressValueChanged = True
            Try
                SetUV(GetUPercentage(U), GetVPercentage(V))
            Finally
                suppressValueChanged = False
            End Try
        End If
        OnLocationChanged()

    End Sub

    Private Sub CheckForTabKey(ByVal e As KeyEventArgs, ByVal sender As Object, Optional ByVal tabOnEnter As Boolean = False)
        ' AndAlso binds tighter than OrElse, so Tab always moves focus and Enter moves it only
        ' when tabOnEnter is set; Shift reverses the direction, and parentForm comes from
        ' InitializeUV.
        If e.KeyCode = Keys.Tab OrElse tabOnEnter AndAlso e.KeyCode = Keys.Enter Then
            Dim control As Control = DirectCast(sender, Control)
            Dim forward As Boolean = Not e.Shift
            parentForm.SelectNextControl(control, forward, True, True, True)
        End If
    End Sub

    Private Sub NumericUpDown_EnterOrMouseUp(ByVal sender As Object, ByVal e As EventArgs)
        FormControlUtilities.SelectAllText(DirectCast(sender, NumericUpDown))
    End Sub

    Private Sub NumericUpDown_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' After an arrow key changes the value, the text is reselected so typing replaces it; any
        ' other key goes to tab handling, with Enter also moving on.
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up Then
            FormControlUtilities.SelectAllText(DirectCast(sender, NumericUpDown))
        Else
            CheckForTabKey(e, sender, True)
        End If
    End Sub

    Private Sub numericUpDown_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Shared by both controls; it reads both current values each time, so a change in either
        ' one recomputes U and V together.
        If Not suppressValueChanged AndAlso Not numericUpDownU Is Nothing AndAlso Not numericUpDownV Is Nothing Then
            SetLocation(GetUCoordinate(numericUpDownU.Value), GetVCoordinate(numericUpDownV.Value))
        End If
    End Sub

    Private Sub TextBox_ClickOrEnter(ByVal sender As Object, ByVal e As EventArgs) Handles textBoxUIncrement.Enter, textBoxVIncrement.Enter, textBoxUIncrement.Click, textBoxVIncrement.Click
        With DirectCast(sender, TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs AndAlso .IsHandleCreated Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub

    Private Sub textBoxUIncrement_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles textBoxUIncrement.KeyUp
        If e.KeyCode = Keys.Enter Then
            Dim lastValue As Decimal
            ' TryParse leaves 0 on failure, so the value is applied only when parsing succeeds.
            If Decimal.TryParse(textBoxUIncrement.Text, lastValue) Then UIncrementPercent = lastValue

            Dim forward As Boolean = Not e.Shift
            parentForm.SelectNextControl(textBoxUIncrement, forward, True, True, True)
            ' A mismatch means the typed value was rejected, unparsable or rounded, so focus
            ' returns to the box; typing 150 leaves the old increment in place and reselects the
            ' box.
            If Not UIncrementPercent = lastValue Then textBoxUIncrement.Select()
        Else
            CheckForTabKey(e, textBoxUIncrement)
        End If
    End Sub

    Private Sub textBoxVIncrement_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles textBoxVIncrement.KeyUp
        If e.KeyCode = Keys.Enter Then
            Dim lastValue As Decimal
            ' Same flow as the U handler, applied to V.
            If Decimal.TryParse(textBoxVIncrement.Text, lastValue) Then VIncrementPercent = lastValue

            Dim forward As Boolean = Not e.Shift
            parentForm.SelectNextControl(textBoxVIncrement, forward, True, True, True)
            If Not VIncrementPercent = lastValue Then textBoxVIncrement.Select()
        Else
            CheckForTabKey(e, textBoxVIncrement)
        End If
    End Sub

    ''' <summary>
    ''' Set once from the options when the type is first used, then updated for all instances by
    ''' Refresh on any one of them.
    ''' </summary>
    Protected Shared NumberOfDecimalPlacesParametricUV As Integer = DefaultMeasureOptionsProvider.DefaultMeasureOptions.NumberOfDecimalPlacesParametricUV

End Class
