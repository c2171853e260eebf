Imports System.Data.SqlServerCe

''' <summary>File > Import, File > Export, Tools > Data > Clear ... > All and the Crystal schema.</summary>
Public Class DataTests

    ' Runs a statement on the current database.
    Private Sub Exec(ByVal sql As String)
        OpenDB()
        Using cmd As New SqlCeCommand(sql, cn_SQLCE)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' A temporary data file with the given text.
    Private Function DataFile(ByVal text As String, Optional ByVal ext As String = ".txt") As IO.FileInfo
        ' A fresh Guid name keeps each call's file apart from every other; ext lets a test give
        ' the same text a .csv name instead of .txt.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ext)
        IO.File.WriteAllText(file, text)
        Return New IO.FileInfo(file)
    End Function

    ' Operator OP1, locations L1 and L2, item IT1 and status S1; IT1 scanned at L1, later at L2 with
    ' status S1, and IT2 (not in Items) scanned at L1.
    Private Sub AddTransactions()
        Dim idx As String = ""
        AddOperator(idx, "OP1", "Operator One")
        AddLocation(idx, "L1", "Loc One")
        AddLocation(idx, "L2", "Loc Two")
        AddItem(idx, "IT1", "Item One", "a1", "a2", "a3", "a4")
        AddStatus(idx, "S1", "Broken")
        ' VB date literals are month first, so R1 is 2 January at 10:00 and R3 is 2 January at
        ' 9:00; R2, on 3 January at 11:30:05, is the later scan of IT1, which is why the export
        ' tests expect REF2 and not REF1 for that item.
        AddTransaction(idx, "R1", "OP1", "SN1", "REF1", "L1", "IT1", "", #1/2/2024 10:00:00 AM#)
        AddTransaction(idx, "R2", "OP1", "SN1", "REF2", "L2", "IT1", "S1", #1/3/2024 11:30:05 AM#)
        ' IT2 has no row in Items and no status, so the export tests expect its item description,
        ' AF1 to AF4 and status columns to come out empty.
        AddTransaction(idx, "R3", "OP1", "SN1", "REF3", "L1", "IT2", "", #1/2/2024 9:00:00 AM#)
    End Sub

    <Fact>
    Public Sub ImportsEachKindKeepingTheFirstFiveLinesAsDemo()
        Fresh()
        Dim kinds() As String = {"Operators", "Locations", "Items", "Status"}
        Dim codes() As String = {"OperatorCode", "LocationCode", "ItemCode", "StatusCode"}
        Dim funcs() As Func(Of IO.FileInfo, Boolean) = {AddressOf ImportOperators, AddressOf ImportLocations, AddressOf ImportItems, AddressOf ImportStatus}
        Dim last As IO.FileInfo = Nothing
        For k As Integer = 0 To 3
            ' A row coded OLD goes in before each import; the later assertion that exactly A to E
            ' remain, sorted by code, shows the import replaced it, since OLD would sort after E.
            Exec("INSERT INTO " & kinds(k) & " ([IDX]," & codes(k) & ") VALUES ('old','OLD')")
            Dim text As String = ""
            For Each c As String In {"A", "B", "C", "D", "E", "F"}
                ' Six lines A to F, so the demonstration limit of five drops F; the Items import
                ' (k = 2) gets four extra fields f1 to f4, checked as AF4 on row C, and Locations
                ' (k = 1) is read from a .csv file, the others from .txt.
                text &= c & ",Desc " & c & If(k = 2, ",f1,f2,f3,f4", "") & vbCrLf
            Next
            Dim fi As IO.FileInfo = DataFile(text, If(k = 1, ".csv", ".txt"))
            Dim result As Boolean
            Run(Sub() result = funcs(k)(fi))
            last = fi
            Assert.True(result)
            ' Two messages for each kind: the demonstration warning first, then the result ending
            ' in 5 of 5, since the sixth line is never counted.
            Assert.Equal(2, Messages.Count)
            Assert.StartsWith("Demonstration Version: Import is limited to 5 ", Messages(0))
            Assert.EndsWith("5 of 5 records inserted." & vbNewLine, Messages(1))
            Dim rows As DataTable = Query("SELECT * FROM " & kinds(k) & " ORDER BY " & codes(k))
            Assert.Equal({"A", "B", "C", "D", "E"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(codes(k)))).ToArray)
            Assert.Equal("Desc C", rows.Rows(2)("Description"))
            If k = 2 Then Assert.Equal("f4", rows.Rows(2)("AF4"))
        Next
        ' Status is imported last, and its file's path is what config.StatusPath holds afterwards.
        Assert.Equal(last.FullName, config.StatusPath)
    End Sub

    <Fact>
    Public Sub ExportsTheLatestTransactionOfEachItem()
        Fresh()
        AddTransactions()
        ' A description with a comma and double quotes: the text exports must write it as the
        ' field "Loc, ""Two""", quoted with each inner quote doubled, while the workbook cell
        ' keeps the plain text.
        Exec("UPDATE Locations SET Description = 'Loc, ""Two""' WHERE LocationCode = 'L2'")
        For Each ext As String In {".xlsx", ".txt", ".csv"}
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ext)
            Dim result As Boolean
            Run(Sub() result = ExportTransactions(file, ""))
            Assert.True(result, String.Join(" | ", Messages.ToArray))
            ' Two records from three transactions: R1 is left out because R2 is the later scan of
            ' IT1.
            Assert.Equal({"Export Transactions: 2 records exported successfully"}, Messages.ToArray)
            If ext = ".xlsx" Then
                Using package As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(file))
                    Dim ws As OfficeOpenXml.ExcelWorksheet = package.Workbook.Worksheets("Transactions")
                    ' Row 1 holds the headers, so ScanDTS in column 15 places the 14 text columns
                    ' before it and ManualEntry and ManualEdit in 16 and 17; an empty row 4 shows
                    ' that only two data rows were written.
                    Assert.Equal("ScanDTS", ws.Cells(1, 15).Value)
                    Assert.Equal({"REF2", "OP1", "Operator One", "SN1", "L2", "Loc, ""Two""", "IT1", "Item One", "a1", "a2", "a3", "a4", "S1", "Broken"},
                                 Enumerable.Range(1, 14).Select(Function(c) CStr(ws.Cells(2, c).Value)).ToArray)
                    Assert.Equal(1, CInt(ws.Cells(2, 16).Value))
                    Assert.Equal(0, CInt(ws.Cells(2, 17).Value))
                    Assert.Equal("IT2", ws.Cells(3, 7).Value)
                    Assert.Null(ws.Cells(4, 7).Value)
                End Using
            Else
                ' The .txt and .csv files come out alike, comma separated under a header line, and
                ' ScanDTS is day first: R2's 3 January 11:30:05 becomes 03/01/2024 11:30:05.
                Assert.Equal({"Reference,OperatorCode,OperatorDescription,SerialNo,LocationCode,LocationDescription,ItemCode,ItemDescription,AF1,AF2,AF3,AF4,StatusCode,StatusDescription,ScanDTS,ManualEntry,ManualEdit",
                              "REF2,OP1,Operator One,SN1,L2,""Loc, """"Two"""""",IT1,Item One,a1,a2,a3,a4,S1,Broken,03/01/2024 11:30:05,1,0",
                              "REF3,OP1,Operator One,SN1,L1,Loc One,IT2,,,,,,,,02/01/2024 09:00:00,1,0"},
                             IO.File.ReadAllLines(file))
            End If
        Next
    End Sub

    <Fact>
    Public Sub ClearAllEmptiesATableOnlyAfterTwoYeses()
        Fresh()
        AddTransactions()
        Run(Sub()
                Dim main As New frmMain
                main.Show()
                Dim tables() As String = {"Operators", "Locations", "Items", "Status", "Transactions"}
                Dim items() As ToolStripMenuItem = {main.ClearAllOperatorsToolStripMenuItem, main.ClearAllLocationsToolStripMenuItem1,
                                                    main.ClearAllItemsToolStripMenuItem, main.ClearAllStatusToolStripMenuItem, main.ClearAllTRX_ToolStripMenuItem}
                For t As Integer = 0 To 4
                    ' Each table takes three clicks answered in turn from Answers: No stops the
                    ' first at one question; Yes then No stops the second at the second question;
                    ' Yes, Yes clears on the third. That gives 1 + 2 + 2 = 5 messages, the fifth
                    ' being the second question of the last click.
                    For Each a As DialogResult In {DialogResult.No, DialogResult.Yes, DialogResult.No, DialogResult.Yes, DialogResult.Yes}
                        Answers.Enqueue(a)
                    Next
                    Messages.Clear()
                    items(t).PerformClick()
                    items(t).PerformClick()
                    Assert.NotEqual(0, Query("SELECT * FROM " & tables(t)).Rows.Count)
                    items(t).PerformClick()
                    Assert.Equal(0, Query("SELECT * FROM " & tables(t)).Rows.Count)
                    Assert.Equal(5, Messages.Count)
                    Assert.StartsWith("Clear ALL " & tables(t) & ": ", Messages(4))
                    Assert.Contains("absolutely sure", Messages(4))
                    ' The other tables keep their rows.
                    If t < 4 Then Assert.NotEqual(0, Query("SELECT * FROM " & tables(t + 1)).Rows.Count)
                Next
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub CrystalSchemaWritesCurrentLocationXsd()
        Fresh()
        Dim file As String = IO.Path.Combine(Global.DallaRex.My.MyProject.Application.Info.DirectoryPath, "CurrentLocation.xsd")
        ' The old schema is deleted first, so the file read below can only be the one this call
        ' writes beside the application.
        IO.File.Delete(file)
        Run(Sub()
                Using main As New frmMain
                    main.CreateCrystalSchema()
                End Using
            End Sub)
        Dim ds As New DataSet
        ds.ReadXmlSchema(file)
        Dim cols() As String = ds.Tables("CurrentLocation").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray
        ' The four Description columns, following the operator, location, item and status codes,
        ' are told apart in the expected schema by the suffixes 1 to 3.
        Assert.Equal({"IDX", "recIDX", "OperatorCode", "Description", "SerialNo", "LocationCode", "Description1", "ItemCode", "Description2",
                      "AF1", "AF2", "AF3", "AF4", "StatusCode", "Description3", "StatusCount", "DTS"}, cols)
    End Sub

    <Fact>
    Public Sub ImportStopsAtADuplicateLineAndRefusesAnEmptyFile()
        Fresh()
        ' Line numbers leave out empty lines: the second A is the third counted line.
        Dim fi As IO.FileInfo = DataFile("A,One" & vbLf & vbLf & "B,Two" & vbLf & "A,Three" & vbLf & "C,Four" & vbLf)
        ' Counted lines are 1 A, 2 B and 3 the second A; the import stops there, so C is never
        ' inserted and the result reads 2 of 3, yet ImportLocations still returns True.
        Run(Sub() Assert.True(ImportLocations(fi)))
        Assert.Equal(3, Messages.Count)
        Assert.StartsWith("Import INSERT error!: You have got a duplicate entry in your import file at line 3", Messages(1))
        Assert.Equal("Import result: Location import complete." & vbNewLine & vbNewLine & "2 of 3 records inserted." & vbNewLine, Messages(2))
        Assert.Equal("A,B", String.Join(",", Query("SELECT LocationCode FROM Locations ORDER BY LocationCode").Rows.Cast(Of DataRow).Select(Function(r) r(0))))

        ' A zero-byte file changes nothing.
        Run(Sub() Assert.False(ImportLocations(DataFile(""))))
        Assert.Equal({"Import error!: The import file contains no data!"}, Messages.ToArray)
        ' Two rows still there after the empty file show that a refused import leaves the earlier
        ' rows in place.
        Assert.Equal(2, Query("SELECT * FROM Locations").Rows.Count)

        ' Nor does a file that cannot be read, here one that another program holds locked.
        Dim locked As IO.FileInfo = DataFile("C,Five")
        ' FileShare.None, held while this stream is open, makes any other open of the file fail,
        ' which is the read error this part needs.
        Using hold As New IO.FileStream(locked.FullName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            Run(Sub() Assert.False(ImportLocations(locked)))
        End Using
        Assert.Single(Messages)
        Assert.StartsWith("Import error!: ", Messages(0))
        ' Still two rows: the table is not emptied when the file cannot be read.
        Assert.Equal(2, Query("SELECT * FROM Locations").Rows.Count)
    End Sub

    <Fact>
    Public Sub ImportCountsEveryLineButEmptyOnesAndSkipsMalformedOnes()
        Fresh()
        ' Counted: A, the line of spaces, the blank operator code and the three-field line; the
        ' empty line is not.
        Run(Sub() Assert.True(ImportOperators(DataFile("A,One" & vbCrLf & vbCrLf & "   " & vbCrLf & " ,No code" & vbCrLf & "B,Two,x" & vbCrLf & "C,Three"))))
        ' The sixth line, C,Three, is past the demonstration limit of five, so it is neither
        ' counted nor inserted; of the four counted lines only A goes in, hence 1 of 4 inserted
        ' and 3 skipped.
        Assert.Equal("Import result: Operator import complete." & vbNewLine & vbNewLine & "1 of 4 records inserted." & vbNewLine & "3 of 4 records skipped.", Messages(1))
        Assert.Equal(1, Query("SELECT * FROM Operators").Rows.Count)

        ' A file shorter than the demo limit is padded with uncounted lines; an empty code is a
        ' location like any other.
        Run(Sub() Assert.True(ImportLocations(DataFile(",No code"))))
        ' With nothing skipped the result has no skipped line, and a single record is written in
        ' the singular as record.
        Assert.Equal("Import result: Location import complete." & vbNewLine & vbNewLine & "1 of 1 record inserted." & vbNewLine, Messages(1))
        Assert.Equal("", Query("SELECT LocationCode FROM Locations").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ExportRefusesNoRowsAndOtherExtensionsAndReplacesAnOldFile()
        Fresh()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ".xlsx")
        IO.File.WriteAllText(file, "not a workbook")
        Run(Sub() Assert.False(ExportTransactions(file, "")))
        Assert.Equal({"Export error: No records to export!"}, Messages.ToArray)
        ' An export with no rows also removes a file already at the target path.
        Assert.False(IO.File.Exists(file))

        AddTransactions()
        Dim doc As String = IO.Path.ChangeExtension(file, ".doc")
        Run(Sub() Assert.False(ExportTransactions(doc, "")))
        ' A .doc target is refused without any message and without creating the file.
        Assert.Empty(Messages)
        Assert.False(IO.File.Exists(doc))

        ' A file that cannot be written: the error is shown and the progress window closed.
        Run(Sub()
                ' The Guid folder does not exist, so writing x.txt fails, and the progress window
                ' must already be gone when the call returns.
                Assert.False(ExportTransactions(IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString, "x.txt"), ""))
                Assert.Empty(Application.OpenForms.OfType(Of frmProgress))
            End Sub)
        Assert.Single(Messages)
        Assert.StartsWith("Export error!: ", Messages(0))

        IO.File.WriteAllText(file, "not a workbook")
        ' A file that is not a workbook at the target is replaced: the result opens with just one
        ' worksheet.
        Run(Sub() Assert.True(ExportTransactions(file, "")))
        Using package As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(file))
            Assert.Equal(1, package.Workbook.Worksheets.Count)
        End Using
    End Sub
End Class
