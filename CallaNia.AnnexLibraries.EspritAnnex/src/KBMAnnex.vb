' Reads KBM lookup tables as Id-to-Name dictionaries: all standards, the material classes of one
' standard, and the conditions of one material class. A caller walks standard, then class, then
' condition, passing each chosen Guid down to the next lookup. It also reads KBM Guids kept as
' string custom properties on technologies, and maps each tool's KBM Guid to its ToolID.
Imports System.Collections
Imports EspritProperties
Imports EspritTechnology
Imports ESPRIT.KBMDAL.Collections
Imports KBMCol = ESPRIT.KBMDAL.Collections.SpeedsFeeds

Public Class KBMAnnex

	''' <summary>
	''' Unlike the Try methods, this lets exceptions from Fill reach the caller. A duplicate Id also
	''' makes ToDictionary throw ArgumentException.
	''' </summary>
	Public Shared Function GetStandards() As Dictionary(Of Guid, String)
		Dim loKBMStandards As New KBMCol.Standards
		loKBMStandards.Fill()
		Return loKBMStandards.Cast(Of KBMCol.Standard).
			ToDictionary(Function(std) std.Id, Function(std) std.Name)
	End Function

	''' <summary>
	''' Returns False both on failure and on an empty result, but the two differ. An empty lookup
	''' leaves an empty dictionary in the ByRef argument, while an exception (including a duplicate
	''' Id) leaves it Nothing.
	''' </summary>
	Public Shared Function TryGetMaterialClasses(standardId As Guid, ByRef returnMaterialClasses As Dictionary(Of Guid, String)) As Boolean
		returnMaterialClasses = Nothing

		Dim loKBMMaterialClasses As New KBMCol.MaterialClasses
		Try
			loKBMMaterialClasses.FillByStandard(standardId)

			returnMaterialClasses = loKBMMaterialClasses.Cast(Of KBMCol.MaterialClass).
				ToDictionary(Function(item) item.Id, Function(item) item.Name)
			Return returnMaterialClasses.Any

		Catch ex As Exception
			Return False
		End Try

	End Function

	''' <summary>
	''' Same contract as TryGetMaterialClasses: an empty dictionary on no rows, Nothing on any
	''' exception.
	''' </summary>
	Public Shared Function TryGetMaterialConditions(materialClassId As Guid, ByRef returnMaterialConditions As Dictionary(Of Guid, String)) As Boolean
		returnMaterialConditions = Nothing

		Dim loKBMMaterialConditions As New KBMCol.MaterialConditions
		Try
			loKBMMaterialConditions.FillByClass(materialClassId)
			returnMaterialConditions = loKBMMaterialConditions.Cast(Of KBMCol.MaterialCondition).
				ToDictionary(Function(item) item.Id, Function(item) item.Name)

			Return returnMaterialConditions.Any

		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Shared Function GetKbmToolGuids() As Dictionary(Of Guid, String)
		Dim kbmToolGuids As New Dictionary(Of Guid, String)
		Dim tools As IEnumerable(Of Technology) = EspritManager.Tools.Cast(Of Technology)

		' Reused across iterations and only read after TryGetKbmToolGuid returns True.
		Dim kbmToolGuid As Guid
		For Each tool In tools
			If TryGetKbmToolGuid(tool, kbmToolGuid) Then
				' Only technologies with a readable KBM Guid reach this cast. If such a technology
				' is not a Tool, CType throws and the whole map is lost.
				Dim toolId As String = CType(tool, Tool).ToolID
				' If two tools carry the same KBM Guid, the first one found is kept.
				If Not kbmToolGuids.ContainsKey(kbmToolGuid) Then
					kbmToolGuids.Add(kbmToolGuid, toolId)
				End If
			End If
		Next
		Return kbmToolGuids

	End Function

#Region " KBM Guids are stored in Tech Custom Props"
	''' <summary>
	''' Succeeds only when the property exists as a custom string and parses as a Guid. A malformed
	''' value such as "abc" is caught and gives False, and in that case returnGuid keeps whatever
	''' the caller already had.
	''' </summary>
	Private Shared Function TryGetGuid(technology As ITechnology, guidPropertyName As String, ByRef returnGuid As Guid) As Boolean

		Dim technologyProperties As CustomProperties = technology.CustomProperties
		Dim guidProperty As CustomProperty = Nothing

		If CustomPropertyUtilities.HasCustomString(technologyProperties, guidPropertyName, guidProperty) Then
			Try
				returnGuid = New Guid(guidProperty.Value.ToString())
				Return True
			Catch ex As System.Exception
			End Try
		End If
		Return False
	End Function

	Public Shared Function TryGetKbmProcessStepGuid(processStepTech As ITechnology, ByRef returnKbmProcessStepGuid As Guid) As Boolean
		Return TryGetGuid(processStepTech, "KBM_ProcessStepId", returnKbmProcessStepGuid)
	End Function

	''' <summary>
	''' Tools use the "KBM_ToolGuid" property, while process steps use "KBM_ProcessStepId".
	''' </summary>
	Public Shared Function TryGetKbmToolGuid(toolTech As ITechnology, ByRef returnKbmToolGuid As Guid) As Boolean
		Return TryGetGuid(toolTech, "KBM_ToolGuid", returnKbmToolGuid)
	End Function
#End Region

End Class
