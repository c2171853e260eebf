Imports System.Data.SqlServerCe

''' <summary>Clear Items / Transactions > Selected, Tools > Options and the database rules under them.</summary>
Public Class OptionsTests

    ''' <summary>
    ''' Fails the test at once if the insert reports failure. The serial argument labels each row's
    ''' role in the clear test.
    ''' </summary>
    Private Shared Sub Trx(ByVal op As String, ByVal status As String, ByVal dts As Date, Optional ByVal serial As String = "", Optional ByVal ref As String = "", Optional ByVal location As String = "", Optional ByVal item As String = "")
        Assert.True(AddTransaction("", "", op, serial, ref, location, item, status, dts))
    End Sub

    ''' <summary>
    ''' Takes the first column of each row, in the order the SQL gives, and joins them with commas.
    ''' </summary>
    Private Shared Function Codes(ByVal sql As String) As String
        Return String.Join(",", Query(sql).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Function

    ' A new database file holding what the statements make.
    Private Shared Sub NewDatabase(ByVal file As String, ByVal ParamArray statements() As String)
        ' SqlCeEngine.CreateDatabase makes the .sdf file; it fails if the file already exists.
        Using engine As New SqlCeEngine("Data Source=" & file)
            engine.CreateDatabase()
        End Using
        ' One open connection and one reused command run the statements in the order given.
        Using cn As New SqlCeConnection("Data Source=" & file), cmd As New SqlCeCommand("", cn)
            cn.Open()
            For Each sql As String In statements
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ClearSelectedItemsDeletesTheMatchingItems()
        Fresh()
        Run(Sub()
                Assert.True(AddItem("", "A1", "", "RED", "", "", ""))
                Assert.True(AddItem("", "A2", "", "BLUE", "", "", ""))
                Assert.True(AddItem("", "B1", "", "RED", "", "", ""))
            End Sub)
        FromMain(Sub(m) m.ClearSelectedItemsToolStripMenuItem1.PerformClick(),
                 Sub(d)
                     Dim f As frmClearItems = d
                     ' The wildcard matches A1 and A2, but only A1 also has RED in AF1. Both
                     ' filters must match, so one row is deleted.
                     f.cbItem.Text = "A*"
                     f.cbAF1.Text = "RED"
                     f.btnOK.PerformClick()
                 End Sub)
        Assert.Equal({"Clear Items Result: 1 record deleted."}, Messages)
        ' A2 fails the colour filter and B1 fails the item filter.
        Assert.Equal("A2,B1", Codes("SELECT ItemCode FROM Items ORDER BY ItemCode"))
    End Sub

    <Fact>
    Public Sub ClearSelectedTransactionsByOperatorStatusAndDateRange()
        Fresh()
        Run(Sub()
                ' Only the first row matches operator, status and the window from 2:00:00 PM to
                ' 2:30:05 PM. The rows one second before and after, and the morning row, show that
                ' both bounds include their exact second.
                Trx("OP1", "ST1", #12/15/2026 2:30:05 PM#, "deleted")
                Trx("OP2", "ST1", #12/15/2026 2:30:05 PM#, "other-op")
                Trx("OP1", "ST2", #12/15/2026 2:30:05 PM#, "other-status")
                Trx("OP1", "ST1", #12/15/2026 2:30:06 PM#, "after-finish")
                Trx("OP1", "ST1", #12/15/2026 1:59:59 PM#, "before-start")
                Trx("OP1", "ST1", #12/15/2026 2:15:00 AM#, "morning")
            End Sub)
        FromMain(Sub(m) m.ClearSelectedTRX_ToolStripMenuItem.PerformClick(),
                 Sub(d)
                     Dim f As frmClearTransactions = d
                     ' A culture without AM/PM designators: the afternoon bounds stay afternoon.
                     Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                     ' InvariantCulture is read-only, so a writable clone is changed instead.
                     Dim plain As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture.Clone
                     plain.DateTimeFormat.AMDesignator = ""
                     plain.DateTimeFormat.PMDesignator = ""
                     ' With empty designators, a time string carries no AM/PM; the form must still
                     ' read these bounds as afternoon and not as morning.
                     Threading.Thread.CurrentThread.CurrentCulture = plain
                     Try
                         f.cbOpID.Text = "OP1"
                         f.cbStatus.Text = "ST1"
                         ' A date without its time leaves OK disabled.
                         f.dtpStartDate.Value = #12/15/2026#
                         Assert.False(f.btnOK.Enabled)
                         f.dtpStartTime.Value = #12/15/2026 2:00:00 PM#
                         f.dtpFinishDate.Value = #12/15/2026#
                         f.dtpFinishTime.Value = #12/15/2026 2:30:05 PM#
                         Assert.True(f.btnOK.Enabled)
                         f.btnOK.PerformClick()
                     Finally
                         ' Restored in Finally so that a failed assert does not leave the thread's
                         ' culture changed for later tests.
                         Threading.Thread.CurrentThread.CurrentCulture = culture
                     End Try
                 End Sub)
        Assert.Equal({"Clear Transactions Result: 1 record deleted."}, Messages)
        Assert.Equal("after-finish,before-start,morning,other-op,other-status", Codes("SELECT SerialNo FROM Transactions ORDER BY SerialNo"))
    End Sub

    <Fact>
    Public Sub OptionsCreatesADatabaseAndOkChecksTheFile()
        Fresh()
        Dim file As String = IO.Path.Combine(DataDir, "new.sdf")
        Run(Sub()
                ' The second create on the same path must fail and report the single message
                ' checked below.
                Assert.True(DBStuff.CreateDB_SQLCE(file))
                Assert.False(DBStuff.CreateDB_SQLCE(file))
            End Sub)
        Assert.Equal({"Create database error: Database already exists at specified location!"}, Messages)
        Dim missing As String = IO.Path.Combine(DataDir, "missing.sdf")
        FromMain(Sub(m) m.OptionsToolStripMenuItem.PerformClick(),
                 Sub(d)
                     Dim f As frmOptions = d
                     Assert.Equal({"SQL Server Compact Edition"}, f.cbServerType.Items.Cast(Of String))
                     ' OK with a missing file: an error is shown, the INI keeps the default path,
                     ' and the file is not created.
                     f.txtDBPath.Text = missing
                     f.btnOK.PerformClick()
                     Assert.EndsWith("VALVONIA-LOGGER.sdf", New IniFile(IniPath).GetString(Section, "SQLCE_DBPath", ""))
                     ' With an existing file, OK stores its path in the INI.
                     f.txtDBPath.Text = file
                     f.btnOK.PerformClick()
                 End Sub)
        Assert.Equal({"Configuration Options Error: Database does not exist at specified location!"}, Messages)
        Assert.False(IO.File.Exists(missing))
        Assert.Equal(file, New IniFile(IniPath).GetString(Section, "SQLCE_DBPath", ""))
        ' The new database has the whole schema.
        Assert.Equal(0, Query("SELECT IDX, Ref, ManualEntry FROM Transactions").Rows.Count)
        Assert.Equal(0, Query("SELECT AF4 FROM Items").Rows.Count)
        Fresh() ' The INI goes back to the default database.
    End Sub

    <Fact>
    Public Sub RepairUpdatesAnOlderDatabaseAndShrinkKeepsItsRows()
        Fresh()
        Dim file As String = IO.Path.Combine(DataDir, "old.sdf")
        ' An older layout: only Transactions, without Ref, ManualEntry or ManualEdit, holding one
        ' row.
        NewDatabase(file, "CREATE TABLE Transactions (IDX nvarchar(50) NOT NULL PRIMARY KEY, recIDX nvarchar(50), OperatorCode nvarchar(50), SerialNo nvarchar(50), LocationCode nvarchar(50), ItemCode nvarchar(50), StatusCode nvarchar(50), DTS datetime)",
                    "INSERT INTO Transactions (IDX, OperatorCode) VALUES ('1', 'OLD')")
        Dim garbage As String = IO.Path.Combine(DataDir, "garbage.sdf")
        ' 4096 bytes of text are not a database, so repairing this file must fail.
        IO.File.WriteAllText(garbage, New String("x"c, 4096))
        Run(Sub()
                ' As btnRepair: repair, then the structure update; then btnShrink.
                Assert.True(DBStuff.RepairDB_SQLCE(file))
                Assert.True(DBStuff.UpdateDBStructure_SQLCE(file))
                ' The update runs a second time to show it succeeds on a file that is already up
                ' to date.
                Assert.True(DBStuff.UpdateDBStructure_SQLCE(file))
                Assert.True(DBStuff.ShrinkDB_SQLCE(file))
                Assert.Empty(Messages)
                Assert.False(DBStuff.RepairDB_SQLCE(garbage))
            End Sub)
        ' Only the repair of the garbage file produced a message.
        Assert.Single(Messages)
        Assert.StartsWith("Repair database error: ", Messages(0))
        ' Repair in Tools > Options of a file whose structure update fails (a table without its
        ' IDX key): the update's error is shown and not its success.
        Dim broken As String = IO.Path.Combine(DataDir, "broken.sdf")
        ' An Operators table without an IDX column, so the structure update fails on it.
        NewDatabase(broken, "CREATE TABLE Operators (OperatorCode nvarchar(50))")
        ' A Yes is queued so that the question asked during the repair is answered.
        Answers.Enqueue(DialogResult.Yes)
        FromMain(Sub(m) m.OptionsToolStripMenuItem.PerformClick(),
                 Sub(d)
                     CType(d, frmOptions).btnRepair.PerformClick()
                     CType(d, frmOptions).btnCancel.PerformClick()
                 End Sub,
                 Sub(fd)
                     ' The file name box, then Open.
                     fd.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "VALVONIA-LOGGER.sdf").Text = broken
                     fd.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                 End Sub)
        ' Messages(0) is still the garbage file's repair error; the repair success and the update
        ' error come after it.
        Assert.Equal(3, Messages.Count)
        Assert.Equal("Repair database result: Database repair successful.", Messages(1))
        Assert.StartsWith("Update database error: ", Messages(2))
        ' Points the configuration at the updated old file so the queries read it.
        config.SQLCE_DBPath = file
        Dim row As DataRow = Query("SELECT OperatorCode, Ref, ManualEntry, ManualEdit FROM Transactions").Rows(0)
        ' The old row gets the added columns: Ref reads as empty (NULL also gives an empty string
        ' through ToString), and both flags read as 0.
        Assert.Equal({"OLD", "", "0", "0"}, row.ItemArray.Select(Function(v) v.ToString))
        ' The update also created the Status table, which is empty.
        Assert.Equal(0, Query("SELECT StatusCode FROM Status").Rows.Count)
    End Sub

    <Fact>
    Public Sub LoadComboListsTheColumnOfItsNameSortedDistinctAndNotEmpty()
        Fresh()
        Dim lists As New List(Of String)
        Run(Sub()
                Dim idx As String = ""
                AddOperator(idx, "OPB", "") : AddOperator(idx, "OPA", "")
                AddLocation(idx, "L2", "") : AddLocation(idx, "L1", "")
                AddStatus(idx, "S1", "")
                ' AF1 is "x" in both items and AF2 to AF4 are set in only one item each, which
                ' tests distinct values and the dropping of empty ones.
                AddItem(idx, "I2", "", "x", "", "a3", "a4") : AddItem(idx, "I1", "", "x", "y", "", "")
                Trx("T2", "TS", Date.MinValue, "SN2", "R1", "TL", "TI")
                Trx("T1", "TS", Date.MinValue, "SN1", "", "TL", "TI")
                ' This row has empty status, serial, location and item, and none of these may
                ' appear in the lists.
                Trx("T1", "", Date.MinValue, "", "R1", "", "")
                ' Each entry is "comboName:table". An empty table part reads the code table
                ' matching the name, and Transactions reads the transaction rows. cbOPID and
                ' cbOpID both work, so the name match ignores case.
                For Each load As String In {"cbOPID:", "cbOpID:Transactions", "cbSerialNo:", "cbRef:", "cbLocation:", "cbLocation:Transactions",
                                            "cbItem:", "cbItem:Transactions", "cbAF1:", "cbAF2:", "cbAF3:", "cbAF4:", "cbStatus:", "cbStatus:Transactions"}
                    Dim parts() As String = load.Split(":"c)
                    Using c As New ComboBox With {.Name = parts(0)}
                        LoadCombo(c, "typed", parts(1))
                        ' Loading the list must keep the text already typed.
                        Assert.Equal("typed", c.Text)
                        lists.Add(load & "=" & String.Join(",", c.Items.Cast(Of String)))
                    End Using
                Next
            End Sub)
        Assert.Empty(Messages)
        ' Each list is sorted, has no duplicates and has no empty entries; the transaction lists
        ' hold only values from the transaction rows.
        Assert.Equal({"cbOPID:=OPA,OPB", "cbOpID:Transactions=T1,T2", "cbSerialNo:=SN1,SN2", "cbRef:=R1", "cbLocation:=L1,L2", "cbLocation:Transactions=TL",
                      "cbItem:=I1,I2", "cbItem:Transactions=TI", "cbAF1:=x", "cbAF2:=y", "cbAF3:=a3", "cbAF4:=a4", "cbStatus:=S1", "cbStatus:Transactions=TS"}, lists)
    End Sub
End Class
