Namespace CallaNia.EspritAddIns.SolidProperties

    ''' <summary>Marks the property whose text a collapsed grid entry shows.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public NotInheritable Class CollapsedValueAttribute
        Inherits Attribute
    End Class

End Namespace
