' Fixes the base converter's enum type to T through a parameterless constructor.
Namespace CallaNia.EspritAddIns.SolidProperties
Friend Class EnumResourceConverter(Of T)
    Inherits EnumResourceConverter
    Public Sub New()
        MyBase.New(GetType(T))
    End Sub
End Class

End Namespace
