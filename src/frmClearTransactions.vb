' Deletes rows from the Transactions table that match criteria picked on a dialog. Combo boxes and
' four date/time pickers feed btnOK_Click, which joins each non-blank criterion with AND into a
' WHERE clause and hands the DELETE statement to DeleteQuery. Each picker's CustomFormat doubles
' as its "selected" flag: a single space shows it blank and unselected, while the real date or
' time format marks it as chosen. CheckEntry reads those flags after every change to enable or
' disable OK, and the mask field keeps it quiet while Load fills the controls.
Imports System.Data.SqlServerCe

Public Class frmClearTransactions

    Dim CustomDateFormatString As String = "dd/MM/yyyy"
    Dim CustomTimeFormatString As String = "HH:mm:ss"
    ''' <summary>
    ''' While True, CheckEntry returns False at once without looking at the pickers; Load sets it
    ''' for the whole of its setup and clears it before the final check.
    ''' </summary>
    Dim mask As Boolean = False

    ' Stop the form from being moved by dragging its caption bar.
    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = &H2
    ''' <summary>
    ''' The base handler runs first so the hit-test result is known; when it reports the caption,
    ''' the result is replaced with 0, so pressing on the caption no longer starts a drag.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0)
            End If
        End If
    End Sub

    Private Sub frmClearTransactions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Open the database
        mask = True
        ' If the database cannot be opened, the form closes before any control is set up.
        If OpenDB() = False Then
            Close()
            Exit Sub
        End If

        Me.Text = "Clear Transactions..."
        ' A CustomFormat of a single space shows the picker empty; CheckEntry and btnOK_Click
        ' treat that as "no bound chosen".
        With dtpStartDate
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With
        With dtpStartTime
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        With dtpFinishDate
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With
        With dtpFinishTime
            .CustomFormat = " "
            .Format = DateTimePickerFormat.Custom
        End With

        ' Each label shows the configured name, trimmed, and falls back to the plain AF1 to AF4
        ' text when that name is blank.
        lblAF1.Text = IIf(Not config.AF1.Trim = "", config.AF1.Trim, "AF1")
        lblAF2.Text = IIf(Not config.AF2.Trim = "", config.AF2.Trim, "AF2")
        lblAF3.Text = IIf(Not config.AF3.Trim = "", config.AF3.Trim, "AF3")
        lblAF4.Text = IIf(Not config.AF4.Trim = "", config.AF4.Trim, "AF4")

        LoadCombo(cbOpID, "", "Transactions")
        LoadCombo(cbSerialNo, "", "Transactions")
        LoadCombo(cbLocation, "", "Transactions")
        LoadCombo(cbStatus, "", "Transactions")
        LoadCombo(cbRef, "", "Transactions")
        LoadCombo(cbItem, "", "Transactions")

        LoadCombo(cbAF1, "", "")
        LoadCombo(cbAF2, "", "")
        LoadCombo(cbAF3, "", "")
        LoadCombo(cbAF4, "", "")
        ' Clearing mask before the call lets CheckEntry really evaluate the pickers; with all four
        ' blank none of its rules fail, so OK starts enabled.
        mask = False
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim SQL As String
        Dim Filter As String = ""
        Dim [Operator] As String = ""

        ' ITEM CODE
        If cbItem.Enabled = True Then
            If Not cbItem.Text = "" Then
                ' An asterisk anywhere switches the comparison to LIKE, and it becomes "%" only
                ' when the WHERE clause is assembled, so "AB*" ends as ItemCode Like 'AB%'. Single
                ' quotes are doubled so they stay inside the SQL literal. A disabled or blank
                ' combo adds nothing.
                [Operator] = IIf(cbItem.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "Transactions.ItemCode " & [Operator] & " '" & cbItem.Text.Replace("'", "''") & "'"
            End If
        End If

        ' AF 1
        If cbAF1.Enabled = True Then
            If Not cbAF1.Text = "" Then
                [Operator] = IIf(cbAF1.Text.Contains("*") = False, "=", "Like")
                ' The AF values are columns of Items, not Transactions, so a transaction matches
                ' only when an Items row with the same ItemCode has the matching AF value.
                Filter &= IIf(Filter = "", "", " AND ") & "EXISTS (SELECT Items.AF1 FROM Items WHERE Items.ItemCode = Transactions.ItemCode AND Items.AF1 " & [Operator] & " '" & cbAF1.Text.Replace("'", "''") & "')"
            End If
        End If

        ' AF 2
        If cbAF2.Enabled = True Then
            If Not cbAF2.Text = "" Then
                [Operator] = IIf(cbAF2.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "EXISTS (SELECT Items.AF2 FROM Items WHERE Items.ItemCode = Transactions.ItemCode AND Items.AF2 " & [Operator] & " '" & cbAF2.Text.Replace("'", "''") & "')"
            End If
        End If

        ' AF 3
        If cbAF3.Enabled = True Then
            If Not cbAF3.Text = "" Then
                [Operator] = IIf(cbAF3.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "EXISTS (SELECT Items.AF3 FROM Items WHERE Items.ItemCode = Transactions.ItemCode AND Items.AF3 " & [Operator] & " '" & cbAF3.Text.Replace("'", "''") & "')"
            End If
        End If

        ' AF 4
        If cbAF4.Enabled = True Then
            If Not cbAF4.Text = "" Then
                [Operator] = IIf(cbAF4.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "EXISTS (SELECT Items.AF4 FROM Items WHERE Items.ItemCode = Transactions.ItemCode AND Items.AF4 " & [Operator] & " '" & cbAF4.Text.Replace("'", "''") & "')"
            End If
        End If

        ' OP ID
        If cbOpID.Enabled = True Then
            If Not cbOpID.Text = "" Then
                [Operator] = IIf(cbOpID.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "Transactions.OperatorCode " & [Operator] & " '" & cbOpID.Text.Replace("'", "''") & "'"
            End If
        End If

        ' Serial No
        If cbSerialNo.Enabled = True Then
            If Not cbSerialNo.Text = "" Then
                [Operator] = IIf(cbSerialNo.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "Transactions.SerialNo " & [Operator] & " '" & cbSerialNo.Text.Replace("'", "''") & "'"
            End If
        End If

        ' LOCATION
        If cbLocation.Enabled = True Then
            If Not cbLocation.Text = "" Then
                [Operator] = IIf(cbLocation.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "Transactions.LocationCode " & [Operator] & " '" & cbLocation.Text.Replace("'", "''") & "'"
            End If
        End If

        ' STATUS
        If cbStatus.Enabled = True Then
            If Not cbStatus.Text = "" Then
                [Operator] = IIf(cbStatus.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "Transactions.StatusCode " & [Operator] & " '" & cbStatus.Text.Replace("'", "''") & "'"
            End If
        End If

        ' Reference
        If cbRef.Enabled = True Then
            If Not cbRef.Text = "" Then
                [Operator] = IIf(cbRef.Text.Contains("*") = False, "=", "Like")
                Filter &= IIf(Filter = "", "", " AND ") & "Transactions.Ref " & [Operator] & " '" & cbRef.Text.Replace("'", "''") & "'"
            End If
        End If

        ' Start Date Start Time
        If dtpStartDate.CustomFormat = CustomDateFormatString Then
            If Filter.Length > 0 Then Filter &= " AND "
            Filter &= "DTS >= '" _
                        & Format(dtpStartDate.Value, "yyyy-MM-dd") _
                        & " " & Format(dtpStartTime.Value, "HH:mm:ss") & "'"
        End If

        ' Finish Date Finish Time
        If dtpFinishDate.CustomFormat = CustomDateFormatString Then
            ' Both ends are inclusive, so a transaction stamped exactly at the finish time is also
            ' deleted.
            If Filter.Length > 0 Then Filter &= " AND "
            Filter &= "DTS <= '" _
                        & Format(dtpFinishDate.Value, "yyyy-MM-dd") _
                        & " " & Format(dtpFinishTime.Value, "HH:mm:ss") & "'"
        End If

        SQL = "DELETE FROM Transactions "
        If Filter.Length > 0 Then
            ' The replace runs over the whole filter, so every asterisk typed into any criterion
            ' becomes the LIKE wildcard "%".
            SQL &= " WHERE " & Filter.Replace("*", "%")
        Else
            ' With no criteria the statement has no WHERE clause and would remove every row, so
            ' the user must confirm twice; answering No to either leaves the dialog open with
            ' nothing deleted.
            If MsgBox("Setting no criteria will DELETE ALL TRANSACTIONS!", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm DELETE") = MsgBoxResult.No Then Exit Sub
            If MsgBox("Continuing will clear ALL transactions from the database." & vbNewLine & vbNewLine & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Transactions") = MsgBoxResult.No Then Exit Sub
        End If

        Dim CountDeleted As Integer = DeleteQuery(SQL)
        ' A result of -1 skips the count message, yet the dialog still closes with OK. For
        ' example, 1 gives "1 record deleted." and 0 gives "0 records deleted."
        If Not CountDeleted = -1 Then
            MsgBox((CountDeleted.ToString & " record" & IIf(CountDeleted = 1, "", "s") & " deleted."), MsgBoxStyle.Information, "Clear Transactions Result")
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub dtpStartDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStartDate.ValueChanged
        ' Any change of value marks the date as chosen by giving it its real format.
        dtpStartDate.CustomFormat = CustomDateFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpFinishDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFinishDate.ValueChanged
        dtpFinishDate.CustomFormat = CustomDateFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpStartTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpStartTime.MouseDown
        ' The first click on a blank start time resets it to midnight so the start bound covers
        ' the whole day; once the time is showing, later clicks keep the chosen value.
        If Not dtpStartTime.CustomFormat = CustomTimeFormatString Then dtpStartTime.Value = dtpStartTime.MinDate & " 00:00:00"
        dtpStartTime.CustomFormat = CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpStartTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpStartTime.ValueChanged
        dtpStartTime.CustomFormat = CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpFinishTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpFinishTime.MouseDown
        ' A blank finish time starts at 23:59:59, so with the inclusive bound the whole finish day
        ' is covered.
        If Not dtpFinishTime.CustomFormat = CustomTimeFormatString Then dtpFinishTime.Value = dtpFinishTime.MinDate & " 23:59:59"
        dtpFinishTime.CustomFormat = CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub dtpFinishTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFinishTime.ValueChanged
        dtpFinishTime.CustomFormat = CustomTimeFormatString
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Function CheckEntry() As Boolean
        ' Exit Function here returns the default False, so any event that fires during Load leaves
        ' OK disabled until Load makes its own final check.
        If mask = True Then Exit Function

        Dim StartDateSelected As Boolean = False
        Dim StartTimeSelected As Boolean = False
        Dim FinishDateSelected As Boolean = False
        Dim FinishTimeSelected As Boolean = False

        If dtpStartDate.CustomFormat = CustomDateFormatString Then StartDateSelected = True
        If dtpStartTime.CustomFormat = CustomTimeFormatString Then StartTimeSelected = True
        If dtpFinishDate.CustomFormat = CustomDateFormatString Then FinishDateSelected = True
        If dtpFinishTime.CustomFormat = CustomTimeFormatString Then FinishTimeSelected = True

        ' The date and time of each bound must be both set or both blank; a half-set bound keeps
        ' OK disabled.
        If StartDateSelected And Not StartTimeSelected Then Return False
        If FinishDateSelected And Not FinishTimeSelected Then Return False
        If StartTimeSelected And Not StartDateSelected Then Return False
        If FinishTimeSelected And Not FinishDateSelected Then Return False

        If StartDateSelected And StartTimeSelected And FinishDateSelected And FinishTimeSelected Then
            ' Built like the DTS filter text. For example, 14:30:05 is written as "14:30:05"
            ' after the yyyy-MM-dd date.
            Dim StartDTS As Date = Format(dtpStartDate.Value, "yyyy-MM-dd") & " " & Format(dtpStartTime.Value, "HH:mm:ss")
            ' For example, a start of 10:00:00 and a finish of 09:59:59 on the same day differ by
            ' -1 second and disable OK, while equal values give 0 and pass.
            Dim FinishDTS As Date = Format(dtpFinishDate.Value, "yyyy-MM-dd") & " " & Format(dtpFinishTime.Value, "HH:mm:ss")
            ' Ensure finish is not earlier than start
            If DateDiff(DateInterval.Second, StartDTS, FinishDTS) < 0 Then Return False
        End If

        Return True
    End Function

    Private Sub btnClearStartDTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearStartDTS.Click
        ' The start date and start time are blanked together, so the start bound adds no filter
        ' and the pair passes CheckEntry again.
        dtpStartDate.CustomFormat = " "
        dtpStartDate.Format = DateTimePickerFormat.Custom
        dtpStartTime.CustomFormat = " "
        dtpStartTime.Format = DateTimePickerFormat.Custom
        btnOK.Enabled = CheckEntry()
    End Sub

    Private Sub btnClearFinishDTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearFinishDTS.Click
        ' The finish date and finish time are blanked as a pair, so no upper bound is applied and
        ' the finish rules in CheckEntry are met.
        dtpFinishDate.CustomFormat = " "
        dtpFinishDate.Format = DateTimePickerFormat.Custom
        dtpFinishTime.CustomFormat = " "
        dtpFinishTime.Format = DateTimePickerFormat.Custom
        btnOK.Enabled = CheckEntry()
    End Sub

End Class
