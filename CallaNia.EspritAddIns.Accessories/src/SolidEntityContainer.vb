Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>Provides a interconnection between solids and their properties and the Accessories related functionality.</summary>
Public Class SolidEntityContainer

	Private _DisplayName As String
	Private _SolidEntity As EspritSolids.ISolidEntity
	Private _SortDimension As Double

	''' <summary>
	''' Without a picked point, SortDimension stays 0.
	''' </summary>
	Public Sub New(ByVal solidEntity As EspritSolids.ISolidEntity)
		_SolidEntity = solidEntity

		_DisplayName = GraphicSelectionUtilities.GetDisplayName(solidEntity)
	End Sub

	Public Sub New(ByVal solidEntity As EspritSolids.ISolidEntity, ByVal digitizePoint As Esprit.Point)
		_SolidEntity = solidEntity

		_DisplayName = GraphicSelectionUtilities.GetDisplayName(solidEntity)

		Dim data As EspritSolids.MinimumDistanceData = Nothing
		If MinimumDistanceUtilities.TryGetMinimumDistanceData(digitizePoint, solidEntity, data) Then
			' Set the measured distance when the lookup succeeds. Otherwise SortDimension is the
			' largest value, so the solid sorts after every measured solid.
			_SortDimension = DirectCast(data, EspritSolids.IMinimumDistanceData).Distance
		Else
			_SortDimension = Double.MaxValue
		End If
	End Sub

	Public ReadOnly Property DisplayName As String
		Get
			Return _DisplayName
		End Get
	End Property

	''' <summary>
	''' Browsable(False) keeps this out of property grids and bound grid columns, so only
	''' DisplayName shows.
	''' </summary>
	<Browsable(False)>
	Public ReadOnly Property SolidEntity As EspritSolids.ISolidEntity
		Get
			Return _SolidEntity
		End Get
	End Property

	<Browsable(False)>
	Public ReadOnly Property SortDimension As Double
		Get
			Return _SortDimension
		End Get
	End Property

End Class
