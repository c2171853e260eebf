''' <summary>
''' Shows the current licence state: product name, release code, an expiry date coloured by days
''' remaining, and a list of modules whose status comes from bit flags in
''' Licence.LicenceInfo.Modules. PopulateDetails builds all of this on load and again whenever the
''' new-release-code dialog returns OK. Because it runs more than once, it clears the list's items
''' and columns before rebuilding them. Column widths are fixed at a three-quarter and one-quarter
''' split, and user resizing is cancelled.
''' </summary>
Public Class frmLicence

#Region " Form Events "

    Private Sub frmLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateDetails()
    End Sub

#End Region

#Region " Form Functions "

    Private Sub PopulateDetails()
        lblTitle.Text = Application.ProductName
        ' A blank typed release code is shown as DEMO.
        lblReleaseCode.Text = IIf(Licence.LicenceInfo.TypedReleaseCode = "", "DEMO", Licence.LicenceInfo.TypedReleaseCode)
        ' The check compares formatted text, so an expiry of 31/12/2099 at any time of day
        ' displays as Never.
        lblExpiryDate.Text = IIf(Format(Licence.LicenceInfo.ExpiryDate, "dd/MM/yyyy") = "31/12/2099", "Never", Format(Licence.LicenceInfo.ExpiryDate, "dd/MM/yyyy"))

        Dim days As Integer = DateDiff(DateInterval.Day, Now, Licence.LicenceInfo.ExpiryDate)
        ' A negative day count means expired and shows red, 0 to 14 days shows orange, and
        ' anything later shows pale green. For example, an expiry 10 days away gives orange.
        lblExpiryDate.BackColor = IIf(days < 0, Color.Red, IIf(days < 15 And days >= 0, Color.Orange, Color.PaleGreen))
        lblExpiryDate.ForeColor = IIf(lblExpiryDate.BackColor = Color.Red, Color.White, Color.Black)

        With lvModules
            .Items.Clear()
            .Columns.Clear()
            .View = View.Details
            ' With a width of 400, iWidth is 100, so the columns get 300 and 100.
            Dim iWidth As Integer = .Width / 4
            .Columns.Add("Description", iWidth * 3, HorizontalAlignment.Left)
            .Columns.Add("Status", iWidth, HorizontalAlignment.Center)

            Dim lvi As ListViewItem
            ' Bit &H1 only chooses between the single-user and multi-user labels, and both are
            ' listed as Enabled.
            If (Licence.LicenceInfo.Modules And &H1) <> &H1 Then
                lvi = New ListViewItem("Single User")
                lvi.SubItems.Add("Enabled")
                .Items.Add(lvi)
            Else
                lvi = New ListViewItem("Multi User")
                lvi.SubItems.Add("Enabled")
                .Items.Add(lvi)
            End If

            lvi = New ListViewItem("Read Only")
            If (Licence.LicenceInfo.Modules And &H10) = &H10 Then
                lvi.SubItems.Add("Enabled")
            Else
                lvi.SubItems.Add("Disabled")
            End If
            .Items.Add(lvi)

            lvi = New ListViewItem("VALVONIA Licence Validation")
            If (Licence.LicenceInfo.Modules And &H40) = &H40 Then
                lvi.SubItems.Add("Enabled")
            Else
                lvi.SubItems.Add("Disabled")
            End If
            .Items.Add(lvi)

            For Each lviModule As ListViewItem In .Items
                ' Without this, the sub-item ForeColor set below would be ignored in favour of the
                ' item's style.
                lviModule.UseItemStyleForSubItems = False
                If lviModule.SubItems.Count > 0 Then
                    ' SubItems(1) is the Status column. Its text decides green or red.
                    lviModule.SubItems(1).ForeColor = IIf(lviModule.SubItems(1).Text.Contains("Enabled"), Color.Green, Color.Red)
                End If
            Next
        End With
    End Sub

#End Region

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim frmNewRC As New frmNewReleaseCode
        If frmNewRC.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'Licence approved
            PopulateDetails()
        End If

        frmNewRC.Close()
        frmNewRC.Dispose()
        frmNewRC = Nothing
    End Sub

    Private Sub lvModules_ColumnWidthChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lvModules.ColumnWidthChanging
        'Don't let them change a column width
        e.Cancel = True
        ' Resets the width to the same quarter split used when building the columns.
        e.NewWidth = IIf(e.ColumnIndex = 0, (lvModules.Width / 4) * 3, lvModules.Width / 4)
    End Sub
End Class
