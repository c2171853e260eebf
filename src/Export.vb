''' <summary>
''' Exports the most recent transaction of each item code, with its operator, location, status and
''' item descriptions, to a file whose format follows its extension: .xls through the Jet OLE DB
''' provider, .xlsx through an OfficeOpenXml package, or .txt and .csv as comma-separated text.
''' ExportTransactions deletes any existing file and loads the rows over either the SQL CE or the
''' SQL Server connection, chosen by config.ServerType. It then writes a header row and one row per
''' record, advancing a progress form as it goes. Each writing loop reads the shared ProcessingAbort
''' flag before every row. The successful branches return True after a count message, while every
''' other path falls through to a shared cleanup and returns False. CsvField quotes the text columns
''' of the CSV output.
''' </summary>
Module Export

    Public Function ExportTransactions(ByVal filename As String, ByVal where_clause As String) As Boolean
        Dim ss As String
        Dim sad As SqlServerCe.SqlCeDataAdapter
        Dim sqladapter As SqlClient.SqlDataAdapter
        Dim result As Boolean
        Dim line_count As Integer = 0
        Dim cmd As OleDb.OleDbCommand
        Dim fprogress As frmProgress

        Dim ds As New DataSet

        Try
            ' The file is removed before any format is written, so the .xls branch creates a new
            ' workbook rather than adding a sheet to an old one. If the delete fails, Exit
            ' Function returns the default False before the database is opened.
            If IO.File.Exists(filename) = True Then
                FileSystem.Kill(filename)
            End If
        Catch ex As Exception
            MsgBox("Error trying to overwrite " & filename & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Export error!")
            Exit Function
        End Try

        Try
            Hourglass(True)

            If OpenDB() = False Then
                Return False
            End If

            ' The inner join to B keeps, for each ItemCode, only the rows whose DTS equals that
            ' item's latest DTS, so two rows for the same item with the same latest DTS are both
            ' exported. SC counts the non-empty StatusCode rows per recIDX, and the CASE turns a
            ' missing count into '0'. The LEFT JOINs keep transactions that have no matching
            ' operator, location, status or item, and their descriptions come back as null.
            ss = "SELECT T.[IDX],T.recIDX,T.OperatorCode,O.Description AS O_DESC,T.SerialNo,T.Ref,T.LocationCode,L.Description AS L_DESC,T.ItemCode,I.Description AS I_DESC,I.AF1,I.AF2,I.AF3,I.AF4,T.StatusCode,S.Description AS S_DESC,CASE WHEN SC.StatusCount IS NULL THEN '0' ELSE StatusCount END AS StatusCount,T.DTS, t.ManualEntry, t.ManualEdit " & _
            "FROM Transactions T INNER JOIN " & _
            "(SELECT ItemCode, MAX(DTS) AS LastDate FROM Transactions GROUP BY ItemCode) AS B ON T.ItemCode = B.ItemCode AND T.DTS = B.LastDate LEFT JOIN " & _
            "(SELECT recIDX, Count(StatusCode) AS StatusCount FROM Transactions WHERE StatusCode <> '' GROUP BY recIDX) AS SC ON t.recIDX = SC.recIDX " & _
            "LEFT JOIN Operators O ON O.OperatorCode = T.OperatorCode " & _
            "LEFT JOIN Locations L ON L.LocationCode = T.LocationCode LEFT JOIN Status S ON S.StatusCode = T.StatusCode " & _
            "LEFT JOIN Items I ON I.ItemCode = T.ItemCode " & _
            "ORDER BY T.ItemCode ASC"

            ' Mapping "Table" to "Export" names the filled table, so each branch below can look it
            ' up as ds.Tables("Export") whichever server type filled it.
            Select Case config.ServerType
                Case ServerTypes.SQLCE
                    sad = New SqlServerCe.SqlCeDataAdapter(ss, cn_SQLCE)
                    sad.TableMappings.Add("Table", "Export")
                    sad.Fill(ds)
                    sad.Dispose()
                Case ServerTypes.DBENGINE
                    sqladapter = New SqlClient.SqlDataAdapter(ss, cn_SQL)
                    sqladapter.TableMappings.Add("Table", "Export")
                    sqladapter.Fill(ds)
                    sqladapter.Dispose()
            End Select

            If ds.Tables("Export").Rows.Count <= 0 Then
                Hourglass(False)
                MsgBox("No records to export!", MsgBoxStyle.Exclamation, "Export error")

                Return False
            End If

            ' Lowercasing lets ".XLSX" and ".xlsx" select the same branch. An extension matching
            ' none of the branches skips every writer and reaches the cleanup with result still
            ' False, and no message is shown.
            Dim ext As String = IO.Path.GetExtension(filename).ToLower

            If ext = ".xls" Then
                Dim table_name As String = "Transactions"
                Dim xls_cn As New OleDb.OleDbConnection
                ' HDR=YES makes the first sheet row the header, so the column names given in
                ' CREATE TABLE below become that row.
                xls_cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & filename & ";Extended Properties=" & Chr(34) & "Excel 8.0;HDR=YES" & Chr(34)

                xls_cn.Open()

                ' CREATE TABLE creates a worksheet named Transactions. Each AF column is named
                ' after the trimmed config value, or after "AF1" to "AF4" when that value is
                ' blank. The INSERT below builds the same names with the same expressions, so the
                ' two lists must be changed together.
                ss = "CREATE TABLE " & table_name & " " & _
                "(" & _
                "[Reference] char(255), " & _
                "[OperatorCode] char(255), " & _
                "[OperatorDescription] char(255), " & _
                "[SerialNo] char(255), " & _
                "[LocationCode] char(255), " & _
                "[LocationDescription] char(255), " & _
                "[ItemCode] char(255), " & _
                "[ItemDescription] char(255), " & _
                "[" & IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1") & "] char(255), " & _
                "[" & IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2") & "] char(255), " & _
                "[" & IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3") & "] char(255), " & _
                "[" & IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4") & "] char(255), " & _
                "[StatusCode] char(255), " & _
                "[StatusDescription] char(255), " & _
                "[ScanDTS] char(255), " & _
                "[ManualEntry] double, " & _
                "[ManualEdit] double " & _
                ")"

                cmd = New OleDb.OleDbCommand(ss, xls_cn)
                cmd.ExecuteNonQuery()

                fprogress = New frmProgress
                ' The maximum equals the row count, so one Increment(1) per row fills the bar
                ' exactly when the last row is written.
                fprogress.pb1.Maximum = ds.Tables("Export").Rows.Count
                fprogress.pb1.Value = 0
                fprogress.lblMessage.Text = "Exporting..."
                fprogress.Show()
                ' Reset before the loop so that a True left over from an earlier run does not stop
                ' this export at its first row.
                ProcessingAbort = False
                For Each row As DataRow In ds.Tables("Export").Rows
                    If ProcessingAbort = True Then
                        ' Returns False with the rows inserted so far left in the workbook. The
                        ' progress form and the connections are closed after the Try.
                        Exit Try
                    End If

                    ss = "INSERT INTO " & table_name & " " & _
                        "(" & _
                        "[Reference], " & _
                        "[OperatorCode], " & _
                        "[OperatorDescription], " & _
                         "[SerialNo], " & _
                        "[LocationCode], " & _
                        "[LocationDescription], " & _
                        "[ItemCode], " & _
                        "[ItemDescription], " & _
                        "[" & IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1") & "], " & _
                        "[" & IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2") & "], " & _
                        "[" & IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3") & "], " & _
                        "[" & IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4") & "], " & _
                        "[StatusCode], " & _
                        "[StatusDescription], " & _
                        "[ScanDTS], " & _
                        "[ManualEntry], " & _
                        "[ManualEdit] " & _
                        ")"

                    ' The fifteen placeholders cover the text columns. ManualEntry and ManualEdit
                    ' are written into the SQL as literals, matching their double columns.
                    ss += "VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?," & "" & row("ManualEntry") & "," & "" & row("ManualEdit") & ")"
                    cmd.CommandText = ss
                    ' The command is reused for every row, so the previous row's parameters are
                    ' cleared first. OLE DB binds ? placeholders by position, not by name, so the
                    ' order of the AddWithValue calls below must follow the column list. A null
                    ' field reaches the sheet as an empty string through ToString.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("Ref", row("Ref").ToString)
                    cmd.Parameters.AddWithValue("OperatorCode", row("OperatorCode").ToString)
                    cmd.Parameters.AddWithValue("O_DESC", row("O_DESC").ToString)
                    cmd.Parameters.AddWithValue("SerialNo", row("SerialNo").ToString)
                    cmd.Parameters.AddWithValue("LocationCode", row("LocationCode").ToString)
                    cmd.Parameters.AddWithValue("L_DESC", row("L_DESC").ToString)
                    cmd.Parameters.AddWithValue("ItemCode", row("ItemCode").ToString)
                    cmd.Parameters.AddWithValue("I_DESC", row("I_DESC").ToString)
                    cmd.Parameters.AddWithValue("AF1", row("AF1").ToString)
                    cmd.Parameters.AddWithValue("AF2", row("AF2").ToString)
                    cmd.Parameters.AddWithValue("AF3", row("AF3").ToString)
                    cmd.Parameters.AddWithValue("AF4", row("AF4").ToString)
                    cmd.Parameters.AddWithValue("StatusCode", row("StatusCode").ToString)
                    cmd.Parameters.AddWithValue("S_DESC", row("S_DESC").ToString)
                    cmd.Parameters.AddWithValue("DTS", row("DTS").ToString)
                    cmd.ExecuteNonQuery()
                    line_count += 1

                    ' The bar is repainted on every row because the loop holds the thread and the
                    ' form would not redraw on its own.
                    fprogress.pb1.Increment(1)
                    fprogress.pb1.Invalidate()
                    fprogress.pb1.Refresh()
                    fprogress.Refresh()
                Next
                ' The successful .xls path releases its own objects and returns here, so the
                ' shared cleanup after the Try is not reached.
                fprogress.Close()
                fprogress.Dispose()
                cmd.Dispose()
                ds.Dispose()

                xls_cn.Close()
                xls_cn.Dispose()
                xls_cn = Nothing

                Hourglass(False)
                MsgBox(line_count.ToString & " record" & IIf(line_count = 1, "", "s") & " exported successfully", MsgBoxStyle.Information, "Export Transactions")
                result = True
                Return result
            ElseIf ext = ".xlsx" Then
                ' The FileInfo is recreated after Delete so that ExcelPackage gets an object
                ' reporting that no file exists, and it then starts a new workbook.
                Dim fi As New IO.FileInfo(filename)
                If fi.Exists Then
                    fi.Delete()
                    fi = New IO.FileInfo(filename)
                End If

                Using package As New OfficeOpenXml.ExcelPackage(fi)
                    Dim xlsws As OfficeOpenXml.ExcelWorksheet
                    Dim xlsrows As Integer
                    xlsws = package.Workbook.Worksheets.Add("Transactions")
                    ' Row 1 holds the headers, so data starts at row 2. Letters A to Q in the loop
                    ' are columns 1 to 17 of the header row; for example, P is column 16,
                    ' ManualEntry.
                    xlsrows = 2
                    fprogress = New frmProgress
                    fprogress.pb1.Maximum = ds.Tables("Export").Rows.Count
                    fprogress.pb1.Value = 0
                    fprogress.lblMessage.Text = "Exporting..."
                    fprogress.Show()
                    ProcessingAbort = False
                    xlsws.Cells(1, 1).Value = "Reference"
                    xlsws.Cells(1, 2).Value = "OperatorCode"
                    xlsws.Cells(1, 3).Value = "OperatorDescription"
                    xlsws.Cells(1, 4).Value = "SerialNo"
                    xlsws.Cells(1, 5).Value = "LocationCode"
                    xlsws.Cells(1, 6).Value = "LocationDescription"
                    xlsws.Cells(1, 7).Value = "ItemCode"
                    xlsws.Cells(1, 8).Value = "ItemDescription"
                    xlsws.Cells(1, 9).Value = IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1")
                    xlsws.Cells(1, 10).Value = IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2")
                    xlsws.Cells(1, 11).Value = IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3")
                    xlsws.Cells(1, 12).Value = IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4")
                    xlsws.Cells(1, 13).Value = "StatusCode"
                    xlsws.Cells(1, 14).Value = "StatusDescription"
                    xlsws.Cells(1, 15).Value = "ScanDTS"
                    xlsws.Cells(1, 16).Value = "ManualEntry"
                    xlsws.Cells(1, 17).Value = "ManualEdit"

                    For Each row As DataRow In ds.Tables("Export").Rows
                        If ProcessingAbort = True Then
                            ' Leaving the Try also leaves the Using, which disposes the package.
                            ' Save is reached only after the loop completes.
                            Exit Try
                        End If

                        xlsws.Cells("A" & xlsrows.ToString).Value = row("Ref").ToString
                        xlsws.Cells("B" & xlsrows.ToString).Value = row("OperatorCode").ToString
                        xlsws.Cells("C" & xlsrows.ToString).Value = row("O_DESC").ToString
                        xlsws.Cells("D" & xlsrows.ToString).Value = row("SerialNo").ToString
                        xlsws.Cells("E" & xlsrows.ToString).Value = row("LocationCode").ToString
                        xlsws.Cells("F" & xlsrows.ToString).Value = row("L_DESC").ToString
                        xlsws.Cells("G" & xlsrows.ToString).Value = row("ItemCode").ToString
                        xlsws.Cells("H" & xlsrows.ToString).Value = row("I_DESC").ToString
                        xlsws.Cells("I" & xlsrows.ToString).Value = row("AF1").ToString
                        xlsws.Cells("J" & xlsrows.ToString).Value = row("AF2").ToString
                        xlsws.Cells("K" & xlsrows.ToString).Value = row("AF3").ToString
                        xlsws.Cells("L" & xlsrows.ToString).Value = row("AF4").ToString
                        xlsws.Cells("M" & xlsrows.ToString).Value = row("StatusCode").ToString
                        xlsws.Cells("N" & xlsrows.ToString).Value = row("S_DESC").ToString
                        xlsws.Cells("O" & xlsrows.ToString).Value = row("DTS").ToString
                        ' ManualEntry and ManualEdit are stored as the raw field values, not as
                        ' strings, so the number format set on columns 16 and 17 applies to them.
                        xlsws.Cells("P" & xlsrows.ToString).Value = row("ManualEntry")
                        xlsws.Cells("Q" & xlsrows.ToString).Value = row("ManualEdit")
                        xlsrows += 1
                        line_count += 1

                        fprogress.pb1.Increment(1)
                        fprogress.pb1.Invalidate()
                        fprogress.pb1.Refresh()
                        fprogress.Refresh()
                    Next
                    fprogress.Close()
                    fprogress.Dispose()

                    ds.Dispose()

                    ' "#,##0" shows whole numbers with thousands separators: a value of 1234
                    ' appears as 1,234.
                    xlsws.Column(16).Style.Numberformat.Format = "#,##0"
                    xlsws.Column(17).Style.Numberformat.Format = "#,##0"

                    With package
                        .Workbook.Properties.Title = "Transactions"
                        .Workbook.Properties.Company = "Northwind Data Company"
                        .Save()
                    End With
                End Using

                Hourglass(False)
                MsgBox(line_count.ToString & " record" & IIf(line_count = 1, "", "s") & " exported successfully", MsgBoxStyle.Information, "Export Transactions")
                result = True
                Return result

            ElseIf ext = ".txt" OrElse ext = ".csv" Then
                ' The header line uses the same AF fallbacks as the spreadsheet branches, so all
                ' three formats name their columns alike.
                Dim txt As String = "Reference,OperatorCode,OperatorDescription,SerialNo,LocationCode,LocationDescription,ItemCode,ItemDescription," & IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1") & "," & IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2") & "," & IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3") & "," & IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4") & "," & "StatusCode,StatusDescription,ScanDTS,ManualEntry,ManualEdit" & vbNewLine

                fprogress = New frmProgress
                fprogress.pb1.Maximum = ds.Tables("Export").Rows.Count
                fprogress.pb1.Value = 0
                fprogress.lblMessage.Text = "Exporting..."
                fprogress.Show()
                ProcessingAbort = False

                ' The whole file is built in memory and written once after the loop. An abort
                ' therefore exits before WriteAllText, and no file is left, since the old one was
                ' deleted at the start.
                Dim ts As String = ""

                For Each row As DataRow In ds.Tables("Export").Rows
                    If ProcessingAbort = True Then
                        Exit Try
                    End If

                    ' Only the text columns pass through CsvField. DTS is written as
                    ' day/month/four-digit year with 24-hour time, and the two manual columns as
                    ' their plain ToString values, without quoting.
                    ts = CsvField(row("Ref")) & "," & CsvField(row("OperatorCode")) & "," & CsvField(row("O_DESC")) & "," & CsvField(row("SerialNo")) & "," & _
                            CsvField(row("LocationCode")) & "," & CsvField(row("L_DESC")) & "," & CsvField(row("ItemCode")) & "," & _
                            CsvField(row("I_DESC")) & "," & CsvField(row("AF1")) & "," & CsvField(row("AF2")) & "," & _
                            CsvField(row("AF3")) & "," & CsvField(row("AF4")) & "," & CsvField(row("StatusCode")) & "," & _
                            CsvField(row("S_DESC")) & "," & Format(row("DTS"), "dd/MM/yyyy HH:mm:ss") & "," & row("ManualEntry").ToString & "," & row("ManualEdit").ToString & ""
                    txt += ts & vbNewLine
                    line_count += 1

                    fprogress.pb1.Increment(1)
                    fprogress.pb1.Invalidate()
                    fprogress.pb1.Refresh()
                    fprogress.Refresh()
                Next
                ' The False argument overwrites rather than appends, so the file holds exactly the
                ' header and the rows built above.
                My.Computer.FileSystem.WriteAllText(filename, txt, False)
                fprogress.Close()
                fprogress.Dispose()
                ds.Dispose()
                Hourglass(False)
                MsgBox(line_count.ToString & " record" & IIf(line_count = 1, "", "s") & " exported successfully", MsgBoxStyle.Information, "Export Transactions")
                result = True
                Return result

            End If
        Catch ex As Exception
            ' After the message, control continues to the shared cleanup below, and the function
            ' returns False.
            Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Export error!")
        End Try

        ' Only an exception, an abort or an unmatched extension reaches this point. Every successful
        ' branch returns earlier. The progress form and the spreadsheet connection are closed here.
        If fprogress IsNot Nothing Then fprogress.Dispose()
        ' cmd is set only in the .xls branch, and its Connection is the workbook connection
        ' declared inside that branch, so the workbook is closed through it. On the other paths
        ' cmd is Nothing and this line does nothing.
        If cmd IsNot Nothing Then cmd.Connection.Close() : cmd.Dispose()
        CloseDB()
        Hourglass(False)

        Return result
    End Function

    ' A text field holding a comma, a quote or a line break is quoted, its quotes doubled, so the
    ' columns of the row stay in place.
    Private Function CsvField(ByVal value As Object) As String
        ' A null database value arrives as DBNull, whose ToString is an empty string, so empty
        ' fields pass through unquoted.
        Dim text As String = value.ToString
        ' IndexOfAny returns -1 when none of the four characters occur, and the text is then
        ' returned unchanged.
        If text.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return text
        ' Each quote is doubled and the whole field is wrapped in quotes. For example, a"b,c
        ' becomes "a""b,c".
        Return """" & text.Replace("""", """""") & """"
    End Function

End Module
