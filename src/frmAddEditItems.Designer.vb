<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditItems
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditItems))
        Me.tbItemCode = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDescription = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblAF1 = New System.Windows.Forms.Label()
        Me.tbAF1 = New System.Windows.Forms.TextBox()
        Me.lblAF2 = New System.Windows.Forms.Label()
        Me.tbAF2 = New System.Windows.Forms.TextBox()
        Me.lblAF3 = New System.Windows.Forms.Label()
        Me.tbAF3 = New System.Windows.Forms.TextBox()
        Me.lblAF4 = New System.Windows.Forms.Label()
        Me.tbAF4 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'tbItemCode
        '
        Me.tbItemCode.Location = New System.Drawing.Point(126, 31)
        Me.tbItemCode.MaxLength = 50
        Me.tbItemCode.Name = "tbItemCode"
        Me.tbItemCode.Size = New System.Drawing.Size(169, 20)
        Me.tbItemCode.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Item Code"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Description"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbDescription
        '
        Me.tbDescription.Location = New System.Drawing.Point(126, 57)
        Me.tbDescription.MaxLength = 100
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(319, 20)
        Me.tbDescription.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(268, 205)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(93, 33)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(367, 205)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 33)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblAF1
        '
        Me.lblAF1.Location = New System.Drawing.Point(12, 87)
        Me.lblAF1.Name = "lblAF1"
        Me.lblAF1.Size = New System.Drawing.Size(108, 13)
        Me.lblAF1.TabIndex = 7
        Me.lblAF1.Text = "AF1"
        Me.lblAF1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF1
        '
        Me.tbAF1.Location = New System.Drawing.Point(126, 84)
        Me.tbAF1.MaxLength = 50
        Me.tbAF1.Name = "tbAF1"
        Me.tbAF1.Size = New System.Drawing.Size(169, 20)
        Me.tbAF1.TabIndex = 2
        '
        'lblAF2
        '
        Me.lblAF2.Location = New System.Drawing.Point(12, 113)
        Me.lblAF2.Name = "lblAF2"
        Me.lblAF2.Size = New System.Drawing.Size(108, 13)
        Me.lblAF2.TabIndex = 9
        Me.lblAF2.Text = "AF2"
        Me.lblAF2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF2
        '
        Me.tbAF2.Location = New System.Drawing.Point(126, 110)
        Me.tbAF2.MaxLength = 50
        Me.tbAF2.Name = "tbAF2"
        Me.tbAF2.Size = New System.Drawing.Size(169, 20)
        Me.tbAF2.TabIndex = 3
        '
        'lblAF3
        '
        Me.lblAF3.Location = New System.Drawing.Point(12, 139)
        Me.lblAF3.Name = "lblAF3"
        Me.lblAF3.Size = New System.Drawing.Size(108, 13)
        Me.lblAF3.TabIndex = 11
        Me.lblAF3.Text = "AF3"
        Me.lblAF3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF3
        '
        Me.tbAF3.Location = New System.Drawing.Point(126, 136)
        Me.tbAF3.MaxLength = 50
        Me.tbAF3.Name = "tbAF3"
        Me.tbAF3.Size = New System.Drawing.Size(169, 20)
        Me.tbAF3.TabIndex = 4
        '
        'lblAF4
        '
        Me.lblAF4.Location = New System.Drawing.Point(12, 165)
        Me.lblAF4.Name = "lblAF4"
        Me.lblAF4.Size = New System.Drawing.Size(108, 13)
        Me.lblAF4.TabIndex = 13
        Me.lblAF4.Text = "AF4"
        Me.lblAF4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbAF4
        '
        Me.tbAF4.Location = New System.Drawing.Point(126, 162)
        Me.tbAF4.MaxLength = 50
        Me.tbAF4.Name = "tbAF4"
        Me.tbAF4.Size = New System.Drawing.Size(169, 20)
        Me.tbAF4.TabIndex = 5
        '
        'frmAddEditItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 250)
        Me.Controls.Add(Me.lblAF4)
        Me.Controls.Add(Me.tbAF4)
        Me.Controls.Add(Me.lblAF3)
        Me.Controls.Add(Me.tbAF3)
        Me.Controls.Add(Me.lblAF2)
        Me.Controls.Add(Me.tbAF2)
        Me.Controls.Add(Me.lblAF1)
        Me.Controls.Add(Me.tbAF1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbItemCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddEditItems"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add / Edit Item"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbItemCode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblAF1 As System.Windows.Forms.Label
    Friend WithEvents tbAF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF2 As System.Windows.Forms.Label
    Friend WithEvents tbAF2 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF3 As System.Windows.Forms.Label
    Friend WithEvents tbAF3 As System.Windows.Forms.TextBox
    Friend WithEvents lblAF4 As System.Windows.Forms.Label
    Friend WithEvents tbAF4 As System.Windows.Forms.TextBox
End Class
