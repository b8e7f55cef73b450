Namespace CallaNia.EspritAddIns.SolidProperties

    Friend Module CollapsedValues

        ''' <summary>The text a collapsed range entry shows: its lowest and highest value, e.g. "0, 10".</summary>
        Friend Function GetCollapsedValue(min As Double, max As Double) As String
            Return String.Format("{0}, {1}", min, max)
        End Function

    End Module

End Namespace
