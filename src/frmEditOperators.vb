' Lists operators in a grid and lets the user add, edit or delete them, each change going through
' a dialog or confirmation and then a full reload of the grid. PopulateGrid is the single path
' that refills the grid from the Operators table, picking an SQL Server CE or SQL Server adapter
' by the configured server type. The sort column and direction live in two fields: dgGrid_Sorted
' writes them whenever the grid is sorted, and PopulateGrid reads them to restore the order after
' each reload. After an add or edit, SelectIDX reselects the affected row by its hidden IDX value.
Imports System.ComponentModel

Public Class frmEditOperators
    ''' <summary>
    ''' Must match a grid column name; the default is the alias given to OperatorCode in
    ''' PopulateGrid's query.
    ''' </summary>
    Private sortby As String = "Operator ID"
    Private sortmode As ListSortDirection = ListSortDirection.Ascending

    Private Sub frmEditOperators_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dgGrid.DataSource IsNot Nothing Then
            dgGrid.DataSource = Nothing
        End If
        Hourglass(False)
    End Sub

    Private Sub frmEditOperators_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Hourglass(True)

        ' Open the database...
        If OpenDB() = False Then
            ' On a failed open the form closes and the grid is never filled, so the cursor set
            ' above is reset here because PopulateGrid, which normally resets it, is skipped.
            Me.Close()
            Hourglass(False)
            Exit Sub
        End If

        ' Dynamically build the columns
        PopulateGrid()
    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        ' Edit needs exactly one selected row, delete needs at least one; with none selected both
        ' buttons are disabled.
        btnEdit.Enabled = (dgGrid.SelectedRows.Count = 1)
        btnDelete.Enabled = dgGrid.SelectedRows.Count > 0
    End Sub

#Region "Delete Operator"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub

        ' Ask The User If They Really Want To Delete The Selected Rows
        Dim msg As String = "Continuing will permanently delete the selected Operators! " & vbCrLf & vbCrLf
        ' Builds the count phrase, e.g. a count of 1 gives "1 row has" and 3 gives "3 rows have";
        ' answering No leaves everything untouched.
        If MsgBox(msg & dgGrid.SelectedRows.Count.ToString & " row" & IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") & " been selected" & vbCrLf & vbCrLf & "ARE YOU SURE?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "DELETE selected Operators") = MsgBoxResult.No Then Exit Sub
        Dim r As DataGridViewRow
        ' Rows are deleted one at a time by their hidden IDX; the first delete that returns False
        ' stops the loop, so the remaining rows stay, though the grid is still reloaded.
        For Each r In dgGrid.SelectedRows
            ' Get the IDX of the rows
            If DeleteIDX(r.Cells("IDX").Value.ToString, "Operators") = False Then Exit For
        Next

        ' Update The Grid
        PopulateGrid()
    End Sub
#End Region

#Region "Update DataGrid"
    Private Sub PopulateGrid()
        Try
            If dgGrid.DataSource IsNot Nothing Then
                dgGrid.DataSource = Nothing
            End If

            Dim dset As New DataSet
            Dim sql As String = "SELECT [IDX], OperatorCode AS [Operator ID], Description FROM Operators"
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim da As New SqlServerCe.SqlCeDataAdapter(sql, cn_SQLCE)
                    ' Maps the adapter's default table name so the result is stored as Operators,
                    ' the name DataMember relies on below.
                    da.TableMappings.Add("Table", "Operators")
                    da.Fill(dset)
                    da.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da As New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    da.TableMappings.Add("Table", "Operators")
                    da.Fill(dset)
                    da.Dispose()
            End Select

            dgGrid.DataSource = dset
            dgGrid.DataMember = "Operators"

            'maintain previous sort order
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)

            'deselect all rows
            dgGrid.ClearSelection()

            ' IDX stays in the bound data for deletes, edits and SelectIDX but is hidden from
            ' view.
            dgGrid.Columns("IDX").Visible = False

            Hourglass(False)
        Catch ex As Exception
            ' Any failure while loading, binding or re-sorting ends here with a message.
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Private Sub dgGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' When no column is sorted, SortedColumn is Nothing and this line throws; the Catch
            ' then keeps the previous sortby and sortmode.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.Ascending
                    sortmode = ListSortDirection.Ascending
                Case SortOrder.Descending
                    sortmode = ListSortDirection.Descending
                ' An unsorted state maps to ascending, since ListSortDirection has no neutral
                ' value.
                Case SortOrder.None
                    sortmode = ListSortDirection.Ascending
                Case Else
                    sortmode = ListSortDirection.Ascending
            End Select
        Catch ex As Exception
            ' if an exception occurs, sortorder is not initialized
        End Try
    End Sub
#End Region

#Region "Add A New Operator"
    Private Sub btnAddNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Using mf As New frmAddEditOperators
            'initialize new record
            mf.Info.opmode = mode.ADD
            ' Starts the dialog in ADD mode with every field blank.
            mf.Info.IDX = ""
            mf.Info.OperatorCode = ""
            mf.Info.Description = ""

            ' Cancel leaves the database and grid unchanged; leaving the Using block still
            ' disposes the dialog.
            If mf.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If AddOperator(mf.Info.IDX, mf.Info.OperatorCode, mf.Info.Description) = True Then
                ' Refresh The Grid
                PopulateGrid()

                ' Reselects the row whose IDX equals mf.Info.IDX as it stands after AddOperator;
                ' if no row matches, no row is selected.
                SelectIDX(mf.Info.IDX)
            End If
        End Using
    End Sub
#End Region

#Region "Edit The Selected Operator"
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub

        Dim r As DataGridViewRow = dgGrid.SelectedRows(0)

        Using mf As New frmAddEditOperators
            ' Populate the edit screen
            mf.Info.opmode = mode.EDIT
            ' Values come from the grid row as displayed, i.e. as fetched by the last reload.
            mf.Info.IDX = r.Cells("IDX").Value.ToString
            mf.Info.OperatorCode = r.Cells("Operator ID").Value.ToString
            mf.Info.Description = r.Cells("Description").Value.ToString

            ' Show The edit Screen
            If mf.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' Update The Database With The New Operator Information
            If UpdateOperator(mf.Info.IDX, mf.Info.OperatorCode, mf.Info.Description) Then
                ' Update The List In Order To Reflect The Changes
                PopulateGrid()

                SelectIDX(mf.Info.IDX)
            End If
        End Using
    End Sub
#End Region

#Region "Mouse Double-Click Event"
    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            'if a row is selected
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then
                ' Reuses the Edit button's handler, which itself exits unless exactly one row is
                ' selected; a double-click on the header row (RowIndex -1) is ignored.
                btnEdit_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ' no row selected, nothing to edit
        End Try
    End Sub
#End Region

#Region "Reposition to IDX"
    Private Sub SelectIDX(ByVal idx As String)
        'scan grid for idx
        Dim ptr As Integer = -1
        For Each row As DataGridViewRow In dgGrid.Rows
            ' Compares text, so idx must match the cell value's ToString form exactly; only the
            ' first match is selected.
            If row.Cells("IDX").Value.ToString = idx Then
                ptr = row.Index
                dgGrid.Rows(ptr).Selected = True
                Exit For
            End If
        Next

        If ptr <> -1 Then
            ' Scrolls the matched row to the top of the visible area; with no match the scroll
            ' position is kept.
            dgGrid.FirstDisplayedScrollingRowIndex = ptr
        End If
    End Sub
#End Region
End Class
