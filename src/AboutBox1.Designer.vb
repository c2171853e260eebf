<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBox1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblApplicationTitle = New System.Windows.Forms.Label
        Me.cmdContinue = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblPhone = New System.Windows.Forms.Label
        Me.LinkWeb = New System.Windows.Forms.LinkLabel
        Me.Linkemail = New System.Windows.Forms.LinkLabel
        Me.TickerTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblTicker = New System.Windows.Forms.Label
        Me.ProgressTimer = New System.Windows.Forms.Timer(Me.components)
        Me.pbPictureBox = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(0, 2)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(777, 441)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Location = New System.Drawing.Point(44, 196)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(688, 48)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblVersion.Location = New System.Drawing.Point(8, 323)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(335, 17)
        Me.lblVersion.TabIndex = 7
        Me.lblVersion.Text = "Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblApplicationTitle
        '
        Me.lblApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplicationTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblApplicationTitle.Location = New System.Drawing.Point(8, 295)
        Me.lblApplicationTitle.Name = "lblApplicationTitle"
        Me.lblApplicationTitle.Size = New System.Drawing.Size(335, 23)
        Me.lblApplicationTitle.TabIndex = 6
        Me.lblApplicationTitle.Text = "Application Title"
        Me.lblApplicationTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdContinue
        '
        Me.cmdContinue.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdContinue.Location = New System.Drawing.Point(583, 136)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.Size = New System.Drawing.Size(170, 40)
        Me.cmdContinue.TabIndex = 10
        Me.cmdContinue.Text = "Continue"
        Me.cmdContinue.UseVisualStyleBackColor = False
        Me.cmdContinue.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'lblAddress
        '
        Me.lblAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblAddress.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(44, 382)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(689, 26)
        Me.lblAddress.TabIndex = 11
        Me.lblAddress.Text = "1 Sample Street, Sampletown, Sampleshire. AB1 2CD"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhone
        '
        Me.lblPhone.BackColor = System.Drawing.Color.Transparent
        Me.lblPhone.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhone.Location = New System.Drawing.Point(12, 408)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(302, 26)
        Me.lblPhone.TabIndex = 12
        Me.lblPhone.Text = "Tel: 01632 960000   Fax: 01632 960001"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkWeb
        '
        Me.LinkWeb.BackColor = System.Drawing.Color.Transparent
        Me.LinkWeb.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkWeb.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkWeb.LinkColor = System.Drawing.Color.Black
        Me.LinkWeb.Location = New System.Drawing.Point(535, 408)
        Me.LinkWeb.Name = "LinkWeb"
        Me.LinkWeb.Size = New System.Drawing.Size(230, 26)
        Me.LinkWeb.TabIndex = 13
        Me.LinkWeb.TabStop = True
        Me.LinkWeb.Text = "Web: www.vendor.example"
        Me.LinkWeb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Linkemail
        '
        Me.Linkemail.BackColor = System.Drawing.Color.Transparent
        Me.Linkemail.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Linkemail.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.Linkemail.LinkColor = System.Drawing.Color.Black
        Me.Linkemail.Location = New System.Drawing.Point(314, 408)
        Me.Linkemail.Name = "Linkemail"
        Me.Linkemail.Size = New System.Drawing.Size(221, 26)
        Me.Linkemail.TabIndex = 14
        Me.Linkemail.TabStop = True
        Me.Linkemail.Text = "Email: sales@vendor.example"
        Me.Linkemail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTicker
        '
        Me.lblTicker.Location = New System.Drawing.Point(350, 362)
        Me.lblTicker.Name = "lblTicker"
        Me.lblTicker.Size = New System.Drawing.Size(74, 13)
        Me.lblTicker.TabIndex = 15
        Me.lblTicker.Text = "lblTicker"
        Me.lblTicker.Visible = False
        '
        'pbPictureBox
        '
        Me.pbPictureBox.BackColor = System.Drawing.Color.White
        Me.pbPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPictureBox.Location = New System.Drawing.Point(99, 349)
        Me.pbPictureBox.Name = "pbPictureBox"
        Me.pbPictureBox.Size = New System.Drawing.Size(151, 21)
        Me.pbPictureBox.TabIndex = 17
        Me.pbPictureBox.TabStop = False
        Me.pbPictureBox.Visible = False
        '
        'AboutBox1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 443)
        Me.Controls.Add(Me.pbPictureBox)
        Me.Controls.Add(Me.lblTicker)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.Linkemail)
        Me.Controls.Add(Me.LinkWeb)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.cmdContinue)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblApplicationTitle)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox1"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Splash Screen"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents cmdContinue As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents LinkWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents Linkemail As System.Windows.Forms.LinkLabel
    Friend WithEvents TickerTimer As System.Windows.Forms.Timer
    Friend WithEvents lblTicker As System.Windows.Forms.Label
    Friend WithEvents ProgressTimer As System.Windows.Forms.Timer
    Friend WithEvents pbPictureBox As System.Windows.Forms.PictureBox

End Class
