Imports EspritConstants
Imports EspritProperties
Imports EspritTechnology

''' <summary>
''' Provides extensions to the Technologies API.
''' </summary>
Public Class TechnologyUtilities

    Private Shared _EncodedGeometryParameterNames As List(Of String)

#Region "Methods"

    ''' <summary>
    ''' Create a new default Technology of a specific Technology type.
    ''' </summary>
    ''' <param name="technologyType">Technology type to create.</param>
    ''' <param name="unit">(Optional) Unit of measure type.</param>
    ''' <returns></returns>
    Public Shared Function CreateDefaultTechnology(technologyType As espTechnologyType, Optional unit As espUnitType? = Nothing) As Technology
        ' When no unit is given, the system unit is used. The result is always a concrete value
        ' before .Value is read below.
        If unit Is Nothing Then unit = EspritManager.SystemUnit(CType(70, espUnitType))
        Try
            Return GetTechnologyUtility.CreateTechnology(technologyType, unit.Value)
        Catch ex As Exception
            ' Any error from the utility is turned into Nothing, so callers must test the result
            ' for Nothing rather than catch exceptions.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Converts the given object to a <see cref="Technology"/>
    ''' </summary>
    ''' <param name="technology">Technology to convert.</param>
    ''' <returns>Technology object, if the given object is a Technology, otherwise Nothing</returns>
    Public Shared Function CTechnology(technology As Object) As Technology
        Return TryCast(technology, Technology)
    End Function

    ''' <summary>
    ''' Get a List of <see cref="EncodedGeometry"/> Parameter Names.
    ''' </summary>
    Public Shared ReadOnly Property EncodedGeometryParameterNames As List(Of String)
        Get
            ' The list is built on first access and the same instance is returned afterwards.
            ' Changes a caller makes to it are seen by every later caller.
            If _EncodedGeometryParameterNames Is Nothing Then
                _EncodedGeometryParameterNames = New List(Of String) From {"BoundaryFeature", "BoundaryIslandFeatures", "BoundaryProfiles", "CenterOfRotation", "CrossPocketFeatures", "CuttingProfiles", "DriveCurve", "DriveSegment", "DriveSurface", "EndElement", "EndProfile", "EntryPtopFeature", "Faces", "FirstProfile", "InsideProfile", "IslandFeatures", "LowerProfile", "MachiningProfiles", "NonCrossPocketFeatures", "OutsideProfile", "PredefinedPoints", "PreviousOperations", "ProjectElement", "PunchProfile", "SecondProfile", "StartElement", "StartEndSurfaces", "StartProfile", "TrimFeature", "UpperProfile"}
            End If
            Return _EncodedGeometryParameterNames
        End Get
    End Property

    ''' <summary>
    ''' Get the Technology for Draft Feature Recognition.
    ''' </summary>
    ''' <param name="partType">Part type to recognize.</param>
    ''' <param name="priority">Feature Priority.</param>
    ''' <param name="displayErrorMessages">(Optional) Display error messages during processing; Default is False.</param>
    ''' <param name="unit">(Optional) Unit of measure type.</param>
    ''' <returns></returns>
    Public Shared Function GetDraftFeatureRecognitionTechnology(partType As espDraftFeatureType, priority As espDraftFeaturePriority, Optional displayErrorMessages As Boolean = False, Optional unit As espUnitType? = Nothing) As DraftFeatureRecognition
        ' The created technology is used without a Nothing check. A failed creation therefore
        ' surfaces as an exception in the With block rather than as a Nothing return.
        Dim technology As DraftFeatureRecognition = CreateDefaultTechnology(espTechnologyType.espTechDraftFeatureRecognition, unit)
        With technology
            .DisplayErrorMessages = displayErrorMessages
            .PartType = partType
            .Priority = priority
        End With
        Return technology
    End Function

    ''' <summary>
    ''' Get all <see cref="Technology"/> objects inserted in a <see cref="PartOperation"/>.
    ''' </summary>
    ''' <param name="operation">Part operation.</param>
    Public Shared Function GetInsertedTechnology(operation As Esprit.PartOperation) As List(Of Technology)
        Dim returnTechnology As New List(Of Technology)
        With operation
            ' Inserted items are numbered from 1 to InsertTechnologyCount. A count of zero returns
            ' an empty list.
            For index = 1 To .InsertTechnologyCount
                returnTechnology.Add(.InsertTechnologyItem(index))
            Next
        End With

        Return returnTechnology

    End Function

    ''' <summary>
    ''' Get the inserted <see cref="Technology"/> in a <see cref="PartOperation"/>, by inserted item index.
    ''' </summary>
    ''' <param name="operation">Part operation.</param>
    ''' <param name="insertedItemIndex">Index of existing inserted item.</param>
    Public Shared Function GetInsertedTechnology(operation As Esprit.PartOperation, insertedItemIndex As Integer) As Technology
        Try
            ' Uses the same numbering from 1 as the list overload. An index out of range, or any
            ' other error, returns Nothing instead of throwing.
            Return operation.InsertTechnologyItem(insertedItemIndex)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Get the process for a <see cref="PartOperation"/> as a string.
    ''' </summary>
    ''' <param name="operation"></param>
    ''' <returns></returns>
    Public Shared Function GetProcess(operation As Esprit.PartOperation) As String
        ' The string holds only the operation's main technology, not its inserted technologies.
        Return GetTechnologyUtility.SaveProcessToString(New Object() {operation.Technology}.ToArray)
    End Function

    Public Shared Function GetInsertedProcesses(operation As Esprit.PartOperation) As String
        ' The string holds only the inserted technologies, in their inserted order, and not the
        ' main technology. An operation with none gives an empty process.
        Return GetTechnologyUtility.SaveProcessToString(GetInsertedTechnology(operation).ToArray)
    End Function

    ''' <summary>
    ''' Get the <see cref="PartOperation"/> <see cref="Technology"/>.
    ''' </summary>
    ''' <param name="operation">Part operation.</param>
    Public Shared Function GetTechnology(operation As Esprit.PartOperation) As Technology
        Return operation.Technology
    End Function

    ''' <summary>
    ''' Get the Technology Utility.
    ''' </summary>
    Public Shared Function GetTechnologyUtility() As TechnologyUtility
        ' Every utility call in this class goes through the one TechnologyUtility held by
        ' EspritManager.
        Return EspritManager.TechnologyUtility
    End Function

    ''' <summary>
    ''' Get the full path to the technology folder.
    ''' </summary>
    Public Shared Function GetTechnologyFolder() As String
        ' The folder comes from the configured technology file directory, not from a fixed path.
        Return EspritManager.Configuration.GetFileDirectory(espFileType.espTechnologyFile)
    End Function

    ''' <summary>
    ''' Tests if the technology is a 5Axis technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a 5Axis technology, otherwise false.</returns>
    Public Shared Function Is5x(technology As ITechnology) As Boolean
        ' This is a substring test, so LatheMill5x names also return True. IsMill5x and IsLathe5x
        ' split the two.
        Return TypeName(technology).IndexOf("Mill5x", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Tests if the technology is a 5Axis Lathe technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a 5Axis Lathe technology, otherwise false.</returns>
    Public Shared Function IsLathe5x(technology As ITechnology) As Boolean
        Return TypeName(technology).IndexOf("LatheMill5x", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Tests if the technology is a Link technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Link technology, otherwise false.</returns>
    Public Shared Function IsLink(technology As ITechnology) As Boolean
        Dim currentTechnologyName = TypeName(technology)
        ' The name must end with one of these three words, compared without regard to case.
        Return currentTechnologyName.EndsWith("Link", StringComparison.OrdinalIgnoreCase) OrElse
               currentTechnologyName.EndsWith("MoldApproach", StringComparison.OrdinalIgnoreCase) OrElse
               currentTechnologyName.EndsWith("MoldDetach", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Milling 5Axis technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a 5Axis Milling technology, otherwise false.</returns>
    Public Shared Function IsMill5x(technology As ITechnology) As Boolean
        Dim currentTechnologyName = TypeName(technology)
        ' Mill5x names that also contain LatheMill5x are excluded, so lathe-mill 5-axis types are
        ' left to IsLathe5x.
        Return currentTechnologyName.IndexOf("Mill5x", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
               currentTechnologyName.IndexOf("LatheMill5x", StringComparison.OrdinalIgnoreCase) < 0
    End Function

    ''' <summary>
    ''' Tests if the technology is a Custom technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Custom technology, otherwise false.</returns>
    Public Shared Function IsCustom(technology As ITechnology) As Boolean
        ' This matches both custom cycles and custom tools. Use IsCustomCycle or IsCustomTool to
        ' tell them apart.
        Return TypeName(technology).EndsWith("Custom", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Custom Cycle technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Custom Cycle technology, otherwise false.</returns>
    Public Shared Function IsCustomCycle(technology As ITechnology) As Boolean
        Dim currentTechnologyName = TypeName(technology)
        ' IsCustomCycle and IsCustomTool split every Custom name by the "ITool" prefix. Exactly
        ' one of them is True whenever IsCustom is True.
        Return currentTechnologyName.EndsWith("Custom", StringComparison.OrdinalIgnoreCase) AndAlso
               Not currentTechnologyName.StartsWith("ITool", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Custom Tool technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Custom Tool technology, otherwise false.</returns>
    Public Shared Function IsCustomTool(technology As ITechnology) As Boolean
        Dim currentTechnologyName = TypeName(technology)
        Return currentTechnologyName.EndsWith("Custom", StringComparison.OrdinalIgnoreCase) AndAlso
               currentTechnologyName.StartsWith("ITool", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Drill technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Drill technology, otherwise false.</returns>
    Public Shared Function IsDrilling(technology As ITechnology) As Boolean
        Dim currentTechnologyName = TypeName(technology)
        ' The name must also start with "ITech", so tool type names containing "Drill" (prefix
        ' "ITool") are not counted. Wrap drilling (Drill4x) names do count.
        Return currentTechnologyName.IndexOf("Drill", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
               currentTechnologyName.StartsWith("ITech", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is an EDM Master technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if an EDM Master technology, otherwise false.</returns>
    Public Shared Function IsEdmMaster(technology As ITechnology) As Boolean
        ' "ISubTechEDM" names do not start with "ITechEDM", so subordinates return False here and
        ' only masters match.
        Return TypeName(technology).StartsWith("ITechEDM", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is an EDM Subordinate technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if an EDM Subordinate technology, otherwise false.</returns>
    Public Shared Function IsEdmSubordinate(technology As ITechnology) As Boolean
        Return TypeName(technology).StartsWith("ISubTechEDM", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is an EDM technology, Master or Subordinate.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if an EDM technology, otherwise false.</returns>
    Public Shared Function IsEdm(technology As ITechnology) As Boolean
        Dim technologyName = TypeName(technology)
        Return technologyName.StartsWith("ITechEDM", StringComparison.OrdinalIgnoreCase) OrElse
               technologyName.StartsWith("ISubTechEDM", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is an Engraving technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if an Engraving technology, otherwise false.</returns>
    Public Shared Function IsEngraving(technology As ITechnology) As Boolean
        Return TypeName(technology).EndsWith("MillEngraving", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a GUI technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a GUI technology, otherwise false.</returns>
    Public Shared Function IsGUI(technology As ITechnology) As Boolean
        ' Draft feature recognition is matched by its technology type rather than by name. It
        ' counts as GUI even though its name lacks the "ITechGUI" prefix.
        Return TypeName(technology).StartsWith("ITechGUI", StringComparison.OrdinalIgnoreCase) OrElse
               technology.TechnologyType = espTechnologyType.espTechDraftFeatureRecognition
    End Function

    ''' <summary>
    ''' Tests if the technology is an Insert technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if an Insert technology, otherwise false.</returns>
    Public Shared Function IsInsertTech(technology As ITechnology) As Boolean
        Dim technologyName = TypeName(technology)
        ' "StopInsert" also ends with "Insert", so StopInsert technologies return True here as
        ' well. IsStopInsert is the narrower test.
        Return technologyName.EndsWith("Insert", StringComparison.OrdinalIgnoreCase) AndAlso
               technologyName.StartsWith("ITech", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a StopInsert technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a StopInsert technology, otherwise false.</returns>
    Public Shared Function IsStopInsert(technology As ITechnology) As Boolean
        Dim technologyName = TypeName(technology)
        Return technologyName.EndsWith("StopInsert", StringComparison.OrdinalIgnoreCase) AndAlso
               technologyName.StartsWith("ITech", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a LatheMill technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a LatheMill technology, otherwise false.</returns>
    Public Shared Function IsLatheMill(technology As ITechnology) As Boolean
        Return TypeName(technology).StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a LatheMill or Mill technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a LatheMill or Mill technology, otherwise false.</returns>
    Public Shared Function IsLatheMillOrMill(technology As ITechnology) As Boolean
        Select Case True
            ' "ITechMill" does not match "ITechLatheMill" as a prefix, so both prefixes are needed
            ' to cover both families.
            Case TypeName(technology).StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase), TypeName(technology).StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase)
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Tests if the technology is a LatheMold technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a LatheMold technology, otherwise false.</returns>
    Public Shared Function IsLatheMold(technology As ITechnology) As Boolean
        Return TypeName(technology).StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Lathe technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Lathe technology, otherwise false.</returns>
    Public Shared Function IsLathe(technology As ITechnology) As Boolean
        ' This prefix also matches ITechLatheMill and ITechLatheMold names, so mill-turn and
        ' mold-turn technologies count as Lathe here. Use IsTurning to exclude them.
        Return TypeName(technology).StartsWith("ITechLathe", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a LatheTool technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a LatheTool technology, otherwise false.</returns>
    Public Shared Function IsLatheTool(technology As ITechnology) As Boolean
        Return TypeName(technology).StartsWith("IToolLathe", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Manual technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Manual technology, otherwise false.</returns>
    Public Shared Function IsManual(technology As ITechnology) As Boolean
        ' Any name ending in "Manual" counts, including the Mill and EDM manual types tested by
        ' IsManualMilling and IsManualEDM.
        Return TypeName(technology).EndsWith("Manual", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is an EDM Manual technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if an EDM Manual technology, otherwise false.</returns>
    Public Shared Function IsManualEDM(technology As ITechnology) As Boolean
        Dim technologyName = TypeName(technology)
        Return technologyName.EndsWith("Manual", StringComparison.OrdinalIgnoreCase) AndAlso
               technologyName.StartsWith("ITechEDM", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Mill Manual technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Mill Manual technology, otherwise false.</returns>
    Public Shared Function IsManualMilling(technology As ITechnology) As Boolean
        Return TypeName(technology).EndsWith("MillManual", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Mill technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Mill technology, otherwise false.</returns>
    Public Shared Function IsMill(technology As ITechnology) As Boolean
        Return TypeName(technology).StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Mold Mill technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Mold Mill technology, otherwise false.</returns>
    Public Shared Function IsMillMold(technology As ITechnology) As Boolean
        ' Only names starting with "ITechMold" match. Lathe-mold types fall under IsLatheMold
        ' instead.
        Return TypeName(technology).StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Mill or Mill Mold technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Mill or Mill Mold technology, otherwise false.</returns>
    Public Shared Function IsMillOrMillMold(technology As ITechnology) As Boolean
        Select Case True
            ' "ITechLatheMold" names do not start with "ITechMold", so lathe-mold technologies
            ' return False here.
            Case TypeName(technology).StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase), TypeName(technology).StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase)
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Tests if the technology is a MillTool technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a MillTool technology, otherwise false.</returns>
    Public Shared Function IsMillTool(technology As ITechnology) As Boolean
        Return TypeName(technology).StartsWith("IToolMill", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is any milling technology.
    ''' </summary>
    ''' <param name="technology">Technology to test</param>
    ''' <returns>True if a milling technology, otherwise false</returns>
    Public Shared Function IsMilling(technology As ITechnology) As Boolean
        ' True for any of the four milling prefixes. This includes the lathe-mill and lathe-mold
        ' families that IsMill excludes.
        Select Case True
            Case TypeName(technology).StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase)
                Return True
            Case TypeName(technology).StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase)
                Return True
            Case TypeName(technology).StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase)
                Return True
            Case TypeName(technology).StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase)
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' True only for the lathe-mill and lathe-mold prefixes. Pure lathe and pure mill names return
    ''' False.
    ''' </summary>
    Public Shared Function IsMillTurn(technology As ITechnology) As Boolean
        Select Case True
            Case TypeName(technology).StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase)
                Return True
            Case TypeName(technology).StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase)
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Tests if the technology is a Mold technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Mold technology, otherwise false.</returns>
    Public Shared Function IsMold(technology As ITechnology) As Boolean
        Select Case True
            Case TypeName(technology).StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase)
                Return True

            Case TypeName(technology).StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase)
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Tests if the technology is a Park technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Park technology, otherwise false.</returns>
    Public Shared Function IsPark(technology As ITechnology) As Boolean
        Return TypeName(technology).EndsWith("Park", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Pickup technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Pickup technology, otherwise false.</returns>
    Public Shared Function IsPickup(technology As ITechnology) As Boolean
        ' This is tested by technology type rather than by name, so any naming of the pickup type
        ' still matches.
        Return technology.TechnologyType = espTechnologyType.espTechPickup
    End Function

    ''' <summary>
    ''' Tests if the technology is a Release technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Release technology, otherwise false.</returns>
    Public Shared Function IsRelease(technology As ITechnology) As Boolean
        Return technology.TechnologyType = espTechnologyType.espTechRelease
    End Function

    ''' <summary>
    ''' Tests if the technology is a Probing technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Probing technology, otherwise false.</returns>
    Public Shared Function IsProbing(technology As ITechnology) As Boolean
        ' Both CL codes must be present. The technology must also be either a manual milling
        ' technology or a miscellaneous technology with the probing sub type.
        Return technology.HasClCode(4399) AndAlso technology.HasClCode(4400) _
               AndAlso (IsManualMilling(technology) _
               OrElse (technology.TechnologyType = espTechnologyType.espTechMiscellaneous AndAlso technology.TechnologySubType = espMiscTechSubType.espMiscTechProbing) _
               )
    End Function

    ''' <summary>
    ''' Tests if the technology is a Turning technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Turning technology, otherwise false.</returns>
    Public Shared Function IsTurning(technology As ITechnology) As Boolean
        Dim technologyName = TypeName(technology)
        ' The "ITechLathe" prefix also matches "ITechLatheMill" and "ITechLatheMold" names. Those
        ' two are rejected here, so only pure turning types return True.
        If technologyName.StartsWith("ITechLathe", StringComparison.OrdinalIgnoreCase) Then
            If technologyName.StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase) Then
                Return False
            ElseIf technologyName.StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase) Then
                Return False
            Else
                technologyName = Nothing 'don't need this anymore
                Return True 'other types adorned with Lathe
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tests if the technology is a "Turning Family" technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a "Turning Family" technology, otherwise false.</returns>
    Public Shared Function IsTurningTransition(technology As ITechnology) As Boolean
        ' This is tested by technology type rather than by name. Only these five types belong to
        ' the turning family, and every other type returns False.
        Select Case technology.TechnologyType

            Case espTechnologyType.espTechChamfer,
                espTechnologyType.espTechRelease,
                 espTechnologyType.espTechPickup,
                 espTechnologyType.espTechTurningInsert,
                 espTechnologyType.espTechSeparating
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Tests if the technology is a Tool technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Tool technology, otherwise false.</returns>
    Public Shared Function IsTool(technology As ITechnology) As Boolean
        ' Every tool technology name starts with "ITool". This separates tool settings from
        ' operation technologies, which start with "ITech".
        Return TypeName(technology).StartsWith("ITool", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Tests if the technology is a valid tool for the operation.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <param name="tool">Tool to test.</param>
    ''' <returns>True if a valid tool for the operation, otherwise false.</returns>
    Public Shared Function IsToolValidForOperation(technology As Technology, tool As EspritTechnology.Tool) As Boolean
        ' Validity depends only on the operation's technology type and the tool's style. No other
        ' tool or operation values are consulted.
        Return EspritManager.TechnologyUtility.IsToolValidForOperation(technology.TechnologyType, tool.ToolStyle)
    End Function

    ''' <summary>
    ''' Tests if the technology is a Wrap technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Wrap technology, otherwise false.</returns>
    Public Shared Function IsWrap(technology As ITechnology) As Boolean
        Dim technologyName = TypeName(technology)
        ' Both substrings are tested anywhere in the name. Drill4x types and both mill-wrap and
        ' lathe-mill-wrap types count as Wrap.
        Return technologyName.IndexOf("Drill4x", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               technologyName.IndexOf("MillWrap", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Tests if the technology is a Drill Wrap technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Drill Wrap technology, otherwise false.</returns>
    Public Shared Function IsWrapDrill(technology As ITechnology) As Boolean
        Return TypeName(technology).IndexOf("Drill4x", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Tests if the technology is a Lathe Wrap technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Lathe Wrap technology, otherwise false.</returns>
    Public Shared Function IsLatheWrap(technology As ITechnology) As Boolean
        Return TypeName(technology).IndexOf("LatheMillWrap", StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Tests if the technology is a Mill Wrap technology.
    ''' </summary>
    ''' <param name="technology">Technology to test.</param>
    ''' <returns>True if a Mill Wrap technology, otherwise false.</returns>
    Public Shared Function IsMillWrap(technology As ITechnology) As Boolean
        Dim technologyName = TypeName(technology)
        ' MillWrap names that contain LatheMillWrap are excluded, leaving those to IsLatheWrap.
        Return technologyName.IndexOf("MillWrap", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
               technologyName.IndexOf("LatheMillWrap", StringComparison.OrdinalIgnoreCase) < 0
    End Function

    ''' <summary>
    ''' Tests if the technology types and sub types match.
    ''' </summary>
    ''' <param name="technology1">Technology to compare.</param>
    ''' <param name="technology2">Technology to compare.</param>
    ''' <returns>True if requested items match. Otherwise, false.</returns>
    Public Shared Function SameTypeAndSubType(technology1 As Object, technology2 As Object) As Boolean
        ' Arguments that are not Technology objects become Nothing, so the comparison returns
        ' False instead of throwing.
        Return SameTypeAndSubType(TryCast(technology1, Technology), TryCast(technology2, Technology))
    End Function

    ''' <summary>
    ''' Tests if the technology types and sub types match.
    ''' </summary>
    ''' <param name="technology1">Technology to compare.</param>
    ''' <param name="technology2">Technology to compare.</param>
    ''' <returns>True if requested items match. Otherwise, false.</returns>
    Public Shared Function SameTypeAndSubType(technology1 As Object, technology2 As ITechnology) As Boolean
        Return SameTypeAndSubType(TryCast(technology1, Technology), technology2)
    End Function

    ''' <summary>
    ''' Tests if the technology types and sub types match.
    ''' </summary>
    ''' <param name="technology1">Technology to compare.</param>
    ''' <param name="technology2">Technology to compare.</param>
    ''' <returns>True if requested items match. Otherwise, false.</returns>
    Public Shared Function SameTypeAndSubType(technology1 As ITechnology, technology2 As Object) As Boolean
        Return SameTypeAndSubType(technology1, TryCast(technology2, Technology))
    End Function

    ''' <summary>
    ''' Tests if the technology types and sub types match.
    ''' </summary>
    ''' <param name="technology1">Technology to compare.</param>
    ''' <param name="technology2">Technology to compare.</param>
    ''' <returns>True if requested items match. Otherwise, false.</returns>
    Public Shared Function SameTypeAndSubType(technology1 As ITechnology, technology2 As ITechnology) As Boolean
        ' If either argument is Nothing, the result is False. Otherwise both the type and the sub
        ' type must be equal.
        Return (technology1 IsNot Nothing AndAlso technology2 IsNot Nothing AndAlso technology1.TechnologyType = technology2.TechnologyType AndAlso technology1.TechnologySubType = technology2.TechnologySubType)
    End Function

    ''' <summary>
    ''' Clone the <see cref="Technology"/>.
    ''' </summary>
    ''' <param name="technology"><see cref="Technology"/> to clone.</param>
    ''' <param name="returnTechnology">Newly created, cloned, <see cref="Technology"/> object.</param>
    ''' <param name="enableWithEvents">Enable events before clone.</param>
    ''' <returns>True is result is created and copied, otherwise false.</returns>
    ''' <remarks>* <paramref name="enableWithEvents"/> should be true only if the
    ''' clone will be visible to the user via the Esprit GUI.</remarks>
    Public Shared Function TryClone(technology As ITechnology, ByRef returnTechnology As ITechnology, Optional enableWithEvents As Boolean = False) As Boolean

        Dim copy As Boolean

        With technology
            ' The target is created as a fresh default of the same technology type, using the
            ' system unit, before the source values are copied onto it.
            copy = TryCreateTechnology(.TechnologyType, returnTechnology)

            If copy Then
                ' CopyTo runs only when creation succeeded. If creation fails, returnTechnology is
                ' Nothing and the result is False.
                .CopyTo(returnTechnology, enableWithEvents)
                ' Name is assigned after CopyTo, so the clone always ends with the source's name.
                returnTechnology.Name = .Name
            End If

        End With

        Return copy
    End Function

    ''' <summary>
    ''' Try to create a new default Technology of a specific Technology type.
    ''' </summary>
    ''' <param name="technologyType">Technology type to create.</param>
    ''' <param name="returnTechnology">Newly created Technology object.</param>
    ''' <param name="unit">(Optional) Unit of measure type.</param>
    ''' <returns>True is result is created, otherwise false.</returns>
    Public Shared Function TryCreateTechnology(technologyType As espTechnologyType, ByRef returnTechnology As ITechnology, Optional unit As espUnitType? = Nothing) As Boolean

        ' The ByRef result is cleared first, so a failed creation returns Nothing rather than the
        ' caller's earlier value.
        returnTechnology = Nothing ' Explicit initialization.

        Try
            returnTechnology = CreateDefaultTechnology(technologyType, unit)
        Catch ex As Exception
            Return False
        End Try

        ' CreateDefaultTechnology returns Nothing on failure, so a swallowed creation error also
        ' ends here as False.
        Return returnTechnology IsNot Nothing
    End Function

    ''' <summary>
    ''' Generic - Try to create a new default Technology of a specific Technology type.
    ''' </summary>
    ''' <param name="technologyType">Technology type to create.</param>
    ''' <param name="returnTechnology">Newly created Technology object.</param>
    ''' <param name="unit">(Optional) Unit of measure type.</param>
    ''' <typeparam name="T">Type of Technology to create.</typeparam>
    ''' <returns>True if result is created, otherwise false.</returns>
    Public Shared Function TryCreateTechnology(Of T)(technologyType As espTechnologyType, ByRef returnTechnology As T, Optional unit As espUnitType? = Nothing) As Boolean

        ' Cleared first so that any failure, including a failed conversion to T, leaves Nothing in
        ' the caller's variable.
        returnTechnology = Nothing ' Explicit initialization.

        Try
            Dim newTechnology = CreateDefaultTechnology(technologyType, unit)
            returnTechnology = CType(CObj(newTechnology), T)
        Catch ex As Exception
        End Try

        ' An exception during creation or assignment is ignored, and the result then depends only
        ' on whether returnTechnology was set.
        Return returnTechnology IsNot Nothing
    End Function

    ''' <summary>
    ''' Load a process file saved by the <see cref="Technology"/> module.
    ''' </summary>
    ''' <param name="processFilePath">Path of the process file to open.</param>
    ''' <param name="returnTechnologies">Technology objects converted from process file.</param>
    ''' <returns>True if file is opened, otherwise false.</returns>
    Public Shared Function TryOpenProcess(processFilePath As String, ByRef returnTechnologies As IEnumerable(Of ITechnology)) As Boolean
        Try
            ' Cast is lazy, and Any reads only the first item. The remaining items are cast only
            ' when the caller enumerates them, outside this Try. If OpenProcess throws,
            ' returnTechnologies keeps whatever value the caller passed in.
            returnTechnologies = EspritManager.TechnologyUtility.OpenProcess(processFilePath).Cast(Of ITechnology)()
            Return returnTechnologies.Any
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function TryOpenProcess(customProperty As CustomProperty, ByRef returnTechnologies As IEnumerable(Of Technology)) As Boolean
        ' This read is outside the Try, so customProperty and its Value must not be Nothing. An
        ' empty or whitespace string returns False without assigning returnTechnologies.
        Dim processString As String = customProperty.Value.ToString
        If String.IsNullOrWhiteSpace(processString) Then Return False

        Try
            ' Same deferred Cast as the file overload. Any only confirms that at least one item
            ' exists and that the first item is a Technology.
            returnTechnologies = EspritManager.TechnologyUtility.OpenProcessFromString(processString).Cast(Of Technology)
            Return returnTechnologies.Any
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Save the <see cref="Technology"/> process file.
    ''' </summary>
    ''' <param name="processFilePath">Path to save process to.</param>
    ''' <param name="technologies"><see cref="Technology"/> objects to add to process list.</param>
    ''' <returns>True if file is saved, otherwise false.</returns>
    Public Shared Function TrySaveProcess(processFilePath As String, technologies As IEnumerable(Of ITechnology)) As Boolean

        Try
            Call GetTechnologyUtility.SaveProcess(technologies.ToArray, processFilePath)
            ' Success is judged only by the file being present at the path after the call, not by
            ' anything SaveProcess returns.
            Return IO.File.Exists(processFilePath)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Get true if tech uses the specified tool.
    ''' </summary>
    ''' <param name="technology"><see cref="Technology"/> to test.</param>
    ''' <param name="clCode">CL Code to use.</param>
    ''' <param name="toolId">Tool ID to test</param>
    ''' <returns>True if tech uses the specified tool.</returns>
    Private Shared Function UsesTool(technology As ITechnology, clCode As Integer, toolId As String) As Boolean
        With technology
            If .HasClCode(clCode) Then
                ' The CL code number, as a string, is the key used to read the parameter. Its
                ' value is compared with the tool ID using case-insensitive ordinal rules, so "t1"
                ' matches "T1".
                Return (technology(clCode.ToString).Value.ToString.Equals(toolId, StringComparison.OrdinalIgnoreCase))
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Get true if tech uses the specified tool.
    ''' </summary>
    ''' <param name="technology"><see cref="Technology"/> to test.</param>
    ''' <param name="toolID">Tool ID to test.</param>
    ''' <returns>True if tech uses the specified tool.</returns>
    Public Shared Function UsesTool(technology As ITechnology, toolID As String) As Boolean
        ' Returns True as soon as any tool ID CL code listed in ToolUtilities holds this ID. A
        ' technology with none of those codes returns False.
        Return ToolUtilities.ToolIDCLCodeValues.Any(Function(clCode) UsesTool(technology, clCode, toolID))
    End Function

    ''' <summary>
    ''' Get true if tech uses the specified tool and what cl codes are used.
    ''' </summary>
    ''' <param name="technology"><see cref="Technology"/> to test.</param>
    ''' <param name="toolID">Tool ID to test.</param>
    ''' <param name="returnToolCLCodes">CL Codes that use the tool's ID.</param>
    ''' <returns>True if tech uses the specified tool, otherwise false.</returns>
    Public Shared Function UsesTool(technology As ITechnology,
                                    toolID As String,
                                    ByRef returnToolCLCodes As IEnumerable(Of Integer)) As Boolean
        ' The query is deferred, so returnToolCLCodes is not a stored list. Each time the caller
        ' enumerates it, UsesTool runs again against the technology's current values. Any stops at
        ' the first matching CL code.
        returnToolCLCodes = (From clCode In ToolUtilities.ToolIDCLCodeValues
                             Where UsesTool(technology, clCode, toolID))
        Return returnToolCLCodes.Any
    End Function


#End Region

    ''' <summary>
    ''' The values equal vbOK (1) and vbCancel (2), so they compare directly with standard message
    ''' box results.
    ''' </summary>
    Public Enum TechEditResult
        ''' <summary>
        ''' Operation completed successfully.
        ''' </summary>
        OK = vbOK
        ''' <summary>
        ''' User canceled the operation.
        ''' </summary>
        Cancel = vbCancel
    End Enum

End Class
