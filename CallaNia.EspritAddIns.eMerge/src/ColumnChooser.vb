''' <summary>
''' Lists the columns of a column-info dictionary in a checked list so the user can switch their
''' visibility, writing each change straight onto the ColumnInfo objects. Refresh binds the list and
''' sets the check marks. The ItemCheck handler updates Visible and records toggled columns in
''' ChangedColumns, which is cleared each time the form is shown. A user close only hides the form,
''' so one instance can be refreshed and shown again.
''' </summary>
Public Class ColumnChooser

    Private columns As List(Of ColumnInfo)
    Private ReadOnly _ChangedColumns As New List(Of ColumnInfo)
    Public ReadOnly Property ChangedColumns As List(Of ColumnInfo)
        Get
            Return _ChangedColumns
        End Get
    End Property

    Public Sub New(ByRef columnInformation As Dictionary(Of String, ColumnInfo))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Refresh(columnInformation)

    End Sub

    Private Sub ColumnChooser_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.Hide()

        ' Cancelling only user closes keeps the form alive for reuse, while closes for other
        ' reasons, such as application exit, still go through.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If

    End Sub

    Private Sub ColumnChooser_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        If Me.Visible Then _ChangedColumns.Clear()

    End Sub

    Private Sub ColumnsList_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ColumnsList.ItemCheck

        ' The event index maps straight into columns because that same list is the DataSource.
        Dim column As ColumnInfo = columns(e.Index)

        With column

            If .Frozen = False Then

                With _ChangedColumns
                    ' Toggling a column twice in one showing removes it again, so the list ends up
                    ' holding only columns whose state was flipped an odd number of times.
                    If .Contains(column) Then
                        .Remove(column)

                    Else
                        .Add(column)

                    End If
                End With
                .Visible = e.NewValue = CheckState.Checked

            Else
                ' frozen columns can not be unchecked
                If e.NewValue <> CheckState.Checked Then
                    e.NewValue = CheckState.Indeterminate
                End If

            End If

        End With

    End Sub

    Public Sub Refresh(ByRef columnInformation As Dictionary(Of String, ColumnInfo))

        columns = columnInformation.Values.ToList

        With Me.ColumnsList

            .DisplayMember = "HeaderText"
            .DataSource = columns

            For index = 0 To .Items.Count - 1

                If columns(index).Frozen = False Then
                    .SetItemChecked(index, columns(index).Visible)

                Else
                    ' Frozen columns are shown Indeterminate instead of reflecting their Visible
                    ' value.
                    .SetItemCheckState(index, CheckState.Indeterminate)

                End If
            Next

        End With

    End Sub

End Class
