''' <summary>Dimensioning helpers and the options of a centre line dimension.</summary>
Partial Public Class DimensioningUtilities

    ''' <summary>
    ''' How a centre line dimension is drawn: the cross hair, and the inside and outside lines,
    ''' whose lengths are distances or, where the Percent flag is set, percents of the radius.
    ''' </summary>
    Public Interface ICenterLineDimensionOptions
        Property CrossHairRadius As Double
        Property InsideRadius As Double
        Property InsideDimensionsPercent As Boolean
        Property InsideGapDistance As Double
        Property OutsideExtensionDistance As Double
        Property OutsideDimensionsPercent As Boolean
    End Interface

End Class
