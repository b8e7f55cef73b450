' Groups revolved solid faces whose bounding boxes overlap along the X axis of a reference plane
' matrix, keeping the combined box, each face with its revolved data, and the faces that reach the
' lowest and highest X. GroupByBoundingBoxAlongU in Accessories creates a combo from a first face,
' then calls Add with further faces or merges other combos into it. Once grouping is done,
' GetTurningProfileMatrix builds a cached profile matrix from the combined box. It orients that
' matrix by the reference point's distances to the axis ends or by the X direction of the face
' normals from GetNormalsGeneralDirectionX. MinimumInsideDiameter is computed lazily and is
' recomputed after any Add.
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids
Imports CallaNia
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritAnnex.SolidAnalysis
Imports CallaNia.AnnexLibraries.UtilityAnnex

Partial Public Class Accessories

    ''' <summary>
    ''' Every combo holds at least one face, because the only constructor seeds it with one; Add
    ''' only appends to that.
    ''' </summary>
    Friend Class BoundingBoxCombo

        ''' <summary>
        ''' Plane matrix the boxes are expressed in. When combos merge, the receiving combo keeps
        ''' its own matrix and ignores the other's.
        ''' </summary>
        Private ReadOnly matrix As EspritGeometryBase.IComMatrix

        ''' <summary>
        ''' Contains a total boundingbox, the list of faces and facesdata, current minimum and maximum U-face.
        ''' </summary>
        ''' <param name="boundingBox"></param>
        ''' <param name="faceRevolvedData"></param>
        ''' <param name="referenceMatrix"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal boundingBox As ESPBOUNDINGBOX, ByVal faceRevolvedData As FaceRevolvedData, ByVal referenceMatrix As EspritGeometryBase.IComMatrix)
            ' The seed face alone defines the initial X extent, so it is both the minimum and the
            ' maximum U face.
            _BoundingBox = boundingBox
            FacesData.Add(New KeyValuePair(Of ESPBOUNDINGBOX, SolidAnalysis.FaceRevolvedData)(boundingBox, faceRevolvedData))
            matrix = referenceMatrix
            Dim face As EspritSolids.SolidFace = faceRevolvedData.SolidFace
            Faces.Add(face)
            _MaximumUFace = face
            _MinimumUFace = face
        End Sub

        Private _BoundingBox As ESPBOUNDINGBOX
        Public ReadOnly Property BoundingBox As ESPBOUNDINGBOX
            Get
                Return _BoundingBox
            End Get
        End Property

        ''' <summary>
        ''' Stays Nothing until GetTurningProfileMatrix has run once.
        ''' </summary>
        Private _AxisSegment As EspritGeometry.ComSegment
        Public ReadOnly Property AxisSegment As EspritGeometry.ComSegment
            Get
                Return _AxisSegment
            End Get
        End Property

        Private _Faces As New List(Of EspritSolids.SolidFace)
        Public ReadOnly Property Faces As List(Of EspritSolids.SolidFace)
            Get
                Return _Faces
            End Get
        End Property

        ''' <summary>
        ''' Pairs each face's own bounding box with its revolved data, in the order the faces were
        ''' added, parallel to Faces.
        ''' </summary>
        Private _FacesData As New List(Of KeyValuePair(Of ESPBOUNDINGBOX, SolidAnalysis.FaceRevolvedData))
        Public ReadOnly Property FacesData As List(Of KeyValuePair(Of ESPBOUNDINGBOX, SolidAnalysis.FaceRevolvedData))
            Get
                Return _FacesData
            End Get
        End Property

        Private _MaximumUFace As EspritSolids.SolidFace
        Public ReadOnly Property MaximumUFace As EspritSolids.SolidFace
            Get
                Return _MaximumUFace
            End Get
        End Property

        Private _MinimumUFace As EspritSolids.SolidFace
        Public ReadOnly Property MinimumUFace As EspritSolids.SolidFace
            Get
                Return _MinimumUFace
            End Get
        End Property

        ''' <summary>
        ''' Set only during the first GetTurningProfileMatrix call. It stays False before that call.
        ''' </summary>
        Private _ProfileMatrixReversed As Boolean
        Public ReadOnly Property ProfileMatrixReversed As Boolean
            Get
                Return _ProfileMatrixReversed
            End Get
        End Property

        ''' <summary>
        ''' Cache flag. Both Add overloads clear it, so the next read recomputes over the enlarged
        ''' face set.
        ''' </summary>
        Private minimumInsideDiameterCalculated As Boolean
        Private _MinimumInsideDiameter As Double?
        ''' <summary>
        ''' Will check FacesData and possibly extract the minimum inside diameter. 
        ''' Value stored so it is calculated only once.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property MinimumInsideDiameter() As Double?
            Get
                If Not minimumInsideDiameterCalculated Then

                    Dim minimalDiameterPairs As IEnumerable(Of KeyValuePair(Of ESPBOUNDINGBOX, FaceRevolvedData))

                    ' Only inward-facing faces with a positive diameter count as inside diameters.
                    ' For example, inward faces of 20 and 12 plus an outward face of 8 give 12.
                    minimalDiameterPairs = FacesData.Where(Function(item) Not item.Value.IsNormalOut AndAlso item.Value.MaximumDiameterAlong > 0)

                    ' If no face qualifies, the result stays Nothing rather than zero.
                    If minimalDiameterPairs.Any Then
                        _MinimumInsideDiameter = minimalDiameterPairs.Select(Function(item) item.Value.MaximumDiameterAlong).Min
                    End If
                    minimumInsideDiameterCalculated = True
                End If
                Return _MinimumInsideDiameter
            End Get
        End Property

        ''' <summary>
        ''' Axial length of the group, measured along the box X range. For example, MinPointx -5 and
        ''' MaxPointx 15 give 20.
        ''' </summary>
        Public ReadOnly Property Depth As Double
            Get
                Return Math.Abs(BoundingBox.MaxPointx - BoundingBox.MinPointx)
            End Get
        End Property

        Public Sub Add(ByVal otherBoundingBoxCombo As BoundingBoxCombo)
            With otherBoundingBoxCombo
                'check maximum and minimum u
                If .BoundingBox.MaxPointx > _BoundingBox.MaxPointx Then
                    ' The extremity checks compare against the box before it is combined below;
                    ' doing them afterwards would compare against the already widened box. On a
                    ' tie the existing face is kept.
                    _MaximumUFace = .MaximumUFace
                End If
                If .BoundingBox.MinPointx < _BoundingBox.MinPointx Then
                    _MinimumUFace = .MinimumUFace
                End If
                ' Add the boundingbox
                _BoundingBox = BoundingBoxUtilities.Combine(_BoundingBox, .BoundingBox)
                ' Add the FeatureFace into the list
                Faces.AddRange(.Faces)
                ' The merged combo's lists are appended. The caller removes that combo from its
                ' own list afterwards.
                FacesData.AddRange(.FacesData)
            End With
            minimumInsideDiameterCalculated = False
        End Sub

        ''' <summary>
        ''' Same extremity bookkeeping as the combo overload, applied to a single face. For example,
        ''' with a current X range of [0, 10] and a face spanning [5, 12], the face becomes
        ''' MaximumUFace while MinimumUFace stays unchanged.
        ''' </summary>
        Public Sub Add(ByVal faceBoundingBox As ESPBOUNDINGBOX, ByVal data As FaceRevolvedData)
            'check maximum and minimum u
            If faceBoundingBox.MaxPointx > _BoundingBox.MaxPointx Then
                _MaximumUFace = data.SolidFace
            End If
            If faceBoundingBox.MinPointx < _BoundingBox.MinPointx Then
                _MinimumUFace = data.SolidFace
            End If
            ' Add the boundingbox
            _BoundingBox = BoundingBoxUtilities.Combine(_BoundingBox, faceBoundingBox)
            ' Add the FeatureFace into the list
            Faces.Add(data.SolidFace)
            FacesData.Add(New KeyValuePair(Of ESPBOUNDINGBOX, SolidAnalysis.FaceRevolvedData)(faceBoundingBox, data))
            minimumInsideDiameterCalculated = False
        End Sub

        ''' <summary>
        ''' Finds the loop of the face that reaches furthest along X and returns the averaged
        ''' normals of the faces around that loop. Index 0 reads each loop box's minimum corner and
        ''' index 1 its maximum corner.
        ''' </summary>
        Private Function GetExtrimityAverageNormal(extremityFace As SolidFace, extremityIndex As Integer) As EspritGeometry.ComVector
            Dim solidLoops As List(Of SolidLoop) = extremityFace.SolidLoops.Cast(Of SolidLoop).ToList()
            ' Each loop's box is taken in this combo's matrix frame, so its X values are
            ' comparable with the combo's BoundingBox.
            Dim solidLoopBoundingBoxes As List(Of IComPoint()) = solidLoops.Select(Of IComPoint())(Function(item) SolidEntityUtilities.GetBoundingBox(AddressOf item.Box, matrix)).ToList
            Dim boundingBoxExtremityEntries = solidLoopBoundingBoxes.Select(Function(loopBox) loopBox(extremityIndex).X)
            Dim extremityValue As Double
            ' At the minimum end the smallest X wins, and at the maximum end the largest.
            extremityValue = If(extremityIndex = 0, boundingBoxExtremityEntries.Min(), boundingBoxExtremityEntries.Max())
            ' The match is exact because extremityValue was read from these same entries, so the
            ' first loop holding that value is found.
            Dim extremityBoundingBoxIndex As Integer = solidLoopBoundingBoxes.FindIndex(Function(loopBox) loopBox(extremityIndex).X = extremityValue)
            Dim extremitySolidLoop As SolidLoop = solidLoops(extremityBoundingBoxIndex)
            Dim normals = SolidEntityUtilities.GetNormals(extremitySolidLoop.AdjacentSolidFaces.Cast(Of SolidFace)(), 50D, 50D)
            ' The averaged global normal is expressed in the local frame of matrix, so its X sign
            ' can be compared with the axis direction.
            Return ComGeometryUtilities.LocalVector(ComGeometryUtilities.AverageVector(normals), matrix)
        End Function

        ''' <summary>
        ''' Returns 1 or -1 when the sampled normals of all faces point the same way along local X.
        ''' When they are mixed, or all within tolerance of zero, the extremity normals decide the
        ''' result, which can also be 0.
        ''' </summary>
        Public Function GetNormalsGeneralDirectionX() As Integer
            Dim normals = SolidEntityUtilities.GetNormals(Faces, 50D, 50D)
            Dim localNormals As IEnumerable(Of EspritGeometryBase.IComVector) = ComGeometryUtilities.LocalVectors(normals, Me.matrix)
            Dim anyLocalNormalsNegativeX As Boolean = localNormals.Any(Function(normal) SystemToleranceProvider.DefaultSystemTolerance.LessThanZero(normal.X))
            Dim anyLocalNormalsPositiveX As Boolean = localNormals.Any(Function(normal) SystemToleranceProvider.DefaultSystemTolerance.GreaterThanZero(normal.X))
            ' Normals whose X is within tolerance of zero count as neither positive nor negative,
            ' so they never spoil a clear direction.
            If anyLocalNormalsPositiveX AndAlso Not anyLocalNormalsNegativeX Then
                Return 1
            ElseIf anyLocalNormalsNegativeX AndAlso Not anyLocalNormalsPositiveX Then
                Return -1
            Else
                ' Index 1 reads the maximum X corner of the MaximumUFace loops, and index 0 the
                ' minimum corner of the MinimumUFace loops.
                Dim maximumUExtremityAverageNormal As ComVector = GetExtrimityAverageNormal(MaximumUFace, 1)
                Dim minimumUExtremityAverageNormal As ComVector = GetExtrimityAverageNormal(MinimumUFace, 0)
                Dim normalsXDirectionSignumMaximumU As Integer = Math.Sign(maximumUExtremityAverageNormal.X)
                Dim normalsXDirectionSignumMinimumU As Integer = Math.Sign(minimumUExtremityAverageNormal.X)
                ' Equal signs, or a zero at the minimum end, return the maximum-end sign. A zero
                ' at the maximum end returns the minimum-end sign. Opposite non-zero signs give 1
                ' when the maximum end is positive, otherwise 0. For example, max 1 and min -1
                ' give 1, while max -1 and min 1 give 0.
                Return If(normalsXDirectionSignumMaximumU = normalsXDirectionSignumMinimumU OrElse normalsXDirectionSignumMinimumU = 0, normalsXDirectionSignumMaximumU, If(normalsXDirectionSignumMaximumU = 0, normalsXDirectionSignumMinimumU, If(normalsXDirectionSignumMaximumU > 0, normalsXDirectionSignumMaximumU, 0)))
            End If
        End Function

        ''' <summary>
        ''' Built once on the first call and then returned unchanged, so a reference point passed on
        ''' a later call has no effect.
        ''' </summary>
        Private turningProfileMatrix As ComMatrix
        ''' <summary>
        ''' Will return the initialized (or new) profile matrix to use along the entire 
        ''' </summary>
        ''' <param name="referenceComPoint">Should be provided for the first occurence and NOT for subsequent calls.</param>
        ''' <returns>Copy of the base matrix with origin at the bounding box extremity closest to the referencePoint's, Z aligned with the axis.</returns>
        ''' <remarks></remarks>
        Public Function GetTurningProfileMatrix(Optional referenceComPoint As IComPoint = Nothing) As ComMatrix

            If turningProfileMatrix IsNot Nothing Then
                Return turningProfileMatrix
            End If

            ' The two axis end points are built from the matrix origin and U direction at the
            ' box's X bounds.
            Dim maxComPoint As ComPoint = ComGeometryUtilities.GetComPoint(matrix.P, matrix.U, BoundingBox.MaxPointx)
            Dim minComPoint As ComPoint = ComGeometryUtilities.GetComPoint(matrix.P, matrix.U, BoundingBox.MinPointx)

            ' Create a line along the UAxis, passing through the center of the revolved faceBBox
            _AxisSegment = ComGeometryUtilities.GetComSegment(maxComPoint, minComPoint)
            Dim axisLine As ComLine = ComGeometryUtilities.GetComLine(AxisSegment)

            ' Without a reference point the origin is used for both the projection test and the
            ' distance comparison.
            If referenceComPoint Is Nothing Then
                referenceComPoint = ComGeometryUtilities.ComOrigin
            End If

            Dim minimumToReferenceDistance As Double = ComGeometryUtilities.Distance2Points(referenceComPoint, minComPoint)
            Dim maximumToReferenceDistance As Double = ComGeometryUtilities.Distance2Points(referenceComPoint, maxComPoint)

            Dim minimumDistanceData As MinimumDistanceData = Nothing

            Dim axisLineVirtualLine As Esprit.Line = ComConversionUtilities.ConvertToVirtualLine(axisLine)
            Dim actualRecognitionProcessPointParameter As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoint(referenceComPoint)
            ' The reference point is projected onto the infinite axis line. If no projection is
            ' found, orientation falls back to the distance comparison.
            If MinimumDistanceUtilities.TryGetMinimumDistanceData(axisLineVirtualLine, actualRecognitionProcessPointParameter, minimumDistanceData) Then
                Dim closestPoint As IComPoint = minimumDistanceData.Item1.Point
                ' A projection beyond the segment means the reference lies past one end. The
                ' matrix is reversed when the reference is nearer the maximum end; for example,
                ' distances of 30 to the minimum end and 10 to the maximum end give True.
                If Not ComGeometryUtilities.IsPointOn(AxisSegment, closestPoint) Then
                    _ProfileMatrixReversed = minimumToReferenceDistance > maximumToReferenceDistance
                Else
                    ' A reference alongside the segment cannot choose an end, so the normals
                    ' decide. A result of 1 leaves the matrix unreversed.
                    Dim normalsXDirectionSignum As Integer = GetNormalsGeneralDirectionX()
                    If normalsXDirectionSignum = -1 Then
                        _ProfileMatrixReversed = True
                    ElseIf normalsXDirectionSignum = 0 Then
                        'try to orient by refinement at the extremities of the entire face
                        _ProfileMatrixReversed = minimumToReferenceDistance > maximumToReferenceDistance
                    End If
                End If
            Else
                _ProfileMatrixReversed = minimumToReferenceDistance > maximumToReferenceDistance
            End If

            'Work with a COPY of the face's initial matrix.
            turningProfileMatrix = CType(matrix.Clone, ComMatrix)

            ' When reversed, the origin moves to the minimum end and U flips, so the profile runs
            ' from the opposite end of the axis than in the unreversed case.
            If _ProfileMatrixReversed Then
                With turningProfileMatrix
                    'Set the minimum point as origin of the matrix (only necessary for the calculations)
                    .P = minComPoint
                    'Rotate the matrix on the V Axis on 180 Degrees
                    .U.Reverse()
                    .W.Reverse()
                End With
            Else
                'Set the maximum point as origin of the matrix (only necessary for the calculations)
                turningProfileMatrix.P = maxComPoint
            End If

            ' The cached clone is returned itself, not a copy, so changes a caller makes to it are
            ' seen by every later call.
            Return turningProfileMatrix

        End Function

    End Class

End Class
