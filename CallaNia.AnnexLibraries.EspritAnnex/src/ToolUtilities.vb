Imports Tech = EspritTechnology
Imports Feat = EspritFeatures
Imports System.Collections.ObjectModel
Imports EspritConstants
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.EspritAssistant
Imports CallaNia.ESPRIT.API.Security

''' <summary>
''' Shared helpers working on the active document, its machine setup and its tool library through
''' EspritManager.
''' </summary>
Public Class ToolUtilities

    ''' <summary>
    ''' Turret and station IDs are 1-based throughout this class.
    ''' </summary>
    Protected Const StationIDOutOfRange As String = "StationID must be from 1 to the Stations.Count for that Turret."
    Protected Const TurretIDOutOfRange As String = "TurretID must be from 1 to Turrets.Count."

    ''' <summary>
    '''  Tool ID parameter name.
    ''' </summary>
    Public Const ToolIDParameterName As String = "ToolID"
    Public Const FinishToolIDParameterName As String = "FinishToolID"
    Public Const FloorFinishToolIDParameterName As String = "FloorFinishToolID"
    Public Const TrailingToolToolIDParameterName As String = "TrailingToolID"

    ''' <summary>
    ''' The default tool id that indicates that the user has not selected a specific tool yet,
    ''' but has instead selected to create a new tool during setup and assign it later.
    ''' </summary>
    Public Const UnselectedToolId As String = "--??????--"

    ''' <summary>
    ''' CLCodes of the Primary Tool, Holder and Shank Tool Ids.
    ''' </summary>
    Public Enum ToolIDCLCodes
        Tool1 = 498
        Tool2 = 711
        Tool3 = 1707
    End Enum

    ''' <summary>
    ''' These strings must stay equal to the ToolIDCLCodes values. HasClCode is checked with the
    ''' enum and Item is read with the string.
    ''' </summary>
    Public Const Tool1CLCodeStr As String = "498"
    Public Const Tool2CLCodeStr As String = "711"
    Public Const Tool3CLCodeStr As String = "1707"

    ''' <summary>
    ''' A list of the CLCodes of the Primary Tool, Holder and Shank Tool Ids.
    ''' </summary>
    Public Shared ReadOnly ToolIDCLCodesStr As String() = {Tool1CLCodeStr, Tool2CLCodeStr, Tool3CLCodeStr}

    ''' <summary>
    ''' A list of the CLCodes of the Primary Tool, Holder and Shank Tool Ids.
    ''' </summary>
    Public Shared ReadOnly ToolIDCLCodeValues As Integer() = {ToolIDCLCodes.Tool1, ToolIDCLCodes.Tool2, ToolIDCLCodes.Tool3}

    ''' <summary>
    ''' Casts the object into a Tool object and returns the result. An alias to simplify code, improve readability and reduce code clutter.
    ''' </summary>
    Public Shared Function CTool(tool As Object) As Tech.Tool
        ' Yields Nothing when the object is not a Tool.
        Return TryCast(tool, Tech.Tool)
    End Function

    ''' <summary>
    ''' Returns the values of the Tool Ids of all of the defined tools, regardless of whether they are assigned to a station.
    ''' </summary>
    Public Shared Function GetAllToolIds() As IEnumerable(Of String)
        Return GetAllTools().Select(Function(tool) tool.ToolID)
    End Function

    ''' <summary>
    ''' Returns the collection of all of the tool objects in the tool library.
    ''' </summary>
    Public Shared Function GetAllTools() As IEnumerable(Of Tech.Tool)
        Return EspritManager.Tools.Cast(Of Tech.Tool)()
    End Function

    ''' <summary>
    ''' Returns a boolean array indicating whether a particular station on a turret has an Auto Tool Changer.
    ''' </summary>
    Public Shared Function GetAutoToolChangerSettings(ByVal stations As Esprit.Stations) As Boolean()
        With stations
            ' The array is declared with upper bound Count, so its length is Count + 1 and index 0
            ' always stays False. Indices then match 1-based station IDs: with 4 stations the
            ' length is 5 and items 1 to 4 hold the settings.
            Dim returnBooleanArray(.Count) As Boolean
            For i As Integer = 1 To .Count
                returnBooleanArray(i) = .Item(i).AutomaticToolChange()
            Next
            Return returnBooleanArray
        End With
    End Function

    ''' <summary>
    ''' Returns a two dimensional boolean array indicating whether a particular station on a turret has an Auto Tool Changer.
    ''' </summary>
    ''' <remarks>This is generally only used internally as it carries the assumption of 1 or more turrets.</remarks>
    Public Shared Function GetAutoToolChangerSettings() As Boolean()()
        ' The outer array is 0-based by turret, so item (0) is turret 1. Each inner array is
        ' indexed by station ID as above.
        Dim returnValue As New List(Of Boolean())
        With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            For i = 1 To .Count
                returnValue.Add(GetAutoToolChangerSettings(.Item(i).Stations))
            Next
        End With
        Return returnValue.ToArray()
    End Function

    ''' <summary>
    ''' Gets the overall bounding box of the given tool geometry.
    ''' </summary>
    Public Shared Function GetBoundingBox(ByVal geometry As Tech.IGeometry) As EspritGeometry.ComPoint()
        ' Only bounded elements contribute to the box.
        Return ComGeometryUtilities.GetBoundingBox(geometry.OfType(Of EspritGeometryBase.ComGeoBounded)())
    End Function

    ''' <summary>
    ''' Gets the custom tool geometry assigned to the given tool.
    ''' </summary>
    Public Shared Function GetCustomGeometryValue(ByVal toolTech As Tech.ITechnology) As Tech.IGeometry
        With toolTech
            ' Yields Nothing when the tool has no insert geometry code.
            If Not .HasClCode(CLCodes.CL.InsertGeometry) Then Return Nothing
            Return CType(CType(.Item(CStr(CLCodes.CL.InsertGeometry)), Tech.IParameter).Value, Tech.IGeometry)
        End With
    End Function

    ''' <summary>
    ''' Gets the custom tool geometry as an enumerable object, useful when iterating over the elements.
    ''' </summary>
    ''' <returns>Returns Nothing if the provided parameter's value is not a 'Geometry' object.</returns>
    Public Shared Function GetCustomGeometry(ByVal parameter As Tech.IParameter) As IEnumerable(Of EspritGeometryBase.ComGeoBounded)
        Dim geometry As Tech.IGeometry = TryCast(parameter.Value, Tech.IGeometry)
        If geometry Is Nothing Then Return Nothing
        Return geometry.OfType(Of EspritGeometryBase.ComGeoBounded)()
    End Function

    ''' <summary>
    ''' Returns the custom geometry of the given tool an IEnumberable so that it may be iterated over.
    ''' </summary>
    Public Shared Function GetCustomGeometry(ByVal toolTech As Tech.ITechnology) As IEnumerable(Of EspritGeometryBase.ComGeoBounded)
        Dim geometry As Tech.IGeometry = GetCustomGeometryValue(toolTech)
        If geometry Is Nothing Then Return Nothing
        Return geometry.OfType(Of EspritGeometryBase.ComGeoBounded)()
    End Function

    Public Shared Function GetToolAssemblies() As IEnumerable(Of Esprit.ComToolAssembly)
        Return EspritManager.Document.ToolAssemblies.Cast(Of Esprit.ComToolAssembly)()
    End Function

    Public Shared Function GetToolAssemblyMountedOn(ByVal toolId As String) As Esprit.ComToolAssembly
        ' The first assembly carrying the tool, or Nothing when none does.
        Return GetToolAssemblies().FirstOrDefault(Function(item) IsMountedOn(item, toolId))
    End Function

    Public Shared Function IsMountedOn(ByVal toolAssembly As Esprit.ComToolAssembly, ByVal toolId As String) As Boolean
        ' Matches on exact, case-sensitive ID equality, unlike ToolExists.
        Return toolAssembly.AllMountedTools.Cast(Of Esprit.MountedTool)().Any(Function(item) toolId.Equals(GetToolId(item.Tool)))
    End Function

    Public Shared Function GetToolId(ByVal toolTech As Tech.ITechnology) As String
        ' Yields Nothing when the technology is not a Tool.
        Return (TryCast(toolTech, Tech.Tool))?.ToolID
    End Function

    Public Shared Function GetToolFolder() As String
        Return EspritManager.Configuration.GetFileDirectory(espFileType.espFileLibrary)
    End Function

    ''' <summary>
    ''' Returns the Tool Ids of the tools assigned to a given operation.
    ''' </summary>
    Public Shared Function GetToolIDs(ByVal operation As Esprit.PartOperation) As List(Of String)
        Return GetToolIDs(operation.Technology)
    End Function

    ''' <summary>
    ''' Returns the Tool Ids of the tools assigned to a given technology.
    ''' </summary>
    Public Shared Function GetToolIDs(ByVal technology As Tech.ITechnology) As List(Of String)
        Dim returnValue As New List(Of String)

        With technology
            ' IDs are added in the order Tool1, Tool2, Tool3, skipping absent codes. A position in
            ' the list does not identify the code: with only Tool1 and Tool3 present the list has
            ' 2 items and item (1) is Tool3's ID.
            If .HasClCode(ToolIDCLCodes.Tool1) Then returnValue.Add(.Item(Tool1CLCodeStr).Value.ToString())
            If .HasClCode(ToolIDCLCodes.Tool2) Then returnValue.Add(.Item(Tool2CLCodeStr).Value.ToString())
            If .HasClCode(ToolIDCLCodes.Tool3) Then returnValue.Add(.Item(Tool3CLCodeStr).Value.ToString())
        End With

        Return returnValue
    End Function

    ''' <summary>
    ''' Returns a collection with the tool library.
    ''' </summary>
    Public Shared Function GetTools() As EspritTools.Tools
        Return EspritManager.Tools
    End Function

    ''' <summary>
    ''' Returns the tool objects for the tools assigned to a given operation.
    ''' </summary>
    Public Shared Function GetTools(ByVal operation As Esprit.PartOperation) As Dictionary(Of Integer, Tech.Tool)
        Return GetTools(operation.Technology)
    End Function

    ''' <summary>
    ''' Returns the tool objects for the tools assigned to a given technology.
    ''' </summary>
    Public Shared Function GetTools(ByVal technology As Tech.ITechnology) As Dictionary(Of Integer, Tech.Tool)
        Dim returnDictionary As New Dictionary(Of Integer, Tech.Tool)
        ' One variable is reused for all three lookups. ToolExists assigns it on every call, so no
        ' earlier tool carries over.
        Dim returnTool As Tech.Tool = Nothing

        With technology
            If .HasClCode(ToolIDCLCodes.Tool1) Then
                ' Keys are added only for IDs that resolve to a library tool. Blank, placeholder
                ' or unknown IDs leave their key out of the dictionary.
                If ToolExists(.Item(Tool1CLCodeStr).Value.ToString(), returnTool) Then returnDictionary.Add(ToolIDCLCodes.Tool1, returnTool)
            End If

            If .HasClCode(ToolIDCLCodes.Tool2) Then
                If ToolExists(.Item(Tool2CLCodeStr).Value.ToString(), returnTool) Then returnDictionary.Add(ToolIDCLCodes.Tool2, returnTool)
            End If

            If .HasClCode(ToolIDCLCodes.Tool3) Then
                If ToolExists(.Item(Tool3CLCodeStr).Value.ToString(), returnTool) Then returnDictionary.Add(ToolIDCLCodes.Tool3, returnTool)
            End If
        End With

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Returns a list of tool technology objects that make up the tool library.
    ''' </summary>
    Public Shared Function GetToolTechnologies() As IEnumerable(Of Tech.Technology)
        Return EspritManager.Tools.Cast(Of Tech.Technology)()
    End Function

    ''' <summary>
    ''' Determines whether the given station on a given turret has an automated tool changer.
    ''' </summary>
    Public Shared Function HasAutoToolChanger(ByVal stationID As Integer, Optional ByVal turretID As Integer = 1) As Boolean
        ' Only the lower bounds can be checked before reading the machine setup. Upper bounds are
        ' checked against the turret and station counts below.
        If stationID < 1 Then Throw New ArgumentOutOfRangeException("stationID", StationIDOutOfRange)
        If turretID < 1 Then Throw New ArgumentOutOfRangeException("TurretID", TurretIDOutOfRange)

        With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            If turretID <= .Count Then
                With .Item(turretID).Stations
                    If stationID <= .Count Then
                        Return .Item(stationID).AutomaticToolChange()
                    Else
                        Throw New ArgumentOutOfRangeException("StationID", StationIDOutOfRange)
                    End If
                End With
            Else
                Throw New ArgumentOutOfRangeException("TurretID", TurretIDOutOfRange)
            End If
        End With
    End Function

    ''' <summary>
    ''' Determines whether any station on a given turret has an automated tool changer.
    ''' </summary>
    Public Shared Function HasAutoToolChangerAnyStation(ByVal stations As Esprit.Stations) As Boolean
        ' An empty station collection returns False.
        For Each station As Esprit.Station In stations
            If station.AutomaticToolChange Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Determines whether any tool changer of any station on any turret has an automated tool changer.
    ''' </summary>
    Public Shared Function HasAutoToolChangerStationAnyTurret() As Boolean
        For Each turret As Esprit.Turret In EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            If HasAutoToolChangerAnyStation(turret.Stations) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Determines whether any tool station exists that doesn't have a tool mounted on it.
    ''' </summary>
    ''' <param name="turretID">If you know which turret to search, the workspace location can be found faster by providing the Turret ID in this field.</param>
    ''' <param name="returnStationID">If a station exists, then this return variable will be assigned with the ID of any available station (ie. no tool currently mounted).</param>
    Public Shared Function HasAvailableStation(Optional ByRef turretID As Integer = 0, Optional ByRef returnStationID As Integer = 0) As Boolean
        With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            ' 0 searches every turret and writes the turret found back into turretID. 1 to Count
            ' searches that turret only. Any other value throws.
            Select Case turretID
                Case 0
                    'find station from any turret
                    For curTurretIndex = 1 To .Count

                        ' The loop counter is the ByRef returnStationID, so it is written while
                        ' scanning. When no station is empty it ends one past the last station
                        ' count scanned, so only trust it when True is returned.
                        For returnStationID = 1 To .Item(curTurretIndex).Stations.Count
                            If ToolUtilities.StationIsEmpty(curTurretIndex, returnStationID) Then
                                turretID = curTurretIndex
                                Return True
                            End If
                        Next
                    Next
                ' A turretID above Count, or a negative one, falls through to Case Else and
                ' throws.
                Case 1 To .Count
                    'find station in the given turret.
                    For returnStationID = 1 To .Item(turretID).Stations.Count
                        If ToolUtilities.StationIsEmpty(turretID, returnStationID) Then Return True
                    Next

                Case Else
                    Throw New ArgumentOutOfRangeException("turretID", TurretIDOutOfRange)
            End Select
        End With

        Return False
    End Function

    ''' <summary>
    ''' Determines whether any tool station exists that doesn't have a tool mounted on it.
    ''' </summary>
    ''' <param name="turretID">If you know which turret to search, the workspace location can be found faster by providing the Turret ID in this field.</param>
    ''' <param name="returnStationID">If a station exists, then this return variable will be assigned with the ID of any available station (ie. no tool currently mounted).</param>
    Public Shared Function HasAvailableStation(ByVal stationSearchOrder As espSortOrder, Optional ByRef turretID As Integer = 0, Optional ByRef returnStationID As Integer = 0) As Boolean
        ' Any order other than descending falls back to the ascending overload.
        If (stationSearchOrder <> espSortOrder.espDesc) Then Return HasAvailableStation(turretID, returnStationID)

        With EspritManager.Document.InitialMachineSetup.MachineDefinition.Turrets
            Select Case turretID
                Case 0
                    'find station from any turret
                    For curTurretIndex = 1 To .Count

                        ' Stations are scanned from the highest ID down, but turrets are still
                        ' scanned from 1 upward.
                        For returnStationID = .Item(curTurretIndex).Stations.Count To 1 Step -1
                            If ToolUtilities.StationIsEmpty(curTurretIndex, returnStationID) Then
                                turretID = curTurretIndex
                                Return True
                            End If
                        Next
                    Next
                Case 1 To .Count
                    'find station in the given turret.
                    For returnStationID = .Item(turretID).Stations.Count To 1 Step -1
                        If ToolUtilities.StationIsEmpty(turretID, returnStationID) Then Return True
                    Next

                Case Else
                    Throw New ArgumentOutOfRangeException("turretID", TurretIDOutOfRange)
            End Select
        End With

        Return False
    End Function

    ''' <summary>
    ''' Returns the tool shank type from the given tool Technology, if it has one.
    ''' </summary>
    ''' <returns>Returns an empty value if the shank type is absent from the given tool.</returns>
    Public Shared Function GetShankType(ByVal tool As Tech.Tool) As espToolMillShankType?
        Return GetShankType(CType(tool, Tech.Technology))
    End Function

    ''' <summary>
    ''' Returns the tool shank type from the given tool Technology, if it has one.
    ''' </summary>
    ''' <param name="toolTech">The child technology of the tool.</param>
    ''' <returns>Returns an empty value if the shank type is absent from the given tool.</returns>
    Public Shared Function GetShankType(ByVal toolTech As Tech.Technology) As espToolMillShankType?
        With toolTech
            ' When the ShankType code is absent the function ends without a Return and yields an
            ' empty Nullable.
            If .HasClCode(CLCodes.CL.ShankType) Then Return CType(CType(.Item(CStr(CLCodes.CL.ShankType)), Tech.Parameter).Value, espToolMillShankType)
        End With
    End Function

    ''' <summary>
    ''' Returns a tool id object that is unique.
    ''' </summary>
    ''' <param name="baseToolId">If the value is already unique, then this tool id would be returned. Otherwise, this value will be used as the basis for the new value.</param>
    Public Shared Function GetUniqueToolId(ByVal baseToolId As String) As String
        Return StringUtilities.GetUniqueStringName(baseToolId, GetAllToolIds())
    End Function

    ''' <summary>
    ''' Returns a value indicating whether the custom tool has a custom shank.
    ''' </summary>
    Public Shared Function HasCustomShank(ByVal tool As Tech.Tool) As Boolean
        ' An empty Nullable never equals the enum value, so a tool with no shank type counts as
        ' not having a custom shank.
        Return GetShankType(tool).Equals(espToolMillShankType.espCustomShank)
    End Function

    ''' <summary>
    ''' Returns a value indicating whether the custom tool has a custom shank.
    ''' </summary>
    Public Shared Function HasCustomShank(ByVal toolTech As Tech.Technology) As Boolean
        Return GetShankType(toolTech).Equals(espToolMillShankType.espCustomShank)
    End Function

    ''' <summary>
    ''' Returns a value indicating whether the custom tool has a custom shank.
    ''' </summary>
    Public Shared Function HasCustomShank(ByVal tool As Tech.Tool, ByRef returnCustomShank As Tech.IGeometry) As Boolean
        Return HasCustomShank(CType(tool, Tech.Technology), returnCustomShank)
    End Function

    ''' <summary>
    ''' Returns a value indicating whether the custom tool has a custom shank.
    ''' </summary>
    Public Shared Function HasCustomShank(ByVal toolTech As Tech.Technology, ByRef returnCustomShank As Tech.IGeometry) As Boolean
        ' When the shank is not custom, returnCustomShank is left as the caller passed it and the
        ' function returns False by default.
        If GetShankType(toolTech).Equals(espToolMillShankType.espCustomShank) Then
            returnCustomShank = CType(CType(toolTech.Item(CStr(CLCodes.CL.ShankProfile)), Tech.Parameter).Value, Tech.IGeometry)
            Return True
        End If
    End Function


    ''' <summary>
    ''' Returns True if the given operation has a primary cutter.
    ''' </summary>
    Public Shared Function HasPrimaryTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(operation, ToolUtilities.ToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given technology object has a primary cutter.
    ''' </summary>
    Public Shared Function HasPrimaryTool(ByVal technology As Tech.ITechnology, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(technology, ToolUtilities.ToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given operation has a finish tool.
    ''' </summary>
    Public Shared Function HasFinishTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(operation, ToolUtilities.FinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given technology object has a finish tool.
    ''' </summary>
    Public Shared Function HasFinishTool(ByVal technology As Tech.ITechnology, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(technology, ToolUtilities.FinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given operation has a floor finish tool.
    ''' </summary>
    Public Shared Function HasFloorFinishTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(operation, ToolUtilities.FloorFinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given technology object has a floor finish tool.
    ''' </summary>
    Public Shared Function HasFloorFinishTool(ByVal technology As Tech.ITechnology, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(technology, ToolUtilities.FloorFinishToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given operation has a trailing tool.
    ''' </summary>
    Public Shared Function HasTrailingTool(ByVal operation As Esprit.PartOperation, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(operation, ToolUtilities.TrailingToolToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given technology object has a trailing tool.
    ''' </summary>
    Public Shared Function HasTrailingTool(ByVal technology As Tech.ITechnology, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(technology, ToolUtilities.TrailingToolToolIDParameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given operation has a tool of the given parameter name.
    ''' </summary>
    Private Shared Function HasToolByParameterName(ByVal operation As Esprit.PartOperation, ByVal parameterName As String, ByRef returnToolTech As Tech.Technology) As Boolean
        Return HasToolByParameterName(operation.Technology, parameterName, returnToolTech)
    End Function

    ''' <summary>
    ''' Returns True if the given technology has a tool of the given parameter name.
    ''' </summary>
    Private Shared Function HasToolByParameterName(ByVal technology As Tech.ITechnology, ByVal parameterName As String, ByRef returnToolTech As Tech.Technology) As Boolean
        ' Cleared first so a False result never leaves a previous tool in the output.
        returnToolTech = Nothing

        Dim paramFound As Tech.Parameter = Nothing
        If Not TechnologyParameterUtilities.HasParameter(technology, parameterName, paramFound) Then Return False
        Return ToolExists(paramFound.Value.ToString(), returnToolTech)
    End Function

    Public Shared Function IsCustomTool(ByVal tool As Tech.Tool) As Boolean
        ' The extrusion cutter style counts as custom here and is also the only style
        ' IsAdditiveTool accepts.
        Select Case DirectCast(tool, Tech.ITool).ToolStyle()
            Case espToolType.espInsertByGeometry,
                espToolType.espInsertByProfile,
                espToolType.espExtrusionCutterTool
                Return True

            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsAdditiveTool(ByVal tool As Tech.Tool) As Boolean
        Return IsAdditiveTool(DirectCast(tool, Tech.ITool).ToolStyle)
    End Function

    Public Shared Function IsAdditiveTool(ByVal toolStyle As EspritConstants.espToolType) As Boolean
        Select Case toolStyle
            Case espToolType.espExtrusionCutterTool
                Return True

            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsMillTool(ByVal tool As Tech.Tool) As Boolean
        Return IsMillTool(DirectCast(tool, Tech.ITool).ToolStyle)
    End Function

    Public Shared Function IsMillTool(ByVal toolStyle As EspritConstants.espToolType) As Boolean
        ' This relies on enum member names. A value with no named member turns into digits and
        ' returns False.
        Return toolStyle.ToString().StartsWith("espMillTool", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsTurningTool(ByVal tool As Tech.Tool) As Boolean
        Return IsTurningTool(DirectCast(tool, Tech.ITool).ToolStyle)
    End Function

    Public Shared Function IsTurningTool(ByVal toolStyle As EspritConstants.espToolType) As Boolean
        ' Insert-by-geometry and insert-by-profile styles start with "espInsert", so they count as
        ' turning tools as well as custom tools.
        Return toolStyle.ToString().StartsWith("espInsert", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns the generated graphics.
    ''' </summary>
    ''' <remarks>Remember to remove the returned objects.</remarks>
    Public Shared Function PlotCustomGeometry(ByVal customGeometry As Tech.IGeometry) As Esprit.GraphicObject()
        ' Checked up front so a missing geometry fails with a named argument rather than during
        ' enumeration.
        If customGeometry Is Nothing Then Throw New ArgumentNullException("customGeometry")

        Return PlotElements(customGeometry.Cast(Of EspritGeometryBase.ComGeoBase)())
    End Function

    ''' <summary>
    ''' Returns the generated graphics.
    ''' </summary>
    ''' <remarks>Remember to remove the returned objects.</remarks>
    Private Shared Function PlotElements(ByVal elements As IEnumerable(Of EspritGeometryBase.ComGeoBase)) As Esprit.GraphicObject()
        Return AttributesUtilities.CheckAttributes(Of Esprit.GraphicObject)(
            EspritManager.GraphicsCollection _
                .AddElements(elements.ToArray() _
                    ).Cast(Of Esprit.GraphicObject)() _
                        .ToArray())
    End Function

    Private Shared Function PlotProfile(ByVal profile As Feat.IComDraftConicFeature) As Esprit.GraphicObject()
        If profile Is Nothing Then Throw New ArgumentNullException("profile")

        ' Each feature element is replaced by its underlying geometry object before plotting.
        Return PlotElements(profile.Cast(Of Feat.ComFeatureElement)().Select(Function(item) item.ElementObject).Cast(Of EspritGeometryBase.ComGeoBase))
    End Function

    ''' <summary>
    ''' Plots the Cutter Profile of the given CL Tool.
    ''' </summary>
    ''' <remarks>Remember to delete the returned items when done using them.</remarks>
    Public Shared Function PlotCutterProfile(ByVal tool As Tech.Tool) As Esprit.GraphicObject()
        Dim profile As Feat.IComDraftConicFeature = Nothing
        ' Any failure to build the profile is passed on to the caller with its original error.
        Try
            profile = EspritManager.Document.CreateCutterProfile(tool.ToolID)
        Catch ex As Exception
            Throw
        End Try
        Return PlotProfile(profile)
    End Function

    ''' <summary>
    ''' Plots the Holder Profile of the given CL Tool.
    ''' </summary>
    ''' <remarks>Remember to delete the returned items when done using them.</remarks>
    Public Shared Function PlotHolderProfile(ByVal tool As Tech.Tool) As Esprit.GraphicObject()
        Dim profile As Feat.IComDraftConicFeature = Nothing
        ' Failures are passed on to the caller as in PlotCutterProfile.
        Try
            profile = EspritManager.Document.CreateHolderProfile(tool.ToolID)
        Catch ex As Exception
            Throw
        End Try
        Return PlotProfile(profile)
    End Function

    ''' <summary>
    ''' Plots the Shank Profile of the given CL Tool.
    ''' </summary>
    ''' <remarks>Remember to delete the returned items when done using them.</remarks>
    Public Shared Function PlotShankProfile(ByVal tool As Tech.Tool) As Esprit.GraphicObject()
        Dim profile As Feat.IComDraftConicFeature = Nothing
        ' Failures are passed on to the caller as in PlotCutterProfile.
        Try
            profile = EspritManager.Document.CreateShankProfile(tool.ToolID)
        Catch ex As Exception
            Throw
        End Try
        Return PlotProfile(profile)
    End Function

    ''' <summary>
    ''' Plots the Tool Profile of the given CL Tool.
    ''' </summary>
    ''' <remarks>Remember to delete the returned items when done using them.</remarks>
    Public Shared Function PlotToolProfile(ByVal tool As Tech.Tool) As Esprit.GraphicObject()
        Dim profile As Feat.IComDraftConicFeature = Nothing
        ' Failures are passed on to the caller as in PlotCutterProfile.
        Try
            profile = EspritManager.Document.CreateToolProfile(tool.ToolID)
        Catch ex As Exception
            Throw
        End Try
        Return PlotProfile(profile)
    End Function

    ''' <summary>
    ''' Removes unused tools from the machine. Returns True if tools were removed.
    ''' </summary>
    Public Shared Function RemoveUnusedTools() As Boolean
        ' Tool removal and holder removal each run in their own undo transaction. The second one
        ' only opens when at least one tool was removed.
        EspritManager.Document.OpenUndoTransaction()

        'Attempt to remove the tool
        Dim toolSuccessfullyRemoved As Boolean
        Dim unmountedAssemblies As New List(Of Esprit.ComToolAssembly)
        With EspritManager.Tools
            Dim initialCount As Integer = .Count
            ' Walk the library from the last index down to 1, so removing a tool by index only
            ' shifts items already visited. With 5 tools, removing number 3 moves 4 and 5 down,
            ' but both were checked before 3.
            For toolIndex As Integer = initialCount To 1 Step -1
                Dim toolCandidate As Tech.Tool = CType(.Item(toolIndex), Tech.Tool)
                If Not EspritManager.Document.ToolInUse(toolCandidate) Then
                    ' Record the holder before the tool is removed. Holders are only cleaned up in
                    ' the second pass, once every unused tool is gone.
                    Dim findMountedAssembly = ToolUtilities.GetToolAssemblyMountedOn(toolCandidate.ToolID)
                    If findMountedAssembly IsNot Nothing Then unmountedAssemblies.Add(findMountedAssembly)
                    .Remove(toolIndex)
                End If
            Next

            ' Success is judged by the library count dropping, not by each Remove call. One
            ' removal is enough to return True.
            toolSuccessfullyRemoved = .Count < initialCount 'tools in tool library were removed.
        End With
        EspritManager.Document.CloseUndoTransaction(toolSuccessfullyRemoved)

        'Remove all empty tool assemblies ("holders") that had tools that were mounted on them that were deleted.
        If toolSuccessfullyRemoved Then
            EspritManager.Document.OpenUndoTransaction()

            With EspritManager.Document.ToolAssemblies
                Dim initialCount As Integer = .Count

                ' Distinct so a holder that carried several removed tools is unmounted and removed
                ' only once.
                For Each toolAssembly As Esprit.ComToolAssembly In unmountedAssemblies.Distinct()
                    ' Only holders left with no mounted tools are removed. A holder that still
                    ' carries a tool in use stays.
                    If toolAssembly.AllMountedTools.Count = 0 Then
                        toolAssembly.Unmount()
                        .Remove(CStr(toolAssembly.Id))
                    End If
                Next

                Dim assembliesRemoved As Boolean = .Count < initialCount
                EspritManager.Document.CloseUndoTransaction(assembliesRemoved)
            End With
        End If

        ' The result reflects tool removal only. Whether any holders were removed does not change
        ' it.
        Return toolSuccessfullyRemoved
    End Function

    ''' <summary>
    ''' Returns True if the given station on a given turret contains a tool. No tool was found if returnTool = Nothing.
    ''' </summary>
    Public Shared Function StationContainsTool(ByVal turretID As Integer, ByVal stationID As Integer, Optional ByRef returnTool As Tech.Tool = Nothing) As Boolean
        ' Every library tool is checked against the turret and station. HasAvailableStation calls
        ' this once per station, so a full search costs stations × tools lookups.
        For Each tool As Tech.Tool In ToolUtilities.GetTools()
            returnTool = tool
            With EspritManager.Document.ToolAssemblies
                If .GetTurret(tool.ToolID).TurretID() = turretID AndAlso .GetStation(tool.ToolID).StationID() = stationID Then Return True
            End With
        Next
        ' Cleared so a False result never leaves the last tool scanned in returnTool.
        returnTool = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Returns True if the given station on given turret does NOT contain a tool.
    ''' </summary>
    Public Shared Function StationIsEmpty(ByVal turretID As Integer, ByVal stationID As Integer) As Boolean
        Return Not StationContainsTool(turretID, stationID)
    End Function

    Public Shared Function TechnologyFromTool(ByVal tool As Tech.Tool) As Tech.Technology
        Return CType(tool, Tech.Technology)
    End Function

    ''' <summary>
    ''' Returns True if a tool by the given id exists.
    ''' </summary>
    ''' <param name="returnTool">The tool, if found.</param>
    Public Shared Function ToolExists(ByVal toolID As String, Optional ByRef returnTool As Tech.Tool = Nothing) As Boolean
        ' Blank IDs and the UnselectedToolId placeholder count as no tool without searching. The
        ' placeholder check is case-sensitive.
        If String.IsNullOrWhiteSpace(toolID) OrElse UnselectedToolId.Equals(toolID) Then
            returnTool = Nothing
            Return False
        End If

        ' The library lookup ignores case, so "end mill 10" finds "END MILL 10". IsMountedOn
        ' compares IDs with case-sensitive Equals instead.
        returnTool = GetAllTools().FirstOrDefault(Function(tool) tool.ToolID.Equals(toolID, StringComparison.OrdinalIgnoreCase))
        Return (returnTool IsNot Nothing)
    End Function

    ''' <summary>
    ''' Returns True if a tool by the given id exists.
    ''' </summary>
    ''' <param name="returnTechnology">The technology object of the tool, if found.</param>
    Public Shared Function ToolExists(ByVal toolID As String, ByRef returnTechnology As Tech.Technology) As Boolean
        Dim returnTool As Tech.Tool = Nothing
        ' The Tool found is widened to its Technology. A failed lookup leaves returnTechnology as
        ' Nothing.
        returnTechnology = If(ToolExists(toolID, returnTool), returnTool, Nothing)
        Return returnTechnology IsNot Nothing
    End Function

    Public Shared Function TryGetTool1(ByVal operation As Esprit.PartOperation, ByRef returnTool1 As Tech.Technology) As Boolean
        Return TryGetTool1(operation.Technology, returnTool1)
    End Function

    Public Shared Function TryGetTool1(ByVal operation As Esprit.PartOperation, ByRef returnTool1 As Tech.Tool) As Boolean
        Return TryGetTool1(operation.Technology, returnTool1)
    End Function

    Public Shared Function TryGetTool2(ByVal operation As Esprit.PartOperation, ByRef returnTool2 As Tech.Tool) As Boolean
        Return TryGetTool2(operation.Technology, returnTool2)
    End Function

    Public Shared Function TryGetTool2(ByVal operation As Esprit.PartOperation, ByRef returnTool2 As Tech.Technology) As Boolean
        Return TryGetTool2(operation.Technology, returnTool2)
    End Function

    Public Shared Function TryGetTool3(ByVal operation As Esprit.PartOperation, ByRef returnTool3 As Tech.Technology) As Boolean
        Return TryGetTool3(operation.Technology, returnTool3)
    End Function

    Public Shared Function TryGetTool3(ByVal operation As Esprit.PartOperation, ByRef returnTool3 As Tech.Tool) As Boolean
        Return TryGetTool3(operation.Technology, returnTool3)
    End Function

    Public Shared Function TryGetTool1(ByVal technology As Tech.ITechnology, ByRef returnTool1 As Tech.Technology) As Boolean
        ' Output is cleared first. When the CL code is absent the function ends without a Return
        ' and yields False.
        returnTool1 = Nothing
        With technology
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool1) Then Return ToolExists(.Item(ToolUtilities.Tool1CLCodeStr).Value.ToString(), returnTool1)
        End With
    End Function

    Public Shared Function TryGetTool1(ByVal technology As Tech.ITechnology, ByRef returnTool1 As Tech.Tool) As Boolean
        returnTool1 = Nothing
        With technology
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool1) Then Return ToolExists(.Item(ToolUtilities.Tool1CLCodeStr).Value.ToString(), returnTool1)
        End With
    End Function

    Public Shared Function TryGetTool2(ByVal technology As Tech.ITechnology, ByRef returnTool2 As Tech.Technology) As Boolean
        returnTool2 = Nothing
        With technology
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool2) Then Return ToolExists(.Item(ToolUtilities.Tool2CLCodeStr).Value.ToString(), returnTool2)
        End With
    End Function

    Public Shared Function TryGetTool2(ByVal technology As Tech.ITechnology, ByRef returnTool2 As Tech.Tool) As Boolean
        returnTool2 = Nothing
        With technology
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool2) Then Return ToolExists(.Item(ToolUtilities.Tool2CLCodeStr).Value.ToString(), returnTool2)
        End With
    End Function

    Public Shared Function TryGetTool3(ByVal technology As Tech.ITechnology, ByRef returnTool3 As Tech.Technology) As Boolean
        returnTool3 = Nothing
        With technology
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool3) Then Return ToolExists(.Item(ToolUtilities.Tool3CLCodeStr).Value.ToString(), returnTool3)
        End With
    End Function

    Public Shared Function TryGetTool3(ByVal technology As Tech.ITechnology, ByRef returnTool3 As Tech.Tool) As Boolean
        returnTool3 = Nothing
        With technology
            If .HasClCode(ToolUtilities.ToolIDCLCodes.Tool3) Then Return ToolExists(.Item(ToolUtilities.Tool3CLCodeStr).Value.ToString(), returnTool3)
        End With
    End Function

    ''' <summary>
    ''' Returns true if the given technology is a tool, with that tool defined in the returnTool output variable.
    ''' </summary>
    Public Shared Function TryGetToolFromTechnology(ByVal technology As Tech.Technology, ByRef returnTool As Tech.Tool) As Boolean
        returnTool = Nothing
        ' The type is checked before the cast, so non-tool technologies return False instead of
        ' throwing.
        If TechnologyUtilities.GetTechnologyUtility().IsTool(technology.TechnologyType) Then
            returnTool = CType(technology, Tech.Tool)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Ensures the given tool has a tool assigned to it. If it doesn't have one, then assign one to it.
    ''' </summary>
    Public Shared Function ValidateToolId(ByVal toolTechnology As Tech.ITechnology, ByVal baseToolIdIfInvalid As String) As Boolean
        ' Technologies that are not tools are left untouched and return False.
        If Not TechnologyUtilities.IsTool(toolTechnology) Then Return False

        'Init Tool Id with temp Id upon creation if null or empty.
        With toolTechnology.Item(ToolUtilities.Tool1CLCodeStr)
            ' Only a blank ID is replaced. An existing ID is kept as it is, and the new one is
            ' made unique against every library tool ID.
            If String.IsNullOrWhiteSpace(.Value) Then .Value = ToolUtilities.GetUniqueToolId(baseToolIdIfInvalid)
        End With

        Return True
    End Function

    ''' <summary>
    ''' Adds the given geometry from the custom geometry.
    ''' </summary>
    Public Shared Sub AddGeometry(ByVal customGeometry As Tech.IGeometry, ByVal geometryToAdd As IEnumerable(Of EspritGeometryBase.ComGeoBounded), Optional ByVal clearFirst As Boolean = False)
        ' With clearFirst the existing geometry is emptied before the new items are added.
        If clearFirst Then customGeometry.Clear()
        geometryToAdd.ToList().ForEach(Sub(item) customGeometry.Add(item))
    End Sub

    ''' <summary>
    ''' Removes and optionally replaces the given geometry from the custom geometry.
    ''' </summary>
    Public Shared Sub ReplaceGeometry(ByVal customGeometry As Tech.IGeometry, ByVal replacementGeometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded))
        AddGeometry(customGeometry, replacementGeometry, True)
    End Sub

    ''' <summary>
    ''' Removes and optionally replaces the given geometry from the custom geometry.
    ''' </summary>
    Public Shared Sub ReplaceGeometry(ByVal customGeometry As Tech.IGeometry, ByVal replacementGeometry As Tech.IGeometry)
        ' Elements that are not ComGeoBounded are dropped from the replacement.
        Dim realReplacementGeometry As IEnumerable(Of EspritGeometryBase.ComGeoBounded) = replacementGeometry.OfType(Of EspritGeometryBase.ComGeoBounded)()
        AddGeometry(customGeometry, realReplacementGeometry, True)
    End Sub

    ''' <summary>
    ''' Replaces a tool with another tool and optionally deletes the original tool on completion.
    ''' </summary>
    Public Shared Sub ReplaceTool(ByVal toolToReplace As Tech.Tool, ByVal replacementTool As Tech.Tool, ByVal operations As IEnumerable(Of Esprit.PartOperation), Optional ByVal tryDeleteOriginal As Boolean = False, Optional ByVal tryRenameReplacement As Boolean = False)
        ' When both tools have the same style, the per-operation validity check is skipped.
        ' Otherwise operations that reject the replacement keep the original tool.
        Dim checkToolStyle As Boolean = DirectCast(toolToReplace, Tech.ITool).ToolStyle() = DirectCast(replacementTool, Tech.ITool).ToolStyle()

        'Replace tools from operations.
        For Each operation In operations
            'Change tool for specified operations.
            Dim toolPositions As IEnumerable(Of Integer) = Nothing
            If OperationUtilities.UsesTool(operation, DirectCast(toolToReplace, Tech.ITool).ToolID, toolPositions) Then
                If checkToolStyle OrElse OperationUtilities.IsToolValidForOperation(operation, replacementTool) Then
                    Dim operationTechnology As Tech.Technology = operation.Technology
                    ' Every CL position that UsesTool reported for the old tool is repointed, so a
                    ' tool used in more than one slot is replaced in each.
                    For Each index As Integer In toolPositions
                        CType(operationTechnology.Item(CStr(index)), Tech.Parameter).Value = DirectCast(replacementTool, Tech.ITool).ToolID
                    Next
                End If
            End If
        Next

        'Delete original now if required. Try renaming ToolToDelete to the New Tool ID.
        If tryDeleteOriginal Then
            Dim toolToDelete As String = DirectCast(toolToReplace, Tech.ITool).ToolID
            ' The original is deleted only if nothing uses it anymore, for example after an
            ' operation rejected the replacement. The rename happens only after the delete, so the
            ' two IDs never coexist.
            If Not EspritManager.Document.ToolInUse(toolToDelete) Then
                EspritManager.Tools.Remove(toolToDelete)

                'Rename the tool if specified to do so.
                If tryRenameReplacement Then DirectCast(replacementTool, Tech.ITool).ToolID = toolToDelete
            End If
        End If
    End Sub

    Public Shared Function TryGetLegacyCoolant(ByVal tool As Tech.ITool) As espCoolantType?
        Try
            Return tool.Coolant
        Catch ex As Exception
            ' Any exception from reading Coolant is treated as the property being unavailable and
            ' yields an empty value.
            Return Nothing
        End Try
    End Function

    Public Shared Function TrySetLegacyCoolant(ByVal tool As Tech.ITool, ByVal value As espCoolantType) As Boolean
        Try
            tool.Coolant = value
            ' The value is read back, so a set that does not take effect returns False even
            ' without an exception.
            Return (tool.Coolant = value)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the value of the coolant value, whether it's the actual value for the V13 and prior or 
    ''' if it's a Custom value for CL code 7254 in V14+.
    ''' </summary>
    Public Shared Function GetCoolantValue(ByVal tool As Tech.ITool, Optional ByRef usesNewCoolant As Boolean = False) As Integer
        ' A legacy read that throws yields an empty value, which selects the CL code 7254 path.
        Dim coolantValue As espCoolantType? = TryGetLegacyCoolant(tool)
        If coolantValue.HasValue() Then
            Return coolantValue.Value
        Else
            ' usesNewCoolant is only ever set to True here. When the legacy value exists, the
            ' caller's value is left unchanged.
            usesNewCoolant = True
            Return DirectCast(tool, Tech.Technology).Item("7254").Value
        End If
    End Function
End Class
