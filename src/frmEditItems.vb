' Shows the Items table in a grid and lets the user add, edit and delete rows. Load opens the
' database, then PopulateGrid builds a query that relabels the four AF columns with their
' configured captions, fills a DataSet through the SQL CE or SQL Server adapter chosen by
' config.ServerType, and binds it. The Sorted handler records the column and direction in sortby
' and sortmode, so each repopulation keeps the user's order. Add and Edit go through the
' frmAddEditItems dialog, save with AddItem or UpdateItem, then repopulate and reselect the row by
' IDX.
Option Explicit On

Imports System.ComponentModel

Public Class frmEditItems
    ''' <summary>
    ''' Holds a grid column name, which for the AF columns is the alias PopulateGrid gives them. It
    ''' must match a column produced by the query for the sort to be reapplied.
    ''' </summary>
    Dim sortby As String = "Item Code"
    Dim sortmode As ListSortDirection = ListSortDirection.Ascending

    Private Sub frmEditItems_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unbinding the DataSet before the form closes releases the grid's hold on it.
        If dgGrid.DataSource IsNot Nothing Then
            dgGrid.DataSource = Nothing
        End If
        Hourglass(False)
    End Sub

    Private Sub frmEditItems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Hourglass(True)
        ' On failure the form closes before PopulateGrid runs, so the busy state set just above
        ' has to be cleared here instead.
        If Not OpenDB() Then
            Me.Close()
            Hourglass(False)
            Exit Sub
        End If
        PopulateGrid()
    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        ' Editing needs exactly one selected row, while deleting accepts any non-zero count.
        btnEdit.Enabled = (dgGrid.SelectedRows.Count = 1)
        btnDelete.Enabled = dgGrid.SelectedRows.Count > 0
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim msg As String = "Continuing will permanently delete the selected items ! " & vbCrLf & vbCrLf
        Dim row As DataGridViewRow
        ' The wording follows the count: with 3 rows selected it reads "3 rows have been
        ' selected", and with 1 it reads "1 row has been selected".
        If MsgBox(msg & (dgGrid.SelectedRows.Count.ToString & " row" & IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") & " been selected") & vbCrLf & vbCrLf & "ARE YOU SURE?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "DELETE selected items") = MsgBoxResult.No Then Exit Sub

        For Each row In dgGrid.SelectedRows
            ' Deletion stops at the first IDX that fails. Rows already removed stay removed, and
            ' the grid is reloaded either way.
            If Not DallaRex.DBStuff.DeleteIDX(row.Cells("IDX").Value.ToString, "Items") Then Exit For
        Next
        PopulateGrid()
    End Sub

    Private Sub PopulateGrid()
        Dim sql As String
        Try
            If dgGrid.DataSource IsNot Nothing Then
                dgGrid.DataSource = Nothing
            End If

            Dim dsItems As New DataSet

            sql = ""

            sql = "SELECT [IDX], ItemCode AS [Item Code], Description, "

            ' A non-blank caption becomes the column alias, with any ] doubled so the bracketed
            ' name stays intact, e.g. "Size]X" gives [Size]]X]. The AF4 clause has no trailing
            ' comma because FROM follows it.
            sql &= IIf(config.AF1.Trim() <> "", "AF1 AS [" & config.AF1.Trim.Replace("]", "]]") & "],", "AF1,")
            sql &= IIf(config.AF2.Trim <> "", "AF2 AS [" & config.AF2.Trim.Replace("]", "]]") & "],", "AF2,")
            sql &= IIf(config.AF3.Trim <> "", "AF3 AS [" & config.AF3.Trim.Replace("]", "]]") & "],", "AF3,")
            sql &= IIf(config.AF4.Trim <> "", "AF4 AS [" & config.AF4.Trim.Replace("]", "]]") & "]", "AF4")
            sql &= " FROM Items"

            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim adp As New SqlServerCe.SqlCeDataAdapter(sql, cn_SQLCE)
                    ' Mapping the adapter's default "Table" to "Items" makes the filled table
                    ' match the DataMember set below.
                    adp.TableMappings.Add("Table", "Items")
                    adp.Fill(dsItems)
                    adp.Dispose()


                Case ServerTypes.DBENGINE
                    Dim adp As New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    adp.TableMappings.Add("Table", "Items")
                    adp.Fill(dsItems)
                    adp.Dispose()
            End Select

            dgGrid.DataSource = dsItems
            dgGrid.DataMember = "Items"

          
            ' Reapplies the last sort recorded by dgGrid_Sorted. Clearing the selection afterwards
            ' fires SelectionChanged, which disables Edit and Delete.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            dgGrid.ClearSelection()

            ' IDX is only hidden, not removed, because delete, edit and SelectIDX still read it
            ' from each row.
            dgGrid.Columns("IDX").Visible = False

            Hourglass(False)

        Catch ex As Exception
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Private Sub dgGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' A sort order of None falls back to ascending. Any exception is swallowed, so the
            ' previous sortby and sortmode values remain.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.Ascending
                    sortmode = ListSortDirection.Ascending
                Case SortOrder.Descending
                    sortmode = ListSortDirection.Descending
                Case SortOrder.None
                    sortmode = ListSortDirection.Ascending
                Case Else
                    sortmode = ListSortDirection.Ascending
            End Select

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click

        ' Every Info field is blanked before the dialog opens. After the dialog returns,
        ' frm.Info.IDX is used to reselect the row.
        Using frm As New frmAddEditItems
            frm.Info.opmode = mode.ADD
            frm.Info.IDX = ""
            frm.Info.ItemCode = ""
            frm.Info.Description = ""
            frm.Info.AF1 = ""
            frm.Info.AF2 = ""
            frm.Info.AF3 = ""
            frm.Info.AF4 = ""
            If frm.ShowDialog() = DialogResult.Cancel Then Exit Sub
            If AddItem(frm.Info.IDX, frm.Info.ItemCode, frm.Info.Description, frm.Info.AF1, frm.Info.AF2, frm.Info.AF3, frm.Info.AF4) Then
                PopulateGrid()
                SelectIDX(frm.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim row As DataGridViewRow = dgGrid.SelectedRows(0)


        Using frm As New frmAddEditItems
            frm.Info.opmode = mode.EDIT
            frm.Info.IDX = row.Cells("IDX").Value.ToString
            frm.Info.ItemCode = row.Cells("Item Code").Value.ToString
            frm.Info.Description = row.Cells("Description").Value.ToString

            Dim s As String = ""
            ' Uses the same caption-or-raw-name choice as PopulateGrid, but without doubling ],
            ' because grid column names carry the unescaped alias.
            s = CStr(IIf(config.AF1.Trim <> "", config.AF1.Trim(), "AF1"))
            frm.Info.AF1 = row.Cells(s).Value.ToString

            s = CStr(IIf(config.AF2.Trim <> "", config.AF2.Trim(), "AF2"))
            frm.Info.AF2 = row.Cells(s).Value.ToString

            s = CStr(IIf(config.AF3.Trim <> "", config.AF3.Trim(), "AF3"))
            frm.Info.AF3 = row.Cells(s).Value.ToString

            s = CStr(IIf(config.AF4.Trim <> "", config.AF4.Trim(), "AF4"))
            frm.Info.AF4 = row.Cells(s).Value.ToString

            If frm.ShowDialog() = DialogResult.Cancel Then Exit Sub

            If UpdateItem(frm.Info.IDX, frm.Info.ItemCode, frm.Info.Description, frm.Info.AF1, frm.Info.AF2, frm.Info.AF3, frm.Info.AF4) Then
                PopulateGrid()
                SelectIDX(frm.Info.IDX)
            End If

        End Using


    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' A double-click on the header row (RowIndex -1) is ignored. The edit handler still
            ' exits unless exactly one row is selected.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then
                btnEdit_Click(Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scans the rows in order, comparing IDX as strings. It selects the first match and scrolls it
    ''' to the top of the view. If no row matches, nothing is selected and the scroll position stays
    ''' as it was.
    ''' </summary>
    Private Sub SelectIDX(ByVal idx As String)

        Dim idxrow As Integer = -1

        For Each row As DataGridViewRow In dgGrid.Rows
            If row.Cells("IDX").Value.ToString = idx Then
                idxrow = row.Index
                dgGrid.Rows(idxrow).Selected = True
                Exit For
            End If
        Next

        If idxrow <> -1 Then dgGrid.FirstDisplayedScrollingRowIndex = idxrow

    End Sub
End Class
