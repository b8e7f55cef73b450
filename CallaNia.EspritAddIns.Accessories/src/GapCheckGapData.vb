' Represents a candidate gap between two loose endpoints taken from a shared list of unmatched
' points, and tries to close it. The factory pairs two entries by index and rejects the pair
' unless the gap is shorter than both geometries, and the instance then formats its distance for a
' property grid. TryIntersect is the entry point for closing. It extends or trims both geometries
' to their mutual intersection, or, when none is found, joins two parallel segments at the gap
' midpoint, and any half-finished change is rolled back through the point records' Undo. Status,
' distance and display text are recomputed after each successful close or undo.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.VisualAttributeUtilities
Imports CallaNia.AnnexLibraries.UtilityAnnex.ColorUtilities
Imports CallaNia.AnnexLibraries.EspritFieldMarshals

Public Class GapCheckGapData

#Region "Fields"

  ''' <summary>
  ''' Maps each of the four statuses to its localized text for StatusDescription; a status missing
  ''' from this map would make that lookup throw.
  ''' </summary>
  Private Shared ReadOnly GapCheckStatusDescriptions As Dictionary(Of GapCheckStatus, String) =
    New Dictionary(Of GapCheckStatus, String) From {
      {GapCheckStatus.Open, My.Resources.GapCheckStatusOpen},
      {GapCheckStatus.ClosedByIntersection, My.Resources.GapCheckStatusClosedAtIntersection},
      {GapCheckStatus.ClosedByModification, My.Resources.GapCheckStatusClosedByModification},
      {GapCheckStatus.FailedToClose, My.Resources.GapCheckStatusFailedToClose}
    }

  Private _Data As GapCheckPointData()
  ''' <summary>
  ''' Positions of the two points in the unmatched list they were taken from, first then second.
  ''' </summary>
  Private _Indices As Int32()
  Private _Distance As Double
  Private _DisplayDistance As String
  Private _Status As GapCheckStatus
  Private _VisualAttributes As Esprit.VisualAttribute()

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Private, so instances come only from GetGapCheckGapData; the display text is built at once
  ''' from the add-in's current display options.
  ''' </summary>
  Private Sub New(ByVal data As GapCheckPointData(), ByVal indices As Int32(), ByVal distance As Double)
    Me._Data = data
    Me._Indices = indices
    Me._Distance = distance
    Me.Refresh(OptionsProvider.AccessoriesDisplayOptions)
  End Sub

#End Region

#Region "Public Shared Methods"

  ''' <summary>
  ''' Returns Nothing unless the straight-line gap is strictly shorter than both geometries'
  ''' lengths. For example, with lengths 5 and 10 a gap of 6 is rejected because 6 is not below 5,
  ''' while a gap of 4 passes. Both indices must be valid for the list.
  ''' </summary>
  Public Shared Function GetGapCheckGapData(ByVal unmatchedPoints As List(Of GapCheckPointData), ByVal firstIndex As Int32, ByVal secondIndex As Int32) As GapCheckGapData
    Dim pointData = New GapCheckPointData() {unmatchedPoints(firstIndex), unmatchedPoints(secondIndex)}
    Dim pointIndices = {firstIndex, secondIndex}
    Dim gapDistance = Distance2Points(pointData(0).Point, pointData(1).Point)

    If Not (gapDistance < pointData(0).Length) OrElse Not (gapDistance < pointData(1).Length) Then
      Return Nothing
    End If

    Return New GapCheckGapData(pointData, pointIndices, gapDistance)
  End Function

#End Region

#Region "Public Read-Only Properties"

  <Browsable(False)>
  Public ReadOnly Property Data As GapCheckPointData()
    Get
      Return Me._Data
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property Indices As Int32()
    Get
      Return Me._Indices
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property Distance As Double
    Get
      Return Me._Distance
    End Get
  End Property

  <DisplayNameResource("GapCheckDisplayDistance", False), [ReadOnly](True)>
  Public Property DisplayDistance As String
    Get
      Return Me._DisplayDistance
    End Get
    Set(value As String)
      Me._DisplayDistance = value
    End Set
  End Property

  ''' <summary>
  ''' A gap whose closing attempt failed still counts as open.
  ''' </summary>
  <Browsable(False)>
  Public ReadOnly Property IsOpen As Boolean
    Get
      Return Me.Status = GapCheckStatus.Open OrElse
             Me.Status = GapCheckStatus.FailedToClose
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property Status As GapCheckStatus
    Get
      Return Me._Status
    End Get
  End Property

  <DisplayNameResource("GapCheckStatus", False)>
  Public ReadOnly Property StatusDescription As String
    Get
      Return GapCheckStatusDescriptions(Me.Status)
    End Get
  End Property

#End Region

#Region "Public Subroutines"

  Public Sub Refresh(ByVal displayOptions As DisplayOptionsBase)
    ' Turns the ignore threshold into a digit count through its base-10 logarithm, e.g. a
    ' threshold of 0.001 gives |-3| = 3, so the text has enough places to show values at the
    ' threshold's scale.
    Dim displayExponent = CInt(Math.Abs(Math.Log(My.Settings.GapCheckDisplayIgnoreGapsUnder) / Math.Log(10)))
    ' Uses the larger of the configured decimal places and that exponent; with 2 configured places
    ' and an exponent of 3 the format becomes F3.
    Dim displayDecimalPlaces = {displayOptions.NumberOfDecimalPlaces, displayExponent}.Max()
    Me.DisplayDistance = String.Format("{0:F" & displayDecimalPlaces & "}", Me.Distance)
  End Sub

  ''' <summary>
  ''' Called after either point moves, because Distance is otherwise fixed at creation.
  ''' </summary>
  Public Sub RefreshDistance()
    Me._Distance = Distance2Points(Me.Data(0).Point, Me.Data(1).Point)
    Refresh(OptionsProvider.AccessoriesDisplayOptions)
  End Sub

  ''' <summary>
  ''' Fallback when no intersection exists. Both ends must be unmodified segments, parallel to each
  ''' other and to the line across the gap, and each end is then moved to the gap's midpoint.
  ''' </summary>
  Private Function TryConnect() As Boolean
    If Me.Data(0).WasModified OrElse Me.Data(1).WasModified Then
      Return False
    End If

    Dim segments As EspritGeometry.ComSegment() = {Nothing, Nothing}

    If Not Me.Data(0).IsSegment(segments(0)) OrElse
       Not Me.Data(1).IsSegment(segments(1)) Then
      Return False
    End If

    Dim vectors = New EspritGeometry.ComVector() _
    {
      GetComVector(segments(0), True),
      GetComVector(segments(1), True)
    }

    If Not AreParallel(vectors(0), vectors(1)) Then
      Return False
    End If

    Dim gapSegment = GetComSegment(Me.Data(0).Point, Me.Data(1).Point)
    Dim gapData = GetComVector(gapSegment, True)

    If Not AreParallel(vectors(0), gapData) Then
      Return False
    End If

    Dim connectPoint = gapSegment.SnapPoint(EspritGeometryBase.geoSnapType.geoSnapMid)
    ' Both calls run even if the first fails, since the array evaluates every element;
    ' UndoIfModified then reverts whichever one did move.
    Dim connect = New Boolean() {Me.Data(0).TryConnect(connectPoint), Me.Data(1).TryConnect(connectPoint)}
    Dim result = connect(0) AndAlso connect(1)

    If Not result Then
      UndoIfModified()
    End If

    Return result
  End Function

  Public Function TryIntersect(Optional ByVal showErrors As Boolean = False) As Boolean
    Dim intersections As EspritGeometry.ComPoint() = Nothing
    ' Preset so that every early return below leaves the gap marked as failed.
    Me._Status = GapCheckStatus.FailedToClose

    ' Intersections are sought on the unbounded forms, so elements that stop short of each other
    ' can still meet.
    If TryGetIntersections(Me.Data(0).GetUnboundOrDefault, Me.Data(1).GetUnboundOrDefault, intersections) Then
      If Not TryRebound(intersections) Then
        If showErrors Then
          Connect.HelpManager.ShowError(My.Resources.GapCheckUnableToKeepOrTrimToIntersection, My.Resources.GapCheckToolTip, "GapCheck")
        End If
        Return False
      End If
    ElseIf Not TryConnect() Then
      If showErrors Then
        Connect.HelpManager.ShowError(My.Resources.GapCheckNoIntersectionsFound, My.Resources.GapCheckToolTip, "GapCheck")
      End If
      Return False
    End If

    ' The connect path reports this same status.
    Me._Status = GapCheckStatus.ClosedByIntersection
    RefreshDistance()
    Return True
  End Function

  Private Function TryRebound(ByVal intersections As EspritGeometry.ComPoint()) As Boolean
    ' This check keeps a failed rebound from rolling back an earlier change through UndoIfModified.
    If Me.Data(0).WasModified OrElse Me.Data(1).WasModified Then
      Return False
    End If

    ' Both rebounds are attempted before the results are combined.
    Dim rebound = New Boolean() {Me.Data(0).ReboundTo(intersections), Me.Data(1).ReboundTo(intersections)}
    Dim result = rebound(0) AndAlso rebound(1)

    If Not result Then
      UndoIfModified()
    End If

    Return result
  End Function

  ''' <summary>
  ''' True when at least one end was restored; the gap then returns to Open with its distance
  ''' recomputed. False leaves the status untouched, e.g. when neither end had been modified.
  ''' </summary>
  Public Function Undo() As Boolean
    Dim undone = New Boolean() {Me.Data(0).Undo(), Me.Data(1).Undo()}

    If undone(0) OrElse undone(1) Then
      RefreshDistance()
      Me._Status = GapCheckStatus.Open
      Return True
    End If

    Return False
  End Function

  ''' <summary>
  ''' Reverts only the modified ends and leaves the other point record as it is.
  ''' </summary>
  Private Sub UndoIfModified()
    If Me.Data(0).WasModified Then
      Me.Data(0).Undo()
    End If
    If Me.Data(1).WasModified Then
      Me.Data(1).Undo()
    End If
  End Sub

#End Region

#Region "Public Read-Only Properties"

  <Browsable(False)>
  Public ReadOnly Property VisualAttributes As Esprit.VisualAttribute()
    Get
      ' Cached once. The point records update their attribute objects in place on refresh, so the
      ' cached pair keeps showing their current color and position.
      If Me._VisualAttributes Is Nothing Then
        Me._VisualAttributes = {Me.Data(0).VisualAttribute, Me.Data(1).VisualAttribute}
      End If

      Return Me._VisualAttributes
    End Get
  End Property

  <Browsable(False)>
  Public ReadOnly Property WasModified As Boolean
    Get
      Return Me.Data(0).WasModified OrElse Me.Data(1).WasModified
    End Get
  End Property

#End Region

End Class
