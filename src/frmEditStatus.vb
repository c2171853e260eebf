' Lists the Status table in a grid and lets the user add, edit and delete entries, reading through
' the SQL CE or SQL Server connection chosen by config.ServerType. Load calls OpenDB and then
' PopulateGrid, which rebuilds the whole DataSet on every call and reapplies the sort held in
' sortby and sortmode. dgGrid_Sorted keeps those two fields updated whenever the grid is sorted.
' Add and edit show frmAddEditStatus modally, save through AddStatus or UpdateStatus, then reload
' and reselect the row by IDX.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe

Public Class frmEditStatus
    ''' <summary>
    ''' Must equal a grid column name; "Status Code" is the alias given to StatusCode in the SELECT.
    ''' </summary>
    Private sortby As String = "Status Code"
    Private sortmode As ListSortDirection = ListSortDirection.Ascending

    '------------------------------------------------------------------------------------------
    Private Sub frmEditStatus_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dgGrid.DataSource IsNot Nothing Then dgGrid.DataSource = Nothing
        Hourglass(False)
    End Sub

    '------------------------------------------------------------------------------------------
    Private Sub frmEditStatus_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Hourglass(True)
        ' If OpenDB returns False, the form closes before PopulateGrid runs.
        If Not OpenDB() Then Me.Close() : Hourglass(False) : Exit Sub
        PopulateGrid()

    End Sub

    '==========================================================================================
    Private Sub dgGrid_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        ' Edit needs exactly one selected row, while delete accepts any number of selected rows.
        btnEdit.Enabled = (dgGrid.SelectedRows.Count = 1)
        btnDelete.Enabled = dgGrid.SelectedRows.Count > 0
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim message As String = "Continuing will permanently delete the selected status ! " & vbCrLf & vbCrLf
        ' The count is worded by number, so 1 row gives "1 row has been selected" and 3 rows give
        ' "3 rows have been selected".
        If MsgBox(message & dgGrid.SelectedRows.Count.ToString & " row" & IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") & " been selected" & vbCrLf & vbCrLf & "ARE YOU SURE?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "DELETE selected status") = vbNo Then Exit Sub

        Dim row As DataGridViewRow

        For Each row In dgGrid.SelectedRows
            ' Deletion stops at the first DeleteIDX that returns False, and the grid is reloaded
            ' afterwards either way.
            If Not DeleteIDX(row.Cells("IDX").Value.ToString, "Status") Then Exit For
        Next
        PopulateGrid()
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////
    Private Sub PopulateGrid()
        Try
            ' Detaches the old DataSet before a new one is filled.
            If dgGrid.DataSource IsNot Nothing Then dgGrid.DataSource = Nothing

            Dim ds As New DataSet
            Dim sql As String = ""

            sql = "SELECT [IDX], StatusCode AS [Status Code], Description "
            sql &= " FROM Status"

            ' If ServerType matches neither case, no table is filled into ds.
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    'SQLCE
                    Dim dApt As New SqlCeDataAdapter(sql, cn_SQLCE)
                    ' Maps the adapter's default "Table" name to "Status" so that DataMember
                    ' "Status" below finds it.
                    dApt.TableMappings.Add("Table", "Status")
                    dApt.Fill(ds)
                    dApt.Dispose()
                Case ServerTypes.DBENGINE
                    'SQL
                    Dim dApt As New SqlDataAdapter(sql, cn_SQL)
                    dApt.TableMappings.Add("Table", "Status")
                    dApt.Fill(ds)
                    dApt.Dispose()
            End Select

            dgGrid.DataSource = ds
            dgGrid.DataMember = "Status"

            ' Reapplies the last sort. If sortby names no existing column, the exception ends in
            ' the error box below.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            dgGrid.ClearSelection()

            ' IDX is hidden but is still read by delete, edit and SelectIDX.
            dgGrid.Columns("IDX").Visible = False

            Hourglass(False)
        Catch ex As Exception
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Private Sub dgGrid_Sorted(sender As Object, e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' Any exception here is swallowed, so the previous sort settings are kept.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case System.Windows.Forms.SortOrder.Ascending
                    sortmode = ListSortDirection.Ascending
                Case System.Windows.Forms.SortOrder.Descending
                    sortmode = ListSortDirection.Descending
                ' An unsorted state is stored as ascending because ListSortDirection has no "none"
                ' value.
                Case System.Windows.Forms.SortOrder.None
                    sortmode = ListSortDirection.Ascending
                Case Else
                    sortmode = ListSortDirection.Ascending
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As System.EventArgs) Handles btnAddNew.Click
        Using frm As New frmAddEditStatus
            frm.Info.opmode = mode.ADD
            frm.Info.IDX = ""
            frm.Info.StatusCode = ""
            frm.Info.Description = ""
            ' On Cancel nothing is saved, and Using still disposes the dialog.
            If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If AddStatus(frm.Info.IDX, frm.Info.StatusCode, frm.Info.Description) Then
                PopulateGrid()
                SelectIDX(frm.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim row As DataGridViewRow = dgGrid.SelectedRows(0)
        Using frm As New frmAddEditStatus
            frm.Info.opmode = mode.EDIT
            ' Current row values seed the dialog so that it opens showing the existing record.
            frm.Info.IDX = row.Cells("IDX").Value.ToString
            frm.Info.StatusCode = row.Cells("Status Code").Value.ToString
            frm.Info.Description = row.Cells("Description").Value.ToString
            If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If UpdateStatus(frm.Info.IDX, frm.Info.StatusCode, frm.Info.Description) Then
                PopulateGrid()
                SelectIDX(frm.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' A row index of -1 is the header row, so double-clicking a header does not open the
            ' editor.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then btnEdit_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scans every row and compares the string form of IDX. The first match is selected; with no
    ''' match, the selection cleared by PopulateGrid stays empty.
    ''' </summary>
    Private Sub SelectIDX(ByVal idx As String)
        Dim row As DataGridViewRow
        Dim rowindex As Integer = -1
        For Each row In dgGrid.Rows
            If row.Cells("IDX").Value.ToString = idx Then
                rowindex = row.Index
                dgGrid.Rows(rowindex).Selected = True
                Exit For
            End If
        Next

        ' Scrolls the matched row to the top of the visible area.
        If rowindex <> -1 Then dgGrid.FirstDisplayedScrollingRowIndex = rowindex
    End Sub
End Class
