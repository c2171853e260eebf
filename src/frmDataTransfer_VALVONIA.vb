''' <summary>
''' Downloads the transactions held by the VALVONIA collector; the download shows its progress
''' through Message, Info and pb1.
''' </summary>
Public Class frmDataTransfer_VALVONIA

    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            lblMessage.Text = value
            ' Repaints at once, as the download runs on the UI thread from btnStart_Click and
            ' would otherwise show only its final text.
            lblMessage.Refresh()
        End Set
    End Property

    Public Property Info() As String
        Get
            Return lblInfo.Text
        End Get
        Set(ByVal value As String)
            lblInfo.Text = value
            lblInfo.Refresh()
        End Set
    End Property

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' Disabled for the synchronous download so it cannot be started a second time.
        btnStart.Enabled = False
        Hourglass(True)
        DoVALVONIAComms(Me)
        Hourglass(False)
        btnStart.Enabled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CommsAbort = True
        Me.Close()
    End Sub
End Class
