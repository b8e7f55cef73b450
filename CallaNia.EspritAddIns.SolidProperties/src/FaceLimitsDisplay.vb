' Wraps a solid face's limits for the property grid, exposing the U and V parametric limits from
' the base class through display wrappers that appear as expandable entries labelled U and V.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex


Namespace CallaNia.EspritAddIns.SolidProperties

    <TypeConverter(GetType(AnnexLibraries.EspritFieldMarshals.TypeConverters.ExpandableProperty))> _
    Public Class FaceLimitsDisplay
        Inherits Global.CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis.FaceLimits

        Public Sub New(solidFace As EspritSolids.SolidFace)
            MyBase.New(solidFace)
            ' The wrappers are created once here, after the base constructor has filled U and V.
            Me.UDisplay = New ParametricLimitsDisplay(MyBase.U)
            Me.VDisplay = New ParametricLimitsDisplay(MyBase.V)
        End Sub

        <DisplayNameResource("U")> _
        Public Property UDisplay() As ParametricLimitsDisplay

        <DisplayNameResource("V")> _
        Public Property VDisplay() As ParametricLimitsDisplay

    End Class

End Namespace
