' Holds a read-only record of one tool: its ID, an optional KBM Guid, and its KBM tool groups. The
' groups are reduced at construction to a count and a single joined string.
Imports EspritTechnology

Friend Class KbmToolInfo
	Private _ToolId As String
	Private _KbmToolGuid As Guid?
	Private _KbmToolGroupCount As Integer
	Private _KbmToolGroups As String

	Public ReadOnly Property ToolId As String
		Get
			Return _ToolId
		End Get
	End Property

	Public Sub New(toolTech As ITechnology,
								Optional KbmToolGuid As Guid? = Nothing,
								Optional KbmToolGroups As IEnumerable(Of String) = Nothing)
		' Throws NullReferenceException if the technology's ToolId value is Nothing.
		_ToolId = toolTech("ToolId").Value.ToString()
		_KbmToolGuid = KbmToolGuid
		' Without groups, the count stays 0 and the string stays Nothing. For example, {"A","B"}
		' gives a count of 2 and "A; B".
		If KbmToolGroups IsNot Nothing Then
			_KbmToolGroupCount = KbmToolGroups.Count
			_KbmToolGroups = String.Join("; ", KbmToolGroups)
		End If
	End Sub

	Public ReadOnly Property KbmToolGuid As Guid?
		Get
			Return _KbmToolGuid
		End Get
	End Property

	Public ReadOnly Property KbmToolGroupCount As Integer
		Get
			Return _KbmToolGroupCount
		End Get
	End Property

	Public ReadOnly Property KbmToolGroups As String
		Get
			Return _KbmToolGroups
		End Get
	End Property
End Class
