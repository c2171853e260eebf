''' <summary>
''' Lets the user choose a database server type, edit the connection settings for both types and
''' four AF text values, and run maintenance on compact-edition .sdf files. Load copies config into
''' the controls and shows the matching panel through ShowDBPanel. OK validates the input, copies
''' every control back into config, saves through Common.WriteINIfile and closes, while Cancel
''' closes without writing config. The create, repair and shrink buttons pass a file picked in a
''' dialog to DBStuff and show a message only when it returns True, and only create can change the
''' active path, which it saves at once.
''' </summary>
Public Class frmOptions

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' On Error Resume Next, used here and in most handlers, skips any failing statement and
        ' carries on with the next one.
        On Error Resume Next
        Me.Close()
    End Sub
    Private Sub btnShrink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShrink.Click
        On Error Resume Next

        ' Choosing No ends the handler before any dialog opens, and Yes goes on to the file
        ' picker.
        If MsgBox("Please ensure you have taken a backup of the database prior to doing a shrink!" & vbCrLf & vbCrLf & _
                  "Would you like to continue with the database shrink process?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Shrink Database") = MsgBoxResult.No Then
            Exit Sub
        End If

        With OpenFileDialog1
            .Title = "Select the database you wish to shrink"
            ' Folder and name both come from the configured path, so the dialog opens on the
            ' active database: a path of C:\Data\app.sdf gives folder C:\Data and name app.sdf.
            .InitialDirectory = IO.Path.GetDirectoryName(config.SQLCE_DBPath.Trim)
            .FileName = IO.Path.GetFileName(config.SQLCE_DBPath.Trim)
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1
            If .ShowDialog = DialogResult.OK Then
                ' A False result shows nothing here, so the success message is the only feedback
                ' this handler gives.
                If DBStuff.ShrinkDB_SQLCE(.FileName) Then
                    MsgBox("Database shrink successful.", MsgBoxStyle.Information, "Shrink database result")
                End If
            End If
        End With
    End Sub
    Private Sub btnRepair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRepair.Click
        On Error Resume Next

        If MsgBox("Please ensure you have taken a backup of the database prior to doing a repair and update!" & vbCrLf & vbCrLf & _
                  "Would you like to continue with the database repair and update process?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Repair Database") = MsgBoxResult.No Then
            Exit Sub
        End If

        With OpenFileDialog1
            .Title = "Select the database you wish to repair and update"
            .InitialDirectory = IO.Path.GetDirectoryName(config.SQLCE_DBPath.Trim)
            .FileName = IO.Path.GetFileName(config.SQLCE_DBPath.Trim)
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1
            If .ShowDialog = DialogResult.OK Then
                ' The chosen file is repaired, not config.SQLCE_DBPath, so a database other than
                ' the active one can be repaired without changing settings.
                If DBStuff.RepairDB_SQLCE(.FileName) Then
                    MsgBox("Database repair successful.", MsgBoxStyle.Information, "Repair database result")
                    ' The structure update runs only after a repair that reports success, and a
                    ' failed update reports its own error instead of this message.
                    If DBStuff.UpdateDBStructure_SQLCE(.FileName) Then
                        MsgBox("Database updates successful.", MsgBoxStyle.Information, "Update database result")
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub btnCreateDB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCreateDB.Click
        On Error Resume Next

        With SaveFileDialog1
            .Title = "Specify location and filename for the new database"
            .InitialDirectory = IO.Path.GetDirectoryName(config.SQLCE_DBPath.Trim)
            ' The name is cleared so the user types a new one, and with OverwritePrompt off,
            ' picking an existing file gives no overwrite warning before CreateDB_SQLCE receives
            ' it.
            .FileName = ""
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1
            .OverwritePrompt = False
            If .ShowDialog = DialogResult.OK Then
                If DBStuff.CreateDB_SQLCE(.FileName) Then
                    MsgBox("Database creation successful.", MsgBoxStyle.Information, "Create database result")
                    If MsgBox("Would you like to make this database your active database?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Create database result") = MsgBoxResult.Yes Then
                        ' The new path becomes active and is written to the INI file straight
                        ' away, so pressing Cancel afterwards does not undo the switch.
                        config.SQLCE_DBPath = .FileName
                        ' btnOK_Click copies txtDBPath back into config, so refreshing it here
                        ' keeps a later OK from restoring the old path.
                        txtDBPath.Text = config.SQLCE_DBPath.Trim
                        Common.WriteINIfile()
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next

        With cbServerType
            .Items.Clear()
            .Items.Add("SQL Server Compact Edition")
            ' The second item is added only when bit value 1 of LicenceInfo.Modules is set, and
            ' SelectedIndex takes config.ServerType as an item position. If there is no such item,
            ' the assignment raises an error that is skipped and nothing is selected.
            If (LicenceInfo.Modules And 1) = 1 Then .Items.Add("Database Engine")
            .SelectedIndex = config.ServerType
        End With
        txtDBPath.Text = config.SQLCE_DBPath.Trim
        nud_SQLCE_Connection_Timeout.Value = config.SQLCE_Connection_Timeout
        nud_SQLCE_Execution_Timeout.Value = config.SQLCE_Execution_Timeout
        nud_SQLCE_Max_DB_Size.Value = config.SQLCE_Max_DB_Size

        tbSQLServerName.Text = config.DBE_ServerName
        tbSQLUsername.Text = config.DBE_Username
        ' The stored password goes through Crypto.decrypt for display, and btnOK_Click passes the
        ' edited text through Crypto.encrypt before storing it.
        tbSQLPassword.Text = Crypto.decrypt(config.DBE_Password)
        tbSQLDatabaseName.Text = config.DBE_DatabaseName
        nud_DBE_Connection_Timeout.Value = config.DBE_Connection_Timeout
        nud_DBE_Execution_Timeout.Value = config.DBE_Execution_Timeout

        txtAF1.Text = config.AF1.Trim
        txtAF2.Text = config.AF2.Trim
        txtAF3.Text = config.AF3.Trim
        txtAF4.Text = config.AF4.Trim


        ' Setting SelectedIndex above fires cbServerType_SelectedIndexChanged only when the index
        ' changes, so this call shows the panel from config even when no event fired.
        ShowDBPanel(config.ServerType)

        ' When bit value 16 is set, the tab at position 2 is removed and all three maintenance
        ' buttons are hidden.
        If (LicenceInfo.Modules And 16) = 16 Then
            TabControl1.TabPages.RemoveAt(2)
            btnCreateDB.Visible = False
            btnRepair.Visible = False
            btnShrink.Visible = False
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        On Error Resume Next

        ' The index is compared directly with ServerTypes values. An index matching neither case,
        ' such as -1 with nothing selected, leaves config.ServerType unchanged but still saves
        ' every other field.
        Select Case cbServerType.SelectedIndex
            Case ServerTypes.SQLCE
                With txtDBPath
                    ' Only the compact-edition choice is checked, and an empty or missing path
                    ' exits before anything is written. The database engine choice is saved
                    ' without checking server or database name.
                    If .Text.Length = 0 Then
                        MsgBox("Database location is missing!", MsgBoxStyle.Exclamation, MyBase.Text & " Error")
                        Exit Sub
                    ElseIf Not IO.File.Exists(.Text) Then
                        MsgBox("Database does not exist at specified location!", MsgBoxStyle.Exclamation, MyBase.Text & " Error")
                        Exit Sub
                    End If
                End With
                config.ServerType = ServerTypes.SQLCE
            Case ServerTypes.DBENGINE
                config.ServerType = ServerTypes.DBENGINE
        End Select
        ' Settings for both server types are copied back whichever type is selected, so the hidden
        ' panel's values are saved too.
        config.SQLCE_DBPath = txtDBPath.Text.Trim
        config.SQLCE_Connection_Timeout = nud_SQLCE_Connection_Timeout.Value
        config.SQLCE_Execution_Timeout = nud_SQLCE_Execution_Timeout.Value
        config.SQLCE_Max_DB_Size = nud_SQLCE_Max_DB_Size.Value

        config.DBE_ServerName = tbSQLServerName.Text.Trim
        config.DBE_Username = tbSQLUsername.Text.Trim
        config.DBE_Password = Crypto.encrypt(tbSQLPassword.Text.Trim)
        config.DBE_DatabaseName = tbSQLDatabaseName.Text.Trim
        config.DBE_Connection_Timeout = nud_DBE_Connection_Timeout.Value
        config.DBE_Execution_Timeout = nud_DBE_Execution_Timeout.Value

        config.AF1 = txtAF1.Text.Trim
        config.AF2 = txtAF2.Text.Trim
        config.AF3 = txtAF3.Text.Trim
        config.AF4 = txtAF4.Text.Trim

        Common.WriteINIfile()
        ' UpdateDBStructure runs only for the database engine, and only after the new settings
        ' have been written.
        If config.ServerType = ServerTypes.DBENGINE Then DBStuff.UpdateDBStructure()
        Me.Close()
    End Sub
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        On Error Resume Next

        With OpenFileDialog1
            .Title = "Select the database"
            .InitialDirectory = IO.Path.GetDirectoryName(config.SQLCE_DBPath.Trim)
            .FileName = IO.Path.GetFileName(config.SQLCE_DBPath.Trim)
            .Filter = "SQLCE Database Files (*.sdf)|*.sdf"
            .FilterIndex = 1
            ' These make the dialog itself refuse a missing file or folder. They stay set on the
            ' shared OpenFileDialog1, so later shrink and repair dialogs keep them.
            .CheckFileExists = True
            .CheckPathExists = True
            If .ShowDialog = DialogResult.OK Then
                ' Only the text box changes here, and config is updated when OK is pressed.
                txtDBPath.Text = .FileName
            End If
        End With
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged

        ' Index 0 focuses the server type and index 1 selects the first AF box, while any other
        ' tab leaves focus alone.
        Select Case TabControl1.SelectedIndex
            Case 0
                cbServerType.Focus()
            Case 1
                txtAF1.SelectAll()
                txtAF1.Focus()

        End Select
    End Sub


    Private Sub cbServerType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbServerType.SelectedIndexChanged

        ' SelectedIndex is passed as a ServerTypes value, so -1 falls into Case Else and hides
        ' both panels.
        ShowDBPanel(cbServerType.SelectedIndex)

    End Sub
    Private Sub ShowDBPanel(ByVal ServerType As ServerTypes)
        On Error Resume Next

        Select Case ServerType
            Case ServerTypes.SQLCE
                With pnlSQLCE
                    ' Both panels are placed at the same point (6, 73), so whichever one is
                    ' visible fills the same spot while the other is hidden.
                    .Left = 6
                    .Top = 73
                    .Visible = True
                End With
                pnlSQL.Visible = False
            Case ServerTypes.DBENGINE
                With pnlSQL
                    .Left = 6
                    .Top = 73
                    .Visible = True
                End With
                pnlSQLCE.Visible = False
            Case Else
                pnlSQL.Visible = False
                pnlSQLCE.Visible = False
        End Select
    End Sub

    Private Sub frmOptions_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' Focus is set in Shown rather than Load because a control cannot take focus before its
        ' form is visible.
        cbServerType.Focus()
    End Sub

    Private Sub btnBrowseServers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowseServers.Click

        ' A new frmBrowse4 is made for each click and is closed and disposed whatever the dialog
        ' result, and Selected is read only on OK.
        Dim frmBrowse As New frmBrowse4
        With frmBrowse
            .OpMode = frmBrowse4.BrowseMode.Servers
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                tbSQLServerName.Text = .Selected
            End If
            .Close()
            .Dispose()
        End With

    End Sub
    Private Sub btnBrowseDatabases_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowseDatabases.Click

        ' An empty server name stops here. Otherwise the username and password are passed as typed
        ' in the text boxes, not the saved config values.
        If tbSQLServerName.Text.Length = 0 Then
            MsgBox("You must specify a server name first!", MsgBoxStyle.Exclamation, "Browse for Databases")
            Exit Sub
        End If

        Dim frmBrowse As New frmBrowse4
        With frmBrowse
            .OpMode = frmBrowse4.BrowseMode.Databases
            .SQLServerName = tbSQLServerName.Text
            .SQLUsername = tbSQLUsername.Text
            .SQLPassword = tbSQLPassword.Text

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                tbSQLDatabaseName.Text = .Selected
            End If
            .Close()
            .Dispose()
        End With

    End Sub
End Class
