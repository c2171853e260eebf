''' <summary>Transfer Data: the download from the VALVONIA collector, which DEMO stops after counting.</summary>
Public Class TransferTests

    ''' <summary>
    ''' An id line ending in the serial 123456, then four time-stamped scans, each ending in a line
    ''' feed.
    ''' </summary>
    Private Const Scans As String = "OPN2001-00A123456" & vbLf & "2024-03-05 14:07:09,.OP1" & vbLf & "2024-03-05 14:07:10,+LOC1" & vbLf &
        "2024-03-05 14:07:11,ITEM1" & vbLf & "2024-03-05 14:07:12,%STATUS" & vbLf

    ' Runs body with VALVONIA_COLLECTOR naming a collector file holding text (Nothing: no variable),
    ' and restores the variable afterwards.
    Private Sub WithCollector(ByVal text As String, ByVal body As Action(Of String))
        Dim old As String = Environment.GetEnvironmentVariable("VALVONIA_COLLECTOR")
        Dim file As String = IO.Path.GetTempFileName
        Try
            ' For Nothing, the temp file is deleted, so the variable names a missing file.
            If text Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, text)
            Environment.SetEnvironmentVariable("VALVONIA_COLLECTOR", file)
            body(file)
        Finally
            ' The variable is restored and the file deleted even when the body fails, so later
            ' tests see the old state.
            Environment.SetEnvironmentVariable("VALVONIA_COLLECTOR", old)
            IO.File.Delete(file)
        End Try
    End Sub

    ' Opens the transfer form, presses Start, and gives back the form's message.
    Private Function Start(ByVal ParamArray handlers() As Action(Of Form)) As String
        Dim message As String = ""
        Run(Sub()
                Using f As New frmDataTransfer_VALVONIA
                    f.Show()
                    f.btnStart.PerformClick()
                    ' Message is read before the Using block disposes the form.
                    message = f.Message
                End Using
            End Sub, handlers)
        Return message
    End Function

    <Fact>
    Public Sub TransferDataAsksForAReferenceAndStopsAtTheDemoMessage()
        Fresh()
        WithCollector(Scans,
            Sub(file)
                ' Handlers go in the order the windows open: the transfer form first, then the
                ' reference dialog opened by its first Start.
                FromMain(Sub(main) main.btnTransferData.PerformClick(),
                    Sub(dt)
                        Dim f As frmDataTransfer_VALVONIA = dt
                        f.btnStart.PerformClick()
                        ' The serial comes from the collector's id line.
                        Assert.StartsWith("S/No.: 123456 ", f.Info)
                        Assert.Equal(1, Messages.Count)
                        ' The reference typed with spaces around it is stored trimmed.
                        Assert.Equal("REF1", DL.Reference)
                        ' Without Ask4Ref no reference is asked for and the reference is cleared.
                        config.Ask4Ref = False
                        ' This Start opens no reference dialog, so no handler is used, and it
                        ' raises the second DEMO message.
                        f.btnStart.PerformClick()
                        Assert.Equal("", DL.Reference)
                        f.btnClose.PerformClick()
                    End Sub,
                    Sub(ae)
                        Dim f As frmAutoEntry = ae
                        f.tbReference.Text = " REF1 "
                        f.btnOk.PerformClick()
                    End Sub)
                Assert.Equal(2, Messages.Count)
                Assert.All(Messages, Sub(m) Assert.EndsWith(": Processing of downloaded transactions is not supported in DEMO mode!", m))
                ' The DEMO stop sets the abort flag. Nothing reaches the Transactions table, and
                ' the collector file is left exactly as written.
                Assert.True(CommsAbort)
                Assert.Equal(0, Query("SELECT * FROM Transactions").Rows.Count)
                Assert.Equal(Scans, IO.File.ReadAllText(file))
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptyOrMissingCollectorAndCancelledReferenceStoreNothing()
        Fresh()
        ' An empty collector: the id line only.
        WithCollector("OPN2001-00A123456" & vbLf, Sub(file) Assert.Equal("VALVONIA has no records", Start()))
        ' No collector: Init fails and the download ends without a word.
        WithCollector(Nothing, Sub(file) Assert.Equal("Connecting to VALVONIA...", Start()))
        Dim old As String = Environment.GetEnvironmentVariable("VALVONIA_COLLECTOR")
        ' Here the variable is removed altogether, rather than naming a missing file.
        Environment.SetEnvironmentVariable("VALVONIA_COLLECTOR", Nothing)
        Try
            Assert.Equal("Connecting to VALVONIA...", Start())
        Finally
            Environment.SetEnvironmentVariable("VALVONIA_COLLECTOR", old)
        End Try
        ' None of the three downloads above showed a message box.
        Assert.Empty(Messages)
        ' Cancel in the reference dialog aborts before the DEMO message.
        WithCollector(Scans,
            Sub(file)
                Assert.Equal("Download aborted!", Start(Sub(ae) CType(ae, frmAutoEntry).btnCancel.PerformClick()))
                Assert.Empty(Messages)
                Assert.Equal(Scans, IO.File.ReadAllText(file))
            End Sub)
        ' None of the runs in this test stored a transaction.
        Assert.Equal(0, Query("SELECT * FROM Transactions").Rows.Count)
    End Sub

    <Fact>
    Public Sub StoreTRXStoresOneDownloadedScan()
        Fresh()
        Dim scan As New DLStructure With {.recIDX = "R-1", .OperatorCode = "OP1", .SerialNo = "123456", .Reference = "REF1",
            .LocationCode = "LOC1", .ItemCode = "ITEM1", .StatusCode = "OK", .DTS = #3/5/2024 2:07:09 PM#}
        ' StoreTRX reports success with True.
        Assert.True(DBStuff.StoreTRX(scan))
        ' A scan without a time stores no DTS.
        scan.recIDX = "R-2"
        ' Nothing sets the Date to its default value, and the stored DTS is expected to be DBNull.
        scan.DTS = Nothing
        Assert.True(DBStuff.StoreTRX(scan))
        Dim rows As DataTable = Query("SELECT * FROM Transactions ORDER BY recIDX")
        Assert.Equal(2, rows.Rows.Count)
        Dim r As DataRow = rows.Rows(0)
        ' Each stored row gets its own non-empty IDX.
        Assert.NotEqual("", CStr(r("IDX")))
        Assert.NotEqual(r("IDX"), rows.Rows(1)("IDX"))
        Assert.Equal({"R-1", "OP1", "123456", "REF1", "LOC1", "ITEM1", "OK"},
                     {"recIDX", "OperatorCode", "SerialNo", "Ref", "LocationCode", "ItemCode", "StatusCode"}.Select(Function(c) CStr(r(c))))
        Assert.Equal(#3/5/2024 2:07:09 PM#, CDate(r("DTS")))
        ' A downloaded scan is stored with both manual flags at 0.
        Assert.Equal(0, CInt(r("ManualEntry")))
        Assert.Equal(0, CInt(r("ManualEdit")))
        Assert.True(IsDBNull(rows.Rows(1)("DTS")))
    End Sub
End Class
