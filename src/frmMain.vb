' Main window of the program; it ties licence state, INI settings and database access to menus and
' buttons that open the other dialogs. Load checks the licence, shows the about box as a timed
' splash, reads the INI file, may update the database structure and then builds the menus through
' SetupMainMenu. Most handlers open a modal form, run a file import, clear a table after two
' confirmations or export transactions. The shared globals config and LicenceInfo drive the
' choices, and Load must save the caption in Tag before SetupMainMenu uses it to rebuild the
' title.
Imports System.IO
Imports System.Data.SqlServerCe

Public Class frmMain
  ''' <summary>
  ''' Shows the about box as a plain modal dialog with its Continue button visible, unlike the
  ''' startup splash in Load, which hides it; any exception is caught and dropped.
  ''' </summary>
  Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
    Try
      Using AboutBox_New = New AboutBox1
        With AboutBox_New
          .cmdContinue.Visible = True
          .ShowDialog()
        End With
      End Using
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Releases the database connection whenever the window closes, including through the Exit menu,
  ''' since that handler only calls Me.Close.
  ''' </summary>
  Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    CloseDB()
  End Sub

  Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' With Resume Next, a failing step does not stop the load; for example, if ReadINIfile fails,
    ' the server type check and SetupMainMenu still run.
    On Error Resume Next

    ' SetupMainMenu always rebuilds the title from Tag, so calling it again after the licence
    ' dialog never stacks a second " - DEMO" suffix.
    Me.Tag = Me.Text 'Save the caption for later use ...
    If Not (ReadLicence()) Then LicenceInfo.Demo = True
    Using AboutBox_New = New AboutBox1
      With AboutBox_New
        .cmdContinue.Visible = False
        .Show()
        ' The about box is shown modeless and this loop waits until its own code sets
        ' Timer1.Enabled to False; DoEvents keeps the splash painting and lets that timer's tick
        ' be handled, and without it the loop could not end.
        .Timer1.Enabled = True
        Do While .Timer1.Enabled
          Application.DoEvents()
        Loop
        .Close()
      End With
    End Using
    ' Settings are read only after the splash closes, and the steps below depend on the config
    ' values loaded here.
    ReadINIfile()

    ' This runs before the licence check below, so the structure update follows the INI server
    ' type even when that check then forces SQLCE.
    If (config.ServerType = ServerTypes.DBENGINE) Then UpdateDBStructure()

    If config.Maximized Then Me.WindowState = FormWindowState.Maximized

    ' Tests the DBEngine bit of the licence module flags; if the bit is missing, SQLCE is used
    ' whatever the INI file says.
    If Not (LicenceInfo.Modules And cModules.DBEngine) = cModules.DBEngine Then
      config.ServerType = ServerTypes.SQLCE
    End If

    SetupMainMenu()
  End Sub

  Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
    Try
      Using frmOptions_New = New frmOptions
        frmOptions_New.ShowDialog()
      End Using
    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' If the saved path is a folder, the dialog opens there with no file name; otherwise it is
  ''' treated as a file path, so "C:\Data\loc.csv" opens in "C:\Data" with "loc.csv" filled in. The
  ''' operator, item and status imports below repeat this pattern and should be changed together.
  ''' </summary>
  Private Sub LocationsDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocationsDataToolStripMenuItem.Click
    Try
      With OpenFileDialog1
        .Title = "Select the LOCATIONS file you wish to import."
        .InitialDirectory = CStr(IIf(IsDirectory(config.LocationPath), config.LocationPath, IO.Path.GetDirectoryName(config.LocationPath)))
        .FileName = CStr(IIf(Not (IsDirectory(config.LocationPath)), IO.Path.GetFileName(config.LocationPath), ""))
        .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
        .FilterIndex = 1
        If .ShowDialog = Windows.Forms.DialogResult.OK Then
          Dim fi As New FileInfo(.FileName)
          ' Checked again because the user can type a name into the dialog instead of picking an
          ' existing file.
          If Not (fi.Exists) Then
            MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
            Exit Sub
          End If

          ' Extensions are compared in lower case, so ".CSV" is accepted; any other extension the
          ' user types is rejected here.
          Select Case fi.Extension.ToLower
            Case ".txt", ".csv"
              ImportLocations(fi)
            Case Else
              MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
          End Select
        End If
      End With
    Catch ex As Exception
      ' Errors from the dialog or from the import routine end up here as a message instead of
      ' escaping the handler.
      MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
    End Try
  End Sub

  ''' <summary>
  ''' Same flow as the locations import, using the operator path from config and ImportOperators.
  ''' </summary>
  Private Sub OperatorImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperatorImportToolStripMenuItem.Click
    Try
      With OpenFileDialog1
        .Title = "Select the OPERATORS file you wish to import."
        .InitialDirectory = CStr(IIf(IsDirectory(config.OperatorPath), config.OperatorPath, IO.Path.GetDirectoryName(config.OperatorPath)))
        .FileName = CStr(IIf(Not (IsDirectory(config.OperatorPath)), IO.Path.GetFileName(config.OperatorPath), ""))
        .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
        .FilterIndex = 1
        If .ShowDialog = Windows.Forms.DialogResult.OK Then
          Dim fi As New FileInfo(.FileName)
          If Not (fi.Exists) Then
            MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
            Exit Sub
          End If

          Select Case fi.Extension.ToLower
            Case ".txt", ".csv"
              ImportOperators(fi)
            Case Else
              MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
          End Select
        End If
      End With
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
    End Try
  End Sub

  Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
    Me.Close()
  End Sub

  Private Sub OperatorSerialNoEditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperatorSerialNoEditToolStripMenuItem.Click
    Using frmEditOperators_New = New frmEditOperators
      With frmEditOperators_New
        .StartPosition = FormStartPosition.CenterParent
        .ShowDialog()
      End With
    End Using
  End Sub

  Private Sub LocationEditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocationEditToolStripMenuItem.Click
    Using frmEditLocations_New = New frmEditLocations
      With frmEditLocations_New
        .StartPosition = FormStartPosition.CenterParent
        .ShowDialog()
      End With
    End Using
  End Sub

  ''' <summary>
  ''' Keeps the menu group box centred on the form's outer size each time the form resizes.
  ''' </summary>
  Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    With gbMainMenu
      .Left = CInt(Me.Width / 2 - (.Width / 2))
      .Top = CInt(Me.Height / 2 - (.Height / 2))
    End With

    ' The INI file is written only when the maximized flag actually changes, not on every resize;
    ' Minimized matches neither case, so the saved state is kept.
    Select Case Me.WindowState
      Case FormWindowState.Maximized
        If Not (config.Maximized) Then
          config.Maximized = True
          WriteINIfile()
        End If
      Case FormWindowState.Normal
        If config.Maximized Then
          config.Maximized = False
          WriteINIfile()
        End If
    End Select

  End Sub

  ''' <summary>
  ''' Opens the data transfer dialog centred on this window; the button is hidden by SetupMainMenu
  ''' for read-only licences.
  ''' </summary>
  Private Sub btnTransferData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransferData.Click
    Using frmDataTransfer_New = New frmDataTransfer_VALVONIA
      With frmDataTransfer_New
        .StartPosition = FormStartPosition.CenterParent
        .ShowDialog()
      End With
    End Using
  End Sub

  Private Sub TransactionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionsToolStripMenuItem.Click
    Using frmEditTransactions_New = New frmEditTransactions
      With frmEditTransactions_New
        .StartPosition = FormStartPosition.CenterParent
        .ShowDialog()
      End With
    End Using
  End Sub

  ''' <summary>
  ''' Both prompts must be answered Yes before ClearTable runs; a No at either prompt leaves the
  ''' table untouched. The next three handlers follow the same pattern.
  ''' </summary>
  Private Sub ClearAllOperatorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllOperatorsToolStripMenuItem.Click
    Dim res As MsgBoxResult

    res = MsgBox("Clear ALL Operators from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Operators")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub
    res = MsgBox("Continuing will clear ALL Operators from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Operators")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub

    ClearTable("Operators")
  End Sub

  Private Sub ClearAllLocationsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllLocationsToolStripMenuItem1.Click
    Dim res As MsgBoxResult

    res = MsgBox("Clear ALL locations from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Locations")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub
    res = MsgBox("Continuing will clear ALL locations from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Locations")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub

    ClearTable("Locations")
  End Sub

  Private Sub ClearAllItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllItemsToolStripMenuItem.Click
    Dim res As MsgBoxResult

    res = MsgBox("Clear ALL items from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Items")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub
    res = MsgBox("Continuing will clear ALL items from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Items")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub

    ClearTable("Items")
  End Sub

  Private Sub ClearAllStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllStatusToolStripMenuItem.Click
    Dim res As MsgBoxResult

    res = MsgBox("Clear ALL status from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Status")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub
    res = MsgBox("Continuing will clear ALL status from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Status")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub

    ClearTable("Status")
  End Sub

  Private Sub ClearAllTRX_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllTRX_ToolStripMenuItem.Click
    Dim res As MsgBoxResult

    res = MsgBox("Clear ALL transactions from the database." & vbCrLf & vbCrLf & "Are you sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Transactions")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub
    res = MsgBox("Continuing will clear ALL transactions from the database." & vbCrLf & vbCrLf & "Are you absolutely sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Clear ALL Transactions")
    If Not (res = MsgBoxResult.Yes) Then Exit Sub

    ClearTable("Transactions")
  End Sub

  Private Sub ClearSelectedItemsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedItemsToolStripMenuItem1.Click
    Using frmClearItems_New = New frmClearItems
      frmClearItems_New.ShowDialog()
    End Using
  End Sub

  Private Sub ClearSelectedTRX_ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedTRX_ToolStripMenuItem.Click
    Using frmClearTransactions_New = New frmClearTransactions
      frmClearTransactions_New.ShowDialog()
    End Using
  End Sub

  ''' <summary>
  ''' The busy cursor stays on while the modal reports form is open and is turned off after it
  ''' closes.
  ''' </summary>
  Private Sub btnReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReports.Click

    Hourglass(True)
    Using frmReports_New = New frmReports
      With frmReports_New
        .ShowDialog()
      End With
    End Using
    Hourglass(False)
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    CreateCrystalSchema()
  End Sub

  ''' <summary>
  ''' Writes the XML schema of the current-location query to CurrentLocation.xsd in the application
  ''' folder; it opens the database itself and closes it when done.
  ''' </summary>
  Public Sub CreateCrystalSchema()
    '* create dataset:
    OpenDB()

    Dim da As SqlCeDataAdapter
    Dim ds As New DataSet
    Dim s As String

    ' Joining on each item's MAX(DTS) keeps only its latest transaction, so an item with rows at
    ' 09:00 and 10:00 yields only the 10:00 row, and two rows sharing the latest DTS both appear.
    ' SC counts rows with a non-empty status per recIDX, and the CASE turns a missing count into
    ' '0'; the LEFT JOINs keep transactions whose codes have no lookup row, leaving their
    ' descriptions null.
    s = "SELECT T.[IDX],T.recIDX,T.OperatorCode,O.Description,T.SerialNo,T.LocationCode,L.Description,T.ItemCode,I.Description,I.AF1,I.AF2,I.AF3,I.AF4,T.StatusCode,S.Description,CASE WHEN SC.StatusCount IS NULL THEN '0' ELSE StatusCount END AS StatusCount,T.DTS " &
        "FROM Transactions T " &
        "INNER JOIN (SELECT ItemCode, MAX(DTS) AS LastDate " &
        "FROM Transactions GROUP BY ItemCode) AS B ON T.ItemCode = B.ItemCode AND T.DTS = B.LastDate " &
        "LEFT JOIN (SELECT recIDX, Count(StatusCode) AS StatusCount FROM Transactions WHERE StatusCode <> '' GROUP BY recIDX) AS SC ON t.recIDX = SC.recIDX " &
        "LEFT JOIN Operators O ON O.OperatorCode = T.OperatorCode " &
        "LEFT JOIN Locations L ON L.LocationCode = T.LocationCode " &
        "LEFT JOIN Status S ON S.StatusCode = T.StatusCode " &
        "LEFT JOIN Items I ON I.ItemCode = T.ItemCode"

    da = New SqlCeDataAdapter(s, cn_SQLCE)
    ' The table is named CurrentLocation in the dataset, and that name is carried into the written
    ' schema.
    da.Fill(ds, "CurrentLocation")

    ds.WriteXmlSchema(My.Application.Info.DirectoryPath & "\" & "CurrentLocation.xsd")

    CloseDB()
  End Sub

  Private Sub BarcodePrintingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarcodePrintingToolStripMenuItem.Click
    Try
      Using frmBarcodePrinting_New = New frmBarcodePrinting
        frmBarcodePrinting_New.ShowDialog()
      End Using
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Same import flow as locations, driven by config.ItemPath and passing the file to ImportItems.
  ''' </summary>
  Private Sub ItemsDataFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemsDataFileToolStripMenuItem.Click
    Try
      With OpenFileDialog1
        .Title = "Select the ITEMS file you wish to import."
        .InitialDirectory = CStr(IIf(IsDirectory(config.ItemPath), config.ItemPath, IO.Path.GetDirectoryName(config.ItemPath)))
        .FileName = CStr(IIf(Not (IsDirectory(config.ItemPath)), IO.Path.GetFileName(config.ItemPath), ""))
        .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
        .FilterIndex = 1
        If .ShowDialog = Windows.Forms.DialogResult.OK Then
          Dim fi As New FileInfo(.FileName)
          If Not (fi.Exists) Then
            MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
            Exit Sub
          End If

          Select Case fi.Extension.ToLower
            Case ".txt", ".csv"
              ImportItems(fi)
            Case Else
              MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
          End Select
        End If
      End With
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
    End Try
  End Sub

  Private Sub ItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemsToolStripMenuItem.Click
    Try
      Using frmEditItems_New = New frmEditItems
        With frmEditItems_New
          .StartPosition = FormStartPosition.CenterParent
          .ShowDialog()
        End With
      End Using
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Same import flow as locations, driven by config.StatusPath and passing the file to
  ''' ImportStatus.
  ''' </summary>
  Private Sub StatusDataFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusDataFileToolStripMenuItem.Click
    Try
      With OpenFileDialog1
        .Title = "Select the STATUS file you wish to import."
        .InitialDirectory = CStr(IIf(IsDirectory(config.StatusPath), config.StatusPath, IO.Path.GetDirectoryName(config.StatusPath)))
        .FileName = CStr(IIf(Not (IsDirectory(config.StatusPath)), IO.Path.GetFileName(config.StatusPath), ""))
        .Filter = "Text Files (*.txt, *.csv)|*.txt;*.csv"
        .FilterIndex = 1
        If .ShowDialog = Windows.Forms.DialogResult.OK Then
          Dim fi As New FileInfo(.FileName)
          If Not (fi.Exists) Then
            MsgBox("Selected import file does not exist!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
            Exit Sub
          End If

          Select Case fi.Extension.ToLower
            Case ".txt", ".csv"
              ImportStatus(fi)
            Case Else
              MsgBox("Selected import file type is unsupported!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
          End Select
        End If
      End With
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Import error")
    End Try
  End Sub

  Private Sub StatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusToolStripMenuItem.Click
    Using frmEditStatus_New = New frmEditStatus
      With frmEditStatus_New
        .StartPosition = FormStartPosition.CenterParent
        .ShowDialog()
      End With
    End Using
  End Sub

  ''' <summary>
  ''' Starts in the user's Documents folder; FilterIndex is 1-based, so 2 preselects the .xlsx
  ''' entry.
  ''' </summary>
  Private Sub TransactionsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionsToolStripMenuItem1.Click
    With SaveFileDialog1
      .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
      .FileName = ""
      .Filter = "MS Excel 97 Files (*.xls)|*.xls|MS Excel 2007+ Files (*.xlsx)|*.xlsx|Text Files (*.txt)|*.txt|Comma Separated Value Files (*.csv)|*.csv"
      .FilterIndex = 2
      .OverwritePrompt = True
      If (.ShowDialog() = DialogResult.OK) Then
        ' The chosen file's extension, not the selected filter, decides whether the export runs;
        ' all four listed types go to the same ExportTransactions call.
        Select Case Path.GetExtension(.FileName).ToLower
          Case ".xls", ".xlsx", ".txt", ".csv"
            ExportTransactions(.FileName, "")
          Case Else
            MsgBox("Selected export file type is unsupported!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " Export error")
            Exit Sub
        End Select

      End If
    End With
  End Sub

  ''' <summary>
  ''' After the licence dialog closes, the menus are rebuilt, because the demo flag or the licence
  ''' modules may have changed.
  ''' </summary>
  Private Sub LicenceManagementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenceManagementToolStripMenuItem.Click
    Using frmLicence_New = New frmLicence
      frmLicence_New.ShowDialog()
      frmLicence_New.Close()
    End Using
    SetupMainMenu()
  End Sub

  ''' <summary>
  ''' Sets the demo title, shows or hides the editing menus, the transfer button and pnl4 according
  ''' to the ReadOnly licence bit, then fits the window height to the menu group box.
  ''' </summary>
  Private Sub SetupMainMenu()
    If LicenceInfo.Demo Then
      ' Tag holds the caption saved in Load.
      Me.Text = Me.Tag + " - DEMO"
    Else
      Me.Text = Me.Tag
    End If

    ' Both branches must list the same controls, so that a licence change in either direction
    ' restores every control.
    If (LicenceInfo.Modules And (cModules.ReadOnly)) = cModules.ReadOnly Then
      ImportToolStripMenuItem1.Visible = False
      ToolStripMenuItem5.Visible = False
      DataToolStripMenuItem.Visible = False
      ToolStripMenuItem2.Visible = False
      EditToolStripMenuItem.Visible = False
      btnTransferData.Visible = False
      pnl4.Visible = False
    Else
      ImportToolStripMenuItem1.Visible = True
      ToolStripMenuItem5.Visible = True
      DataToolStripMenuItem.Visible = True
      ToolStripMenuItem2.Visible = True
      EditToolStripMenuItem.Visible = True
      btnTransferData.Visible = True
      pnl4.Visible = True
    End If
    ' Makes the group box end 20 pixels below the Reports button, whatever buttons are visible
    ' above it.
    gbMainMenu.Height = btnReports.Top + btnReports.Height + 20
    ' Sums the box bottom, menu strip, caption and both borders, minus 5; with Top 40, Height 300,
    ' menu 24, caption 23 and border 1 this gives 40+300+24+23+2-5 = 384.
    Dim mcs As Integer = (gbMainMenu.Top + gbMainMenu.Height + MenuStrip1.Height + SystemInformation.CaptionHeight) + (SystemInformation.BorderSize.Height * 2) - 5
    Dim ms As New System.Drawing.Size(Me.MinimumSize.Width, mcs)
    ' Setting both MinimumSize and Size makes the window exactly that tall, at the current minimum
    ' width.
    Me.MinimumSize = ms
    Me.Size = ms
  End Sub

  ''' <summary>
  ''' Warns about licence expiry once the window first appears, and skips this for demo licences.
  ''' </summary>
  Private Sub frmMain_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
    Try
      If Not LicenceInfo.Demo Then
        ' Expired is compared as a string, and "0" means the licence is still valid; any other
        ' value shows the expired message.
        If LicenceInfo.Expired = "0" Then
          ' Day count from now to the expiry date; 1 to 29 days gives a warning, 0 says it expires
          ' today, and 30 or more shows nothing.
          Dim d As Integer = CInt(DateDiff(DateInterval.Day, Now, LicenceInfo.ExpiryDate))
          If d < 30 And d > 0 Then
            ' Adds the plural "s" unless exactly one day is left, so 5 gives "5 days" and 1 gives
            ' "1 day".
            MsgBox(("Your licence is due to expire in " & d.ToString & " day") + IIf(d = 1, "", "s"), MsgBoxStyle.Exclamation, "Licence Management")
          ElseIf d = 0 Then
            MsgBox("Your licence expires today!", MsgBoxStyle.Critical, "Licence Management")
          End If
        Else
          MsgBox("Your licence has expired!", MsgBoxStyle.Exclamation, "Licence Management")
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub
End Class
