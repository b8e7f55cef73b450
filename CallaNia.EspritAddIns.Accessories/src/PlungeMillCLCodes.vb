Public Class PlungeMillCLCodes
    ''' <summary>
    ''' Numeric parameter codes. Each member has a string twin in CLStr_ with the same digits, so a
    ''' code changed here must also be changed there.
    ''' </summary>
    Public Enum CL_ As Integer
        'from 4000 =OBsolete Pocketing. We dont need them

        PlungeEntryHoles = 4064
        PlungeMillReturnPlane = 4065  'probably not needed for HSMWorks
        PatternOperation = 4508
        CompanionOperationKey = 4509


        PreDrillEntryHoles = 1246 'see TBP-253
        PreDrillToolId = 711      'see TBP-253

        RetractAngle = 352 'Retract (Angle)
        RetractDistance = 353 'Retract (Distance)
        RetractRadius = 1268 'Retract Rollback radius 
    End Enum

    ''' <summary>
    ''' String forms of the CL_ codes, for lookups keyed by text. Each value is the decimal digits
    ''' of the matching enum member, for example "4064" for PlungeEntryHoles.
    ''' </summary>
    Public Class CLStr_
        Public Shared ReadOnly PlungeEntryHoles As String = "4064"
        Public Shared ReadOnly PlungeMillReturnPlane As String = "4065"

        'update 21.6.2017
        Public Shared ReadOnly PatternOperation As String = "4508"
        Public Shared ReadOnly CompanionOperationKey As String = "4509"

        'see TPB-253 (HSMWorks does not like it to be consumed by Plunge Parent Operations)
        Public Shared ReadOnly PreDrillEntryHoles As String = "1246"

        Public Shared ReadOnly PreDrillToolId As String = "711"

        ' Not needed right now --> bring support see Rules in excel
        Public Shared ReadOnly RetractAngle As String = "352" 'Retract (Angle)
        Public Shared ReadOnly RetractDistance As String = "353" 'Retract (Distance)
        Public Shared ReadOnly RetractRadius As String = "1268" 'Retract Rollback radius 
    End Class

End Class
