''' <summary>
''' Modal dialog for adding or editing one location, exchanging data through the public Info
''' structure. The caller sets the mode and, for edits, the current code and description. After the
''' dialog closes with OK, the caller reads the trimmed values back from Info. Cancel leaves Info
''' unchanged, and IDX is carried through untouched.
''' </summary>
Public Class frmAddEditLocations

    Public Structure infostructure
        Public opmode As Common.mode
        Public IDX As String
        Public LocationCode As String
        Public Description As String
    End Structure

    Public Info As infostructure

    Private WM_NCHITTEST As Integer = &H84
    Private HTCAPTION As Integer = 2

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)

        ' After default processing, a caption hit is turned into 0 so the title bar no longer
        ' drags the window.
        If m.Msg = WM_NCHITTEST Then
            If m.Result.ToInt32 = HTCAPTION Then
                m.Result = New IntPtr(0)
            End If
        End If
    End Sub

    Private Sub frmAddEditLocations_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Mode values other than ADD and EDIT leave the title and boxes as designed.
        Select Case Info.opmode
            Case Common.mode.ADD
                Me.Text = "ADD Location"
                tbLocationCode.Text = ""
                tbDescription.Text = ""
            Case Common.mode.EDIT
                Me.Text = "EDIT Location"
                tbLocationCode.Text = Info.LocationCode
                tbDescription.Text = Info.Description
        End Select

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Trimmed before storing, so stray spaces never reach the caller.
        Info.LocationCode = tbLocationCode.Text.Trim
        Info.Description = tbDescription.Text.Trim
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub MyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLocationCode.TextChanged
        ' OK is disabled while the code is empty or only spaces.
        btnOk.Enabled = tbLocationCode.Text.Trim.Length <> 0
    End Sub
End Class
