''' <summary>
''' Dialog that deletes rows from the Items table, filtered by an item code and four extra fields
''' picked in combo boxes. Load opens the database, labels the extra fields from config and fills
''' the combos. OK joins the enabled, non-empty combos into a WHERE clause and passes the DELETE to
''' DBStuff.DeleteQuery. The window cannot be dragged by its caption.
''' </summary>
Public Class frmClearItems

    ''' <summary>
    ''' Set True only for the span of Load while the combos are filled.
    ''' </summary>
    Private mask As Boolean = False
    ''' <summary>
    ''' Standard Windows message number for the non-client hit test.
    ''' </summary>
    Private WM_NCHITTEST As Integer = 132
    Private HTCAPTION As Integer = 2

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            ' When the default hit test reports the caption, the result becomes 0, so a press on
            ' the title bar no longer starts a drag and the dialog stays where it is.
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0)
            End If
        End If
    End Sub

    Private Sub frmClearItems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mask = True
        ' If the database cannot be opened, the form closes and none of the combos are filled.
        If Not OpenDB() Then
            Me.Close()
            Exit Sub
        End If
        Me.Text = "Clear Items..."
        ' A blank or all-space config name falls back to the default label, for example "  " shows
        ' "AF1".
        lblAF1.Text = IIf(config.AF1.Trim <> "", config.AF1.Trim, "AF1")
        lblAF2.Text = IIf(config.AF2.Trim <> "", config.AF2.Trim, "AF2")
        lblAF3.Text = IIf(config.AF3.Trim <> "", config.AF3.Trim, "AF3")
        lblAF4.Text = IIf(config.AF4.Trim <> "", config.AF4.Trim, "AF4")
        LoadCombo(cbItem, "", "Items")
        LoadCombo(cbAF1, "", "")
        LoadCombo(cbAF2, "", "")
        LoadCombo(cbAF3, "", "")
        LoadCombo(cbAF4, "", "")
        mask = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim criteria As String = ""
        Dim Oper As String = ""
        With cbItem
            If .Enabled AndAlso .Text <> "" Then
                ' A "*" switches the test to Like; for example "AB*" becomes Items.ItemCode Like
                ' 'AB%' after the swap below.
                Oper = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                ' Doubling quotes keeps a value such as O'Neil inside the literal as 'O''Neil'.
                criteria &= "Items.ItemCode " & Oper & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With
        With cbAF1
            If .Enabled AndAlso .Text <> "" Then
                Oper = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Items.AF1 " & Oper & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With
        With cbAF2
            If .Enabled AndAlso .Text <> "" Then
                Oper = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Items.AF2 " & Oper & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With
        With cbAF3
            If .Enabled AndAlso .Text <> "" Then
                Oper = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Items.AF3 " & Oper & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With
        With cbAF4
            If .Enabled AndAlso .Text <> "" Then
                Oper = IIf(Not .Text.Contains("*"), "=", "Like")
                If criteria <> "" Then criteria &= " AND "
                criteria &= "Items.AF4 " & Oper & " '" & .Text.Replace("'", "''") & "'"
            End If
        End With
        Dim DeleteQuery As String = "DELETE FROM Items "
        If criteria.Length > 0 Then
            ' The replace runs over the whole clause, so a "*" in any value becomes the SQL
            ' wildcard "%".
            DeleteQuery &= " WHERE " & criteria.Replace("*", "%")
        Else
            ' With no criteria every row would be deleted, so the user must confirm twice.
            If MsgBox("Setting no criteria will DELETE ALL ITEMS!", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Confirm DELETE") = MsgBoxResult.No Then
                Exit Sub
            Else
                If MsgBox("Continuing will clear ALL items from the database." & vbCrLf & _
                          vbCrLf & _
                          "Are you absolutely sure ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Clear ALL Items") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        End If
        Dim rows As Integer = DBStuff.DeleteQuery(DeleteQuery)
        ' A result of -1 shows no count, but the dialog still returns OK.
        If (rows <> -1) Then
            MsgBox(rows.ToString & " record" & IIf(rows = 1, "", "s") & " deleted.", MsgBoxStyle.Information, "Clear Items Result")
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
