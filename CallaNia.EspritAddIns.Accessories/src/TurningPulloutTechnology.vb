' Captures the pullout settings of a turning technology in an object of its own that can be
' compared with another. The constructor reads the turret, the technology type and the clearance
' angles straight into fields. It then passes each pullout parameter the technology carries
' through the public property setters, so loaded values get the same checks and derived flags as
' later edits. A parameter the technology lacks keeps its type's default. MaximumCutLength and
' DeburrOverlap check each other, so the order in which they are set changes what is stored.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports EspritConstants
Imports EspritTechnology

Public Class TurningPulloutTechnology
    Implements IEquatable(Of TurningPulloutTechnology)

#Region "Public Enumerations"
    Public Enum PulloutApproachType
        PulloutApproachXFirst = 0
        PulloutApproachZFirst = 1
        PulloutApproachXAndZ = 2
    End Enum

    Public Enum PulloutCriterion
        PulloutByMaximumCutLength = 0
        PulloutByNumberOfPasses = 1
    End Enum

    Public Enum PulloutInitialRetractMovement
        PulloutInitialRetractRapid = 0
        PulloutInitialRetractFeed = 1
    End Enum

    Public Enum PulloutRetractType
        PulloutRetractXFirst = 0
        PulloutRetractZFirst = 1
        PulloutRetractXAndZ = 2
    End Enum

    Public Enum PulloutStrategy
        PulloutOnRoughPassesOnly = 0
        PulloutOnFinishPassesOnly = 1
        PulloutBothRoughAndFinish = 2
    End Enum

    ''' <summary>
    ''' The constructor converts the parameter's raw integer straight into this enum, so these
    ''' explicit numbers must match the stored values exactly, gaps included.
    ''' </summary>
    Public Enum PulloutType
        No = 0
        Park = 1
        ChipBreak = 6
        Dwell = 7
    End Enum
#End Region

#Region "Backing Fields"
    Private _InsertPullout As PulloutType

    ''' <summary>
    ''' Set only by the InsertPullout setter, so it stays in step with _InsertPullout as long as
    ''' that setter is the only writer.
    ''' </summary>
    Private _InsertPulloutChipBreak As Boolean

    Private _InsertPulloutPark As Boolean

    Private _Criterion As PulloutCriterion

    Private _DwellTime As Double

    Private _Strategy As PulloutStrategy

    ''' <summary>
    ''' Bounded by _DeburrOverlap: its setter rejects any length that does not exceed the current
    ''' overlap.
    ''' </summary>
    Private _MaximumCutLength As Double

    Private _NumberOfPasses As Integer

    Private _InitialRetractAngle As Double

    Private _InitialRetractDistance As Double

    Private _InitialRetractMovement As PulloutInitialRetractMovement

    Private _RetractType As PulloutRetractType

    Private _ApproachType As PulloutApproachType

    ''' <summary>
    ''' Bounded by _MaximumCutLength: its setter only stores an overlap below the current maximum
    ''' cut length.
    ''' </summary>
    Private _DeburrOverlap As Double

    Private _ParkAxisModeX As espToolChangeMovementType

    Private _ParkAxisModeZ As espToolChangeMovementType

    Private _ParkPositionX As Double

    Private _ParkPositionZ As Double

    Private _ParkReturnMode As espParkReturnMode

    Private _StopCode As espStopMode

    Private _StopComment As String

    ''' <summary>
    ''' Recomputed on every DeburrOverlap assignment, including rejected ones.
    ''' </summary>
    Private _UseDeburrOverlap As Boolean

    Private _BackClearanceAngle As Double

    Private _FrontClearanceAngle As Double

    Private _IsContour As Boolean

    Private _IsGroove As Boolean

    Private _IsRough As Boolean

    Private _IsThreading As Boolean

    Private _SpindleId As Integer

    Private _TechnologyType As EspritConstants.espTechnologyType

    Private _TurretId As Integer
#End Region

#Region "Constructor"
    Sub New(ByVal technology As ITechnology)
        ' Read without a HasClCode check, unlike the other parameters, so the technology must
        ' carry this key.
        _TurretId = CInt(DirectCast(technology("792"), IParameter).Value)

        _TechnologyType = technology.TechnologyType
        ' The type is compared with fixed codes, and these codes are all different, so at most one
        ' of the four flags can be true.
        _IsContour = _TechnologyType = 396
        _IsGroove = _TechnologyType = 388
        _IsRough = _TechnologyType = 394
        _IsThreading = _TechnologyType = 180

        If technology.HasClCode(CLCodes.CL.CL_180) Then
            _BackClearanceAngle = CDbl(DirectCast(technology("180"), IParameter).Value)
        End If

        If technology.HasClCode(CLCodes.CL.CL_397) Then
            _FrontClearanceAngle = CDbl(DirectCast(technology("397"), IParameter).Value)
        End If

        ' Assigning through the property, not the field, also sets the chip-break and park flags.
        ' The integer is converted implicitly, so a value with no matching enum member is still
        ' stored.
        If technology.HasClCode(TurningPulloutCLCodes.CL_.InsertPullout) Then InsertPullout = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.InsertPullout), IParameter).Value)
        ' For the contour case both settings are forced and any stored strategy or criterion
        ' parameter is ignored. For threading only the criterion is forced, and Strategy keeps its
        ' default of PulloutOnRoughPassesOnly.
        If _IsContour Then
            Strategy = PulloutStrategy.PulloutOnRoughPassesOnly
            Criterion = PulloutCriterion.PulloutByMaximumCutLength
        ElseIf _IsThreading Then
            Criterion = PulloutCriterion.PulloutByNumberOfPasses
        Else
            If technology.HasClCode(TurningPulloutCLCodes.CL_.PulloutStrategy) Then Strategy = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.PulloutStrategy), IParameter).Value)
            If technology.HasClCode(TurningPulloutCLCodes.CL_.PulloutCriterion) Then Criterion = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.PulloutCriterion), IParameter).Value)
        End If

        If technology.HasClCode(CLCodes.CL.CL_212) Then DwellTime = CDbl(DirectCast(technology("212"), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.MaximumCutLength) Then MaximumCutLength = CDbl(DirectCast(technology(TurningPulloutCLCodes.CLStr_.MaximumCutLength), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.NumberOfPasses) Then NumberOfPasses = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.NumberOfPasses), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.InitialRetractAngle) Then InitialRetractAngle = CDbl(DirectCast(technology(TurningPulloutCLCodes.CLStr_.InitialRetractAngle), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.InitialRetractDistance) Then InitialRetractDistance = CDbl(DirectCast(technology(TurningPulloutCLCodes.CLStr_.InitialRetractDistance), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.InitialRetractMovement) Then InitialRetractMovement = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.InitialRetractMovement), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.RetractType) Then RetractType = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.RetractType), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.ApproachType) Then ApproachType = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.ApproachType), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.DeburrOverlap) Then DeburrOverlap = CDbl(DirectCast(technology(TurningPulloutCLCodes.CLStr_.DeburrOverlap), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.ParkAxisModeX) Then ParkAxisModeX = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.ParkAxisModeX), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.ParkAxisModeZ) Then ParkAxisModeZ = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.ParkAxisModeZ), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.ParkPositionX) Then ParkPositionX = CDbl(DirectCast(technology(TurningPulloutCLCodes.CLStr_.ParkPositionX), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.ParkPositionZ) Then ParkPositionZ = CDbl(DirectCast(technology(TurningPulloutCLCodes.CLStr_.ParkPositionZ), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.ParkReturnMode) Then ParkReturnMode = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.ParkReturnMode), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.StopCode) Then StopCode = CInt(DirectCast(technology(TurningPulloutCLCodes.CLStr_.StopCode), IParameter).Value)
        If technology.HasClCode(TurningPulloutCLCodes.CL_.StopComment) Then StopComment = DirectCast(technology(TurningPulloutCLCodes.CLStr_.StopComment), IParameter).Value.ToString
    End Sub
#End Region

#Region "Public Properties"
    Public Property InsertPullout As PulloutType
        Get
            Return _InsertPullout
        End Get
        Set(ByVal value As PulloutType)
            _InsertPullout = value
            _InsertPulloutChipBreak = InsertPullout = PulloutType.ChipBreak
            _InsertPulloutPark = InsertPullout = PulloutType.Park
        End Set
    End Property

    Public ReadOnly Property InsertPulloutChipBreak As Boolean
        Get
            Return _InsertPulloutChipBreak
        End Get
    End Property

    Public ReadOnly Property InsertPulloutPark As Boolean
        Get
            Return _InsertPulloutPark
        End Get
    End Property

    Public Property Criterion As PulloutCriterion
        Get
            Return _Criterion
        End Get
        Set(ByVal value As PulloutCriterion)
            _Criterion = value
        End Set
    End Property

    Public Property DwellTime As Double
        Get
            Return _DwellTime
        End Get
        Set(ByVal value As Double)
            _DwellTime = value
        End Set
    End Property

    Public Property Strategy As PulloutStrategy
        Get
            Return _Strategy
        End Get
        Set(ByVal value As PulloutStrategy)
            _Strategy = value
        End Set
    End Property

    Public Property MaximumCutLength As Double
        Get
            Return _MaximumCutLength
        End Get
        Set(ByVal value As Double)
            If value = 0 Then Exit Property

            Dim cutLength As Double = Math.Abs(value)
            If Not cutLength > _DeburrOverlap Then Exit Property

            _MaximumCutLength = cutLength
        End Set
    End Property

    Public Property NumberOfPasses As Integer
        Get
            Return _NumberOfPasses
        End Get
        Set(ByVal value As Integer)
            If value = 0 Then Exit Property

            _NumberOfPasses = Math.Abs(value)
        End Set
    End Property

    Public Property InitialRetractAngle As Double
        Get
            Return _InitialRetractAngle
        End Get
        Set(ByVal value As Double)
            Dim retractAngle As Double = Math.Abs(value) Mod 180
            If Not (retractAngle > 0 AndAlso retractAngle < 180) Then Exit Property

            If retractAngle > 90 Then retractAngle = 180 - retractAngle

            _InitialRetractAngle = retractAngle
        End Set
    End Property

    Public Property InitialRetractDistance As Double
        Get
            Return _InitialRetractDistance
        End Get
        Set(ByVal value As Double)
            _InitialRetractDistance = value
        End Set
    End Property

    Public Property InitialRetractMovement As PulloutInitialRetractMovement
        Get
            Return _InitialRetractMovement
        End Get
        Set(ByVal value As PulloutInitialRetractMovement)
            _InitialRetractMovement = value
        End Set
    End Property

    Public Property RetractType As PulloutRetractType
        Get
            Return _RetractType
        End Get
        Set(ByVal value As PulloutRetractType)
            _RetractType = value
        End Set
    End Property

    Public Property ApproachType As PulloutApproachType
        Get
            Return _ApproachType
        End Get
        Set(ByVal value As PulloutApproachType)
            _ApproachType = value
        End Set
    End Property

    Public Property DeburrOverlap As Double
        Get
            Return _DeburrOverlap
        End Get
        Set(ByVal value As Double)
            Dim overlap As Double = Math.Abs(value)
            _UseDeburrOverlap = overlap >= SystemToleranceProvider.DefaultSystemTolerance.Value AndAlso overlap < _MaximumCutLength
            If _UseDeburrOverlap Then _DeburrOverlap = overlap
        End Set
    End Property

    Public Property ParkAxisModeX As espToolChangeMovementType
        Get
            Return _ParkAxisModeX
        End Get
        Set(ByVal value As espToolChangeMovementType)
            _ParkAxisModeX = value
        End Set
    End Property

    Public Property ParkAxisModeZ As espToolChangeMovementType
        Get
            Return _ParkAxisModeZ
        End Get
        Set(ByVal value As espToolChangeMovementType)
            _ParkAxisModeZ = value
        End Set
    End Property

    Public Property ParkPositionX As Double
        Get
            Return _ParkPositionX
        End Get
        Set(ByVal value As Double)
            _ParkPositionX = value
        End Set
    End Property

    Public Property ParkPositionZ As Double
        Get
            Return _ParkPositionZ
        End Get
        Set(ByVal value As Double)
            _ParkPositionZ = value
        End Set
    End Property

    Public Property ParkReturnMode As espParkReturnMode
        Get
            Return _ParkReturnMode
        End Get
        Set(ByVal value As espParkReturnMode)
            Select Case value
                Case 0, 1, 3
                    _ParkReturnMode = value
            End Select
        End Set
    End Property

    Public Property StopCode As espStopMode
        Get
            Return _StopCode
        End Get
        Set(ByVal value As espStopMode)
            _StopCode = value
        End Set
    End Property

    Public Property StopComment As String
        Get
            Return _StopComment
        End Get
        Set(ByVal value As String)
            _StopComment = value
        End Set
    End Property
#End Region

#Region "Public ReadOnly Properties"
    ''' <summary>
    ''' Reflects the outcome of the most recent DeburrOverlap assignment, not just whether
    ''' DeburrOverlap is nonzero.
    ''' </summary>
    Public ReadOnly Property UseDeburrOverlap As Boolean
        Get
            Return _UseDeburrOverlap
        End Get
    End Property

    ''' <summary>
    ''' Zero when the technology had no parameter for it at construction, and there is no setter, so
    ''' it never changes afterward.
    ''' </summary>
    Public ReadOnly Property BackClearanceAngle As Double
        Get
            Return _BackClearanceAngle
        End Get
    End Property

    Public ReadOnly Property FrontClearanceAngle As Double
        Get
            Return _FrontClearanceAngle
        End Get
    End Property

    ''' <summary>
    ''' Fixed at construction from the technology type, and also decides which strategy and
    ''' criterion values the constructor forces.
    ''' </summary>
    Public ReadOnly Property IsContour As Boolean
        Get
            Return _IsContour
        End Get
    End Property

    Public ReadOnly Property IsGroove As Boolean
        Get
            Return _IsGroove
        End Get
    End Property

    Public ReadOnly Property IsRough As Boolean
        Get
            Return _IsRough
        End Get
    End Property

    Public ReadOnly Property IsThreading As Boolean
        Get
            Return _IsThreading
        End Get
    End Property

    Public ReadOnly Property SpindleId As Integer
        Get
            Return _SpindleId
        End Get
    End Property

    Public ReadOnly Property TechnologyType As EspritConstants.espTechnologyType
        Get
            Return _TechnologyType
        End Get
    End Property

    Public ReadOnly Property TurretId As Integer
        Get
            Return _TurretId
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Compares the editable pullout settings one by one and returns False at the first difference.
    ''' The doubles are compared with exact equality. Read-only values taken from the source
    ''' technology, such as turret, type flags and clearance angles, are not part of the comparison.
    ''' The chip-break and park flags need no check of their own because they follow from
    ''' InsertPullout.
    ''' </summary>
    Public Overloads Function Equals(other As TurningPulloutTechnology) As Boolean Implements IEquatable(Of TurningPulloutTechnology).Equals
        With other
            If Not .ApproachType = ApproachType Then
                Return False
            ElseIf Not .Criterion = Criterion Then
                Return False
            ElseIf Not .DeburrOverlap = DeburrOverlap Then
                Return False
            ElseIf Not .DwellTime = DwellTime Then
                Return False
            ElseIf Not .InitialRetractAngle = InitialRetractAngle Then
                Return False
            ElseIf Not .InitialRetractDistance = InitialRetractDistance Then
                Return False
            ElseIf Not .InitialRetractMovement = InitialRetractMovement Then
                Return False
            ElseIf Not .InsertPullout = InsertPullout Then
                Return False
            ElseIf Not .MaximumCutLength = MaximumCutLength Then
                Return False
            ElseIf Not .NumberOfPasses = NumberOfPasses Then
                Return False
            ElseIf Not .ParkAxisModeX = ParkAxisModeX Then
                Return False
            ElseIf Not .ParkAxisModeZ = ParkAxisModeZ Then
                Return False
            ElseIf Not .ParkPositionX = ParkPositionX Then
                Return False
            ElseIf Not .ParkPositionZ = ParkPositionZ Then
                Return False
            ElseIf Not .ParkReturnMode = ParkReturnMode Then
                Return False
            ElseIf Not .RetractType = RetractType Then
                Return False
            ElseIf Not .StopCode = StopCode Then
                Return False
            ElseIf Not .Strategy = Strategy Then
                Return False
            End If
        End With

        ' Reached only when every compared setting matched.
        Return True
    End Function
End Class
