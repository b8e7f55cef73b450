' Lets the user pick solid entities lying near a chosen base element and copy them as an encoded
' expression. A group holding exactly one solid entity makes that entity the base element.
' SetBaseElement then collects the faces around it and widens them by searchLevel rounds.
' SetSearchResults turns those faces into faces, edges, loops or vertices, as cboFilter selects,
' and lists them in the grid. Hovering a row adds its entity to the shared group and clicking a
' row pins it. ignoreNextGroupOnChanged keeps the form's own group edits from being taken as a new
' base element. The results and pin handlers assume SetBaseElement has already filled
' adjacentFaces, searchResults and pinnedRows.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritSolids

Public Class SelectionAssistant

    ''' <summary>
    ''' Create a <see cref="SelectionAssistant"/>.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Faces around the current base element, as returned by GetAdjacentFaces; Nothing when its
    ''' type has no case there, which blocks filter and level rebuilds.
    ''' </summary>
    Private adjacentFaces As IEnumerable(Of SolidFace)

    ''' <summary>
    ''' Every base element chosen so far, keyed by display name; entries are added here but never
    ''' removed.
    ''' </summary>
    Private baseElements As Dictionary(Of String, SolidEntity)

    ''' <summary>
    ''' Display names bound to cboBaseElement, with the most recently chosen first.
    ''' </summary>
    Private elementKeys As List(Of String)

    Private document As Document


    Private formManager As FormManager

    Private group As Group

    ''' <summary>
    ''' Point recorded for the base element in EspritManager.DigitizedPoints, or Nothing; when set,
    ''' results are sorted relative to it.
    ''' </summary>
    Private lastDigitizedPoint As Esprit.Point

    ''' <summary>
    ''' Set whenever the group has been refilled with the base element, so the first hover clears it
    ''' and shows only the hovered entity.
    ''' </summary>
    Private needGroupClearOnCellMouseEnter As Boolean

    ''' <summary>
    ''' Grid row indices clicked to stay selected and in the group; replaced by an empty list with
    ''' every new result set.
    ''' </summary>
    Private pinnedRows As List(Of Integer)

    Private searchFaces As IEnumerable(Of SolidFace)

    ''' <summary>
    ''' Number of neighbourhood rounds; starts from the saved setting and is held at 1 or more by
    ''' the decrease menu.
    ''' </summary>
    Private searchLevel As Integer = My.Settings.SelectionAssistantSearchLevel

    Private searchResults As List(Of SolidEntityContainer)

    ''' <summary>
    ''' Lets group_OnChanged skip one notification caused by this form's own group edits, so
    ''' hovering or resetting does not choose a new base element.
    ''' </summary>
    Private ignoreNextGroupOnChanged As Boolean

    ''' <summary>
    ''' Shows help for this form and marks the request handled.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Connect.HelpManager.ShowHelp(Me)
        hevent.Handled = True
        MyBase.OnHelpRequested(hevent)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        formManager = New FormManager(Me, My.Settings, True)
        ' GetHicon creates an unmanaged handle that Icon.FromHandle does not own, so the icon is
        ' cloned before the handle is destroyed, and the clone stays valid.
        Dim iconHandle As IntPtr = My.Resources.SelectionAssistant16.GetHicon
        Using handleIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(iconHandle)
            Icon = DirectCast(handleIcon.Clone, System.Drawing.Icon)
        End Using
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(iconHandle)
        UpdateSearchLevelText()
    End Sub


    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' A group holding exactly one solid entity makes that entity the new base element; other
    ''' counts and non-solid items are ignored.
    ''' </summary>
    Private Sub group_OnChanged()

        If ignoreNextGroupOnChanged Then
            ignoreNextGroupOnChanged = False
            Return
        End If

        If group.Count <> 1 Then Return

        Dim solidEntity As SolidEntity = Nothing
        If SolidEntityUtilities.IsSolidEntity(group(1), solidEntity) Then
            ' Unbinding first makes the combo rebind to the reordered elementKeys, since a plain
            ' List raises no change events.
            cboBaseElement.DataSource = Nothing
            Dim displayName As String = GraphicSelectionUtilities.GetDisplayName(solidEntity)
            If Not baseElements.ContainsKey(displayName) Then
                baseElements.Add(displayName, solidEntity)
            End If

            ' Remove followed by Insert(0) moves a known name to the top without duplicating it;
            ' keys {B, A} with A chosen again become {A, B}.
            elementKeys.Remove(displayName)
            elementKeys.Insert(0, displayName)
            SetBaseElement(displayName, solidEntity)
            cboBaseElement.DataSource = elementKeys
        End If

    End Sub

    ''' <summary>
    ''' SetBaseElement without arguments reads the combo selection and rebuilds the results, then
    ''' returns the entity that is put alone into the group.
    ''' </summary>
    Private Sub cboBaseElement_SelectionChangeCommitted(sender As Object, e As EventArgs) _
        Handles cboBaseElement.SelectionChangeCommitted
        group.Clear()
        group.Add(SetBaseElement)
    End Sub

    ''' <summary>
    ''' Rebuilds only when the base element gave at least one adjacent face; ResetGroup first drops
    ''' hovered and pinned entities from the group.
    ''' </summary>
    Private Sub cboFilter_SelectionChangeCommitted(sender As Object, e As EventArgs) _
        Handles cboFilter.SelectionChangeCommitted
        If AdjacentFacesValid.Equals(True) Then
            ResetGroup()
            SetSearchResults()
        End If
    End Sub

    ''' <summary>
    ''' A click toggles a pin; unpinning also takes the entity out of the group, and pinning does
    ''' not change the group.
    ''' </summary>
    Private Sub dgvResults_CellClick(sender As Object,
                                     e As DataGridViewCellEventArgs) Handles dgvResults.CellClick

        If e.RowIndex < 0 Then Return

        If pinnedRows.Contains(e.RowIndex) Then
            pinnedRows.Remove(e.RowIndex)
            RemoveFromGroup(e.RowIndex)
        Else
            pinnedRows.Add(e.RowIndex)
        End If

        ' Grid selection is rewritten to exactly the pinned rows, which also deselects a row just
        ' unpinned.
        With dgvResults.Rows
            Dim lastRowIndex As Integer = .Count - 1
            For i = 0 To lastRowIndex
                .Item(i).Selected = pinnedRows.Contains(i)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Hovering selects the row and adds its entity to the group for highlighting, unless it is
    ''' already there.
    ''' </summary>
    Private Sub dgvResults_CellMouseEnter(sender As Object,
                                          e As DataGridViewCellEventArgs) _
        Handles dgvResults.CellMouseEnter

        If e.RowIndex < 0 Then Return

        dgvResults.Rows(e.RowIndex).Selected = True
        Dim item As ISolidEntity = GetSelectedElement(e.RowIndex)
        If group.Contains(item) Then Return

        If needGroupClearOnCellMouseEnter Then
            group.Clear()
            needGroupClearOnCellMouseEnter = False
        End If
        ' Set just before Add because the group may then hold exactly one entity, which
        ' group_OnChanged would otherwise take as a new base element.
        ignoreNextGroupOnChanged = True

        group.Add(item)

    End Sub

    Private Sub dgvResults_CellMouseLeave(sender As Object,
                                          e As DataGridViewCellEventArgs) _
        Handles dgvResults.CellMouseLeave
        ' Pinned rows keep their selection and group membership when the pointer leaves them.
        If e.RowIndex < 0 OrElse pinnedRows.Contains(e.RowIndex) Then Return
        dgvResults.Rows(e.RowIndex).Selected = False
        RemoveFromGroup(e.RowIndex)
    End Sub

    Private Sub dgvResults_MouseLeave(sender As Object,
                                      e As EventArgs) Handles dgvResults.MouseLeave
        ' With nothing pinned, leaving the grid puts the base element back as the only group
        ' member; skipped while no base element exists.
        If cboBaseElement.Items.Count = 0 OrElse pinnedRows.Any Then Return
        ResetGroup()
    End Sub

    ''' <summary>
    ''' Encodes the entities of all selected rows, pinned and hovered, and copies the quoted result
    ''' as text.
    ''' </summary>
    Private Sub mnuCopyExpression_Click(sender As Object, e As EventArgs) _
        Handles mnuCopyExpression.Click
        Dim solidEntities =
            dgvResults.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(row) row.Index).Select(
                Function(index) GetSelectedElement(index))

        Clipboard.SetText(StringUtilities.QuoteMe(document.EncodeTechnologyGeometry(solidEntities.ToArray)))

    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs) Handles mnuHelp.Click
        Connect.HelpManager.ShowHelp(Me)
    End Sub

    Private Sub mnuSearchLevelDecrease_Click(sender As Object, e As EventArgs) _
        Handles mnuSearchLevelDecrease.Click
        ' Decreasing stops at 1. Increasing has no upper limit.
        If searchLevel <= 1 Then Return
        ChangeSearchLevel(-1)
    End Sub

    Private Sub mnuSearchLevelIncrease_Click(sender As Object, e As EventArgs) _
        Handles mnuSearchLevelIncrease.Click
        ChangeSearchLevel(1)
    End Sub

    ''' <summary>
    ''' Returns Nothing rather than False when adjacentFaces is Nothing or enumerating it throws,
    ''' because the function then ends without a value; callers test Equals(True), so both cases
    ''' count as invalid.
    ''' </summary>
    Private Function AdjacentFacesValid() As Boolean?
        Try
            Return adjacentFaces?.Any
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' The new level is saved at once so later sessions start with it; results are rebuilt only
    ''' when a base element with adjacent faces exists.
    ''' </summary>
    Private Sub ChangeSearchLevel(increment As Integer)
        searchLevel += increment
        Dim settings = My.Settings
        settings.SelectionAssistantSearchLevel = searchLevel
        settings.Save()
        UpdateSearchLevelText()
        If AdjacentFacesValid.Equals(True) Then
            GetSearchFaces()
            SetSearchResults()
        End If
    End Sub

    ''' <summary>
    ''' Requires an item selected in cboBaseElement; the display name also comes back through the
    ''' ByRef parameter, which fills the caller's own displayName.
    ''' </summary>
    Private Function GetBaseElement(Optional ByRef returnDisplayName As String = Nothing) As SolidEntity
        returnDisplayName = cboBaseElement.SelectedValue.ToString
        Return baseElements(returnDisplayName)
    End Function

    ''' <summary>
    ''' Level 1 uses adjacentFaces unchanged, and each higher level replaces the set with all faces
    ''' adjacent to it, without duplicates. For level 3, two rounds run. The query is deferred, so
    ''' it is evaluated again whenever searchFaces is enumerated.
    ''' </summary>
    Private Sub GetSearchFaces()
        searchFaces = adjacentFaces
        For i = 2 To searchLevel
            searchFaces = searchFaces.SelectMany(
                Function(face) SolidEntityUtilities.GetAdjacentFaces(face)).Distinct
        Next
    End Sub

    ''' <summary>
    ''' Assumes grid rows are in the same order as searchResults, which is their data source.
    ''' </summary>
    Private Function GetSelectedElement(rowIndex As Integer) As ISolidEntity
        Return searchResults(rowIndex).SolidEntity
    End Function

    ''' <summary>
    ''' Flagged because a removal can leave exactly one entity in the group.
    ''' </summary>
    Private Sub RemoveFromGroup(rowIndex As Integer)
        Dim solidEntity As ISolidEntity = GetSelectedElement(rowIndex)
        ignoreNextGroupOnChanged = True
        group.Remove(solidEntity)
    End Sub

    ''' <summary>
    ''' With no entity passed, the combo selection is used and GetBaseElement fills displayName. The
    ''' filter is switched to the entity's own type. Faces, search faces and results are then
    ''' rebuilt in that order, since each step reads the field set by the one before.
    ''' </summary>
    Private Function SetBaseElement(Optional displayName As String = Nothing,
                                    Optional solidEntity As SolidEntity = Nothing) As SolidEntity

        If solidEntity Is Nothing _
        Then solidEntity = GetBaseElement(displayName)

        cboFilter.SelectedValue = solidEntity.Type

        Dim digitizedPoint As IComPoint =
            Nothing

        ' Digitized points are keyed by the entity's encoded geometry; a missing key leaves
        ' digitizedPoint Nothing.
        EspritManager.DigitizedPoints.TryGetValue(document.EncodeTechnologyGeometry({solidEntity}), digitizedPoint)
        lastDigitizedPoint = If(digitizedPoint Is Nothing,
                                Nothing,
                                ComConversionUtilities.ConvertToVirtualPoint(digitizedPoint))

        adjacentFaces = GetAdjacentFaces(solidEntity)

        GetSearchFaces()

        ' The group now holds only the base element, so the next hover should replace it.
        needGroupClearOnCellMouseEnter = True

        SetSearchResults(displayName, solidEntity)

        Return solidEntity

    End Function

    ''' <summary>
    ''' Without a digitized point, containers keep enumeration order; with one, each container gets
    ''' the point and the list is ordered by SortDimension.
    ''' </summary>
    Private Function GetContainers(
        solidEntities As IEnumerable(Of ISolidEntity)) As List(Of SolidEntityContainer)
        Return If(lastDigitizedPoint Is Nothing,
                  solidEntities.Select(Function(item) New SolidEntityContainer(item)).ToList,
                  solidEntities.Select(Function(item) New SolidEntityContainer(item, lastDigitizedPoint)).OrderBy(
                      Function(container) container.SortDimension).ToList)
    End Function

    ''' <summary>
    ''' Face gives its neighbours but not itself; edge gives the faces it bounds; loop gives its own
    ''' face plus that face's neighbours; vertex gives the utility's faces; any other type gives
    ''' Nothing.
    ''' </summary>
    Private Function GetAdjacentFaces(solidEntity As SolidEntity) As IEnumerable(Of SolidFace)

        Select Case solidEntity.Type
            Case SolidEntityType.igSolidFace
                Return SolidEntityUtilities.GetAdjacentFaces(DirectCast(solidEntity, SolidFace))
            Case SolidEntityType.igSolidEdge
                Return DirectCast(solidEntity, SolidEdge).SolidFaces.Cast(Of SolidFace)
            Case SolidEntityType.igSolidLoop
                Dim loop_ = DirectCast(solidEntity, SolidLoop)
                Return {loop_.SolidFace}.Concat(SolidEntityUtilities.GetAdjacentFaces(loop_.SolidFace))
            Case SolidEntityType.igSolidVertex
                Return SolidEntityUtilities.GetAdjacentFaces(DirectCast(solidEntity, SolidVertex))
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Clear comes before the flag because group_OnChanged ignores an empty group anyway; the Add
    ''' that brings the count to one is the change to skip.
    ''' </summary>
    Private Sub ResetGroup()
        group.Clear()
        ignoreNextGroupOnChanged = True
        group.Add(GetBaseElement)
        needGroupClearOnCellMouseEnter = True
    End Sub

    ''' <summary>
    ''' Converts the search faces into the entity kind chosen in cboFilter; searchResults becomes
    ''' Nothing when there are no search faces.
    ''' </summary>
    Private Sub SetSearchResults(Optional displayName As String = Nothing,
                                 Optional solidEntity As SolidEntity = Nothing)
        Dim addFirstSearchResult As Boolean

        If searchFaces IsNot Nothing Then
            Dim selectedValue = DirectCast(cboFilter.SelectedValue, SolidEntityType)
            Select Case selectedValue
                Case SolidEntityType.igSolidFace
                    searchResults = GetContainers(searchFaces)
                Case SolidEntityType.igSolidEdge
                    Dim searchEdges As IEnumerable(Of SolidEdge) = SolidEntityUtilities.GetEdges(searchFaces)
                    searchResults = GetContainers(searchEdges)
                Case SolidEntityType.igSolidLoop
                    Dim searchLoops As IEnumerable(Of SolidLoop) = SolidEntityUtilities.GetLoops(searchFaces)
                    searchResults = GetContainers(searchLoops)
                Case SolidEntityType.igSolidVertex
                    Dim searchVertices As IEnumerable(Of SolidVertex) = SolidEntityUtilities.GetVertices(searchFaces)
                    searchResults = GetContainers(searchVertices)
            End Select
            ' When called from the filter or level handlers, both arguments are Nothing, and
            ' GetBaseElement fills displayName through its ByRef parameter for the removal below.
            If solidEntity Is Nothing Then solidEntity = GetBaseElement(displayName)
            addFirstSearchResult = solidEntity.Type = selectedValue
        Else
            searchResults = Nothing
        End If

        ' When the filter matches the base element's type, the base element can appear among its
        ' own results. A base face, for example, returns at level 2 as a neighbour of its
        ' neighbours, so the entry with its display name is removed.
        If addFirstSearchResult AndAlso searchResults IsNot Nothing Then
            Dim firstSearchResultIndex As Integer =
                    searchResults.FindIndex(Function(item) item.DisplayName = displayName)
            If firstSearchResultIndex >= 0 Then searchResults.RemoveAt(firstSearchResultIndex)
        End If
        ' New results make old row indices meaningless, so the selection is cleared and pins are
        ' reset.
        dgvResults.DataSource = searchResults

        dgvResults.ClearSelection()
        pinnedRows = New List(Of Integer)
    End Sub

    Private _SelectionFilterDescriptions As Dictionary(Of SolidEntityType, String)

    ''' <summary>
    ''' Built on first use; maps each of the four filterable entity types to its resource text.
    ''' </summary>
    Private ReadOnly Property SelectionFilterDescriptions As Dictionary(Of SolidEntityType, String)

        Get
            If _SelectionFilterDescriptions Is Nothing Then
                _SelectionFilterDescriptions = New Dictionary(Of SolidEntityType, String) _
                    From {
                        {SolidEntityType.igSolidFace, My.Resources.SelectionFilterFaces},
                        {SolidEntityType.igSolidEdge, My.Resources.SelectionFilterEdges},
                        {SolidEntityType.igSolidLoop, My.Resources.SelectionFilterLoops},
                        {SolidEntityType.igSolidVertex, My.Resources.SelectionFilterVertices}
                    }
            End If
            Return _SelectionFilterDescriptions
        End Get

    End Property


    ''' <summary>
    ''' Shows the current level on the menu item, using the resource text as the format.
    ''' </summary>
    Private Sub UpdateSearchLevelText()
        mnuSearchLevel.Text = StringUtilities.SafeFormat(My.Resources.SelectionAssistantSearchLevel,
                                                         "Search Level = {0}",
                                                         searchLevel)
    End Sub

End Class
