' Converts enum values to and from display text. It prefers a resource-backed description on each
' enum field, then a plain DescriptionAttribute, and falls back to the standard EnumConverter.
' ConvertFrom scans the reflected fields, which are cached lazily, for matching text. ConvertTo
' looks only at the field named by the value. The generic subclass lets the enum type be supplied
' as a type argument.
Imports EspritConstants
Imports System.Reflection
Imports System.ComponentModel
Imports System.Globalization

Friend Class EnumResourceConverter
    Inherits EnumConverter

    Protected _enumType As Type
    ''' <summary>
    ''' Filled by the first read of Fields and reused after that, so reflection runs once per
    ''' converter instance.
    ''' </summary>
    Private _Fields As FieldInfo()

    Private Shared ReadOnly descriptionResourceAttributeType As Type = GetType(DescriptionResourceAttribute)
    Private Shared ReadOnly descriptionAttributeType As Type = GetType(DescriptionAttribute)
    Private Shared ReadOnly stringType As Type = GetType(String)

    Protected ReadOnly Property Fields As FieldInfo()
        Get
            If _Fields Is Nothing Then
                _Fields = _enumType.GetFields()
            End If

            Return _Fields
        End Get
    End Property

    Public Sub New(type As Type)
        MyBase.New(type)
        _enumType = type
    End Sub

    Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
        Return sourceType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
        Return destinationType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, destinationType)
    End Function

    Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
        Dim valueString = TryCast(value, String)

        My.Application.Log.WriteEntry("ConvertFrom: valueString = " & valueString)

        If valueString IsNot Nothing Then
            Dim fieldList = Me.Fields
            For Each fld As FieldInfo In fieldList
                ' Each field's resource description is checked before its plain one. The first
                ' field from GetFields whose text equals the input wins, so two members sharing a
                ' description always yield that first one. The compiler's value__ field is also
                ' returned, but it carries no description, so it never matches.
                Dim resourceDescription As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(fld, descriptionResourceAttributeType), DescriptionResourceAttribute)
                If resourceDescription IsNot Nothing AndAlso (resourceDescription.Description = valueString) Then
                    Return [Enum].Parse(_enumType, fld.Name)
                End If

                Dim plainDescription As DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(fld, descriptionAttributeType), DescriptionAttribute)
                If plainDescription IsNot Nothing AndAlso (plainDescription.Description = valueString) Then
                    Return [Enum].Parse(_enumType, fld.Name)
                End If
            Next
        End If

        ' When no description matches, a string input goes to EnumConverter, which parses member
        ' names. For example, "Fast" becomes the member named Fast when its description text
        ' differs.
        Return If(MyBase.CanConvertFrom(context, value.GetType()), MyBase.ConvertFrom(context, culture, value), [Enum].Parse(_enumType, valueString))
    End Function

    Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
        Dim field As FieldInfo = _enumType.GetField(System.[Enum].GetName(_enumType, value))
        Dim resourceDescription As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(field, descriptionResourceAttributeType), DescriptionResourceAttribute)
        ' The description is returned only when a string is requested; any other destination type
        ' skips to the base conversion.
        If resourceDescription IsNot Nothing AndAlso destinationType.Equals(stringType) Then
            Return resourceDescription.Description
        End If

        Dim plainDescription As DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(field, descriptionAttributeType), DescriptionAttribute)
        If plainDescription IsNot Nothing AndAlso destinationType.Equals(stringType) Then
            Return plainDescription.Description
        End If

        ' Without a description, the base converter yields the member name. ToString is used only
        ' when the base rejects the destination type.
        Return If(MyBase.CanConvertTo(context, destinationType), MyBase.ConvertTo(context, culture, value, destinationType), value.ToString())
    End Function

End Class

''' <summary>
''' Supplies a parameterless constructor, so the converter can be named by type alone, for example
''' in a TypeConverter attribute.
''' </summary>
Friend Class EnumResourceConverter(Of T)
    Inherits EnumResourceConverter

    Public Sub New()
        MyBase.New(GetType(T))

    End Sub
End Class
