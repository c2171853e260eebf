''' <summary>
''' Dialog for adding or editing one status record, used the same way as the operator dialog: the
''' caller fills Info, including opmode, before showing the form. Load sets the caption and fills
''' the boxes from Info. OK stores the trimmed entries back into Info with DialogResult.OK, and
''' Cancel returns DialogResult.Cancel. IDX is carried through unchanged, and title-bar dragging is
''' blocked in WndProc.
''' </summary>
Public Class frmAddEditStatus

    Public Info As infostructure   ' data variable(s)

    ' used to stop the form from being moved with the mouse
    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2
    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        If m.Msg = WM_NCHITTEST Then
            ' Turning the caption hit result (2) into 0 means the mouse cannot move the window by
            ' its title bar.
            If m.Result.ToInt32 = HTCAPTION Then m.Result = New System.IntPtr(0)
        End If
    End Sub

#Region "structures"
    Structure infostructure
        Dim opmode As Common.mode
        Dim IDX As String
        Dim StatusCode As String
        Dim Description As String
    End Structure
#End Region

#Region "functions"
    ' load form
    Private Sub frmAddEditStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When opmode is neither ADD nor EDIT, the caption and the text boxes keep their
        ' design-time values.
        Select Case Info.opmode
            Case Common.mode.ADD
                Me.Text = "ADD Status"
                tbStatusCode.Text = ""
                tbDescription.Text = ""
            Case Common.mode.EDIT
                Me.Text = "EDIT Status"
                tbStatusCode.Text = Info.StatusCode
                tbDescription.Text = Info.Description
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' validate and save entries here
        Info.StatusCode = tbStatusCode.Text.Trim
        ' A description that trims to empty is stored as is; only the status code gates OK.
        Info.Description = tbDescription.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub MyTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbStatusCode.TextChanged
        ' Only the status code box is watched, because the description has no effect on whether OK
        ' is allowed.
        btnOk.Enabled = tbStatusCode.Text.Trim.Length <> 0
    End Sub

#End Region

End Class
