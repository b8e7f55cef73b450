' Records one Esprit custom property, with its display attributes, type and value, as serializable
' data and rebuilds it on a target. AssignFrom captures the attributes and then, based on
' VariableType, either the scalar or list value or, for a collection, a nested
' CustomPropertiesData that recurses through the child properties. AddTo creates a property on a
' collection with the stored name, caption and type and then calls CopyTo, which fills in the
' rest. Name and type are passed only at Add and are not written by CopyTo.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritConstants
Imports EspritProperties

#End Region

#Region " class CustomPropertyData "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class CustomPropertyData
    Inherits Serialization.SerializableDataWrapperConstructibleData(Of EspritProperties.CustomPropertyClass,
                                                                       CustomPropertyData)

#Region " Properties "

#Region " Data "

    '#####################################################################################################

    <DataMember()> Public BackColor As UInteger

    <DataMember()> Public Bold As Boolean

    <DataMember()> Public Caption As String

    ''' <summary>
    ''' Filled only for collection-type properties and stays Nothing for every other type.
    ''' </summary>
    <DataMember()> <XmlElement(IsNullable:=True)> Public CustomProperties As CustomPropertiesData

    <DataMember()> Public DataSource As String

    <DataMember()> Public Description As String

    <DataMember()> Public ForeColor As UInteger

    <DataMember()> Public Italic As Boolean

    <DataMember()> <XmlElement(IsNullable:=True)> Public List As CustomPropertyListData

    ''' <summary>
    ''' With EmitDefaultValue off, a Nothing name is left out of the data contract output instead of
    ''' being written as null.
    ''' </summary>
    <DataMember(EmitDefaultValue:=False)> Public Name As String

    ''' <summary>
    ''' Serialized under the member name ReadyOnly. Changing that name changes the element that
    ''' stored data is read from.
    ''' </summary>
    <DataMember(Name:="ReadyOnly")> Public IsReadOnly As Boolean

    ''' <summary>
    ''' Holds the raw value for boolean, numeric, text and list types and for type value 3. It is
    ''' left Nothing for collections.
    ''' </summary>
    <DataMember()> <XmlElement(IsNullable:=True)> Public Value As Object

    <DataMember()> Public VariableType As espPropertyType

    <DataMember()> Public Visible As Boolean

    '#####################################################################################################

#End Region

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal customProperty As EspritProperties.CustomProperty)
        MyBase.New()

        AssignFrom(customProperty)

    End Sub

#End Region

#Region " Methods "

#Region " AddTo(CustomProperties) "

    ''' <summary>
    ''' Returns the new property, or Nothing if Add or CopyTo throws. When CopyTo is what fails, the
    ''' added property is not removed from the collection.
    ''' </summary>
    Public Function AddTo(ByVal customProperties As EspritProperties.CustomProperties) As EspritProperties.CustomProperty

        Try

            Dim newCustomProperty As EspritProperties.CustomProperty = customProperties.Add(Me.Name,
                                                                                            Me.Caption,
                                                                                            Me.VariableType,
                                                                                            Type.Missing)

            CopyTo(newCustomProperty)

            Return newCustomProperty

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

#Region " AssignFrom( CustomProperty ) "

    Public Overloads Sub AssignFrom(ByVal customProperty As EspritProperties.CustomProperty)

        With customProperty

            ' Colors are converted to UInteger on capture, and CopyTo assigns them back unchanged.
            Me.BackColor = CType(.BackColor, UInteger)

            Me.Bold = .Bold

            Me.Caption = .Caption

            Me.Description = .Description

            Me.ForeColor = CType(.ForeColor, UInteger)

            Me.Italic = .Italic

            Me.Name = .Name

            Me.IsReadOnly = .ReadOnly

            Me.VariableType = .VariableType

            ' Type value 3 is matched by its number alongside the named scalar types. Any type not
            ' listed leaves both Value and CustomProperties unset.
            Select Case .VariableType

                Case espPropertyType.espPTBoolean,
                CType(3, espPropertyType),
                espPropertyType.espPTNumeric,
                espPropertyType.espPTText

                    Value = .Value

                Case espPropertyType.espPTCollection

                    ' A collection property is itself cast to a property collection, so its
                    ' children are captured recursively, with IgnorePropertyNames applied at each
                    ' level.
                    Me.CustomProperties = New CustomPropertiesData(CType(customProperty,
                                                                         EspritProperties.CustomProperties))

                Case espPropertyType.espPTList

                    Value = .Value

            End Select

            Me.Visible = .Visible

        End With

    End Sub

#End Region

#Region " AssignFrom( CustomPropertyClass ) "

    Public Overrides Sub AssignFrom(ByVal customProperty As EspritProperties.CustomPropertyClass)

        AssignFrom(CType(customProperty,
                         EspritProperties.CustomProperty))

    End Sub

#End Region

#Region " CopyTo( CustomProperty ) "

    Public Overloads Sub CopyTo(ByRef customProperty As EspritProperties.CustomProperty)

        With customProperty

            ' An ArgumentException from the color setter is swallowed and the target keeps its old
            ' BackColor. ForeColor below is handled the same way.
            Try

                .BackColor = Me.BackColor

            Catch ex As ArgumentException

            End Try

            .Bold = Me.Bold

            .Caption = Me.Caption

            .Description = Me.Description

            Try

                .ForeColor = Me.ForeColor

            Catch ex As ArgumentException

            End Try

            .Italic = Me.Italic

            .ReadOnly = Me.IsReadOnly

            ' Branches on the target's own type, not on the stored VariableType, so copying onto a
            ' property of another type moves a different part of the state. AddTo avoids this by
            ' creating the target with the stored type.
            Select Case .VariableType

                Case espPropertyType.espPTBoolean,
                    CType(3, espPropertyType),
                    espPropertyType.espPTNumeric,
                    espPropertyType.espPTText

                    .Value = Me.Value

                Case espPropertyType.espPTCollection

                    ' The null-conditional skips the copy when no children were captured.
                    Me.CustomProperties?.CopyTo(CType(customProperty,
                                                      EspritProperties.CustomProperties))

                Case espPropertyType.espPTList

                    .Value = Me.Value

            End Select

            .Visible = Me.Visible

        End With

    End Sub

#End Region

#Region " CopyTo( CustomPropertyClass ) "

    Public Overrides Sub CopyTo(ByRef customProperty As EspritProperties.CustomPropertyClass)

        CopyTo(CType(customProperty,
                     EspritProperties.CustomProperty))

    End Sub

#End Region

#End Region

End Class

#End Region
