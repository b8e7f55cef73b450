' Option types for renumbering tools: a skip range of tool numbers, one row of per-turret
' numbering settings, and the overall options holding those rows plus the automatic-renumbering
' and reminder flags. The two nested enums list the turret numbering modes and the offset register
' choices.
Imports System.ComponentModel

Public Class RenumberToolsSkipRange
    Private _StartNumber As Integer
    Private _EndNumber As Integer

    ''' <summary>
    ''' Bounds are stored in ascending order whatever order they arrive in: New(20, 10) gives
    ''' StartNumber 10 and EndNumber 20, and equal values make a single-number range.
    ''' </summary>
    Public Sub New(startNumber As Integer, endNumber As Integer)
        If startNumber <= endNumber Then
            _StartNumber = startNumber
            _EndNumber = endNumber
        Else
            _StartNumber = endNumber
            _EndNumber = startNumber
        End If
    End Sub

    Public ReadOnly Property StartNumber As Integer
        Get
            Return _StartNumber
        End Get
    End Property

    Public ReadOnly Property EndNumber As Integer
        Get
            Return _EndNumber
        End Get
    End Property

    ''' <summary>
    ''' Both ends are inclusive, so with a range of 10 to 20, numbers 10 and 20 return True while 9
    ''' and 21 return False.
    ''' </summary>
    Public Function InRange(toolNumber As Integer) As Boolean
        Return _
            (StartNumber <= toolNumber) AndAlso _
            (toolNumber <= EndNumber)
    End Function
End Class

Public Class RenumberToolsTurretData
    Public Sub New()

    End Sub
    <DisplayNameResourceAttribute("RenumberToolsTurretNumber", False)>
    Public Property TurretNumber As Integer
    <DisplayNameResourceAttribute("RenumberToolsStartNumber", False)>
    Public Property StartNumber As Integer
    <DisplayNameResourceAttribute("RenumberToolsIncrement", False)>
    Public Property Increment As Integer
    <DisplayNameResourceAttribute("RenumberToolsSkipNumbers", False)>
    Public Property SkipNumbers As String
    <DisplayNameResourceAttribute("RenumberToolsMoveToStation", False)>
    Public Property MoveToStation As Boolean
End Class

Public Class RenumberToolsOptions
    Public Sub New()

    End Sub

    Public Property AutomaticRenumbering As Boolean
    Public Property ShowReminder As Boolean
    ''' <summary>
    ''' The empty constructor leaves this list Nothing until it is assigned.
    ''' </summary>
    Public Property RenumberToolsTurretDatas As BindingList(Of RenumberToolsTurretData)

    Public Enum RenumberingByTurretType
        ByOperationOnly
        ByTurretThenByOperation
        RestartNumberingForEachTurret
        SeparateConfigurationsForEach
    End Enum

    Public Enum SetOffsetRegistersType
        None
        OffsetRegisterNCOnly
        ToolLengthCompensationOnly
        Both
    End Enum
End Class
