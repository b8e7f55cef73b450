Imports Esprit
Imports EspritProperties

#Region " Using list"
#End Region

'''<summary>The ConfigurationManager is used for storing and retrieving sets of technology activation settings.</summary>
Public Class ConfigurationManager
	''' <summary>
	''' The name of the document-level property set that holds every saved configuration.
	''' </summary>
	Private Const ConfigurationManagerPropertiesName As String = "CallaNia_ConfigurationManager"
	Private Shared myConfigurationManagerProperties As CustomProperties
	Private Shared myDocumentProperties As CustomProperties

#Region " ConfigurationManagerProperties"
	Private Shared ReadOnly Property ConfigurationManagerProperties As CustomProperties
		Get
			' The set is looked up or created on first access, and then cached. Only this
			' getter assigns the field, and it is looked up again when the document changes.
			If myConfigurationManagerProperties Is Nothing OrElse myDocumentProperties IsNot EspritManager.DocumentCustomProperties Then
				Dim docProperties As CustomProperties = EspritManager.DocumentCustomProperties
				myDocumentProperties = docProperties
				' When the set already exists, the lookup fills the cached field. Otherwise an
				' empty set is created and cached.
				If Not CustomPropertyUtilities.HasCustomProperties(docProperties, ConfigurationManagerPropertiesName, myConfigurationManagerProperties) Then
					myConfigurationManagerProperties = CustomPropertyUtilities.AddCustomProperties(docProperties, ConfigurationManagerPropertiesName, False, True, Nothing, Nothing)
				End If
			End If
			Return myConfigurationManagerProperties
		End Get
	End Property
#End Region 'ConfigurationManagerProperties

	'''<summary>Used to activate technologies for the named saved configuration.</summary>
	Public Shared Sub ActivateSavedConfiguration(ByVal configurationName As String)
		RecallSavedConfiguration(configurationName)
	End Sub

	'''<summary>Retrieves a list of all of the existing saved configuration names.</summary>
	Public Shared Function GetSavedConfigurationNames() As List(Of String)
		Dim savedConfigNames As New List(Of String)
		With ConfigurationManagerProperties
			' Custom property collections are indexed from 1 to Count.
			For propIndex As Integer = 1 To .Count
				With .Item(propIndex)
					' Only nested property sets count as saved configurations. Other property
					' types in the container are skipped.
					If .VariableType = EspritConstants.espPropertyType.espPropertyCustomProperties Then savedConfigNames.Add(.Name)
				End With
			Next
		End With
		Return savedConfigNames
	End Function

	'''<summary>Used to get a unique saved configuration name from the base name entered.</summary>
	Public Shared Function GetUniqueConfigurationName(ByVal baseName As String) As String
		Dim savedConfigNames As List(Of String) = GetSavedConfigurationNames()
		' The number is appended with no separator. For example, if "Setup" and "Setup1" exist,
		' the result is "Setup2".
		If Not savedConfigNames.Contains(baseName) Then Return baseName
		Dim captionIndex As Integer = 0
		Dim newCaption As String
		Do
			captionIndex += 1
			newCaption = baseName & captionIndex
		Loop While savedConfigNames.Contains(newCaption)
		Return newCaption
	End Function

	'''<summary>Used to activate technologies fot the saved configuration specified.</summary>
	Public Shared Sub RecallSavedConfiguration(ByVal configurationName As String)
		Dim savedConfiguration As CustomProperties = Nothing
		' An unknown name does nothing.
		If Not CustomPropertyUtilities.HasCustomProperties(ConfigurationManagerProperties, configurationName, savedConfiguration) Then Return
		Dim activeState As CustomProperty = Nothing
		For Each OpKey As PartOperation In EspritManager.PartOperations
			' Operations with no stored entry, such as those added after the save, keep their
			' current state.
			If CustomPropertyUtilities.HasCustomBoolean(savedConfiguration, OpKey.Key, activeState) Then
				' The stored value is the Suppress flag, so True suppresses the operation.
				OpKey.Suppress = CBool(activeState.Value)
			End If
		Next
	End Sub

	'''<summary>Removes the saved configuration for the configuration name entered.</summary>
	Public Shared Sub RemoveSavedConfiguration(ByVal configurationName As String)
		CustomPropertyUtilities.RemoveCustomProperty(ConfigurationManagerProperties, configurationName)
	End Sub

	'''<summary>Renames an old saved configuration name to a new saved configuration name.</summary>
	Public Shared Sub RenameSavedConfiguration(ByVal oldName As String, ByVal newName As String)
		Dim oldSavedConfiguration As CustomProperties = Nothing
		If Not CustomPropertyUtilities.HasCustomProperties(ConfigurationManagerProperties, oldName, oldSavedConfiguration) Then Return
		' The contents are copied before removal, because removing first would discard them.
		Dim newSavedConfiguration As CustomProperty = CustomPropertyUtilities.CCustomProperty(oldSavedConfiguration).Copy(ConfigurationManagerProperties)
		CustomPropertyUtilities.RemoveCustomProperty(ConfigurationManagerProperties, oldName)
		CustomPropertyUtilities.AddCustomProperties(ConfigurationManagerProperties, newName, CustomPropertyUtilities.CCustomProperties(newSavedConfiguration), Nothing)
	End Sub

	'''<summary>Replaces the old to create a saved configuration with the same name.</summary>
	Public Shared Function ReplaceSavedConfiguration(ByVal configurationName As String) As CustomProperties
		' The existing entry is removed first so the new save does not meet an entry with the same
		' name.
		CustomPropertyUtilities.RemoveCustomProperty(ConfigurationManagerProperties, configurationName)
		Return SaveConfiguration(configurationName)
	End Function

	'''<summary> Checks if a saved configuration exists for the configuration name specified.</summary>
	Public Shared Function SavedConfigurationExists(ByVal configurationName As String) As Boolean
		Return GetSavedConfigurationNames().Contains(configurationName)
	End Function

	'''<summary>Saves the current technology activation settings for future retrieval.</summary>
	Public Shared Function SaveConfiguration(ByVal baseName As String, Optional ByVal generateUniqueName As Boolean = False) As CustomProperties
		If generateUniqueName Then baseName = GetUniqueConfigurationName(baseName)
		Dim newConfiguration As CustomProperties = CustomPropertyUtilities.AddCustomProperties(ConfigurationManagerProperties, baseName, False, True, Nothing, Nothing)
		For Each OpKey As PartOperation In EspritManager.PartOperations
			' Each entry is keyed by the operation Key and holds its current Suppress flag.
			CustomPropertyUtilities.AddCustomBoolean(newConfiguration, OpKey.Key, OpKey.Suppress, False, True, Nothing, Nothing)
		Next
		Return newConfiguration
	End Function
End Class
