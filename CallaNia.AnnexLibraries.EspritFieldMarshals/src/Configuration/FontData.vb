' Snapshots an OLE font (stdole IFontDisp) into serializable properties and restores them onto
' another font. AssignFrom reads the name, size, charset, weight and every style flag from the
' source. CopyTo writes the same set back in the same order, so a captured font can be stored and
' later reapplied to an existing font object.
#Region " Imports "

Imports System.Runtime.Serialization
Imports stdole

#End Region

Namespace Configuration

#Region " class FontData "

<DataContract(Namespace:="http://www.callania.com/xmlns")>
Public Class FontData
    Inherits Serialization.SerializableDataWrapper(Of IFontDisp,
                                                      FontData)

#Region " Properties "

#Region " Data "

    '#####################################################################################################

    <DataMember()> Public Property Bold As Boolean

    <DataMember()> Public Property Charset As Short

    <DataMember()> Public Property Italic As Boolean

    <DataMember()> Public Property Name As String

    ''' <summary>
    ''' Kept as Decimal so that fractional sizes such as 10.5 are stored without binary rounding.
    ''' </summary>
    <DataMember()> Public Property Size As Decimal

    <DataMember()> Public Property Strikethrough As Boolean

    <DataMember()> Public Property Underline As Boolean

    <DataMember()> Public Property Weight As Short

    '#####################################################################################################

#End Region

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Reads the font at once, so the snapshot does not follow later changes to it.
    ''' </summary>
    Public Sub New(ByVal font As IFontDisp)
        MyBase.New()

        AssignFrom(font)

    End Sub

#End Region

#Region " Methods "

#Region " AssignFrom(font) "

    Public Overrides Sub AssignFrom(ByVal font As IFontDisp)

        With font
            Me.Bold = .Bold
            Me.Charset = .Charset
            Me.Italic = .Italic
            Me.Name = .Name
            Me.Size = .Size
            Me.Strikethrough = .Strikethrough
            Me.Underline = .Underline
            Me.Weight = .Weight
        End With

    End Sub

#End Region

#Region " CopyTo(font) "

    ''' <summary>
    ''' Weight is written after Bold. If the target font ties the two together, the stored Weight is
    ''' the value that remains.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef font As IFontDisp)

        With font
            .Bold = Me.Bold
            .Charset = Me.Charset
            .Italic = Me.Italic
            .Name = Me.Name
            .Size = Me.Size
            .Strikethrough = Me.Strikethrough
            .Underline = Me.Underline
            .Weight = Me.Weight
        End With

    End Sub

#End Region

#End Region

End Class

#End Region

End Namespace
