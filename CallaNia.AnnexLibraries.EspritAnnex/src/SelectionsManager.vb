Imports System.Text.RegularExpressions
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Keeps named selections as encoded strings in memory, with a cache of decoded objects per
''' name. Both are shared across instances and written into the document's custom properties
''' only by SaveSelections.
''' </summary>
Public Class SelectionsManager

    Private document As Esprit.Document
    Private Shared documentCustomProperties As EspritProperties.CustomProperties

    ''' <summary>
    ''' One manager a document: the selections are read again from this document's properties.
    ''' </summary>
    Public Sub New(document As Esprit.Document)
        Me.document = document
        documentCustomProperties = EspritManager.DocumentCustomProperties
        _SavedSelections = Nothing
        selectionObjects = Nothing
    End Sub
    Private Shared ReadOnly selectionManagerPropertiesName As String = "Accessories.SelectionManager"
    Private Shared selectionManagerProperties As EspritProperties.CustomProperties

    ''' <summary>
    ''' This will cache all formerly decoded selections.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared selectionObjects As Generic.Dictionary(Of String, Array)

    ''' <summary>
    ''' The selections changed impact setup options. So this is defined so setup options can subscribe to it.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Event SelectionsChanged()

#Region " change group file storage"

    Private Shared ReadOnly oldGroupsImportedPropertyName As String = selectionManagerPropertiesName & ".OldGroupsCsvImported"
    Private Shared ReadOnly oldGroupsActiveGroupNamePrefix As String = "ActiveGroup at "

#End Region

    ''' <summary>
    ''' Keys are selection names and values are strings from EncodeTechnologyGeometry. The
    ''' default comparer makes key lookups case-sensitive.
    ''' </summary>
    Private Shared _SavedSelections As Generic.Dictionary(Of String, String)

    Private Shared ReadOnly Property SavedSelections As Generic.Dictionary(Of String, String)
        Get
            ' Loaded lazily on first access. Any first read, including one from
            ' GetSavedSelections or a sort, raises SelectionsChanged from inside this getter.
            If _SavedSelections Is Nothing Then
                _SavedSelections = New Generic.Dictionary(Of String, String)
                selectionManagerProperties = Nothing

                If CustomPropertyUtilities.HasCustomProperties(EspritManager.DocumentCustomProperties, selectionManagerPropertiesName, selectionManagerProperties) Then
                    For Each selectionProps As EspritProperties.CustomProperty In selectionManagerProperties
                        _SavedSelections.Add(selectionProps.Name, selectionProps.Value.ToString)
                    Next
                End If

                ' The decoded-object cache is recreated together with the dictionary, so
                ' cached arrays only exist for names loaded or saved after this point.
                selectionObjects = New Generic.Dictionary(Of String, Array)
                Dim oldGroups() As String = GetOldGroups(documentCustomProperties)
                If oldGroups IsNot Nothing AndAlso oldGroups.Any Then
                    Dim thisLineIndex As Integer = 0
                    Dim lastLineIndex As Integer = oldGroups.Count - 1
                    Do
                        ' A header line has the form "name",count and splits on the
                        ' quote-comma pair into exactly two parts. Lines that do not give two
                        ' parts are ignored.
                        Dim thisLine() As String = oldGroups(thisLineIndex).Split(New String() {""","}, StringSplitOptions.None)
                        If thisLine.Count = 2 Then
                            Dim groupName As String = StringUtilities.UnquoteMe(thisLine(0))
                            Dim count As Integer
                            ' Names already loaded from document properties win over the file,
                            ' and groups whose name starts with the active-group prefix are
                            ' not imported as saved selections.
                            If Not _SavedSelections.ContainsKey(groupName) AndAlso Not groupName.StartsWith(oldGroupsActiveGroupNamePrefix) AndAlso Integer.TryParse(thisLine(1), count) AndAlso count > 0 Then
                                Dim importString As String = GetGroupMembers(thisLineIndex, count, oldGroups)
                                ' A group with no member line that parses is not added.
                                If Not String.IsNullOrWhiteSpace(importString) Then
                                    'skip '|' delimiter from importString
                                    _SavedSelections.Add(groupName, importString.Substring(1))
                                End If
                            Else
                                ' Skips this group's member lines. When an earlier test ends
                                ' the AndAlso chain, count is still 0, so only the header is
                                ' skipped.
                                thisLineIndex += count
                            End If
                        End If
                        thisLineIndex += 1
                    Loop While thisLineIndex < lastLineIndex
                    'mark file has been imported 
                    If CustomPropertyUtilities.AddCustomBoolean(documentCustomProperties, oldGroupsImportedPropertyName, True, False, True, Nothing, Nothing) IsNot Nothing Then
                        ' Marks the document modified so the flag and the imported selections
                        ' are kept by the next save.
                        EspritManager.Document.Saved = False
                    End If
                End If
                RaiseEvent SelectionsChanged()
            End If
            Return _SavedSelections
        End Get
    End Property

#Region " methods to retrieve selections"

    ''' <summary>
    ''' Get the selections, if they have not been retrieved yet this will do so.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSavedSelections() As Generic.Dictionary(Of String, String)
        Return SavedSelections
    End Function

    ''' <summary>
    ''' This will add the entities of the saved active group to the current group.
    ''' This is used in the setup options for additional IO between selectionsmanager, so when group changes are made there, the ONLY group will be the selected entities
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Sub GetActiveSelection()
        Dim selectionManagerProperties As EspritProperties.CustomProperties = Nothing
        Dim activeselectionName As String = Nothing

        If CustomPropertyUtilities.HasCustomProperties(EspritManager.DocumentCustomProperties, selectionManagerPropertiesName, selectionManagerProperties) Then
            ' The active group is the first saved property whose name starts with the prefix.
            ' Its value is the encoded string that gets decoded below.
            Dim activeselectionProp As EspritProperties.CustomProperty = selectionManagerProperties.Cast(Of EspritProperties.CustomProperty)().FirstOrDefault(Function(item) item.Name.StartsWith(oldGroupsActiveGroupNamePrefix))
            If activeselectionProp IsNot Nothing Then
                activeselectionName = activeselectionProp.Value.ToString
            End If
        Else
            ' The file is consulted only when the document has no selection-manager properties
            ' at all.
            Dim oldGroups() As String = GetOldGroups(EspritManager.DocumentCustomProperties)
            If oldGroups IsNot Nothing AndAlso oldGroups.Any Then
                Dim thisLineIndex As Integer = 0
                Dim lastLineIndex As Integer = oldGroups.Count - 1
                Do
                    Dim thisLine() As String = oldGroups(thisLineIndex).Split(New String() {""","}, StringSplitOptions.None)
                    If thisLine.Count = 2 Then
                        Dim count As Integer
                        ' Only the first active group in the file is used.
                        If StringUtilities.UnquoteMe(thisLine(0)).StartsWith(oldGroupsActiveGroupNamePrefix) AndAlso Integer.TryParse(thisLine(1), count) AndAlso count > 0 Then
                            activeselectionName = GetGroupMembers(thisLineIndex, count, oldGroups)?.Substring(1)
                            Exit Do
                        End If
                        ' Skips the member lines of a group that is not the active one.
                        thisLineIndex += count
                    End If
                    thisLineIndex += 1
                Loop While thisLineIndex < lastLineIndex
            End If
        End If

        If Not String.IsNullOrWhiteSpace(activeselectionName) Then
            ' Entries that decode to Nothing are skipped rather than added to the group.
            Dim decodedObject As Object = EspritManager.Document.DecodeTechnologyGeometry(activeselectionName)
            Dim savedObjects As Object() = If(TryCast(decodedObject, Object()), New Object() {decodedObject})
            savedObjects.ToList.ForEach(Sub(item)
                                            If item IsNot Nothing Then
                                                EspritManager.Group.Add(item)
                                            End If
                                        End Sub)
        End If
    End Sub

    ''' <summary>
    ''' find an old group in the groups custom property
    ''' </summary>
    ''' <param name="currentLineIndex"></param>
    ''' <param name="groupCount"></param>
    ''' <param name="oldGroups"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetGroupMembers(ByRef currentLineIndex As Integer, groupCount As Integer, oldGroups() As String) As String
        ' Starts as Nothing, so Nothing is returned when no member line parses. Every piece
        ' starts with "|", for example "5","a","12" gives "|5,12".
        Dim oldGroupListString As String = Nothing
        ' There must be at least groupCount lines after currentLineIndex. Otherwise indexing
        ' oldGroups throws.
        For j = 1 To groupCount
            currentLineIndex += 1
            ' Quotes are removed before splitting. The line must have exactly three fields
            ' with integers in the first and third, and the middle field is dropped.
            Dim thisLine() As String = oldGroups(currentLineIndex).Replace("""", String.Empty).Split(New String() {","}, StringSplitOptions.None)
            Dim thistype As Integer
            Dim thisMemberItem As Integer
            If thisLine.Count = 3 AndAlso Integer.TryParse(thisLine(0), thistype) AndAlso Integer.TryParse(thisLine(2), thisMemberItem) Then
                oldGroupListString &= "|" & thistype & "," & thisMemberItem
            End If
        Next
        Return oldGroupListString
    End Function

    ''' <summary>
    ''' find the groups custom properties if it exists
    ''' </summary>
    ''' <param name="documentCustomProperties"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetOldGroups(documentCustomProperties As EspritProperties.CustomProperties) As String()
        Dim oldGroupFile As String = IO.Path.Combine(ApplicationUtilities.EspritUserFolder, "Groups.csv")
        ' Returns lines only while the document's imported flag is not True. Read errors are
        ' swallowed and treated as no file.
        If IO.File.Exists(oldGroupFile) AndAlso Not CustomPropertyUtilities.GetCustomBooleanValue(documentCustomProperties, oldGroupsImportedPropertyName, Nothing).Equals(True) Then
            Try
                Return IO.File.ReadAllLines(oldGroupFile)
            Catch ex As Exception
            End Try
        End If
        'could not find group custom property at the file location
        Return Nothing
    End Function

#End Region

    Private Sub document_BeforeDocumentSave()
        ' Writes the in-memory selections into the document properties before the document is
        ' saved.
        SaveSelections()
    End Sub

#Region " methods to perform selection changes "

    ''' <summary>
    ''' Selects saved selection in ESPRIT.
    ''' </summary>
    ''' <param name="selectionName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ActivateSavedSelection(selectionName As String) As Boolean
        Dim coordinateSystemsDefined As Boolean
        Dim savedObjects As Object() = Nothing
        ' A Nothing result from TryGetDecodedObjects is treated as False here, so unknown
        ' names and empty selections add nothing.
        If TryGetDecodedObjects(selectionName, savedObjects) Then
            ' With no active selection set, the objects go to the document group instead.
            If EspritManager.Document.ActiveSelectionSet Is Nothing Then
                savedObjects.ToList.ForEach(Sub(item)
                                                If item IsNot Nothing Then
                                                    EspritManager.Group.Add(item)
                                                End If
                                            End Sub)
            Else
                savedObjects.ToList.ForEach(Sub(item)
                                                If item IsNot Nothing Then
                                                    EspritManager.Document.ActiveSelectionSet.Add(item)
                                                End If
                                            End Sub)
            End If
            ' True only when the name existed and decoded to at least one object.
            coordinateSystemsDefined = True
        End If
        Return coordinateSystemsDefined
    End Function

    ''' <summary>
    ''' Appends to a saved selection.
    ''' </summary>
    ''' <param name="selectionName"></param>
    ''' <param name="selectionSetToAppend"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Append(selectionName As String, Optional selectionSetToAppend As Esprit.SelectionSet = Nothing) As Boolean
        Dim success As Boolean
        Dim savedObjects As Object() = Nothing
        If TryGetDecodedObjects(selectionName, savedObjects) Then
            Dim currentObjects As IEnumerable(Of Object) = GetGroupedObjects(selectionSetToAppend)

            'Only get the distinct objects from all current objects and previously saved objects
            'so the saved selection doesn't grow with every add if they aren't all unique.
            Dim combinedObjects As IEnumerable(Of Object) = (savedObjects.Concat(currentObjects)).Distinct
            Dim strings As Integer = combinedObjects.Count
            Dim stringObjects As String
            stringObjects = EspritManager.Document.EncodeTechnologyGeometry(combinedObjects.ToArray)
            If SavedSelections.ContainsKey(selectionName) Then
                SavedSelections(selectionName) = stringObjects
            Else
                SavedSelections.Add(selectionName, stringObjects)
                RaiseEvent SelectionsChanged()
            End If
            ' Keeps the cache in step with the stored string, so the next activation does not
            ' decode again.
            If Not selectionObjects?.ContainsKey(selectionName) = True Then
                selectionObjects.Add(selectionName, combinedObjects.ToArray)
            Else
                selectionObjects(selectionName) = combinedObjects.ToArray
            End If
            ' True only if at least one new object was added. For example, 4 saved plus 2
            ' current with one duplicate gives 5 > 4.
            success = strings > savedObjects.Count
        Else
            Return success
        End If
        Return success
    End Function

    ''' <summary>
    ''' Returns the saved selection by name.
    ''' </summary>
    ''' <param name="selectionName"></param>
    ''' <param name="returnDecodedObjects"></param>
    ''' <returns>True if the name exists in the enumeration.</returns>
    ''' <remarks></remarks>
    Private Shared Function TryGetDecodedObjects(selectionName As String, ByRef returnDecodedObjects As Object()) As Boolean?
        Dim selectionExists As Boolean?
        Dim selectionString As String = Nothing
        If SavedSelections.TryGetValue(selectionName, selectionString) Then
            Dim savedObjects As Array = Nothing
            ' Decoding runs once per name. Later calls reuse the cached array until it is
            ' overwritten by a save or append.
            If Not selectionObjects.TryGetValue(selectionName, savedObjects) Then
                Dim decodedObject As Object = EspritManager.Document.DecodeTechnologyGeometry(selectionString)
                savedObjects = If(decodedObject Is Nothing, Nothing, If(TryCast(decodedObject, Array), New Object() {decodedObject}))
                selectionObjects.Add(selectionName, savedObjects)
            End If


            ''This function sometimes returns a single object rather than an array of objects.
            ''So it looks like that if only a single object is returned it used to return it
            ''as an object (Esprit.Points in my case) rather than ObjectSet with a single object.
            returnDecodedObjects = TryCast(savedObjects, Object())
            ' Nothing when nothing was decoded, False when it is empty, True otherwise.
            ' Nothing is also returned for an unknown name.
            selectionExists = returnDecodedObjects?.Any
        End If
        Return selectionExists
    End Function

#End Region

#Region " methods to modify the list "

    ''' <summary>
    ''' If you want to add a selection name, you can see if it's not already in the list using this method.
    ''' </summary>
    ''' <param name="baseName">Name you suggest for the selection.  Add a number to the end to make it unique.</param>
    ''' <returns>A string that is unique within the list of saved selections.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetUniqueSelectionName(baseName As String) As String
        ' ToList copies the keys, so the check runs on a snapshot.
        Dim savedSelectionNames As IEnumerable(Of String) = GetSavedSelections().Keys.ToList
        Return StringUtilities.GetUniqueFeatureName(baseName, savedSelectionNames)
    End Function

    ''' <summary>
    ''' Remove a selection from the saved selections list.
    ''' </summary>
    ''' <param name="selectionName"></param>
    ''' <returns>True if the selection name is no longer in the enumeration.</returns>
    ''' <remarks></remarks>
    Public Shared Function RemoveSelection(selectionName As String) As Boolean
        Dim removed As Boolean = SavedSelections.Remove(selectionName)
        If removed Then
            RaiseEvent SelectionsChanged()
        End If
        Return removed
    End Function

    ''' <summary>
    ''' If you want to rename a selection, you can use this.
    ''' </summary>
    ''' <param name="selectionName">The name of the existing selection to be removed.</param>
    ''' <param name="newName">The new name to use for selection.</param>
    ''' <returns>False if previous selection name not found or new selection name already exists.</returns>
    ''' <remarks></remarks>
    Public Shared Function RenameSelection(selectionName As String, newName As String) As Boolean
        If String.IsNullOrWhiteSpace(newName) Then
            Throw New ArgumentException("Name cannot be null or empty.", "newName")
        End If
        Dim success As Boolean
        If SavedSelections.ContainsKey(selectionName) AndAlso Not SavedSelectionExists(newName) Then
            SavedSelections.Add(newName, SavedSelections(selectionName))
            SavedSelections.Remove(selectionName)
            RaiseEvent SelectionsChanged()
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Remove one and add another in one step.  No events will be fired during the intermediate steps.
    ''' </summary>
    ''' <param name="selectionName">The name of the existing selection to be replaced.</param>
    ''' <param name="selectionSetToSave">Optional selection set to save.  Active selection set if omitted.</param>
    ''' <remarks></remarks>
    Public Shared Sub ReplaceSelection(selectionName As String, Optional selectionSetToSave As Esprit.SelectionSet = Nothing)
        SaveOrReplaceSelection(selectionName, True, selectionSetToSave)
    End Sub

    ''' <summary>
    ''' Returns the objects of the given set, else the active set, else the document group.
    ''' </summary>
    Private Shared Function GetGroupedObjects(fromSelectionSet As Esprit.SelectionSet) As IEnumerable(Of Object)
        Dim tempSelectionSetName As String = Nothing
        If fromSelectionSet Is Nothing Then
            If EspritManager.Document.ActiveSelectionSet Is Nothing Then
                fromSelectionSet = SelectionSetUtilities.GetSelectionSet
                ' A temporary selection set holding the current group is created and then
                ' removed by its name.
                fromSelectionSet.AddGroup()
                tempSelectionSetName = fromSelectionSet.Name
            Else
                fromSelectionSet = EspritManager.Document.ActiveSelectionSet
            End If
        End If
        Dim encodedObjects As IEnumerable(Of Object) = fromSelectionSet.Cast(Of Object)().ToList()
        If tempSelectionSetName IsNot Nothing Then
            SelectionSetUtilities.RemoveSelectionSet(tempSelectionSetName)
        End If
        Return encodedObjects
    End Function

    ''' <summary>
    ''' With allowReplace False, an existing name keeps both its stored string and its cached
    ''' objects. SelectionsChanged fires only when a new name is added.
    ''' </summary>
    Private Shared Function SaveOrReplaceSelection(selectionName As String, allowReplace As Boolean, Optional selectionSetToSave As Esprit.SelectionSet = Nothing) As Boolean
        Dim currentObjects As IEnumerable(Of Object) = GetGroupedObjects(selectionSetToSave)
        Dim objects As String

        objects = EspritManager.Document.EncodeTechnologyGeometry(currentObjects.ToArray)
        Dim saved As Boolean = allowReplace OrElse Not SavedSelections.ContainsKey(selectionName)
        If SavedSelections.ContainsKey(selectionName) Then
            If allowReplace Then SavedSelections(selectionName) = objects
        Else
            SavedSelections.Add(selectionName, objects)
            RaiseEvent SelectionsChanged()
        End If
        If Not selectionObjects?.ContainsKey(selectionName) = True Then
            selectionObjects.Add(selectionName, currentObjects.ToArray)
        ElseIf saved Then
            selectionObjects(selectionName) = currentObjects.ToArray
        End If
        Return saved
    End Function

    ''' <summary>
    ''' Save highlighted entites in ESPRIT.  
    ''' </summary>
    ''' <param name="selectionName">The text explaining what the selection contains.</param>
    ''' <param name="selectionSetToSave">optional selection set to save. Active selection set if omitted </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SaveSelection(selectionName As String, Optional selectionSetToSave As Esprit.SelectionSet = Nothing) As Boolean
        Return SaveOrReplaceSelection(selectionName, False, selectionSetToSave)
    End Function

    ''' <summary>
    ''' Check to see if saved selection with a given name exists.
    ''' </summary>
    ''' <param name="name">The name of the setup to find.</param>
    ''' <returns>True if the name exists in the enumeration.</returns>
    ''' <remarks></remarks>
    Public Shared Function SavedSelectionExists(name As String) As Boolean
        ' The comparison ignores case, while dictionary lookups elsewhere are case-sensitive.
        Return SavedSelections.Any(Function(entry) entry.Key.Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

#End Region

#Region " Sort Ascending"

    ''' <summary>
    ''' Gets the numeric portion of a selection name. The regular expression will match any sequence of digits at the beginning of
    ''' the string that is preceded only by whitespace. If whitespace specifically, tabs and spaces are not desired, those
    ''' characters can be replaced in TrimStart below.
    ''' </summary>
    ''' <param name="selectionName">The name to check for a numeric sequence.</param>
    ''' <returns>The leading number, or Nothing if there is no numeric sequence.</returns>
    ''' <remarks></remarks>
    Private Shared Function GetSelectionNumber(selectionName As String) As Integer?
        Dim matchValue As Integer?
        Dim numberMatch As Match = IsNumberedRegex.Match(selectionName)
        If numberMatch.Success Then
            ' TrimStart removes the leading whitespace that the pattern allows, for example "
            ' 12abc" gives 12. A digit run too large for Integer makes CInt throw.
            matchValue = CInt(numberMatch.Value.TrimStart)
        End If
        Return matchValue
    End Function

    Private Shared _IsNumberedRegex As Regex
    Private Shared ReadOnly Property IsNumberedRegex As Regex
        Get
            If _IsNumberedRegex Is Nothing Then
                _IsNumberedRegex = New Regex("^\s*\d+")
            End If
            Return _IsNumberedRegex
        End Get
    End Property

    ''' <summary>
    ''' Give a selection name, returns True if it starts with a number.
    ''' </summary>
    ''' <param name="selection">Selection entry to check.</param>
    ''' <returns>True if the selection name starts with a number.</returns>
    ''' <remarks></remarks>
    Private Shared Function IsNumbered(selection As Generic.KeyValuePair(Of String, String)) As Boolean
        Return IsNumberedRegex.Match(selection.Key).Success
    End Function

    ''' <summary>
    ''' Save the selection names to the document.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SaveSelections()
        ' The whole property block is removed and rebuilt, so removed or renamed entries are
        ' not left behind. With no selections, nothing is written back.
        CustomPropertyUtilities.RemoveCustomProperty(documentCustomProperties, selectionManagerPropertiesName)
        If SavedSelections.Any Then
            selectionManagerProperties = CustomPropertyUtilities.AddCustomProperties(documentCustomProperties, selectionManagerPropertiesName, False, True, Nothing, Nothing)
            For Each selection In SavedSelections
                CustomPropertyUtilities.AddCustomString(selectionManagerProperties, selection.Key, selection.Value, False, True, Nothing, Nothing)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sorts the saved selections ascending and raises the SelectionsChanged event.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SortAscending()
        ' Replaces the dictionary with one built in sorted order, then tells listeners to
        ' re-read it.
        _SavedSelections = SavedSelections.OrderBy(Function(entry) entry.Key).ToDictionary
        RaiseEvent SelectionsChanged()
    End Sub

#End Region

#Region " Sort Descending "

    ''' <summary>
    ''' Sorts the saved selections descending and raises the SelectionsChanged event.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SortDescending()
        _SavedSelections = SavedSelections.OrderByDescending(Function(entry) entry.Key).ToDictionary
        RaiseEvent SelectionsChanged()
    End Sub

#End Region

#Region " Sort Numerically "

    ''' <summary>
    ''' Sorts saved selections numerically and raises the SelectionsChanged event. Selections that do not start with a number are
    ''' moved to the end of the list and are sorted ascending.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SortNumerically()
        ' The later OrderBy sets the primary key, and the stable sort keeps name order for
        ' equal numbers. For example, "2 b", "10 a", "2 a" becomes "2 a", "2 b", "10 a".
        Dim orderedNumbers As IOrderedEnumerable(Of Generic.KeyValuePair(Of String, String)) =
            SavedSelections.
                Where(Function(entry) IsNumbered(entry)).
                OrderBy(Function(entry) entry.Key).
                OrderBy(Function(entry) GetSelectionNumber(entry.Key).Value)
        Dim orderedNotNumbers As IOrderedEnumerable(Of Generic.KeyValuePair(Of String, String)) =
            SavedSelections.
                Where(Function(entry) Not IsNumbered(entry)).
                OrderBy(Function(entry) entry.Key)
        ' Numbered names come first, followed by the rest in name order.
        _SavedSelections = orderedNumbers.Concat(orderedNotNumbers).ToDictionary
        RaiseEvent SelectionsChanged()
    End Sub

#End Region

#Region " methods to get a technology expression for a named selection "

    ''' <summary>
    ''' Given the name of a selection, returns the technology expression of the selection.
    ''' </summary>
    ''' <param name="selectionName"></param>
    ''' <returns>A technology expression, or nothing if the selection name is not found.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetTechnologyExpression(selectionName As String) As String
        Dim selectionString As String = Nothing
        ' Leaves Nothing for an unknown name.
        SavedSelections.TryGetValue(selectionName, selectionString)
        Return selectionString
    End Function

    ''' <summary>
    ''' Given the name of several selections, returns the technology expression of all selections.
    ''' </summary>
    ''' <param name="selectionNames"></param>
    ''' <returns>A technology expression or nothing if none of the selection names are found.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetTechnologyExpression(selectionNames As IEnumerable(Of String)) As String
        Dim selectionString As String = Nothing
        Dim listSeparatedByCommas As New List(Of String)
        For Each selectionName As String In selectionNames
            If SavedSelections.TryGetValue(selectionName, selectionString) Then
                listSeparatedByCommas.Add(selectionString)
            End If
        Next
        ' Unknown names are skipped. When none are found, String.Join returns an empty string.
        Return String.Join(",", listSeparatedByCommas)
    End Function

#End Region

End Class
