' Keeps STL_Model objects keyed by their Key in a dictionary that is shared by all instances and
' replaced each time one is constructed. Models can be looked up by a 1-based position or by key,
' and enumeration yields key/value pairs rather than bare models.
Imports Esprit

Public Class STL_Models
    Implements System.Collections.IEnumerable

    Private Shared mCol As Dictionary(Of String, STL_Model)

    ''' <summary>
    ''' A model with an existing key replaces the old entry instead of raising a duplicate-key
    ''' error.
    ''' </summary>
    Friend Function Add(stlModel As STL_Model) As STL_Model
        Dim modelKey As String = stlModel.Key
        With mCol
            If .ContainsKey(modelKey) Then .Remove(modelKey)
            .Add(modelKey, stlModel)
        End With
        Return stlModel
    End Function

    ''' <summary>
    ''' Integers are 1-based positions in the dictionary's enumeration order; an out-of-range
    ''' position, a missing key or any other argument type returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(indexNameOrNumber As Object) As STL_Model
        Get
            With mCol
                If TypeOf indexNameOrNumber Is Integer Then
                    Dim index As Integer = CInt(indexNameOrNumber)
                    If index > 0 AndAlso index <= .Count Then
                        Return .ElementAt(index - 1).Value
                    End If
                ElseIf TypeOf indexNameOrNumber Is String Then
                    Dim foundModel As STL_Model = Nothing
                    If .TryGetValue(CStr(indexNameOrNumber), foundModel) Then
                        Return foundModel
                    End If
                End If
            End With
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property Count As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Shared ReadOnly Property Document As Document
        Get
            Return EspritManager.Document
        End Get
    End Property

    ''' <summary>
    ''' Yields KeyValuePair(Of String, STL_Model) items, so loop code must read .Value to get the
    ''' model.
    ''' </summary>
    Private Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator()
    End Function

    Friend Sub RemoveKey(key As String)
        ' Any exception, such as one from a Nothing key, is swallowed, so the call never fails.
        Try
            mCol.Remove(key)
        Catch ex As Exception
            'nop
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same 1-based position or key rules as Item; invalid positions and unknown keys are
    ''' ignored.
    ''' </summary>
    Public Shared Sub Remove(indexNameOrNumber As Object)
        With mCol
            If TypeOf indexNameOrNumber Is Integer Then
                Dim index As Integer = CInt(indexNameOrNumber)
                If index > 0 AndAlso index <= .Count Then
                    .Remove(.ElementAt(index - 1).Key)
                End If
            ElseIf TypeOf indexNameOrNumber Is String Then
                .Remove(CStr(indexNameOrNumber))
            End If
        End With
    End Sub

    Friend Sub New()
        mCol = New Dictionary(Of String, STL_Model)
    End Sub

End Class
