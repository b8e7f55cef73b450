' Holds one object's merge selection state, in which selection becomes automatic while other
' objects reference it.
Imports System.ComponentModel

Public Class MergeSelectableBase
    Private _ReferenceCount As Integer

    Private _Selected As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property AutoSelected As Boolean

    <RefreshProperties(RefreshProperties.All)>
    Public Property ReferenceCount As Integer
        Get
            Return Me._ReferenceCount
        End Get
        Set(value As Integer)
            ' Negative or unchanged counts are ignored. Going to zero clears only an automatic
            ' selection, and going above zero auto-selects an unselected object; for example, 0 to
            ' 2 sets both flags, 2 to 0 clears them, but a manual selection survives 2 to 0.
            If value >= 0 AndAlso Me._ReferenceCount <> value Then
                Me._ReferenceCount = value

                If Me._ReferenceCount = 0 Then
                    If Me.AutoSelected Then
                        Me.AutoSelected = False
                        Me._Selected = False
                    End If
                ElseIf Not Me.Selected Then
                    Me.AutoSelected = True
                    Me._Selected = True
                End If
            End If
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return Me._Selected
        End Get
        Set(value As Boolean)
            ' Manual changes are accepted only while nothing references the object.
            If Me._ReferenceCount = 0 Then
                Me._Selected = value
            End If
        End Set
    End Property
End Class
