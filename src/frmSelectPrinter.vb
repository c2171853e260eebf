''' <summary>
''' Lists the installed printers in cbPrinter and preselects config.BLP_LastPrinterUsed on load;
''' PrinterName returns whatever text the combo shows.
''' </summary>
Public Class frmSelectPrinter

    Public ReadOnly Property PrinterName() As String
        Get
            Return cbPrinter.Text
        End Get
    End Property

    Private Sub frmSelectPrinter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbPrinter.Items.Clear()
        For Each p As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cbPrinter.Items.Add(p)
        Next
        cbPrinter.Text = config.BLP_LastPrinterUsed
    End Sub

End Class
