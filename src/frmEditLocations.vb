' Lists locations in a grid and lets the user add, edit and delete them. Loading opens the
' database, and PopulateGrid then rebuilds the grid from a fresh query after each change. The sort
' column and direction are kept in sortby and sortmode: dgGrid_Sorted records them and each
' refresh reapplies them. Adding and editing go through a modal frmAddEditLocations dialog, whose
' Info fields carry the values in and out. After a save, SelectIDX finds the changed row again by
' its IDX.
Imports System.ComponentModel

Public Class frmEditLocations
    ''' <summary>
    ''' The value must match a grid column name, which here comes from the AS alias in
    ''' PopulateGrid's query.
    ''' </summary>
    Private sortby As String = "Location Code"
    Private sortmode As ListSortDirection = ListSortDirection.Ascending

    Private Sub frmEditLocations_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not dgGrid.DataSource Is Nothing Then
            dgGrid.DataSource = Nothing
        End If
        Hourglass(False)
    End Sub

    Private Sub frmEditLocations_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Hourglass(True)
        ' On failure the form closes before PopulateGrid runs, and the hourglass is cleared.
        If Not OpenDB() Then
            Me.Close()
            Hourglass(False)
            Exit Sub
        End If
        PopulateGrid()

    End Sub

    Private Sub dgGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.SelectionChanged
        On Error Resume Next
        ' Edit needs exactly one selected row, while delete accepts any number of rows.
        btnEdit.Enabled = (dgGrid.SelectedRows.Count = 1)
        btnDelete.Enabled = dgGrid.SelectedRows.Count > 0

    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim msg As String = "Continuing will permanently delete the selected locations ! " & vbNewLine & vbNewLine
        Dim dr As DataGridViewRow
        ' For 3 rows the prompt reads "3 rows have been selected", and for 1 it reads "1 row has
        ' been selected". Answering No changes nothing.
        If MsgBox(msg & dgGrid.SelectedRows.Count.ToString & " row" & IIf(dgGrid.SelectedRows.Count = 1, " has", "s have") + " been selected" & vbNewLine & vbNewLine & "ARE YOU SURE?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "DELETE selected locations") = vbNo Then Exit Sub

        For Each dr In dgGrid.SelectedRows

            ' The loop stops at the first row that DeleteIDX reports as failed. Rows already
            ' deleted stay deleted, and the grid is still refreshed afterwards.
            If Not DeleteIDX(dr.Cells("IDX").Value.ToString, "Locations") Then Exit For

        Next
        PopulateGrid()

    End Sub

    Private Sub PopulateGrid()
        Try
            If Not dgGrid.DataSource Is Nothing Then dgGrid.DataSource = Nothing
            Dim da As Object
            Dim ds As New DataSet
            Dim SQL As String = ""

            SQL = "SELECT [IDX], LocationCode AS [Location Code], Description "
            SQL += " FROM Locations"
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    da = New SqlServerCe.SqlCeDataAdapter(SQL, cn_SQLCE)
                    ' The mapping names the filled table "Locations", which the DataMember setting
                    ' below relies on.
                    da.TableMappings.Add("Table", "Locations")
                    da.Fill(ds)
                    da.Dispose()


                Case ServerTypes.DBENGINE
                    da = New SqlClient.SqlDataAdapter(SQL, cn_SQL)
                    da.TableMappings.Add("Table", "Locations")
                    da.Fill(ds)
                    da.Dispose()


            End Select
            dgGrid.DataSource = ds
            dgGrid.DataMember = "Locations"
            ' Reapplying the remembered sort keeps the user's chosen order after each refresh.
            dgGrid.Sort(dgGrid.Columns(sortby), sortmode)
            ' Clearing the selection means no row is selected after a refresh, so the
            ' SelectionChanged rule leaves edit and delete disabled until the user picks a row.
            dgGrid.ClearSelection()
            ' The IDX column is hidden but still read by delete, edit and SelectIDX.
            dgGrid.Columns("IDX").Visible = False
            Hourglass(False)
        Catch ex As Exception
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating dataset.")
        End Try
    End Sub

    Private Sub dgGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrid.Sorted
        Try
            ' ListSortDirection has no "none" value, so both an unsorted state and an unknown
            ' state fall back to Ascending. If SortedColumn is Nothing, the exception is swallowed
            ' and the previous sort is kept.
            sortby = dgGrid.SortedColumn.Name
            Select Case dgGrid.SortOrder
                Case SortOrder.Ascending
                    sortmode = ComponentModel.ListSortDirection.Ascending
                Case SortOrder.Descending
                    sortmode = ComponentModel.ListSortDirection.Descending
                Case SortOrder.None
                    sortmode = ComponentModel.ListSortDirection.Ascending
                Case Else
                    sortmode = ComponentModel.ListSortDirection.Ascending
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        ' The Using block disposes the dialog even when Cancel leaves the Sub early.
        Using frm As New frmAddEditLocations
            With frm
                .Info.opmode = mode.ADD
                .Info.IDX = ""
                .Info.LocationCode = ""
                .Info.Description = ""

                If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                ' The row is reselected only if .Info.IDX, as it stands after the dialog and the
                ' save, matches the IDX text of a refreshed row.
                If AddLocation(.Info.IDX, .Info.LocationCode, .Info.Description) Then
                    PopulateGrid()
                    SelectIDX(.Info.IDX)

                End If

            End With
        End Using
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgGrid.SelectedRows.Count <> 1 Then Exit Sub
        Dim dr As DataGridViewRow = dgGrid.SelectedRows.Item(0)
        Using frm As New frmAddEditLocations
            With frm
                .Info.opmode = mode.EDIT
                .Info.IDX = dr.Cells("IDX").Value.ToString
                .Info.LocationCode = dr.Cells("Location Code").Value.ToString
                .Info.Description = dr.Cells("Description").Value.ToString

                If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                If UpdateLocation(.Info.IDX, .Info.LocationCode, .Info.Description) Then
                    PopulateGrid()
                    SelectIDX(.Info.IDX)
                End If


            End With
        End Using
    End Sub

    Private Sub dgGrid_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgGrid.CellMouseDoubleClick
        Try
            ' A RowIndex of -1 means the header was double-clicked, which must not open the
            ' editor.
            If dgGrid.SelectedRows.Count > 0 And e.RowIndex > -1 Then
                btnEdit_Click(Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Scans the rows in grid order and compares IDX as text. It selects the first match and
    ''' scrolls that row to the top. If nothing matches, nothing is selected or scrolled.
    ''' </summary>
    Private Sub SelectIDX(ByVal idx As String)
        Dim iRowIndex As Integer = -1
        For Each dgr As DataGridViewRow In dgGrid.Rows
            If dgr.Cells("IDX").Value.ToString = idx Then
                iRowIndex = dgr.Index
                dgGrid.Rows(iRowIndex).Selected = True
                Exit For
            End If

        Next
        If iRowIndex <> -1 Then dgGrid.FirstDisplayedScrollingRowIndex = iRowIndex

    End Sub
End Class
