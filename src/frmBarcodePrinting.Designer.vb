<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBarcodePrinting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarcodePrinting))
        Me.pnlEV4_70x32 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbLine4 = New System.Windows.Forms.ComboBox()
        Me.cbLine3 = New System.Windows.Forms.ComboBox()
        Me.cbLine2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLine1 = New System.Windows.Forms.Label()
        Me.cbLine1 = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.tbCopies = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cbFieldCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbSearchbtn = New System.Windows.Forms.ToolStripButton()
        Me.tsbItems = New System.Windows.Forms.ToolStripButton()
        Me.tsbStatus = New System.Windows.Forms.ToolStripButton()
        Me.tsbLocations = New System.Windows.Forms.ToolStripButton()
        Me.tsbOperators = New System.Windows.Forms.ToolStripButton()
        Me.dgSearch = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblSelectedCounter = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cbSelectALL = New System.Windows.Forms.CheckBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cbMediaType = New System.Windows.Forms.ComboBox()
        Me.lblLabelMedia = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.cbPrinterType = New System.Windows.Forms.ComboBox()
        Me.lblPrinterType = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.pnlEV4_70x32.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlEV4_70x32
        '
        Me.pnlEV4_70x32.Controls.Add(Me.GroupBox1)
        Me.pnlEV4_70x32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEV4_70x32.Location = New System.Drawing.Point(0, 35)
        Me.pnlEV4_70x32.Name = "pnlEV4_70x32"
        Me.pnlEV4_70x32.Size = New System.Drawing.Size(1093, 168)
        Me.pnlEV4_70x32.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbLine4)
        Me.GroupBox1.Controls.Add(Me.cbLine3)
        Me.GroupBox1.Controls.Add(Me.cbLine2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblLine1)
        Me.GroupBox1.Controls.Add(Me.cbLine1)
        Me.GroupBox1.Location = New System.Drawing.Point(38, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 134)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Label fields  "
        '
        'cbLine4
        '
        Me.cbLine4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLine4.FormattingEnabled = True
        Me.cbLine4.Location = New System.Drawing.Point(80, 100)
        Me.cbLine4.Name = "cbLine4"
        Me.cbLine4.Size = New System.Drawing.Size(279, 21)
        Me.cbLine4.TabIndex = 12
        '
        'cbLine3
        '
        Me.cbLine3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLine3.FormattingEnabled = True
        Me.cbLine3.Location = New System.Drawing.Point(80, 73)
        Me.cbLine3.Name = "cbLine3"
        Me.cbLine3.Size = New System.Drawing.Size(279, 21)
        Me.cbLine3.TabIndex = 11
        '
        'cbLine2
        '
        Me.cbLine2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLine2.FormattingEnabled = True
        Me.cbLine2.Location = New System.Drawing.Point(80, 46)
        Me.cbLine2.Name = "cbLine2"
        Me.cbLine2.Size = New System.Drawing.Size(279, 21)
        Me.cbLine2.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(21, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 14)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Field 4"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(21, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Field 3"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(21, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Field 2"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLine1
        '
        Me.lblLine1.Location = New System.Drawing.Point(21, 21)
        Me.lblLine1.Name = "lblLine1"
        Me.lblLine1.Size = New System.Drawing.Size(53, 14)
        Me.lblLine1.TabIndex = 1
        Me.lblLine1.Text = "Field 1"
        Me.lblLine1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbLine1
        '
        Me.cbLine1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLine1.FormattingEnabled = True
        Me.cbLine1.Location = New System.Drawing.Point(80, 19)
        Me.cbLine1.Name = "cbLine1"
        Me.cbLine1.Size = New System.Drawing.Size(279, 21)
        Me.cbLine1.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 203)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1093, 49)
        Me.Panel1.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.tbCopies)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(789, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(194, 44)
        Me.Panel4.TabIndex = 12
        '
        'tbCopies
        '
        Me.tbCopies.Location = New System.Drawing.Point(135, 12)
        Me.tbCopies.MaxLength = 3
        Me.tbCopies.Name = "tbCopies"
        Me.tbCopies.Size = New System.Drawing.Size(40, 20)
        Me.tbCopies.TabIndex = 13
        Me.tbCopies.Text = "999"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(20, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "No. of copies"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPrint
        '
        Me.btnPrint.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnPrint.Enabled = False
        Me.btnPrint.Location = New System.Drawing.Point(983, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(100, 44)
        Me.btnPrint.TabIndex = 14
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(1083, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(10, 44)
        Me.Panel2.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 44)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1093, 5)
        Me.Panel3.TabIndex = 3
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSearch, Me.ToolStripLabel1, Me.cbFieldCombo, Me.tsbSearchbtn, Me.tsbItems, Me.tsbStatus, Me.tsbLocations, Me.tsbOperators})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1093, 53)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSearch
        '
        Me.tsbSearch.AutoSize = False
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(200, 53)
        Me.tsbSearch.ToolTipText = "Enter search text here"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(25, 50)
        Me.ToolStripLabel1.Text = "in"
        '
        'cbFieldCombo
        '
        Me.cbFieldCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFieldCombo.Name = "cbFieldCombo"
        Me.cbFieldCombo.Size = New System.Drawing.Size(230, 53)
        Me.cbFieldCombo.ToolTipText = "Database field to search against"
        '
        'tsbSearchbtn
        '
        Me.tsbSearchbtn.AutoSize = False
        Me.tsbSearchbtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearchbtn.Image = CType(resources.GetObject("tsbSearchbtn.Image"), System.Drawing.Image)
        Me.tsbSearchbtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearchbtn.Name = "tsbSearchbtn"
        Me.tsbSearchbtn.Size = New System.Drawing.Size(50, 50)
        Me.tsbSearchbtn.ToolTipText = "Start search"
        '
        'tsbItems
        '
        Me.tsbItems.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbItems.CheckOnClick = True
        Me.tsbItems.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbItems.Image = CType(resources.GetObject("tsbItems.Image"), System.Drawing.Image)
        Me.tsbItems.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbItems.Name = "tsbItems"
        Me.tsbItems.Size = New System.Drawing.Size(94, 50)
        Me.tsbItems.Text = "ITEMS"
        Me.tsbItems.ToolTipText = "Print Item Labels"
        '
        'tsbStatus
        '
        Me.tsbStatus.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbStatus.CheckOnClick = True
        Me.tsbStatus.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbStatus.Image = CType(resources.GetObject("tsbStatus.Image"), System.Drawing.Image)
        Me.tsbStatus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStatus.Name = "tsbStatus"
        Me.tsbStatus.Size = New System.Drawing.Size(132, 50)
        Me.tsbStatus.Text = "STATUSES"
        Me.tsbStatus.ToolTipText = "Print Status Labels"
        '
        'tsbLocations
        '
        Me.tsbLocations.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbLocations.CheckOnClick = True
        Me.tsbLocations.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbLocations.Image = CType(resources.GetObject("tsbLocations.Image"), System.Drawing.Image)
        Me.tsbLocations.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLocations.Name = "tsbLocations"
        Me.tsbLocations.Size = New System.Drawing.Size(139, 50)
        Me.tsbLocations.Text = "LOCATIONS"
        Me.tsbLocations.ToolTipText = "Print Location Labels"
        '
        'tsbOperators
        '
        Me.tsbOperators.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbOperators.CheckOnClick = True
        Me.tsbOperators.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbOperators.Image = CType(resources.GetObject("tsbOperators.Image"), System.Drawing.Image)
        Me.tsbOperators.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOperators.Name = "tsbOperators"
        Me.tsbOperators.Size = New System.Drawing.Size(147, 50)
        Me.tsbOperators.Text = "OPERATORS"
        Me.tsbOperators.ToolTipText = "Print Operator Labels"
        '
        'dgSearch
        '
        Me.dgSearch.AllowUserToAddRows = False
        Me.dgSearch.AllowUserToDeleteRows = False
        Me.dgSearch.AllowUserToResizeRows = False
        Me.dgSearch.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSearch.Location = New System.Drawing.Point(0, 53)
        Me.dgSearch.Name = "dgSearch"
        Me.dgSearch.ReadOnly = True
        Me.dgSearch.RowHeadersVisible = False
        Me.dgSearch.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSearch.ShowEditingIcon = False
        Me.dgSearch.Size = New System.Drawing.Size(1093, 478)
        Me.dgSearch.TabIndex = 2
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlEV4_70x32)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1097, 826)
        Me.SplitContainer1.SplitterDistance = 566
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.lblSelectedCounter)
        Me.Panel6.Controls.Add(Me.Panel11)
        Me.Panel6.Controls.Add(Me.cbSelectALL)
        Me.Panel6.Controls.Add(Me.Panel10)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 531)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1093, 31)
        Me.Panel6.TabIndex = 12
        '
        'lblSelectedCounter
        '
        Me.lblSelectedCounter.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSelectedCounter.Location = New System.Drawing.Point(525, 0)
        Me.lblSelectedCounter.Name = "lblSelectedCounter"
        Me.lblSelectedCounter.Size = New System.Drawing.Size(558, 31)
        Me.lblSelectedCounter.TabIndex = 13
        Me.lblSelectedCounter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel11.Location = New System.Drawing.Point(1083, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(10, 31)
        Me.Panel11.TabIndex = 12
        '
        'cbSelectALL
        '
        Me.cbSelectALL.AutoSize = True
        Me.cbSelectALL.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbSelectALL.Location = New System.Drawing.Point(10, 0)
        Me.cbSelectALL.Name = "cbSelectALL"
        Me.cbSelectALL.Size = New System.Drawing.Size(70, 31)
        Me.cbSelectALL.TabIndex = 0
        Me.cbSelectALL.Text = "Select All"
        Me.cbSelectALL.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(10, 31)
        Me.Panel10.TabIndex = 11
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel12)
        Me.Panel5.Controls.Add(Me.cbMediaType)
        Me.Panel5.Controls.Add(Me.lblLabelMedia)
        Me.Panel5.Controls.Add(Me.Panel9)
        Me.Panel5.Controls.Add(Me.cbPrinterType)
        Me.Panel5.Controls.Add(Me.lblPrinterType)
        Me.Panel5.Controls.Add(Me.Panel7)
        Me.Panel5.Controls.Add(Me.Panel8)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1093, 35)
        Me.Panel5.TabIndex = 7
        '
        'Panel12
        '
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(653, 10)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(41, 25)
        Me.Panel12.TabIndex = 13
        '
        'cbMediaType
        '
        Me.cbMediaType.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbMediaType.FormattingEnabled = True
        Me.cbMediaType.Location = New System.Drawing.Point(397, 10)
        Me.cbMediaType.Name = "cbMediaType"
        Me.cbMediaType.Size = New System.Drawing.Size(256, 21)
        Me.cbMediaType.TabIndex = 6
        '
        'lblLabelMedia
        '
        Me.lblLabelMedia.AutoSize = True
        Me.lblLabelMedia.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLabelMedia.Location = New System.Drawing.Point(329, 10)
        Me.lblLabelMedia.Name = "lblLabelMedia"
        Me.lblLabelMedia.Size = New System.Drawing.Size(68, 13)
        Me.lblLabelMedia.TabIndex = 8
        Me.lblLabelMedia.Text = "Label Media:"
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(288, 10)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(41, 25)
        Me.Panel9.TabIndex = 12
        '
        'cbPrinterType
        '
        Me.cbPrinterType.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbPrinterType.FormattingEnabled = True
        Me.cbPrinterType.Location = New System.Drawing.Point(107, 10)
        Me.cbPrinterType.Name = "cbPrinterType"
        Me.cbPrinterType.Size = New System.Drawing.Size(181, 21)
        Me.cbPrinterType.TabIndex = 5
        '
        'lblPrinterType
        '
        Me.lblPrinterType.AutoSize = True
        Me.lblPrinterType.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPrinterType.Location = New System.Drawing.Point(35, 10)
        Me.lblPrinterType.Name = "lblPrinterType"
        Me.lblPrinterType.Size = New System.Drawing.Size(72, 13)
        Me.lblPrinterType.TabIndex = 6
        Me.lblPrinterType.Text = "Printer Model:"
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(0, 10)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(35, 25)
        Me.Panel7.TabIndex = 10
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1093, 10)
        Me.Panel8.TabIndex = 11
        '
        'frmBarcodePrinting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1097, 826)
        Me.Controls.Add(Me.SplitContainer1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(698, 703)
        Me.Name = "frmBarcodePrinting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Barcode Label Printing"
        Me.pnlEV4_70x32.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlEV4_70x32 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbLine4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbLine3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbLine2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLine1 As System.Windows.Forms.Label
    Friend WithEvents cbLine1 As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents tbCopies As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cbFieldCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbSearchbtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgSearch As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblPrinterType As System.Windows.Forms.Label
    Friend WithEvents cbPrinterType As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblLabelMedia As System.Windows.Forms.Label
    Friend WithEvents cbMediaType As System.Windows.Forms.ComboBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cbSelectALL As System.Windows.Forms.CheckBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents lblSelectedCounter As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents tsbItems As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLocations As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOperators As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStatus As System.Windows.Forms.ToolStripButton
End Class
