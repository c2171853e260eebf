' Downloads scanned barcode packets from the VALVONIA device over a serial port with the csp2
' library and turns them into transactions. Each transaction is saved with DBStuff.StoreTRX and
' also collected into a pipe-delimited history text file. DoVALVONIAComms runs the steps in a
' fixed order: open the port, read the device id, optionally check the device licence, set the
' clock and a mode parameter, read and convert every packet, write the file, then clear the
' device. Rows are built up in the module-level DL structure, which carries operator, location and
' item forward from one packet to the next.
Imports System.IO
Imports Opticon
Module VALVONIAComms
    ''' <summary>
    ''' Holds one transaction under construction. Its fields are filled as the prefixed packets
    ''' arrive, and it is passed whole to StoreTRX and, by value, to Store2string.
    ''' </summary>
    Structure DLStructure
        Dim Reference As String
        Dim recIDX As String
        Dim OperatorCode As String
        Dim SerialNo As String
        Dim LocationCode As String
        Dim ItemCode As String
        Dim LastItemCode As String
        Dim StatusCode As String
        Dim DTS As Date
        Dim lastDTS As Date
        Dim ms As Integer
    End Structure
    ''' <summary>
    ''' Shared module state. TestVALVONIALicence reads SerialNo from it, so SerialNo must be set before
    ''' the licence check.
    ''' </summary>
    Public DL As DLStructure

    ''' <summary>
    ''' Reset to False at the start of each download and checked after Init, after ReadData and
    ''' after the packet loop. It is not checked inside the loop, so a request to stop takes effect
    ''' only once every packet has been handled.
    ''' </summary>
    Public CommsAbort As Boolean = False

    ''' <summary>
    ''' Result codes turned into text by VALVONIAErrNum2Str. Zero means success and the negative
    ''' values are error codes.
    ''' </summary>
    Public Const STATUS_OK As Long = 0
    Public Const COMMUNICATIONS_ERROR As Long = -1
    Public Const BAD_PARAM As Long = -2
    Public Const SETUP_ERROR As Long = -3
    Public Const INVALID_COMMAND_NUMBER As Long = -4
    Public Const COMMAND_LRC_ERROR As Long = -7
    Public Const RECEIVED_CHARACTER_ERROR As Long = -8
    Public Const GENERAL_ERROR As Long = -9
    Public Const FILE_NOT_FOUND As Long = 2
    Public Const ACCESS_DENIED As Long = 5

    ''' <summary>
    ''' Looks the code up in the constants above, so -7 gives "Command LRC Error". Any value not
    ''' listed, such as -5, falls to "Unknown Error".
    ''' </summary>
    Public Function VALVONIAErrNum2Str(ByVal ErrNum As Integer) As String
        On Error Resume Next
        Select Case ErrNum
            Case STATUS_OK : VALVONIAErrNum2Str = "OK"
            Case COMMUNICATIONS_ERROR : VALVONIAErrNum2Str = "Communications Error"
            Case BAD_PARAM : VALVONIAErrNum2Str = "Bad Parameter"
            Case SETUP_ERROR : VALVONIAErrNum2Str = "Setup Error"
            Case INVALID_COMMAND_NUMBER : VALVONIAErrNum2Str = "Invalid Command Number"
            Case COMMAND_LRC_ERROR : VALVONIAErrNum2Str = "Command LRC Error"
            Case RECEIVED_CHARACTER_ERROR : VALVONIAErrNum2Str = "Received Character Error"
            Case GENERAL_ERROR : VALVONIAErrNum2Str = "General Error"
            Case FILE_NOT_FOUND : VALVONIAErrNum2Str = "File Not Found"
            Case ACCESS_DENIED : VALVONIAErrNum2Str = "Access Denied"
            Case Else : VALVONIAErrNum2Str = "Unknown Error"
        End Select
    End Function

    ''' <summary>
    ''' Returns False on each failure path, usually after reporting the cause through frm.Message or
    ''' a message box. frm must provide Message, Info and the pb1 progress bar used below.
    ''' </summary>
    Public Function DoVALVONIAComms(ByVal frm As frmDataTransfer_VALVONIA) As Boolean
        Dim rc, recordCount, l, m As Integer
        Dim bcData As Opticon.csp2.BarCodeDataPacket
        Dim dlo As String
        Dim tmpstr As String
        Dim DLDir, DLFile As String
        Dim filebuf As String

        Try
            recordCount = 0
            l = 0
            m = 0
            DLFile = ""
            dlo = ""
            filebuf = ""
            tmpstr = ""
            Dim a(4) As String
            ' The five parts join into <CommonApplicationData>\<CompanyName>\<AssemblyName>. The
            ' HISTORY folder for the download file is created under this path.
            a(0) = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString
            a(1) = "\"
            a(2) = My.Application.Info.CompanyName.ToString
            a(3) = "\"
            a(4) = My.Application.Info.AssemblyName.ToString

            DLDir = System.String.Concat(a)

            Dim tryopn As Integer = 0
            ' Receives the licence parameter. Dim sp(32) allocates 33 bytes, and GetParam is asked
            ' for 32 of them.
            Dim sp(32) As Byte

            Common.CreateFileWorkspace()
            CommsAbort = False

            ' Taken once, before the transfer starts, so the history file name records when the
            ' download began. The format ddMMyyyyHHmmss gives a 14-digit, day-first timestamp.
            tmpstr = Format(Now, "ddMMyyyyHHmmss")
            ' A negative port number stops the download at once, before the device is touched.
            If config.VALVONIA_USB_COMport < 0 Then
                DoVALVONIAComms = False : Exit Function
            Else
                frm.Message = "Connecting to VALVONIA..."
                With frm
                    rc = Opticon.csp2.Init(config.VALVONIA_USB_COMport)
                    If rc = 0 Then
                        If CommsAbort Then DoVALVONIAComms = False : Exit Function
                        'Get some info.
                        Opticon.csp2.WakeUp()
                        Opticon.csp2.WakeUp()
                        Opticon.csp2.WakeUp()
                        Opticon.csp2.Interrogate()
                        Dim SerialNo As String = ""
                        Dim SW As New System.Text.StringBuilder

                        ' GetDeviceId must run before the licence check. Only the last six
                        ' characters are kept, so an id ending in 123456 gives DL.SerialNo =
                        ' "123456".
                        Opticon.csp2.GetDeviceId(SerialNo)
                        Opticon.csp2.GetSwVersion(SW, 256)
                        DL.SerialNo = Right(SerialNo, 6)
                        frm.Info = "S/No.: " & DL.SerialNo & Space(4) & "SW: " & SW.ToString
                        'Check VALVONIA licence...
                        If (Licence.LicenceInfo.Modules And Licence.LicFlags.OPNsupport) = Licence.LicFlags.OPNsupport Then
                            ' Reached only when the OPNsupport bit is set in the licence modules.
                            ' Otherwise the device licence is never read.
                            .Message = "Checking VALVONIA licence..."
                            tryopn = 0
                            ' One call plus up to three retries. After the fourth non-zero result
                            ' tryopn becomes 4, which is more than 3, and the download stops.
                            ' SetTime and SetParam below retry the same way.
                            m = Opticon.csp2.GetParam(38, sp, 32)
                            While m <> 0
                                tryopn += 1
                                If tryopn > 3 Then
                                    .Message = "Unable to check VALVONIA licence!"
                                    DoVALVONIAComms = False : Exit Function
                                End If
                                m = Opticon.csp2.GetParam(38, sp, 32)
                            End While
                            If Not TestVALVONIALicence(sp) Then
                                .Message = "VALVONIA licence is not valid!"
                                DoVALVONIAComms = False : Exit Function
                            Else
                                .Message = "VALVONIA licence OK"
                            End If
                        End If
                        'set clock
                        .Message = "Setting RTC to " & Now.ToString
                        tryopn = 0
                        ' Now is read again on each retry, so the clock is set to the time of the
                        ' attempt that succeeds.
                        m = Opticon.csp2.SetTime(Now)
                        While m <> 0
                            tryopn += 1
                            If tryopn > 3 Then
                                .Message = "Unable to synchronise clock!"
                                DoVALVONIAComms = False : Exit Function
                            End If
                            m = Opticon.csp2.SetTime(Now)
                        End While
                        tryopn = 0
                        Dim txt(10) As Byte
                        ' Parameter 4 is written as the single byte txt(0) = 1. Only one byte of
                        ' the 11-byte buffer is sent.
                        txt(0) = 1
                        m = Opticon.csp2.SetParam(4, txt, 1)
                        While m <> 0
                            tryopn += 1
                            If tryopn > 3 Then
                                .Message = "Unable to set operation mode!"
                                DoVALVONIAComms = False : Exit Function
                            End If
                            m = Opticon.csp2.SetParam(4, txt, 1)
                        End While
                        ' The packet count. Zero or a negative result takes the "no records"
                        ' branch below.
                        recordCount = Opticon.csp2.ReadData()

                        If CommsAbort Then
                            DoVALVONIAComms = False : Exit Function
                        Else
                            If recordCount > 0 Then
                                Dim ldlg As DialogResult = DialogResult.Cancel
                                ' When Ask4Ref is on, cancelling the reference dialog aborts
                                ' before any packet is read.
                                If config.Ask4Ref Then
                                    Using autoEntry As New frmAutoEntry
                                        autoEntry.StartPosition = FormStartPosition.CenterParent
                                        ldlg = autoEntry.ShowDialog
                                    End Using
                                    If ldlg = DialogResult.Cancel Then
                                        .Message = "Download aborted!"
                                        DoVALVONIAComms = False : Exit Function
                                    End If
                                Else
                                    ' With no dialog, Reference is blanked, so every stored row
                                    ' carries an empty reference.
                                    DL.Reference = ""
                                End If
                                ' Checked after ReadData but before anything is stored, so in demo
                                ' mode the device keeps its data.
                                If Licence.LicenceInfo.Demo Then
                                    MsgBox("Processing of downloaded transactions is not supported in DEMO mode!", MsgBoxStyle.Critical)
                                    DoVALVONIAComms = False : Exit Function
                                End If
                                .Message = "Downloading, please wait..."
                                .pb1.Maximum = recordCount
                                .pb1.Value = 0
                                .pb1.Visible = True
                                .pb1.Invalidate()
                                .Refresh()
                                ' DL lives at module level, so the fields are reset here to stop a
                                ' previous run leaking into the first row. Reference and SerialNo
                                ' are kept.
                                DL.recIDX = ""
                                DL.OperatorCode = ""
                                DL.LocationCode = ""
                                DL.ItemCode = ""
                                DL.LastItemCode = ""
                                DL.StatusCode = ""
                                DL.DTS = Nothing
                                ' The first character of each packet chooses its role: "." is an
                                ' operator, "+" a location, "%" a status, and anything else an
                                ' item. For example, ".OP1", "+L1", "A1", "%OK", "A2" stores two
                                ' rows: A1 with status OK when "%OK" arrives, then A2 with an
                                ' empty status at the final flush after the loop.
                                For idx As Integer = 0 To recordCount - 1
                                    'Do RFDev
                                    bcData = New Opticon.csp2.BarCodeDataPacket
                                    ' A failed GetPacket stops the download part-way. Rows already
                                    ' passed to StoreTRX stay stored, and the device is not
                                    ' cleared.
                                    If Opticon.csp2.GetPacket(bcData, idx) > 0 Then
                                        Select Case Left(bcData.strBarData, 1)
                                            Case "."
                                                ' The Integer Length is read as a Boolean, so a
                                                ' pending item is flushed only when ItemCode is
                                                ' non-empty.
                                                If DL.ItemCode.Length Then
                                                    If Not DBStuff.StoreTRX(DL) Then
                                                        DoVALVONIAComms = False : Exit Function
                                                    Else
                                                        If Not Store2string(DL, filebuf) Then
                                                            DoVALVONIAComms = False : Exit Function
                                                        End If
                                                    End If
                                                End If
                                                DL.recIDX = ""
                                                ' Mid from position 2 drops the prefix, so ".OP1"
                                                ' becomes "OP1". The location and item are cleared
                                                ' because a new operator starts a new context.
                                                DL.OperatorCode = Mid(bcData.strBarData, 2)
                                                DL.LocationCode = ""
                                                DL.ItemCode = ""
                                                DL.LastItemCode = ""
                                                DL.StatusCode = ""
                                                DL.DTS = bcData.dtTimestamp
                                            Case "+"
                                                If DL.ItemCode.Length Then
                                                    If Not DBStuff.StoreTRX(DL) Then
                                                        DoVALVONIAComms = False : Exit Function
                                                    Else
                                                        If Not Store2string(DL, filebuf) Then
                                                            DoVALVONIAComms = False : Exit Function
                                                        End If
                                                    End If
                                                End If
                                                DL.recIDX = ""
                                                ' A new location keeps the current operator but
                                                ' clears the item, so the next status needs a new
                                                ' item scan.
                                                DL.LocationCode = Mid(bcData.strBarData, 2)
                                                DL.ItemCode = ""
                                                DL.LastItemCode = ""
                                                DL.StatusCode = ""
                                                DL.DTS = bcData.dtTimestamp
                                            Case "%"
                                                ' A status reapplies the last item scanned. A second
                                                ' "%" for the same item stores another row with the
                                                ' same recIDX. With no item since the last "." or
                                                ' "+", a new GUID is used and the row has an empty
                                                ' ItemCode.
                                                If DL.LastItemCode.Length Then
                                                    DL.ItemCode = DL.LastItemCode
                                                Else
                                                    DL.recIDX = System.Guid.NewGuid.ToString
                                                End If
                                                DL.StatusCode = Mid(bcData.strBarData, 2)
                                                DL.DTS = bcData.dtTimestamp
                                                If Not DBStuff.StoreTRX(DL) Then
                                                    DoVALVONIAComms = False : Exit Function
                                                Else
                                                    If Not Store2string(DL, filebuf) Then
                                                        DoVALVONIAComms = False : Exit Function
                                                    End If
                                                End If
                                                ' LastItemCode is left in place, so a further "%"
                                                ' still refers to the same item.
                                                DL.ItemCode = ""
                                                DL.StatusCode = ""
                                            Case Else
                                                ' An item still waiting for a status is stored
                                                ' first, so every item scan becomes a row even if no
                                                ' status follows.
                                                If DL.ItemCode.Length Then
                                                    If Not DBStuff.StoreTRX(DL) Then
                                                        DoVALVONIAComms = False : Exit Function
                                                    Else
                                                        If Not Store2string(DL, filebuf) Then
                                                            DoVALVONIAComms = False : Exit Function
                                                        End If
                                                    End If
                                                End If
                                                DL.recIDX = System.Guid.NewGuid.ToString
                                                DL.ItemCode = bcData.strBarData
                                                DL.LastItemCode = DL.ItemCode
                                                DL.StatusCode = ""
                                                DL.DTS = bcData.dtTimestamp
                                        End Select
                                        .pb1.Increment(1)
                                        .pb1.Refresh()
                                    Else
                                        DoVALVONIAComms = False : Exit Function
                                    End If
                                    ' Keeps the form responsive and lets other event handlers run
                                    ' between packets.
                                    System.Windows.Forms.Application.DoEvents()
                                Next idx
                                ' Stores the last item if it was never followed by a status or
                                ' another scan.
                                If DL.ItemCode.Length Then
                                    If Not DBStuff.StoreTRX(DL) Then
                                        DoVALVONIAComms = False : Exit Function
                                    Else
                                        If Not Store2string(DL, filebuf) Then
                                            DoVALVONIAComms = False : Exit Function
                                        End If
                                    End If
                                End If
                                If CommsAbort Then
                                    DoVALVONIAComms = False : Exit Function
                                Else
                                    ' Counts packets, not stored rows: 1 gives "1 record" and 3
                                    ' gives "3 records".
                                    .Message = CStr(recordCount) & " record" & IIf(recordCount <> 1, "s", "") & " downloaded"
                                    Try
                                        ' Runs after every row has gone to StoreTRX. If writing
                                        ' the file fails, those rows are already stored but the
                                        ' device is not cleared.
                                        If Not My.Computer.FileSystem.DirectoryExists(DLDir & "\HISTORY") Then MkDir(DLDir & "\HISTORY")
                                        DLFile = "VALVONIA_" & tmpstr & ".txt"
                                        ' Overwrites rather than appends, using the system's
                                        ' default ANSI code page.
                                        My.Computer.FileSystem.WriteAllText(DLDir & "\HISTORY\" & DLFile, filebuf, False, System.Text.Encoding.Default)
                                    Catch ex As Exception
                                        MsgBox("Cannot store downloaded data to local disk!" & vbCrLf & vbCrLf & "Ensure local disk has enough storage space and that this application" & vbCrLf & vbCrLf & "has the correct access permissions to the drive." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Download error")
                                        DoVALVONIAComms = False : Exit Function
                                    End Try
                                    Opticon.csp2.WakeUp()
                                    Opticon.csp2.WakeUp()
                                    Opticon.csp2.WakeUp()
                                    Opticon.csp2.Interrogate()
                                    ' The device is erased only after the rows are stored and the
                                    ' history file is written.
                                    If Opticon.csp2.ClearData() <> 0 Then
                                        .Message = "Unable to clear VALVONIA data"
                                        DoVALVONIAComms = False : Exit Function
                                    End If
                                End If
                            Else
                                .Message = "VALVONIA has no records"
                                DoVALVONIAComms = False : Exit Function
                            End If
                        End If
                    Else
                        'Error
                        Exit Function
                    End If
                End With
            End If
        Catch ex As Exception
            ' Any exception is shown here and the function returns its default, False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Download Error!")
        Finally
            ' Also runs on each early Exit Function inside the Try, so csp2.Restore follows every
            ' attempt that gets past the start of the Try.
            csp2.Restore()
        End Try
    End Function

    ''' <summary>
    ''' Returns True once the row is appended. If an exception occurs it returns its default, False.
    ''' </summary>
    Private Function Store2string(ByVal ldl As DLStructure, ByRef filebuf As String) As Boolean
        Try
            ' An empty buffer means this is the first row, so the header line is added first.
            If filebuf.Length = 0 Then
                filebuf = "Reference|OperatorCode|SerialNo|LocationCode|ItemCode|StatusCode|DTS" & vbCrLf
            End If
            ' recIDX is not written to the file. hh with tt gives 12-hour time, so 14:30:05
            ' becomes "02:30:05 PM".
            filebuf &= ldl.Reference & "|" & ldl.OperatorCode & "|" & ldl.SerialNo & "|" & ldl.LocationCode & "|" & ldl.ItemCode & "|" & ldl.StatusCode & "|" & Format(ldl.DTS, "yyyy-MM-dd hh:mm:ss tt") & vbCrLf
            Store2string = True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Checks the licence bytes read from the device against DL.SerialNo. The decrypted text must
    ''' split on "|" into exactly two parts: the serial number, and that number times 7 plus 12. For
    ''' "123456" the second part must equal 864204. Any exception, such as a non-numeric serial,
    ''' returns False.
    ''' </summary>
    Public Function TestVALVONIALicence(ByVal sp As Byte()) As Boolean
        Try
            Dim enc As New System.Text.UTF8Encoding
            Dim tmp As String = enc.GetString(sp)
            ' Strips the NUL padding left in the fixed-size buffer after the text.
            Dim tmpc As String = tmp.Replace(vbNullChar, "")
            Dim lic() As String = Split(Crypto.decrypt(Crypto.ToHex(tmpc)), "|")
            If lic.Length = 2 Then
                If lic(0) = DL.SerialNo AndAlso lic(1) = CInt(DL.SerialNo) * 7 + 12 Then TestVALVONIALicence = True : Exit Function
            End If
        Catch ex As Exception
        End Try
    End Function

End Module
