' Checks a profile FeatureChain for profile threading and, when it passes, packages the data a
' toolpath needs: crest and root coordinates, thread depth, minimum lead, work type and direction.
' Each derived class has a shared FeatureIsValid that first calls the base check for planarity and
' end points, then works out crest, root and work type. The rough check infers the work type from
' which end point lies on the bounding box edge; the finish check takes the groove work type from
' the caller. Each result comes back through ByRef arguments and a Boolean, and the constructors
' are private so objects come only from these checks.
Imports System.Math
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports CallaNia.AnnexLibraries.EspritAnnex

Public MustInherit Class ProfileThreadingFeatureBase

	''' <summary>
	''' Fields are derived once here and never change; threadCrest is the coordinate on the start
	''' side of the profile and threadRoot the opposite extreme.
	''' </summary>
	Protected Sub New(profileFeature As FeatureChain, _
					  directionVector As ComVector, _
					  minimumLead As Double, _
					  threadCrest As Double, _
					  threadRoot As Double, _
					  workType As ProfileThreadingWorkType)
		Me._ProfileFeature = profileFeature
		Me._DirectionVector = directionVector

		Me._ThreadCrest = threadCrest
		Me._ThreadRoot = threadRoot
		Me._WorkType = workType
		' Abs drops the sign of the work type so it can be compared with espGrooveWorkType values.
		Me._TypeOfWork = Abs(workType)
		' True only for the two WIDTH groove work types, diameter or radius.
		Me._DiameterWork = (Me._TypeOfWork = espGrooveWorkType.espGROOVE_WORK_WIDTH_DIAMETER _
							OrElse Me._TypeOfWork = espGrooveWorkType.espGROOVE_WORK_WIDTH_RADIUS)
		' Depth is the distance between crest and root, for example crest 5 and root 4 give 1.
		Me._MaximumThreadDepth = Abs(threadCrest - threadRoot)
		Me._MinimumLead = minimumLead
		' Uses the X component for width work and Y otherwise, negated: a direction (1,0,0) in
		' width work gives -1; a zero component gives 0.
		Me._StartExtensionSign = -Sign(If(Me._DiameterWork, directionVector.X, directionVector.Y))
	End Sub

	Protected Shared Function FeatureIsValid(profileFeature As FeatureChain, _
											 ByRef returnBoundingBox As ESPBOUNDINGBOX, _
											 ByRef returnExtremities() As Point, _
											 ByRef returnInvalidMessage As String) As Boolean
		' Set first so every False return carries a message; the planarity branch replaces it with
		' a more specific one.
		returnInvalidMessage = My.Resources.ProfileFeatureInvalidFeature
		Dim result As Boolean

		' A temporary selection set exists only to get the 3D box of the feature and is removed
		' straight after.
		Dim epSelSet As SelectionSet = SelectionSetUtilities.GetSelectionSet()

		epSelSet.Add(profileFeature)

		Dim matrix As ComMatrix = ComGeometryUtilities.ComXYZMatrix.Inverse()

		' The box is measured through the inverse of the XYZ matrix, so its coordinates are in
		' that frame.
		returnBoundingBox = epSelSet.Box3D(matrix)

		SelectionSetUtilities.RemoveSelectionSet(epSelSet)

		' Planar means the box has no depth in Z within system tolerance; only then are the first
		' and last end points returned.
		If SystemToleranceProvider.EqualWithinTolerance(returnBoundingBox.MaxPointz, returnBoundingBox.MinPointz) Then
			returnExtremities = New Point() {profileFeature.Extremity(espExtremityType.espExtremityFirst),
											 profileFeature.Extremity(espExtremityType.espExtremityLast)}
			result = True
		Else
			returnInvalidMessage = My.Resources.ProfileThreadingFeatureNotPlanar
		End If

		Return result
	End Function

#Region "Properties"

	Public ReadOnly Property DiameterWork As Boolean

	Public ReadOnly Property DirectionVector As ComVector

	Public ReadOnly Property MaximumThreadDepth As Double

	Public ReadOnly Property MinimumLead As Double

	Public ReadOnly Property StartExtensionSign As Integer

	Public ReadOnly Property ProfileFeature As FeatureChain

	Public ReadOnly Property ThreadCrest As Double

	Public ReadOnly Property ThreadRoot As Double

	Public ReadOnly Property TypeOfWork As espGrooveWorkType

	Public ReadOnly Property WorkType As ProfileThreadingWorkType

#End Region

End Class

Public Class ProfileThreadingFeatureRough
	Inherits ProfileThreadingFeatureBase

	Private Sub New(profileFeature As FeatureChain, _
					directionVector As ComVector, _
					minimumLead As Double, _
					threadCrest As Double, _
					threadRoot As Double, _
					workType As ProfileThreadingWorkType)
		MyBase.New(profileFeature, directionVector, minimumLead, threadCrest, threadRoot, workType)
	End Sub

	Public Shared Function FeatureIsValid(profileFeature As FeatureChain, _
										  spindleSideLeft As Boolean, _
										  ByRef returnInvalidMessage As String, _
										  ByRef returnFeatureData As ProfileThreadingFeatureBase) As Boolean
		returnFeatureData = Nothing

		Dim returnBoundingBox As ESPBOUNDINGBOX
		Dim returnExtremities() As Point = Nothing

		If Not ProfileThreadingFeatureBase.FeatureIsValid(profileFeature, returnBoundingBox, returnExtremities, returnInvalidMessage) Then
			Return False
		End If

		' horizontalLine is true when the end points share X, verticalLine when they share Y; a
		' chain whose ends match in both or neither is rejected below.
		Dim horizontalLine As Boolean = SystemToleranceProvider.EqualWithinTolerance(returnExtremities(0).X, returnExtremities(1).X)
		Dim verticalLine As Boolean = SystemToleranceProvider.EqualWithinTolerance(returnExtremities(0).Y, returnExtremities(1).Y)
		Dim minimumLead, maxPoint, minPoint As Double
		Dim clCode As ProfileThreadingWorkType

		If verticalLine AndAlso Not horizontalLine Then
			' Vertical Line
			If Sign(returnBoundingBox.MaxPointy) * Sign(returnBoundingBox.MinPointy) <> 1 Then
				' Crosses center line/turning plane
				returnInvalidMessage = My.Resources.ProfileThreadingFeatureCrossesCenterLine
				Return False
			ElseIf SystemToleranceProvider.EqualWithinTolerance(returnExtremities(0).Y, returnBoundingBox.MaxPointy) Then
				' Start point is at Max Y
				maxPoint = returnBoundingBox.MaxPointy
				minPoint = returnBoundingBox.MinPointy
				' Example: start (0,5), end (3,5), box Y from 4 to 5 gives crest 5, root 4,
				' OutsideToothLine and a lead of 3.
				clCode = If(returnBoundingBox.MaxPointy > 0, ProfileThreadingWorkType.OutsideToothLine, ProfileThreadingWorkType.InsideToothLineReversed)
			ElseIf SystemToleranceProvider.EqualWithinTolerance(returnExtremities(0).Y, returnBoundingBox.MinPointy) Then
				' Start point is at Min Y
				maxPoint = returnBoundingBox.MinPointy
				minPoint = returnBoundingBox.MaxPointy
				clCode = If(returnBoundingBox.MinPointy > 0, ProfileThreadingWorkType.InsideToothLine, ProfileThreadingWorkType.OutsideToothLineReversed)
			Else
				' This should never happen.
				Return False
			End If

			' With the ends on one Y, the lead is the X span between them.
			minimumLead = Abs(returnExtremities(1).X - returnExtremities(0).X)
		ElseIf horizontalLine AndAlso Not verticalLine Then
			' Horizontal Line
			If SystemToleranceProvider.EqualWithinTolerance(returnExtremities(0).X, returnBoundingBox.MaxPointx) Then
				' Start point is at Max X
				maxPoint = returnBoundingBox.MaxPointx
				minPoint = returnBoundingBox.MinPointx
				clCode = If(spindleSideLeft, ProfileThreadingWorkType.BackFace, ProfileThreadingWorkType.Face)
			ElseIf SystemToleranceProvider.EqualWithinTolerance(returnExtremities(0).X, returnBoundingBox.MinPointx) Then
				' Start point is at Min X
				maxPoint = returnBoundingBox.MinPointx
				minPoint = returnBoundingBox.MaxPointx
				clCode = If(spindleSideLeft, ProfileThreadingWorkType.Face, ProfileThreadingWorkType.BackFace)
			Else
				' This should never happen.
				Return False
			End If

			' The lead here is the Y span between the ends.
			minimumLead = Abs(returnExtremities(1).Y - returnExtremities(0).Y)
		Else
			' This should never happen.
			Return False
		End If

		' A profile with no height between crest and root gives no thread and fails, keeping the
		' generic message.
		If SystemToleranceProvider.EqualWithinTolerance(maxPoint, minPoint) Then
			Return False
		End If

		' The direction points from the first end point to the last.
		Dim directionVector As ComVector = ComGeometryUtilities.GetComVector(returnExtremities(0), returnExtremities(1), True)

		returnFeatureData = New ProfileThreadingFeatureRough(profileFeature, directionVector, minimumLead, maxPoint, minPoint, clCode)

		Return True
	End Function

End Class

Public Class ProfileThreadingFeatureFinish
	Inherits ProfileThreadingFeatureBase

	Private Sub New(profileFeature As FeatureChain, _
					directionVector As ComVector, _
					minimumLead As Double, _
					threadCrest As Double, _
					threadRoot As Double, _
					workType As ProfileThreadingWorkType)
		MyBase.New(profileFeature, directionVector, minimumLead, threadCrest, threadRoot, workType)
	End Sub

	Public Shared Function FeatureIsValid(profileFeature As FeatureChain, _
										  spindleSideLeft As Boolean, _
										  typeOfWork As espGrooveWorkType, _
										  ByRef returnInvalidMessage As String, _
										  ByRef returnFeatureData As ProfileThreadingFeatureBase) As Boolean
		returnFeatureData = Nothing

		Dim returnBoundingBox As ESPBOUNDINGBOX
		Dim returnExtremities() As Point = Nothing

		If Not ProfileThreadingFeatureBase.FeatureIsValid(profileFeature, returnBoundingBox, returnExtremities, returnInvalidMessage) Then
			Return False
		End If

		Dim minimumLead As Double

		' Unlike the rough check, the end points are not tested for alignment; the caller's work
		' type decides which axis is the lead and which is the depth.
		Select Case typeOfWork
			Case espGrooveWorkType.espGROOVE_WORK_WIDTH_DIAMETER, espGrooveWorkType.espGROOVE_WORK_WIDTH_RADIUS
				' Same center line rule as the rough check: both Y bounds must be nonzero with one
				' sign.
				If Sign(returnBoundingBox.MaxPointy) * Sign(returnBoundingBox.MinPointy) <> 1 Then
					' Crosses center line/turning plane
					returnInvalidMessage = My.Resources.ProfileThreadingFeatureCrossesCenterLine
					Return False
				End If

				minimumLead = Abs(returnExtremities(1).X - returnExtremities(0).X)
			Case espGrooveWorkType.espGROOVE_WORK_DEPTH_DIAMETER, espGrooveWorkType.espGROOVE_WORK_DEPTH_RADIUS
				minimumLead = Abs(returnExtremities(1).Y - returnExtremities(0).Y)
			' Any other work type fails here, so the second Select only sees the four handled
			' types.
			Case Else
				' This should never happen.
				Return False
		End Select

		Dim maxPoint As Double
		Dim minPoint As Double
		Dim clCode As ProfileThreadingWorkType

		Select Case typeOfWork
			' WIDTH_RADIUS takes the larger Y as crest, WIDTH_DIAMETER the smaller; the sign of
			' that crest picks the plain or Reversed code.
			Case espGrooveWorkType.espGROOVE_WORK_WIDTH_RADIUS
				maxPoint = returnBoundingBox.MaxPointy
				minPoint = returnBoundingBox.MinPointy
				clCode = If(returnBoundingBox.MaxPointy > 0, ProfileThreadingWorkType.OutsideToothLine, ProfileThreadingWorkType.OutsideToothLineReversed)
			Case espGrooveWorkType.espGROOVE_WORK_WIDTH_DIAMETER
				maxPoint = returnBoundingBox.MinPointy
				minPoint = returnBoundingBox.MaxPointy
				clCode = If(returnBoundingBox.MinPointy > 0, ProfileThreadingWorkType.InsideToothLine, ProfileThreadingWorkType.InsideToothLineReversed)
			' For depth work, spindle side picks which X bound is the crest; RADIUS uses the
			' opposite pairing and code to DIAMETER.
			Case espGrooveWorkType.espGROOVE_WORK_DEPTH_DIAMETER
				If spindleSideLeft Then
					maxPoint = returnBoundingBox.MaxPointx
					minPoint = returnBoundingBox.MinPointx
					clCode = ProfileThreadingWorkType.Face
				Else
					maxPoint = returnBoundingBox.MinPointx
					minPoint = returnBoundingBox.MaxPointx
					clCode = ProfileThreadingWorkType.BackFace
				End If
			Case espGrooveWorkType.espGROOVE_WORK_DEPTH_RADIUS
				If spindleSideLeft Then
					maxPoint = returnBoundingBox.MinPointx
					minPoint = returnBoundingBox.MaxPointx
					clCode = ProfileThreadingWorkType.BackFace
				Else
					maxPoint = returnBoundingBox.MaxPointx
					minPoint = returnBoundingBox.MinPointx
					clCode = ProfileThreadingWorkType.Face
				End If
		End Select

		If SystemToleranceProvider.EqualWithinTolerance(maxPoint, minPoint) Then
			Return False
		End If

		' The finish direction lies on one axis, unlike the rough case's direction from end to
		' end.
		Dim directionVector As ComVector = GetFinishDirectionVector(returnExtremities, typeOfWork)

		returnFeatureData = New ProfileThreadingFeatureFinish(profileFeature, directionVector, minimumLead, maxPoint, minPoint, clCode)

		Return True
	End Function

	''' <summary>
	''' Returns a vector along X for width types and along Y otherwise, with its sign from whether
	''' the last end point is beyond the first; equal coordinates give -1, for example X 2 to 0 or 2
	''' to 2 both give (-1,0,0).
	''' </summary>
	Public Shared Function GetFinishDirectionVector(extremities() As Point, typeOfWork As espGrooveWorkType) As ComVector
		Select Case typeOfWork
			Case espGrooveWorkType.espGROOVE_WORK_WIDTH_DIAMETER, espGrooveWorkType.espGROOVE_WORK_WIDTH_RADIUS
				Return ComGeometryUtilities.GetComVector(If(extremities(1).X > extremities(0).X, 1, -1), 0, 0, True)
			Case Else
				Return ComGeometryUtilities.GetComVector(0, If(extremities(1).Y > extremities(0).Y, 1, -1), 0, True)
		End Select
	End Function

End Class
