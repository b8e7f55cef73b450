Imports EspritConstants
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization
Namespace Configuration
    ''' <summary>
    ''' Class used to read from and write to a serializable file that sotres the configuration hatch data.
    ''' </summary>
    ''' <remarks>This data is typically dervied from an <see cref="Esprit.ConfigurationHatch"/></remarks>
    <DataContract(Namespace:="http://www.callania.com/xmlns")>
    Public Class ConfigurationHatchData
        Inherits SerializableDataWrapper(Of Esprit.IConfigurationHatch, ConfigurationHatchData)

        ''' <summary>
        ''' There is no range check on the angle; it is copied exactly as read.
        ''' </summary>
        <DataMember()> Public Angle As Double
        ''' <summary>
        ''' Name "Step" keeps the stored element name separate from the field name, since Step is a
        ''' Visual Basic keyword.
        ''' </summary>
        <DataMember(Name:="Step")> Public StepValue As Double

        Public Sub New()
        End Sub

        ''' <summary>
        ''' configurationHatch must not be Nothing; AssignFrom reads its members directly.
        ''' </summary>
        Public Sub New(configurationHatch As Esprit.ConfigurationHatch)
            AssignFrom(configurationHatch)
        End Sub

        Public Overrides Sub AssignFrom(configurationHatch As Esprit.IConfigurationHatch)
            With configurationHatch
                Angle = .Angle
                ' The target's Step property maps to StepValue here and back again in CopyTo.
                StepValue = .Step
            End With
        End Sub

        ''' <summary>
        ''' ByRef matches the overridden base signature. Both values on the target are overwritten.
        ''' </summary>
        Public Overrides Sub CopyTo(ByRef configurationHatch As Esprit.IConfigurationHatch)
            With configurationHatch
                .Angle = Angle
                .Step = StepValue
            End With
        End Sub
    End Class
End Namespace
