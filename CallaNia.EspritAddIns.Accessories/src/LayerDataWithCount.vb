' Adds to LayerData a count that is fixed at construction and shown read-only under the LayerCount
' display name resource.
Imports System.ComponentModel
Imports TechPageGUI

Public Class LayerDataWithCount
    Inherits LayerData

    Private _Count As Integer

    Public Sub New(layer As Esprit.Layer, count As Integer)
        MyBase.New(layer)
        _Count = count
    End Sub

    <DisplayNameResource("LayerCount", False)>
    Public ReadOnly Property Count As Integer
        Get
            Return _Count
        End Get
    End Property

End Class
