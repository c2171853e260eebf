<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClearItems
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblAF4 = New System.Windows.Forms.Label
        Me.lblAF3 = New System.Windows.Forms.Label
        Me.lblAF2 = New System.Windows.Forms.Label
        Me.lblAF1 = New System.Windows.Forms.Label
        Me.cbItem = New System.Windows.Forms.ComboBox
        Me.cbAF1 = New System.Windows.Forms.ComboBox
        Me.cbAF2 = New System.Windows.Forms.ComboBox
        Me.cbAF3 = New System.Windows.Forms.ComboBox
        Me.cbAF4 = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(271, 190)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(179, 190)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 30)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Item Code"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(11, 143)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(104, 13)
        Me.lblAF4.TabIndex = 40
        Me.lblAF4.Text = "AF4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(11, 117)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(104, 13)
        Me.lblAF3.TabIndex = 39
        Me.lblAF3.Text = "AF3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(11, 91)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(104, 13)
        Me.lblAF2.TabIndex = 38
        Me.lblAF2.Text = "AF2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(11, 65)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(104, 13)
        Me.lblAF1.TabIndex = 37
        Me.lblAF1.Text = "AF1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbItem
        '
        Me.cbItem.FormattingEnabled = True
        Me.cbItem.Location = New System.Drawing.Point(121, 35)
        Me.cbItem.Name = "cbItem"
        Me.cbItem.Size = New System.Drawing.Size(169, 21)
        Me.cbItem.TabIndex = 0
        '
        'cbAF1
        '
        Me.cbAF1.FormattingEnabled = True
        Me.cbAF1.Location = New System.Drawing.Point(121, 62)
        Me.cbAF1.Name = "cbAF1"
        Me.cbAF1.Size = New System.Drawing.Size(169, 21)
        Me.cbAF1.TabIndex = 1
        '
        'cbAF2
        '
        Me.cbAF2.FormattingEnabled = True
        Me.cbAF2.Location = New System.Drawing.Point(121, 88)
        Me.cbAF2.Name = "cbAF2"
        Me.cbAF2.Size = New System.Drawing.Size(169, 21)
        Me.cbAF2.TabIndex = 2
        '
        'cbAF3
        '
        Me.cbAF3.FormattingEnabled = True
        Me.cbAF3.Location = New System.Drawing.Point(121, 114)
        Me.cbAF3.Name = "cbAF3"
        Me.cbAF3.Size = New System.Drawing.Size(169, 21)
        Me.cbAF3.TabIndex = 3
        '
        'cbAF4
        '
        Me.cbAF4.FormattingEnabled = True
        Me.cbAF4.Location = New System.Drawing.Point(121, 140)
        Me.cbAF4.Name = "cbAF4"
        Me.cbAF4.Size = New System.Drawing.Size(169, 21)
        Me.cbAF4.TabIndex = 4
        '
        'frmClearItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(369, 241)
        Me.Controls.Add(Me.cbAF4)
        Me.Controls.Add(Me.cbAF3)
        Me.Controls.Add(Me.cbAF2)
        Me.Controls.Add(Me.cbAF1)
        Me.Controls.Add(Me.cbItem)
        Me.Controls.Add(Me.lblAF4)
        Me.Controls.Add(Me.lblAF3)
        Me.Controls.Add(Me.lblAF2)
        Me.Controls.Add(Me.lblAF1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClearItems"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Clear..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
    Friend WithEvents cbItem As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbAF4 As System.Windows.Forms.ComboBox
End Class
