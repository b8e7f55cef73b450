' Binds the shared solid entity data to one concrete entity type. SetEntity takes a snapshot of
' the entity's identity, name, tag and type and keeps the session. Later calls such as
' GetBoundingBoxGlobal find the live entity again by tag through TryGetEntity rather than holding
' a reference to it.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports EspritGeometryBase
Imports EspritSolids

Namespace CallaNia.EspritAddIns.SolidProperties
<TypeConverter(GetType(ExpandableProperty))>
Public MustInherit Class SolidEntityData(Of T As {Class, ISolidEntity})
  Inherits SolidEntityData
  Implements ISolidEntityData(Of T)

  Private solidSession As ISolidSession

  Protected Sub New()
  End Sub

  ''' <summary>
  ''' The name is converted with ?. so that an unnamed entity gives a Nothing name instead of an
  ''' exception.
  ''' </summary>
  Public Overridable Sub SetEntity(solidEntity As T, solidSession As ISolidSession) Implements ISolidEntityData(Of T).SetEntity
    Me.solidSession = solidSession
    With solidEntity
      _Identification = New SolidEntityIdentificationData(.Identity, .Name?.ToString(), .Tag)
      _Tag = .Tag
      _Type = .Type
    End With
  End Sub

  Public Overrides Function GetBoundingBoxGlobal(matrix As IComMatrix) As IComPoint()

    Dim boundingBox As IComPoint() = Nothing
    ' The box is taken relative to the matrix, and then each point is manipulated by that same
    ' matrix. When TryGetBoundingBox fails, the array is returned as that call left it.
    If TryGetEntity().TryGetBoundingBox(matrix, boundingBox) Then
      boundingBox.Cast(Of IManipulation)().ToList().ForEach(Sub(item As IManipulation) item.ManipulateByMatrix(matrix, False))
    End If

    Return boundingBox

  End Function

  Public Function TryGetEntity() As T Implements ISolidEntityData(Of T).TryGetEntity
    Try
      ' Looks the entity up by the stored tag on every call. Any exception from the session, or an
      ' entity of a different type, yields Nothing.
      Return TryCast(solidSession.GetSolidEntity(_Identification.Tag), T)
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

End Class
End Namespace
