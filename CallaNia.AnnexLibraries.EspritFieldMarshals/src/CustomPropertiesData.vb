' Captures an Esprit custom property collection as a serializable list of CustomPropertyData items
' and rebuilds it on another collection. AssignFrom walks the source, skips names listed in the
' shared IgnorePropertyNames, and wraps each remaining property. CopyTo adds each stored item to
' the target with its name, caption and type, then lets the item copy its remaining state. The
' overloads that take the concrete class or Object only cast and forward, so all the work happens
' in the interface-typed pair.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports CallaNia.AnnexLibraries.Serialization
Imports EspritConstants

#End Region

#Region " class CustomPropertiesData "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class CustomPropertiesData
    Inherits Serialization.SerializableDataWrapperConstructibleData(Of EspritProperties.CustomPropertiesClass,
                                                                       CustomPropertiesData)

#Region " Properties "

#Region " Data "

    '#####################################################################################################

    Public Shared IgnorePropertyNames As New List(Of String)
    <DataMember()> Public Property Items As List(Of CustomPropertyData)

    '#####################################################################################################

#End Region

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Every constructor starts Items as an empty list. The capture constructors add into it, and a
    ''' fresh instance copies nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._Items = New List(Of CustomPropertyData)

    End Sub

    Public Sub New(ByVal customProperties As EspritProperties.CustomProperties)
        MyBase.New()
        Me._Items = New List(Of CustomPropertyData)

        AssignFrom(customProperties)

    End Sub

    ''' <summary>
    ''' Takes an untyped reference and casts it, so a value that is not a CustomProperties fails
    ''' here with an InvalidCastException.
    ''' </summary>
    Friend Sub New(ByVal customProperties As Object)
        MyBase.New()
        Me._Items = New List(Of CustomPropertyData)

        AssignFrom(CType(customProperties,
                         EspritProperties.CustomProperties))

    End Sub

#End Region

#Region " Methods "

#Region " AssignFrom( CustomProperties ) "

    ''' <summary>
    ''' Appends without clearing Items, so a second call on the same instance duplicates entries.
    ''' IgnorePropertyNames is shared by all instances and also applies to nested collections,
    ''' because CustomPropertyData builds them through this same method.
    ''' </summary>
    Public Overloads Sub AssignFrom(ByVal customProperties As EspritProperties.CustomProperties)

        With Me._Items

            For Each customProperty As EspritProperties.CustomProperty In customProperties

                If IgnorePropertyNames.Contains(customProperty.Name) Then Continue For

                .Add(New CustomPropertyData(customProperty))

            Next

        End With

    End Sub

#End Region

#Region " AssignFrom( CustomPropertiesClass ) "

    Public Overrides Sub AssignFrom(ByVal customProperties As EspritProperties.CustomPropertiesClass)

        AssignFrom(CType(customProperties,
                         EspritProperties.CustomProperties))

    End Sub

#End Region

#Region " CopyTo( CustomProperties ) "

    ''' <summary>
    ''' Each item is added and copied inside its own Try. An item whose Add or CopyTo throws is
    ''' skipped, and the remaining items are still written.
    ''' </summary>
    Public Overloads Sub CopyTo(ByRef customProperties As EspritProperties.CustomProperties)

        For Each customProperty As CustomPropertyData In Me._Items

            Try
                Dim newCustomProperty As EspritProperties.CustomProperty = customProperties.Add(customProperty.Name,
                                                                                                customProperty.Caption,
                                                                                                customProperty.VariableType,
                                                                                                Type.Missing)

                customProperty.CopyTo(newCustomProperty)

            Catch exception As Exception

            End Try

        Next

    End Sub

#End Region

#Region " CopyTo( CustomPropertiesClass ) "

    Public Overrides Sub CopyTo(ByRef customProperties As EspritProperties.CustomPropertiesClass)

        CopyTo(CType(customProperties,
                     EspritProperties.CustomProperties))

    End Sub

#End Region

#Region " CopyTo( Object ) "

    Friend Overloads Sub CopyTo(ByRef customProperties As Object)

        CopyTo(CType(customProperties,
                     EspritProperties.CustomProperties))

    End Sub

#End Region

#End Region

End Class

#End Region
