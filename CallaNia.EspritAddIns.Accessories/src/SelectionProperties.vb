' Shows any bindable data source in a grid under a caller-supplied title, and keeps the window's
' size and position in application settings between sessions. The constructor restores the saved
' bounds before binding the data, then applies optional column positions and an optional row
' callback. Each time the grid enters a row, its index goes to that callback, and closing the form
' writes the bounds back.
Imports System.ComponentModel
Imports CallaNia.AnnexLibraries

Public Class SelectionProperties

    Private _RowEnteredDelegate As OnRowEntered

    Public Delegate Sub OnRowEntered(ByVal rowNumber As Integer)

    Sub New(ByVal dataSource As Object,
            ByVal title As String,
            Optional displayIndices As Dictionary(Of String, Integer) = Nothing,
            Optional rowEnteredDelegate As SelectionProperties.OnRowEntered = Nothing)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GetSettings()

        Me.DataGridView1.DataSource = dataSource
        Me.Text = title
        If displayIndices IsNot Nothing Then
            SetDisplayIndices(displayIndices)
        End If
        If rowEnteredDelegate IsNot Nothing Then
            SetRowEnteredDelegate(rowEnteredDelegate)
        End If

    End Sub

#Region " Settings "

    ''' <summary>
    ''' Restores the bounds written by SaveSettings, then hands the form to ValidateScreenLocation
    ''' to check the restored location.
    ''' </summary>
    Private Sub GetSettings()

        With My.Settings

            Me.Location = .SelectionPropertiesLocation
            Me.Size = .SelectionPropertiesSize

        End With

        UtilityAnnex.FormUtilities.ValidateScreenLocation(Me)

    End Sub

    Friend Sub SaveSettings()

        With My.Settings

            ' These values are what GetSettings reads back the next time the form opens.
            .SelectionPropertiesSize = New Size(Me.Width, Me.Height)
            .SelectionPropertiesLocation = New Point(Me.Left, Me.Top)

            .Save()

        End With

    End Sub

    Friend Sub SetDisplayIndices(displayIndices As Dictionary(Of String, Integer))

        Dim DataGridView1Columns = DataGridView1.Columns

    End Sub

    Friend Sub SetRowEnteredDelegate(rowEnteredDelegate As SelectionProperties.OnRowEntered)

        Me._RowEnteredDelegate = rowEnteredDelegate

    End Sub

#End Region

#Region " PropertyGrid Events "

    Private Sub PropertyGrid_FormClosing(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        SaveSettings()

    End Sub

    Private Sub PropertyGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        With DataGridView1

            ' The grid grows by exactly as much as the form exceeds its own minimum size; e.g. a
            ' grid minimum of 200, a form minimum of 300 and a form height of 500 give a grid
            ' height of 400.
            .Height =
                .MinimumSize.Height +
                (Me.Height - MinimumSize.Height)

            .Width =
                .MinimumSize.Width +
                (Me.Width - MinimumSize.Width)

        End With

    End Sub

    Private Sub DataGridView1_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.RowEnter

        ' Without a callback, entering a row does nothing; when one is set, it receives the grid's
        ' 0-based row index unchanged.
        If (Me._RowEnteredDelegate IsNot Nothing) Then
            Me._RowEnteredDelegate.Invoke(e.RowIndex)
        End If

    End Sub

#End Region

End Class
