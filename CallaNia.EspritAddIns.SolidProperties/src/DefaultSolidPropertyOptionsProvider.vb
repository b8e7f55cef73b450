Namespace CallaNia.EspritAddIns.SolidProperties
''' <summary>
''' HideModuleName keeps the module out of IntelliSense; DefaultSolidPropertyOptions stays reachable
''' unqualified.
''' </summary>
<HideModuleName()>
Friend Module DefaultSolidPropertyOptionsProvider

    ''' <summary>
    ''' Gets the <see cref="SolidPropertyOptions"/> default values.
    ''' </summary>
    Public ReadOnly Property DefaultSolidPropertyOptions As New SolidPropertyOptions
End Module

End Namespace
