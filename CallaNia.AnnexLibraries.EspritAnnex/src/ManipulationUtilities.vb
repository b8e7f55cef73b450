Imports EspritGeometryBase
Imports EspritGeometry
Imports EspritConstants

Public Class ManipulationUtilities
    ''' <summary>
    ''' Generates a translation vector by subtracting <paramref name="fromPoint"/> from <paramref
    ''' name="toPoint"/>.
    ''' </summary>
    ''' <param name="fromPoint">Start of translation vector.</param>
    ''' <param name="toPoint">End of translation vector.</param>
    ''' <returns>The translation vector.</returns>
    Public Shared Function GetTranslator(fromPoint As IComPoint, toPoint As IComPoint) As ComVector
        With toPoint
            ' The vector points from fromPoint to toPoint. Example: from (1,2,3) to (4,6,3)
            ' gives (3,4,0); swapping the arguments negates it.
            Return GetTranslator(.X - fromPoint.X, .Y - fromPoint.Y, .Z - fromPoint.Z)
        End With
    End Function

    ''' <summary>
    ''' Generates a translation vector from the model origin to <paramref name="point"/>.
    ''' </summary>
    ''' <param name="point">End of translation vector.</param>
    ''' <returns>The translation vector.</returns>
    Public Shared Function GetTranslator(point As IComPoint) As ComVector
        With point
            ' The point's coordinates are used as they are, which equals the vector from
            ' (0,0,0) to the point.
            Return ManipulationUtilities.GetTranslator(.X, .Y, .Z)
        End With
    End Function

    ''' <summary>
    ''' Generates a translation vector from <paramref name="comSegment"/>'s <see
    ''' cref="IComSegment.StartPoint"/> to its <see cref="IComSegment.EndPoint"/>.
    ''' </summary>
    ''' <param name="comSegment">The source line segment.</param>
    ''' <returns>The translation vector.</returns>
    Public Shared Function GetTranslator(comSegment As IComSegment) As ComVector
        With comSegment
            ' The direction follows the segment from start to end. A reversed segment gives
            ' the negated vector.
            Return GetTranslator(.StartPoint, .EndPoint)
        End With
    End Function

    ''' <summary>
    ''' Generates a translation vector from the three passed coordinates.
    ''' </summary>
    ''' <param name="X">The translation vector's X coordinate.</param>
    ''' <param name="Y">The translation vector's Y coordinate.</param>
    ''' <param name="Z">The translation vector's Z coordinate.</param>
    ''' <returns>The translation vector.</returns>
    Public Shared Function GetTranslator(X As Double, Y As Double, Z As Double) As ComVector
        ' A new vector is built on each call, so changing one result does not affect another.
        Return New ComVector With {.X = X, .Y = Y, .Z = Z}
    End Function

    ''' <summary>
    ''' Manipulates <paramref name="comGeoBaseObject"/> by the geometric <paramref
    ''' name="matrix"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to manipulate.</param>
    ''' <param name="matrix">The geometric matrix.</param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function ManipulateByMatrix(Of T As ComGeoBase)(comGeoBaseObject As T, matrix As IComMatrix, Optional createCopy As Boolean = False) As T
        ' Reassigning the parameter makes the remaining steps act on the clone. The caller's
        ' object is left unchanged, and the clone is what gets returned.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(Of T)(comGeoBaseObject)

        ' The cast throws if the object does not implement IManipulation. When createCopy is
        ' True, that happens after the clone has already been made.
        With CType(comGeoBaseObject, IManipulation)
            .ManipulateByMatrix(matrix, False)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Manipulates <paramref name="comGeoBaseObjects"/> by the geometric <paramref
    ''' name="matrix"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObjects"/>.</typeparam>
    ''' <param name="comGeoBaseObjects">The objects to manipulate.</param>
    ''' <param name="matrix">The geometric matrix.</param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise copies of <paramref name="comGeoBaseObjects"/>.
    ''' </returns>
    Public Shared Function ManipulateByMatrix(Of T As ComGeoBase)(comGeoBaseObjects As IEnumerable(Of T), matrix As IComMatrix, Optional createCopies As Boolean = False) As IEnumerable(Of T)
        If createCopies Then
            ' Select is deferred. Nothing is cloned or transformed until the result is
            ' enumerated, and every enumeration clones and transforms again, giving new
            ' objects each time. Call ToList on the result when the same copies must be
            ' reused.
            Return comGeoBaseObjects.Select(Function(item) ManipulationUtilities.ManipulateByMatrix(item, matrix, True))
        Else
            ' ToList forces the work to run now, because IEnumerable has no ForEach. The input
            ' sequence itself is returned, so the changes are visible only if that sequence
            ' yields the same objects when enumerated again. A deferred query that builds new
            ' objects would hand back untransformed ones. An item that throws leaves the
            ' earlier items already changed.
            comGeoBaseObjects.ToList().ForEach(Sub(item) ManipulationUtilities.ManipulateByMatrix(item, matrix, False))
            Return comGeoBaseObjects
        End If
    End Function

    ''' <summary>
    ''' Mirrors <paramref name="comGeoBaseObject"/> by the geometric <paramref name="matrix"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to mirror.</param>
    ''' <param name="matrix">The geometric matrix.</param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Mirror(Of T As ComGeoBase)(comGeoBaseObject As T, matrix As IComMatrix, Optional createCopy As Boolean = False) As T
        ' Reassigning the parameter makes the mirror act on the clone, and the caller's object
        ' stays unchanged.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(Of T)(comGeoBaseObject)

        With CType(comGeoBaseObject, IManipulation)
            .Mirror(matrix, False)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Mirrors <paramref name="comGeoBaseObjects"/> by the geometric <paramref name="matrix"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObjects"/>.</typeparam>
    ''' <param name="comGeoBaseObjects">The objects to mirror.</param>
    ''' <param name="matrix">The geometric matrix.</param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise copies of <paramref name="comGeoBaseObjects"/>.
    ''' </returns>
    Public Shared Function Mirror(Of T As ComGeoBase)(comGeoBaseObjects As IEnumerable(Of T), matrix As IComMatrix, Optional createCopies As Boolean = False) As IEnumerable(Of T)
        If createCopies Then
            ' This is deferred as in ManipulateByMatrix. Mirroring runs only on enumeration
            ' and repeats with new clones on each enumeration.
            Return comGeoBaseObjects.Select(Function(item) ManipulationUtilities.Mirror(item, matrix, True))
        Else
            ' This runs eagerly and returns the input sequence itself. Items before a failing
            ' one stay mirrored.
            comGeoBaseObjects.ToList().ForEach(Sub(item) ManipulationUtilities.Mirror(item, matrix, False))
            Return comGeoBaseObjects
        End If
    End Function

    ''' <summary>
    ''' Rotates <paramref name="comGeoBaseObject"/> around the model's Z-axis.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to rotate.</param>
    ''' <param name="angle">The rotation angle.</param>
    ''' <param name="createCopy">
    ''' If True, generates and rotates a copy of <paramref name="comGeoBaseObject"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Rotate(Of T As ComGeoBase)(comGeoBaseObject As T, angle As Double, Optional createCopy As Boolean = False) As T
        ' ComZAxis is used as the rotation axis, and all rotation goes through the axis
        ' overload below.
        Return Rotate(comGeoBaseObject, ComGeometryUtilities.ComZAxis, angle, createCopy)
    End Function

    ''' <summary>
    ''' Rotates <paramref name="comGeoBaseObject"/> around <paramref name="rotationAxis"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to rotate.</param>
    ''' <param name="rotationAxis">The rotation axis.</param>
    ''' <param name="angle">The rotation angle.</param>
    ''' <param name="createCopy">
    ''' If True, generates and rotates a copy of <paramref name="comGeoBaseObject"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Rotate(Of T As ComGeoBase)(comGeoBaseObject As T, rotationAxis As IComLine, angle As Double, Optional createCopy As Boolean = False) As T
        ' Reassigning the parameter makes the rotation act on the clone, and the caller's
        ' object stays unchanged.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(Of T)(comGeoBaseObject)

        With CType(comGeoBaseObject, IManipulation)
            .Rotate(rotationAxis, angle, False)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Rotates <paramref name="comGeoBaseObjects"/> around the model's Z-axis.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObjects"/>.</typeparam>
    ''' <param name="comGeoBaseObjects">The objects to rotate.</param>
    ''' <param name="angle">The rotation angle.</param>
    ''' <param name="createCopies">
    ''' If True, generates and rotates copies of <paramref name="comGeoBaseObjects"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise a copies of <paramref name="comGeoBaseObjects"/>.
    ''' </returns>
    Public Shared Function Rotate(Of T As ComGeoBase)(comGeoBaseObjects As IEnumerable(Of T), angle As Double, Optional createCopies As Boolean = False) As IEnumerable(Of T)
        ' ComZAxis is used as the axis, and the work is done by the collection overload below.
        Return ManipulationUtilities.Rotate(comGeoBaseObjects, ComGeometryUtilities.ComZAxis, angle, createCopies)
    End Function

    ''' <summary>
    ''' Rotates <paramref name="comGeoBaseObjects"/> around <paramref name="rotationAxis"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObjects"/>.</typeparam>
    ''' <param name="comGeoBaseObjects">The objects to rotate.</param>
    ''' <param name="rotationAxis">The rotation axis.</param> <param name="createCopies">
    ''' If True, generates and rotates copies of <paramref name="comGeoBaseObjects"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise a copies of <paramref name="comGeoBaseObjects"/>.
    ''' </returns>
    Public Shared Function Rotate(Of T As ComGeoBase)(comGeoBaseObjects As IEnumerable(Of T), rotationAxis As IComLine, angle As Double, Optional createCopies As Boolean = False) As IEnumerable(Of T)
        If createCopies Then
            ' This is deferred. Rotated copies are made on each enumeration of the result, and
            ' none are made if it is never enumerated.
            Return comGeoBaseObjects.Select(Function(item) ManipulationUtilities.Rotate(item, rotationAxis, angle, True))
        Else
            ' This runs eagerly and returns the input sequence itself. Items before a failing
            ' one stay rotated.
            comGeoBaseObjects.ToList().ForEach(Sub(item) ManipulationUtilities.Rotate(item, rotationAxis, angle, False))
            Return comGeoBaseObjects
        End If
    End Function

    ''' <summary>
    ''' Scales <paramref name="comGeoBaseObjects"/> uniformly by <paramref name="factor"/>
    ''' around the model origin.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObjects"/>.</typeparam>
    ''' <param name="comGeoBaseObjects">The objects to scale.</param>
    ''' <param name="factor">The scaling factor.</param> <param name="createCopies">
    ''' If True, scales copies of <paramref name="comGeoBaseObjects"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise a copies of <paramref name="comGeoBaseObjects"/>.
    ''' </returns>
    Public Shared Function Scale(Of T As ComGeoBase)(comGeoBaseObjects As IEnumerable(Of T), factor As Double, Optional createCopies As Boolean = False) As IEnumerable(Of T)
        ' ComOrigin is used as the scaling center, and the work is done by the overload below.
        Return ManipulationUtilities.Scale(comGeoBaseObjects, ComGeometryUtilities.ComOrigin, factor, createCopies)
    End Function

    ''' <summary>
    ''' Scales <paramref name="comGeoBaseObjects"/> uniformly by <paramref name="factor"/>
    ''' around <paramref name="scaleCenter"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObjects"/>.</typeparam>
    ''' <param name="comGeoBaseObjects">The objects to scale.</param>
    ''' <param name="scaleCenter">The scaling center.</param>
    ''' <param name="factor">The scaling factor.</param>
    ''' <param name="createCopies">
    ''' If True, scales copies of <paramref name="comGeoBaseObjects"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise a copies of <paramref name="comGeoBaseObjects"/>.
    ''' </returns>
    Public Shared Function Scale(Of T As ComGeoBase)(comGeoBaseObjects As IEnumerable(Of T), scaleCenter As IComPoint, factor As Double, Optional createCopies As Boolean = False) As IEnumerable(Of T)
        If createCopies Then
            ' This is deferred. Scaled copies are made on each enumeration of the result, and
            ' none are made if it is never enumerated.
            Return comGeoBaseObjects.Select(Function(item) ManipulationUtilities.Scale(item, scaleCenter, factor, True))
        Else
            ' This runs eagerly and returns the input sequence itself. Items before a failing
            ' one stay scaled.
            comGeoBaseObjects.ToList().ForEach(Sub(item) ManipulationUtilities.Scale(item, scaleCenter, factor, False))
            Return comGeoBaseObjects
        End If
    End Function

    ''' <summary>
    ''' Scales <paramref name="comGeoBaseObject"/> uniformly by <paramref name="factor"/>
    ''' around the model origin.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to scale.</param>
    ''' <param name="factor">The scaling factor.</param>
    ''' <param name="createCopy">
    ''' If True, scales a copy of <paramref name="comGeoBaseObject"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Scale(Of T As ComGeoBase)(comGeoBaseObject As T, factor As Double, Optional createCopy As Boolean = False) As T
        ' ComOrigin is used as the scaling center.
        Return Scale(comGeoBaseObject, ComGeometryUtilities.ComOrigin, factor, createCopy)
    End Function

    ''' <summary>
    ''' Scales <paramref name="comGeoBaseObject"/> uniformly by <paramref name="factor"/>
    ''' around <paramref name="scaleCenter"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to scale.</param>
    ''' <param name="scaleCenter">The scaling center.</param>
    ''' <param name="factor">The scaling factor.</param>
    ''' <param name="createCopy">
    ''' If True, scales a copy of <paramref name="comGeoBaseObject"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Scale(Of T As ComGeoBase)(comGeoBaseObject As T, scaleCenter As IComPoint, factor As Double, Optional createCopy As Boolean = False) As T
        ' Reassigning the parameter makes the scaling act on the clone, and the caller's
        ' object stays unchanged.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(Of T)(comGeoBaseObject)

        With CType(comGeoBaseObject, IManipulation)
            .Scale(scaleCenter, factor, False)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' This method will scale a generic geometric object based on the factors given.
    ''' </summary>
    ''' <typeparam name="T">The geometric object to scale</typeparam>
    ''' <param name="comGeoBaseObject">The reference to the generic geometric object</param>
    ''' <param name="ScaleXYZCenter">The point where the scaling centered.</param>
    ''' <param name="factorX">: The scale factor in the x direction</param>
    ''' <param name="factorY">: The scale factor in the y direction</param>
    ''' <param name="factorZ">: The scale factor in the z direction</param>
    ''' <returns>The scaled object.</returns>
    Public Shared Function ScaleXYZ(Of T As ComGeoBase)(comGeoBaseObject As T, ScaleXYZCenter As IComPoint,
                                                        factorX As Double, factorY As Double, factorZ As Double) As T


        ' This overload has no copy option. It always changes the passed object and returns
        ' that same reference.
        With CType(comGeoBaseObject, IManipulation)
            .ScaleXYZ(ScaleXYZCenter, factorX, factorY, factorZ)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Mirrors <paramref name="comGeoBaseObject"/> around straight <paramref
    ''' name="symmetryLine"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to mirror.</param>
    ''' <param name="symmetryLine">The mirror line.</param>
    ''' <param name="createCopy">
    ''' If True, mirrors a copy of <paramref name="comGeoBaseObject"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Symmetry(Of T As ComGeoBase)(comGeoBaseObject As T, symmetryLine As IComLine, Optional createCopy As Boolean = False) As T
        ' Reassigning the parameter makes the mirror act on the clone, and the caller's object
        ' stays unchanged.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(Of T)(comGeoBaseObject)

        With CType(comGeoBaseObject, IManipulation)
            .SymmetryByLine(symmetryLine, False)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Mirrors <paramref name="comGeoBaseObject"/> around a <paramref
    ''' name="symmetryPoint"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to mirror.</param>
    ''' <param name="symmetryPoint">The mirror point.</param>
    ''' <param name="createCopy">
    ''' If True, mirrors a copy of <paramref name="comGeoBaseObject"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Symmetry(Of T As ComGeoBase)(comGeoBaseObject As T, symmetryPoint As IComPoint, Optional createCopy As Boolean = False) As T
        ' Reassigning the parameter makes the mirror act on the clone, and the caller's object
        ' stays unchanged.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(Of T)(comGeoBaseObject)

        With CType(comGeoBaseObject, IManipulation)
            .SymmetryByPoint(symmetryPoint, False)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Translates <paramref name="comGeoBaseObject"/> by <paramref
    ''' name="translationVector"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObject"/>.</typeparam>
    ''' <param name="comGeoBaseObject">The object to translate.</param>
    ''' <param name="translationVector">The translation vector.</param>
    ''' <param name="createCopy">
    ''' If True, translates a copy of <paramref name="comGeoBaseObject"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObject"/> if <paramref name="createCopy"/> is <c>False</c>.
    ''' Otherwise a copy of <paramref name="comGeoBaseObject"/>.
    ''' </returns>
    Public Shared Function Translate(Of T As ComGeoBase)(comGeoBaseObject As T, translationVector As IComVector, Optional createCopy As Boolean = False) As T
        ' Reassigning the parameter makes the translation act on the clone, and the caller's
        ' object stays unchanged.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(Of T)(comGeoBaseObject)

        With CType(comGeoBaseObject, IManipulation)
            .Translate(translationVector, False)
        End With

        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Translates <paramref name="comGeoBaseObjects"/> by <paramref
    ''' name="translationVector"/>.
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeoBaseObjects"/>.</typeparam>
    ''' <param name="comGeoBaseObjects">The objects to translate.</param>
    ''' <param name="translationVector">The translation vector.</param>
    ''' <param name="createCopies">
    ''' If True, translates copies of <paramref name="comGeoBaseObjects"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBaseObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise a copies of <paramref name="comGeoBaseObjects"/>.
    ''' </returns>
    Public Shared Function Translate(Of T As ComGeoBase)(comGeoBaseObjects As IEnumerable(Of T), translationVector As IComVector, Optional createCopies As Boolean = False) As IEnumerable(Of T)
        If createCopies Then
            ' This is deferred. Translated copies are made on each enumeration of the result,
            ' and none are made if it is never enumerated.
            Return comGeoBaseObjects.Select(Function(item) ManipulationUtilities.Translate(item, translationVector, True))
        Else
            ' This runs eagerly and returns the input sequence itself. Items before a failing
            ' one stay translated.
            comGeoBaseObjects.ToList().ForEach(Sub(item) ManipulationUtilities.Translate(item, translationVector, False))
            Return comGeoBaseObjects
        End If
    End Function

    ''' <summary>
    ''' Moves <paramref name="comGeometryElements"/> into the orientation and/or position
    ''' represented by <paramref name="referenceMatrix"/>.
    ''' Ensures the objects' X Y Z vectors are identical to those of <paramref
    ''' name="referenceMatrix"/>.
    ''' <para>If <paramref name="referenceMatrix"/>.P != {0,0,0}, the objects will end up at
    ''' that location.</para>
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeometryElements"/>.</typeparam>
    ''' <param name="comGeometryElements">The objects to manipulate.</param>
    ''' <param name="referenceMatrix">The geometric matrix.</param>
    ''' <returns>
    ''' The objects, aligned to <paramref name="referenceMatrix"/>.
    ''' <para>Note: This method manipulates <paramref name="comGeometryElements"/> in place and
    ''' returns a reference to these objects for convenience.</para>
    ''' </returns>
    Public Shared Function AlignTo(Of T As ComGeoBounded)(comGeometryElements As IEnumerable(Of T), referenceMatrix As IComMatrix) As IEnumerable(Of T)
        ' The matrix's own P serves as the reference point, so the translator computed in the
        ' three-argument overload moves the objects to P. When IsXYZ is false for the matrix, that
        ' overload also clears P on the caller's matrix.
        Return AlignTo(comGeometryElements, referenceMatrix, referenceMatrix.P)
    End Function

    ''' <summary>
    ''' Moves <paramref name="comGeometryElements"/> into the orientation and/or to
    ''' <paramref name="referencePoint"/> as represented by <paramref name="referenceMatrix"/>.
    ''' <para>If <paramref name="referencePoint"/> is <c>Nothing</c>, the objects are
    ''' manipulated by <paramref name="referenceMatrix"/> at their current position.</para>
    ''' <para> If <paramref name="referencePoint"/> is identical to <paramref
    ''' name="referenceMatrix"/>.P, the method will yield the same result as calling <see
    ''' cref="ManipulateByMatrix(Of
    ''' T)(System.Collections.Generic.IEnumerable(Of T), IComMatrix, Boolean)"/>
    ''' with the same arguments.</para>
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeometryElements"/>.</typeparam>
    ''' <param name="comGeometryElements">The objects to manipulate.</param>
    ''' <param name="referenceMatrix">The geometric matrix.</param>
    ''' <param name="referencePoint">The point of translation.</param>
    ''' <returns>
    ''' <paramref name="comGeometryElements"/>.
    ''' <para>Note: This method manipulates <paramref name="comGeometryElements"/> in place and
    ''' returns a reference to these objects for convenience.</para>
    ''' </returns>
    Public Shared Function AlignTo(Of T As ComGeoBounded)(comGeometryElements As IEnumerable(Of T), referenceMatrix As IComMatrix, referencePoint As IComPoint) As IEnumerable(Of T)
        ' Without a reference point, the whole matrix, position included, is applied, and the
        ' matrix is left unchanged.
        If referencePoint Is Nothing Then
            Return ManipulateByMatrix(comGeometryElements, referenceMatrix, False)
        End If

        ' The translator runs from the origin to referencePoint. Example: referencePoint at
        ' (15,5,0) gives a translator of (15,5,0).
        Dim translator As ComVector = ManipulationUtilities.GetTranslator(referencePoint)
        ' When IsXYZ holds for the matrix, only the translation is applied, and the matrix is
        ' neither applied nor modified.
        If ComGeometryUtilities.IsXYZ(referenceMatrix) Then
            ' Each element is cast to IManipulation as the loop reaches it. A failing cast
            ' throws after the earlier elements have already been moved, and those moves are
            ' not undone.
            For Each elem As IManipulation In comGeometryElements
                elem.Translate(translator, False)
            Next
        Else
            ' This overwrites P on the caller's matrix object, so after the call
            ' referenceMatrix no longer carries its position. The translator does not depend
            ' on P, so it is unaffected.
            referenceMatrix.P = ComGeometryUtilities.ComOrigin
            For Each elem As IManipulation In comGeometryElements
                ' The matrix, now without its position, changes orientation only, and the
                ' translation follows it. Translating first and then applying the matrix would
                ' turn the offset as well, so the objects would not end up at referencePoint.
                elem.ManipulateByMatrix(referenceMatrix, False)
                elem.Translate(translator, False)
            Next
        End If

        Return comGeometryElements
    End Function

    ''' <summary>
    ''' Moves <paramref name="comGeometryElements"/> into the orientation and/or position
    ''' represented by <paramref name="referenceMatrix"/>. <para>Ensures the objects' X Y Z
    ''' vectors are identical to those of <paramref name="referenceMatrix"/>.</para>
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeometryElements"/>.</typeparam>
    ''' <param name="comGeometryElements">The objects to manipulate.</param>
    ''' <param name="referenceMatrix">The geometric matrix.</param>
    ''' <param name="createCopies">
    ''' If <c>True</c>, copies of <paramref name="comGeometryElements"/> will be transformed,
    ''' and the transformation results will be returned. If <c>False</c>, the objects in <paramref name="comGeometryElements"/> will be transformed in place.
    ''' </param>
    ''' <returns>The transformation result.</returns>
    Public Shared Function AlignTo(Of T As ComGeoBounded)(comGeometryElements As IEnumerable(Of T), referenceMatrix As IComMatrix, createCopies As Boolean) As IEnumerable(Of T)
        ' Cloning happens before alignment, so only the copies are transformed. The matrix is
        ' still the caller's, though, and may have its P cleared.
        If createCopies Then comGeometryElements = ComGeometryUtilities.Clone(Of T)(comGeometryElements)
        ' This goes through the overload that uses referenceMatrix.P as the reference point.
        Return AlignTo(comGeometryElements, referenceMatrix)
    End Function

    ''' <summary>
    ''' Moves <paramref name="comGeometryElements"/> into the orientation and/or
    ''' <paramref name="referencePoint"/> as represented by <paramref name="referenceMatrix"/>.
    ''' <para>If <paramref name="referencePoint"/> is <c>Nothing</c>, the objects are
    ''' manipulated by <paramref name="referenceMatrix"/> at their current position.</para>
    ''' <para> If <paramref name="referencePoint"/> is identical to <paramref
    ''' name="referenceMatrix"/>.P, the method will yield the same result as calling <see
    ''' cref="ManipulateByMatrix(Of
    ''' T)(System.Collections.Generic.IEnumerable(Of T), IComMatrix, Boolean)"/>
    ''' with the same arguments.</para>
    ''' </summary>
    ''' <typeparam name="T">The type of <paramref name="comGeometryElements"/>.</typeparam>
    ''' <param name="comGeometryElements">The objects to manipulate.</param>
    ''' <param name="referenceMatrix">The geometric matrix.</param>
    ''' <param name="createCopies">
    ''' If the value is <c>True</c>, copies of <paramref name="comGeometryElements"/> will be
    ''' transformed, and the transformation results will be returned. If <c>False</c>, the objects in <paramref name="comGeometryElements"/> will be transformed in place.
    ''' </param>
    ''' <param name="referencePoint">The point of translation.</param>
    ''' <returns>
    ''' <paramref name="comGeometryElements"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise copies of <paramref name="comGeometryElements"/>.
    ''' </returns>
    Public Shared Function AlignTo(Of T As ComGeoBounded)(comGeometryElements As IEnumerable(Of T), referenceMatrix As IComMatrix, createCopies As Boolean, Optional referencePoint As IComPoint = Nothing) As IEnumerable(Of T)
        ' When referencePoint is left as Nothing, the objects are manipulated by the full
        ' matrix, position included, and the matrix is not modified.
        If createCopies Then comGeometryElements = ComGeometryUtilities.Clone(Of T)(comGeometryElements)
        Return AlignTo(comGeometryElements, referenceMatrix, referencePoint)
    End Function

    ''' <summary>
    ''' Tries to project <paramref name="comGeoBaseObject"/> using the specified <paramref
    ''' name="projectionMatrix"/>. If the projection succeeds, returns <c>True</c>, and <paramref
    ''' name="returnProjectedElement"/> will be one or mutiple objects. If <paramref
    ''' name="comGeoBaseObject"/> could not be projected for some reason, returns <c>False</c>
    ''' as well as <paramref name="returnProjectedElement"/> = <c>Nothing</c>.
    ''' <seealso cref="TryProjectW(System.Collections.Generic.IEnumerable(Of ComGeoBase),
    ''' ComMatrix)"/>
    ''' </summary>
    ''' <param name="comGeoBaseObject">
    ''' The object to project to a view coordinate system (VCS).
    ''' </param>
    ''' <param name="projectionMatrix">
    ''' Transform matrix of the VCS where <paramref name="comGeoBaseObject"/> is to be projected
    ''' to.
    ''' </param>
    ''' <param name="returnProjectedElement">
    ''' If the projection succeeds it will be one or more objects. Otherwise, the value is <c>Nothing</c>.
    ''' </param>
    ''' <returns>True if successful. Otherwise false.</returns>
    Public Shared Function TryProjectW(comGeoBaseObject As ComGeoBase, projectionMatrix As ComMatrix, ByRef returnProjectedElement As ComGeoBase) As Boolean
        ' The conversion to IManipulation happens outside the Try. An object lacking that
        ' interface therefore throws instead of returning False; only failures inside ProjectW
        ' become False.
        Dim manipByComGeoBaseObject As IManipulation = comGeoBaseObject
        ' The out value is cleared before the attempt, so every False return leaves it as
        ' Nothing.
        returnProjectedElement = Nothing

        Try
            Dim projObj As Object = manipByComGeoBaseObject.ProjectW(projectionMatrix)
            ' A result that is not a ComGeoBase, including Nothing, counts as failure through
            ' TryCast rather than through an exception.
            returnProjectedElement = TryCast(projObj, ComGeoBase)
            Return returnProjectedElement IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries to project <paramref name="comGeoBoundedObject"/> using the specified <paramref
    ''' name="projectionMatrix"/>. If the projection succeeds,
    ''' returns <c>True</c>, and <paramref name="returnProjectedElement"/> will be one or
    ''' mutiple objects. If <paramref name="comGeoBoundedObject"/> could not be projected for
    ''' some reason, returns <c>False</c> as well as <paramref
    ''' name="returnProjectedElement"/> = <c>Nothing</c>.
    ''' <seealso cref="TryProjectW(System.Collections.Generic.IEnumerable(Of ComGeoBounded),
    ''' ComMatrix)"/>
    ''' </summary>
    ''' <param name="comGeoBoundedObject">
    ''' The object to project to a view coordinate system (VCS).
    ''' </param>
    ''' <param name="projectionMatrix">
    ''' Transform matrix of the VCS where <paramref name="comGeoBoundedObject"/> is to be
    ''' projected to.
    ''' </param>
    ''' <param name="returnProjectedElement">
    ''' If the projection succeeds it will be one or more objects. Otherwise, the value is <c>Nothing</c>.
    ''' </param>
    ''' <returns>True if successful. Otherwise false.</returns>
    Public Shared Function TryProjectW(comGeoBoundedObject As ComGeoBounded, projectionMatrix As ComMatrix, ByRef returnProjectedElement As ComGeoBounded) As Boolean
        ' As in the ComGeoBase overload, this conversion is outside the Try and can throw.
        ' Only ProjectW failures turn into False.
        Dim manipByGeoBoundedObject As IManipulation = comGeoBoundedObject
        returnProjectedElement = Nothing

        Try
            Dim projObj As Object = manipByGeoBoundedObject.ProjectW(projectionMatrix)
            ' A result that is not a ComGeoBounded counts as failure, even when ProjectW
            ' returned an object.
            returnProjectedElement = TryCast(projObj, ComGeoBounded)
            Return returnProjectedElement IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tries to project <paramref name="comGeoBaseObjects"/> using the specified <paramref
    ''' name="projectionMatrix"/>. If no objects
    ''' were successfully projected, an empty List is returned.
    ''' </summary>
    ''' <param name="comGeoBaseObjects">
    ''' The objects to project to a view coordinate system (VCS).
    ''' </param>
    ''' <param name="projectionMatrix">
    ''' Transform matrix of the VCS where <paramref name="comGeoBaseObjects"/>are to be
    ''' projected to.
    ''' </param>
    ''' <returns>
    ''' A list of objects that have been projected successfully. This will be empty List if projection failed.
    ''' </returns>
    Public Shared Function TryProjectW(comGeoBaseObjects As IEnumerable(Of ComGeoBase), projectionMatrix As ComMatrix) As List(Of ComGeoBase)
        Dim returnProjectedList As New List(Of ComGeoBase)

        ' Objects that fail to project are dropped silently. The output keeps the input order,
        ' but once any item fails, its positions no longer match the input positions. Empty
        ' input gives an empty list.
        For Each geoObj As ComGeoBase In comGeoBaseObjects
            Dim projectedObj As ComGeoBase = Nothing
            If ManipulationUtilities.TryProjectW(geoObj, projectionMatrix, projectedObj) Then
                returnProjectedList.Add(projectedObj)
            End If
        Next

        Return returnProjectedList
    End Function

    ''' <summary>
    ''' Tries to project <paramref name="comGeoBoundedObjects"/> using the specified <paramref
    ''' name="projectionMatrix"/>. If no objects were
    ''' successfully projected, an empty List is returned.
    ''' </summary>
    ''' <param name="comGeoBoundedObjects">
    ''' The objects to project to a view coordinate system (VCS).
    ''' </param>
    ''' <param name="projectionMatrix">
    ''' Transform matrix of the VCS where <paramref name="comGeoBoundedObjects"/> are to be
    ''' projected to.
    ''' </param>
    ''' <returns>
    ''' A list of objects that have been projected successfully. This will be empty List if projection failed.
    ''' </returns>
    Public Shared Function TryProjectW(comGeoBoundedObjects As IEnumerable(Of ComGeoBounded), projectionMatrix As ComMatrix) As List(Of ComGeoBounded)
        Dim returnProjectedList As New List(Of ComGeoBounded)

        ' Failed items are dropped as in the ComGeoBase overload, so output positions can
        ' differ from input positions. Empty input gives an empty list.
        For Each geoObj As ComGeoBounded In comGeoBoundedObjects
            Dim projectedObj As ComGeoBounded = Nothing
            If ManipulationUtilities.TryProjectW(geoObj, projectionMatrix, projectedObj) Then
                returnProjectedList.Add(projectedObj)
            End If
        Next

        Return returnProjectedList
    End Function

    ''' <summary>
    ''' Reverses the direction of <paramref name="comGeoBoundedObjects"/>' elements and inverts
    ''' their sequence.
    ''' </summary>
    ''' <typeparam name="T">
    ''' The type of <paramref name="comGeoBoundedObjects"/>'s elements.
    ''' </typeparam>
    ''' <param name="comGeoBoundedObjects">
    ''' The geometric objects to reverse.
    ''' </param>
    ''' <param name="createCopies">
    ''' If True, reverses and returns copies of <paramref name="comGeoBoundedObjects"/>.
    ''' </param>
    ''' <returns>
    ''' <paramref name="comGeoBoundedObjects"/> if <paramref name="createCopies"/> is <c>False</c>.
    ''' Otherwise a copies of <paramref name="comGeoBoundedObjects"/>.
    ''' </returns>
    Public Shared Function Reverse(Of T As ComGeoBounded)(comGeoBoundedObjects As List(Of T), Optional createCopies As Boolean = False) As List(Of T)
        ' ToList materializes the copies, so the reversal below works on one fixed set of objects
        ' and the caller's list stays as it was.
        If createCopies Then comGeoBoundedObjects = ComGeometryUtilities.Clone(Of T)(comGeoBoundedObjects).ToList()

        ' Each element's direction is flipped first and then the order of the list, so a
        ' chained path stays chained when walked backward. Example: [A from p0 to p1, B from
        ' p1 to p2] becomes [B from p2 to p1, A from p1 to p0].
        comGeoBoundedObjects.ForEach(Sub(item) item.Reverse())
        ' This is List(Of T).Reverse, which reorders the list in place. When createCopies is
        ' False, the caller's own list is reordered and returned.
        comGeoBoundedObjects.Reverse()

        Return comGeoBoundedObjects
    End Function
End Class
