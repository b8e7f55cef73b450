Imports CallaNia.AnnexLibraries.MathAnnex
Imports Xunit

Public Class MathAnnexTests
    <Fact>
    Public Sub AngleConversionsAndTrigonometry()
        Assert.Equal(Math.PI, TrigonometryUtilities.D2R(180.0), 12)
        Assert.Equal(90.0, TrigonometryUtilities.R2D(TrigonometryUtilities.PiHalves), 12)
        ' Sec is 1/cos, so at π/3 it is 1/0.5 = 2.
        Assert.Equal(2.0, TrigonometryUtilities.Sec(Math.PI / 3.0), 12)
        Assert.True(TrigonometryUtilities.SweepIsTwicePi(0.0, TrigonometryUtilities.TwicePi))
        ' 4π is 2·2π, which is an even multiple of π. π alone is an odd multiple, so the next
        ' assertion expects False.
        Assert.True(TrigonometryUtilities.AngleDifferenceIsEvenPiMultiple(0.0, 4.0 * Math.PI))
        Assert.False(TrigonometryUtilities.AngleDifferenceIsEvenPiMultiple(0.0, Math.PI))
    End Sub

    <Fact>
    Public Sub ToleranceComparisonsKeepTheirFloor()
        Dim tolerance As New SystemTolerance()
        ' With the default value, a gap of 5e-7 counts as equal and a gap of 2e-6 does not.
        Assert.True(tolerance.EqualWithinTolerance(1.0000005, 1.0))
        Assert.False(tolerance.EqualWithinTolerance(1.000002, 1.0))
        ' The setter keeps a floor: 1e-7 is raised and reads back as 1e-6.
        tolerance.Value = 0.0000001
        Assert.Equal(0.000001, tolerance.Value)
        tolerance.Value = 0.01
        Assert.True(tolerance.WithinTolerance(0.005))
        ' A difference of -0.02 counts as over 0.01, so the sign of the difference is ignored.
        Assert.True(tolerance.OverTolerance(-0.02))
    End Sub

    <Fact>
    Public Sub MathUtilitiesTakeEveryCountAndPercentTheyAccept()
        Assert.Equal(0.25, MathUtilities.AverageOf(16, 0.2, 0.3), 15)
        ' Trunc cuts rather than rounds: the eleventh decimal is 8, yet the result ends in
        ' ...6535, not ...6536.
        Assert.Equal(3.1415926535, MathUtilities.Trunc(3.14159265358979, 10), 12)
        Assert.Equal(0.0, MathUtilities.ToRatio(0.0))
    End Sub
End Class
