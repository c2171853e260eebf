''' <summary>
''' Shows the progress of an import, export or print run; Cancel sets ProcessingAbort, which the
''' running loop checks.
''' </summary>
Public Class frmProgress

    Public Sub New()
        InitializeComponent()
        ProcessingAbort = False
    End Sub

    Public WriteOnly Property msg() As String
        Set(ByVal value As String)
            lblMessage.Text = value
            lblMessage.Refresh()
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ProcessingAbort = True
    End Sub
End Class
