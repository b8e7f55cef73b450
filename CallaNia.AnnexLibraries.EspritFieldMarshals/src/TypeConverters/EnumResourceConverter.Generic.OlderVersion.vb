' Generic shortcut that hands the type argument T to EnumResourceConverter as its enum type.
Namespace TypeConverters

    Public Class EnumResourceConverter(Of T)
        Inherits EnumResourceConverter

        Public Sub New()
            MyBase.New(GetType(T))
        End Sub

    End Class

End Namespace
