''' <summary>
''' Holds shared angle constants and converts between degrees and radians by multiplying with
''' precomputed factors; for example ToDegrees(Math.PI) gives 180, and ToRadians(90) gives about
''' piHalves.
''' </summary>
Friend Module CommonTrig
    Friend Const piHalves As Double = 1.5707963267948966
    Friend Const minusPiHalves As Double = -1.5707963267948966
    Friend Const twicePi As Double = 2 * Math.PI
    Friend Const D2RConversionFactor As Double = Math.PI / 180.0
    Friend Const R2DConversionFactor As Double = 180.0 / Math.PI

    Friend Function ToDegrees(angleInRadians As Double) As Double
        Return angleInRadians * R2DConversionFactor
    End Function

    Friend Function ToRadians(angleInDegrees As Double) As Double
        Return angleInDegrees * D2RConversionFactor
    End Function
End Module
