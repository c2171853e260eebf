''' <summary>
''' Replaces the contents of the Operators, Locations, Items and Status tables with rows read from a
''' comma-separated text file, one function per table. Each function takes the same steps in the
''' same order: it rejects a zero-byte file, opens the database, reads and splits the file into
''' lines and empties the target table. It then keeps the first five lines under a demo licence and
''' inserts each line while a progress form is showing. Only lines with the expected field count are
''' inserted: two fields for operators, locations and statuses, and six for items. A failed insert
''' normally ends the loop, yet the summary of inserted and skipped counts is still shown and the
''' file path is stored in config and written out by WriteINIfile.
''' </summary>
Module Import
    ''' <summary>
    ''' Loads operator codes and descriptions from fi into Operators, replacing what the table held.
    ''' Returns False when the file is zero bytes, OpenDB or ClearTable fails, the demo trim fails
    ''' or reading the file throws. Otherwise it returns True, even when the loop stopped on an
    ''' insert error or an abort.
    ''' </summary>
    Function ImportOperators(ByVal fi As System.IO.FileInfo) As Boolean
        Dim ImportText As String = ""
        Dim ImportLines() As String
        ' LineCount is the number of the line being handled, with blank lines taken back out. It
        ' is used in the duplicate message and, at the end, as the total in the summary.
        Dim LineCount As Integer = 0
        Dim RecsChanged As Integer = 0
        Dim RecsSkipped As Integer = 0

        ' CBool of a Long is False only for zero, so only a zero-byte file is refused here, before
        ' the database is touched. A file holding just a newline passes.
        If CBool(fi.Length) = False Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        'OPEN DATABASE __________________________
        If OpenDB() = False Then
            Return False
        End If

        Try
            'EXTRACT LINES
            ImportText = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' Removing every carriage return first lets CRLF files split cleanly on LF. For
            ' example, "A,1" CRLF "B,2" CRLF becomes {"A,1", "B,2", ""}, and the last empty
            ' element comes from the final newline.
            ImportLines = Split(ImportText.Replace(vbCr, ""), vbLf)

            'CLEAR TABLE
            ' Only once the file has been read, so a file that cannot be read leaves the rows.
            If ClearTable("Operators") = False Then
                Return False
            End If

            'CHECK DATA
            If ImportLines.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            'IF DEMO LICENCE, RESTRICT AMMOUNT OF RECORDS
            If Licence.LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to 5 operators only!", MsgBoxStyle.Information, "Demonstration Version")
                    ' ReDim Preserve keeps indexes 0 to 4, so a 12-line file is cut to its first
                    ' five lines. A shorter file is grown to five, and the added slots hold
                    ' Nothing.
                    ReDim Preserve ImportLines(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
                    Return False
                End Try
            End If

            'IMPORT

            Using ProgCtrl As New frmProgress
                With ProgCtrl
                    ' Maximum is the line count after any demo trim, so one Increment per line
                    ' fills the bar exactly when every line has been visited.
                    .pb1.Maximum = ImportLines.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()

                    Dim line As String
                    Dim SubLines() As String
                    Dim SQL As String

                    For Each line In ImportLines

                        ' This count happens before the abort check, so an abort leaves the
                        ' current line in LineCount although that line was never processed.
                        LineCount += 1
                        ProgCtrl.pb1.Increment(1)
                        ProgCtrl.pb1.Invalidate()
                        ' Refresh repaints at once. Without these calls the bar would not move
                        ' until the loop handed control back to the message loop.
                        ProgCtrl.pb1.Refresh()
                        ProgCtrl.Refresh()

                        ' An abort still falls through to the summary, the path save and Return
                        ' True. Rows inserted before it stay in the cleared table.
                        If ProcessingAbort = True Then Exit For

                        ' Split keeps empty fields, so "A01," gives {"A01", ""} and is inserted
                        ' with an empty description. A comma inside a description adds a field,
                        ' and that line is then skipped.
                        SubLines = Split(line, ",")

                        If SubLines.Length = 2 Then
                            ' Of the four imports, only this one tests for a blank code, so "
                            ' ,Fitter" is counted as skipped rather than inserted.
                            If SubLines(0).Trim.Length <> 0 Then
                                ' IDX gets a fresh GUID written straight into the SQL text, while
                                ' the two file fields go in as @P0 and @P1. The parameter loop
                                ' fills those placeholders by position.
                                SQL = "INSERT INTO Operators ([IDX],OperatorCode,Description) VALUES ('" & Guid.NewGuid.ToString & "',@P0,@P1)"

                                'INSERT DATA TO DATABASE
                                Try
                                    ' config.ServerType picks which shared connection runs the
                                    ' command, cn_SQLCE or cn_SQL. Both branches build the same
                                    ' parameters.
                                    Select Case config.ServerType
                                        Case ServerTypes.SQLCE
                                            Using cmd_SQLCE As New SqlServerCe.SqlCeCommand(SQL, cn_SQLCE)
                                                ' Parameter names come from the field index, so
                                                ' SubLines(0) becomes @P0 and SubLines(1) becomes
                                                ' @P1, matching the placeholders. AddWithValue
                                                ' passes each field as a string.
                                                For idx As Integer = 0 To SubLines.Length - 1
                                                    cmd_SQLCE.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                                Next
                                                cmd_SQLCE.ExecuteNonQuery()
                                            End Using
                                        Case ServerTypes.DBENGINE
                                            Using cmd_SQL As New SqlClient.SqlCommand(SQL, cn_SQL)
                                                For idx As Integer = 0 To SubLines.Length - 1
                                                    cmd_SQL.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                                Next
                                                cmd_SQL.ExecuteNonQuery()
                                            End Using
                                    End Select
                                    ' The row is counted as inserted once the Select completes
                                    ' without an exception, so a row whose command threw is never
                                    ' counted.
                                    RecsChanged += 1
                                Catch ex1 As SqlServerCe.SqlCeException
                                    ' If the exception carries no Errors entries, no message is
                                    ' shown and the loop goes on to the next line. The failed line
                                    ' then counts as neither inserted nor skipped.
                                    If ex1.Errors.Count > 0 Then
                                        ' NativeError 25016 is the code this branch reports as a
                                        ' duplicate entry. Any other SQL CE error shows only its
                                        ' own text.
                                        If ex1.Errors(0).NativeError = 25016 Then
                                            ' The progress window is closed before the modal
                                            ' message appears, so it is gone while the user reads
                                            ' the error.
                                            ProgCtrl.Close()
                                            MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                            ' Rows inserted before this point remain in the
                                            ' already-cleared table. The code after the loop still
                                            ' shows the summary and saves the path.
                                            Exit For
                                        Else
                                            ProgCtrl.Close()
                                            MsgBox(ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                            Exit For
                                        End If
                                    End If
                                Catch ex2 As SqlClient.SqlException
                                    If ex2.Errors.Count > 0 Then
                                        ' Number 2601 is the SQL Server error this branch reports
                                        ' as a duplicate. Apart from that, the handling mirrors
                                        ' the SQL CE branch.
                                        If ex2.Errors(0).Number = 2601 Then
                                            ProgCtrl.Close()
                                            MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                            Exit For
                                        Else
                                            ProgCtrl.Close()
                                            MsgBox(ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                            Exit For
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' An exception from neither provider ends the loop the same
                                    ' way, with just its message.
                                    ProgCtrl.Close()
                                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                    Exit For
                                End Try
                            Else
                                ' A blank code is counted as skipped and nothing is written for
                                ' that line.
                                RecsSkipped += 1
                            End If
                        ElseIf SubLines.Length = 1 Then
                            ' A line with no comma gives one field. When that field is empty, as
                            ' the trailing newline produces, the earlier increment is undone, so
                            ' blank lines count neither as records nor as skipped.
                            If SubLines(0).Length = 0 Then
                                LineCount -= 1
                            Else
                                ' A single non-empty field, such as "A01" with no description, is
                                ' skipped.
                                RecsSkipped += 1
                            End If
                        Else
                            ' Three or more fields, for example "A01,Fitter,Night", are skipped
                            ' rather than cut down to two.
                            RecsSkipped += 1
                        End If
                    Next

                    ' This Close also runs after an error branch has already closed the form. End
                    ' Using then disposes the form again.
                    ProgCtrl.Close()
                    ProgCtrl.Dispose()


                    ' With LineCount 10, RecsChanged 8 and RecsSkipped 2, the message reads "8 of
                    ' 10 records inserted." and then "2 of 10 records skipped.". The skipped
                    ' sentence is left out when nothing was skipped, and after an early exit the
                    ' two counts need not add up to LineCount.
                    MsgBox("Operator import complete." & vbNewLine & vbNewLine & _
                           (RecsChanged.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " inserted.") & vbNewLine & _
                           IIf(RecsSkipped <> 0, (RecsSkipped.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " skipped."), ""), MsgBoxStyle.Information, "Import result")

                    'SAVE FILE PATH TO CONFIG FILE
                    config.OperatorPath = fi.FullName
                    ' config.OperatorPath is saved on every run that reaches this point, including
                    ' runs that ended on an insert error or an abort.
                    WriteINIfile()
                End With
            End Using

            ' True means the loop and summary ran, not that every line was inserted.
            Return True

        Catch ex As Exception
            ' This catches failures outside the insert handler, such as reading the file, which
            ' comes before the table is cleared.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Import error!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads location codes and descriptions into Locations, taking the same steps as
    ''' ImportOperators. Unlike that import, a line with an empty code is still inserted, and the
    ''' return value follows the same rules.
    ''' </summary>
    Function ImportLocations(ByVal fi As System.IO.FileInfo) As Boolean
        Dim ImportText As String = ""
        Dim ImportLines() As String
        Dim LineCount As Integer = 0
        Dim RecsChanged As Integer = 0
        Dim RecsSkipped As Integer = 0

        ' A zero-byte file is refused before OpenDB, so Locations is left untouched.
        If CBool(fi.Length) = False Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        'OPEN DATABASE __________________________
        If OpenDB() = False Then
            Return False
        End If

        Try
            'EXTRACT LINES
            ImportText = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' A file without a trailing newline yields no empty last element, so LineCount then
            ' equals the number of lines exactly.
            ImportLines = Split(ImportText.Replace(vbCr, ""), vbLf)

            'CLEAR TABLE
            ' Only once the file has been read, so a file that cannot be read leaves the rows.
            If ClearTable("Locations") = False Then
                Return False
            End If

            'CHECK DATA
            If ImportLines.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            'IF DEMO LICENCE, RESTRICT AMMOUNT OF RECORDS
            If Licence.LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to 5 locations only!", MsgBoxStyle.Information, "Demonstration Version")
                    ' With a three-line file, the array grows to five and indexes 3 and 4 hold
                    ' Nothing.
                    ReDim Preserve ImportLines(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
                    Return False
                End Try
            End If

            'IMPORT

            Using ProgCtrl As New frmProgress
                With ProgCtrl
                    ' The bar is sized from the possibly trimmed array, so under a demo licence it
                    ' shows five steps whatever the file length.
                    .pb1.Maximum = ImportLines.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()

                    Dim line As String
                    Dim SubLines() As String
                    Dim SQL As String

                    For Each line In ImportLines

                        ' Counting starts at 1 for the first line, which is the number shown if
                        ' that line is a duplicate.
                        LineCount += 1
                        ProgCtrl.pb1.Increment(1)
                        ProgCtrl.pb1.Invalidate()
                        ProgCtrl.pb1.Refresh()
                        ProgCtrl.Refresh()

                        ' An abort leaves Locations holding only the rows inserted before it,
                        ' because the table was cleared earlier.
                        If ProcessingAbort = True Then Exit For

                        SubLines = Split(line, ",")

                        ' There is no blank-code check here. ",Store" splits to {"", "Store"} and
                        ' is inserted with an empty LocationCode.
                        If SubLines.Length = 2 Then
                            ' Each row gets its own GUID for IDX, so two identical file lines
                            ' still differ in IDX. Whether they clash depends on the table's
                            ' indexes, and a clash is reported through the duplicate branches
                            ' below.
                            SQL = "INSERT INTO Locations ([IDX],LocationCode,Description) VALUES ('" & Guid.NewGuid.ToString & "',@P0,@P1)"

                            'INSERT DATA TO DATABASE
                            Try
                                Select Case config.ServerType
                                    Case ServerTypes.SQLCE
                                        Using cmd_SQLCE As New SqlServerCe.SqlCeCommand(SQL, cn_SQLCE)
                                            For idx As Integer = 0 To SubLines.Length - 1
                                                cmd_SQLCE.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                            Next
                                            cmd_SQLCE.ExecuteNonQuery()
                                        End Using
                                    Case ServerTypes.DBENGINE
                                        Using cmd_SQL As New SqlClient.SqlCommand(SQL, cn_SQL)
                                            For idx As Integer = 0 To SubLines.Length - 1
                                                cmd_SQL.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                            Next
                                            cmd_SQL.ExecuteNonQuery()
                                        End Using
                                End Select
                                ' A row counts as inserted only after the server-type Select
                                ' finishes without throwing.
                                RecsChanged += 1
                            Catch ex1 As SqlServerCe.SqlCeException
                                If ex1.Errors.Count > 0 Then
                                    ' A duplicate in SQL CE stops the import at this line. Earlier
                                    ' lines stay inserted and later lines are not read.
                                    If ex1.Errors(0).NativeError = 25016 Then
                                        ProgCtrl.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    Else
                                        ProgCtrl.Close()
                                        MsgBox(ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    End If
                                End If
                            Catch ex2 As SqlClient.SqlException
                                If ex2.Errors.Count > 0 Then
                                    ' Under the full database engine, 2601 takes the duplicate
                                    ' path and every other error shows its raw message.
                                    If ex2.Errors(0).Number = 2601 Then
                                        ProgCtrl.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    Else
                                        ProgCtrl.Close()
                                        MsgBox(ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    End If
                                End If
                            Catch ex As Exception
                                ProgCtrl.Close()
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                Exit For
                            End Try
                        ElseIf SubLines.Length = 1 Then
                            If SubLines(0).Length = 0 Then
                                ' The trailing newline's empty element lands here, so it is not
                                ' counted in the summary total.
                                LineCount -= 1
                            Else
                                RecsSkipped += 1
                            End If
                        Else
                            ' A line such as "L1,Dock,North" has three fields and is skipped.
                            RecsSkipped += 1
                        End If
                    Next

                    ProgCtrl.Close()
                    ProgCtrl.Dispose()


                    ' For the file "L1,Dock" LF "L2,Yard" LF, LineCount ends at 2 and the message
                    ' reads "2 of 2 records inserted.".
                    MsgBox("Location import complete." & vbNewLine & vbNewLine & _
                           (RecsChanged.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " inserted.") & vbNewLine & _
                           IIf(RecsSkipped <> 0, (RecsSkipped.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " skipped."), ""), MsgBoxStyle.Information, "Import result")

                    'SAVE FILE PATH TO CONFIG FILE
                    config.LocationPath = fi.FullName
                    ' config.LocationPath is assigned just before this call, so it is written out
                    ' together with the rest of the config.
                    WriteINIfile()
                End With
            End Using

            ' The caller gets True here whenever the loop and summary ran, including after an
            ' insert error.
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Import error!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Imports item rows of six fields, ItemCode, Description and AF1 to AF4, into Items, taking
    ''' the same steps as the other imports. Empty fields are inserted as empty strings.
    ''' </summary>
    Function ImportItems(ByVal fi As System.IO.FileInfo) As Boolean
        Dim ImportText As String = ""
        Dim ImportLines() As String
        Dim LineCount As Integer = 0
        Dim RecsChanged As Integer = 0
        Dim RecsSkipped As Integer = 0

        ' An empty file is refused without clearing Items.
        If CBool(fi.Length) = False Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        'OPEN DATABASE __________________________
        If OpenDB() = False Then
            Return False
        End If

        Try
            'EXTRACT LINES
            ImportText = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' Lines are split only on LF once carriage returns are gone. Commas are not handled
            ' specially, so quoted fields are not supported.
            ImportLines = Split(ImportText.Replace(vbCr, ""), vbLf)

            'CLEAR TABLE
            ' Only once the file has been read, so a file that cannot be read leaves the rows.
            If ClearTable("Items") = False Then
                Return False
            End If

            'CHECK DATA
            If ImportLines.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            'IF DEMO LICENCE, RESTRICT AMMOUNT OF RECORDS
            If Licence.LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to 5 items only!", MsgBoxStyle.Information, "Demonstration Version")
                    ' Under a demo licence, a file of items with a header line would spend one of
                    ' the five slots on that header, which is skipped for its field count unless
                    ' it has six fields.
                    ReDim Preserve ImportLines(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
                    Return False
                End Try
            End If

            'IMPORT

            Using ProgCtrl As New frmProgress
                With ProgCtrl
                    .pb1.Maximum = ImportLines.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()

                    Dim line As String
                    Dim SubLines() As String
                    Dim SQL As String

                    For Each line In ImportLines

                        LineCount += 1
                        ProgCtrl.pb1.Increment(1)
                        ProgCtrl.pb1.Invalidate()
                        ProgCtrl.pb1.Refresh()
                        ProgCtrl.Refresh()

                        ' As in the other imports, LineCount already includes this line when the
                        ' abort is seen.
                        If ProcessingAbort = True Then Exit For

                        ' A description containing a comma gives seven fields, so that line is
                        ' skipped.
                        SubLines = Split(line, ",")

                        ' Only exactly six fields are inserted. "I100,Widget,a,b,c,d" is inserted,
                        ' while "I100,Widget" has two fields and is skipped.
                        If SubLines.Length = 6 Then
                            ' Six placeholders, @P0 to @P5, take the fields in file order, so the
                            ' file must list ItemCode, Description, AF1, AF2, AF3 and AF4 in that
                            ' order. The GUID is placed in the text.
                            SQL = "INSERT INTO Items ([IDX],ItemCode,Description,AF1,AF2,AF3,AF4) VALUES " & _
                                  "('" & Guid.NewGuid.ToString & "'," & _
                                  "@P0," & _
                                  "@P1," & _
                                  "@P2," & _
                                  "@P3," & _
                                  "@P4," & _
                                  "@P5)"

                            'INSERT DATA TO DATABASE
                            Try
                                Select Case config.ServerType
                                    Case ServerTypes.SQLCE
                                        Using cmd_SQLCE As New SqlServerCe.SqlCeCommand(SQL, cn_SQLCE)
                                            ' SubLines.Length is six in this branch, so exactly
                                            ' @P0 to @P5 are added.
                                            For idx As Integer = 0 To SubLines.Length - 1
                                                cmd_SQLCE.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                            Next
                                            cmd_SQLCE.ExecuteNonQuery()
                                        End Using
                                    Case ServerTypes.DBENGINE
                                        Using cmd_SQL As New SqlClient.SqlCommand(SQL, cn_SQL)
                                            For idx As Integer = 0 To SubLines.Length - 1
                                                cmd_SQL.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                            Next
                                            cmd_SQL.ExecuteNonQuery()
                                        End Using
                                End Select
                                ' Reached only after the Select ran without an exception.
                                RecsChanged += 1
                            Catch ex1 As SqlServerCe.SqlCeException
                                If ex1.Errors.Count > 0 Then
                                    ' Same duplicate test as the other imports, reporting the
                                    ' LineCount of the offending line.
                                    If ex1.Errors(0).NativeError = 25016 Then
                                        ProgCtrl.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    Else
                                        ProgCtrl.Close()
                                        MsgBox(ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    End If
                                End If
                            Catch ex2 As SqlClient.SqlException
                                If ex2.Errors.Count > 0 Then
                                    ' SQL Server duplicate errors end the item import here, with
                                    ' earlier rows kept.
                                    If ex2.Errors(0).Number = 2601 Then
                                        ProgCtrl.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    Else
                                        ProgCtrl.Close()
                                        MsgBox(ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    End If
                                End If
                            Catch ex As Exception
                                ProgCtrl.Close()
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                Exit For
                            End Try
                        ElseIf SubLines.Length = 1 Then
                            ' A line of only commas, such as ",,,,,", has six empty fields and
                            ' goes down the insert branch. Only a line with no commas at all can
                            ' reach this blank-line test.
                            If SubLines(0).Length = 0 Then
                                LineCount -= 1
                            Else
                                RecsSkipped += 1
                            End If
                        Else
                            ' Any count other than one or six, such as a five-field line missing
                            ' AF4, is skipped.
                            RecsSkipped += 1
                        End If
                    Next

                    ProgCtrl.Close()
                    ProgCtrl.Dispose()


                    ' The singular "record" is used only when LineCount is 1, for example "1 of 1
                    ' record inserted.".
                    MsgBox("Item import complete." & vbNewLine & vbNewLine & _
                           (RecsChanged.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " inserted.") & vbNewLine & _
                           IIf(RecsSkipped <> 0, (RecsSkipped.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " skipped."), ""), MsgBoxStyle.Information, "Import result")

                    'SAVE FILE PATH TO CONFIG FILE
                    config.ItemPath = fi.FullName
                    ' config.ItemPath is saved even when the loop ended on an error.
                    WriteINIfile()
                End With
            End Using

            ' True is returned whether or not every line made it into Items.
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Import error!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads status codes and descriptions into Status, taking the same steps as ImportLocations,
    ''' including inserting lines whose code is empty.
    ''' </summary>
    Function ImportStatus(ByVal fi As System.IO.FileInfo) As Boolean
        Dim ImportText As String = ""
        Dim ImportLines() As String
        Dim LineCount As Integer = 0
        Dim RecsChanged As Integer = 0
        Dim RecsSkipped As Integer = 0

        ' A zero-byte file is refused before the database is opened.
        If CBool(fi.Length) = False Then
            MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
            Return False
        End If

        'OPEN DATABASE __________________________
        If OpenDB() = False Then
            Return False
        End If

        Try
            'EXTRACT LINES
            ImportText = My.Computer.FileSystem.ReadAllText(fi.FullName, System.Text.Encoding.Default)
            ' A file of "S1,Open" CRLF "S2,Closed" yields two elements, with no trailing empty one
            ' because no final newline follows.
            ImportLines = Split(ImportText.Replace(vbCr, ""), vbLf)

            'CLEAR TABLE
            ' Only once the file has been read, so a file that cannot be read leaves the rows.
            If ClearTable("Status") = False Then
                Return False
            End If

            'CHECK DATA
            If ImportLines.Length = 0 Then
                MsgBox("The import file contains no data!", MsgBoxStyle.Exclamation, "Import error!")
                Return False
            End If

            'IF DEMO LICENCE, RESTRICT AMMOUNT OF RECORDS
            If Licence.LicenceInfo.Demo = True Then
                Try
                    MsgBox("Import is limited to 5 statuses only!", MsgBoxStyle.Information, "Demonstration Version")
                    ' Only the first five lines, indexes 0 to 4, reach the loop under a demo
                    ' licence.
                    ReDim Preserve ImportLines(4)
                Catch ex As Exception
                    MsgBox("Error enforcing demonstration limits upon import!" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
                    Return False
                End Try
            End If

            'IMPORT

            Using ProgCtrl As New frmProgress
                With ProgCtrl
                    .pb1.Maximum = ImportLines.Length
                    .pb1.Value = 0
                    .msg = "Importing..."
                    .Show()

                    Dim line As String
                    Dim SubLines() As String
                    Dim SQL As String

                    For Each line In ImportLines

                        LineCount += 1
                        ProgCtrl.pb1.Increment(1)
                        ProgCtrl.pb1.Invalidate()
                        ProgCtrl.pb1.Refresh()
                        ProgCtrl.Refresh()

                        ' The abort flag is checked for every line, after the progress bar has
                        ' already advanced for that line.
                        If ProcessingAbort = True Then Exit For

                        SubLines = Split(line, ",")

                        ' Statuses use the two-field rule. "S1,Open" is inserted, while "S1" alone
                        ' is skipped.
                        If SubLines.Length = 2 Then
                            ' StatusCode takes @P0 and Description takes @P1, and IDX is a new
                            ' GUID for each row.
                            SQL = "INSERT INTO Status ([IDX],StatusCode,Description) VALUES ('" & Guid.NewGuid.ToString & "',@P0,@P1)"

                            'INSERT DATA TO DATABASE
                            Try
                                Select Case config.ServerType
                                    Case ServerTypes.SQLCE
                                        Using cmd_SQLCE As New SqlServerCe.SqlCeCommand(SQL, cn_SQLCE)
                                            For idx As Integer = 0 To SubLines.Length - 1
                                                cmd_SQLCE.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                            Next
                                            cmd_SQLCE.ExecuteNonQuery()
                                        End Using
                                    Case ServerTypes.DBENGINE
                                        Using cmd_SQL As New SqlClient.SqlCommand(SQL, cn_SQL)
                                            For idx As Integer = 0 To SubLines.Length - 1
                                                cmd_SQL.Parameters.AddWithValue("@P" & idx.ToString, SubLines(idx))
                                            Next
                                            cmd_SQL.ExecuteNonQuery()
                                        End Using
                                End Select
                                RecsChanged += 1
                            Catch ex1 As SqlServerCe.SqlCeException
                                If ex1.Errors.Count > 0 Then
                                    ' A SQL CE duplicate stops the loop and reports the current
                                    ' LineCount.
                                    If ex1.Errors(0).NativeError = 25016 Then
                                        ProgCtrl.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    Else
                                        ProgCtrl.Close()
                                        MsgBox(ex1.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    End If
                                End If
                            Catch ex2 As SqlClient.SqlException
                                If ex2.Errors.Count > 0 Then
                                    ' A SQL Server duplicate, error 2601, is handled the same way
                                    ' as the SQL CE case.
                                    If ex2.Errors(0).Number = 2601 Then
                                        ProgCtrl.Close()
                                        MsgBox("You have got a duplicate entry in your import file at line " & LineCount.ToString & vbNewLine & vbNewLine & ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    Else
                                        ProgCtrl.Close()
                                        MsgBox(ex2.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                        Exit For
                                    End If
                                End If
                            Catch ex As Exception
                                ProgCtrl.Close()
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "Import INSERT error!")
                                Exit For
                            End Try
                        ElseIf SubLines.Length = 1 Then
                            If SubLines(0).Length = 0 Then
                                ' A blank line, including the one left by a final newline, is
                                ' taken back out of LineCount.
                                LineCount -= 1
                            Else
                                RecsSkipped += 1
                            End If
                        Else
                            RecsSkipped += 1
                        End If
                    Next

                    ProgCtrl.Close()
                    ProgCtrl.Dispose()


                    ' The totals reflect only lines handled before any early exit, so after an
                    ' abort the inserted count can be lower than LineCount without any line being
                    ' skipped.
                    MsgBox("Status import complete." & vbNewLine & vbNewLine & _
                           (RecsChanged.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " inserted.") & vbNewLine & _
                           IIf(RecsSkipped <> 0, (RecsSkipped.ToString & " of " & LineCount.ToString & " record" & IIf(LineCount = 1, "", "s") & " skipped."), ""), MsgBoxStyle.Information, "Import result")

                    'SAVE FILE PATH TO CONFIG FILE
                    config.StatusPath = fi.FullName
                    ' config.StatusPath is persisted along with the rest of the config on every
                    ' run that reaches the summary.
                    WriteINIfile()
                End With
            End Using

            ' Reaching this point means the loop finished or was left early. Either way the caller
            ' sees success.
            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Import error!")
            Return False
        End Try
    End Function

End Module
