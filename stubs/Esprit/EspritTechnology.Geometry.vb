' Plain stand-in of the host CAM program's API (not the maker's code): what the Accessories
' add-in's tooling and machining commands call and the other parts lack.

Namespace EspritTechnology

  ''' <summary>The geometry of a custom tool (its profile, holder or shank): the elements added to it.</summary>
  Public Class Geometry
    Implements IGeometry

    Private ReadOnly elements As New List(Of Object)

    Public Function Add(Optional arg1 As Object = Nothing) As Object Implements IGeometry.Add
      elements.Add(arg1)
      Return arg1
    End Function

    Public Sub Clear() Implements IGeometry.Clear
      elements.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return elements.GetEnumerator()
    End Function
  End Class

End Namespace
