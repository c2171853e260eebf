''' <summary>
''' Asks for the reference stored with every transaction of a download. Cancel aborts the
''' download.
''' </summary>
Public Class frmAutoEntry

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        DL.Reference = tbReference.Text.Trim
    End Sub
End Class
