' Holds the settings for sorting by a single coordinate in a given order. It reports the
' ByCoordinate kind through ISortData so a consumer can tell which settings class it has.
Imports EspritConstants
Imports System.ComponentModel

Namespace Sort
  Public Class SortByCoordinateData
    Implements ISortData

    Public Sub New(ByVal sortCoordinate As SortCoordinate, ByVal sortOrder As SortOrder)
      Me.SortOrder = sortOrder
      Me.SortCoordinate = sortCoordinate
    End Sub

    Private _SortCoordinate As SortCoordinate
    <DisplayNameResource("SortCoordinate")>
    Public Property SortCoordinate As SortCoordinate
      Get
        Return _SortCoordinate
      End Get
      Set(value As SortCoordinate)
        _SortCoordinate = value
      End Set
    End Property

    Private _SortOrder As SortOrder
    <DisplayNameResource("SortOrder")>
    Public Property SortOrder As SortOrder
      Get
        Return _SortOrder
      End Get
      Set(value As SortOrder)
        _SortOrder = value
      End Set
    End Property

    ''' <summary>
    ''' Hidden from property grids, so only the coordinate and the order are shown for editing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Type As SortDataType Implements ISortData.Type
      Get
        Return SortDataType.ByCoordinate
      End Get
    End Property

  End Class
End Namespace
