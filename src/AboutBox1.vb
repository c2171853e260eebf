''' <summary>
''' About dialog that shows the application title, version, build date and licence edition over a
''' background picture, with links for web and mail that close the dialog once launched. Every child
''' label and the progress box are reparented onto PictureBox1 at load. TickerTimer scrolls
''' lblTicker leftwards in a loop. ProgressTimer counts up in pbPictureBox.Tag, and the Paint
''' handler turns that count into a filled bar and percentage. Timer1 is switched off by its own
''' first tick, by clicks on the form or picture, or when the count passes 100.
''' </summary>
Public NotInheritable Class AboutBox1


    Private TickerText As String = "Thank you for using the freeware version of " & My.Application.Info.Title & ".  If you require a tailored version, please contact us."

    Private Sub AboutBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        On Error Resume Next

        Timer1.Enabled = False
    End Sub

    Private Sub AboutBox1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set the title of the form.
        On Error Resume Next
        Dim ApplicationTitle As String
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)
        ' Initialize all of the text displayed on the About Box.
        ' makes the label transparent within the parent
        lblApplicationTitle.Parent = PictureBox1
        lblVersion.Parent = PictureBox1
        lblAddress.Parent = PictureBox1
        lblPhone.Parent = PictureBox1
        Linkemail.Parent = PictureBox1
        LinkWeb.Parent = PictureBox1
        lblTicker.Parent = PictureBox1
        pbPictureBox.Parent = PictureBox1

        ' Build date

        Dim strbuild As String = "Build : " & Format(FileDateTime(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".EXE"), "dd/MM/yyyy")
        ' Errors resume here, so if the executable's timestamp cannot be read, Err is still set
        ' and the build text falls back to the IDE marker.
        If Err.Number <> 0 Then
            strbuild = "Build : <IDE>"
        End If

        ' Bit 1 of the licence modules decides the edition: Modules = 3 gives Multi User and
        ' Modules = 2 gives Single User.
        If (Licence.LicenceInfo.Modules And 1) <> 1 Then
            ApplicationTitle &= " - Single User"
        Else
            ApplicationTitle &= " - Multi User"

        End If

        lblApplicationTitle.Text = ApplicationTitle
        lblVersion.Text = String.Format("Version : {0}", My.Application.Info.Version.ToString()) & Space(3) & strbuild
        ' The demo suffix is added after the edition, giving a title such as "App - Single User -
        ' DEMO".
        If Licence.LicenceInfo.Demo Then
            lblApplicationTitle.Text &= " - DEMO"

        End If

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        On Error Resume Next
        System.Diagnostics.Process.Start("www.vendor.example")

    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        On Error Resume Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Timer1 disables itself on its first tick, so its interval marks a single period.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        On Error Resume Next
        Timer1.Enabled = False
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        On Error Resume Next
        Timer1.Enabled = False
    End Sub

    Private Sub Linkemail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Linkemail.LinkClicked
        On Error Resume Next
        ' The mail subject is built from the application title, and the form closes right after
        ' the mail client is started.
        System.Diagnostics.Process.Start("mailto:sales@vendor.example?SUBJECT=" & My.Application.Info.Title & " link enquiry")
        Me.Close()
    End Sub

    Private Sub LinkWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkWeb.LinkClicked
        On Error Resume Next
        System.Diagnostics.Process.Start("http://www.vendor.example")
        Me.Close()
    End Sub

    Private Sub Linkemail_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkemail.MouseEnter
        On Error Resume Next
        Linkemail.LinkColor = Color.Blue

    End Sub

    Private Sub Linkemail_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkemail.MouseLeave
        On Error Resume Next
        Linkemail.LinkColor = Color.Black

    End Sub

    Private Sub LinkWeb_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkWeb.MouseEnter
        On Error Resume Next
        LinkWeb.LinkColor = Color.Blue

    End Sub

    Private Sub LinkWeb_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkWeb.MouseLeave
        On Error Resume Next
        LinkWeb.LinkColor = Color.Black

    End Sub

    Private Sub AboutBox1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        On Error Resume Next
        PictureBox1.Focus()

    End Sub


    Private Sub TickerTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TickerTimer.Tick
        On Error Resume Next
        ' The label moves one pixel per tick.
        lblTicker.Left -= 1
        ' The label wraps only once it is fully off the left edge: with Width 200, Left -201 gives
        ' -1, so it restarts at PictureBox1's right edge.
        If lblTicker.Left + lblTicker.Width < 0 Then
            lblTicker.Left = PictureBox1.Width

        End If

    End Sub

    Private Sub ProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        On Error Resume Next
        ProgressTimer.Enabled = False
        ' The step interval comes from Timer1's period: with Timer1.Interval 3000, 3000 / 100 - 5
        ' = 25 ms, so 100 steps take about 2500 ms.
        ProgressTimer.Interval = Timer1.Interval / 100 - 5
        ProgressTimer.Enabled = True
        ' Val of an empty Tag is 0, so the first tick stores 1, and the box is repainted at once
        ' to show the new count.
        pbPictureBox.Tag = Val(pbPictureBox.Tag) + 1
        pbPictureBox.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub pbPictureBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbPictureBox.Paint
        Dim percent As Double
        Try
            If IsNothing(pbPictureBox.Tag) Then
                percent = 0
            Else
                ' A Tag that does not parse as a number is caught below, and the paint then ends
                ' without drawing anything.
                percent = Double.Parse(pbPictureBox.Tag)
                If percent < 0 Then percent = 0
                ' The shown value is capped at 100, while ProgressTimer keeps raising the Tag
                ' count.
                If percent > 100 Then
                    percent = 100
                    ' disable the progressing timer when finished
                    Timer1.Enabled = False
                End If

            End If
        Catch ex As Exception
            Return
        End Try
        Dim intsize As Integer
        ' The bar width scales with the percentage: a 150 pixel box at 40 percent fills 60 pixels.
        intsize = pbPictureBox.Width * (percent) / 100
        ' paint the progress part

        Dim g As Graphics = e.Graphics
        Dim drawBrush As SolidBrush = New SolidBrush(pbPictureBox.BackColor)
        g.FillRectangle(Brushes.LightSkyBlue, 0, 0, intsize, pbPictureBox.Height)
        ' The rest of the box is painted in the back colour, which clears the fill left by an
        ' earlier, wider paint.
        g.FillRectangle(drawBrush, intsize + 1, 0, pbPictureBox.Width, pbPictureBox.Height)
        ' Draw the percentage of progress
        Static sF As StringFormat = New StringFormat
        sF.Alignment = StringAlignment.Center
        sF.LineAlignment = StringAlignment.Center
        g.DrawString(percent.ToString() & "%", pbPictureBox.Font, Brushes.Black, New RectangleF(0, 0, pbPictureBox.Width, pbPictureBox.Height), sF)

        ' Only the brush made here is disposed, because the shared Brushes objects must not be.
        drawBrush.Dispose()
    End Sub
End Class
