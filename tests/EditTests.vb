''' <summary>Edit > Operators / Locations / Items / Status / Transactions: grid, add, edit, delete.</summary>
Public Class EditTests

    ' The four code tables: menu item, code box of the add/edit dialog (named after the table's
    ' code column), grid column of the code, table.
    Private Shared ReadOnly Kinds As (Menu As Func(Of frmMain, ToolStripMenuItem), Box As String, Column As String, Table As String)() = {
        (Function(m As frmMain) m.OperatorSerialNoEditToolStripMenuItem, "tbOperatorCode", "Operator ID", "Operators"),
        (Function(m As frmMain) m.LocationEditToolStripMenuItem, "tbLocationCode", "Location Code", "Locations"),
        (Function(m As frmMain) m.ItemsToolStripMenuItem, "tbItemCode", "Item Code", "Items"),
        (Function(m As frmMain) m.StatusToolStripMenuItem, "tbStatusCode", "Status Code", "Status")}

    ''' <summary>
    ''' The True argument searches nested containers too. A name that matches nothing throws on the
    ''' index rather than returning Nothing, so a renamed control fails the test straight away. The
    ''' Object result lets callers set Text or assign to a typed variable without a cast.
    ''' </summary>
    Private Shared Function Ctl(ByVal f As Form, ByVal name As String) As Object
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' The cast throws if the named control is not a Button.
    ''' </summary>
    Private Shared Sub Click(ByVal f As Form, ByVal name As String)
        CType(Ctl(f, name), Button).PerformClick()
    End Sub

    ' Opens the main window and clicks the given menu items in turn.
    Private Shared Sub FromMenus(ByVal menus As IEnumerable(Of Func(Of frmMain, ToolStripMenuItem)), ByVal handlers As List(Of Action(Of Form)))
        ' The test builds the handlers in the order their forms appear: for each menu, the grid
        ' form's handler first, then one handler per dialog that form opens.
        FromMain(Sub(main)
                     ' Set before any menu is clicked because the first test expects the Items
                     ' grid to have a column named Colour, filled from the AF1 box.
                     config.AF1 = "Colour"
                     ' Menus are clicked in the order given, so each test must add its handler
                     ' groups in that same order.
                     For Each m In menus
                         m(main).PerformClick()
                     Next
                 End Sub, handlers.ToArray)
    End Sub

    ' An add/edit dialog handler that types the code (and a description) and clicks OK.
    Private Shared Function Typed(ByVal box As String, ByVal code As String, Optional ByVal description As String = "") As Action(Of Form)
        ' Returning a closure lets a test build every dialog handler before any form opens. An
        ' empty description still overwrites whatever the dialog prefilled.
        Return Sub(d)
                   Ctl(d, box).Text = code
                   Ctl(d, "tbDescription").Text = description
                   Click(d, "btnOk")
               End Sub
    End Function

    ''' <summary>
    ''' Sorts with the default string comparison before joining, so the result does not depend on
    ''' the grid's own row order; rows D2 then D1 give "D1,D2". A cell holding Nothing would throw
    ''' in ToString.
    ''' </summary>
    Private Shared Function Codes(ByVal grid As DataGridView, ByVal column As String) As String
        Return String.Join(",", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(column).Value.ToString).OrderBy(Function(s) s))
    End Function

    <Fact>
    Public Sub AddsEditsAndDeletesARecordOfEachCodeTable()
        Fresh()
        Dim handlers As New List(Of Action(Of Form))
        For Each kind In Kinds
            ' Each lambda below captures this per-iteration copy, so each table's handlers use
            ' their own kind.
            Dim k = kind
            Dim items As Boolean = k.Table = "Items"
            ' Grid form handler: Add New opens the add dialog (the second handler of this group),
            ' and Edit opens the edit dialog (the third); Delete is clicked twice.
            handlers.Add(Sub(f)
                             Dim grid As DataGridView = Ctl(f, "dgGrid")
                             Click(f, "btnAddNew")
                             ' The add dialog typed "  K1 ", so this checks that the code was
                             ' stored trimmed.
                             Assert.Equal("K1", Codes(grid, k.Column))
                             ' The new row's IDX came back from Add: the row is selected, so Edit is ready.
                             Assert.Equal(Query("SELECT IDX FROM " & k.Table).Rows(0)(0), grid.Rows(0).Cells("IDX").Value)
                             ' Edit works on the selected row, so the new row must be selected
                             ' without the test selecting it.
                             Assert.True(grid.Rows(0).Selected)
                             Click(f, "btnEdit")
                             Assert.Equal("K2", Codes(grid, k.Column))
                             ' The edit dialog typed Second, so the grid shows the updated
                             ' description.
                             Assert.Equal("Second", grid.Rows(0).Cells("Description").Value)
                             If items Then Assert.Equal("Red", grid.Rows(0).Cells("Colour").Value)
                             Assert.True(grid.Rows(0).Selected)
                             ' The first Delete is answered No and must keep the row; the second
                             ' runs with nothing queued, and the test expects the row to be gone.
                             Answers.Enqueue(DialogResult.No)
                             Click(f, "btnDelete")
                             Assert.Equal(1, grid.Rows.Count)
                             Click(f, "btnDelete")
                             Assert.Equal(0, grid.Rows.Count)
                             f.Close()
                         End Sub)
            ' Add dialog handler. OK starts disabled while the code box is empty; for Items only,
            ' AF1 is filled as well, and the grid shows it as Colour.
            handlers.Add(Sub(d)
                             Assert.False(Ctl(d, "btnOk").Enabled)
                             If items Then Ctl(d, "tbAF1").Text = "Red"
                             Typed(k.Box, "  K1 ", "First")(d)
                         End Sub)
            ' Edit dialog handler: it expects the fields prefilled with what the add stored, then
            ' changes the code to K2.
            handlers.Add(Sub(d)
                             Assert.Equal("K1", Ctl(d, k.Box).Text)
                             Assert.Equal("First", Ctl(d, "tbDescription").Text)
                             If items Then Assert.Equal("Red", Ctl(d, "tbAF1").Text)
                             Typed(k.Box, "K2", "Second")(d)
                         End Sub)
        Next
        FromMenus(Kinds.Select(Function(k) k.Menu), handlers)
        ' Four tables give two messages each, and every one of them reports a single selected row.
        Assert.Equal(8, Messages.Count)
        Assert.All(Messages, Sub(m) Assert.Contains("1 row has been selected", m))
        ' Each table ends empty after its two deletes.
        For Each k In Kinds
            Assert.Equal(0, Query("SELECT * FROM " & k.Table).Rows.Count)
        Next
    End Sub

    <Fact>
    Public Sub ADuplicateCodeIsRefusedOnAddAndOnEdit()
        Fresh()
        Dim handlers As New List(Of Action(Of Form))
        For Each kind In Kinds
            Dim k = kind
            handlers.Add(Sub(f)
                             Dim grid As DataGridView = Ctl(f, "dgGrid")
                             ' Four adds, using the first four Typed handlers in order: D1 and D2
                             ' are accepted, then D1 and lowercase d1 are both refused. So the
                             ' duplicate check ignores case.
                             For i As Integer = 1 To 4
                                 Click(f, "btnAddNew")
                             Next
                             Assert.Equal("D1,D2", Codes(grid, k.Column))
                             ' Add leaves its own row selected, so the selection is cleared before
                             ' choosing D2 for the edit.
                             grid.ClearSelection()
                             ' The comparison between the cell's Object value and a string relies
                             ' on VB late binding.
                             grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(k.Column).Value = "D2").Selected = True
                             ' The fifth handler renames D2 to d1, which clashes with D1, so the
                             ' codes stay unchanged.
                             Click(f, "btnEdit")
                             Assert.Equal("D1,D2", Codes(grid, k.Column))
                             f.Close()
                         End Sub)
            handlers.Add(Typed(k.Box, "D1"))
            handlers.Add(Typed(k.Box, "D2"))
            handlers.Add(Typed(k.Box, "D1"))
            handlers.Add(Typed(k.Box, "d1"))
            handlers.Add(Typed(k.Box, "d1"))
        Next
        FromMenus(Kinds.Select(Function(k) k.Menu), handlers)
        ' Three refusals per table (two adds and one edit), times four tables.
        Assert.Equal(12, Messages.Count)
        Assert.All(Messages, Sub(m) Assert.StartsWith("Duplicate entry: This code is already in the database!", m))
        For Each k In Kinds
            ' Only D1 and D2 were stored in each table.
            Assert.Equal(2, Query("SELECT * FROM " & k.Table).Rows.Count)
        Next
    End Sub

    <Fact>
    Public Sub AddsEditsAndDeletesATransaction()
        Fresh()
        ' The stamp includes seconds, so the checks below show that the stored DTS keeps the full
        ' time of day.
        Dim stamp As Date = #3/5/2024 1:45:10 PM#
        FromMenus({Function(m As frmMain) m.TransactionsToolStripMenuItem}, New List(Of Action(Of Form)) From {
            Sub(f)
                Dim grid As DataGridView = Ctl(f, "dgGrid")
                Click(f, "btnAddNew")
                Dim row As DataRow = Query("SELECT * FROM Transactions").Rows(0)
                ' A row created from the dialog is marked as a manual entry but not as a manual
                ' edit.
                Assert.Equal(1L, CLng(row("ManualEntry")))
                Assert.Equal(0L, CLng(row("ManualEdit")))
                Assert.NotEqual("", row("recIDX").ToString)
                ' DTS combines the date from dtpDate with the time of day from dtpTime.
                Assert.Equal(stamp, row("DTS"))
                Assert.Equal("IT1", grid.Rows(0).Cells("Item").Value)
                Assert.Equal(stamp, grid.Rows(0).Cells("DTS").Value)
                Assert.True(grid.Rows(0).Selected)
                Click(f, "btnEdit")
                row = Query("SELECT * FROM Transactions").Rows(0)
                Assert.Equal(1L, CLng(row("ManualEntry")))
                ' An edit sets ManualEdit to 1 and leaves ManualEntry and DTS as they were.
                Assert.Equal(1L, CLng(row("ManualEdit")))
                Assert.Equal(stamp, row("DTS"))
                Assert.Equal("L2", grid.Rows(0).Cells("Location").Value)
                ' No answer is queued here; the test expects the row to be deleted and only one
                ' message for the whole run.
                Click(f, "btnDelete")
                Assert.Equal(0, grid.Rows.Count)
                f.Close()
            End Sub,
            Sub(d)
                Dim a As frmAddEditTransactions = d
                a.cbOpID.Text = "OP1"
                a.cbLocation.Text = "L1"
                a.cbItem.Text = "IT1"
                ' The date picker supplies the date part and the time picker the time part, so
                ' both are set.
                a.dtpDate.Value = stamp.Date
                a.dtpTime.Value = stamp
                a.btnOk.PerformClick()
            End Sub,
            Sub(d)
                Dim a As frmAddEditTransactions = d
                Assert.Equal("IT1", a.cbItem.Text)
                Assert.Equal("OP1", a.cbOpID.Text)
                Assert.True(a.btnOk.Enabled)
                a.cbLocation.Text = "L2"
                a.btnOk.PerformClick()
            End Sub})
        Assert.Equal(1, Messages.Count)
        Assert.Equal(0, Query("SELECT * FROM Transactions").Rows.Count)
    End Sub

    <Fact>
    Public Sub ATransactionNeedsAnItemAndADateTimeBeforeOk()
        Fresh()
        ' A row without a time stamp: a DTS of Date.MinValue is stored as NULL.
        Dim idx As String = ""
        ' idx goes in empty and is then used in the query below, so this call is expected to fill
        ' it with the new row's key.
        Assert.True(AddTransaction(idx, "", "OP9", "", "", "", "IT9", "", Date.MinValue))
        Assert.Equal(DBNull.Value, Query("SELECT DTS FROM Transactions WHERE IDX = '" & idx & "'").Rows(0)(0))
        Dim stamp As Date = #7/1/2023 8:00:05 AM#
        FromMenus({Function(m As frmMain) m.TransactionsToolStripMenuItem}, New List(Of Action(Of Form)) From {
            Sub(f)
                Dim grid As DataGridView = Ctl(f, "dgGrid")
                Click(f, "btnAddNew")
                ' The add dialog ends with Cancel, so the grid still holds only the seeded row.
                Assert.Equal(1, grid.Rows.Count)
                grid.Rows(0).Selected = True
                Click(f, "btnEdit")
                f.Close()
            End Sub,
            Sub(d)
                ' Add: the date and time first, the item last.
                Dim a As frmAddEditTransactions = d
                ' OK turns on only once the item is non-blank and both date and time are set.
                ' Setting them in any order gives the same result.
                Assert.False(a.btnOk.Enabled)
                a.dtpDate.Value = stamp.Date
                Assert.False(a.btnOk.Enabled)
                a.dtpTime.Value = stamp
                Assert.False(a.btnOk.Enabled)
                a.cbItem.Text = "IT1"
                Assert.True(a.btnOk.Enabled)
                ' An item of only spaces counts as blank.
                a.cbItem.Text = "  "
                Assert.False(a.btnOk.Enabled)
                a.cbItem.Text = "IT1"
                ' Pressing btnDTS turns OK off again, even though an item is present.
                a.btnDTS.PerformClick()
                Assert.False(a.btnOk.Enabled)
                a.btnCancel.PerformClick()
            End Sub,
            Sub(d)
                ' Edit of the row without a stamp: OK waits for both date and time.
                Dim a As frmAddEditTransactions = d
                ' Edit dialog for the seeded row, which has an item but no stamp.
                Assert.Equal("IT9", a.cbItem.Text)
                Assert.False(a.btnOk.Enabled)
                a.dtpTime.Value = stamp
                Assert.False(a.btnOk.Enabled)
                a.dtpDate.Value = stamp.Date
                Assert.True(a.btnOk.Enabled)
                a.btnOk.PerformClick()
            End Sub})
        ' Every step succeeded, so no message was shown.
        Assert.Empty(Messages)
        Dim row As DataRow = Query("SELECT * FROM Transactions").Rows(0)
        Assert.Equal(stamp, row("DTS"))
        Assert.Equal(1L, CLng(row("ManualEdit")))
        ' The edit changed only the stamp, so the operator code seeded directly stays as it was.
        Assert.Equal("OP9", row("OperatorCode"))
    End Sub
End Class
