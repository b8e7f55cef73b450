' Moves one Esprit custom property list item between its live COM form and a serializable copy.
' AssignFrom reads the colors, style flags, caption and value from the item. CopyTo writes the
' same six members back in the same order. CustomPropertyListData builds one of these for each
' list item and calls CopyToNew on each when it rebuilds a list.
#Region " Imports "

Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
Imports CallaNia.AnnexLibraries.Serialization

#End Region

#Region " class CustomPropertyListItemData "

''' <summary>
''' Snapshot of the display attributes of one list item: colors, font style, caption and value.
''' </summary>
<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class CustomPropertyListItemData
    Inherits Serialization.SerializableDataWrapperConstructibleData(Of EspritProperties.CustomPropertyListItemClass,
                                                                       CustomPropertyListItemData)

#Region " Properties "

#Region " Data "

    '#####################################################################################################

    <DataMember()> Public BackColor As UInteger

    <DataMember()> Public Bold As Boolean

    <DataMember()> Public Caption As String

    <DataMember()> Public ForeColor As UInteger

    <DataMember()> Public Italic As Boolean

    ''' <summary>
    ''' Typed as Object so the value keeps whatever runtime type the list held. IsNullable lets XML
    ''' serialization write an explicit null element when the value is Nothing.
    ''' </summary>
    <DataMember()> <XmlElement(IsNullable:=True)> Public Value As Object

    '#####################################################################################################

#End Region

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Creates a new custom property list item instance.
    ''' </summary>
    ''' 
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Reads the item at once, so later edits to it are not reflected.
    ''' </summary>
    Public Sub New(ByVal customPropertyListItem As EspritProperties.CustomPropertyListItem)
        MyBase.New()

        AssignFrom(customPropertyListItem)

    End Sub

#End Region

#Region " Methods "

#Region " AssignFrom( CustomPropertyListItem ) "

    Public Overloads Sub AssignFrom(ByVal customPropertyListItem As EspritProperties.CustomPropertyListItem)

        With customPropertyListItem

            ' The color is converted to UInteger on capture, and CopyTo assigns it back without
            ' conversion.
            Me.BackColor = CType(.BackColor, UInteger)

            Me.Bold = .Bold

            Me.Caption = .Caption

            Me.ForeColor = CType(.ForeColor, UInteger)

            Me.Italic = .Italic

            Me.Value = .Value

        End With

    End Sub

#End Region

#Region " AssignFrom( CustomPropertyListItemClass ) "

    ''' <summary>
    ''' Casts to the interface and forwards, so the class-typed entry point and the interface-typed
    ''' one share one implementation.
    ''' </summary>
    Public Overrides Sub AssignFrom(ByVal customPropertyListItem As EspritProperties.CustomPropertyListItemClass)

        AssignFrom(CType(customPropertyListItem,
                         EspritProperties.CustomPropertyListItem))

    End Sub

#End Region

#Region " CopyTo( CustomPropertyListItem ) "

    ''' <summary>
    ''' Overwrites the target's members in place and never reassigns the ByRef parameter itself.
    ''' </summary>
    Public Overloads Sub CopyTo(ByRef customPropertyListItem As EspritProperties.CustomPropertyListItem)

        With customPropertyListItem

            .BackColor = Me.BackColor

            .Bold = Me.Bold

            .Caption = Me.Caption

            .ForeColor = Me.ForeColor

            .Italic = Me.Italic

            .Value = Me.Value

        End With

    End Sub

#End Region

#Region " CopyTo( CustomPropertyListItemClass ) "

    Public Overrides Sub CopyTo(ByRef customPropertyListItem As EspritProperties.CustomPropertyListItemClass)

        CopyTo(CType(customPropertyListItem,
                     EspritProperties.CustomPropertyListItem))

    End Sub

#End Region

#End Region

End Class

#End Region
