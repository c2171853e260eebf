''' <summary>
''' Modal dialog for adding or editing one item, exchanging data through the public Info structure.
''' The caller sets the mode (and, for edits, the current values) before showing it. Load copies
''' those values into the boxes and names the four extra fields from configuration. OK writes the
''' trimmed box contents back into Info for the caller to read after the dialog closes. Cancel
''' leaves Info as it was, and IDX is carried through untouched.
''' </summary>
Public Class frmAddEditItems

    Public Structure infostructure
        Public opmode As Common.mode
        Public IDX As String
        Public ItemCode As String
        Public Description As String
        Public AF1 As String
        Public AF2 As String
        Public AF3 As String
        Public AF4 As String
    End Structure

    Public Info As infostructure

    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)

        ' The default procedure reports a title-bar hit as HTCAPTION (2); rewriting it to 0
        ' (HTNOWHERE) stops the user from dragging the dialog by its caption.
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each extra-field label shows the configured name when that name is non-blank after trimming,
    ''' otherwise the fixed fallback such as "AF1".
    ''' </summary>
    Private Sub frmAddEditItems_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' AF1~4
        lblAF1.Text = IIf((Common.config.AF1.Trim <> ""), Common.config.AF1.Trim, "AF1")
        lblAF2.Text = IIf((Common.config.AF2.Trim <> ""), Common.config.AF2.Trim, "AF2")
        lblAF3.Text = IIf((Common.config.AF3.Trim <> ""), Common.config.AF3.Trim, "AF3")
        lblAF4.Text = IIf((Common.config.AF4.Trim <> ""), Common.config.AF4.Trim, "AF4")

        ' ADD clears only the code and description, leaving the AF boxes with their designer
        ' contents; any other mode value changes neither the title nor the boxes.
        Select Case Info.opmode
            Case Common.mode.ADD
                Me.Text = "ADD Item"
                tbItemCode.Text = ""
                tbDescription.Text = ""

            Case Common.mode.EDIT
                Me.Text = "EDIT Item"
                tbItemCode.Text = Info.ItemCode
                tbDescription.Text = Info.Description
                tbAF1.Text = Info.AF1
                tbAF2.Text = Info.AF2
                tbAF3.Text = Info.AF3
                tbAF4.Text = Info.AF4

        End Select


    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Values are trimmed before storage, so surrounding spaces never reach Info; setting
        ' DialogResult then closes the modally shown form.
        Info.ItemCode = tbItemCode.Text.Trim
        Info.Description = tbDescription.Text.Trim
        Info.AF1 = tbAF1.Text.Trim
        Info.AF2 = tbAF2.Text.Trim
        Info.AF3 = tbAF3.Text.Trim
        Info.AF4 = tbAF4.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub MyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbItemCode.TextChanged
        ' OK is disabled whenever the code text is empty or only spaces.
        btnOk.Enabled = tbItemCode.Text.Trim.Length <> 0
    End Sub
End Class
