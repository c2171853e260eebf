<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
    Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ImportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
    Me.OperatorImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
    Me.LocationsDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
    Me.ItemsDataFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
    Me.StatusDataFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
    Me.ExportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.TransactionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator
    Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.OperatorSerialNoEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
    Me.LocationEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
    Me.ItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
    Me.StatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
    Me.TransactionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
    Me.DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearOperatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearAllOperatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
    Me.ClearLocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearAllLocationsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
    Me.ClearItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearAllItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearSelectedItemsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
    Me.ClearStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearAllStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
    Me.ClearTransactionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearAllTRX_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ClearSelectedTRX_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
    Me.BarcodePrintingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
    Me.LicenceManagementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
    Me.gbMainMenu = New System.Windows.Forms.GroupBox
    Me.Button1 = New System.Windows.Forms.Button
    Me.btnReports = New System.Windows.Forms.Button
    Me.pnl4 = New System.Windows.Forms.Panel
    Me.btnTransferData = New System.Windows.Forms.Button
    Me.pnl2 = New System.Windows.Forms.Panel
    Me.Panel3 = New System.Windows.Forms.Panel
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.pnl1 = New System.Windows.Forms.Panel
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
    Me.MenuStrip1.SuspendLayout()
    Me.gbMainMenu.SuspendLayout()
    Me.SuspendLayout()
    '
    'MenuStrip1
    '
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(352, 24)
    Me.MenuStrip1.TabIndex = 2
    Me.MenuStrip1.Text = "MenuStrip1"
    '
    'FileToolStripMenuItem
    '
    Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportToolStripMenuItem1, Me.ToolStripMenuItem5, Me.ExportDataToolStripMenuItem, Me.ToolStripMenuItem15, Me.ExitToolStripMenuItem})
    Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
    Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
    Me.FileToolStripMenuItem.Text = "File"
    '
    'ImportToolStripMenuItem1
    '
    Me.ImportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperatorImportToolStripMenuItem, Me.ToolStripMenuItem9, Me.LocationsDataToolStripMenuItem, Me.ToolStripMenuItem11, Me.ItemsDataFileToolStripMenuItem, Me.ToolStripMenuItem12, Me.StatusDataFileToolStripMenuItem})
    Me.ImportToolStripMenuItem1.Image = CType(resources.GetObject("ImportToolStripMenuItem1.Image"), System.Drawing.Image)
    Me.ImportToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Fuchsia
    Me.ImportToolStripMenuItem1.Name = "ImportToolStripMenuItem1"
    Me.ImportToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
    Me.ImportToolStripMenuItem1.Text = "Import"
    '
    'OperatorImportToolStripMenuItem
    '
    Me.OperatorImportToolStripMenuItem.Image = CType(resources.GetObject("OperatorImportToolStripMenuItem.Image"), System.Drawing.Image)
    Me.OperatorImportToolStripMenuItem.Name = "OperatorImportToolStripMenuItem"
    Me.OperatorImportToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
    Me.OperatorImportToolStripMenuItem.Text = "Operators Data File"
    '
    'ToolStripMenuItem9
    '
    Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
    Me.ToolStripMenuItem9.Size = New System.Drawing.Size(176, 6)
    '
    'LocationsDataToolStripMenuItem
    '
    Me.LocationsDataToolStripMenuItem.Image = CType(resources.GetObject("LocationsDataToolStripMenuItem.Image"), System.Drawing.Image)
    Me.LocationsDataToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
    Me.LocationsDataToolStripMenuItem.Name = "LocationsDataToolStripMenuItem"
    Me.LocationsDataToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
    Me.LocationsDataToolStripMenuItem.Text = "Locations Data File"
    '
    'ToolStripMenuItem11
    '
    Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
    Me.ToolStripMenuItem11.Size = New System.Drawing.Size(176, 6)
    '
    'ItemsDataFileToolStripMenuItem
    '
    Me.ItemsDataFileToolStripMenuItem.Image = CType(resources.GetObject("ItemsDataFileToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ItemsDataFileToolStripMenuItem.Name = "ItemsDataFileToolStripMenuItem"
    Me.ItemsDataFileToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
    Me.ItemsDataFileToolStripMenuItem.Text = "Items Data File"
    '
    'ToolStripMenuItem12
    '
    Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
    Me.ToolStripMenuItem12.Size = New System.Drawing.Size(176, 6)
    '
    'StatusDataFileToolStripMenuItem
    '
    Me.StatusDataFileToolStripMenuItem.Image = CType(resources.GetObject("StatusDataFileToolStripMenuItem.Image"), System.Drawing.Image)
    Me.StatusDataFileToolStripMenuItem.Name = "StatusDataFileToolStripMenuItem"
    Me.StatusDataFileToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
    Me.StatusDataFileToolStripMenuItem.Text = "Status Data File"
    '
    'ToolStripMenuItem5
    '
    Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
    Me.ToolStripMenuItem5.Size = New System.Drawing.Size(149, 6)
    '
    'ExportDataToolStripMenuItem
    '
    Me.ExportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransactionsToolStripMenuItem1})
    Me.ExportDataToolStripMenuItem.Image = CType(resources.GetObject("ExportDataToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ExportDataToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
    Me.ExportDataToolStripMenuItem.Name = "ExportDataToolStripMenuItem"
    Me.ExportDataToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
    Me.ExportDataToolStripMenuItem.Text = "Export"
    '
    'TransactionsToolStripMenuItem1
    '
    Me.TransactionsToolStripMenuItem1.Image = CType(resources.GetObject("TransactionsToolStripMenuItem1.Image"), System.Drawing.Image)
    Me.TransactionsToolStripMenuItem1.Name = "TransactionsToolStripMenuItem1"
    Me.TransactionsToolStripMenuItem1.Size = New System.Drawing.Size(231, 22)
    Me.TransactionsToolStripMenuItem1.Text = "Current Item Location / Status"
    '
    'ToolStripMenuItem15
    '
    Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
    Me.ToolStripMenuItem15.Size = New System.Drawing.Size(149, 6)
    '
    'ExitToolStripMenuItem
    '
    Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
    Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
    Me.ExitToolStripMenuItem.Text = "Exit"
    '
    'EditToolStripMenuItem
    '
    Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OperatorSerialNoEditToolStripMenuItem, Me.ToolStripMenuItem1, Me.LocationEditToolStripMenuItem, Me.ToolStripMenuItem3, Me.ItemsToolStripMenuItem, Me.ToolStripMenuItem13, Me.StatusToolStripMenuItem, Me.ToolStripMenuItem14, Me.TransactionsToolStripMenuItem})
    Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
    Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
    Me.EditToolStripMenuItem.Text = "Edit"
    '
    'OperatorSerialNoEditToolStripMenuItem
    '
    Me.OperatorSerialNoEditToolStripMenuItem.Image = CType(resources.GetObject("OperatorSerialNoEditToolStripMenuItem.Image"), System.Drawing.Image)
    Me.OperatorSerialNoEditToolStripMenuItem.Name = "OperatorSerialNoEditToolStripMenuItem"
    Me.OperatorSerialNoEditToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
    Me.OperatorSerialNoEditToolStripMenuItem.Text = "Operators"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(143, 6)
    '
    'LocationEditToolStripMenuItem
    '
    Me.LocationEditToolStripMenuItem.Image = CType(resources.GetObject("LocationEditToolStripMenuItem.Image"), System.Drawing.Image)
    Me.LocationEditToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
    Me.LocationEditToolStripMenuItem.Name = "LocationEditToolStripMenuItem"
    Me.LocationEditToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
    Me.LocationEditToolStripMenuItem.Text = "Locations"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(143, 6)
    '
    'ItemsToolStripMenuItem
    '
    Me.ItemsToolStripMenuItem.Image = CType(resources.GetObject("ItemsToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ItemsToolStripMenuItem.Name = "ItemsToolStripMenuItem"
    Me.ItemsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
    Me.ItemsToolStripMenuItem.Text = "Items"
    '
    'ToolStripMenuItem13
    '
    Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
    Me.ToolStripMenuItem13.Size = New System.Drawing.Size(143, 6)
    '
    'StatusToolStripMenuItem
    '
    Me.StatusToolStripMenuItem.Image = CType(resources.GetObject("StatusToolStripMenuItem.Image"), System.Drawing.Image)
    Me.StatusToolStripMenuItem.Name = "StatusToolStripMenuItem"
    Me.StatusToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
    Me.StatusToolStripMenuItem.Text = "Status"
    '
    'ToolStripMenuItem14
    '
    Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
    Me.ToolStripMenuItem14.Size = New System.Drawing.Size(143, 6)
    '
    'TransactionsToolStripMenuItem
    '
    Me.TransactionsToolStripMenuItem.Image = CType(resources.GetObject("TransactionsToolStripMenuItem.Image"), System.Drawing.Image)
    Me.TransactionsToolStripMenuItem.Name = "TransactionsToolStripMenuItem"
    Me.TransactionsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
    Me.TransactionsToolStripMenuItem.Text = "Transactions"
    '
    'ToolsToolStripMenuItem
    '
    Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ToolStripMenuItem2, Me.DataToolStripMenuItem, Me.ToolStripMenuItem7, Me.BarcodePrintingToolStripMenuItem})
    Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
    Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
    Me.ToolsToolStripMenuItem.Text = "Tools"
    '
    'OptionsToolStripMenuItem
    '
    Me.OptionsToolStripMenuItem.Image = CType(resources.GetObject("OptionsToolStripMenuItem.Image"), System.Drawing.Image)
    Me.OptionsToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
    Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
    Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
    Me.OptionsToolStripMenuItem.Text = "Options"
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(160, 6)
    '
    'DataToolStripMenuItem
    '
    Me.DataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearOperatorsToolStripMenuItem, Me.ToolStripMenuItem4, Me.ClearLocationsToolStripMenuItem, Me.ToolStripMenuItem6, Me.ClearItemsToolStripMenuItem, Me.ToolStripMenuItem8, Me.ClearStatusToolStripMenuItem, Me.ToolStripMenuItem10, Me.ClearTransactionsToolStripMenuItem})
    Me.DataToolStripMenuItem.Image = CType(resources.GetObject("DataToolStripMenuItem.Image"), System.Drawing.Image)
    Me.DataToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
    Me.DataToolStripMenuItem.Name = "DataToolStripMenuItem"
    Me.DataToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
    Me.DataToolStripMenuItem.Text = "Data"
    '
    'ClearOperatorsToolStripMenuItem
    '
    Me.ClearOperatorsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllOperatorsToolStripMenuItem})
    Me.ClearOperatorsToolStripMenuItem.Image = CType(resources.GetObject("ClearOperatorsToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ClearOperatorsToolStripMenuItem.Name = "ClearOperatorsToolStripMenuItem"
    Me.ClearOperatorsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
    Me.ClearOperatorsToolStripMenuItem.Text = "Clear Operators"
    '
    'ClearAllOperatorsToolStripMenuItem
    '
    Me.ClearAllOperatorsToolStripMenuItem.Name = "ClearAllOperatorsToolStripMenuItem"
    Me.ClearAllOperatorsToolStripMenuItem.Size = New System.Drawing.Size(96, 22)
    Me.ClearAllOperatorsToolStripMenuItem.Text = "All"
    '
    'ToolStripMenuItem4
    '
    Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
    Me.ToolStripMenuItem4.Size = New System.Drawing.Size(171, 6)
    '
    'ClearLocationsToolStripMenuItem
    '
    Me.ClearLocationsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllLocationsToolStripMenuItem1})
    Me.ClearLocationsToolStripMenuItem.Image = CType(resources.GetObject("ClearLocationsToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ClearLocationsToolStripMenuItem.Name = "ClearLocationsToolStripMenuItem"
    Me.ClearLocationsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
    Me.ClearLocationsToolStripMenuItem.Text = "Clear Locations"
    '
    'ClearAllLocationsToolStripMenuItem1
    '
    Me.ClearAllLocationsToolStripMenuItem1.Name = "ClearAllLocationsToolStripMenuItem1"
    Me.ClearAllLocationsToolStripMenuItem1.Size = New System.Drawing.Size(96, 22)
    Me.ClearAllLocationsToolStripMenuItem1.Text = "All"
    '
    'ToolStripMenuItem6
    '
    Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
    Me.ToolStripMenuItem6.Size = New System.Drawing.Size(171, 6)
    '
    'ClearItemsToolStripMenuItem
    '
    Me.ClearItemsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllItemsToolStripMenuItem, Me.ClearSelectedItemsToolStripMenuItem1})
    Me.ClearItemsToolStripMenuItem.Image = CType(resources.GetObject("ClearItemsToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ClearItemsToolStripMenuItem.Name = "ClearItemsToolStripMenuItem"
    Me.ClearItemsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
    Me.ClearItemsToolStripMenuItem.Text = "Clear Items"
    '
    'ClearAllItemsToolStripMenuItem
    '
    Me.ClearAllItemsToolStripMenuItem.Name = "ClearAllItemsToolStripMenuItem"
    Me.ClearAllItemsToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
    Me.ClearAllItemsToolStripMenuItem.Text = "All"
    '
    'ClearSelectedItemsToolStripMenuItem1
    '
    Me.ClearSelectedItemsToolStripMenuItem1.Name = "ClearSelectedItemsToolStripMenuItem1"
    Me.ClearSelectedItemsToolStripMenuItem1.Size = New System.Drawing.Size(126, 22)
    Me.ClearSelectedItemsToolStripMenuItem1.Text = "Selected"
    '
    'ToolStripMenuItem8
    '
    Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
    Me.ToolStripMenuItem8.Size = New System.Drawing.Size(171, 6)
    '
    'ClearStatusToolStripMenuItem
    '
    Me.ClearStatusToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllStatusToolStripMenuItem})
    Me.ClearStatusToolStripMenuItem.Image = CType(resources.GetObject("ClearStatusToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ClearStatusToolStripMenuItem.Name = "ClearStatusToolStripMenuItem"
    Me.ClearStatusToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
    Me.ClearStatusToolStripMenuItem.Text = "Clear Status"
    '
    'ClearAllStatusToolStripMenuItem
    '
    Me.ClearAllStatusToolStripMenuItem.Name = "ClearAllStatusToolStripMenuItem"
    Me.ClearAllStatusToolStripMenuItem.Size = New System.Drawing.Size(96, 22)
    Me.ClearAllStatusToolStripMenuItem.Text = "All"
    '
    'ToolStripMenuItem10
    '
    Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
    Me.ToolStripMenuItem10.Size = New System.Drawing.Size(171, 6)
    '
    'ClearTransactionsToolStripMenuItem
    '
    Me.ClearTransactionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearAllTRX_ToolStripMenuItem, Me.ClearSelectedTRX_ToolStripMenuItem})
    Me.ClearTransactionsToolStripMenuItem.Image = CType(resources.GetObject("ClearTransactionsToolStripMenuItem.Image"), System.Drawing.Image)
    Me.ClearTransactionsToolStripMenuItem.Name = "ClearTransactionsToolStripMenuItem"
    Me.ClearTransactionsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
    Me.ClearTransactionsToolStripMenuItem.Text = "Clear Transactions"
    '
    'ClearAllTRX_ToolStripMenuItem
    '
    Me.ClearAllTRX_ToolStripMenuItem.Name = "ClearAllTRX_ToolStripMenuItem"
    Me.ClearAllTRX_ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
    Me.ClearAllTRX_ToolStripMenuItem.Text = "All"
    '
    'ClearSelectedTRX_ToolStripMenuItem
    '
    Me.ClearSelectedTRX_ToolStripMenuItem.Name = "ClearSelectedTRX_ToolStripMenuItem"
    Me.ClearSelectedTRX_ToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
    Me.ClearSelectedTRX_ToolStripMenuItem.Text = "Selected"
    '
    'ToolStripMenuItem7
    '
    Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
    Me.ToolStripMenuItem7.Size = New System.Drawing.Size(160, 6)
    '
    'BarcodePrintingToolStripMenuItem
    '
    Me.BarcodePrintingToolStripMenuItem.Image = CType(resources.GetObject("BarcodePrintingToolStripMenuItem.Image"), System.Drawing.Image)
    Me.BarcodePrintingToolStripMenuItem.Name = "BarcodePrintingToolStripMenuItem"
    Me.BarcodePrintingToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
    Me.BarcodePrintingToolStripMenuItem.Text = "Barcode Printing"
    '
    'HelpToolStripMenuItem
    '
    Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ToolStripMenuItem16, Me.LicenceManagementToolStripMenuItem})
    Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
    Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
    Me.HelpToolStripMenuItem.Text = "Help"
    '
    'AboutToolStripMenuItem
    '
    Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
    Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
    Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
    Me.AboutToolStripMenuItem.Text = "About"
    '
    'ToolStripMenuItem16
    '
    Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
    Me.ToolStripMenuItem16.Size = New System.Drawing.Size(182, 6)
    '
    'LicenceManagementToolStripMenuItem
    '
    Me.LicenceManagementToolStripMenuItem.Image = CType(resources.GetObject("LicenceManagementToolStripMenuItem.Image"), System.Drawing.Image)
    Me.LicenceManagementToolStripMenuItem.Name = "LicenceManagementToolStripMenuItem"
    Me.LicenceManagementToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
    Me.LicenceManagementToolStripMenuItem.Text = "Licence Management"
    '
    'gbMainMenu
    '
    Me.gbMainMenu.BackColor = System.Drawing.SystemColors.Control
    Me.gbMainMenu.Controls.Add(Me.Button1)
    Me.gbMainMenu.Controls.Add(Me.btnReports)
    Me.gbMainMenu.Controls.Add(Me.pnl4)
    Me.gbMainMenu.Controls.Add(Me.btnTransferData)
    Me.gbMainMenu.Controls.Add(Me.pnl2)
    Me.gbMainMenu.Controls.Add(Me.Panel3)
    Me.gbMainMenu.Controls.Add(Me.Panel2)
    Me.gbMainMenu.Controls.Add(Me.pnl1)
    Me.gbMainMenu.Location = New System.Drawing.Point(11, 29)
    Me.gbMainMenu.Name = "gbMainMenu"
    Me.gbMainMenu.Size = New System.Drawing.Size(331, 245)
    Me.gbMainMenu.TabIndex = 3
    Me.gbMainMenu.TabStop = False
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(23, -5)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(100, 25)
    Me.Button1.TabIndex = 2
    Me.Button1.Text = "Crystal Schema"
    Me.Button1.UseVisualStyleBackColor = True
    Me.Button1.Visible = False
    '
    'btnReports
    '
    Me.btnReports.Dock = System.Windows.Forms.DockStyle.Top
    Me.btnReports.Image = CType(resources.GetObject("btnReports.Image"), System.Drawing.Image)
    Me.btnReports.Location = New System.Drawing.Point(23, 136)
    Me.btnReports.Name = "btnReports"
    Me.btnReports.Size = New System.Drawing.Size(285, 100)
    Me.btnReports.TabIndex = 4
    Me.btnReports.Text = "Reports"
    Me.btnReports.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnReports.UseVisualStyleBackColor = True
    '
    'pnl4
    '
    Me.pnl4.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl4.Location = New System.Drawing.Point(23, 131)
    Me.pnl4.Name = "pnl4"
    Me.pnl4.Size = New System.Drawing.Size(285, 5)
    Me.pnl4.TabIndex = 11
    '
    'btnTransferData
    '
    Me.btnTransferData.Dock = System.Windows.Forms.DockStyle.Top
    Me.btnTransferData.Image = CType(resources.GetObject("btnTransferData.Image"), System.Drawing.Image)
    Me.btnTransferData.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.btnTransferData.Location = New System.Drawing.Point(23, 31)
    Me.btnTransferData.Name = "btnTransferData"
    Me.btnTransferData.Size = New System.Drawing.Size(285, 100)
    Me.btnTransferData.TabIndex = 3
    Me.btnTransferData.Text = "Transfer Data"
    Me.btnTransferData.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnTransferData.UseVisualStyleBackColor = True
    '
    'pnl2
    '
    Me.pnl2.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl2.Location = New System.Drawing.Point(23, 26)
    Me.pnl2.Name = "pnl2"
    Me.pnl2.Size = New System.Drawing.Size(285, 5)
    Me.pnl2.TabIndex = 9
    '
    'Panel3
    '
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
    Me.Panel3.Location = New System.Drawing.Point(308, 26)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(20, 216)
    Me.Panel3.TabIndex = 7
    '
    'Panel2
    '
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel2.Location = New System.Drawing.Point(3, 26)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(20, 216)
    Me.Panel2.TabIndex = 6
    '
    'pnl1
    '
    Me.pnl1.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl1.Location = New System.Drawing.Point(3, 16)
    Me.pnl1.Name = "pnl1"
    Me.pnl1.Size = New System.Drawing.Size(325, 10)
    Me.pnl1.TabIndex = 5
    '
    'OpenFileDialog1
    '
    Me.OpenFileDialog1.FileName = "OpenFileDialog1"
    '
    'frmMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(352, 284)
    Me.Controls.Add(Me.gbMainMenu)
    Me.Controls.Add(Me.MenuStrip1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(358, 316)
    Me.Name = "frmMain"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "VALVONIA-Logger"
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    Me.gbMainMenu.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
  Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ImportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OperatorImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents LocationsDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents DataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearTransactionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearAllTRX_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearSelectedTRX_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents gbMainMenu As System.Windows.Forms.GroupBox
  Friend WithEvents btnReports As System.Windows.Forms.Button
  Friend WithEvents pnl4 As System.Windows.Forms.Panel
  Friend WithEvents btnTransferData As System.Windows.Forms.Button
  Friend WithEvents pnl2 As System.Windows.Forms.Panel
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents pnl1 As System.Windows.Forms.Panel
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents OperatorSerialNoEditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents LocationEditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents TransactionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearOperatorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearAllOperatorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ClearLocationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearAllLocationsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents BarcodePrintingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
  Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ItemsDataFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearAllItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearSelectedItemsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents StatusDataFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents StatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ClearStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ClearAllStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ExportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents TransactionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents LicenceManagementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
