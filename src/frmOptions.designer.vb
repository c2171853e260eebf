<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblLine = New System.Windows.Forms.Label()
        Me.pnlSQL = New System.Windows.Forms.Panel()
        Me.btnBrowseDatabases = New System.Windows.Forms.Button()
        Me.tbSQLPassword = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tbSQLUsername = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tbSQLDatabaseName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbSQLServerName = New System.Windows.Forms.TextBox()
        Me.btnBrowseServers = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.nud_DBE_Execution_Timeout = New System.Windows.Forms.NumericUpDown()
        Me.nud_DBE_Connection_Timeout = New System.Windows.Forms.NumericUpDown()
        Me.pnlSQLCE = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nud_SQLCE_Max_DB_Size = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nud_SQLCE_Execution_Timeout = New System.Windows.Forms.NumericUpDown()
        Me.nud_SQLCE_Connection_Timeout = New System.Windows.Forms.NumericUpDown()
        Me.btnCreateDB = New System.Windows.Forms.Button()
        Me.btnRepair = New System.Windows.Forms.Button()
        Me.btnShrink = New System.Windows.Forms.Button()
        Me.txtDBPath = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbServerType = New System.Windows.Forms.ComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAF4 = New System.Windows.Forms.TextBox()
        Me.lblAF4 = New System.Windows.Forms.Label()
        Me.txtAF3 = New System.Windows.Forms.TextBox()
        Me.lblAF3 = New System.Windows.Forms.Label()
        Me.txtAF2 = New System.Windows.Forms.TextBox()
        Me.lblAF2 = New System.Windows.Forms.Label()
        Me.txtAF1 = New System.Windows.Forms.TextBox()
        Me.lblAF1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlSQL.SuspendLayout()
        CType(Me.nud_DBE_Execution_Timeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud_DBE_Connection_Timeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSQLCE.SuspendLayout()
        CType(Me.nud_SQLCE_Max_DB_Size, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud_SQLCE_Execution_Timeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud_SQLCE_Connection_Timeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(694, 319)
        Me.TabControl1.TabIndex = 67
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblLine)
        Me.TabPage1.Controls.Add(Me.pnlSQL)
        Me.TabPage1.Controls.Add(Me.pnlSQLCE)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.cbServerType)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(686, 293)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Database"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Black
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblLine.Location = New System.Drawing.Point(7, 60)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(671, 1)
        Me.lblLine.TabIndex = 11
        '
        'pnlSQL
        '
        Me.pnlSQL.Controls.Add(Me.btnBrowseDatabases)
        Me.pnlSQL.Controls.Add(Me.tbSQLPassword)
        Me.pnlSQL.Controls.Add(Me.Label17)
        Me.pnlSQL.Controls.Add(Me.tbSQLUsername)
        Me.pnlSQL.Controls.Add(Me.Label16)
        Me.pnlSQL.Controls.Add(Me.tbSQLDatabaseName)
        Me.pnlSQL.Controls.Add(Me.Label15)
        Me.pnlSQL.Controls.Add(Me.tbSQLServerName)
        Me.pnlSQL.Controls.Add(Me.btnBrowseServers)
        Me.pnlSQL.Controls.Add(Me.Label14)
        Me.pnlSQL.Controls.Add(Me.Label10)
        Me.pnlSQL.Controls.Add(Me.Label11)
        Me.pnlSQL.Controls.Add(Me.Label12)
        Me.pnlSQL.Controls.Add(Me.Label13)
        Me.pnlSQL.Controls.Add(Me.nud_DBE_Execution_Timeout)
        Me.pnlSQL.Controls.Add(Me.nud_DBE_Connection_Timeout)
        Me.pnlSQL.Location = New System.Drawing.Point(7, 301)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(670, 210)
        Me.pnlSQL.TabIndex = 10
        '
        'btnBrowseDatabases
        '
        Me.btnBrowseDatabases.Location = New System.Drawing.Point(516, 108)
        Me.btnBrowseDatabases.Name = "btnBrowseDatabases"
        Me.btnBrowseDatabases.Size = New System.Drawing.Size(73, 24)
        Me.btnBrowseDatabases.TabIndex = 14
        Me.btnBrowseDatabases.Text = "Browse"
        Me.btnBrowseDatabases.UseVisualStyleBackColor = True
        '
        'tbSQLPassword
        '
        Me.tbSQLPassword.Location = New System.Drawing.Point(270, 68)
        Me.tbSQLPassword.Name = "tbSQLPassword"
        Me.tbSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbSQLPassword.Size = New System.Drawing.Size(240, 20)
        Me.tbSQLPassword.TabIndex = 12
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(208, 71)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "Password:"
        '
        'tbSQLUsername
        '
        Me.tbSQLUsername.Location = New System.Drawing.Point(270, 42)
        Me.tbSQLUsername.Name = "tbSQLUsername"
        Me.tbSQLUsername.Size = New System.Drawing.Size(240, 20)
        Me.tbSQLUsername.TabIndex = 11
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(206, 45)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 13)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Username:"
        '
        'tbSQLDatabaseName
        '
        Me.tbSQLDatabaseName.Location = New System.Drawing.Point(167, 111)
        Me.tbSQLDatabaseName.Name = "tbSQLDatabaseName"
        Me.tbSQLDatabaseName.Size = New System.Drawing.Size(343, 20)
        Me.tbSQLDatabaseName.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(76, 114)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Database name:"
        '
        'tbSQLServerName
        '
        Me.tbSQLServerName.Location = New System.Drawing.Point(167, 16)
        Me.tbSQLServerName.Name = "tbSQLServerName"
        Me.tbSQLServerName.Size = New System.Drawing.Size(343, 20)
        Me.tbSQLServerName.TabIndex = 9
        '
        'btnBrowseServers
        '
        Me.btnBrowseServers.Location = New System.Drawing.Point(516, 13)
        Me.btnBrowseServers.Name = "btnBrowseServers"
        Me.btnBrowseServers.Size = New System.Drawing.Size(73, 24)
        Me.btnBrowseServers.TabIndex = 10
        Me.btnBrowseServers.Text = "Browse"
        Me.btnBrowseServers.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(76, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 13)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Server name:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(167, 165)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Execution time-out:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(344, 165)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "seconds"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(344, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "seconds"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(160, 139)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 13)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "Connection time-out:"
        '
        'nud_DBE_Execution_Timeout
        '
        Me.nud_DBE_Execution_Timeout.Location = New System.Drawing.Point(270, 163)
        Me.nud_DBE_Execution_Timeout.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nud_DBE_Execution_Timeout.Name = "nud_DBE_Execution_Timeout"
        Me.nud_DBE_Execution_Timeout.Size = New System.Drawing.Size(68, 20)
        Me.nud_DBE_Execution_Timeout.TabIndex = 16
        '
        'nud_DBE_Connection_Timeout
        '
        Me.nud_DBE_Connection_Timeout.Location = New System.Drawing.Point(270, 137)
        Me.nud_DBE_Connection_Timeout.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nud_DBE_Connection_Timeout.Name = "nud_DBE_Connection_Timeout"
        Me.nud_DBE_Connection_Timeout.Size = New System.Drawing.Size(68, 20)
        Me.nud_DBE_Connection_Timeout.TabIndex = 15
        '
        'pnlSQLCE
        '
        Me.pnlSQLCE.Controls.Add(Me.Label8)
        Me.pnlSQLCE.Controls.Add(Me.Label9)
        Me.pnlSQLCE.Controls.Add(Me.nud_SQLCE_Max_DB_Size)
        Me.pnlSQLCE.Controls.Add(Me.Label7)
        Me.pnlSQLCE.Controls.Add(Me.Label6)
        Me.pnlSQLCE.Controls.Add(Me.Label5)
        Me.pnlSQLCE.Controls.Add(Me.Label4)
        Me.pnlSQLCE.Controls.Add(Me.nud_SQLCE_Execution_Timeout)
        Me.pnlSQLCE.Controls.Add(Me.nud_SQLCE_Connection_Timeout)
        Me.pnlSQLCE.Controls.Add(Me.btnCreateDB)
        Me.pnlSQLCE.Controls.Add(Me.btnRepair)
        Me.pnlSQLCE.Controls.Add(Me.btnShrink)
        Me.pnlSQLCE.Controls.Add(Me.txtDBPath)
        Me.pnlSQLCE.Controls.Add(Me.btnBrowse)
        Me.pnlSQLCE.Controls.Add(Me.Label2)
        Me.pnlSQLCE.Location = New System.Drawing.Point(6, 73)
        Me.pnlSQLCE.Name = "pnlSQLCE"
        Me.pnlSQLCE.Size = New System.Drawing.Size(672, 210)
        Me.pnlSQLCE.TabIndex = 9
        Me.pnlSQLCE.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(90, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Maximum database size:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(292, 116)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(23, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "MB"
        '
        'nud_SQLCE_Max_DB_Size
        '
        Me.nud_SQLCE_Max_DB_Size.Location = New System.Drawing.Point(218, 114)
        Me.nud_SQLCE_Max_DB_Size.Maximum = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.nud_SQLCE_Max_DB_Size.Minimum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nud_SQLCE_Max_DB_Size.Name = "nud_SQLCE_Max_DB_Size"
        Me.nud_SQLCE_Max_DB_Size.Size = New System.Drawing.Size(68, 20)
        Me.nud_SQLCE_Max_DB_Size.TabIndex = 5
        Me.nud_SQLCE_Max_DB_Size.Value = New Decimal(New Integer() {16, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(90, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Execution time-out:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(292, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "seconds"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(292, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "seconds"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(90, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Connection time-out:"
        '
        'nud_SQLCE_Execution_Timeout
        '
        Me.nud_SQLCE_Execution_Timeout.Location = New System.Drawing.Point(218, 88)
        Me.nud_SQLCE_Execution_Timeout.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nud_SQLCE_Execution_Timeout.Name = "nud_SQLCE_Execution_Timeout"
        Me.nud_SQLCE_Execution_Timeout.Size = New System.Drawing.Size(68, 20)
        Me.nud_SQLCE_Execution_Timeout.TabIndex = 4
        '
        'nud_SQLCE_Connection_Timeout
        '
        Me.nud_SQLCE_Connection_Timeout.Location = New System.Drawing.Point(218, 62)
        Me.nud_SQLCE_Connection_Timeout.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nud_SQLCE_Connection_Timeout.Name = "nud_SQLCE_Connection_Timeout"
        Me.nud_SQLCE_Connection_Timeout.Size = New System.Drawing.Size(68, 20)
        Me.nud_SQLCE_Connection_Timeout.TabIndex = 3
        '
        'btnCreateDB
        '
        Me.btnCreateDB.Image = CType(resources.GetObject("btnCreateDB.Image"), System.Drawing.Image)
        Me.btnCreateDB.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCreateDB.Location = New System.Drawing.Point(93, 159)
        Me.btnCreateDB.Name = "btnCreateDB"
        Me.btnCreateDB.Size = New System.Drawing.Size(160, 44)
        Me.btnCreateDB.TabIndex = 6
        Me.btnCreateDB.Text = "    Create Database"
        Me.btnCreateDB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateDB.UseVisualStyleBackColor = True
        '
        'btnRepair
        '
        Me.btnRepair.Image = CType(resources.GetObject("btnRepair.Image"), System.Drawing.Image)
        Me.btnRepair.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRepair.Location = New System.Drawing.Point(425, 159)
        Me.btnRepair.Name = "btnRepair"
        Me.btnRepair.Size = New System.Drawing.Size(160, 44)
        Me.btnRepair.TabIndex = 8
        Me.btnRepair.Text = "    Repair Database"
        Me.btnRepair.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRepair.UseVisualStyleBackColor = True
        '
        'btnShrink
        '
        Me.btnShrink.Image = CType(resources.GetObject("btnShrink.Image"), System.Drawing.Image)
        Me.btnShrink.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShrink.Location = New System.Drawing.Point(259, 159)
        Me.btnShrink.Name = "btnShrink"
        Me.btnShrink.Size = New System.Drawing.Size(160, 44)
        Me.btnShrink.TabIndex = 7
        Me.btnShrink.Text = "    Shrink Database    "
        Me.btnShrink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShrink.UseVisualStyleBackColor = True
        '
        'txtDBPath
        '
        Me.txtDBPath.Location = New System.Drawing.Point(93, 17)
        Me.txtDBPath.Name = "txtDBPath"
        Me.txtDBPath.Size = New System.Drawing.Size(487, 20)
        Me.txtDBPath.TabIndex = 1
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(586, 14)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(73, 24)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Database file:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Server Type:"
        '
        'cbServerType
        '
        Me.cbServerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbServerType.FormattingEnabled = True
        Me.cbServerType.Location = New System.Drawing.Point(99, 29)
        Me.cbServerType.Name = "cbServerType"
        Me.cbServerType.Size = New System.Drawing.Size(246, 21)
        Me.cbServerType.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.txtAF4)
        Me.TabPage2.Controls.Add(Me.lblAF4)
        Me.TabPage2.Controls.Add(Me.txtAF3)
        Me.TabPage2.Controls.Add(Me.lblAF3)
        Me.TabPage2.Controls.Add(Me.txtAF2)
        Me.TabPage2.Controls.Add(Me.lblAF2)
        Me.TabPage2.Controls.Add(Me.txtAF1)
        Me.TabPage2.Controls.Add(Me.lblAF1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(686, 293)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Additional Fields"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(86, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(498, 15)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Alias for Additional Fields"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAF4
        '
        Me.txtAF4.Location = New System.Drawing.Point(265, 153)
        Me.txtAF4.MaxLength = 20
        Me.txtAF4.Name = "txtAF4"
        Me.txtAF4.Size = New System.Drawing.Size(215, 20)
        Me.txtAF4.TabIndex = 72
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(164, 156)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(95, 13)
        Me.lblAF4.TabIndex = 76
        Me.lblAF4.Text = "Additional Field 4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF3
        '
        Me.txtAF3.Location = New System.Drawing.Point(265, 127)
        Me.txtAF3.MaxLength = 20
        Me.txtAF3.Name = "txtAF3"
        Me.txtAF3.Size = New System.Drawing.Size(215, 20)
        Me.txtAF3.TabIndex = 71
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(164, 130)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(95, 13)
        Me.lblAF3.TabIndex = 75
        Me.lblAF3.Text = "Additional Field 3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF2
        '
        Me.txtAF2.Location = New System.Drawing.Point(265, 101)
        Me.txtAF2.MaxLength = 20
        Me.txtAF2.Name = "txtAF2"
        Me.txtAF2.Size = New System.Drawing.Size(215, 20)
        Me.txtAF2.TabIndex = 70
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(164, 104)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(95, 13)
        Me.lblAF2.TabIndex = 74
        Me.lblAF2.Text = "Additional Field 2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtAF1
        '
        Me.txtAF1.Location = New System.Drawing.Point(265, 75)
        Me.txtAF1.MaxLength = 20
        Me.txtAF1.Name = "txtAF1"
        Me.txtAF1.Size = New System.Drawing.Size(215, 20)
        Me.txtAF1.TabIndex = 69
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(164, 78)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(95, 13)
        Me.lblAF1.TabIndex = 73
        Me.lblAF1.Text = "Additional Field 1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 319)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(694, 41)
        Me.Panel1.TabIndex = 68
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(583, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(491, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 30)
        Me.btnOK.TabIndex = 17
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 360)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration Options"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.pnlSQL.ResumeLayout(False)
        Me.pnlSQL.PerformLayout()
        CType(Me.nud_DBE_Execution_Timeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nud_DBE_Connection_Timeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSQLCE.ResumeLayout(False)
        Me.pnlSQLCE.PerformLayout()
        CType(Me.nud_SQLCE_Max_DB_Size, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nud_SQLCE_Execution_Timeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nud_SQLCE_Connection_Timeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbServerType As System.Windows.Forms.ComboBox
    Friend WithEvents pnlSQLCE As System.Windows.Forms.Panel
    Friend WithEvents btnCreateDB As System.Windows.Forms.Button
    Friend WithEvents btnRepair As System.Windows.Forms.Button
    Friend WithEvents btnShrink As System.Windows.Forms.Button
    Friend WithEvents txtDBPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nud_SQLCE_Execution_Timeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents nud_SQLCE_Connection_Timeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nud_SQLCE_Max_DB_Size As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlSQL As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents nud_DBE_Execution_Timeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents nud_DBE_Connection_Timeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbSQLServerName As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseServers As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tbSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tbSQLUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tbSQLDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents btnBrowseDatabases As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAF4 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents txtAF3 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents txtAF2 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents txtAF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
End Class
