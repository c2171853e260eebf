''' <summary>
''' Dialog for adding or editing one operator: the caller sets the public Info structure, including
''' opmode, before showing the form, then reads Info back after it closes. Load chooses the caption
''' and fills the text boxes from Info, OK copies the trimmed entries back into Info and closes with
''' DialogResult.OK, and Cancel closes with DialogResult.Cancel. IDX passes through untouched. The
''' WndProc override keeps the window from being dragged by its title bar.
''' </summary>
Public Class frmAddEditOperators

    Public Info As infostructure   ' data variable(s)

    ' used to stop the form from being moved with the mouse
    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2
    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        ' The default handling runs first, so the hit-test result is known before it is changed.
        If m.Msg = WM_NCHITTEST Then
            ' HTCAPTION (2) means the cursor is over the title bar, and replacing it with 0
            ' reports no hit, so a drag never starts.
            If m.Result.ToInt32 = HTCAPTION Then m.Result = New System.IntPtr(0)
        End If
    End Sub

#Region "structures"
    Structure infostructure
        Dim opmode As Common.mode
        Dim IDX As String
        Dim OperatorCode As String
        Dim Description As String
    End Structure
#End Region

#Region "functions"
    ' load form
    Private Sub frmAddEditOperators_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any other opmode value leaves the caption and boxes as they were designed.
        Select Case Info.opmode
            Case Common.mode.ADD
                Me.Text = "ADD Operator"
                tbOperatorCode.Text = ""
                tbDescription.Text = ""
            Case Common.mode.EDIT
                Me.Text = "EDIT Operator"
                tbOperatorCode.Text = Info.OperatorCode
                tbDescription.Text = Info.Description
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' validate and save entries here
        Info.OperatorCode = tbOperatorCode.Text.Trim
        Info.Description = tbDescription.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub MyTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOperatorCode.TextChanged, tbDescription.TextChanged
        ' Trimming here matches the trim on OK, so a code of only spaces such as "  " counts as
        ' length 0 and keeps OK disabled.
        btnOk.Enabled = tbOperatorCode.Text.Trim.Length <> 0
    End Sub

#End Region

End Class
