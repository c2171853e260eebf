''' <summary>Reports: the ten report types, their filters and the report viewer (frmCrystal).</summary>
Public Class ReportTests

    ' Two of each master record and three transactions: ITEM1 went from L1 to L2, ITEM2 sits in L1.
    Private Sub Seed()
        ' Setting the label of the first additional field makes "Colour" appear in the List Items
        ' header and in the criteria text for a cbAF1 filter, and both are asserted below.
        config.AF1 = "Colour"
        Dim idx As String = ""
        AddOperator(idx, "OP1", "Anne")
        AddOperator(idx, "OP2", "Bob")
        AddLocation(idx, "L1", "Store")
        AddLocation(idx, "L2", "Yard")
        ' The fourth argument fills the AF1 column, which the List Items report gives back as
        ' "Red,Blue".
        AddItem(idx, "ITEM1", "Drill", "Red", "a2", "a3", "a4")
        AddItem(idx, "ITEM2", "Saw", "Blue", "b2", "b3", "b4")
        AddStatus(idx, "S1", "Broken")
        AddStatus(idx, "S2", "Fine")
        ' ITEM1 is scanned at L1 on the 5th and at L2 on the 7th, so its latest location is L2.
        ' ITEM2's only scan is at 23:30 on the 6th, the one record the date-range test expects on
        ' that day.
        AddTransaction(idx, "r1", "OP1", "SN1", "REF1", "L1", "ITEM1", "", New Date(2024, 1, 5, 10, 0, 0))
        AddTransaction(idx, "r2", "OP2", "SN2", "REF2", "L2", "ITEM1", "S1", New Date(2024, 1, 7, 9, 0, 0))
        AddTransaction(idx, "r3", "OP1", "SN1", "REF1", "L1", "ITEM2", "S2", New Date(2024, 1, 6, 23, 30, 0))
    End Sub

    ' Opens Reports from the main window; setup picks the report and filters on frmReports, and
    ' each run of it clicks Run Report. The viewer's text and rows (or Nothing when no viewer
    ' opened) are handed back, one per run.
    Private Function Reports(ByVal setups As List(Of Action(Of frmReports))) As List(Of Tuple(Of String, DataTable))
        ' Each run adds one entry: either a viewer tuple or Nothing. This keeps shown(i) lined up
        ' with setups(i) even when a run opens no viewer.
        Dim shown As New List(Of Tuple(Of String, DataTable))
        Dim handlers As New List(Of Action(Of Form))
        ' The first handler gets frmReports and drives every run from inside its modal loop. Each
        ' Run Report click blocks while its viewer is modal, and the next queued handler answers
        ' that viewer.
        handlers.Add(Sub(f)
                         Dim r As frmReports = f
                         For Each setup As Action(Of frmReports) In setups
                             Dim before As Integer = shown.Count
                             setup(r)
                             r.btnRunReport.PerformClick()
                             ' If a message box appeared instead of a viewer, no viewer handler
                             ' ran and the count is unchanged.
                             If shown.Count = before Then shown.Add(Nothing)
                         Next
                         ' Closing frmReports ends its modal loop, so the Reports click on the
                         ' main window can return.
                         r.Close()
                     End Sub)
        ' One viewer handler is queued per setup; handlers that no viewer uses stay queued and
        ' never run.
        For i As Integer = 1 To setups.Count
            handlers.Add(Sub(f)
                             Dim viewer As frmCrystal = f
                             Dim v As Control = viewer.CrystalReportViewer1
                             ' The caption and the header label's text are joined with "|", which
                             ' the tests split apart again.
                             shown.Add(Tuple.Create(viewer.Text & "|" & v.Controls.OfType(Of Label)().First().Text,
                                                    CType(v.Controls.OfType(Of DataGridView)().First().DataSource, DataTable)))
                             ' Closing the viewer ends its modal loop, so PerformClick in the
                             ' first handler returns and the next setup runs.
                             viewer.Close()
                         End Sub)
        Next
        FromMain(Sub(main)
                     ' Seeding inside the body puts the records into the database that Fresh
                     ' emptied, before Reports is opened.
                     Seed()
                     main.btnReports.PerformClick()
                 End Sub, handlers.ToArray)
        Return shown
    End Function

    Private Function Pick(ByVal type As Integer, Optional ByVal more As Action(Of frmReports) = Nothing) As Action(Of frmReports)
        Return Sub(r)
                   ' All runs share one frmReports, so the selection is cleared first to keep
                   ' earlier filters out of the next run.
                   r.btnClearSelection.PerformClick()
                   r.cbReportType.SelectedIndex = type
                   If more IsNot Nothing Then more(r)
               End Sub
    End Function

    ''' <summary>
    ''' Joins one column's values in row order, for example "ITEM1,ITEM2".
    ''' </summary>
    Private Function Codes(ByVal t As DataTable, ByVal column As String) As String
        Return String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(row) row(column).ToString))
    End Function

    <Fact>
    Public Sub EveryReportTypeShowsItsTitleAndRows()
        Fresh()
        Dim setups As New List(Of Action(Of frmReports))
        For i As Integer = 0 To 9
            setups.Add(Pick(i))
        Next
        Dim shown = Reports(setups)
        ' No message box appeared, so every report type found records.
        Assert.Empty(Messages)
        Dim titles() As String = {"List Operators", "List Locations", "List Items", "List Statuses",
                                  "Current Location [By Item]", "Current Location [By Location]",
                                  "Current Item Status [By Item]", "Current Item Status [By Location]",
                                  "Raw Transactions [By Item]", "Raw Transactions [By Location]"}
        ' Each master list has two rows, each current report has one row per item, and each raw
        ' report has one row per transaction.
        Dim rows() As Integer = {2, 2, 2, 2, 2, 2, 2, 2, 3, 3}
        For i As Integer = 0 To 9
            Assert.NotNull(shown(i))
            ' The header lines are: the title at index 0, "Printed on" at 1, and "Report produced
            ' by" at 3. The filter test finds the criteria just before the last of these.
            Dim lines() As String = shown(i).Item1.Split("|"c)(1).Split({Environment.NewLine}, StringSplitOptions.None)
            Assert.Equal(titles(i) & "|" & titles(i), shown(i).Item1.Split("|"c)(0) & "|" & lines(0))
            Assert.StartsWith("Printed on ", lines(1))
            Assert.StartsWith("Report produced by ", lines(3))
            Assert.Equal(rows(i), shown(i).Item2.Rows.Count)
        Next
        Assert.Contains("Colour", shown(2).Item1)
        Assert.Equal("Red,Blue", Codes(shown(2).Item2, "AF1"))
        ' The current reports take each item's latest transaction; the raw ones take all, by date.
        For i As Integer = 4 To 7
            ' ITEM1's latest scan is r2 at L2 and ITEM2's is r3 at L1, which gives "L2,L1".
            Assert.Equal("ITEM1,ITEM2", Codes(shown(i).Item2, "ItemCode"))
            Assert.Equal("L2,L1", Codes(shown(i).Item2, "LocationCode"))
        Next
        ' Sorted by item and then time, r1 (L1), r2 (L2) and r3 (L1) give "L1,L2,L1".
        Assert.Equal("L1,L2,L1", Codes(shown(8).Item2, "LocationCode"))
    End Sub

    <Fact>
    Public Sub FiltersNarrowTheRowsShowInTheCriteriaAndAnEmptyResultSaysSo()
        Fresh()
        Dim shown = Reports(New List(Of Action(Of frmReports)) From {
            Pick(8, Sub(r)
                        ' OP1 made r1 (ITEM1) and r3 (ITEM2), and only ITEM2 matches "IT*2". The
                        ' criteria line joins the two filters with ", ".
                        r.cbOPID.Text = "OP1"
                        r.cbItem.Text = "IT*2"
                    End Sub),
            Pick(2, Sub(r) r.cbAF1.Text = "Red"),
            Pick(1, Sub(r) r.cbOPID.Text = "NOBODY"),
            Pick(3, Sub(r) r.cbStatus.Text = "S9")})
        Assert.Contains(Environment.NewLine & "Operator = 'OP1', Item Like 'IT*2'" & Environment.NewLine & "Report produced by ", shown(0).Item1)
        Assert.Equal("ITEM2", Codes(shown(0).Item2, "ItemCode"))
        Assert.Contains(Environment.NewLine & "Colour = 'Red'" & Environment.NewLine, shown(1).Item1)
        Assert.Equal("ITEM1", Codes(shown(1).Item2, "ItemCode"))
        ' A filter whose control the report does not enable is left out.
        Assert.Equal(2, shown(2).Item2.Rows.Count)
        ' S9 matches no status, so a message box appeared instead of a viewer and the run recorded
        ' Nothing.
        Assert.Null(shown(3))
        Assert.Equal({"List Statuses: No records found"}, Messages)
    End Sub

    <Fact>
    Public Sub RawTransactionsByDateRangeSelectByValue()
        Fresh()
        ' Date.MinValue leaves a picker unchecked, which means that bound is not applied.
        Dim dates = Sub(r As frmReports, start As Date, [end] As Date)
                        r.dtpStart.Checked = start <> Date.MinValue
                        If start <> Date.MinValue Then r.dtpStart.Value = start
                        r.dtpEnd.Checked = [end] <> Date.MinValue
                        If [end] <> Date.MinValue Then r.dtpEnd.Value = [end]
                    End Sub
        Dim shown = Reports(New List(Of Action(Of frmReports)) From {
            Pick(9, Sub(r) dates(r, New Date(2024, 1, 6), New Date(2024, 1, 6))),
            Pick(8, Sub(r) dates(r, New Date(2024, 1, 6), Date.MinValue)),
            Pick(8, Sub(r) dates(r, Date.MinValue, New Date(2024, 1, 5))),
            Pick(8, Sub(r) dates(r, New Date(2024, 1, 8), Date.MinValue))})
        ' The end bound takes the whole end day (ITEM2 at 23:30).
        Assert.Contains("Datetime stamps between '06/01/2024  00:00:00' and '06/01/2024  23:59:59'", shown(0).Item1)
        Assert.Equal("ITEM2", Codes(shown(0).Item2, "ItemCode"))
        ' From the 6th onwards, r2 (ITEM1, on the 7th) and r3 (ITEM2, on the 6th) remain, listed
        ' by item.
        Assert.Equal("ITEM1,ITEM2", Codes(shown(1).Item2, "ItemCode"))
        Assert.Contains("Datetime stamps upto '05/01/2024  23:59:59'", shown(2).Item1)
        ' Up to 23:59:59 on the 5th, only r1 at 10:00 qualifies.
        Assert.Equal("r1", Codes(shown(2).Item2, "recIDX"))
        ' No scan falls on or after the 8th, so this run recorded Nothing and one message box was
        ' shown with the report's name as its caption.
        Assert.Null(shown(3))
        Assert.Equal({"Raw Transactions [By Item]: No records found"}, Messages)
    End Sub
End Class
