Imports System.Text.RegularExpressions
Imports ESPRIT.KBMDAL.Collections.CuttingTools
Imports ESPRIT.KBMDAL.Collections.PartsFeaturesProcesses
Imports System.Runtime.InteropServices
Imports EspritConstants

''' <summary>
''' Copies user-defined KBM parameter columns onto new operations and tools by CL code. The Add*
''' registrations must be made before the create and edit handlers run, because only registered CL
''' codes are ever added.
''' </summary>
Public Class KBMParameterManager
	''' Manager for Technology parameters. 
	''' 
	''' Provides methods for the addition of parameters to operations or tools.
	''' 
	''' With the use of the TryAdd*Parameters* functions, parameters will be added 
	''' from the kbm to the Technology. The ITechnology used to call TryAdd* are 
	''' passed into an event after the parameters are succesfully added for use by the
	''' annex. 
	''' 
	''' In the KBMOptions file, a CL code number and type is assigned to a parameter 
	''' column of the kbm table in the processStepTable and cutterTable dictionaries.
	''' When adding parameters to the Technology, indicate CL code of the parameter that is 
	''' being added to the Technology.
	''' 
	''' The process parameter or tool parameter type is typically set to a String. This allows
	''' for expressions to be placed in the parameterization page fields for those values associated
	''' with the type. Remember to include double quotes in all expressions.
	Private document As Esprit.Document
	Private graphicsCollection As Esprit.GraphicsCollection
	Private technologyUtility As EspritTechnology.TechnologyUtility
	Private tools As EspritTools.Tools
	''' <summary>
	''' Fired after custom parameters have been added to the process operation
	''' </summary>
	''' <param name="withExpressions">True only if at least one parameter value contains an expression.</param>
	Public Event ProcessParametersAdded(operation As Esprit.PartOperation, withExpressions As Boolean)
	''' <summary>
	''' Fired after custom paramters have been added to the tool
	''' </summary>
	''' <param name="withExpressions">True only if at least one parameter value contains an expression.</param>
	Public Event ToolParametersAdded(tool As EspritTechnology.Technology, withExpressions As Boolean)

	''' <summary>
	''' An immutable record of a CL code, its parameter name and its type. The subclasses differ
	''' only in which technology types AppliesTo accepts.
	''' </summary>
	Private MustInherit Class AddedParameterDataBase
		Implements IAddedParameterData

		Sub New(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType)
			_CLCode = clCode
			_ParameterName = parameterName
			_ParameterType = parameterType
		End Sub
		Public MustOverride Function AppliesTo(technologyType As espTechnologyType) As Boolean Implements IAddedParameterData.AppliesTo

		Public ReadOnly Property CLCode As Integer Implements IAddedParameterData.CLCode

		Public ReadOnly Property ParameterName As String Implements IAddedParameterData.ParameterName

		Public ReadOnly Property ParameterType As espTechnologyCodeType Implements IAddedParameterData.ParameterType
	End Class

	Private Class AddedParameterDataAllTechTypes
		Inherits AddedParameterDataBase
		Sub New(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType)
			MyBase.New(clCode, parameterName, parameterType)
		End Sub
		Public Overrides Function AppliesTo(technologyType As espTechnologyType) As Boolean
			Return True
		End Function
	End Class

	Private Class AddedParameterDataMultipleTechTypes
		Inherits AddedParameterDataBase
		Sub New(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType, technologyTypes As IEnumerable(Of espTechnologyType))
			MyBase.New(clCode, parameterName, parameterType)
			' The sequence is stored as passed and searched again on every AppliesTo call, so
			' changing it after registration changes which technologies match.
			Me.appliesToTechnologyTypes = technologyTypes
		End Sub
		Public Overrides Function AppliesTo(technologyType As espTechnologyType) As Boolean
			Return appliesToTechnologyTypes.Contains(technologyType)
		End Function
		Private ReadOnly appliesToTechnologyTypes As IEnumerable(Of espTechnologyType)
	End Class

	Private Class AddedParameterDataSingleTechType
		Inherits AddedParameterDataBase
		Sub New(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType, technologyType As espTechnologyType)
			MyBase.New(clCode, parameterName, parameterType)
			Me.appliesToTechnologyType = technologyType
		End Sub
		Public Overrides Function AppliesTo(technologyType As espTechnologyType) As Boolean
			Return technologyType = appliesToTechnologyType
		End Function
		Private ReadOnly appliesToTechnologyType As espTechnologyType
	End Class

	''' <summary>
	''' Returned by every Add* method so a caller can keep the registered data for its own
	''' value-setting code.
	''' </summary>
	Public Interface IAddedParameterData
		ReadOnly Property CLCode() As Integer
		ReadOnly Property ParameterName() As String
		ReadOnly Property ParameterType() As espTechnologyCodeType
		Function AppliesTo(technologyType As espTechnologyType) As Boolean
	End Interface

	''' <summary>
	''' Only PartOperation items in the created array are handled; other graphics are skipped. The
	''' event is raised only when at least one parameter was added.
	''' </summary>
	Private Sub graphicsCollection_OnCreate(GraphicsArray As Object)
		For Each operation As Esprit.PartOperation In CType(GraphicsArray, Esprit.GraphicsArray).OfType(Of Esprit.PartOperation)()
			Dim technology = DirectCast(operation.Technology, EspritTechnology.Technology)
			Dim withExpressions As Boolean
			If TryAddProcessParameters(technology, withExpressions) Then
				RaiseEvent ProcessParametersAdded(operation, withExpressions)
			End If
		Next
	End Sub

	''' <summary>
	''' This path raises no ProcessParametersAdded or ToolParametersAdded event. TechEditType is
	''' ignored, and Override and ResultCode are left as they arrive.
	''' </summary>
	Private Sub technologyUtility_OnEdit(ByVal Technology As Object, ByVal TechEditType As EspritConstants.espTechEditType, ByRef Override As Boolean, ByRef ResultCode As Integer) 
		Me.TryAddParameters(DirectCast(Technology, EspritTechnology.Technology)) 
	End Sub

	Private Sub tools_OnCreate(Tool As Object)
		Dim tool1 = DirectCast(Tool, EspritTechnology.Technology)
		Dim withExpressions As Boolean
		If TryAddToolParameters(tool1, withExpressions) Then
			RaiseEvent ToolParametersAdded(tool1, withExpressions)
		End If
	End Sub

	''' <summary>
	''' Several entries may share a CL code here, but two that apply to the same technology type
	''' make GetAddedParameters throw.
	''' </summary>
	Private Property ProcessAddedParameters As List(Of IAddedParameterData)
	Private Property ToolAddedParameters As List(Of IAddedParameterData)

	Private ReadOnly concatenateResx As Regex

	''' <summary>
	''' Adds information about a process parameter that is to be set by the annex,
	''' the parameter name, CLCode, type, and one or more technology types to
	''' which the parameter applies.
	''' </summary>
	''' <param name="parameterName">This must match the parameter name typed into the KBM column heading.</param>
	''' <param name="technologyTypes">One or more technologies to which the parameter applies, may be null.</param>
	''' <returns>Provides certain data that can be used in writing value setting code: parameter value only, value of the property itself, linked value of the property itself.</returns>
	Public Function AddProcessParameterData(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Dim mpd As IAddedParameterData
		' A null or empty sequence both register the parameter for every technology type.
		If technologyTypes?.Any Then
			mpd = New AddedParameterDataMultipleTechTypes(clCode, parameterName, parameterType, technologyTypes)
		Else
			mpd = New AddedParameterDataAllTechTypes(clCode, parameterName, parameterType)
		End If
		ProcessAddedParameters.Add(mpd)
		Return mpd
	End Function

	Public Function AddProcessBoolOnOff(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBool, technologyTypes)
	End Function
	Public Function AddProcessBoolYesNo(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBoolYesNo, technologyTypes)
	End Function
	Public Function AddProcessEnum(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyEnum, technologyTypes)
	End Function
	Public Function AddProcessInteger(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyInt, technologyTypes)
	End Function
	Public Function AddProcessReal(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyReal, technologyTypes)
	End Function
	Public Function AddProcessString(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyString, technologyTypes)
	End Function

	''' <summary>
	''' Overloads taking a single espTechnologyType match only that type. Passing a sequence, or
	''' nothing, selects the optional-argument overloads above.
	''' </summary>
	Public Function AddProcessParameterData(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType, technologyType As espTechnologyType) As IAddedParameterData
		Dim parameterData As New AddedParameterDataSingleTechType(clCode, parameterName, parameterType, technologyType)
		ProcessAddedParameters.Add(parameterData)
		Return parameterData
	End Function
	Public Function AddProcessBoolOnOff(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBool, technologyType)
	End Function
	Public Function AddProcessBoolYesNo(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBoolYesNo, technologyType)
	End Function
	Public Function AddProcessEnum(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyEnum, technologyType)
	End Function
	Public Function AddProcessInteger(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyInt, technologyType)
	End Function
	Public Function AddProcessReal(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyReal, technologyType)
	End Function
	Public Function AddProcessString(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddProcessParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyString, technologyType)
	End Function


	Public Function AddToolParameterData(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Dim toolParameterData As IAddedParameterData
		If technologyTypes?.Any Then
			toolParameterData = New AddedParameterDataMultipleTechTypes(clCode, parameterName, parameterType, technologyTypes)
		Else
			toolParameterData = New AddedParameterDataAllTechTypes(clCode, parameterName, parameterType)
		End If
		Me.ToolAddedParameters.Add(toolParameterData)
		Return toolParameterData
	End Function

	Public Function AddToolBoolOnOff(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBool, technologyTypes)
	End Function
	Public Function AddToolBoolYesNo(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBoolYesNo, technologyTypes)
	End Function
	Public Function AddToolEnum(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyEnum, technologyTypes)
	End Function
	Public Function AddToolInteger(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyInt, technologyTypes)
	End Function
	Public Function AddToolReal(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyReal, technologyTypes)
	End Function
	Public Function AddToolString(clCode As Integer, parameterName As String, Optional technologyTypes As IEnumerable(Of espTechnologyType) = Nothing) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyString, technologyTypes)
	End Function

	Public Function AddToolParameterData(clCode As Integer, parameterName As String, parameterType As espTechnologyCodeType, technologyType As espTechnologyType) As IAddedParameterData
		Dim parameterData As New AddedParameterDataSingleTechType(clCode, parameterName, parameterType, technologyType)
		ToolAddedParameters.Add(parameterData)
		Return parameterData
	End Function
	Public Function AddToolBoolOnOff(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBool, technologyType)
	End Function
	Public Function AddToolBoolYesNo(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyBoolYesNo, technologyType)
	End Function
	Public Function AddToolEnum(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyEnum, technologyType)
	End Function
	Public Function AddToolInteger(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyInt, technologyType)
	End Function
	Public Function AddToolReal(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyReal, technologyType)
	End Function
	Public Function AddToolString(clCode As Integer, parameterName As String, technologyType As espTechnologyType) As IAddedParameterData
		Return AddToolParameterData(clCode, parameterName, espTechnologyCodeType.espTechnologyString, technologyType)
	End Function


	Private Function GetAddedParameters(allAddedParameters As IEnumerable(Of IAddedParameterData), technology As EspritTechnology.ITechnology) As Dictionary(Of Integer, IAddedParameterData)
		' ToDictionary throws ArgumentException if two applicable entries have the same CL code.
		' This dictionary is rebuilt on every call, which means once per matching table row.
		Return allAddedParameters.Where(Function(entry) entry.AppliesTo(technology.TechnologyType)).ToDictionary(Function(item) item.CLCode)
	End Function

	''' <summary>
	''' parameterHasExpression is only ever set to True here, never cleared, so the caller must
	''' start it at False.
	''' </summary>
	Private Function TryAddParameter(allAddedParameters As IEnumerable(Of IAddedParameterData), technology As EspritTechnology.ITechnology, clCode As Integer, rowValue As Object, ByRef parameterHasExpression As Boolean, Optional isTool As Boolean = False) As Boolean
		Dim addedParameters As Dictionary(Of Integer, IAddedParameterData) = GetAddedParameters(allAddedParameters, technology)
		If Not addedParameters.Any Then
			Return False '#nope
		End If
		Dim dictionaryEntry As IAddedParameterData = Nothing
		If Not addedParameters.TryGetValue(clCode, dictionaryEntry) Then
			Return False '#not in dictionary
		End If

		Dim addedParam As IAddedParameterData = dictionaryEntry
		' A CL code already present on the technology is left untouched, and the function falls
		' through to return False.
		If Not technology.HasClCode(clCode) Then
			Dim addedTaParameter = technology.AddClCode(clCode, addedParam.ParameterType, addedParam.ParameterName)
			'change from core 1.4 in order to support expressions in the kbm
			If addedParam.ParameterType = espTechnologyCodeType.espTechnologyString Then
				Dim newValue As String = rowValue.ToString().Trim()
				If isTool Then
					addedTaParameter.Value = newValue
				ElseIf (newValue.StartsWith("""") AndAlso newValue.EndsWith("""") AndAlso Not concatenateResx.IsMatch(newValue)) Then
					addedTaParameter.Expression = newValue
					' Trim removes every leading and trailing quote character, so ""X"" also
					' becomes X.
					addedTaParameter.Value = newValue.Trim(""""c)
				Else
					addedTaParameter.Expression = newValue
					' An empty cell (DBNull gives an empty string) sets an empty expression but is
					' not counted.
					If Not ((String.IsNullOrWhiteSpace(addedTaParameter.Expression))) Then
						parameterHasExpression = True
					End If
				End If
			Else
				' Non-string types first try the raw cell value. If the assignment throws, a
				' process step keeps the text as an expression, while a tool keeps the added code
				' with no value set.
				Try
					addedTaParameter.Value = rowValue
				Catch ex As Exception
					If isTool = False Then
						addedTaParameter.Expression = rowValue.ToString
						If Not ((String.IsNullOrWhiteSpace(addedTaParameter.Expression))) Then
							parameterHasExpression = True
						End If
					End If
				End Try
			End If
			Return True
		End If
		' Reached only when the CL code already existed; the implicit return value is False.
		addedParam = Nothing
	End Function

	''' <summary>
	''' Add process parameters for CL codes defined in the KBM column headings.
	''' </summary>
	''' <param name="technology">Can be a process step Technology or a tool Technology.</param>
	''' <returns>True only if processstep data was found and added to the operation.</returns>
	Public Function TryAddParameters(technology As EspritTechnology.ITechnology) As Boolean
		'the technology is a tool
		If Not technologyUtility.IsTool(technology.TechnologyType) Then
			' The withExpressions result is discarded on this path.
			Return TryAddProcessParameters(technology)
		Else
			Return TryAddToolParameters(technology)
		End If
	End Function

	Public Function TryAddParameters(technology As EspritTechnology.ITechnology, dataTable As Data.DataTable, guidColumnName As String, guidToMatch As Guid, ByRef withExpressions As Boolean) As Boolean
		Dim hasExpression As Boolean
		For Each row As Data.DataRow In dataTable.Rows
			' Guid.Parse throws FormatException if a row's id cell is empty or not a GUID, which
			' stops the whole loop.
			If Guid.Parse(row(guidColumnName).ToString()).Equals(guidToMatch) Then
				' CInt throws if _CLFileCode is DBNull or not numeric.
				Dim clCode As Integer = CInt(row("_CLFileCode"))
				Dim isTool As Boolean = EspritManager.TechnologyUtility.IsTool(technology.TechnologyType)
				If TryAddParameter(If(isTool, Me.ToolAddedParameters, Me.ProcessAddedParameters), technology, clCode, row("_Value"), hasExpression, isTool:=isTool) Then
					' Setting the function name sets the return value without exiting, so every
					' matching row is still processed. The result is True if any one row added a
					' parameter.
					TryAddParameters = True
					If hasExpression Then
						withExpressions = True
					End If
				End If
			End If
		Next
	End Function
	Private Function TryAddProcessParameters(processStepTech As EspritTechnology.ITechnology, Optional ByRef withExpressions As Boolean = False) As Boolean
		Dim processStepGuid As Guid
		' Technologies with no KBM process-step link are left unchanged.
		If Not TryGetKbmProcessStepGuid(processStepTech, processStepGuid) Then Return False
		Dim processSteps As New ProcessSteps
		processSteps.Fill(New System.Guid("{9011c848-f6cd-4001-821a-f0c229c249e1}")) ' to get a BaseCollection of records;
		If processSteps.Count > 0 Then
			' Only the first record of the filled collection is used to get the parameter table.
			' Its rows are then filtered by _ProcessStepId against this technology's guid.
			Dim table As Data.DataTable = processSteps(0)?.GetProcessStepParameterDataTable()
			If table IsNot Nothing Then
				Return TryAddParameters(processStepTech, table, "_ProcessStepId", processStepGuid, withExpressions)
			End If
		End If
		Return False
	End Function

	''' <summary>
	''' Add tool parameters for CL codes defined in the KBM column headings.
	''' </summary>
	''' <param name="toolTech">must be an ESprit Technology for a tool</param>
	''' <returns>True only if a row from the kbm CuttingTools table was located and added to the parameters 
	''' defined in the "Parameters" section of the definition of the tool.</returns>
	Private Function TryAddToolParameters(toolTech As EspritTechnology.ITechnology, Optional ByRef withExpressions As Boolean = False) As Boolean
		Dim toolGuid As Guid
		If Not TryGetKbmToolGuid(toolTech, toolGuid) Then Return False
		Dim toolCollection As CuttingTools
		toolCollection = New CuttingTools
		toolCollection.Fill(New System.Guid("{1b90789b-f41c-4664-8ea5-c227d9c3fb9b}")) ' to get a BaseCollection of records
		If toolCollection.Count > 0 Then
			' Only the first record supplies the table, whose rows are filtered by _CuttingToolId.
			Dim table As Data.DataTable = toolCollection(0)?.GetCuttingToolParameterDataTable()
			If Not table Is Nothing Then
				Return TryAddParameters(toolTech, table, "_CuttingToolId", toolGuid, withExpressions)
			End If
		End If
		Return False '#no tool found or no table
	End Function

	' Tries to locate the ProcessStep record referred to by the process step technology in esprit.
	Public Shared Function TryGetKbmProcessStepGuid(processStepTech As EspritTechnology.ITechnology, ByRef returnKbmProcessStepGuid As Guid) As Boolean
		Return KBMAnnex.TryGetKbmProcessStepGuid(processStepTech, returnKbmProcessStepGuid)
	End Function

	''' Tries to locate the CuttingTools record referred to by the tool_cmp guid in esprit.
	Public Shared Function TryGetKbmToolGuid(toolTech As EspritTechnology.ITechnology, ByRef returnKbmToolGuid As Guid) As Boolean
		Return KBMAnnex.TryGetKbmToolGuid(toolTech, returnKbmToolGuid)
	End Function
	Public Sub New()
		' Any "&" marks a quoted value as a concatenation expression rather than a plain literal.
		Me.concatenateResx = New Regex("&")
		ProcessAddedParameters = New List(Of IAddedParameterData)
		ToolAddedParameters = New List(Of IAddedParameterData)
	End Sub
End Class
