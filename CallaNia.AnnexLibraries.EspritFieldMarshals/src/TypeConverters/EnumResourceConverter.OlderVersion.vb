' Enum converter that uses field description attributes as the text form of enum values.
' Converting from text scans the enum's fields for a DescriptionResourceAttribute or
' DescriptionAttribute whose Description equals the string, then falls back to base conversion.
' Converting to text returns the first of those descriptions found, otherwise base conversion,
' otherwise ToString. The field list is read once by reflection and reused.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports Microsoft.VisualBasic

Namespace TypeConverters

    Public MustInherit Class EnumResourceConverter
        Inherits EnumConverter

        ''' <summary>
        ''' The enum type given to the constructor; both conversion directions reflect over it.
        ''' </summary>
        Protected _enumType As Type

        Private Shared ReadOnly descriptionResourceAttributeType As System.Type = GetType(DescriptionResourceAttribute)
        Private Shared ReadOnly descriptionAttributeType As System.Type = GetType(DescriptionAttribute)

        ''' <summary>
        ''' Lazily cached result of GetFields. It also holds the enum's value__ instance field,
        ''' which carries no description attributes and so never matches.
        ''' </summary>
        Private _Fields As FieldInfo()

        Protected ReadOnly Property Fields As System.Reflection.FieldInfo()
            Get
                If _Fields Is Nothing Then
                    _Fields = _enumType.GetFields()
                End If
                Return _Fields
            End Get
        End Property

        Public Sub New(ByVal type As Type)
            MyBase.New(type)
            _enumType = type
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            If sourceType.Equals(TypeConstants.StringType) OrElse MyBase.CanConvertFrom(context, sourceType) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            If destinationType.Equals(TypeConstants.StringType) OrElse MyBase.CanConvertFrom(context, destinationType) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Dim StrValue As String = TryCast(value, String)
            If StrValue IsNot Nothing Then
                ' On each field the resource description is checked before the plain one, and the
                ' first matching field wins. For example, a field Rough described as "Roughing"
                ' turns the text "Roughing" into Rough.
                For Each fieldInfo As FieldInfo In Fields
                    Dim attribute1 As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(fieldInfo, descriptionResourceAttributeType), DescriptionResourceAttribute)
                    If attribute1 IsNot Nothing AndAlso attribute1.Description = StrValue Then
                        Return [Enum].Parse(_enumType, fieldInfo.Name)
                    End If

                    Dim attribute2 As DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(fieldInfo, descriptionAttributeType), DescriptionAttribute)
                    If attribute2 IsNot Nothing AndAlso attribute2.Description = StrValue Then
                        Return [Enum].Parse(_enumType, fieldInfo.Name)
                    End If
                Next fieldInfo
            End If

            ' Text that matched no description also reaches this point; the base EnumConverter
            ' accepts strings and parses them by member name, including comma-separated flag
            ' names.
            If MyBase.CanConvertFrom(context, value.GetType) Then
                Return MyBase.ConvertFrom(context, culture, value)
            End If

            Return [Enum].Parse(_enumType, StrValue)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' Looks up the field by the value's member name. The resource description takes
            ' priority over the plain one, and neither is used unless the target is String.
            Dim fieldInfo As FieldInfo = _enumType.GetField([Enum].GetName(_enumType, value))

            Dim attribute1 As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(fieldInfo, descriptionResourceAttributeType), DescriptionResourceAttribute)
            If attribute1 IsNot Nothing AndAlso destinationType.Equals(TypeConstants.StringType) Then
                Return attribute1.Description
            Else
                Dim attribute2 As DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(fieldInfo, descriptionAttributeType), DescriptionAttribute)
                If attribute2 IsNot Nothing AndAlso destinationType.Equals(TypeConstants.StringType) Then
                    Return attribute2.Description
                End If
            End If

            ' Values without a description, and non-string targets, go to the base converter, with
            ' ToString as the last fallback.
            If MyBase.CanConvertTo(context, destinationType) Then
                Return MyBase.ConvertTo(context, culture, value, destinationType)
            End If

            Return value.ToString()
        End Function

    End Class

End Namespace
