#Region " Imports Statements "

Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection

#End Region

Namespace CallaNia.EspritAddIns.SolidProperties
Friend Class EnumResourceConverter
    'Converts the Enum value into a string value based on the Custom Description Attribute calling the TranslationService()
    'Converts the string value back to an enum based on matching the string value with the Custom Description Attribute
    ' 01/10/2015 Updated ConvertFrom so that the value can be either a DT or the CRB string


    Inherits EnumConverter


    Protected _enumType As Type
    ''' <summary>
    ''' The enum's fields are reflected once per converter and cached. GetFields also returns
    ''' value__, which carries no description attributes and so never matches.
    ''' </summary>
    Protected ReadOnly Property Fields As FieldInfo()
        Get
            If _Fields Is Nothing Then
                _Fields = _enumType.GetFields()
            End If
            Return _Fields
        End Get
    End Property
    Private _Fields As FieldInfo()
    ''' <summary>
    ''' Attribute types are looked up once for all converters.
    ''' </summary>
    Private Shared ReadOnly descriptionResourceAttributeType As Type = GetType(DescriptionResourceAttribute)
    Private Shared ReadOnly descriptionAttributeType As Type = GetType(DescriptionAttribute)
    Private Shared ReadOnly stringType As Type = GetType(String)

    Public Sub New(ByVal type As Type)
        MyBase.New(type)
        _enumType = type
    End Sub

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        Return sourceType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, sourceType)
    End Function
    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        Return destinationType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, destinationType)
    End Function
    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        'Convert from string to enum
        'The passed in string value should be the CRB contrived enum resource value
        Dim result As Object
        Dim valueString As String = TryCast(value, String)
        My.Application.Log.WriteEntry("ConvertFrom: valueString = " + valueString)
        ' Each field is tested for a DescriptionResourceAttribute match, then a
        ' DescriptionAttribute match. The first field matching either wins, so duplicate texts
        ' across fields resolve to the earliest field.
        If valueString IsNot Nothing Then
            'find the digital thread value from the contrived CRB enum value
            For Each field As FieldInfo In Fields
                'match CRB
                Dim customAttributePrimaryResource As DescriptionResourceAttribute = TryCast(System.Attribute.GetCustomAttribute(field, descriptionResourceAttributeType), DescriptionResourceAttribute)
                If customAttributePrimaryResource IsNot Nothing Then
                    If customAttributePrimaryResource.Description = valueString Then
                        'Return DT CRB value
                        Return [Enum].Parse(_enumType, field.Name)
                    End If
                End If

                'match DT
                Dim customAttributeSecondaryResource As DescriptionAttribute = TryCast(System.Attribute.GetCustomAttribute(field, descriptionAttributeType), DescriptionAttribute)
                If customAttributeSecondaryResource IsNot Nothing Then
                    If customAttributeSecondaryResource.Description = valueString Then
                        'Return contrived CRB value
                        Return [Enum].Parse(_enumType, field.Name)
                    End If
                End If
            Next
        End If

        ' A string that matched no description falls through here; the base EnumConverter parses
        ' it as a member name.
        If MyBase.CanConvertFrom(context, value.GetType) Then
            result = MyBase.ConvertFrom(context, culture, value)
        Else
            'the passed in value is not yet an enum either. For these situations pass it on to the default enum implementation
            result = [Enum].Parse(_enumType, valueString)
        End If
        Return result
    End Function
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        'Convert from enum to string
        Dim result As Object
        ' The value must be a defined member. Enum.GetName returns Nothing otherwise, and GetField
        ' then throws.
        Dim field As FieldInfo = _enumType.GetField([Enum].GetName(_enumType, value))
        Dim customAttribute As DescriptionResourceAttribute = TryCast(System.Attribute.GetCustomAttribute(field, descriptionResourceAttributeType), DescriptionResourceAttribute)
        ' A resource description wins over a plain Description, and the member name is used only
        ' when neither exists or another type than a string is asked for.
        If customAttribute IsNot Nothing AndAlso destinationType.Equals(stringType) Then
            result = customAttribute.Description
        Else
            Dim displayAttribute As DescriptionAttribute = TryCast(System.Attribute.GetCustomAttribute(field, descriptionAttributeType), DescriptionAttribute)
            If displayAttribute IsNot Nothing AndAlso destinationType.Equals(stringType) Then
                result = displayAttribute.Description
            Else
                If MyBase.CanConvertTo(context, destinationType) Then
                    result = MyBase.ConvertTo(context, culture, value, destinationType)
                Else
                    result = value.ToString
                End If
            End If
        End If
        Return result
    End Function
End Class

End Namespace
