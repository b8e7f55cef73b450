' Wraps an Esprit Layer for a property grid, reading and writing visibility, number and name
' through ILayer inside Try blocks that swallow failures. OriginalName keeps the name from
' construction or from the last UpdateLayer, which uses it to fetch the layer again from its
' document.
Imports System.ComponentModel
Imports Esprit
Imports TechPageGUI

Public Class LayerData

    Private layer As Layer

    Public Sub New(layer As Layer)
        Me.layer = layer
        _OriginalName = layer.Name
    End Sub

    <DisplayNameResource("LayerVisible", False)>
    Public Property Visible As Boolean
        Get
            ' On an exception the getter returns no value, so Visible reads False and Number reads
            ' 0.
            Try
                Return CType(layer, ILayer).Visible
            Catch ex As Exception

            End Try
        End Get
        Set(value As Boolean)
            Try
                CType(layer, ILayer).Visible = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    <DisplayNameResource("LayerNumber", False)>
    Public ReadOnly Property Number As Integer
        Get
            Try
                Return CType(layer, ILayer).Number
            Catch ex As Exception

            End Try
        End Get
    End Property

    <DisplayNameResource("LayerName", False)>
    Public Property Name As String
        Get
            Try
                Return CType(layer, ILayer).Name
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(value As String)
            Try
                ' Null or whitespace names are ignored and the existing name is kept.
                If Not String.IsNullOrWhiteSpace(value) Then
                    CType(layer, ILayer).Name = value
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    Private _OriginalName As String
    <Browsable(False)>
    Public ReadOnly Property OriginalName As String
        Get
            Return _OriginalName
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the name really changed; an empty suffix, a rename the layer does not
    ''' take, or an exception gives False.
    ''' </summary>
    Friend Function TryAppendName(suffix As String) As Boolean
        Try
            Dim nameBefore As String = CType(layer, ILayer).Name
            CType(layer, ILayer).Name &= suffix
            Return CType(layer, ILayer).Name <> nameBefore
        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Sub UpdateLayer()
        ' Looks the layer up by OriginalName, then resets OriginalName to the found layer's name.
        layer = CType(layer, ILayer).Document.Layers(OriginalName)
        _OriginalName = layer.Name
    End Sub

End Class
