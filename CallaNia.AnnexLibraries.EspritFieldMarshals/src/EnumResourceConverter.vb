' Enum type converter that maps enum values to and from display text. ConvertTo prefers a field's
' resource-backed description, then its plain description. ConvertFrom checks each field in
' declaration order against those same two texts. Anything unmatched falls back to the base
' EnumConverter, which works with member names.
Imports System
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Resources
''' <summary>
''' TypeConverter for a specific enum type that uses resources to lookup UI strings.
''' </summary>
Friend Class EnumResourceConverter
    Inherits EnumConverter

    ''' <summary>
    ''' The enum type whose fields are searched; it is set once in the constructor.
    ''' </summary>
    Protected _enumType As Type

    Public Sub New(ByVal type As Type)
        MyBase.New(type)
        _enumType = type
    End Sub

    Protected ReadOnly Property Fields() As FieldInfo()
        Get
            ' Reflection runs on first use only; concurrent first reads may each call GetFields,
            ' and each stores an equivalent array.
            If (_Fields Is Nothing) Then _Fields = _enumType.GetFields()

            Return _Fields
        End Get
    End Property

    Private Shared ReadOnly descriptionResourceAttributeType As Type = GetType(DescriptionResourceAttribute)
    Private Shared ReadOnly descriptionAttributeType As Type = GetType(System.ComponentModel.DescriptionAttribute)
    Private Shared ReadOnly stringType As Type = GetType(String)

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        ' Strings are always accepted, along with whatever the base converter allows.
        Return sourceType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        Return destinationType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, destinationType)
    End Function

    ''' <summary>
    ''' Compares the given string against the localized description and then the plain description of each 
    ''' enumerated value.
    ''' </summary>
    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        Dim sValue As String = TryCast(value, String)
        If (sValue IsNot Nothing) Then
            ' The first field whose text matches wins, so two members sharing a description always
            ' convert to the earlier one.
            For Each fi As FieldInfo In Fields
                ' First, check if the localized description matches.
                Dim foundResourceAttribute As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(fi, descriptionResourceAttributeType), DescriptionResourceAttribute)
                If ((foundResourceAttribute IsNot Nothing) AndAlso foundResourceAttribute.Description = sValue) Then
                    Return [Enum].Parse(_enumType, fi.Name)
                End If

                ' Second, check if a plain description matches.
                Dim foundDescriptionAttribute As DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(fi, descriptionAttributeType), DescriptionAttribute)
                If ((foundDescriptionAttribute IsNot Nothing) AndAlso foundDescriptionAttribute.Description = sValue) Then
                    Return [Enum].Parse(_enumType, fi.Name)
                End If
            Next
        End If

        ' Text matching no description reaches EnumConverter, which parses member names, so both
        ' "Red" and a localized description of Red give the same value.
        Return If(MyBase.CanConvertFrom(context, value.GetType()), MyBase.ConvertFrom(context, culture, value), [Enum].Parse(_enumType, sValue))
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        Dim field As FieldInfo = Nothing
        Try
            ' GetName returns Nothing for a value with no named member, such as a combination of
            ' flags, and the failing lookup is swallowed so field stays Nothing.
            field = _enumType.[GetField]([Enum].[GetName](_enumType, value))
        Catch ex As Exception
        End Try

        ' Descriptions are used only for string output; other destinations go straight to the
        ' fallback below.
        If (field IsNot Nothing AndAlso stringType.Equals(destinationType)) Then
            Dim foundResourceAttribute As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(field, descriptionResourceAttributeType), DescriptionResourceAttribute)
            If (foundResourceAttribute IsNot Nothing) Then Return foundResourceAttribute.Description
            Dim foundDescriptionAttribute As DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(field, descriptionAttributeType), DescriptionAttribute)
            If (foundDescriptionAttribute IsNot Nothing) Then Return foundDescriptionAttribute.Description
        End If

        ' Non-string destinations, or values with no matching field or description, go to the base
        ' converter when it can handle them, else to the value's own ToString.
        Return If(MyBase.CanConvertTo(context, destinationType), MyBase.ConvertTo(context, culture, value, destinationType), value.ToString())
    End Function

    Private _Fields As FieldInfo()
End Class

''' <summary>
''' TypeConverter for a specific enum type that uses resources to lookup string resources and uses them.
''' </summary>
Friend Class EnumResourceConverter(Of T)
    Inherits EnumResourceConverter

    ''' <summary>
    ''' Fixes the enum type from T, so the converter can be created without passing a Type.
    ''' </summary>
    Public Sub New()
        MyBase.New(GetType(T))
    End Sub
End Class
