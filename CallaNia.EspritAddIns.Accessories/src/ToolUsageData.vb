' Lists where a tool is used: ToolUsageData holds one tool's technology, and Refresh gathers one
' OperationUsingToolData row for each CL code through which a parent or part operation refers to
' the tool's ID. Rows sit in a BindingList so bound grids follow changes, and OperationCount
' changes only when Refresh runs.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports EspritTechnology
Public Class ToolUsageData
	Public Sub New(toolTech As Tool)
		_Technology = toolTech
		With toolTech
			_ToolNumber = .ToolNumber
			_ToolId = .ToolID
		End With
		_ToolType = TechnologyTypeDescriptorUtilities.GetTypeDescriptorText(Technology.TechnologyType)
		' Refresh runs last because UsesTool matches on ToolId, which must already be set.
		Refresh()
	End Sub

	<DisplayNameResourceAttribute("ToolUsageToolNumber")>
	Public ReadOnly Property ToolNumber As Integer
	<DisplayNameResourceAttribute("ToolUsageToolId")>
	Public ReadOnly Property ToolId As String
	<DisplayNameResourceAttribute("ToolUsageToolType")>
	Public ReadOnly Property ToolType As String
	<DisplayNameResourceAttribute("ToolUsageOperationCount")>
	Public ReadOnly Property OperationCount As Integer
	<Browsable(False)>
	Public ReadOnly Property OperationsUsingTool As New BindingList(Of OperationUsingToolData)
	<Browsable(False)>
	Public ReadOnly Property Technology As Technology

	Public Sub Refresh()
		' Clearing first keeps repeated refreshes from duplicating rows.
		OperationsUsingTool.Clear()
		'Loop operations/technologies
		For Each parentOperation In OperationUtilities.GetParentOperations
			Dim clCodes As IEnumerable(Of Integer) = Nothing
			' UsesTool fills clCodes by reference, and each code becomes its own row, so an
			' operation that names the tool in two fields adds two rows.
			If OperationUtilities.UsesTool(parentOperation, ToolId, clCodes) Then
				clCodes.ToList.ForEach(Sub(item) OperationsUsingTool.Add(New OperationUsingToolData(parentOperation, item, True)))
			End If
		Next
		For Each partOperation In OperationUtilities.GetPartOperations
			Dim clCodes As IEnumerable(Of Integer) = Nothing
			If OperationUtilities.UsesTool(partOperation, ToolId, clCodes) Then
				clCodes.ToList.ForEach(Sub(item) OperationsUsingTool.Add(New OperationUsingToolData(partOperation, item, False)))
			End If
		Next
		' This counts rows, not distinct operations: one operation with three matching CL codes
		' counts as three.
		_OperationCount = OperationsUsingTool.Count
		' One reset notice after the bulk adds tells bound controls to reload the whole list.
		OperationsUsingTool.ResetBindings()
	End Sub
End Class
Public Class OperationUsingToolData
	Public Sub New(operation As Esprit.PartOperation, toolCLCode As Integer, Optional isParent As Boolean = False)
		_Operation = operation
		With operation
			_OperationNumber = .Key
			_OperationName = .Name
			_Technology = .Technology
		End With
		_TechnologyType = TechnologyTypeDescriptorUtilities.GetTypeDescriptorText(Technology.TechnologyType)
		_IsParent = isParent
		' Any error while reading the parent is ignored, which leaves ParentOperationNumber as
		' Nothing.
		Try
			If operation.Parent IsNot Nothing Then
				' The integer key is stored as text, and a parent that is not a PartOperation
				' gives Nothing.
				_ParentOperationNumber = TryCast(operation.Parent, Esprit.PartOperation)?.Key
			End If
		Catch ex As Exception
		End Try
		_CLCode = toolCLCode
		' The CL code, as a string key into the technology's items, gives the name of the field
		' holding the tool.
		_PropertyName = Technology.Item(CStr(toolCLCode)).Name
	End Sub

	<Browsable(False)>
	Public ReadOnly Property Operation As Esprit.PartOperation
	<Browsable(False)>
	Public ReadOnly Property Technology As Technology

	<DisplayNameResourceAttribute("ToolUsageOperationNumber")>
	Public ReadOnly Property OperationNumber As Integer
	<DisplayNameResourceAttribute("ToolUsageOperationName")>
	Public ReadOnly Property OperationName As String
	<DisplayNameResourceAttribute("ToolUsageOperationType")>
	Public ReadOnly Property TechnologyType As String
	<DisplayNameResourceAttribute("ToolUsageOperationIsParent")>
	Public ReadOnly Property IsParent As Boolean
	<DisplayNameResourceAttribute("ToolUsageParentOperationNumber")>
	Public ReadOnly Property ParentOperationNumber As String
	<DisplayNameResourceAttribute("ToolUsageCLCode")>
	Public ReadOnly Property CLCode As Integer
	<DisplayNameResourceAttribute("ToolUsagePropertyName")>
	Public ReadOnly Property PropertyName As String
End Class
