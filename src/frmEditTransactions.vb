''' <summary>
''' Shows the rows of the Transactions table in a grid and lets the user add, edit or delete them
''' through a dialog. Load opens the database and calls PopulateGrid, which fills a DataSet through
''' either a SQL CE or a SqlClient adapter, depending on config.ServerType. After each change the
''' grid is fully reloaded. PopulateGrid then reapplies the sort held in sortby and sortmode, which
''' the Sorted handler keeps current, and SelectIDX highlights the affected row again.
''' </summary>
Public Class frmEditTransactions
    ''' <summary>
    ''' The name must match one of the column aliases in the PopulateGrid query, because
    ''' PopulateGrid looks the column up by this name to reapply the sort.
    ''' </summary>
    Private sortby As String = "DTS"
    Private sortmode As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending
    ''' <summary>
    ''' Created once for each instance of the form, so every transaction added while this form is
    ''' open gets the same recIDX value.
    ''' </summary>
    Private SessionGUID As String = System.Guid.NewGuid.ToString

    Private Sub frmEditTransactions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not dgGrid.DataSource Is Nothing Then dgGrid.DataSource = Nothing
        Hourglass(False)
    End Sub

    Private Sub frmEditTransactions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Hourglass(True)
        ' When the database cannot be opened, the form closes before any grid is built, and the
        ' hourglass is reset here because PopulateGrid, which normally resets it, never runs.
        If Not OpenDB() Then
            Me.Close()
            Hourglass(False)
            Exit Sub
        End If

        PopulateGrid()
    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        ' Edit works on exactly one row, while Delete accepts any number of selected rows.
        btnEdit.Enabled = (dgGrid.SelectedRows.Count = 1)
        btnDelete.Enabled = dgGrid.SelectedRows.Count > 0
    End Sub


    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim strtext As String = "Continuing will permanently delete the selected transactions ! " & vbNewLine & vbNewLine
        Dim r As DataGridViewRow
        ' The wording follows the count: with 3 rows selected it reads "3 rows have been
        ' selected", and with 1 it reads "1 row has been selected". Answering No leaves everything
        ' untouched.
        If MsgBox(strtext & dgGrid.SelectedRows.Count.ToString & " row" & IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") & " been selected" & vbNewLine & vbNewLine & "ARE YOU SURE?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "DELETE selected transactions") = MsgBoxResult.No Then Exit Sub
        ' Deletion stops at the first row whose DeleteIDX returns False. Rows deleted before that
        ' stay deleted, and the grid is reloaded either way so it shows what remains.
        For Each r In dgGrid.SelectedRows
            If Not DeleteIDX(r.Cells.Item("IDX").Value.ToString, "Transactions") Then
                Exit For
            End If
        Next
        PopulateGrid()
    End Sub


    Private Sub PopulateGrid()
        Try
            If Not dgGrid.DataSource Is Nothing Then dgGrid.DataSource = Nothing
            Dim ds As DataSet = New DataSet
            Dim sql As String = ""
            ' These aliases become the grid column names that btnEdit_Click, SelectIDX and sortby
            ' refer to, so renaming an alias means changing those lookups too.
            sql = "SELECT [IDX], OperatorCode as [Operator ID], SerialNo, Ref, LocationCode AS [Location], ItemCode AS Item,StatusCode AS [Status], DTS AS [DTS] FROM Transactions"
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    Dim adapter As New SqlServerCe.SqlCeDataAdapter(sql, cn_SQLCE)
                    ' Naming the filled table "Transactions" lets the DataMember assignment below
                    ' find it.
                    adapter.TableMappings.Add("Table", "Transactions")
                    adapter.Fill(ds)
                    adapter.Dispose()
                Case ServerTypes.DBENGINE
                    Dim adapter As New SqlClient.SqlDataAdapter(sql, cn_SQL)
                    adapter.TableMappings.Add("Table", "Transactions")
                    adapter.Fill(ds)
                    adapter.Dispose()
            End Select
            dgGrid.DataSource = ds
            dgGrid.DataMember = "Transactions"
            ' Reapplies the last sort the user chose. The selection is then cleared, so nothing
            ' looks selected until SelectIDX picks a row.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            dgGrid.ClearSelection()
            dgGrid.Columns("IDX").Visible = False
            ' Ends the wait cursor that Load turned on.
            Hourglass(False)
        Catch ex As Exception
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Sub FormatGrid(ByVal dgv As DataGridView)
        On Error Resume Next
        With dgv
            If .DataSource Is Nothing Then Exit Sub
            .SuspendLayout()
            With .Columns("DTS")
                .DefaultCellStyle.Format = "dd/MM/yyyy HH:mm:ss"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With
            .ClearSelection()
            .ResumeLayout()
        End With
    End Sub

    ''' <summary>
    ''' Records the column and direction so the next PopulateGrid keeps the user's ordering. None
    ''' and any unexpected value fall back to Ascending. Any exception, such as one from a missing
    ''' sorted column, is ignored.
    ''' </summary>
    Private Sub dgGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.None
                    sortmode = System.ComponentModel.ListSortDirection.Ascending
                Case SortOrder.Ascending
                    sortmode = System.ComponentModel.ListSortDirection.Ascending
                Case SortOrder.Descending
                    sortmode = System.ComponentModel.ListSortDirection.Descending
                Case Else
                    sortmode = System.ComponentModel.ListSortDirection.Ascending
            End Select
            FormatGrid(dgGrid)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Using f As New frmAddEditTransactions
            f.Info.opmode = mode.ADD
            f.Info.IDX = ""
            ' IDX starts empty. After the dialog closes, SelectIDX uses whatever value Info.IDX
            ' then holds.
            f.Info.recIDX = SessionGUID
            f.Info.OpID = ""
            f.Info.SerialNo = ""
            f.Info.Ref = ""
            f.Info.LocationCode = ""
            f.Info.ItemCode = ""
            f.Info.StatusCode = ""
            f.Info.DTS = Nothing
            ' Cancel returns without saving. The Using block disposes the dialog in both cases.
            If f.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If AddTransaction(f.Info.IDX, f.Info.recIDX, f.Info.OpID, f.Info.SerialNo, f.Info.Ref, f.Info.LocationCode, f.Info.ItemCode, f.Info.StatusCode, f.Info.DTS) Then
                PopulateGrid()
                SelectIDX(f.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim r As DataGridViewRow = dgGrid.SelectedRows(0)
        Using f As New frmAddEditTransactions
            f.Info.opmode = mode.EDIT
            f.Info.IDX = r.Cells("IDX").Value.ToString
            f.Info.OpID = r.Cells("Operator ID").Value.ToString
            f.Info.SerialNo = r.Cells("SerialNo").Value.ToString
            f.Info.Ref = r.Cells("Ref").Value.ToString
            f.Info.LocationCode = r.Cells("Location").Value.ToString
            f.Info.ItemCode = r.Cells("Item").Value.ToString
            f.Info.StatusCode = r.Cells("Status").Value.ToString
            ' A null DTS reaches the dialog as Date.MinValue rather than DBNull.
            If r.Cells("DTS").Value Is DBNull.Value Then
                f.Info.DTS = Date.MinValue
            Else
                f.Info.DTS = CDate(r.Cells("DTS").Value)
            End If
            If f.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If UpdateTransaction(f.Info.IDX, f.Info.OpID, f.Info.SerialNo, f.Info.Ref, f.Info.LocationCode, f.Info.ItemCode, f.Info.StatusCode, f.Info.DTS) Then
                PopulateGrid()
                SelectIDX(f.Info.IDX)
            End If
        End Using
    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' A RowIndex of -1 means the column header row, so double-clicking a header does not
            ' open the editor.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then
                btnEdit_Click(Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Searches the rows one by one, comparing text, and selects only the first row whose IDX
    ''' matches. It then scrolls so that row is the first one displayed. If nothing matches, no row
    ''' is selected and the scroll position stays as it was.
    ''' </summary>
    Private Sub SelectIDX(ByVal idx As String)
        Dim index As Integer = -1
        For Each row As DataGridViewRow In dgGrid.Rows
            If row.Cells("IDX").Value.ToString = idx Then
                index = row.Index
                dgGrid.Rows(index).Selected = True
                Exit For
            End If
        Next
        If index <> -1 Then dgGrid.FirstDisplayedScrollingRowIndex = index
    End Sub
End Class
