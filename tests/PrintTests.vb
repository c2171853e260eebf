''' <summary>Tools > Barcode Printing: search, label lines, printer choice, raw jobs to the spooler.</summary>
Public Class PrintTests

    ' Runs body with VALVONIA_SPOOL set to a new empty folder, then restores it; gives back the job
    ' files written there, in job order.
    Private Function Spooled(ByVal body As Action) As String()
        ' Saved so the variable is put back after the body runs.
        Dim old As String = Environment.GetEnvironmentVariable("VALVONIA_SPOOL")
        ' A new folder for each call means only this body's jobs are read back.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath, "spool-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            Environment.SetEnvironmentVariable("VALVONIA_SPOOL", dir)
            body()
            Return IO.Directory.GetFiles(dir).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray
        Finally
            ' Runs even if the body throws, so later tests do not spool into this folder.
            Environment.SetEnvironmentVariable("VALVONIA_SPOOL", old)
        End Try
    End Function

    ' Opens Tools > Barcode Printing from the main window and hands the form to use.
    Private Sub BarcodePrinting(ByVal use As Action(Of frmBarcodePrinting), ByVal ParamArray more() As Action(Of Form))
        ' The first handler casts the form to frmBarcodePrinting for use; the extra handlers
        ' follow in the order given.
        FromMain(Sub(main) main.BarcodePrintingToolStripMenuItem.PerformClick(), New Action(Of Form)() {Sub(f) use(f)}.Concat(more).ToArray)
    End Sub

    ''' <summary>
    ''' Handler for the printer dialog: types the printer name and presses OK.
    ''' </summary>
    Private Function PickPrinter(ByVal name As String) As Action(Of Form)
        Return Sub(sp)
                   Dim f As frmSelectPrinter = sp
                   f.cbPrinter.Text = name
                   f.btnOK.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub PrintsTwoSelectedItemsToTheNamedPrinterAndSavesTheChoices()
        Fresh()
        ' Inserted out of order; the search lists A1 first, so results are sorted by code.
        For Each code As String In {"C3", "A1", "B2"}
            AddItem("", code, "Item " & code, "", "", "", "")
        Next
        Dim expected As New List(Of String)
        Dim jobs() As String = Spooled(
            Sub()
                BarcodePrinting(
                    Sub(f)
                        Assert.True(f.tsbItems.Checked)
                        ' A lone "*" matches every item.
                        f.tsbSearch.Text = "*"
                        f.tsbSearchbtn.PerformClick()
                        Assert.Equal(3, f.dgSearch.Rows.Count)
                        Assert.Equal("A1", f.dgSearch.Rows(0).Cells("Item Code").Value)
                        f.cbLine1.SelectedIndex = 1 ' Item Code as text
                        f.cbLine2.SelectedIndex = 2 ' Item Code (Code 39 Barcode)
                        f.cbLine3.SelectedIndex = 4 ' Description
                        f.cbLine4.SelectedIndex = 0 ' None
                        f.tbCopies.Text = "2"
                        ' Print stays disabled until at least one row is selected.
                        Assert.False(f.btnPrint.Enabled)
                        ' Rows 0 and 2 are A1 and C3, leaving B2 out.
                        f.dgSearch.Rows(0).Selected = True
                        f.dgSearch.Rows(2).Selected = True
                        Assert.True(f.btnPrint.Enabled)
                        f.btnPrint.PerformClick()
                        ' As the form calls it: label type 3 (items), height text 3+1, barcode 12+1, text 3+1.
                        For Each r As DataGridViewRow In f.dgSearch.SelectedRows
                            ' Builds each expected job by calling ConstructRAW with the form's own
                            ' settings. Comparing these with the spooled files checks that one raw
                            ' job per selected row reached the spooler unchanged.
                            expected.Add(ConstructRAW(CStr(f.cbPrinterType.SelectedItem), CStr(f.cbMediaType.SelectedItem), "3", r, f.cbLine1, f.cbLine2, f.cbLine3, f.cbLine4, 2, 21))
                        Next
                        f.Close()
                    End Sub, PickPrinter("Label Printer"))
            End Sub)
        Assert.Equal(2, expected.Count)
        Assert.Contains("=A1|}", String.Join("", expected))
        Assert.Contains("=C3|}", String.Join("", expected))
        Assert.Equal(expected, jobs.Select(Function(j) IO.File.ReadAllText(j)))
        ' Job file names begin with the printer chosen in the dialog.
        Assert.All(jobs, Sub(j) Assert.StartsWith("job-Label Printer-", IO.Path.GetFileName(j)))
        Assert.Empty(Messages)

        Dim ini As New IniFile(IniPath)
        ' The choices are stored in the INI, with line settings keyed per label type (the _ITEM
        ' suffix for items).
        Assert.Equal("Label Printer", ini.GetString(Section, "BLP_LastPrinterUsed", ""))
        Assert.Equal("3", ini.GetString(Section, "BLP_LabelType", ""))
        Assert.Equal("Toshiba EV4T-GS13-QM-R", ini.GetString(Section, "BLP_PrinterType", ""))
        Assert.Equal("Z-Select 70mm x 32mm", ini.GetString(Section, "BLP_MediaType", ""))
        Assert.Equal("Item Code", ini.GetString(Section, "BLP_cbLine1_ITEM", ""))
        Assert.Equal("Item Code (Code 39 Barcode)", ini.GetString(Section, "BLP_cbLine2_ITEM", ""))
        Assert.Equal("Description", ini.GetString(Section, "BLP_cbLine3_ITEM", ""))
        Assert.Equal("None", ini.GetString(Section, "BLP_cbLine4_ITEM", ""))
    End Sub

    <Fact>
    Public Sub OperatorLabelsFollowTheLineRulesAndTheChoicesComeBack()
        Fresh()
        AddOperator("", "OP1", "Jane")
        AddOperator("", "OP2", "Bob")
        Dim jobs() As String = Spooled(
            Sub()
                BarcodePrinting(
                    Sub(f)
                        ' Switching to operators unchecks items, so only one mode is active at a
                        ' time.
                        f.tsbOperators.PerformClick()
                        Assert.True(f.tsbOperators.Checked)
                        Assert.False(f.tsbItems.Checked)
                        ' Without * the text must match exactly.
                        f.tsbSearch.Text = "OP"
                        f.tsbSearchbtn.PerformClick()
                        Assert.Equal(0, f.dgSearch.Rows.Count)
                        f.tsbSearch.Text = "OP*"
                        f.tsbSearchbtn.PerformClick()
                        Assert.Equal(2, f.dgSearch.Rows.Count)
                        f.cbLine1.SelectedIndex = 0 ' None
                        f.cbLine2.SelectedIndex = 2 ' Code 39
                        f.cbLine3.SelectedIndex = 4 ' Description
                        f.cbLine4.SelectedIndex = 3 ' Code 128
                        f.tbCopies.Text = "3"
                        ' Only OP1 is selected, so one job is expected.
                        f.dgSearch.Rows(0).Selected = True
                        f.btnPrint.PerformClick()
                        f.Close()
                    End Sub, PickPrinter("P2"))
                ' Opened again: operators, the same lines, the last printer; Cancel prints nothing.
                BarcodePrinting(
                    Sub(f)
                        Assert.True(f.tsbOperators.Checked)
                        ' The line choices of the first run come back in the same order.
                        Assert.Equal({0, 2, 4, 3}, {f.cbLine1.SelectedIndex, f.cbLine2.SelectedIndex, f.cbLine3.SelectedIndex, f.cbLine4.SelectedIndex})
                        f.tsbSearch.Text = "*"
                        f.tsbSearchbtn.PerformClick()
                        ' Select All selects every result row.
                        f.cbSelectALL.Checked = True
                        Assert.Equal(2, f.dgSearch.SelectedRows.Count)
                        f.btnPrint.PerformClick()
                        f.Close()
                    End Sub,
                    Sub(sp)
                        ' The printer dialog starts on the last printer used; Cancel sends no job,
                        ' so only the first run's job is spooled.
                        Assert.Equal("P2", CType(sp, frmSelectPrinter).cbPrinter.Text)
                        CType(sp, frmSelectPrinter).btnCancel.PerformClick()
                    End Sub)
            End Sub)
        ' Height 13+4+13 = 30 starts at left 0; None adds nothing; a barcode moves on 130, text 40;
        ' barcodes and texts are numbered apart; operator barcodes carry the prefix ".".
        Assert.Equal({"{D0340,0700,0320|}{C|}" &
                      "{XB00;0050,0015,3,1,02,02,05,05,02,0,0098,+0000000000,0,00=.OP1|}" &
                      "{PV00;0050,0160,0030,0030,B,00,B=Jane|}" &
                      "{XB01;0050,0185,9,1,02,0,0098,+0000000000,000,0,00=.OP1|}" &
                      "{XS;I,0003,0002C5211|}"}, jobs.Select(Function(j) IO.File.ReadAllText(j)))
        Assert.Empty(Messages)
    End Sub

End Class
