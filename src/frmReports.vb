' Builds and shows reports over operators, locations, items, statuses and the transaction history,
' reading from a SQL Server Compact file or a SQL Server connection as config.ServerType selects.
' The user picks a report in cbReportType, and its change handler enables only the filter controls
' that the report's query can use. When the report is run, CreateWHEREstring turns the enabled,
' non-blank filters into a WHERE body and a readable criteria line. btnRunReport_Click runs one
' SELECT, fills a DataSet, binds it to the matching Crystal report class, stamps the header text
' and shows it modally in frmCrystal. OpenDB in Load and CloseDB in FormClosing bracket every
' query the form runs.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient

Public Class frmReports

#Region "Private Enumerations"
    ''' <summary>
    ''' The values are the positions of the entries added to cbReportType in Load. Both the enable
    ''' handler and the run handler compare cbReportType.SelectedIndex directly against them, so the
    ''' numbers and the drop-down order must stay in step. Paired by-item and by-location reports
    ''' share a filter layout but run separate cases in btnRunReport_Click.
    ''' </summary>
    Private Enum ReportTypes As Integer
        LIST_OPS = 0
        LIST_LOCATIONS = 1
        LIST_ITEMS = 2
        LIST_STATUS = 3
        CURRENT_LOCATION_BY_ITEM = 4
        CURRENT_LOCATION_BY_LOCATION = 5
        ITEM_STATUS_BY_ITEM = 6
        ITEM_STATUS_BY_LOCATION = 7
        RAW_BY_ITEM = 8
        RAW_BY_LOCATION = 9
    End Enum
#End Region

    ''' <summary>
    ''' Runs however the form is closed, including when Load itself calls Me.Close after OpenDB
    ''' fails.
    ''' </summary>
    Private Sub frmReports_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' With errors suppressed, a failure in CloseDB cannot stop the form from closing, and the
        ' cursor reset below still runs.
        On Error Resume Next
        ' Pairs with the OpenDB call in Load. After this, no query in this form has an open
        ' database to use.
        CloseDB()
        ' This turns off a busy cursor that an error might have left on during a report run.
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' Prepares the form in a fixed order: the database, blank filters, field labels, the report
    ''' list, and then the filter combos.
    ''' </summary>
    Private Sub frmReports_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Any statement that fails here is skipped, so the form still opens with whatever setup
        ' succeeded.
        On Error Resume Next
        ' open DB
        If Not OpenDB() Then
            ' Closing here is the only response to a failed OpenDB. The user gets a closed form
            ' rather than a report screen with no database behind it.
            Me.Close()
        End If
        ' clear all selection
        CleanStart()
        ' load the additional fields' names into the labels
        If config.AF1.Trim() <> "" Then lblAF1.Text = Mid(config.AF1.Trim(), 1, 20)
        ' This is the same rule as AF1: a configured name of 20 characters at most, or the
        ' designer text when blank.
        If config.AF2.Trim() <> "" Then lblAF2.Text = Mid(config.AF2.Trim(), 1, 20)
        ' This is the same rule for the third additional field.
        If config.AF3.Trim() <> "" Then lblAF3.Text = Mid(config.AF3.Trim(), 1, 20)
        ' This is the same rule for the fourth additional field.
        If config.AF4.Trim() <> "" Then lblAF4.Text = Mid(config.AF4.Trim(), 1, 20)
        ' setup the report select drop-down
        With cbReportType
            ' Clearing first leaves exactly the ten entries below, each at the index of its
            ' ReportTypes value. Inserting an entry anywhere but the end would shift every later
            ' index, and the wrong report case would run.
            .Items.Clear()
            .Items.Add("List Operators")                            ' Alignment with ReportTypes enumeration.
            .Items.Add("List Locations")
            .Items.Add("List Items")
            .Items.Add("List Statuses")
            .Items.Add("Current Location [By Item]")
            .Items.Add("Current Location [By Location]")
            .Items.Add("Current Item Status [By Item]")
            .Items.Add("Current Item Status [By Location]")
            .Items.Add("Raw Transactions [By Item]")
            .Items.Add("Raw Transactions [By Location]")
            ' Clear leaves no selection, so setting index 0 is a change and raises
            ' SelectedIndexChanged. That applies the List Operators enable pattern before the form
            ' is shown.
            .SelectedIndex = ReportTypes.LIST_OPS
        End With
        ' load combos
        LoadCombo(cbOPID, "", "")
        LoadCombo(cbSerialNo, "", "")
        LoadCombo(cbLocation, "", "")
        LoadCombo(cbRef, "", "")
        LoadCombo(cbItem, "", "")
        LoadCombo(cbAF1, "", "")
        LoadCombo(cbAF2, "", "")
        LoadCombo(cbAF3, "", "")
        LoadCombo(cbAF4, "", "")
        LoadCombo(cbStatus, "", "")
        ' unload hourglass
        Hourglass(False)
    End Sub

    ''' <summary>
    ''' Resets every filter in gb1 to the state that CreateWHEREstring treats as "no filter": empty
    ''' combo and text box text, and unchecked date pickers. Only direct children of gb1 are
    ''' visited, so a control nested in another container inside it is not reset. Enabled states and
    ''' the chosen report are left alone.
    ''' </summary>
    Private Sub CleanStart()
        ' A control whose member assignment fails is skipped, and the loop goes on to the next
        ' one.
        On Error Resume Next
        ' ctrl is untyped, so Text, SelectedIndex, Value and Checked are bound at run time to
        ' whichever control type the Select Case matched.
        Dim ctrl
        ' reset fields
        For Each ctrl In gb1.Controls
            ' TypeName gives the runtime class name, so only controls whose class is exactly
            ' TextBox, ComboBox or DateTimePicker are reset. A control of a derived class with its
            ' own name falls through every case.
            Select Case TypeName(ctrl)
                Case "TextBox"
                    ctrl.Text = ""
                Case "ComboBox"
                    ctrl.Text = ""
                    ' Text is cleared as well as SelectedIndex because these combos accept typed
                    ' text, and the typed text is what CreateWHEREstring reads.
                    ctrl.SelectedIndex = -1
                ' A picker is reset by time and by tick box together.
                Case "DateTimePicker"
                    ' The value moves to the current moment, so ticking the box later starts from
                    ' today.
                    ctrl.Value = DateTime.Now
                    ' An unchecked picker adds no date condition and no date text in
                    ' CreateWHEREstring, so after a reset the raw reports cover every date.
                    ctrl.Checked = False
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Lets the user wipe all filters without changing the selected report.
    ''' </summary>
    Private Sub btnClearSelection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearSelection.Click
        On Error Resume Next
        ' Only values are reset. The enabled and disabled pattern set by cbReportType stays as it
        ' was, so the same filters remain usable.
        CleanStart()
    End Sub

    ''' <summary>
    ''' Sets which filter controls are usable for each report. Enabled is more than a visual state
    ''' here. CreateWHEREstring reads only enabled controls, so text left in a disabled control
    ''' never reaches the query. Every case sets every label and control explicitly, so a new filter
    ''' control must be added to all cases. An index with no case leaves the previous state in
    ''' place.
    ''' </summary>
    Private Sub cbReportType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbReportType.SelectedIndexChanged

        ' An index of -1, which means nothing is selected, matches no case.
        Select Case cbReportType.SelectedIndex

            ' Only the operator filter is usable. The Operators query has no table alias, and
            ' CreateWHEREstring emits bare column names for it, so enabling any other combo would
            ' put a column into the WHERE that the Operators table may not have.
            Case ReportTypes.LIST_OPS
                lblOPID.Enabled = True
                lblSerialNo.Enabled = False
                lblLocationCode.Enabled = False
                lblRef.Enabled = False
                lblItem.Enabled = False
                lblAF1.Enabled = False
                lblAF2.Enabled = False
                lblAF3.Enabled = False
                lblAF4.Enabled = False
                lblStatus.Enabled = False
                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbOPID.Enabled = True
                cbSerialNo.Enabled = False
                cbLocation.Enabled = False
                cbRef.Enabled = False
                cbItem.Enabled = False
                cbAF1.Enabled = False
                cbAF2.Enabled = False
                cbAF3.Enabled = False
                cbAF4.Enabled = False
                cbStatus.Enabled = False
                dtpStart.Enabled = False
                dtpEnd.Enabled = False

            ' Only the location filter is usable. Its condition "LocationCode = ..." resolves
            ' against the single Locations table aliased l.
            Case ReportTypes.LIST_LOCATIONS
                lblOPID.Enabled = False
                lblSerialNo.Enabled = False
                lblLocationCode.Enabled = True
                lblRef.Enabled = False
                lblItem.Enabled = False
                lblAF1.Enabled = False
                lblAF2.Enabled = False
                lblAF3.Enabled = False
                lblAF4.Enabled = False
                lblStatus.Enabled = False
                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                cbLocation.Enabled = True
                cbRef.Enabled = False
                cbItem.Enabled = False
                cbAF1.Enabled = False
                cbAF2.Enabled = False
                cbAF3.Enabled = False
                cbAF4.Enabled = False
                cbStatus.Enabled = False
                dtpStart.Enabled = False
                dtpEnd.Enabled = False

            ' The item code and the four additional fields are usable. CreateWHEREstring always
            ' writes the additional fields as i.AF1 to i.AF4, which matches the alias i in the
            ' Items query.
            Case ReportTypes.LIST_ITEMS
                lblOPID.Enabled = False
                lblSerialNo.Enabled = False
                lblLocationCode.Enabled = False
                lblRef.Enabled = False
                lblItem.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                lblStatus.Enabled = False
                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                cbLocation.Enabled = False
                cbRef.Enabled = False
                cbItem.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                cbStatus.Enabled = False
                dtpStart.Enabled = False
                dtpEnd.Enabled = False

            ' Only the status filter stays on. cbRef is also switched off here, on a line among
            ' the label settings, so every control is still set.
            Case ReportTypes.LIST_STATUS
                lblOPID.Enabled = False
                lblSerialNo.Enabled = False
                lblLocationCode.Enabled = False
                cbRef.Enabled = False
                lblRef.Enabled = False
                lblItem.Enabled = False
                lblAF1.Enabled = False
                lblAF2.Enabled = False
                lblAF3.Enabled = False
                lblAF4.Enabled = False
                lblStatus.Enabled = True
                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                cbLocation.Enabled = False
                cbItem.Enabled = False
                cbAF1.Enabled = False
                cbAF2.Enabled = False
                cbAF3.Enabled = False
                cbAF4.Enabled = False
                cbStatus.Enabled = True
                dtpStart.Enabled = False
                dtpEnd.Enabled = False

            ' The current-location reports filter on location, reference, item, additional fields
            ' and status, all applied to each item's latest transaction. Operator, serial number
            ' and dates are switched off.
            Case ReportTypes.CURRENT_LOCATION_BY_ITEM, ReportTypes.CURRENT_LOCATION_BY_LOCATION
                lblOPID.Enabled = False
                lblSerialNo.Enabled = False
                lblLocationCode.Enabled = True
                lblRef.Enabled = True
                lblItem.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                lblStatus.Enabled = True
                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                cbLocation.Enabled = True
                cbRef.Enabled = True
                cbItem.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                cbStatus.Enabled = True
                dtpStart.Enabled = False
                dtpEnd.Enabled = False

            ' The item-status reports allow the same filters as the current-location reports, and
            ' their queries also expose the t and i aliases that CreateWHEREstring writes.
            Case ReportTypes.ITEM_STATUS_BY_ITEM, ReportTypes.ITEM_STATUS_BY_LOCATION
                lblOPID.Enabled = False
                lblSerialNo.Enabled = False
                lblLocationCode.Enabled = True
                lblRef.Enabled = True
                lblItem.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                lblStatus.Enabled = True
                lblStart.Enabled = False
                lblEnd.Enabled = False

                cbOPID.Enabled = False
                cbSerialNo.Enabled = False
                cbLocation.Enabled = True
                cbRef.Enabled = True
                cbItem.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                cbStatus.Enabled = True
                dtpStart.Enabled = False
                dtpEnd.Enabled = False

            ' Raw reports enable every filter, including both date pickers. CreateWHEREstring adds
            ' date conditions only when both pickers are enabled, so this is the only report type
            ' that can be limited by date.
            Case ReportTypes.RAW_BY_ITEM, ReportTypes.RAW_BY_LOCATION
                lblOPID.Enabled = True
                lblSerialNo.Enabled = True
                lblLocationCode.Enabled = True
                lblRef.Enabled = True
                lblItem.Enabled = True
                lblAF1.Enabled = True
                lblAF2.Enabled = True
                lblAF3.Enabled = True
                lblAF4.Enabled = True
                lblStatus.Enabled = True
                lblStart.Enabled = True
                lblEnd.Enabled = True

                cbOPID.Enabled = True
                cbSerialNo.Enabled = True
                cbLocation.Enabled = True
                cbRef.Enabled = True
                cbItem.Enabled = True
                cbAF1.Enabled = True
                cbAF2.Enabled = True
                cbAF3.Enabled = True
                cbAF4.Enabled = True
                cbStatus.Enabled = True
                dtpStart.Enabled = True
                dtpEnd.Enabled = True

        End Select
    End Sub

    ''' <summary>
    ''' Every report follows the same steps: build the SQL with an optional WHERE body from
    ''' CreateWHEREstring, fill a DataSet from whichever server type is configured, stop with a
    ''' message if no rows came back, then bind the rows to a Crystal report class, set its header
    ''' text objects and show it in frmCrystal. Only one case runs per click, so sql and hr are
    ''' filled once.
    ''' </summary>
    Private Sub btnRunReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRunReport.Click

        ' The busy cursor goes on before the Try block. Every path then reaches EndIt, which turns
        ' it off. The early-exit paths also turn it off before showing their message, so the
        ' cursor is not busy while the user reads it.
        Hourglass(True)

        ' set up for report
        Dim sql As String = ""
        ' hr collects the readable filter description printed in each report's txtReportCriteria,
        ' and sql collects the WHERE body. Both start empty and are filled by CreateWHEREstring.
        Dim hr As String = ""

        ' Any exception from building the query, filling the data, looking up report objects or
        ' showing the viewer lands in the Catch below. The user sees a message instead of an
        ' unhandled error.
        Try
            ' The Using block disposes the viewer form when it ends. This includes when GoTo EndIt
            ' jumps out early or an exception leaves the block.
            Using frm As New frmCrystal
                ' load particular report
                Select Case cbReportType.SelectedIndex

                    ' For example, if operator code JS is typed, the SQL becomes "SELECT
                    ' OperatorCode, Description FROM Operators WHERE OperatorCode = 'JS' ORDER BY
                    ' OperatorCode ASC", and hr becomes "Operator = 'JS'". With the combo blank,
                    ' sql stays empty and no WHERE is added.
                    Case ReportTypes.LIST_OPS
                        ' CRYSTAL DATA SET
                        Dim ds_Operators As New DataSet
                        ' reconstruct SQL string
                        Dim sql_ops As String = "SELECT OperatorCode, Description FROM Operators "
                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr)
                        ' add if necessary
                        If sql.Length > 0 Then sql_ops &= "WHERE " & sql
                        ' finish off the SQL statement
                        sql_ops &= " ORDER BY OperatorCode ASC"
                        ' Both branches run the same SQL text. They differ only in the adapter
                        ' class and connection used. A server type that matches neither branch
                        ' fills nothing, so the table lookup in the row-count check returns
                        ' Nothing and throws, which the Catch reports.
                        Select Case config.ServerType
                            ' This branch uses the SQL Server Compact adapter and the compact
                            ' connection.
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_Operators As New SqlCeDataAdapter(sql_ops, cn_SQLCE)
                                ' Fill creates the DataTable under the name "Operators". That name
                                ' must match both the row-count check and the report's
                                ' SetDataSource lookup.
                                da_Operators.Fill(ds_Operators, "Operators")
                                ' The DataSet keeps the fetched rows after the adapter is
                                ' disposed, so the adapter is released as soon as Fill returns.
                                da_Operators.Dispose()
                            ' This branch uses the SqlClient adapter and connection for the
                            ' database-engine server type.
                            Case ServerTypes.DBENGINE
                                ' This adapter gets exactly the same SQL string as the compact
                                ' branch, so any change to the query text serves both servers.
                                Dim da_Operators As New SqlClient.SqlDataAdapter(sql_ops, cn_SQL)
                                ' The table name here must match the compact branch, because the
                                ' checks below read the table by this name whichever server filled
                                ' it.
                                da_Operators.Fill(ds_Operators, "Operators")
                                ' This adapter is also released right after the fill.
                                da_Operators.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_Operators.Tables("Operators").Rows.Count <= 0 Then
                            ' The cursor is reset before the modal message box.
                            Hourglass(False)
                            ' The message box caption is the selected report's display name, the
                            ' same text used as the report title.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This jump leaves both the Using block and the Try block. frm is
                            ' disposed without ever being shown, and EndIt runs the final cursor
                            ' reset.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repOperators As New OperatorsCER
                        ' with the report
                        With repOperators
                            ' set the data source
                            .Database.Tables("Operators").SetDataSource(ds_Operators)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' ReportObjects.Item looks up a text object by the name it has in the
                            ' report design. If the name is missing or the object is not a
                            ' TextObject, an exception is thrown and the Catch shows it. Every
                            ' report class used below must therefore contain txtTitle,
                            ' txtPrintedDate, txtReportCriteria and txtProducedBy.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The report title is the selected drop-down text, so renaming an
                            ' entry in Load renames the printed title too.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            ' This reaches the same report through its variable rather than the
                            ' With block, so both forms of lookup work on the same report object.
                            txtPrintedDate = CType(repOperators.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The pattern prints the full weekday name, a two-digit day, the full
                            ' month name and a four-digit year, using the machine's current
                            ' culture.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repOperators.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria text object gets hr. When no filter was set, hr is
                            ' empty and the criteria area prints blank.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repOperators.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly's product and company
                            ' attributes, not from config.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' The viewer now holds the report document. After ShowDialog returns,
                            ' that same source object is disposed.
                            .ReportSource = repOperators
                            ' The refresh button is hidden.
                            .ShowRefreshButton = False
                            ' The viewer's close button is hidden.
                            .ShowCloseButton = False
                            ' The group tree button is hidden.
                            .ShowGroupTreeButton = False
                            ' Drill-down is turned off.
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' The table is aliased l, but CreateWHEREstring is called without the prefix,
                    ' so a location filter becomes a bare "LocationCode = ..." that the single
                    ' table resolves.
                    Case ReportTypes.LIST_LOCATIONS
                        ' CRYSTAL DATA SET
                        Dim ds_Location As New DataSet
                        ' reconstruct SQL string
                        Dim sql_locs As String = "SELECT l.LocationCode,l.Description FROM Locations l "
                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr)
                        ' add if necessary
                        If sql.Length > 0 Then sql_locs &= "WHERE " & sql
                        ' finish off the SQL statement
                        sql_locs &= " ORDER BY l.LocationCode ASC"
                        ' This is the same server choice as the operator report. Only the adapter
                        ' and connection differ.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_Locations As New SqlCeDataAdapter(sql_locs, cn_SQLCE)
                                ' The DataTable is named "Locations", which the row check and the
                                ' report's Database.Tables lookup both rely on.
                                da_Locations.Fill(ds_Location, "Locations")
                                ' The adapter is released once the rows are in the DataSet.
                                da_Locations.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch uses the same location SQL.
                                Dim da_Locations As New SqlClient.SqlDataAdapter(sql_locs, cn_SQL)
                                ' The table name must match the compact branch for the checks that
                                ' follow.
                                da_Locations.Fill(ds_Location, "Locations")
                                ' The adapter is released after the fill.
                                da_Locations.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_Location.Tables("Locations").Rows.Count <= 0 Then
                            ' The busy cursor is cleared before the no-records message.
                            Hourglass(False)
                            ' The caption repeats the selected report's name.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' The jump skips report creation and disposes the unused viewer form
                            ' through the Using block.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repLocation As New LocationsCER
                        ' with the report
                        With repLocation
                            ' set the data source
                            .Database.Tables("Locations").SetDataSource(ds_Location)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' The same four text objects must exist in the locations report
                            ' design, or the Catch fires.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title follows the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repLocation.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print-date line uses the same long format as every other report.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repLocation.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line shows only the location filter here, since no
                            ' other filter is enabled for this report.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repLocation.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line again comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' This report is disposed after the viewer closes.
                            .ReportSource = repLocation
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' Item filters use bare ItemCode, while additional-field filters use i.AF1 to
                    ' i.AF4. For example, typing RED* in the first additional field gives "i.AF1
                    ' Like 'RED%'" in the SQL, while the criteria line keeps the typed "RED*".
                    Case ReportTypes.LIST_ITEMS
                        ' CRYSTAL DATA SET
                        Dim ds_Items As New DataSet
                        ' reconstruct SQL string
                        Dim sql_items As String = "SELECT i.ItemCode,i.Description,i.AF1,i.AF2,i.AF3,i.AF4 FROM Items i "
                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr)
                        ' add if necessary
                        If sql.Length > 0 Then sql_items &= "WHERE " & sql
                        ' finish off the SQL statement
                        sql_items &= " ORDER BY i.ItemCode ASC"
                        ' The server type chooses only the adapter. The SQL is the same for both.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_Items As New SqlCeDataAdapter(sql_items, cn_SQLCE)
                                ' The DataTable is named "Items". The row-count check reads this
                                ' exact name.
                                da_Items.Fill(ds_Items, "Items")
                                ' The DataSet outlives the disposed adapter.
                                da_Items.Dispose()
                            Case ServerTypes.DBENGINE
                                ' This SqlClient branch mirrors the compact branch.
                                Dim da_Items As New SqlClient.SqlDataAdapter(sql_items, cn_SQL)
                                ' This uses the same "Items" table name as the compact branch.
                                da_Items.Fill(ds_Items, "Items")
                                ' The adapter is released after the fill.
                                da_Items.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_Items.Tables("Items").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption is the report name.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips building the items report and disposes the viewer form.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repItems As New ItemsCER
                        ' with the report
                        With repItems
                            ' set the data source
                            .Database.Tables("items").SetDataSource(ds_Items)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' The items report must contain the shared header objects and also
                            ' txtAF1 to txtAF4, used by the loop below.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repItems.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the same long weekday and month format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repItems.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line can list the item filter plus up to four
                            ' additional-field filters, each named by its label text.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repItems.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                            'Additional Field Descriptions in Headers
                            For i As Integer = 1 To 4
                                ' The txtTitle variable is reused to hold each column-header
                                ' object, txtAF1 to txtAF4 in turn. The title text was already set
                                ' above, so reusing the variable does not change it.
                                txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtAF" & i.ToString()), TextObject)
                                ' i selects which configured name goes into the header just
                                ' fetched.
                                Select Case i
                                    Case 1
                                        ' IIf evaluates both results and picks one. A blank
                                        ' configured name gives the fallback "AF1"; otherwise the
                                        ' name is cut to 20 characters, matching the form label.
                                        ' For example, a blank config.AF2 makes the second header
                                        ' read "AF2".
                                        txtTitle.Text = IIf(config.AF1.Trim() <> "", Mid(config.AF1.Trim(), 1, 20), "AF1")
                                    Case 2
                                        ' This is the same rule for the second header: the
                                        ' configured name of 20 characters at most, or "AF2".
                                        txtTitle.Text = IIf(config.AF2.Trim() <> "", Mid(config.AF2.Trim(), 1, 20), "AF2")
                                    Case 3
                                        ' This is the same rule for the third header.
                                        txtTitle.Text = IIf(config.AF3.Trim() <> "", Mid(config.AF3.Trim(), 1, 20), "AF3")
                                    Case 4
                                        ' This is the same rule for the fourth header.
                                        txtTitle.Text = IIf(config.AF4.Trim() <> "", Mid(config.AF4.Trim(), 1, 20), "AF4")
                                End Select
                            Next i
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' The items report becomes the viewer source and is disposed when the
                            ' dialog closes.
                            .ReportSource = repItems
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' Only a status filter can apply here. Without the t. prefix it becomes a bare
                    ' "StatusCode = ..." against the single Status table.
                    Case ReportTypes.LIST_STATUS
                        ' CRYSTAL DATA SET
                        Dim ds_Status As New DataSet
                        ' reconstruct SQL string
                        Dim sql_status As String = "SELECT StatusCode,Description FROM Status "
                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr)
                        ' add if necessary
                        If sql.Length > 0 Then sql_status &= "WHERE " & sql
                        ' finish off the SQL statement
                        sql_status &= " ORDER BY StatusCode ASC"
                        ' The server choice works the same way as in the other list reports.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_status As New SqlCeDataAdapter(sql_status, cn_SQLCE)
                                ' The DataTable is named "Status", which the checks below and the
                                ' report binding expect.
                                da_status.Fill(ds_Status, "Status")
                                ' The adapter is released after the fill.
                                da_status.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch uses the same status SQL.
                                Dim da_status As New SqlClient.SqlDataAdapter(sql_status, cn_SQL)
                                ' This uses the same table name as the compact branch.
                                da_status.Fill(ds_Status, "Status")
                                ' The adapter is released.
                                da_status.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_Status.Tables("Status").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption names the report.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips the status report and disposes the viewer form.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repStatus As New StatusCER
                        ' with the report
                        With repStatus
                            ' set the data source
                            .Database.Tables("Status").SetDataSource(ds_Status)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' The status report design must contain the four shared text objects.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repStatus.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the long format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repStatus.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line holds at most the status filter.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repStatus.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' The status report is disposed after the dialog closes.
                            .ReportSource = repStatus
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' The query keeps, for each ItemCode, only the transactions whose DTS equals
                    ' that item's maximum DTS, through the inner join to B. If two rows share the
                    ' latest DTS, both are kept. SC counts non-empty status codes per recIDX, and
                    ' the CASE turns a missing count into '0'. The WHERE is added to the outer
                    ' query, so it filters these latest rows. A location filter therefore lists
                    ' items whose latest transaction is at that location, not items that were ever
                    ' there.
                    Case ReportTypes.CURRENT_LOCATION_BY_ITEM
                        ' CRYSTAL DATA SET
                        Dim ds_CurrentLocationByItem As New DataSet
                        ' reconstruct SQL string
                        Dim sql_CurrentLocationByItem As String = "SELECT " & _
                                                                  "T.[IDX],T.recIDX,T.OperatorCode,O.Description,T.SerialNo,T.Ref," & _
                                                                  "T.LocationCode,L.Description,T.ItemCode,I.Description,I.AF1,I.AF2,I.AF3,I.AF4,T.StatusCode,S.Description," & _
                                                                  "CASE WHEN SC.StatusCount IS NULL THEN '0' ELSE StatusCount END AS StatusCount," & _
                                                                  "T.DTS, t.ManualEntry, t.ManualEdit " & _
                                                                  "FROM Transactions T " _
                                                                  & "INNER JOIN " & _
                                                                  "(SELECT ItemCode, MAX(DTS) AS LastDate FROM Transactions " & _
                                                                  "GROUP BY ItemCode) AS B " & _
                                                                  "ON T.ItemCode = B.ItemCode AND T.DTS = B.LastDate " & _
                                                                  "LEFT JOIN " & _
                                                                  "(SELECT recIDX, Count(StatusCode) AS StatusCount FROM Transactions " & _
                                                                  "WHERE StatusCode <> '' " & _
                                                                  "GROUP BY recIDX) AS SC " & _
                                                                  "ON t.recIDX = SC.recIDX " & _
                                                                  "LEFT JOIN Operators O ON O.OperatorCode = T.OperatorCode " & _
                                                                  "LEFT JOIN Locations L ON L.LocationCode = T.LocationCode " & _
                                                                  "LEFT JOIN Status S ON S.StatusCode = T.StatusCode " & _
                                                                  "LEFT JOIN Items I ON I.ItemCode = T.ItemCode"

                        ' The t. prefix is required here because OperatorCode, LocationCode,
                        ' StatusCode and ItemCode also exist in the joined Operators, Locations,
                        ' Status, Items and B sources. Bare names would be ambiguous. For example,
                        ' a location of L1 gives "... WHERE t.LocationCode = 'L1' ORDER BY
                        ' T.ItemCode ASC".
                        CreateWHEREstring(sql, hr, force_std_prefix:=True)

                        ' add if necessary
                        If sql.Length > 0 Then sql_CurrentLocationByItem &= " WHERE " & sql
                        ' finish off the SQL statement
                        sql_CurrentLocationByItem &= " ORDER BY T.ItemCode ASC"
                        ' Both servers receive the same joined query. Only the adapter and
                        ' connection differ.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_CurrentLocationByItem As New SqlCeDataAdapter(sql_CurrentLocationByItem, cn_SQLCE)
                                ' The DataTable is named "CurrentLocation". The by-location report
                                ' below uses the same name, so both report designs must bind a
                                ' table of that name.
                                da_CurrentLocationByItem.Fill(ds_CurrentLocationByItem, "CurrentLocation")
                                ' The adapter is released after the fill.
                                da_CurrentLocationByItem.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch runs the same joined query.
                                Dim da_CurrentLocationByItem As New SqlClient.SqlDataAdapter(sql_CurrentLocationByItem, cn_SQL)
                                ' This uses the same "CurrentLocation" table name.
                                da_CurrentLocationByItem.Fill(ds_CurrentLocationByItem, "CurrentLocation")
                                ' The adapter is released.
                                da_CurrentLocationByItem.Dispose()
                        End Select
                        ' check if we have any records, exit if none
                        If ds_CurrentLocationByItem.Tables("CurrentLocation").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption names the report.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips the report and disposes the viewer form.
                            GoTo EndIt
                        End If
                        ' CRYSTAL ENGINE
                        Dim repCurrentLocationByItem As New CurrentLocationCER
                        ' with the report
                        With repCurrentLocationByItem
                            ' set the data source
                            .Database.Tables("CurrentLocation").SetDataSource(ds_CurrentLocationByItem)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' The current-location report design must also provide the four shared
                            ' text objects.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repCurrentLocationByItem.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the long format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repCurrentLocationByItem.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line lists any of the location, reference, item,
                            ' additional-field and status filters that were set.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repCurrentLocationByItem.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' This report is disposed after the dialog closes.
                            .ReportSource = repCurrentLocationByItem
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' The SQL, WHERE handling and ORDER BY T.ItemCode are identical to the by-item
                    ' case. Only the report class differs, so any grouping by location comes from
                    ' the CurrentLocationByLocationCER design.
                    Case ReportTypes.CURRENT_LOCATION_BY_LOCATION
                        ' CRYSTAL DATA SET
                        Dim ds_CurrentLocationByLocation As New DataSet
                        ' reconstruct SQL string
                        Dim sql_CurrentLocationByLocation As String = "SELECT " & _
                                                                  "T.[IDX],T.recIDX,T.OperatorCode,O.Description,T.SerialNo,T.Ref," & _
                                                                  "T.LocationCode,L.Description,T.ItemCode,I.Description,I.AF1,I.AF2,I.AF3,I.AF4,T.StatusCode,S.Description," & _
                                                                  "CASE WHEN SC.StatusCount IS NULL THEN '0' ELSE StatusCount END AS StatusCount," & _
                                                                  "T.DTS, t.ManualEntry, t.ManualEdit " & _
                                                                  "FROM Transactions T " _
                                                                  & "INNER JOIN " & _
                                                                  "(SELECT ItemCode, MAX(DTS) AS LastDate FROM Transactions " & _
                                                                  "GROUP BY ItemCode) AS B " & _
                                                                  "ON T.ItemCode = B.ItemCode AND T.DTS = B.LastDate " & _
                                                                  "LEFT JOIN " & _
                                                                  "(SELECT recIDX, Count(StatusCode) AS StatusCount FROM Transactions " & _
                                                                  "WHERE StatusCode <> '' " & _
                                                                  "GROUP BY recIDX) AS SC " & _
                                                                  "ON t.recIDX = SC.recIDX " & _
                                                                  "LEFT JOIN Operators O ON O.OperatorCode = T.OperatorCode " & _
                                                                  "LEFT JOIN Locations L ON L.LocationCode = T.LocationCode " & _
                                                                  "LEFT JOIN Status S ON S.StatusCode = T.StatusCode " & _
                                                                  "LEFT JOIN Items I ON I.ItemCode = T.ItemCode"

                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr, force_std_prefix:=True)
                        ' add if necessary
                        If sql.Length > 0 Then sql_CurrentLocationByLocation &= " WHERE " & sql
                        ' finish off the SQL statement
                        sql_CurrentLocationByLocation &= " ORDER BY T.ItemCode ASC"
                        ' The same server choice applies.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_CurrentLocationByLocation As New SqlCeDataAdapter(sql_CurrentLocationByLocation, cn_SQLCE)
                                ' The DataTable name is shared with the by-item case, and this
                                ' report's design expects it too.
                                da_CurrentLocationByLocation.Fill(ds_CurrentLocationByLocation, "CurrentLocation")
                                ' The adapter is released.
                                da_CurrentLocationByLocation.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch uses the same query.
                                Dim da_CurrentLocationByLocation As New SqlClient.SqlDataAdapter(sql_CurrentLocationByLocation, cn_SQL)
                                ' This uses the same table name as the compact branch.
                                da_CurrentLocationByLocation.Fill(ds_CurrentLocationByLocation, "CurrentLocation")
                                ' The adapter is released.
                                da_CurrentLocationByLocation.Dispose()
                        End Select
                        ' check if we have any records, exit if none
                        If ds_CurrentLocationByLocation.Tables("CurrentLocation").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption names the report.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips the report and disposes the viewer form.
                            GoTo EndIt
                        End If
                        ' CRYSTAL ENGINE
                        Dim repCurrentLocationByLocation As New CurrentLocationByLocationCER
                        ' with the report
                        With repCurrentLocationByLocation
                            ' set the data source
                            .Database.Tables("CurrentLocation").SetDataSource(ds_CurrentLocationByLocation)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' The by-location design must contain the four shared text objects.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repCurrentLocationByLocation.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the long format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repCurrentLocationByLocation.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line shows the filters that were applied.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repCurrentLocationByLocation.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' This report is disposed after the dialog closes.
                            .ReportSource = repCurrentLocationByLocation
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' C holds each item's latest transaction or transactions, the same latest-DTS
                    ' rule as the current-location query. Joining transactions t to C on recIDX
                    ' returns every transaction sharing a recIDX with one of those latest rows.
                    ' Ordering by itemcode ascending and dts descending puts each item's newest
                    ' entry first. The WHERE filters the t rows, so a status filter keeps only the
                    ' history entries that carry that status.
                    Case ReportTypes.ITEM_STATUS_BY_ITEM
                        ' CRYSTAL DATA SET
                        Dim ds_ItemStatusByItem As New DataSet
                        ' reconstruct SQL string
                        Dim sql_ItemStatusByItem As String = "select " & _
                                                             "t.[IDX],t.recIDX,t.OperatorCode,O.Description,t.SerialNo,t.Ref," & _
                                                             "t.LocationCode,L.Description,t.ItemCode,I.Description,I.AF1,I.AF2,I.AF3,I.AF4,t.StatusCode,S.Description," & _
                                                             "t.DTS,t.ManualEntry,t.ManualEdit from transactions t" & _
                                                             " join " & _
                                                             "(select t2.[IDX],t2.recIDX,t2.OperatorCode,t2.SerialNo,t2.Ref,t2.LocationCode,t2.ItemCode,t2.StatusCode,t2.DTS from transactions t2" & _
                                                             " inner join " & _
                                                             "(select ItemCode, max(DTS) AS LastDate from transactions" & _
                                                             " Group by ItemCode) as B" & _
                                                             " ON t2.ItemCode = B.ItemCode and t2.DTS = B.LastDate ) as C" & _
                                                             " ON c.recIDX = t.recIDX" & _
                                                             " LEFT JOIN Operators O ON O.OperatorCode = t.OperatorCode " & _
                                                             "LEFT JOIN Locations L ON L.LocationCode = t.LocationCode " & _
                                                             "LEFT JOIN Status S ON S.StatusCode = t.StatusCode " & _
                                                             "LEFT JOIN Items I ON I.ItemCode = t.ItemCode "

                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr, force_std_prefix:=True)
                        ' add if necessary
                        If sql.Length > 0 Then sql_ItemStatusByItem &= " WHERE " & sql
                        ' finish off the SQL statement
                        sql_ItemStatusByItem &= " order by t.itemcode asc, t.dts desc"
                        ' Both servers run the same nested query.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_ItemStatusByItem As New SqlCeDataAdapter(sql_ItemStatusByItem, cn_SQLCE)
                                ' The DataTable is named "ItemStatus", which is shared with the
                                ' by-location variant below.
                                da_ItemStatusByItem.Fill(ds_ItemStatusByItem, "ItemStatus")
                                ' The adapter is released.
                                da_ItemStatusByItem.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch uses the same query.
                                Dim da_ItemStatusByItem As New SqlClient.SqlDataAdapter(sql_ItemStatusByItem, cn_SQL)
                                ' This uses the same "ItemStatus" table name.
                                da_ItemStatusByItem.Fill(ds_ItemStatusByItem, "ItemStatus")
                                ' The adapter is released.
                                da_ItemStatusByItem.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_ItemStatusByItem.Tables("ItemStatus").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption names the report.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips the report and disposes the viewer form.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repItemStatusByItem As New ItemStatusCER
                        ' with the report
                        With repItemStatusByItem
                            ' set the data source
                            .Database.Tables("ItemStatus").SetDataSource(ds_ItemStatusByItem)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' The item-status design must contain the four shared text objects.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repItemStatusByItem.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the long format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repItemStatusByItem.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line holds the applied filters.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repItemStatusByItem.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' This report is disposed after the dialog closes.
                            .ReportSource = repItemStatusByItem
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' The query and ordering are identical to the by-item case. Only
                    ' ItemStatusByLocationCER differs, so any arrangement by location comes from
                    ' that report design.
                    Case ReportTypes.ITEM_STATUS_BY_LOCATION
                        ' CRYSTAL DATA SET
                        Dim ds_ItemStatusByLocation As New DataSet
                        ' reconstruct SQL string
                        Dim sql_ItemStatusByLocation As String = "select " & _
                                                             "t.[IDX],t.recIDX,t.OperatorCode,O.Description,t.SerialNo,t.Ref," & _
                                                             "t.LocationCode,L.Description,t.ItemCode,I.Description,I.AF1,I.AF2,I.AF3,I.AF4,t.StatusCode,S.Description," & _
                                                             "t.DTS,t.ManualEntry,t.ManualEdit from transactions t" & _
                                                             " join " & _
                                                             "(select t2.[IDX],t2.recIDX,t2.OperatorCode,t2.SerialNo,t2.Ref,t2.LocationCode,t2.ItemCode,t2.StatusCode,t2.DTS from transactions t2" & _
                                                             " inner join " & _
                                                             "(select ItemCode, max(DTS) AS LastDate from transactions" & _
                                                             " Group by ItemCode) as B" & _
                                                             " ON t2.ItemCode = B.ItemCode and t2.DTS = B.LastDate ) as C" & _
                                                             " ON c.recIDX = t.recIDX" & _
                                                             " LEFT JOIN Operators O ON O.OperatorCode = t.OperatorCode " & _
                                                             "LEFT JOIN Locations L ON L.LocationCode = t.LocationCode " & _
                                                             "LEFT JOIN Status S ON S.StatusCode = t.StatusCode " & _
                                                             "LEFT JOIN Items I ON I.ItemCode = t.ItemCode "


                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr, force_std_prefix:=True)
                        ' add if necessary
                        If sql.Length > 0 Then sql_ItemStatusByLocation &= " WHERE " & sql
                        ' finish off the SQL statement
                        sql_ItemStatusByLocation &= " order by t.itemcode asc, t.dts desc"
                        ' The same server choice applies.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_ItemStatusByLocation As New SqlCeDataAdapter(sql_ItemStatusByLocation, cn_SQLCE)
                                ' The DataTable name is the same "ItemStatus" as the by-item case.
                                da_ItemStatusByLocation.Fill(ds_ItemStatusByLocation, "ItemStatus")
                                ' The adapter is released.
                                da_ItemStatusByLocation.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch uses the same query.
                                Dim da_ItemStatusByLocation As New SqlClient.SqlDataAdapter(sql_ItemStatusByLocation, cn_SQL)
                                ' This uses the same table name as the compact branch.
                                da_ItemStatusByLocation.Fill(ds_ItemStatusByLocation, "ItemStatus")
                                ' The adapter is released.
                                da_ItemStatusByLocation.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_ItemStatusByLocation.Tables("ItemStatus").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption names the report.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips the report and disposes the viewer form.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repItemStatusByLocation As New ItemStatusByLocationCER
                        ' with the report
                        With repItemStatusByLocation
                            ' set the data source
                            .Database.Tables("ItemStatus").SetDataSource(ds_ItemStatusByLocation)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' This design must contain the four shared text objects.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repItemStatusByLocation.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the long format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repItemStatusByLocation.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line holds the applied filters.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repItemStatusByLocation.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' This report is disposed after the dialog closes.
                            .ReportSource = repItemStatusByLocation
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' Every transaction is returned with descriptions from the left-joined lookup
                    ' tables. A transaction whose code has no lookup row still appears, with a
                    ' null description. The raw reports can also add date bounds through the
                    ' pickers. For example, typing AB* for the item gives "t.ItemCode Like 'AB%'",
                    ' and the rows come ordered by item and then oldest first.
                    Case ReportTypes.RAW_BY_ITEM
                        ' CRYSTAL DATA SET
                        Dim ds_RawTrxByItem As New DataSet
                        ' reconstruct SQL string
                        Dim sql_RawTrxByitem As String = "select " & _
                                                         "t.[IDX],t.recIDX,t.OperatorCode,O.Description,t.SerialNo,t.Ref," & _
                                                         "t.LocationCode,L.Description,t.ItemCode,I.Description,I.AF1,I.AF2,I.AF3,I.AF4,t.StatusCode,S.Description," & _
                                                         "t.DTS,t.ManualEntry,t.ManualEdit from transactions t " & _
                                                         "LEFT JOIN Operators O ON O.OperatorCode = t.OperatorCode " & _
                                                         "LEFT JOIN Locations L ON L.LocationCode = t.LocationCode " & _
                                                         "LEFT JOIN Status S ON S.StatusCode = t.StatusCode " & _
                                                         "LEFT JOIN Items I ON I.ItemCode = t.ItemCode "

                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr, force_std_prefix:=True)
                        ' add if necessary
                        If sql.Length > 0 Then sql_RawTrxByitem &= " WHERE " & sql
                        ' finish off the SQL statement

                        sql_RawTrxByitem &= " order by t.itemcode asc, t.dts asc"

                        ' Both servers receive the same raw query.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_TrxByItem As New SqlCeDataAdapter(sql_RawTrxByitem, cn_SQLCE)
                                ' The DataTable is named "RawTRX", shared with the by-location raw
                                ' report.
                                da_TrxByItem.Fill(ds_RawTrxByItem, "RawTRX")
                                ' The adapter is released.
                                da_TrxByItem.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch uses the same query.
                                Dim da_TrxByItem As New SqlClient.SqlDataAdapter(sql_RawTrxByitem, cn_SQL)
                                ' This uses the same "RawTRX" name.
                                da_TrxByItem.Fill(ds_RawTrxByItem, "RawTRX")
                                ' The adapter is released.
                                da_TrxByItem.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_RawTrxByItem.Tables("RawTRX").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption names the report.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips the report and disposes the viewer form.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repRAWByItem As New RawByItemCER
                        ' with the report
                        With repRAWByItem
                            ' set the data source
                            .Database.Tables("RawTRX").SetDataSource(ds_RawTrxByItem)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' The raw design must contain the four shared text objects.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repRAWByItem.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the long format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repRAWByItem.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line can include the date range text that
                            ' CreateWHEREstring builds for the raw reports.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repRAWByItem.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' This report is disposed after the dialog closes.
                            .ReportSource = repRAWByItem
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                    ' The SQL, WHERE handling and ordering by item and then date are identical to
                    ' the raw by-item case. Only RawByLocationCER differs, so any location
                    ' grouping comes from that report design.
                    Case ReportTypes.RAW_BY_LOCATION
                        ' CRYSTAL DATA SET
                        Dim ds_TrxByLocation As New DataSet
                        ' reconstruct SQL string
                        Dim sql_TrxByLocation As String = "select " & _
                                                         "t.[IDX],t.recIDX,t.OperatorCode,O.Description,t.SerialNo,t.Ref," & _
                                                         "t.LocationCode,L.Description,t.ItemCode,I.Description,I.AF1,I.AF2,I.AF3,I.AF4,t.StatusCode,S.Description," & _
                                                         "t.DTS,t.ManualEntry,t.ManualEdit from transactions t " & _
                                                         "LEFT JOIN Operators O ON O.OperatorCode = t.OperatorCode " & _
                                                         "LEFT JOIN Locations L ON L.LocationCode = t.LocationCode " & _
                                                         "LEFT JOIN Status S ON S.StatusCode = t.StatusCode " & _
                                                         "LEFT JOIN Items I ON I.ItemCode = t.ItemCode "


                        ' check if where clause is necessary
                        CreateWHEREstring(sql, hr, force_std_prefix:=True)
                        ' add if necessary
                        If sql.Length > 0 Then sql_TrxByLocation &= " WHERE " & sql
                        ' finish off the SQL statement
                        sql_TrxByLocation &= " order by t.itemcode asc, t.dts asc"
                        ' The same server choice applies.
                        Select Case config.ServerType
                            Case ServerTypes.SQLCE
                                ' LOAD THE DATA
                                Dim da_TrxByLocation As New SqlCeDataAdapter(sql_TrxByLocation, cn_SQLCE)
                                ' The DataTable is named "RawTRX", matching the by-item raw
                                ' report.
                                da_TrxByLocation.Fill(ds_TrxByLocation, "RawTRX")
                                ' The adapter is released.
                                da_TrxByLocation.Dispose()
                            Case ServerTypes.DBENGINE
                                ' The SqlClient branch uses the same query.
                                Dim da_TrxByLocation As New SqlClient.SqlDataAdapter(sql_TrxByLocation, cn_SQL)
                                ' This uses the same table name as the compact branch.
                                da_TrxByLocation.Fill(ds_TrxByLocation, "RawTRX")
                                ' The adapter is released.
                                da_TrxByLocation.Dispose()
                        End Select

                        ' check if we have any records, exit if none
                        If ds_TrxByLocation.Tables("RawTRX").Rows.Count <= 0 Then
                            ' The cursor is reset before the message.
                            Hourglass(False)
                            ' The caption names the report.
                            MsgBox("No records found", MsgBoxStyle.Information, cbReportType.Items(cbReportType.SelectedIndex))
                            ' This skips the report and disposes the viewer form.
                            GoTo EndIt
                        End If

                        ' CRYSTAL ENGINE
                        Dim repRAWByLocation As New RawByLocationCER
                        ' with the report
                        With repRAWByLocation
                            ' set the data source
                            .Database.Tables("RawTRX").SetDataSource(ds_TrxByLocation)
                            ' set the text
                            Dim txtTitle As TextObject
                            ' This design must contain the four shared text objects.
                            txtTitle = CType(.ReportDefinition.ReportObjects.Item("txtTitle"), TextObject)
                            ' The title is the drop-down text.
                            txtTitle.Text = cbReportType.Items(cbReportType.SelectedIndex)
                            Dim txtPrintedDate As TextObject
                            txtPrintedDate = CType(repRAWByLocation.ReportDefinition.ReportObjects.Item("txtPrintedDate"), TextObject)
                            ' The print date uses the long format.
                            txtPrintedDate.Text = "Printed on " & Format(Now, "dddd dd MMMM yyyy")
                            Dim txtReportCriteria As TextObject
                            txtReportCriteria = CType(repRAWByLocation.ReportDefinition.ReportObjects.Item("txtReportCriteria"), TextObject)
                            ' The criteria line includes any date range that was set.
                            txtReportCriteria.Text = hr
                            Dim txtProducedBy As TextObject
                            txtProducedBy = CType(repRAWByLocation.ReportDefinition.ReportObjects.Item("txtProducedBy"), TextObject)
                            ' The producer line comes from the assembly attributes.
                            txtProducedBy.Text = "Report produced by " & My.Application.Info.ProductName & " - " & My.Application.Info.CompanyName
                        End With
                        ' point the report viewer to the crystal engine report and set some stuff
                        With frm.CrystalReportViewer1
                            ' This report is disposed after the dialog closes.
                            .ReportSource = repRAWByLocation
                            .ShowRefreshButton = False
                            .ShowCloseButton = False
                            .ShowGroupTreeButton = False
                            .EnableDrillDown = False
                        End With
                        ' frmCrystal text
                        frm.Text = cbReportType.Items(cbReportType.SelectedIndex)

                End Select

                ' unload hourglass and display
                frm.ShowDialog()
                ' The report document is released once the viewer is closed.
                If frm.CrystalReportViewer1.ReportSource IsNot Nothing Then frm.CrystalReportViewer1.ReportSource.Dispose()

            End Using

        Catch ex As Exception
            ' The cursor is reset before the error box, so it is not busy while the message is
            ' shown.
            Hourglass(False)
            ' Only the exception message is shown. Execution then continues past End Try to EndIt.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Reporting Error!")
        End Try


' Three paths meet here: normal completion, the no-records GoTo jumps, and a finished Catch.
EndIt:
        ' This runs on every path, so the busy cursor set at the start never outlives the click.
        Hourglass(False)

    End Sub

    ''' <summary>
    ''' Appends the enabled, non-blank filters to sql and hr, both passed by reference. It extends
    ''' whatever they already hold, adding " AND " or ", " only when they are already non-empty.
    ''' Conditions are added in a fixed order: operator, serial number, reference, location, item,
    ''' AF1 to AF4, status, then dates. force_std_prefix puts "t." before transaction columns for
    ''' the joined queries. The additional fields always use "i.".
    ''' </summary>
    Private Function CreateWHEREstring(ByRef sql As String, ByRef hr As String, Optional ByVal force_std_prefix As Boolean = False) As Boolean
        ' A failing statement is skipped and the function continues, so it returns True whatever
        ' happens. The callers ignore the result.
        On Error Resume Next
        ' these function params contain the sql string passed to it
        ' and the "criteria" string used in reports

        Dim strOperator As String = ""

        ' Every combo block below follows the same pattern. The condition is skipped when the
        ' control is disabled or blank, it uses Like when the text holds *, and the quoted value
        ' is appended to sql and hr.
        With cbOPID
            ' Disabled controls are skipped whatever text they hold. This is how each report
            ' limits itself to the filters it can use.
            If .Enabled Then
                ' In a VB string comparison Nothing equals "", so an empty combo adds nothing.
                If .Text <> Nothing Then
                    ' Text containing * switches the condition to Like. For example, "JS" gives "=
                    ' 'JS'" and "J*" gives "Like 'J*'". The * is turned into % at the end.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    ' The joiner is added only when an earlier condition exists, so the first
                    ' condition has no leading AND.
                    If sql <> Nothing Then sql &= " AND "
                    ' Single quotes are doubled inside the SQL literal. For example, O'Neil
                    ' becomes 'O''Neil'. The prefix is "t." only for the joined queries.
                    sql &= IIf(force_std_prefix, "t.", "") & "OperatorCode " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    ' hr uses ", " as its separator, again only after an existing entry.
                    If hr <> Nothing Then hr &= ", "
                    ' hr keeps the text exactly as typed, with no quote doubling and no * to %
                    ' change, so the printed criteria show what the user entered.
                    hr &= "Operator " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' The serial number is only ever enabled for the raw reports.
        With cbSerialNo
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test for choosing Like.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' The column is prefixed "t." in the joined queries.
                    sql &= IIf(force_std_prefix, "t.", "") & "SerialNo " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The typed text goes into the criteria line unchanged.
                    hr &= "SerialNo " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' Ref is checked before location, so its condition comes first in both sql and hr.
        With cbRef
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' The column is prefixed "t." in the joined queries.
                    sql &= IIf(force_std_prefix, "t.", "") & "Ref " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line labels this filter "Reference".
                    hr &= "Reference " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' The location is used by the location list and by the transaction-based reports.
        With cbLocation
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' Without the prefix this resolves against Locations l, and with it against
                    ' the transaction row.
                    sql &= IIf(force_std_prefix, "t.", "") & "LocationCode " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line labels this filter "Location Code".
                    hr &= "Location Code " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' The item is used by the item list and by the transaction-based reports.
        With cbItem
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' The prefix is needed in the joined queries, where B and Items also have an
                    ' ItemCode column.
                    sql &= IIf(force_std_prefix, "t.", "") & "ItemCode " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line labels this filter "Item".
                    hr &= "Item " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' The additional-field filters are enabled only for reports whose query has an Items alias
        ' i or I.
        With cbAF1
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' The i. prefix is fixed, not tied to force_std_prefix, because AF1 comes only
                    ' from Items. Alias names are not case-sensitive in these queries, so it also
                    ' matches the alias I.
                    sql &= "i.AF1 " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line names the field by its form label, which is the configured
                    ' name or the designer text.
                    hr &= lblAF1.Text & " " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' This is the second additional field, with the same rules as AF1.
        With cbAF2
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' The prefix is always i.
                    sql &= "i.AF2 " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line uses the label text of the second field.
                    hr &= lblAF2.Text & " " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' This is the third additional field.
        With cbAF3
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' The prefix is always i.
                    sql &= "i.AF3 " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line uses the label text of the third field.
                    hr &= lblAF3.Text & " " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' This is the fourth additional field.
        With cbAF4
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' The prefix is always i.
                    sql &= "i.AF4 " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line uses the label text of the fourth field.
                    hr &= lblAF4.Text & " " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With
        ' The status is the last combo filter, so its condition comes just before any dates.
        With cbStatus
            If .Enabled Then
                If .Text <> Nothing Then
                    ' This uses the same * test.
                    strOperator = IIf(Not .Text.Contains("*"), "=", "Like")
                    If sql <> Nothing Then sql &= " AND "
                    ' In the joined queries the prefix keeps this from clashing with
                    ' Status.StatusCode.
                    sql &= IIf(force_std_prefix, "t.", "") & "StatusCode " & strOperator & " '" & .Text.Replace("'", "''") & "'"
                    If hr <> Nothing Then hr &= ", "
                    ' The criteria line labels this filter "Status".
                    hr &= "Status " & strOperator & " '" & .Text & "'"
                End If
            End If
        End With

        ' dates
        If (dtpStart.Enabled And dtpEnd.Enabled) Then
            ' The criteria text has three forms: between, from and upto. When neither box is
            ' ticked, nothing is added.
            If dtpStart.Checked And dtpEnd.Checked Then
                If hr <> Nothing Then hr &= ", "
                ' The criteria line shows dates day first with whole-day times, separate from the
                ' year-first format used in the SQL.
                hr &= "Datetime stamps between '" & _
                        Format(DateValue(dtpStart.Value), "dd/MM/yyyy ") & " 00:00:00' and '" & _
                        Format(DateValue(dtpEnd.Value), "dd/MM/yyyy ") & " 23:59:59'"
            ElseIf dtpStart.Checked And Not dtpEnd.Checked Then
                ' With only a start date, the line reads "from" the start of that day.
                If hr <> Nothing Then hr &= ", "
                hr &= "Datetime stamps from '" & _
                        Format(DateValue(dtpStart.Value), "dd/MM/yyyy ") & " 00:00:00'"
            ElseIf Not dtpStart.Checked And dtpEnd.Checked Then
                ' With only an end date, the line reads "upto" the end of that day.
                If hr <> Nothing Then hr &= ", "
                hr &= "Datetime stamps upto '" & _
                        Format(DateValue(dtpEnd.Value), "dd/MM/yyyy ") & " 23:59:59'"
            End If
            ' The SQL bounds are added independently. Each ticked picker contributes its own
            ' condition, joined by AND to what came before.
            If dtpStart.Checked Then
                If sql <> Nothing Then sql &= " AND "
                ' DateValue drops the picker's time of day, so the lower bound is the start of the
                ' chosen day whatever time the picker holds.
                sql &= IIf(force_std_prefix, "t.", "") & "DTS >= '" & Format(DateValue(dtpStart.Value), "yyyy-MM-dd ") & " 00:00:00 AM'"
            End If
            If dtpEnd.Checked Then
                If sql <> Nothing Then sql &= " AND "
                ' The upper bound is the last second of the chosen day, so transactions on the end
                ' date are included.
                sql &= IIf(force_std_prefix, "t.", "") & "DTS <= '" & Format(DateValue(dtpEnd.Value), "yyyy-MM-dd ") & " 11:59:59 PM'"
            End If
        End If
        ' allow use of Wildcards '*'
        sql = sql.Replace("*", "%")
        ' True is returned on every path, including after suppressed errors.
        Return True
    End Function

End Class
