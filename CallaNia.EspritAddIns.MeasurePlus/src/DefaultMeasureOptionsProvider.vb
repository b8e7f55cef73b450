' Creates a single shared MeasureOptions on first read and returns that same object afterwards.
' HideModuleName lets callers write DefaultMeasureOptions without the module name.
Imports APIError = CallaNia.EspritAddIns.MeasurePlus.MeasureError
Imports System.Reflection
Imports System.ComponentModel
Imports ESPRIT.API

<HideModuleName>
Module DefaultMeasureOptionsProvider

    Public ReadOnly Property DefaultMeasureOptions As MeasureOptions
        Get
            ' Every later read returns this same instance, so a change made through one caller is
            ' seen by all of them.
            If _DefaultMeasureOptions Is Nothing Then
                _DefaultMeasureOptions = New MeasureOptions()
            End If

            Return _DefaultMeasureOptions
        End Get
    End Property

    Private _DefaultMeasureOptions As MeasureOptions

End Module
