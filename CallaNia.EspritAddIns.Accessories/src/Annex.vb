' Lets property grids show this add-in's localized names, categories and descriptions, and edit
' enum values as localized text. The three attribute classes pass a resource ID to their base
' class and override ResourceManager so that the ID is looked up in this project's resource file.
' EnumResourceConverter reflects over the enum's fields and maps each member to and from the text
' of its DescriptionResource attribute, falling back to a plain Description attribute. When
' neither attribute matches, it hands the value to the standard EnumConverter or to Enum.Parse.
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.Attributes
Imports CallaNia.AnnexLibraries.Serialization
Imports CallaNia.AnnexLibraries.UtilityAnnex

Friend NotInheritable Class CategoryResourceAttribute : Inherits AnnexLibraries.EspritFieldMarshals.CategoryResourceAttribute

    Public Sub New(categoryResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(categoryResourceId, prefixWithTab)
    End Sub

    ''' <summary>
    ''' Each resource ID given to these attributes is resolved against this project's resources, so
    ''' it must exist there and not only in another assembly.
    ''' </summary>
    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

End Class

Friend NotInheritable Class DescriptionResourceAttribute : Inherits AnnexLibraries.EspritFieldMarshals.DescriptionResourceAttribute

    Public Sub New(descriptionResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(descriptionResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

End Class

Friend NotInheritable Class DisplayNameResourceAttribute : Inherits AnnexLibraries.EspritFieldMarshals.DisplayNameResourceAttribute

    Public Sub New(displayNameResourceId As String, Optional prefixWithTab As Boolean = False)
        MyBase.New(displayNameResourceId, prefixWithTab)
    End Sub

    Public Overrides ReadOnly Property ResourceManager As Resources.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

End Class

Friend Class EnumResourceConverter : Inherits ComponentModel.EnumConverter

    ''' <summary>
    ''' The enum whose members are converted; the field list and every Enum.Parse call use this
    ''' type.
    ''' </summary>
    Protected _enumType As Type
    Private Shared ReadOnly descriptionResourceAttributeType As Type = GetType(DescriptionResourceAttribute)
    Private Shared ReadOnly descriptionAttributeType As Type = GetType(ComponentModel.DescriptionAttribute)
    Private Shared ReadOnly stringType As Type = GetType(String)
    ''' <summary>
    ''' Filled on first use of Fields and reused afterwards, so reflection over the enum runs once
    ''' per converter instance.
    ''' </summary>
    Private _Fields As Reflection.FieldInfo()

    Protected ReadOnly Property Fields As Reflection.FieldInfo()
        Get
            If _Fields Is Nothing Then
                _Fields = _enumType.GetFields
            End If
            Return _Fields
        End Get
    End Property

    Public Sub New(type As Type)
        MyBase.New(type)
        _enumType = type
    End Sub

    Public Overrides Function CanConvertFrom(context As ComponentModel.ITypeDescriptorContext, sourceType As Type) As Boolean
        Return sourceType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function CanConvertTo(context As ComponentModel.ITypeDescriptorContext, destinationType As Type) As Boolean
        Return destinationType.Equals(stringType) OrElse MyBase.CanConvertFrom(context, destinationType)
    End Function

    ''' <summary>
    ''' For a string, each field is checked in declaration order, and the first field whose
    ''' DescriptionResource or Description text equals the string exactly wins. For example, if a
    ''' member's resource description is "Clockwise", passing "Clockwise" returns that member.
    ''' </summary>
    Public Overrides Function ConvertFrom(context As ComponentModel.ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object) As Object
        Dim retVal As Object
        Dim valueString As String = TryCast(value, String)
        My.Application.Log.WriteEntry("ConvertFrom: valueString = " & valueString)
        ' The comparison is case-sensitive and culture-blind, so text differing only in letter
        ' case is not matched here.
        If valueString Is Nothing = False Then
            For Each field As Reflection.FieldInfo In Fields
                Dim descriptionAttribute As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(field, descriptionResourceAttributeType), DescriptionResourceAttribute)
                If descriptionAttribute Is Nothing = False AndAlso descriptionAttribute.Description = valueString Then
                    Return System.Enum.Parse(_enumType, field.Name)
                End If
                Dim defaultDescriptionAttribute As ComponentModel.DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(field, descriptionAttributeType), ComponentModel.DescriptionAttribute)
                If defaultDescriptionAttribute Is Nothing = False AndAlso defaultDescriptionAttribute.Description = valueString Then
                    Return System.Enum.Parse(_enumType, field.Name)
                End If
            Next
        End If
        ' Text that matched no description, such as a member name, goes through the base
        ' EnumConverter. The direct Enum.Parse is used only for source types the base cannot
        ' convert.
        If MyBase.CanConvertFrom(context, value.GetType) Then
            retVal = MyBase.ConvertFrom(context, culture, value)
        Else
            retVal = System.Enum.Parse(_enumType, valueString)
        End If
        Return retVal
    End Function

    ''' <summary>
    ''' value must be a named member of the enum: GetName returns Nothing for any other value,
    ''' such as a combination of flags, and GetField then throws. A found description is
    ''' returned only when a string is asked for.
    ''' </summary>
    Public Overrides Function ConvertTo(context As ComponentModel.ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object, destinationType As Type) As Object
        Dim retVal As Object
        ' The member's own field is fetched by name so that its attributes can be read.
        Dim fld As Reflection.FieldInfo = _enumType.GetField([Enum].GetName(_enumType, value))
        Dim descriptionAttribute As DescriptionResourceAttribute = TryCast(Attribute.GetCustomAttribute(fld, descriptionResourceAttributeType), DescriptionResourceAttribute)
        ' A resource description takes priority over a plain Description attribute on the same
        ' member.
        If descriptionAttribute Is Nothing = False AndAlso destinationType.Equals(stringType) Then
            retVal = descriptionAttribute.Description
        Else
            Dim defaultDescriptionAttribute As ComponentModel.DescriptionAttribute = TryCast(Attribute.GetCustomAttribute(fld, descriptionAttributeType), ComponentModel.DescriptionAttribute)
            If defaultDescriptionAttribute Is Nothing = False AndAlso destinationType.Equals(stringType) Then
                retVal = defaultDescriptionAttribute.Description
            Else
                ' Destinations other than String, and members with no description attribute, get
                ' the base converter's result, or ToString when the base cannot convert.
                If MyBase.CanConvertTo(context, destinationType) Then
                    retVal = MyBase.ConvertTo(context, culture, value, destinationType)
                Else
                    retVal = value.ToString
                End If
            End If
        End If
        Return retVal
    End Function

End Class

''' <summary>
''' Provides a parameterless constructor that binds the converter to T, for code that creates
''' converters without passing an enum type.
''' </summary>
Friend Class EnumResourceConverter(Of T) : Inherits EnumResourceConverter

    Public Sub New()
        MyBase.New(GetType(T))
    End Sub

End Class
