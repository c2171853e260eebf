<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.cbReportType = New System.Windows.Forms.ComboBox
        Me.gb1 = New System.Windows.Forms.GroupBox
        Me.cbItem = New System.Windows.Forms.ComboBox
        Me.lblItem = New System.Windows.Forms.Label
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker
        Me.dtpStart = New System.Windows.Forms.DateTimePicker
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.lblLocationCode = New System.Windows.Forms.Label
        Me.cbLocation = New System.Windows.Forms.ComboBox
        Me.cbSerialNo = New System.Windows.Forms.ComboBox
        Me.lblSerialNo = New System.Windows.Forms.Label
        Me.cbOPID = New System.Windows.Forms.ComboBox
        Me.lblOPID = New System.Windows.Forms.Label
        Me.lblAF1 = New System.Windows.Forms.Label
        Me.cbStatus = New System.Windows.Forms.ComboBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblAF4 = New System.Windows.Forms.Label
        Me.lblAF3 = New System.Windows.Forms.Label
        Me.lblAF2 = New System.Windows.Forms.Label
        Me.cbAF4 = New System.Windows.Forms.ComboBox
        Me.cbAF3 = New System.Windows.Forms.ComboBox
        Me.cbAF2 = New System.Windows.Forms.ComboBox
        Me.cbAF1 = New System.Windows.Forms.ComboBox
        Me.btnRunReport = New System.Windows.Forms.Button
        Me.btnClearSelection = New System.Windows.Forms.Button
        Me.cbRef = New System.Windows.Forms.ComboBox
        Me.lblRef = New System.Windows.Forms.Label
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(215, 14)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(288, 29)
        Me.lblTitle.TabIndex = 89
        Me.lblTitle.Text = "Select Report"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbReportType
        '
        Me.cbReportType.DropDownHeight = 150
        Me.cbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbReportType.FormattingEnabled = True
        Me.cbReportType.IntegralHeight = False
        Me.cbReportType.Location = New System.Drawing.Point(141, 46)
        Me.cbReportType.MaxLength = 30
        Me.cbReportType.Name = "cbReportType"
        Me.cbReportType.Size = New System.Drawing.Size(437, 21)
        Me.cbReportType.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.cbRef)
        Me.gb1.Controls.Add(Me.lblRef)
        Me.gb1.Controls.Add(Me.cbItem)
        Me.gb1.Controls.Add(Me.lblItem)
        Me.gb1.Controls.Add(Me.dtpEnd)
        Me.gb1.Controls.Add(Me.dtpStart)
        Me.gb1.Controls.Add(Me.lblEnd)
        Me.gb1.Controls.Add(Me.lblStart)
        Me.gb1.Controls.Add(Me.lblLocationCode)
        Me.gb1.Controls.Add(Me.cbLocation)
        Me.gb1.Controls.Add(Me.cbSerialNo)
        Me.gb1.Controls.Add(Me.lblSerialNo)
        Me.gb1.Controls.Add(Me.cbOPID)
        Me.gb1.Controls.Add(Me.lblOPID)
        Me.gb1.Controls.Add(Me.lblAF1)
        Me.gb1.Controls.Add(Me.cbStatus)
        Me.gb1.Controls.Add(Me.lblStatus)
        Me.gb1.Controls.Add(Me.lblAF4)
        Me.gb1.Controls.Add(Me.lblAF3)
        Me.gb1.Controls.Add(Me.lblAF2)
        Me.gb1.Controls.Add(Me.cbAF4)
        Me.gb1.Controls.Add(Me.cbAF3)
        Me.gb1.Controls.Add(Me.cbAF2)
        Me.gb1.Controls.Add(Me.cbAF1)
        Me.gb1.Location = New System.Drawing.Point(12, 82)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(694, 332)
        Me.gb1.TabIndex = 90
        Me.gb1.TabStop = False
        '
        'cbItem
        '
        Me.cbItem.FormattingEnabled = True
        Me.cbItem.Location = New System.Drawing.Point(112, 116)
        Me.cbItem.MaxLength = 30
        Me.cbItem.Name = "cbItem"
        Me.cbItem.Size = New System.Drawing.Size(220, 21)
        Me.cbItem.TabIndex = 5
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Location = New System.Drawing.Point(54, 119)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(55, 13)
        Me.lblItem.TabIndex = 116
        Me.lblItem.Text = "Item Code"
        Me.lblItem.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtpEnd
        '
        Me.dtpEnd.Checked = False
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(459, 276)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.ShowCheckBox = True
        Me.dtpEnd.Size = New System.Drawing.Size(165, 20)
        Me.dtpEnd.TabIndex = 12
        '
        'dtpStart
        '
        Me.dtpStart.Checked = False
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStart.Location = New System.Drawing.Point(112, 276)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.ShowCheckBox = True
        Me.dtpStart.Size = New System.Drawing.Size(165, 20)
        Me.dtpStart.TabIndex = 11
        Me.dtpStart.Value = New Date(2009, 9, 16, 0, 0, 0, 0)
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(401, 280)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(52, 13)
        Me.lblEnd.TabIndex = 114
        Me.lblEnd.Text = "End Date"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(54, 280)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(55, 13)
        Me.lblStart.TabIndex = 113
        Me.lblStart.Text = "Start Date"
        '
        'lblLocationCode
        '
        Me.lblLocationCode.AutoSize = True
        Me.lblLocationCode.Location = New System.Drawing.Point(30, 73)
        Me.lblLocationCode.Name = "lblLocationCode"
        Me.lblLocationCode.Size = New System.Drawing.Size(76, 13)
        Me.lblLocationCode.TabIndex = 110
        Me.lblLocationCode.Text = "Location Code"
        Me.lblLocationCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbLocation
        '
        Me.cbLocation.FormattingEnabled = True
        Me.cbLocation.Location = New System.Drawing.Point(112, 70)
        Me.cbLocation.MaxLength = 30
        Me.cbLocation.Name = "cbLocation"
        Me.cbLocation.Size = New System.Drawing.Size(220, 21)
        Me.cbLocation.TabIndex = 3
        '
        'cbSerialNo
        '
        Me.cbSerialNo.FormattingEnabled = True
        Me.cbSerialNo.Location = New System.Drawing.Point(459, 36)
        Me.cbSerialNo.MaxLength = 30
        Me.cbSerialNo.Name = "cbSerialNo"
        Me.cbSerialNo.Size = New System.Drawing.Size(220, 21)
        Me.cbSerialNo.TabIndex = 2
        '
        'lblSerialNo
        '
        Me.lblSerialNo.AutoSize = True
        Me.lblSerialNo.Location = New System.Drawing.Point(400, 39)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(53, 13)
        Me.lblSerialNo.TabIndex = 108
        Me.lblSerialNo.Text = "Serial No."
        Me.lblSerialNo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbOPID
        '
        Me.cbOPID.FormattingEnabled = True
        Me.cbOPID.Location = New System.Drawing.Point(112, 36)
        Me.cbOPID.MaxLength = 30
        Me.cbOPID.Name = "cbOPID"
        Me.cbOPID.Size = New System.Drawing.Size(220, 21)
        Me.cbOPID.TabIndex = 1
        '
        'lblOPID
        '
        Me.lblOPID.AutoSize = True
        Me.lblOPID.Location = New System.Drawing.Point(47, 39)
        Me.lblOPID.Name = "lblOPID"
        Me.lblOPID.Size = New System.Drawing.Size(62, 13)
        Me.lblOPID.TabIndex = 107
        Me.lblOPID.Text = "Operator ID"
        Me.lblOPID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(11, 153)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(98, 13)
        Me.lblAF1.TabIndex = 102
        Me.lblAF1.Text = "Additional Field 1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbStatus
        '
        Me.cbStatus.FormattingEnabled = True
        Me.cbStatus.Location = New System.Drawing.Point(112, 230)
        Me.cbStatus.MaxLength = 30
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(220, 21)
        Me.cbStatus.TabIndex = 10
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(44, 233)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(65, 13)
        Me.lblStatus.TabIndex = 106
        Me.lblStatus.Text = "Status Code"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(358, 187)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(95, 13)
        Me.lblAF4.TabIndex = 105
        Me.lblAF4.Text = "Additional Field 4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(14, 187)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(95, 13)
        Me.lblAF3.TabIndex = 104
        Me.lblAF3.Text = "Additional Field 3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(358, 153)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(95, 13)
        Me.lblAF2.TabIndex = 103
        Me.lblAF2.Text = "Additional Field 2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbAF4
        '
        Me.cbAF4.FormattingEnabled = True
        Me.cbAF4.Location = New System.Drawing.Point(459, 184)
        Me.cbAF4.MaxLength = 30
        Me.cbAF4.Name = "cbAF4"
        Me.cbAF4.Size = New System.Drawing.Size(220, 21)
        Me.cbAF4.TabIndex = 9
        '
        'cbAF3
        '
        Me.cbAF3.FormattingEnabled = True
        Me.cbAF3.Location = New System.Drawing.Point(112, 184)
        Me.cbAF3.MaxLength = 30
        Me.cbAF3.Name = "cbAF3"
        Me.cbAF3.Size = New System.Drawing.Size(220, 21)
        Me.cbAF3.TabIndex = 8
        '
        'cbAF2
        '
        Me.cbAF2.FormattingEnabled = True
        Me.cbAF2.Location = New System.Drawing.Point(459, 150)
        Me.cbAF2.MaxLength = 30
        Me.cbAF2.Name = "cbAF2"
        Me.cbAF2.Size = New System.Drawing.Size(220, 21)
        Me.cbAF2.TabIndex = 7
        '
        'cbAF1
        '
        Me.cbAF1.FormattingEnabled = True
        Me.cbAF1.Location = New System.Drawing.Point(112, 150)
        Me.cbAF1.MaxLength = 30
        Me.cbAF1.Name = "cbAF1"
        Me.cbAF1.Size = New System.Drawing.Size(220, 21)
        Me.cbAF1.TabIndex = 6
        '
        'btnRunReport
        '
        Me.btnRunReport.Location = New System.Drawing.Point(230, 441)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(114, 51)
        Me.btnRunReport.TabIndex = 50
        Me.btnRunReport.Text = "Run Report"
        Me.btnRunReport.UseVisualStyleBackColor = True
        '
        'btnClearSelection
        '
        Me.btnClearSelection.Location = New System.Drawing.Point(373, 441)
        Me.btnClearSelection.Name = "btnClearSelection"
        Me.btnClearSelection.Size = New System.Drawing.Size(114, 51)
        Me.btnClearSelection.TabIndex = 51
        Me.btnClearSelection.Text = "Clear Selection"
        Me.btnClearSelection.UseVisualStyleBackColor = True
        '
        'cbRef
        '
        Me.cbRef.FormattingEnabled = True
        Me.cbRef.Location = New System.Drawing.Point(459, 70)
        Me.cbRef.MaxLength = 30
        Me.cbRef.Name = "cbRef"
        Me.cbRef.Size = New System.Drawing.Size(220, 21)
        Me.cbRef.TabIndex = 4
        '
        'lblRef
        '
        Me.lblRef.AutoSize = True
        Me.lblRef.Location = New System.Drawing.Point(396, 73)
        Me.lblRef.Name = "lblRef"
        Me.lblRef.Size = New System.Drawing.Size(57, 13)
        Me.lblRef.TabIndex = 118
        Me.lblRef.Text = "Reference"
        Me.lblRef.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(719, 504)
        Me.Controls.Add(Me.btnRunReport)
        Me.Controls.Add(Me.btnClearSelection)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.cbReportType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReports"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reports"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cbReportType As System.Windows.Forms.ComboBox
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRunReport As System.Windows.Forms.Button
    Friend WithEvents btnClearSelection As System.Windows.Forms.Button
    Friend WithEvents lblLocationCode As System.Windows.Forms.Label
    Friend WithEvents cbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents cbSerialNo As System.Windows.Forms.ComboBox
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents cbOPID As System.Windows.Forms.ComboBox
    Friend WithEvents lblOPID As System.Windows.Forms.Label
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
    Friend WithEvents cbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents cbAF4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF1 As System.Windows.Forms.ComboBox
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents cbItem As System.Windows.Forms.ComboBox
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents cbRef As System.Windows.Forms.ComboBox
    Friend WithEvents lblRef As System.Windows.Forms.Label
End Class
