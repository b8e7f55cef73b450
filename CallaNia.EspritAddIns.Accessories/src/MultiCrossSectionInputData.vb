' Holds the settings for cutting a part into horizontal cross sections between two Z limits, and
' keeps the derived values consistent after every edit. SetLimits must run first; until then
' ZLimitsSet stays False and both recalculation routines do nothing. Each editable setter
' validates its value, calls UpdateZSectionValues to place the outer sections and clamp the steps,
' then calls Update to derive the step count and number of sections for the chosen StepStrategy.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.EspritAddIns.Accessories.My.Resources

Public Class MultiCrossSectionInputData

    ''' <summary>
    ''' Ordered Z extents of the bounding box, which bound the limit setters. stepLimit starts at
    ''' Double.MaxValue, so before SetLimits the step setters accept any positive value.
    ''' </summary>
    Private boxBottomZ As Double
    Private boxTopZ As Double
    Private stepLimit As Double = Double.MaxValue
    Private ZLimitsSet As Boolean

    ''' <summary>
    ''' Orders the box Z extents and resets both limits to the full box. Section positions are
    ''' recomputed before counts because Update reads the height that UpdateZSectionValues sets.
    ''' </summary>
    Public Sub SetLimits(boundingBox As Esprit.ESPBOUNDINGBOX)
        boxBottomZ = boundingBox.MinPointz
        boxTopZ = boundingBox.MaxPointz
        If boxBottomZ > boxTopZ Then
            boxTopZ = boundingBox.MinPointz
            boxBottomZ = boundingBox.MaxPointz
        End If
        _BottomZLimit = boxBottomZ
        _TopZLimit = boxTopZ
        ZLimitsSet = True
        UpdateZSectionValues()
        Update(True, True)
    End Sub

    Public Enum SectionOrderType
        TopDown
        BottomUp
    End Enum

    ''' <summary>
    ''' Uniform spaces sections evenly, with no gap above MaximumStep. FixedRelativeToZ0 snaps
    ''' sections to multiples of the step measured from Z 0. FixedUntilLast keeps the step and adds
    ''' a section when the height leaves a remainder.
    ''' </summary>
    Public Enum StepStrategyType
        Uniform = -1
        FixedRelativeToZ0 = 0
        FixedUntilLast = 1
    End Enum

    ''' <summary>
    ''' Built from resource strings on first read and reused afterwards.
    ''' </summary>
    Private Shared _SectionOrderTypeDescriptions As Dictionary(Of SectionOrderType, String) = Nothing

    Public Shared ReadOnly Property SectionOrderTypeDescriptions As Dictionary(Of SectionOrderType, String)
        Get
            If _SectionOrderTypeDescriptions Is Nothing Then
                _SectionOrderTypeDescriptions = New Dictionary(Of SectionOrderType, String) From {
                    {SectionOrderType.TopDown, My.Resources.MultiCrossSectionOrderTopDown},
                    {SectionOrderType.BottomUp, My.Resources.MultiCrossSectionOrderBottomUp}
                }
            End If
            Return _SectionOrderTypeDescriptions
        End Get
    End Property

    Private Shared _StepStrategyTypeDescriptions As Dictionary(Of StepStrategyType, String) = Nothing

    Public Shared ReadOnly Property StepStrategyTypeDescriptions As Dictionary(Of StepStrategyType, String)
        Get
            If _StepStrategyTypeDescriptions Is Nothing Then
                _StepStrategyTypeDescriptions = New Dictionary(Of StepStrategyType, String) From {
                    {StepStrategyType.Uniform, My.Resources.MultiCrossSectionStepStrategyUniform},
                    {StepStrategyType.FixedRelativeToZ0, My.Resources.MultiCrossSectionStepStrategyFixedRelativeToZ0},
                    {StepStrategyType.FixedUntilLast, My.Resources.MultiCrossSectionStepStrategyFixedUntilLast}
                }
            End If
            Return _StepStrategyTypeDescriptions
        End Get
    End Property

    Private _SectionOrder As SectionOrderType
    Private _StepStrategy As StepStrategyType
    Private _TopZLimit As Double
    Private _TopZSection As Double
    Private _BottomZLimit As Double
    Private _BottomZSection As Double
    Private _TotalSectionedHeight As Double
    Private _StepBetweenSections As Double
    Private _MaximumStep As Double
    Private _NumberOfSections As Integer

    Private _IgnoreInternalFeatures As Boolean
    Private _IgnoreVerticalHoles As Boolean
    Private _NumberOfFullSteps As Integer
    Private _SynchronizeStartPoints As Boolean
    Private _SynchronizeToElement As String

    Public Property SectionOrder As SectionOrderType
        Get
            Return _SectionOrder
        End Get
        Set(value As SectionOrderType)
            _SectionOrder = value
        End Set
    End Property

    ''' <summary>
    ''' RefreshProperties makes a property grid reread every value, since this setter changes
    ''' others.
    ''' </summary>
    <RefreshProperties(RefreshProperties.All)>
    Public Property StepStrategy As StepStrategyType
        Get
            Return _StepStrategy
        End Get
        Set(value As StepStrategyType)
            _StepStrategy = value
            ' The section range is recomputed because only FixedRelativeToZ0 snaps it to the step;
            ' the section count is then redone, keeping the current step.
            UpdateZSectionValues()
            Update(True, False)
        End Set
    End Property

    <RefreshProperties(RefreshProperties.All)>
    Public Property TopZLimit As Double
        Get
            Return _TopZLimit
        End Get
        Set(value As Double)
            ' Accepted only between the current bottom limit and the box top; BottomZLimit works
            ' the same way, and out-of-range values are dropped silently.
            If value >= _BottomZLimit AndAlso value <= boxTopZ Then
                _TopZLimit = value
                UpdateZSectionValues()
                Update(True, False)
            End If
        End Set
    End Property

    Public ReadOnly Property TopZSection As Double
        Get
            Return _TopZSection
        End Get
    End Property

    <RefreshProperties(RefreshProperties.All)>
    Public Property BottomZLimit As Double
        Get
            Return _BottomZLimit
        End Get
        Set(value As Double)
            If value >= boxBottomZ AndAlso value <= _TopZLimit Then
                _BottomZLimit = value
                UpdateZSectionValues()
                Update(True, False)
            End If
        End Set
    End Property

    Public ReadOnly Property BottomZSection As Double
        Get
            Return _BottomZSection
        End Get
    End Property

    Public ReadOnly Property TotalSectionedHeight As Double
        Get
            Return _TotalSectionedHeight
        End Get
    End Property

    <RefreshProperties(RefreshProperties.All)>
    Public Property StepBetweenSections As Double
        Get
            Return _StepBetweenSections
        End Get
        Set(value As Double)
            ' The step must be positive and at most half the sectioned height. The range is
            ' recomputed only under FixedRelativeToZ0, the one strategy whose section positions
            ' depend on the step.
            If value > 0 AndAlso value <= stepLimit Then
                _StepBetweenSections = value
                If StepStrategy = StepStrategyType.FixedRelativeToZ0 Then
                    UpdateZSectionValues()
                End If
                Update(True, False)
            End If
        End Set
    End Property

    <RefreshProperties(RefreshProperties.All)>
    Public Property MaximumStep As Double
        Get
            Return _MaximumStep
        End Get
        Set(value As Double)
            If value > 0 AndAlso value <= stepLimit Then
                _MaximumStep = value
                Update(True, True)
            End If
        End Set
    End Property

    <RefreshProperties(RefreshProperties.All)>
    Public Property NumberOfSections As Integer
        Get
            Return _NumberOfSections
        End Get
        Set(value As Integer)
            ' Fewer than two sections would leave no step, so such values are ignored. For
            ' example, a height of 10 with 5 sections gives a step of 2.5. Under Uniform that step
            ' also becomes MaximumStep; other strategies recount full steps but keep the typed
            ' section count.
            If value < 2 Then Exit Property
            _NumberOfSections = value
            _StepBetweenSections = _TotalSectionedHeight / (_NumberOfSections - 1)
            If _StepStrategy = StepStrategyType.Uniform Then
                _MaximumStep = _StepBetweenSections
            Else
                Update(False, True)
            End If
        End Set
    End Property

    <DefaultValue(True)>
    Public Property IgnoreInternalFeatures As Boolean
        Get
            Return _IgnoreInternalFeatures
        End Get
        Set(value As Boolean)
            _IgnoreInternalFeatures = value
        End Set
    End Property

    <DefaultValue(True)>
    Public Property IgnoreVerticalHoles As Boolean
        Get
            Return _IgnoreVerticalHoles
        End Get
        Set(value As Boolean)
            _IgnoreVerticalHoles = value
        End Set
    End Property

    Public ReadOnly Property NumberOfFullSteps As Integer
        Get
            Return _NumberOfFullSteps
        End Get
    End Property

    Public Property SynchronizeStartPoints As Boolean
        Get
            Return _SynchronizeStartPoints
        End Get
        Set(value As Boolean)
            _SynchronizeStartPoints = value
        End Set
    End Property

    Public Property SynchronizeToElement As String
        Get
            Return _SynchronizeToElement
        End Get
        Set(value As String)
            _SynchronizeToElement = value
        End Set
    End Property

    ''' <summary>
    ''' A zero denominator gives a ratio of 1 instead of dividing by zero.
    ''' </summary>
    Private Function GetStepRatio(numerator As Double, denominator As Double) As Double
        If denominator = 0 Then Return 1
        Return numerator / denominator
    End Function

    ''' <summary>
    ''' Recomputes NumberOfFullSteps for the current strategy; the two flags choose whether
    ''' NumberOfSections and StepBetweenSections are rewritten from it.
    ''' </summary>
    Private Sub Update(updateNumberOfSections As Boolean, updateStepsBetween As Boolean)

        If Not ZLimitsSet Then Exit Sub

        Dim ratio As Double

        Select Case StepStrategy
            Case StepStrategyType.Uniform
                ' Rounds up unless the fraction is within tolerance. Height 10 with MaximumStep 3
                ' gives a ratio of 3.33, so 4 full steps of 2.5; height 9 gives exactly 3 steps of
                ' 3.
                ratio = GetStepRatio(_TotalSectionedHeight, _MaximumStep)
                _NumberOfFullSteps = CInt(Math.Floor(ratio))
                If Not SystemToleranceProvider.WithinTolerance(ratio - _NumberOfFullSteps) Then _NumberOfFullSteps += 1
                If updateStepsBetween Then _StepBetweenSections = _TotalSectionedHeight / _NumberOfFullSteps
                If updateNumberOfSections Then UpdateNumberOfSectionsValue()
            Case StepStrategyType.FixedRelativeToZ0
                ratio = GetStepRatio(_TotalSectionedHeight, _StepBetweenSections)
                ' Rounds to the nearest count, so a ratio such as 3.0000001 still counts 3 steps;
                ' the step is then refitted to divide the height evenly.
                _NumberOfFullSteps = CInt(Math.Round(ratio))
                If updateStepsBetween Then _StepBetweenSections = _TotalSectionedHeight / _NumberOfFullSteps
                If updateNumberOfSections Then UpdateNumberOfSectionsValue()
            Case StepStrategyType.FixedUntilLast
                ratio = GetStepRatio(_TotalSectionedHeight, _StepBetweenSections)
                ' Counts whole steps only. Height 10 with step 3 gives 3 full steps, and the
                ' remainder of 1 adds one section, but only when the section count is being
                ' updated.
                _NumberOfFullSteps = CInt(Math.Floor(ratio))
                If updateNumberOfSections Then
                    UpdateNumberOfSectionsValue()
                    If Not SystemToleranceProvider.WithinTolerance(ratio - _NumberOfFullSteps) Then _NumberOfSections += 1
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Counts one section per step boundary, then drops each end lying on the box top or bottom
    ''' within tolerance. Limits 0 to 10 on a box 0 to 10 with 4 steps give 5 boundaries and 3
    ''' sections.
    ''' </summary>
    Public Sub UpdateNumberOfSectionsValue()

        _NumberOfSections = _NumberOfFullSteps + 1
        If SystemToleranceProvider.EqualWithinTolerance(boxTopZ, TopZSection) Then _NumberOfSections -= 1
        If SystemToleranceProvider.EqualWithinTolerance(boxBottomZ, BottomZSection) Then _NumberOfSections -= 1

    End Sub

    ''' <summary>
    ''' Outside FixedRelativeToZ0, or with no positive step yet, sections span the limits exactly.
    ''' Otherwise they move inward to multiples of the step, so limits 1.2 to 9.7 with step 2 give
    ''' sections 2 to 8 and a height of 6.
    ''' </summary>
    Public Sub UpdateZSectionValues()
        If Not ZLimitsSet Then Exit Sub
        If StepStrategy <> StepStrategyType.FixedRelativeToZ0 OrElse _StepBetweenSections <= 0 Then
            _BottomZSection = _BottomZLimit
            _TopZSection = _TopZLimit
            _TotalSectionedHeight = _TopZLimit - _BottomZLimit
        Else
            _BottomZSection = CInt(Math.Ceiling(_BottomZLimit / _StepBetweenSections)) * _StepBetweenSections
            _TopZSection = CInt(Math.Floor(_TopZLimit / _StepBetweenSections)) * _StepBetweenSections
            _TotalSectionedHeight = _TopZSection - _BottomZSection
        End If
        ' Both steps are capped at half the sectioned height and reset to that cap when not
        ' positive. A zero height makes the cap 0, so the step setters then reject every value.
        stepLimit = _TotalSectionedHeight / 2
        If _MaximumStep <= 0 OrElse _MaximumStep > stepLimit Then _MaximumStep = stepLimit
        If _StepBetweenSections <= 0 OrElse _StepBetweenSections > stepLimit Then _StepBetweenSections = stepLimit
    End Sub

End Class
