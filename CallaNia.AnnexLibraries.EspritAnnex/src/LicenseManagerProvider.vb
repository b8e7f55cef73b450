Namespace Global.CallaNia.AnnexLibraries.SecurityAnnex

    ''' <summary>
    ''' The add-ins' own licence manager, for features the host does not license. There is no
    ''' licence server here: it refuses every feature.
    ''' </summary>
    Public Class LicenseManagerProvider

        Public Shared ReadOnly Property EspritAddInSecurity As New AddInSecurity()

        Public Class AddInSecurity

            Public ReadOnly Property Initialized As Boolean

            Public Sub Initialize(culture As Globalization.CultureInfo, ownerWindowHandle As Integer)
                _Initialized = True
            End Sub

            ''' <summary>Always False: no licence server answers.</summary>
            Public Function Licensed(featureId As Integer) As Boolean
                Return False
            End Function

        End Class

    End Class

End Namespace
