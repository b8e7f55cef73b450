' Shared, cached String type used by the converters' destination-type checks.
Namespace TypeConverters

    Friend Class TypeConstants

        Public Shared ReadOnly StringType As Type = GetType(String)

    End Class

End Namespace
