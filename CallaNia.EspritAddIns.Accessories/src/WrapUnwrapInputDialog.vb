' Wraps flat feature chains onto a cylinder about the X, Y or Z axis, or unwraps chains lying on
' such a cylinder back to flat, and adds each result to the document as a new feature chain. On
' load it reads the saved WrapUnwrapInput options into inputData and binds them to the axis combo
' and three number boxes. For unwrap it also presets the diameter from the largest arc centred on
' an axis. OK saves the options, refuses zero values, then runs the wrap or unwrap inside one undo
' transaction. The point conversions map between cylinder angle and flat arc length on
' inputData.Radius. The unwrap conversions carry a turn count and the previous coordinate through
' each chain, so points must be fed in chain order.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase

Partial Public Class WrapUnwrapInputDialog
    ''' <summary>
    ''' Taken from the first chain, so the constructor needs at least one chain. Every new chain and
    ''' point is created through this document.
    ''' </summary>
    Private ReadOnly document As Document
    ''' <summary>
    ''' Chains to convert. Each one yields one new chain named after it.
    ''' </summary>
    Private ReadOnly groupedFeatures As IEnumerable(Of FeatureChain)

    ''' <summary>
    ''' Set in OnLoad to UnwrapFeatures or WrapFeatures, and passed to every help, message and error
    ''' display.
    ''' </summary>
    Private helpTopic As String
    ''' <summary>
    ''' Location returned by GetOptions; btnOK_Click saves the settings back to it.
    ''' </summary>
    Private inputDataPath As String
    ''' <summary>
    ''' Settings bound to the controls. Nothing else in the class assigns it, so the GetOptions call
    ''' in OnLoad supplies it for every later step.
    ''' </summary>
    Private inputData As WrapInputData

    Private formManager As FormManager

    ''' <summary>
    ''' Fixed at construction. It picks the icon, title, help topic, diameter preset and which
    ''' conversion OK runs.
    ''' </summary>
    Private ReadOnly unwrap As Boolean

    Public Sub New(groupedFeatures As IEnumerable(Of FeatureChain), unwrap As Boolean)
        InitializeComponent()
        Me.document = groupedFeatures.First.Document
        Me.groupedFeatures = groupedFeatures
        Me.unwrap = unwrap
    End Sub

#Region "Form Methods"

    ''' <summary>
    ''' Shows this dialog's topic and marks the event handled before the base call, so the base
    ''' processing sees it as already dealt with.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Connect.HelpManager.ShowHelpAt(Me, helpTopic, Nothing)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Must run first, because the diameter preset and the bindings below both work on
        ' inputData.
        Me.inputDataPath = OptionsManager.GetOptions("WrapUnwrapInput", Me.inputData, True, Nothing)
        Me.formManager = New FormManager(Me, My.Settings, False)

        If unwrap Then
            helpTopic = "UnwrapFeatures"

            ' GetHicon makes an unmanaged icon handle. The icon is cloned so the form holds its
            ' own copy, which lets the handle be destroyed straight away.
            Dim iconHandle As IntPtr = My.Resources.Resources.UnwrapFeatures16.GetHicon
            Me.Icon = DirectCast(Drawing.Icon.FromHandle(iconHandle).Clone, Drawing.Icon)
            ' The platform check guards the user32 call, which is only present on Windows
            ' NT-family systems.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
            Me.Text = My.Resources.Resources.UnwrapFeaturesToolTip

            ' Runs before SetDataBindings, so the boxes show any diameter and axis picked from the
            ' selected arcs.
            TryGetWorkingDiameter()
        Else
            helpTopic = "WrapFeatures"

            Dim iconHandle As IntPtr = My.Resources.Resources.WrapFeature16.GetHicon
            Me.Icon = DirectCast(Drawing.Icon.FromHandle(iconHandle).Clone, Drawing.Icon)
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
            Me.Text = My.Resources.Resources.WrapFeatureToolTip
        End If

        Me.SetDataBindings()
    End Sub

#End Region
#Region "Event Handlers"

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Saves before checking, so values rejected below are still kept for next time.
        OptionsManager.Save(inputData, inputDataPath)

        ' Only an exact zero is refused; a negative diameter, step or tolerance passes on to the
        ' conversion.
        If Not IsValid(inputData.Diameter, My.Resources.WrapUnwrapDiameterCannotBeZero) Then
            Exit Sub
        End If

        If Not IsValid(inputData.MaximumStep, My.Resources.WrapUnwrapMaxStepCannotBeZero) Then
            Exit Sub
        End If

        If Not IsValid(inputData.Tolerance, My.Resources.WrapUnwrapToleranceCannotBeZero) Then
            Exit Sub
        End If

        ApplicationUtilities.StartProcessing()
        ' All geometry added by the wrap or unwrap goes into one undo step. On any exception the
        ' step is closed with False, the error is shown and the dialog closes with Abort, not OK.
        document.OpenUndoTransaction()
        Try
            If unwrap Then
                UnwrapFeatures()
            Else
                WrapFeatures()
            End If

            document.CloseUndoTransaction(True)
        Catch ex As Exception
            document.CloseUndoTransaction(False)
            Connect.HelpManager.ShowError(Me, ex.Message, Me.Text, helpTopic)
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End Try
        ' Refresh and StopProcessing run after both success and failure.
        document.Refresh()

        ApplicationUtilities.StopProcessing()
        ' Keeps Abort if the catch block set it; otherwise the result is OK.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.Abort Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub textBox_ClickOrEnter(sender As System.Object, e As System.EventArgs) Handles txtDiameter.Click, txtDiameter.Enter, txtMaximumStep.Click, txtMaximumStep.Enter, txtTolerance.Click, txtTolerance.Enter
        With DirectCast(sender, System.Windows.Forms.TextBox)
            ' Selects all only when focus arrives, after pending mouse input is handled, so clicking
            ' inside a box that already has focus places the caret.
            If Not TypeOf e Is MouseEventArgs Then .BeginInvoke(New MethodInvoker(AddressOf .SelectAll))
        End With
    End Sub

    ''' <summary>
    ''' Copies a changed Diameter, MaximumStep or Tolerance back into its text box, chosen by
    ''' property name. Any other property name is ignored.
    ''' </summary>
    Private Sub inputData_PropertyChanged(sender As System.Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "Diameter"
                txtDiameter.Text = inputData.Diameter.ToString
            Case "MaximumStep"
                txtMaximumStep.Text = inputData.MaximumStep.ToString
            Case "Tolerance"
                txtTolerance.Text = inputData.Tolerance.ToString
        End Select
    End Sub

#End Region
#Region "Helper Methods"

    ''' <summary>
    ''' Frees the handle made by GetHicon, which the cloned Icon does not need.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns False and shows errorMessage with this dialog's help topic when value is exactly 0.
    ''' For example, a Diameter of 0.0 stops OK before any geometry is made.
    ''' </summary>
    Private Function IsValid(value As Double, errorMessage As String) As Boolean
        If value = 0 Then
            HelpUtilities.ShowMessageBox(Me, errorMessage, Me.Text, Connect.HelpManager.HelpFilePath, helpTopic, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Ties the axis combo and the three boxes to inputData properties by name, so renaming a
    ''' property there must be matched here.
    ''' </summary>
    Private Sub SetDataBindings()
        DisplayOptionsFormatter.BindEnum(Me.cboAxis, WrapInputData.WrapAxisDescriptions.ToList, inputData, "Axis")
        DisplayOptionsFormatter.BindDouble(Me.txtDiameter, inputData, "Diameter")
        DisplayOptionsFormatter.BindDouble(Me.txtMaximumStep, inputData, "MaximumStep")
        DisplayOptionsFormatter.BindDouble(Me.txtTolerance, inputData, "Tolerance")
    End Sub

    ''' <summary>
    ''' Gives the number of equal pieces an axis-centred arc is cut into before unwrapping, one per
    ''' whole quarter turn of sweep. A 200 degree arc sweeps 3.49 rad; 3.49 / 1.571 = 2.22, floored
    ''' to 2, so one midpoint plus the end is unwrapped. A full circle within tolerance gives 5.
    ''' Below 90 degrees the result is 0, and only the end point is used.
    ''' </summary>
    Private Function GetSplitCount(arc As Arc) As Integer
        Dim arcAngle As Double = GetSweepAngle(arc)

        ' Arc angle to group along is 90deg (in radians)
        If SystemToleranceProvider.EqualWithinTolerance(arcAngle, 2 * Math.PI) Then
            Return 5
        Else
            Return CInt(Math.Floor(arcAngle / (Math.PI / 2)))
        End If
    End Function

    ''' <summary>
    ''' Absolute difference of the two angles, so direction does not matter. The result is compared
    ''' with multiples of Math.PI, so the angles are taken as radians.
    ''' </summary>
    Private Function GetSweepAngle(arc As Arc) As Double

        With arc
            Return Math.Abs(.EndAngle - .StartAngle)
        End With
    End Function

    ''' <summary>
    ''' True when Y and Z are both near zero within system tolerance, so the point lies on the X
    ''' axis. The origin passes all three axis tests.
    ''' </summary>
    Private Function OnX(point As Point) As Boolean
        With point
            Return SystemToleranceProvider.WithinTolerance(.Z) AndAlso SystemToleranceProvider.WithinTolerance(.Y)
        End With
    End Function

    ''' <summary>
    ''' Same test for the Y axis: X and Z near zero.
    ''' </summary>
    Private Function OnY(point As Point) As Boolean
        With point
            Return SystemToleranceProvider.WithinTolerance(.X) AndAlso SystemToleranceProvider.WithinTolerance(.Z)
        End With
    End Function

    ''' <summary>
    ''' Same test for the Z axis: X and Y near zero.
    ''' </summary>
    Private Function OnZ(point As Point) As Boolean
        With point
            Return SystemToleranceProvider.WithinTolerance(.X) AndAlso SystemToleranceProvider.WithinTolerance(.Y)
        End With
    End Function

    ''' <summary>
    ''' Presets the unwrap diameter from the selected chains. For every arc whose centre lies on an
    ''' axis, it keeps the largest radius for that axis, then hands the results to the overload. The
    ''' tests run X, then Y, then Z, so an arc centred at the origin is always counted for X.
    ''' Example: arcs of radius 10 centred at (5,0,0) and radius 12 centred at (0,3,0), with Axis Y,
    ''' give Diameter 24.
    ''' </summary>
    Private Sub TryGetWorkingDiameter()
        ' Attempts to find the diameter of the largest arc in each direction (x, y, z). The function will later use these values to select a 'working diameter' based on the current wrap axis.
        Dim workingRadii(3) As Double? ' The value is Nothing if the largest arc is not known yet and hasn't already been assigned

        ' Slots 1 to 3 of workingRadii hold X, Y and Z, and slot 0 stays empty. The overload reads
        ' these slots by WrapAxis value, so the positions must match that enum.
        For Each feature As FeatureChain In groupedFeatures
            ' FeatureChain items are numbered from 1 to Count.
            For i As Integer = 1 To feature.Count
                Dim arc As Arc = Nothing
                If GraphicObjectUtilities.IsArc(feature(i), arc) Then
                    With arc
                        If OnX(.CenterPoint) Then
                            ' An empty slot takes the first radius found. A later radius replaces
                            ' it only if strictly larger.
                            If Not workingRadii(1).HasValue OrElse .Radius > workingRadii(1).Value Then
                                workingRadii(1) = .Radius
                            End If
                        ElseIf OnY(.CenterPoint) Then
                            If Not workingRadii(2).HasValue OrElse .Radius > workingRadii(2).Value Then
                                workingRadii(2) = .Radius
                            End If
                        ElseIf OnZ(.CenterPoint) Then
                            If Not workingRadii(3).HasValue OrElse .Radius > workingRadii(3).Value Then
                                workingRadii(3) = .Radius
                            End If
                        End If
                    End With
                End If
            Next
        Next

        ' Try to find the diameter with priority given to the current axis (inputData.Axis)
        Select Case inputData.Axis
            ' Each order starts with the current axis, and the other two follow with X before Y
            ' before Z. If no arc was found on any axis, the loaded diameter and axis are left as
            ' they are.
            Case WrapAxis.X
                TryGetWorkingDiameter(workingRadii, {WrapAxis.X, WrapAxis.Y, WrapAxis.Z})
            Case WrapAxis.Y
                TryGetWorkingDiameter(workingRadii, {WrapAxis.Y, WrapAxis.X, WrapAxis.Z})
            Case WrapAxis.Z
                TryGetWorkingDiameter(workingRadii, {WrapAxis.Z, WrapAxis.X, WrapAxis.Y})
        End Select
    End Sub

    Private Sub TryGetWorkingDiameter(workingRadii() As Double?, axisOrderToTry As IEnumerable(Of WrapAxis))
        ' Update inputData.Diameter and inputData.Axis (if necessary) based on a given order to try. Once a diameter is found, this method will exit.

        For Each axis In axisOrderToTry
            ' The first axis in the order that has a radius wins. For example, order Z, X, Y with
            ' only X known sets Diameter to twice the X radius and switches Axis to X.
            If workingRadii(axis).HasValue Then
                inputData.Diameter = workingRadii(axis).Value * 2
                If inputData.Axis <> axis Then inputData.Axis = axis
                Exit Sub
            End If
        Next
    End Sub

#End Region
#Region "Unwrap Methods"

    ''' <summary>
    ''' Builds the flat copy of one chain wrapped round X. The new chain starts with the unwrapped
    ''' begin point, then each item adds its unwrapped points in order. fullRotationsCount and
    ''' lastZPosition start at 0 and run through the whole chain, so the angle can grow past pi
    ''' instead of jumping back. The ByRef flag reports whether the original start has Z &gt;= 0.
    ''' </summary>
    Private Function UnwrapFeatureAboutX(feature As FeatureChain, unwrapInputData As WrapInputData, ByRef returnFeatureStartsQ1OrQ2 As Boolean) As FeatureChain
        Dim unwrappedFeature As FeatureChain
        ' Nothing on Integer and Double gives 0. With lastZ at 0, the first point can never count
        ' a turn.
        Dim fullRotationsCount As Integer = Nothing
        Dim lastZPosition As Double = Nothing
        Dim point As IComPoint = feature.Extremity(espExtremityType.espBegin)
        returnFeatureStartsQ1OrQ2 = point.Z >= 0

        Dim arc As Point = UnwrapPointAboutX(point, unwrapInputData.Radius, fullRotationsCount, lastZPosition)
        unwrappedFeature = AttributesUtilities.CheckAttributes(document.FeatureChains.Add(arc))
        unwrappedFeature.Name = StringUtilities.SafeFormat(My.Resources.UnwrappedFeatureName, "{0} - Unwrapped", feature.Name)

        For i As Integer = 1 To feature.Count
            Dim item As Object = feature(i)
            Dim subArc As Arc = Nothing, subLine As Segment = Nothing

            ' Arcs centred on the X axis turn about the wrap axis. Each whole quarter turn adds
            ' one point at equal arc-length spacing before the end point, so a full circle adds 4
            ' inner points.
            If GraphicObjectUtilities.IsArc(item, subArc) AndAlso OnX(subArc.CenterPoint) Then
                ' The item is an arc rotating along the wrap.
                Dim splitCount As Integer = GetSplitCount(subArc)

                If splitCount > 0 Then
                    ' Equal arc-length steps. For example, a full circle of radius 10 has length
                    ' 62.83, and 5 pieces put a point every 12.57.
                    Dim arcLengthPerSplit As Double = subArc.Length / splitCount

                    For j As Integer = 1 To splitCount - 1
                        Dim pointAlong As IComPoint = subArc.PointAlong(j * arcLengthPerSplit)
                        unwrappedFeature.Add(UnwrapPointAboutX(pointAlong, unwrapInputData.Radius, fullRotationsCount, lastZPosition))
                    Next
                End If

                Dim endPoint As IComPoint = subArc.Extremity(espExtremityType.espEnd)
                unwrappedFeature.Add(UnwrapPointAboutX(endPoint, unwrapInputData.Radius, fullRotationsCount, lastZPosition))
            ElseIf GraphicObjectUtilities.IsSegment(item, subLine) AndAlso XSegment(subLine) Then
                ' The item is a line on the wrap axis.
                Dim endPoint As IComPoint = subLine.Extremity(espExtremityType.espEnd)
                ' A segment parallel to X keeps its Y and Z, so it unwraps to a straight line and
                ' its end point alone is enough.
                unwrappedFeature.Add(UnwrapPointAboutX(endPoint, unwrapInputData.Radius, fullRotationsCount, lastZPosition))
            Else
                Dim splitCount As Integer = Nothing
                ' Any other item is sampled using MaximumStep as the step. splitCount is filled by
                ' the call but not used here.
                Dim pointsAlong As List(Of IComPoint) = ComGeometryUtilities.GetPointsAlong(item, unwrapInputData.MaximumStep, splitCount)
                ' Skip(1) drops the first sample, because the chain already ends at the previous
                ' item's end point.
                Dim unwrappedPoints As List(Of Point) = UnwrapPointsAboutX(pointsAlong, unwrapInputData.Radius, fullRotationsCount, lastZPosition).Skip(1).ToList
                unwrappedPoints.ForEach(AddressOf unwrappedFeature.Add)
            End If
        Next

        Return unwrappedFeature
    End Function

    ''' <summary>
    ''' Same as UnwrapFeatureAboutX with Y as the axis. Arcs centred on Y and segments parallel to Y
    ''' are handled specially, the turn count follows X, and the flag reports start X &gt;= 0.
    ''' </summary>
    Private Function UnwrapFeatureAboutY(feature As FeatureChain, unwrapInputData As WrapInputData, ByRef returnFeatureStartsQ1OrQ2 As Boolean) As FeatureChain
        Dim unwrappedFeature As FeatureChain
        Dim fullRotationsCount As Integer = Nothing
        Dim lastXPosition As Double = Nothing
        Dim point As IComPoint = feature.Extremity(espExtremityType.espBegin)
        ' True when the start has X >= 0.
        returnFeatureStartsQ1OrQ2 = point.X >= 0

        Dim arc As Point = UnwrapPointAboutY(point, unwrapInputData.Radius, fullRotationsCount, lastXPosition)
        unwrappedFeature = AttributesUtilities.CheckAttributes(document.FeatureChains.Add(arc))
        unwrappedFeature.Name = StringUtilities.SafeFormat(My.Resources.UnwrappedFeatureName, "{0} - Unwrapped", feature.Name)

        For i As Integer = 1 To feature.Count
            Dim item As Object = feature(i)
            Dim subArc As Arc = Nothing, subLine As Segment = Nothing

            If GraphicObjectUtilities.IsArc(item, subArc) AndAlso OnY(subArc.CenterPoint) Then
                ' The item is an arc rotating along the wrap.
                Dim splitCount As Integer = GetSplitCount(subArc)

                If splitCount > 0 Then
                    Dim arcLengthPerSplit As Double = subArc.Length / splitCount

                    For j As Integer = 1 To splitCount - 1
                        Dim pointAlong As IComPoint = subArc.PointAlong(j * arcLengthPerSplit)
                        unwrappedFeature.Add(UnwrapPointAboutY(pointAlong, unwrapInputData.Radius, fullRotationsCount, lastXPosition))
                    Next
                End If

                Dim endPoint As IComPoint = subArc.Extremity(espExtremityType.espEnd)
                unwrappedFeature.Add(UnwrapPointAboutY(endPoint, unwrapInputData.Radius, fullRotationsCount, lastXPosition))
            ElseIf GraphicObjectUtilities.IsSegment(item, subLine) AndAlso YSegment(subLine) Then
                ' The item is a line on the wrap axis.
                Dim endPoint As IComPoint = subLine.Extremity(espExtremityType.espEnd)
                unwrappedFeature.Add(UnwrapPointAboutY(endPoint, unwrapInputData.Radius, fullRotationsCount, lastXPosition))
            Else
                Dim splitCount As Integer = Nothing
                Dim pointsAlong As List(Of IComPoint) = ComGeometryUtilities.GetPointsAlong(item, unwrapInputData.MaximumStep, splitCount)
                Dim unwrappedPoints As List(Of Point) = UnwrapPointsAboutY(pointsAlong, unwrapInputData.Radius, fullRotationsCount, lastXPosition).Skip(1).ToList
                unwrappedPoints.ForEach(AddressOf unwrappedFeature.Add)
            End If
        Next

        Return unwrappedFeature
    End Function

    ''' <summary>
    ''' Same as UnwrapFeatureAboutX with Z as the axis. Arcs centred on Z and segments parallel to Z
    ''' are handled specially, the turn count follows Y, and the flag reports start Y &gt;= 0.
    ''' </summary>
    Private Function UnwrapFeatureAboutZ(feature As FeatureChain, unwrapInputData As WrapInputData, ByRef returnFeatureStartsQ1OrQ2 As Boolean) As FeatureChain
        Dim unwrappedFeature As FeatureChain
        Dim fullRotationsCount As Integer = Nothing
        Dim lastYPosition As Double = Nothing
        Dim point As IComPoint = feature.Extremity(espExtremityType.espBegin)
        returnFeatureStartsQ1OrQ2 = point.Y >= 0

        Dim arc As Point = UnwrapPointAboutZ(point, unwrapInputData.Radius, fullRotationsCount, lastYPosition)
        unwrappedFeature = AttributesUtilities.CheckAttributes(document.FeatureChains.Add(arc))
        unwrappedFeature.Name = StringUtilities.SafeFormat(My.Resources.UnwrappedFeatureName, "{0} - Unwrapped", feature.Name)

        For i As Integer = 1 To feature.Count
            Dim item As Object = feature(i)
            Dim subArc As Arc = Nothing, subLine As Segment = Nothing

            If GraphicObjectUtilities.IsArc(item, subArc) AndAlso OnZ(subArc.CenterPoint) Then
                ' The item is an arc rotating along the wrap.
                Dim splitCount As Integer = GetSplitCount(subArc)

                If splitCount > 0 Then
                    Dim arcLengthPerSplit As Double = subArc.Length / splitCount

                    For j As Integer = 1 To splitCount - 1
                        Dim pointAlong As IComPoint = subArc.PointAlong(j * arcLengthPerSplit)
                        unwrappedFeature.Add(UnwrapPointAboutZ(pointAlong, unwrapInputData.Radius, fullRotationsCount, lastYPosition))
                    Next
                End If

                Dim endPoint As IComPoint = subArc.Extremity(espExtremityType.espEnd)
                unwrappedFeature.Add(UnwrapPointAboutZ(endPoint, unwrapInputData.Radius, fullRotationsCount, lastYPosition))
            ElseIf GraphicObjectUtilities.IsSegment(item, subLine) AndAlso ZSegment(subLine) Then
                ' The item is a line on the wrap axis.
                Dim endPoint As IComPoint = subLine.Extremity(espExtremityType.espEnd)
                unwrappedFeature.Add(UnwrapPointAboutZ(endPoint, unwrapInputData.Radius, fullRotationsCount, lastYPosition))
            Else
                Dim splitCount As Integer = Nothing
                Dim pointsAlong As List(Of IComPoint) = ComGeometryUtilities.GetPointsAlong(item, unwrapInputData.MaximumStep, splitCount)
                Dim unwrappedPoints As List(Of Point) = UnwrapPointsAboutZ(pointsAlong, unwrapInputData.Radius, fullRotationsCount, lastYPosition).Skip(1).ToList
                unwrappedPoints.ForEach(AddressOf unwrappedFeature.Add)
            End If
        Next

        Return unwrappedFeature
    End Function

    ''' <summary>
    ''' Maps a point near a cylinder round X to the flat. X stays the same; the angle atan2(Z, Y)
    ''' times workingRadius becomes -Y; the distance from the axis less workingRadius becomes Z, so
    ''' points on the cylinder land at Z = 0. Example: with R 10, the point (5, 0, 10) gives angle
    ''' pi/2 and radius 10, so the result is (5, -15.708, 0).
    ''' </summary>
    Private Function UnwrapPointAboutX(wrapPoint As IComPoint, workingRadius As Double, ByRef fullRotationsCount As Integer, ByRef lastZ As Double) As Point
        With wrapPoint
            ' atan2 jumps between +pi and -pi on the -Y side. A step there from Z > 0 to Z < 0
            ' adds a turn, and the reverse step removes one. Example: (Y -10, Z 1) gives 3.042;
            ' the next point (Y -10, Z -1) gives -3.042 + 2pi = 3.242, so the angle stays
            ' continuous.
            If .Y < 0 AndAlso lastZ > 0 AndAlso .Z < 0 Then
                fullRotationsCount += 1
            ElseIf .Y < 0 AndAlso lastZ < 0 AndAlso .Z > 0 Then
                fullRotationsCount -= 1
            End If

            Dim angle As Double = Math.Atan2(.Z, .Y) + (fullRotationsCount * Math.PI * 2)
            Dim radius As Double = Math.Sqrt(.Z * .Z + .Y * .Y)

            ' Updated only after the test above, which compares against the previous point.
            lastZ = .Z

            Return document.GetPoint(.X, -angle * workingRadius, radius - workingRadius)
        End With
    End Function

    ''' <summary>
    ''' Y-axis version. The angle is atan2(X, Z) about Y, with the jump on the -Z side. Output X is
    ''' the radius less workingRadius, Y stays the same, and Z is -angle times workingRadius.
    ''' </summary>
    Private Function UnwrapPointAboutY(wrapPoint As IComPoint, workingRadius As Double, ByRef fullRotationsCount As Integer, ByRef lastX As Double) As Point
        With wrapPoint
            If .Z < 0 AndAlso lastX > 0 AndAlso .X < 0 Then
                fullRotationsCount += 1
            ElseIf .Z < 0 AndAlso lastX < 0 AndAlso .X > 0 Then
                fullRotationsCount -= 1
            End If
            Dim angle As Double = Math.Atan2(.X, .Z) + (fullRotationsCount * Math.PI * 2)
            Dim radius As Double = Math.Sqrt(.X * .X + .Z * .Z)

            lastX = .X

            Return document.GetPoint(radius - workingRadius, .Y, -angle * workingRadius)
        End With
    End Function

    ''' <summary>
    ''' Z-axis version. The angle is atan2(Y, X), with the jump on the -X side. Output X is -angle
    ''' times workingRadius, Y is the radius less workingRadius, and Z stays the same.
    ''' </summary>
    Private Function UnwrapPointAboutZ(wrapPoint As IComPoint, workingRadius As Double, ByRef fullRotationsCount As Integer, ByRef lastY As Double) As Point
        With wrapPoint
            If .X < 0 AndAlso lastY > 0 AndAlso .Y < 0 Then
                fullRotationsCount += 1
            ElseIf .X < 0 AndAlso lastY < 0 AndAlso .Y > 0 Then
                fullRotationsCount -= 1
            End If
            Dim angle As Double = Math.Atan2(.Y, .X) + (fullRotationsCount * Math.PI * 2)
            Dim radius As Double = Math.Sqrt(.Y * .Y + .X * .X)

            lastY = .Y

            Return document.GetPoint(-angle * workingRadius, radius - workingRadius, .Z)
        End With
    End Function

    ''' <summary>
    ''' Unwraps the points in list order, passing the shared turn count and last coordinate through
    ''' each call, so the caller's values are current afterwards.
    ''' </summary>
    Private Function UnwrapPointsAboutX(pointsAlong As IEnumerable(Of IComPoint), workingRadius As Double, ByRef fullRotationsCount As Integer, ByRef lastZ As Double) As List(Of Point)
        Dim result As New List(Of Point)

        For Each wrapPoint As IComPoint In pointsAlong
            Dim unwrapPoint As Point = UnwrapPointAboutX(wrapPoint, workingRadius, fullRotationsCount, lastZ)
            result.Add(unwrapPoint)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Same for Y. Its lastZ parameter carries the last X coordinate used by UnwrapPointAboutY.
    ''' </summary>
    Private Function UnwrapPointsAboutY(pointsAlong As IEnumerable(Of IComPoint), workingRadius As Double, ByRef fullRotationsCount As Integer, ByRef lastZ As Double) As List(Of Point)
        Dim result As New List(Of Point)

        For Each wrapPoint As IComPoint In pointsAlong
            Dim unwrapPoint As Point = UnwrapPointAboutY(wrapPoint, workingRadius, fullRotationsCount, lastZ)
            result.Add(unwrapPoint)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Same for Z. Its lastZ parameter carries the last Y coordinate used by UnwrapPointAboutZ.
    ''' </summary>
    Private Function UnwrapPointsAboutZ(pointsAlong As IEnumerable(Of IComPoint), workingRadius As Double, ByRef fullRotationsCount As Integer, ByRef lastZ As Double) As List(Of Point)
        Dim result As New List(Of Point)

        For Each wrapPoint As IComPoint In pointsAlong
            Dim unwrapPoint As Point = UnwrapPointAboutZ(wrapPoint, workingRadius, fullRotationsCount, lastZ)
            result.Add(unwrapPoint)
        Next

        Return result
    End Function

#End Region
#Region "Wrap Methods"

    ''' <summary>
    ''' Wraps every chain round the axis chosen in cboAxis and collects the new chains in the
    ''' selection set. It then rotates them by pi/2 about the line through the origin along that
    ''' axis.
    ''' </summary>
    Private Sub WrapFeatures()
        Dim origin As Point = document.GetPoint(0, 0, 0)
        Dim newLine As Line = Nothing

        With SelectionSetUtilities.GetSelectionSet
            ' Reads the axis from the combo box's selected value.
            Select Case DirectCast(cboAxis.SelectedValue, WrapAxis)
                Case WrapAxis.X
                    For Each feature In groupedFeatures
                        .Add(WrapFeatureAboutX(feature, inputData))
                    Next
                    newLine = document.GetLine(origin, 1, 0, 0)
                Case WrapAxis.Y
                    For Each feature In groupedFeatures
                        .Add(WrapFeatureAboutY(feature, inputData))
                    Next
                    newLine = document.GetLine(origin, 0, 1, 0)
                Case WrapAxis.Z
                    For Each feature In groupedFeatures
                        .Add(WrapFeatureAboutZ(feature, inputData))
                    Next
                    newLine = document.GetLine(origin, 0, 0, 1)
            End Select
            .Rotate(newLine, Math.PI / 2, 0)
        End With
    End Sub

    ''' <summary>
    ''' Builds the wrapped copy of one chain round X, starting from the wrapped begin point.
    ''' Segments parallel to X stay straight and need only their end point. Segments parallel to Y
    ''' become arcs through three wrapped snap points. Everything else is sampled with MaximumStep
    ''' and each sample is wrapped; so is a Y segment whose arc cannot be made.
    ''' </summary>
    Private Function WrapFeatureAboutX(feature As FeatureChain, wrapInputData As WrapInputData) As FeatureChain
        Dim wrappedFeature As FeatureChain
        Dim point As IComPoint = feature.Extremity(espExtremityType.espBegin)
        Dim pointAbout As Point = WrapPointAboutX(point, wrapInputData.Radius)

        wrappedFeature = AttributesUtilities.CheckAttributes(document.FeatureChains.Add(pointAbout))
        wrappedFeature.Name = StringUtilities.SafeFormat(My.Resources.WrappedFeatureName, "{0} - Wrapped", feature.Name)

        For i As Integer = 1 To feature.Count
            Dim item As Object = feature(i)
            Dim subLine As Segment = Nothing
            Dim isLine As Boolean = GraphicObjectUtilities.IsSegment(item, subLine)

            ' Along X, only Y and Z set the wrap angle and radius, and both are constant, so the
            ' wrapped line is straight.
            If isLine AndAlso XSegment(subLine) Then
                'this segment lies along x
                Dim subLinePointAbout As IComPoint = subLine.Extremity(espExtremityType.espEnd)
                wrappedFeature.Add(WrapPointAboutX(subLinePointAbout, wrapInputData.Radius))
            Else
                ' A segment with constant X and Z and changing Y wraps to a circular arc of radius
                ' Z + workingRadius. Example: with R 10 and Z 0, Y from 0 to -15.708 gives a
                ' quarter arc of radius 10.
                If isLine AndAlso YSegment(subLine) Then
                    ' The item is a line across the wrap axis and becomes an arc.
                    Dim snapPoints As IComPoint() = ComGeometryUtilities.GetSnapPoints(subLine)
                    Dim wrapPoints As IEnumerable(Of ComPoint) = snapPoints.Select(Function(snapPoint) WrapPointAboutX(snapPoint, wrapInputData.Radius)).Cast(Of ComPoint)()
                    ' Uses the first three wrapped snap points. When Arc3 returns Nothing, no arc
                    ' is added and the item is sampled below.
                    Dim arc3 As ComArc = ComGeometryUtilities.Arc3(wrapPoints(0), wrapPoints(1), wrapPoints(2))
                    If Not arc3 Is Nothing Then
                        wrappedFeature.Add(ComConversionUtilities.ConvertToVirtualArc(arc3))
                        ' Skips the sampling for this item once the arc has been added.
                        Continue For
                    End If
                End If

                'this item is something like an arc in x or an arc for which we cannot find a center point
                Dim splitCount As Integer = Nothing
                Dim pointsAlong As List(Of IComPoint) = ComGeometryUtilities.GetPointsAlong(item, wrapInputData.MaximumStep, splitCount)
                ' Skip(1) drops the first sample, because the chain already holds the previous
                ' item's end point.
                Dim arcpoints As List(Of Point) = WrapPointsAboutX(pointsAlong, wrapInputData.Radius).Skip(1).ToList
                arcpoints.ForEach(AddressOf wrappedFeature.Add)
            End If
        Next

        Return wrappedFeature
    End Function

    ''' <summary>
    ''' Y-axis version: segments parallel to Y stay straight, segments parallel to Z become arcs,
    ''' and the rest is sampled.
    ''' </summary>
    Private Function WrapFeatureAboutY(feature As FeatureChain, wrapInputData As WrapInputData) As FeatureChain
        Dim wrappedFeature As FeatureChain
        Dim point As IComPoint = feature.Extremity(espExtremityType.espBegin)
        Dim pointAbout As Point = WrapPointAboutY(point, wrapInputData.Radius)

        wrappedFeature = AttributesUtilities.CheckAttributes(document.FeatureChains.Add(pointAbout))
        wrappedFeature.Name = StringUtilities.SafeFormat(My.Resources.WrappedFeatureName, "{0} - Wrapped", feature.Name)

        For i As Integer = 1 To feature.Count
            Dim item As Object = feature(i)
            Dim subLine As Segment = Nothing
            Dim isLine As Boolean = GraphicObjectUtilities.IsSegment(item, subLine)

            If isLine AndAlso YSegment(subLine) Then
                'this segment lies along y
                Dim subLinePointAbout As IComPoint = subLine.Extremity(espExtremityType.espEnd)
                wrappedFeature.Add(WrapPointAboutY(subLinePointAbout, wrapInputData.Radius))
            Else
                If isLine AndAlso ZSegment(subLine) Then
                    ' The item is a line across the wrap axis and becomes an arc.
                    Dim snapPoints As IComPoint() = ComGeometryUtilities.GetSnapPoints(subLine)
                    Dim wrapPoints As IEnumerable(Of ComPoint) = snapPoints.Select(Function(snapPoint) WrapPointAboutY(snapPoint, wrapInputData.Radius)).Cast(Of ComPoint)()
                    Dim arc3 As ComArc = ComGeometryUtilities.Arc3(wrapPoints(0), wrapPoints(1), wrapPoints(2))
                    If Not arc3 Is Nothing Then
                        wrappedFeature.Add(ComConversionUtilities.ConvertToVirtualArc(arc3))
                        Continue For
                    End If
                End If

                'this item is non-y line or arc
                Dim splitCount As Integer = Nothing
                Dim pointsAlong As List(Of IComPoint) = ComGeometryUtilities.GetPointsAlong(item, wrapInputData.MaximumStep, splitCount)
                Dim arcpoints As List(Of Point) = WrapPointsAboutY(pointsAlong, wrapInputData.Radius).Skip(1).ToList
                arcpoints.ForEach(AddressOf wrappedFeature.Add)
            End If
        Next

        Return wrappedFeature
    End Function

    ''' <summary>
    ''' Z-axis version: segments parallel to Z stay straight, segments parallel to X become arcs,
    ''' and the rest is sampled.
    ''' </summary>
    Private Function WrapFeatureAboutZ(feature As FeatureChain, wrapInputData As WrapInputData) As FeatureChain
        Dim wrappedFeature As FeatureChain
        Dim point As IComPoint = feature.Extremity(espExtremityType.espBegin)
        Dim pointAbout As Point = WrapPointAboutZ(point, wrapInputData.Radius)

        wrappedFeature = AttributesUtilities.CheckAttributes(document.FeatureChains.Add(pointAbout))
        wrappedFeature.Name = StringUtilities.SafeFormat(My.Resources.WrappedFeatureName, "{0} - Wrapped", feature.Name)

        For i As Integer = 1 To feature.Count
            Dim item As Object = feature(i)
            Dim subLine As Segment = Nothing
            Dim isLine As Boolean = GraphicObjectUtilities.IsSegment(item, subLine)

            If isLine AndAlso ZSegment(subLine) Then
                'this segment lies along z
                Dim subLinePointAbout As IComPoint = subLine.Extremity(espExtremityType.espEnd)
                wrappedFeature.Add(WrapPointAboutZ(subLinePointAbout, wrapInputData.Radius))
            Else
                If isLine AndAlso XSegment(subLine) Then
                    ' The item is a line across the wrap axis and becomes an arc.
                    Dim snapPoints As IComPoint() = ComGeometryUtilities.GetSnapPoints(subLine)
                    Dim wrapPoints As IEnumerable(Of ComPoint) = snapPoints.Select(Function(snapPoint) WrapPointAboutZ(snapPoint, wrapInputData.Radius)).Cast(Of ComPoint)()
                    Dim arc3 As ComArc = ComGeometryUtilities.Arc3(wrapPoints(0), wrapPoints(1), wrapPoints(2))
                    If Not arc3 Is Nothing Then
                        wrappedFeature.Add(ComConversionUtilities.ConvertToVirtualArc(arc3))
                        Continue For
                    End If
                End If

                'this item is something like an arc in z or an arc for which we cannot find a center point
                Dim splitCount As Integer = Nothing
                Dim pointsAlong As List(Of IComPoint) = ComGeometryUtilities.GetPointsAlong(item, wrapInputData.MaximumStep, splitCount)
                Dim arcpoints As List(Of Point) = WrapPointsAboutZ(pointsAlong, wrapInputData.Radius).Skip(1).ToList
                arcpoints.ForEach(AddressOf wrappedFeature.Add)
            End If
        Next

        Return wrappedFeature
    End Function

    ''' <summary>
    ''' Inverse of UnwrapPointAboutX: -Y / workingRadius is the angle, and Z + workingRadius is the
    ''' distance from the X axis. Example: with R 10, (5, -15.708, 0) gives angle pi/2 and radius
    ''' 10, so the result is (5, 0, 10). A Z below -workingRadius gives a negative radius and puts
    ''' the point on the opposite side.
    ''' </summary>
    Private Function WrapPointAboutX(unwrapPoint As IComPoint, workingRadius As Double) As Point
        With unwrapPoint
            Dim angle As Double = -.Y / workingRadius
            Dim radius As Double = .Z + workingRadius

            Return document.GetPoint(.X, radius * Math.Cos(angle), radius * Math.Sin(angle))
        End With
    End Function

    ''' <summary>
    ''' Inverse of UnwrapPointAboutY: the angle about Y is -Z / workingRadius and the radius is X +
    ''' workingRadius. X comes from the sine and Z from the cosine.
    ''' </summary>
    Private Function WrapPointAboutY(unwrapPoint As IComPoint, workingRadius As Double) As Point
        With unwrapPoint
            Dim angle As Double = -.Z / workingRadius
            Dim radius As Double = .X + workingRadius

            Return document.GetPoint(radius * Math.Sin(angle), .Y, radius * Math.Cos(angle))
        End With
    End Function

    ''' <summary>
    ''' Inverse of UnwrapPointAboutZ: the angle about Z is -X / workingRadius and the radius is Y +
    ''' workingRadius.
    ''' </summary>
    Private Function WrapPointAboutZ(unwrapPoint As IComPoint, workingRadius As Double) As Point
        With unwrapPoint
            Dim angle As Double = -.X / workingRadius
            Dim radius As Double = .Y + workingRadius

            Return document.GetPoint(radius * Math.Cos(angle), radius * Math.Sin(angle), .Z)
        End With
    End Function

    ''' <summary>
    ''' Wraps each point in order. No state is carried between points, unlike the unwrap versions.
    ''' </summary>
    Private Function WrapPointsAboutX(pointsAlong As IEnumerable(Of IComPoint), workingRadius As Double) As List(Of Point)
        Dim result As New List(Of Point)

        For Each unwrapPoint As IComPoint In pointsAlong
            result.Add(WrapPointAboutX(unwrapPoint, workingRadius))
        Next

        Return result
    End Function

    Private Function WrapPointsAboutY(pointsAlong As IEnumerable(Of IComPoint), workingRadius As Double) As List(Of Point)
        Dim result As New List(Of Point)

        For Each unwrapPoint As IComPoint In pointsAlong
            result.Add(WrapPointAboutY(unwrapPoint, workingRadius))
        Next

        Return result
    End Function

    Private Function WrapPointsAboutZ(pointsAlong As IEnumerable(Of IComPoint), workingRadius As Double) As List(Of Point)
        Dim result As New List(Of Point)

        For Each unwrapPoint As IComPoint In pointsAlong
            result.Add(WrapPointAboutZ(unwrapPoint, workingRadius))
        Next

        Return result
    End Function

#End Region
#Region "Utility Methods"

    ''' <summary>
    ''' True when Y and Z are unchanged within tolerance, so the segment is parallel to X. A
    ''' zero-length segment passes this test and the two below.
    ''' </summary>
    Private Function XSegment(segment As Segment) As Boolean
        With segment
            Return SystemToleranceProvider.EqualWithinTolerance(.YEnd, .YStart) AndAlso _
                   SystemToleranceProvider.EqualWithinTolerance(.ZEnd, .ZStart)
        End With
    End Function

    ''' <summary>
    ''' Parallel to Y: X and Z are unchanged within tolerance.
    ''' </summary>
    Private Function YSegment(segment As Segment) As Boolean
        With segment
            Return SystemToleranceProvider.EqualWithinTolerance(.XEnd, .XStart) AndAlso _
                   SystemToleranceProvider.EqualWithinTolerance(.ZEnd, .ZStart)
        End With
    End Function

    ''' <summary>
    ''' Parallel to Z: X and Y are unchanged within tolerance.
    ''' </summary>
    Private Function ZSegment(segment As Segment) As Boolean
        With segment
            Return SystemToleranceProvider.EqualWithinTolerance(.XEnd, .XStart) AndAlso _
                   SystemToleranceProvider.EqualWithinTolerance(.YEnd, .YStart)
        End With
    End Function

#End Region
End Class
