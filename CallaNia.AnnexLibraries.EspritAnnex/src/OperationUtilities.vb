' Gathers helpers over ESPRIT part operations. They list and filter the document's operations,
' walk parent and child links, and test angle travel against multiples of π. They also create
' operations and pick the operation that matches an edited technology. Most queries start from
' EspritManager.PartOperations, cast each item to PartOperation, then filter by suppression,
' grouping, tool or parentage. The Is... predicates and UsesTool pass the operation's Technology
' on to TechnologyUtilities. The TryCreateOperation overloads and TryGetEditedOperation return a
' Boolean for success and hand results back through ByRef parameters. A second small class hides
' an ESPRIT pane after detaching its control.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class OperationUtilities

    ''' <summary>
    ''' Picks the working set by grouping state. When GroupUtilities reports a grouped operation,
    ''' only operations that are both grouped and unsuppressed are returned; otherwise every
    ''' unsuppressed operation is returned. Both branches return a fresh array, so later changes to
    ''' the document do not alter it.
    ''' </summary>
    Public Shared Function ActiveOperations() As Esprit.PartOperation()
        If GroupUtilities.OperationIsGrouped() Then
            Return UnsuppressedAndGroupedOperations()
        Else
            Return UnsuppressedOperations()
        End If
    End Function

    ''' <summary>
    ''' Even travel means whole turns (2π, 4π, ...) or no travel at all, because zero multiples
    ''' counts as even. The call returns False first whenever the travel is not a π multiple within
    ''' tolerance.
    ''' </summary>
    Public Shared Function AngleTravelIsEvenPiMultiple(fromAngle1 As Double, ByRef toAngle2 As Double, Optional recalculateAngle2 As Boolean = False, Optional tolerance As Double? = Nothing) As Boolean
        Dim returnPiMultiples As Integer
        If Not AngleTravelIsPiMultiple(fromAngle1, toAngle2, returnPiMultiples, recalculateAngle2, tolerance) Then Return False
        ' VB's Mod keeps the sign of the dividend, so -2 Mod 2 is 0 and negative travel is
        ' classified the same way as positive travel.
        Return returnPiMultiples Mod 2 = 0
    End Function

    ''' <summary>
    ''' Odd travel means a half-turn offset such as π or 3π. Like the even test, it passes
    ''' recalculateAngle2 through, so the caller's toAngle2 may be rewritten.
    ''' </summary>
    Public Shared Function AngleTravelIsOddPiMultiple(fromAngle1 As Double, ByRef toAngle2 As Double, Optional recalculateAngle2 As Boolean = False, Optional tolerance As Double? = Nothing) As Boolean
        Dim returnPiMultiples As Integer
        If Not AngleTravelIsPiMultiple(fromAngle1, toAngle2, returnPiMultiples, recalculateAngle2, tolerance) Then Return False
        ' Checking for a non-zero remainder rather than a remainder of 1 is needed because -3 Mod
        ' 2 is -1 in VB.
        Return returnPiMultiples Mod 2 <> 0
    End Function

    ''' <summary>
    ''' The tolerance is compared against the fractional part of diff/π, not against radians. With
    ''' the default tolerance, a residual of t radians passes only when t/π is below that value.
    ''' When recalculateAngle2 is set, toAngle2 is rewritten whether or not the test passes.
    ''' </summary>
    Public Shared Function AngleTravelIsPiMultiple(fromAngle1 As Double, ByRef toAngle2 As Double, Optional ByRef returnPiMulitples As Integer = Nothing, Optional recalculateAngle2 As Boolean = False, Optional tolerance As Double? = Nothing) As Boolean
        Dim diff As Double = toAngle2 - fromAngle1
        ' The travel expressed in units of π. For example, from 0 to 3π+0.1 gives about 3.0318.
        Dim piMultiples As Double = (diff / Math.PI)
        ' CInt rounds to the nearest integer, with halves going to even. So 3.0318 becomes 3 and
        ' -2.6 becomes -3, and the fraction always lies between -0.5 and 0.5.
        returnPiMulitples = CInt(piMultiples)
        Dim fraction As Double = (piMultiples - returnPiMulitples)
        If tolerance Is Nothing Then
            ' No tolerance was supplied, so the value from
            ' SystemToleranceProvider.DefaultSystemTolerance is used. The parameter is reassigned,
            ' which is why .Value is safe on the next line.
            tolerance = SystemToleranceProvider.DefaultSystemTolerance.Value
        End If
        ' Assigning to the function name sets the result without leaving, so the recalculation
        ' below still runs.
        AngleTravelIsPiMultiple = Math.Abs(fraction) < tolerance.Value
        If recalculateAngle2 Then
            ' Drops the whole multiples of π and keeps only the residual. For 0 to 3π+0.1 this
            ' gives 0 + 0.0318·π, which is 0.1.
            toAngle2 = fromAngle1 + (fraction * Math.PI)
            If returnPiMulitples Mod 2 <> 0 Then
                ' An odd count keeps one half-turn, in the direction of the original travel. So 0
                ' to 3π+0.1 becomes π+0.1, and 0 to -3π-0.1 becomes -π-0.1.
                toAngle2 += (Math.PI * Math.Sign(diff))
            End If
        End If
    End Function

    ''' <summary>
    ''' Climbs the Parent chain to the top-level ancestor. An operation without a parent is returned
    ''' as is.
    ''' </summary>
    Public Shared Function FindFirstGeneration(operation As Esprit.PartOperation) As Esprit.PartOperation
        While operation.Parent IsNot Nothing
            operation = operation.Parent
        End While
        Return operation
    End Function

    ''' <summary>
    ''' Builds a List of the children of the operation, read through its 1-based Item collection.
    ''' </summary>
    Public Shared Function GetChildOperations(operation As Esprit.IPartOperation) As List(Of Esprit.IPartOperation)
        Dim ChildOperations As New List(Of Esprit.IPartOperation)
        With operation
            For opIndex As Integer = 1 To .Count
                Dim childOperation As Esprit.PartOperation = .Item(opIndex)
                Dim childOperationKey As String = childOperation.Key
                Dim partOp As Esprit.PartOperation = Nothing
                ' Keeps a child only if GraphicsCollectionUtilities finds an operation with the
                ' same key. The child taken from the parent's collection is what is added, not the
                ' partOp found by the lookup.
                If GraphicsCollectionUtilities.PartOperationExists(childOperationKey, partOp) Then
                    ChildOperations.Add(childOperation)
                End If
            Next
        End With
        Return ChildOperations
    End Function

    Public Shared Function GetCustomProperties(partOperation As Esprit.PartOperation, propertiesFolderName As String, Optional caption As String = Nothing) As EspritProperties.CustomProperties
        ' Reads the operation's own CustomProperties store. Folder and caption lookup is left to
        ' CustomPropertyUtilities.
        Return CustomPropertyUtilities.GetCustomProperties(partOperation.CustomProperties, propertiesFolderName, caption)
    End Function

    Public Shared Function HasChildOperations(operation As Esprit.PartOperation) As Boolean
        ' Counts the operation's direct children only; descendants further down are not checked.
        Return operation.Count > 0
    End Function

    Public Shared Function GetOperationInformation(operation As Esprit.PartOperation) As String
        ' Passes the resource pattern together with a literal pattern to SafeFormat. With the
        ' literal pattern, key 5 and name Face would give "Operation 5: Face".
        GetOperationInformation = StringUtilities.SafeFormat(My.Resources.Resources.OperationNumberAndName, "Operation {0}: {1}", operation.Key, operation.Name)
    End Function

    Public Shared Function GetOpInfoList(operations As IEnumerable(Of Esprit.PartOperation)) As String
        ' One line per operation, separated by vbNewLine. An empty sequence yields an empty
        ' string.
        Return String.Join(vbNewLine, operations.Select(Function(op As Esprit.PartOperation) GetOperationInformation(op)))
    End Function

    Public Shared Function GetMachineDefinition(partOperation As Esprit.PartOperation) As Esprit.MachineDefinition
        ' Passes True to GetMachineSetupForOperation and reads the machine definition from the
        ' setup it returns.
        Return partOperation.GetMachineSetupForOperation(True).MachineDefinition
    End Function

    Public Shared Function GetOperations() As IEnumerable(Of Esprit.PartOperation)
        ' LINQ Cast is lazy, so the document's collection is read each time the result is
        ' enumerated. Cast throws if an item is not a PartOperation.
        Return EspritManager.PartOperations.Cast(Of Esprit.PartOperation)
    End Function

    Public Shared Function GetOperationsDictionary() As Dictionary(Of String, Esprit.PartOperation)
        ' Keys the dictionary by operation Key. ToDictionary throws ArgumentException if two
        ' operations share a key.
        Return GetOperations().ToDictionary(Function(operation As Esprit.PartOperation) operation.Key)
    End Function

    Public Shared Function GetOperationsUsingTool(toolId As String) As IEnumerable(Of Esprit.PartOperation)
        ' The filter is deferred: UsesTool runs for each operation only while the caller
        ' enumerates the result.
        Return GetPartOperations.Where(Function(op) UsesTool(op, toolId))
    End Function

    Public Shared Function GetPartOperations() As IEnumerable(Of Esprit.PartOperation)
        ' Produces the same sequence as GetOperations. The tool and technology queries below are
        ' built on this method.
        Return EspritManager.PartOperations.Cast(Of Esprit.PartOperation)
    End Function

    Public Shared Function GetPartOperationsUsingTool(toolId As String) As IEnumerable(Of Esprit.PartOperation)
        ' Has the same filter and deferred evaluation as GetOperationsUsingTool.
        Return GetPartOperations.Where(Function(op) UsesTool(op, toolId))
    End Function

    Public Shared Function GetOperationTechnologies() As IEnumerable(Of EspritTechnology.Technology)
        ' Takes each operation's Technology and casts it to EspritTechnology.Technology. The cast
        ' happens during enumeration and throws there for a technology of another type.
        Return GetPartOperations.Select(Function(op) op.Technology).Cast(Of EspritTechnology.Technology)
    End Function

    Public Shared Function GetWorkpieceSpindleMaxRPM(partOperation As Esprit.PartOperation) As Integer
        Try
            ' CInt rounds the reported maximum RPM to the nearest integer.
            Return CInt(GetMachineDefinition(partOperation).WorkpieceSpindleMaxRPM(partOperation.Part))
        Catch ex As Exception
            ' Ignore error if machine does not have spindle
        End Try
    End Function

    ''' <summary>
    ''' True only for the custom operation and custom cycle technology types. Any other type falls
    ''' out of the Select and returns the Boolean default, False.
    ''' </summary>
    Public Shared Function IsCustomOperation(operation As Esprit.PartOperation) As Boolean
        Select Case operation.Technology.TechnologyType
            Case EspritConstants.espTechnologyType.espCustomOperationTechnology,
                 EspritConstants.espTechnologyType.espCustomCycleOperationTechnology

                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns each distinct direct parent of the document's operations. Operations with no parent
    ''' give Nothing and are filtered out before the cast.
    ''' </summary>
    Public Shared Function GetParentOperations() As IEnumerable(Of Esprit.PartOperation)
        Dim parents = GetPartOperations.Select(Function(op) op.Parent).
                                      Where(Function(item) item IsNot Nothing).
                                      Cast(Of Esprit.PartOperation)()
        ' Deduplicates by Key, because several children can point to the same parent. The first
        ' object seen for a key is the one kept.
        Dim parentsDictionary As New Dictionary(Of String, Esprit.PartOperation)
        For Each parent As Esprit.PartOperation In parents
            If Not parentsDictionary.ContainsKey(parent.Key) Then
                parentsDictionary.Add(parent.Key, parent)
            End If
        Next
        Return parentsDictionary.Values
    End Function

#Region "Mapped Properties"

    ''' <summary>
    ''' Each predicate in this region forwards the operation's Technology to the TechnologyUtilities
    ''' method of the same name. The classification therefore depends entirely on that method, and a
    ''' null Technology is passed on unchanged.
    ''' </summary>
    Public Shared Function Is5x(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.Is5x(operation.Technology)
    End Function

    Public Shared Function IsLathe5x(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLathe5x(operation.Technology)
    End Function

    Public Shared Function IsLink(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLink(operation.Technology)
    End Function

    Public Shared Function IsMill5x(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMill5x(operation.Technology)
    End Function

    Public Shared Function IsCustom(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsCustom(operation.Technology)
    End Function

    Public Shared Function IsCustomCycle(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsCustomCycle(operation.Technology)
    End Function

    Public Shared Function IsCustomTool(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsCustomTool(operation.Technology)
    End Function

    Public Shared Function IsDrilling(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsDrilling(operation.Technology)
    End Function

    Public Shared Function IsEdmMaster(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsEdmMaster(operation.Technology)
    End Function

    Public Shared Function IsEdmSubordinate(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsEdmSubordinate(operation.Technology)
    End Function

    Public Shared Function IsEdm(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsEdm(operation.Technology)
    End Function

    Public Shared Function IsEngraving(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsEngraving(operation.Technology)
    End Function

    Public Shared Function IsGUI(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsGUI(operation.Technology)
    End Function

    Public Shared Function IsInsertTech(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsInsertTech(operation.Technology)
    End Function

    Public Shared Function IsLatheMill(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLatheMill(operation.Technology)
    End Function

    Public Shared Function IsLatheMillOrMill(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLatheMillOrMill(operation.Technology)
    End Function

    Public Shared Function IsLatheMold(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLatheMold(operation.Technology)
    End Function

    Public Shared Function IsLathe(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLathe(operation.Technology)
    End Function

    Public Shared Function IsLatheTool(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLatheTool(operation.Technology)
    End Function

    Public Shared Function IsManual(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsManual(operation.Technology)
    End Function

    Public Shared Function IsManualEDM(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsManualEDM(operation.Technology)
    End Function

    Public Shared Function IsManualMilling(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsManualMilling(operation.Technology)
    End Function

    Public Shared Function IsMill(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMill(operation.Technology)
    End Function

    Public Shared Function IsMillMold(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMillMold(operation.Technology)
    End Function

    Public Shared Function IsMillOrMillMold(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMillOrMillMold(operation.Technology)
    End Function

    Public Shared Function IsMillTool(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMillTool(operation.Technology)
    End Function

    Public Shared Function IsMilling(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMilling(operation.Technology)
    End Function

    Public Shared Function IsMillTurn(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMillTurn(operation.Technology)
    End Function

    Public Shared Function IsMold(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMold(operation.Technology)
    End Function

    Public Shared Function IsPark(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsPark(operation.Technology)
    End Function

    Public Shared Function IsPickup(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsPickup(operation.Technology)
    End Function

    Public Shared Function IsRelease(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsRelease(operation.Technology)
    End Function

    Public Shared Function IsProbing(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsProbing(operation.Technology)
    End Function

    Public Shared Function IsTurning(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsTurning(operation.Technology)
    End Function

    Public Shared Function IsTurningTransition(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsTurningTransition(operation.Technology)
    End Function

    Public Shared Function IsTool(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsTool(operation.Technology)
    End Function

    Public Shared Function IsWrap(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsWrap(operation.Technology)
    End Function

    Public Shared Function IsWrapDrill(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsWrapDrill(operation.Technology)
    End Function

    Public Shared Function IsLatheWrap(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsLatheWrap(operation.Technology)
    End Function

    Public Shared Function IsMillWrap(operation As Esprit.PartOperation) As Boolean
        Return TechnologyUtilities.IsMillWrap(operation.Technology)
    End Function

    Public Shared Function IsToolValidForOperation(operation As Esprit.PartOperation, tool As EspritTechnology.Tool) As Boolean
        ' Forwards the operation's Technology and the tool to TechnologyUtilities for the validity
        ' check.
        Return TechnologyUtilities.IsToolValidForOperation(operation.Technology, tool)
    End Function

    <Obsolete("Use UsesTool(operation, ToolID...) instead.")>
    Public Shared Function OperationTechnologyUsesTool(operation As Esprit.PartOperation, toolID As String, Optional ByRef returnToolCLCode As Integer = Nothing) As Boolean
        Dim returnToolCLCodes As IEnumerable(Of Integer) = Nothing
        ' Delegates to the UsesTool overload that returns CL codes and keeps only the first one.
        ' When the tool is not used, the function returns the default False and returnToolCLCode
        ' is left unchanged.
        If UsesTool(operation, toolID, returnToolCLCodes) Then
            returnToolCLCode = returnToolCLCodes.First
            Return True
        End If
    End Function

    ''' <summary>
    ''' Creates an operation of the specified <paramref name="technology"/> on the <see cref="Esprit.PartOperations"/> node.
    ''' </summary>
    ''' <param name="technology">The technology to create the operation of</param>
    ''' <param name="returnOperation">A variable to receive the new operation</param>
    ''' <param name="returnException">Optional variable to receive an exception thrown by <see cref="Esprit.PartOperations.Add"/></param>
    ''' <returns>A <see cref="Boolean"/> indicating if the specified <paramref name="technology"/> was added successfully</returns>
    Public Shared Function TryCreateOperation(technology As EspritTechnology.ITechnology,
                                          ByRef returnOperation As Esprit.PartOperation,
                                          Optional ByRef returnException As Exception = Nothing) As Boolean

        ' Cleared first so that every failure path, including an exception, leaves the caller with
        ' Nothing.
        returnOperation = Nothing

        Try
            ' Adds the operation to the PartOperations collection of EspritManager, without a
            ' feature.
            returnOperation = EspritManager.PartOperations.Add(technology)
            Return returnOperation IsNot Nothing
        Catch ex As Exception
            ' Only set when Add throws. On the other paths the caller's returnException is left as
            ' it was.
            returnException = ex
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates an operation of the specified <paramref name="technology"/> on the <see cref="Esprit.PartOperations"/> node of the <paramref name="feature"/>'s document.
    ''' </summary>
    ''' <param name="feature">The feature on which to create the operation</param>
    ''' <param name="technology">The technology to create the operation of</param>
    ''' <param name="returnOperation">A variable to receive the new operation</param>
    ''' <param name="returnException">Optional variable to receive an exception thrown by <see cref="Esprit.PartOperations.Add"/></param>
    ''' <returns>A <see cref="Boolean"/> indicating if the specified <paramref name="technology"/> was added successfully</returns>
    Public Shared Function TryCreateOperation(feature As Esprit.IFeature,
                                          technology As EspritTechnology.ITechnology,
                                          ByRef returnOperation As Esprit.PartOperation,
                                          Optional ByRef returnException As Exception = Nothing) As Boolean

        ' Cleared first so that a failure never leaves the caller holding a stale operation.
        returnOperation = Nothing

        Try
            ' Uses the feature's own document, not EspritManager, so the operation is created in
            ' the document the feature belongs to.
            returnOperation = feature.Document.PartOperations.Add(technology, feature)
            Return returnOperation IsNot Nothing
        Catch ex As Exception
            returnException = ex
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates an operation of the specified <paramref name="technology"/> on the <see cref="Esprit.PartOperations"/> node and returns it wrapped in an <see cref="OperationWrapper"/>.
    ''' </summary>
    ''' <param name="technology">The technology to create the operation of</param>
    ''' <param name="returnOperationWrapper">A variable to receive the returned <see cref="OperationWrapper"/></param>
    ''' <param name="returnException">Optional variable to receive an exception thrown by <see cref="Esprit.PartOperations.Add"/></param>
    ''' <returns>A <see cref="Boolean"/> indicating if the specified <paramref name="technology"/> was added successfully</returns>
    Public Shared Function TryCreateOperation(technology As EspritTechnology.ITechnology,
                                          ByRef returnOperationWrapper As OperationWrapper,
                                          Optional ByRef returnException As Exception = Nothing) As Boolean

        ' returnOperationWrapper is not cleared here, so on a False result it keeps whatever value
        ' the caller passed in.
        Try
            Dim returnOperation As Esprit.PartOperation = EspritManager.PartOperations.Add(technology)
            ' A Nothing result from Add counts as failure, and no wrapper is built for it.
            If returnOperation Is Nothing Then Return False
            ' Once the operation exists, the method reports True whatever GetOperationWrapper
            ' returns.
            returnOperationWrapper = OperationWrapper.GetOperationWrapper(returnOperation)
            Return True
        Catch ex As Exception
            returnException = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates an operation of the specified <paramref name="technology"/> on the specified <paramref name="feature"/> and returns it wrapped in an <see cref="OperationWrapper"/>.
    ''' </summary>
    ''' <param name="feature">The <see cref="Esprit.IFeature"/> to which the new operation is to be added</param>
    ''' <param name="technology">The technology to create the operation of</param>
    ''' <param name="returnOperationWrapper">A variable to receive the returned <see cref="OperationWrapper"/></param>
    ''' <param name="returnException">Optional variable to receive an exception thrown by <see cref="Esprit.IPartOperations.Add"/></param>
    ''' <returns>A <see cref="Boolean"/> indicating if the specified <paramref name="technology"/> was added successfully</returns>
    Public Shared Function TryCreateOperation(feature As Esprit.IFeature,
                                          technology As EspritTechnology.ITechnology,
                                          ByRef returnOperationWrapper As OperationWrapper,
                                          Optional ByRef returnException As Exception = Nothing) As Boolean

        Try
            ' Adds the operation in the feature's document and attaches it to that feature.
            Dim returnOperation As Esprit.PartOperation = feature.Document.PartOperations.Add(technology, feature)
            returnOperationWrapper = OperationWrapper.GetOperationWrapper(returnOperation)
            ' Success here is judged by the wrapper rather than by the operation returned from
            ' Add.
            Return returnOperationWrapper IsNot Nothing
        Catch ex As Exception
            returnException = ex
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Tries to get a Single selected Operation to compare technology type and subtype based on a edited Technology passed in
    ''' </summary>
    ''' <param name="editedTechnology"> A edited Technology based on User property page options selected by the user</param>
    ''' <returns>A returned Operation based on a edited technology on one selected Operation or a multiple grouped Operation</returns>
    Public Shared Function TryGetEditedOperation(editedTechnology As EspritTechnology.ITechnology, ByRef returnEditedOperation As Esprit.PartOperation) As Boolean

        ' Cleared first, so the result is Nothing when the group is empty or holds something other
        ' than an operation.
        returnEditedOperation = Nothing

        ' EspritManager.Group is indexed from 1, and its Count chooses among three paths: nothing
        ' selected, one item selected, or several.
        With EspritManager.Group
            If .Count < 1 Then
                Return False
            ElseIf .Count = 1 Then

                ' TryCast yields Nothing for a selected item that is not a PartOperation, and the
                ' method then returns False.
                returnEditedOperation = TryCast(.Item(1), Esprit.PartOperation)
                If returnEditedOperation Is Nothing Then Return False

                ' The selected operation stays in returnEditedOperation even when its type or
                ' subtype differs. The return value is then False, so the caller must check it.
                Return TechnologyUtilities.SameTypeAndSubType(editedTechnology, returnEditedOperation.Technology)
            Else
                ' With several items, the method does not read the group's items directly. It
                ' re-reads the document's grouped, unsuppressed operations, so suppressed
                ' selections are ignored.
                Dim unsuppressedAndGroupedOperationsByEditedType = UnsuppressedAndGroupedOperations.Where(Function(item) TechnologyUtilities.SameTypeAndSubType(editedTechnology, item.Technology))

                ' Accepts only a single match. Zero matches, or two or more operations of the same
                ' type and subtype, give Nothing. The query is enumerated once by Count and again
                ' by First.
                returnEditedOperation = If(unsuppressedAndGroupedOperationsByEditedType.Count <> 1, Nothing, unsuppressedAndGroupedOperationsByEditedType.First)

                Return returnEditedOperation IsNot Nothing
            End If
        End With
    End Function

    Public Shared Function UnsuppressedOperations() As Esprit.PartOperation()
        ' ToArray takes a snapshot, so the array does not reflect suppression changes made
        ' afterwards.
        Return GetPartOperations.Where(Function(item) Not item.Suppress).ToArray()
    End Function

    Public Shared Function UnsuppressedAndGroupedOperations() As Esprit.PartOperation()
        ' An operation must be both grouped and unsuppressed to be included; the array is a
        ' snapshot like the one above.
        Return GetPartOperations.Where(Function(item) item.Grouped AndAlso Not item.Suppress).ToArray()
    End Function

    ''' <summary>
    ''' Returns a <see langword="True"/> or <see langword="False"/> value indicating if the <paramref name="operation"/> uses the <paramref name="feature"/>.
    ''' </summary>
    ''' <param name="operation">The operation to check</param>
    ''' <param name="feature">The feature</param>
    ''' <returns>A Boolean value indicating if the operation uses the feature.</returns>
    Public Shared Function UsesFeature(operation As Esprit.PartOperation, feature As Esprit.IFeature) As Boolean
        ' An operation without a feature counts as not using it, and FeatureUtilities is never
        ' called with Nothing.
        Dim opFeature = operation.Feature
        Return opFeature IsNot Nothing AndAlso FeatureUtilities.IsSameFeature(feature, opFeature)
    End Function

#Region "Mapped Overloads"

    Public Shared Function UsesTool(operation As Esprit.PartOperation, toolID As String) As Boolean
        ' Forwards the check to TechnologyUtilities with the operation's Technology; no CL codes
        ' are returned.
        Return TechnologyUtilities.UsesTool(operation.Technology, toolID)
    End Function

    Public Shared Function UsesTool(operation As Esprit.PartOperation, toolID As String, ByRef returnToolCLCodes As IEnumerable(Of Integer)) As Boolean
        ' Forwards the check and hands back, through returnToolCLCodes, the CL codes that
        ' TechnologyUtilities reports.
        Return TechnologyUtilities.UsesTool(operation.Technology, toolID, returnToolCLCodes)
    End Function

#End Region

End Class

''' <summary>
''' Holds a single helper that detaches an ESPRIT pane's control and hides the pane.
''' </summary>
Public Class PaneUtilities

    ''' <summary>
    ''' Attempts independently to set an ESPRIT <see cref="Esprit.Pane"/>'s Control property to nothing and Visible false (independently so no null references occur)
    ''' </summary>
    ''' <param name="pane">An <see cref="Esprit.Pane"/> object whose Control is to be disposed.</param>
    Public Shared Sub ResetControl(pane As Esprit.Pane)
        ' A null pane is simply ignored.
        If pane Is Nothing Then Exit Sub
        Try
            ' Wrapped on its own, so a failure to detach the control does not stop the pane from
            ' being hidden.
            pane.SetControl(Nothing)
        Catch ex As Exception
            ' Ignore if pane has no control
        End Try
        ' Runs outside the Try, so an exception raised while hiding the pane reaches the caller.
        pane.Visible = False
    End Sub

End Class
