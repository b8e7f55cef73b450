Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public Class ParametricLimitsDisplay
    Implements IExpandableProperty
    Private ReadOnly myLimits As ParametricLimits

#Region " Constructor "
    Public Sub New(ByVal parametricLimits As ParametricLimits)
        myLimits = parametricLimits
    End Sub
#End Region

    Public ReadOnly Property CollapsedValue As String Implements IExpandableProperty.CollapsedValue
        Get
            If MinDisplay.HasValue AndAlso MaxDisplay.HasValue Then
                Return GetCollapsedValue(MinDisplay.Value, MaxDisplay.Value)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Sub Refresh(displayOptions As DisplayOptions) Implements IExpandableProperty.Refresh
        With displayOptions
            _MinDisplay = Math.Round(myLimits.Min, .NumberOfDecimalPlaces)
            _MaxDisplay = Math.Round(myLimits.Max, .NumberOfDecimalPlaces)
            _RangeDisplay = Math.Round(myLimits.Range, .NumberOfDecimalPlaces)
        End With
    End Sub

    Private _MinDisplay As Double?
    <DisplayNameResource("Min", False)>
    Public ReadOnly Property MinDisplay As Double?
        Get
            Return _MinDisplay
        End Get
    End Property


    Private _MaxDisplay As Double?
    <DisplayNameResource("Max", False)>
    Public ReadOnly Property MaxDisplay As Double?
        Get
            Return _MaxDisplay
        End Get
    End Property

    Private _RangeDisplay As Double?
    <DisplayNameResource("Range", False)>
    Public ReadOnly Property RangeDisplay As Double?
        Get
            Return _RangeDisplay
        End Get
    End Property

End Class
End Namespace
