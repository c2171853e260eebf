' A modal dialog that edits one transaction held in the public Info structure. The caller sets
' Info, including opmode, before showing it. Load fills six combo boxes and either blanks them
' (ADD) or prefills them from Info (EDIT). OK writes the trimmed texts and a combined date-time
' back to Info. Each picker's CustomFormat doubles as a "has a value" flag: a single space shows
' it blank, and the real format string marks it filled. Every input change reruns CheckEntry to
' enable OK, and the mask field holds that off while Load runs.
Imports System.Windows.Forms
Public Class frmAddEditTransactions
    Public Info As infostructure
    Private CustomDateFormatString As String = "dd/MM/yyyy"
    Private CustomTimeFormatString As String = "HH:mm:ss"
    Private mask As Boolean = False

    ''' <summary>
    ''' Win32 non-client hit-test message and the caption hit code it can return.
    ''' </summary>
    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2

    ''' <summary>
    ''' After default handling, a hit on the caption is reported as 0 (nowhere), so the window
    ''' cannot be dragged by its title bar.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then m.Result = New IntPtr(0)
        End If
    End Sub

    ''' <summary>
    ''' A DTS of Nothing, which is DateTime.MinValue, means no timestamp, and btnOk_Click writes
    ''' that value when the pickers are not both filled.
    ''' </summary>
    Public Structure infostructure
        Dim opmode As Common.mode
        Dim IDX As String
        Dim recIDX As String
        Dim OpID As String
        Dim SerialNo As String
        Dim Ref As String
        Dim LocationCode As String
        Dim ItemCode As String
        Dim StatusCode As String
        Dim DTS As DateTime
    End Structure

    Private Sub frmAddEditTransactions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading combos and assigning their texts raises TextChanged, and while mask is True
        ' CheckEntry returns at once with its default False.
        mask = True
        DBStuff.LoadCombo(cbOpID, "", "")
        DBStuff.LoadCombo(cbSerialNo, "", "")
        DBStuff.LoadCombo(cbRef, "", "")
        DBStuff.LoadCombo(cbLocation, "", "")
        DBStuff.LoadCombo(cbItem, "", "")
        DBStuff.LoadCombo(cbStatus, "", "")

        ' Any mode other than ADD or EDIT leaves the controls as loaded, with no title change.
        Select Case Info.opmode
            Case Common.mode.ADD
                Me.Text = "ADD Transaction"
                Me.cbOpID.Text = ""
                Me.cbSerialNo.Text = ""
                Me.cbRef.Text = ""
                Me.cbLocation.Text = ""
                Me.cbItem.Text = ""
                Me.cbStatus.Text = ""
                With Me.dtpDate
                    .CustomFormat = " "
                    .Format = DateTimePickerFormat.Custom
                End With
                With Me.dtpTime
                    .CustomFormat = " "
                    .Format = DateTimePickerFormat.Custom
                End With
            Case Common.mode.EDIT
                Me.Text = "EDIT Transaction"
                Me.cbOpID.Text = Info.OpID
                Me.cbRef.Text = Info.Ref
                Me.cbSerialNo.Text = Info.SerialNo
                Me.cbLocation.Text = Info.LocationCode
                Me.cbItem.Text = Info.ItemCode
                Me.cbStatus.Text = Info.StatusCode
                With Me.dtpDate
                    ' Comparing a DateTime with Nothing tests for DateTime.MinValue, the "no
                    ' timestamp" value.
                    If Info.DTS = Nothing Then
                        .CustomFormat = " "
                        .Format = DateTimePickerFormat.Custom
                    Else
                        .CustomFormat = ""
                        .Format = DateTimePickerFormat.[Short]
                        .Value = Info.DTS
                    End If
                End With
                With Me.dtpTime
                    If Info.DTS = Nothing Then
                        .CustomFormat = " "
                        .Format = DateTimePickerFormat.Custom
                    Else
                        .CustomFormat = ""
                        .Format = DateTimePickerFormat.Time
                        .Value = Info.DTS
                    End If
                End With
        End Select
        mask = False
        ' The one real validation after loading, now that mask is cleared.
        btnOk.Enabled = CheckEntry()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Info.OpID = cbOpID.Text.Trim()
        Info.SerialNo = cbSerialNo.Text.Trim()
        Info.Ref = cbRef.Text.Trim()
        Info.LocationCode = cbLocation.Text.Trim()
        Info.ItemCode = cbItem.Text.Trim()
        Info.StatusCode = cbStatus.Text.Trim()
        ' A timestamp is built only when both pickers carry their real format strings. The date
        ' part of dtpDate and the time part of dtpTime are joined as "yyyy-MM-dd HH:mm:ss" and
        ' parsed by CDate, so any date stored in dtpTime is discarded.
        If Me.dtpDate.CustomFormat = CustomDateFormatString And Me.dtpTime.CustomFormat = CustomTimeFormatString Then
            Info.DTS = CDate((Format(Me.dtpDate.Value, "yyyy-MM-dd") + " " + Format(Me.dtpTime.Value, "HH:mm:ss")))
        Else
            Info.DTS = DateTime.MinValue
        End If
        ' Setting DialogResult closes the modal dialog, and the caller then reads Info.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub MyTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOpID.TextChanged, cbSerialNo.TextChanged, cbRef.TextChanged, cbLocation.TextChanged, cbItem.TextChanged, cbStatus.TextChanged
        btnOk.Enabled = CheckEntry()
    End Sub

    Private Sub dtpDate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpDate.MouseDown
        ' The first click on a blank picker seeds today's date with no time before the format is
        ' switched on, while later clicks keep the chosen value.
        If Me.dtpDate.CustomFormat <> CustomDateFormatString Then
            With Me.dtpDate
                .Value = CDate(Format(Now(), "yyyy-MM-dd"))
            End With
        End If
        Me.dtpDate.CustomFormat = CustomDateFormatString
        btnOk.Enabled = CheckEntry()
    End Sub

    Private Sub dtpDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        ' Any value change marks the picker as filled.
        Me.dtpDate.CustomFormat = CustomDateFormatString
        btnOk.Enabled = CheckEntry()
    End Sub

    Private Sub dtpTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpTime.MouseDown
        If Me.dtpTime.CustomFormat <> CustomTimeFormatString Then
            With Me.dtpTime
                ' Seeds the picker's MinDate with the current time, since only the time part is
                ' later used by btnOk_Click.
                .Value = CDate(.MinDate & Space(1) & Format(Now(), "HH:mm:ss"))
            End With
        End If
        Me.dtpTime.CustomFormat = CustomTimeFormatString
        btnOk.Enabled = CheckEntry()
    End Sub

    Private Sub dtpTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpTime.ValueChanged
        Me.dtpTime.CustomFormat = CustomTimeFormatString
        btnOk.Enabled = CheckEntry()
    End Sub

    Private Function CheckEntry() As Boolean
        ' Exit Function returns False here, and Load recomputes once mask is cleared.
        If mask Then Exit Function
        Dim dfmt As Boolean = False
        Dim tfmt As Boolean = False
        ' The flags come from CustomFormat rather than Value, because a picker always holds some
        ' value. Of the four flag pairs, only both True passes on to the Item check.
        If Me.dtpDate.CustomFormat = CustomDateFormatString Then dfmt = True
        If Me.dtpTime.CustomFormat = CustomTimeFormatString Then tfmt = True
        'either both are populated or both are null
        If dfmt = True And tfmt = False Then Return False
        If tfmt = True And dfmt = False Then Return False
        'Date and Time can't be both null
        If dfmt = False And tfmt = False Then Return False

        If cbItem.Text.Trim.Length = 0 Then Return False '[Item] must be populated
        Return True
    End Function

    Private Sub btnDTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDTS.Click
        ' Both pickers return to the single-space format, which CheckEntry reads as unset, so OK
        ' stays disabled until date and time are both picked again.
        dtpDate.Value = Now()
        dtpDate.CustomFormat = " "
        dtpDate.Format = DateTimePickerFormat.Custom
        dtpTime.CustomFormat = " "
        dtpTime.Format = DateTimePickerFormat.Custom
        btnOk.Enabled = CheckEntry()
    End Sub
End Class
