' Serializable snapshot of a configuration annotation's font, height spacing, justification and
' rotation angle. AssignFrom copies these four settings in from a live annotation, and CopyTo
' writes them back onto one, so a configuration can be saved to a file and later applied.
Imports EspritConstants
Imports CallaNia.AnnexLibraries.Serialization
Imports System.Runtime.Serialization
Namespace Configuration
    ''' <summary>
    ''' Class used to read from and write to a serializable file that sotres the configuration annotation data.
    ''' </summary>
    ''' <remarks>This data is typically dervied from an <see cref="Esprit.ConfigurationAnnotation"/></remarks>
    <DataContract(Namespace:="http://www.callania.com/xmlns")>
    Public Class ConfigurationAnnotationData
        Inherits SerializableDataWrapper(Of Esprit.ConfigurationAnnotation, ConfigurationAnnotationData)

        <DataMember()> Public Font As FontData
        <DataMember()> Public HeightSpacing As Double
        <DataMember()> Public Justification As espFontJustification
        <DataMember()> Public RotationAngle As Double

        ''' <summary>
        ''' Parameterless form for the serializer, or for filling the fields by hand before CopyTo.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(configurationAnnotation As Esprit.ConfigurationAnnotation)
            AssignFrom(configurationAnnotation)
        End Sub

        Public Overrides Sub AssignFrom(configurationAnnotation As Esprit.ConfigurationAnnotation)
            With configurationAnnotation
                ' The font is held as FontData, whose own CopyTo is used on the way back.
                Font = New FontData(.Font)
                HeightSpacing = .HeightSpacing
                Justification = .Justification
                RotationAngle = .RotationAngle
            End With
        End Sub

        ''' <summary>
        ''' Only members of the passed object are changed; the reference itself is not replaced.
        ''' </summary>
        Public Overrides Sub CopyTo(ByRef configurationAnnotation As Esprit.ConfigurationAnnotation)
            With configurationAnnotation
                ' Font must already be set, by AssignFrom or by deserialization, since a Nothing
                ' Font makes this call throw.
                Font.CopyTo(.Font)
                .HeightSpacing = HeightSpacing
                .Justification = Justification
                .RotationAngle = RotationAngle
            End With
        End Sub
    End Class
End Namespace
