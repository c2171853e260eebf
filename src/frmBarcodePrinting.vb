' Lets the user find operators, locations, statuses or items in the database and print barcode
' labels for chosen rows on a raw label printer. The four toolbar buttons act as a radio group:
' their CheckStateChanged handler calls ResetForm, which fills the search-field list and the four
' label-line lists for that source and restores saved choices from Common.config. The search
' handler builds a parameterized SELECT for SQL Server Compact or SQL Server, binds the results to
' dgSearch and sorts them. The Print button is enabled only while rows are selected and at least
' one line is not None. Printing saves the choices to the INI file, asks for a printer, sums the
' label height and sends one ConstructRAW string per selected row through RawPrinterHelper.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.ComponentModel

''' <summary>
''' Form state lives in its controls. The checked toolbar button picks the label source,
''' cbFieldCombo picks the search column, cbLine1 to cbLine4 pick what each of up to four label
''' lines shows, and dgSearch holds the rows to print. The search and print handlers rely on the
''' index order of those combo lists, so entries must not be reordered without updating both.
''' </summary>
Public Class frmBarcodePrinting

    ''' <summary>
    ''' Opens the database, restores the saved printer, media and label-type choices from
    ''' Common.config, and seeds the copies box with 1.
    ''' </summary>
    Private Sub frmBarcodePrinting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A failed OpenDB closes the form, since searching and printing both need the database
        ' connection.
        If Not OpenDB() Then
            Me.Close()
        End If

        Dim iPrinterTypeArraySearchResult As Integer
        Dim iMediaTypeArraySearchResult As Integer

        ' Only one printer type is offered. FindStringExact matches the whole saved text, ignoring
        ' case, and returns -1 when nothing matches; -1 or any exception from the lookup falls
        ' back to index 0.
        With Me.cbPrinterType
            .Items.Clear()
            .Items.Add(PrinterTypes.Toshiba_EV4T_GS13_QM_R)
            Try
                iPrinterTypeArraySearchResult = .FindStringExact(Common.config.BLP_PrinterType)
                .SelectedIndex = IIf(iPrinterTypeArraySearchResult < 0, 0, iPrinterTypeArraySearchResult)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With


        ' Same fallback as the printer list: an unknown saved media name selects the first and
        ' only entry.
        With Me.cbMediaType
            .Items.Clear()
            .Items.Add(MediaTypes.ZSelect_70x32)
            Try
                iMediaTypeArraySearchResult = .FindStringExact(Common.config.BLP_MediaType)
                .SelectedIndex = IIf(iMediaTypeArraySearchResult < 0, 0, iMediaTypeArraySearchResult)
            Catch ex As Exception
                .SelectedIndex = 0
            End Try
        End With

        ' Saved label types "0" to "2" map to operators, locations and statuses; any other value,
        ' including the "3" that btnPrint_Click writes for items, selects items. Changing a
        ' button's Checked here raises CheckStateChanged, whose handler calls ResetForm; Load
        ' never calls ResetForm itself.
        Select Case Common.config.BLP_LabelType
            Case "0"
                tsbOperators.Checked = True
                tsbStatus.Checked = False
                tsbLocations.Checked = False
                tsbItems.Checked = False
            Case "1"
                tsbOperators.Checked = False
                tsbStatus.Checked = False
                tsbLocations.Checked = True
                tsbItems.Checked = False
            Case "2"
                tsbOperators.Checked = False
                tsbStatus.Checked = True
                tsbLocations.Checked = False
                tsbItems.Checked = False
            Case Else
                tsbOperators.Checked = False
                tsbStatus.Checked = False
                tsbLocations.Checked = False
                tsbItems.Checked = True
        End Select

        ' btnPrint_Click reads this text with Val, so a box the user empties yields 0 copies.
        Me.tbCopies.Text = "1"

        ' Focus may not take while the form is still hidden, so the Shown handler repeats it.
        Me.tsbSearch.Focus()

        Call Hourglass(False)

    End Sub

    ''' <summary>
    ''' Rebuilds the search-field list and the four line lists for the source named by mode, then
    ''' restores each line's saved choice from that source's own config keys. Any mode other than
    ''' the operator, location and status values is treated as items. The grid is emptied because
    ''' old results have another table's columns.
    ''' </summary>
    Private Sub ResetForm(ByVal mode As String)

        If mode = LabelTypes._Operator Then

            ' Index order here must match the Select Case in tsbSearchbtn_Click: 0 All, 1 code
            ' column, 2 Description. The visible text of entries 1 and 2 also becomes the sort
            ' column name, so it must equal the alias in the SELECT.
            With Me.cbFieldCombo
                .Items.Clear()
                .Items.Add("All")
                .Items.Add("Operator Code")
                .Items.Add("Description")
                .MaxDropDownItems = .Items.Count
                .SelectedIndex = 0
            End With

            ' Line list order is fixed: 0 None, 1 code as text, 2 Code 39 barcode, 3 Code 128
            ' barcode, 4 Description. btnPrint_Click treats 0 as an empty line and 2 and 3 as
            ' barcodes when summing label height.
            With Me.cbLine1
                .Items.Clear()
                .Items.Add("None")
                .Items.Add("Operator Code")
                .Items.Add("Operator Code (Code 39 Barcode)")
                .Items.Add("Operator Code (Code 128 Barcode)")
                .Items.Add("Description")
            End With

            Me.cbLine2.Items.Clear()
            Me.cbLine3.Items.Clear()
            Me.cbLine4.Items.Clear()

            Dim s As String
            For Each s In Me.cbLine1.Items
                Me.cbLine2.Items.Add(s)
                Me.cbLine3.Items.Add(s)
                Me.cbLine4.Items.Add(s)
            Next

            ' MaxDropDownItems equals the entry count, so the whole list shows without scrolling.
            ' Saved text is matched exactly, ignoring case; -1 or an exception falls back to index
            ' 0, None.
            With Me.cbLine1
                .MaxDropDownItems = .Items.Count

                Dim searchResult1 As Integer

                Try
                    searchResult1 = .FindStringExact(Common.config.BLP_cbLine1_OPERATOR)
                    .SelectedIndex = IIf(searchResult1 < 0, 0, searchResult1)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine2
                .MaxDropDownItems = .Items.Count

                Dim searchResult2 As Integer

                Try
                    searchResult2 = .FindStringExact(Common.config.BLP_cbLine2_OPERATOR)
                    .SelectedIndex = IIf(searchResult2 < 0, 0, searchResult2)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine3
                .MaxDropDownItems = .Items.Count

                Dim searchResult3 As Integer

                Try
                    searchResult3 = .FindStringExact(Common.config.BLP_cbLine3_OPERATOR)
                    .SelectedIndex = IIf(searchResult3 < 0, 0, searchResult3)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine4
                .MaxDropDownItems = .Items.Count

                Dim searchResult4 As Integer

                Try
                    searchResult4 = .FindStringExact(Common.config.BLP_cbLine4_OPERATOR)
                    .SelectedIndex = IIf(searchResult4 < 0, 0, searchResult4)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With
        ElseIf mode = LabelTypes.Location Then

            ' Location mode repeats the operator layout, reading the *_LOCATION config keys that
            ' btnPrint_Click later writes.
            With Me.cbFieldCombo
                .Items.Clear()
                .Items.Add("All")
                .Items.Add("Location Code")
                .Items.Add("Description")
                .MaxDropDownItems = .Items.Count
                .SelectedIndex = 0
            End With

            With Me.cbLine1
                .Items.Clear()
                .Items.Add("None")
                .Items.Add("Location Code")
                .Items.Add("Location Code (Code 39 Barcode)")
                .Items.Add("Location Code (Code 128 Barcode)")
                .Items.Add("Description")
            End With

            Me.cbLine2.Items.Clear()
            Me.cbLine3.Items.Clear()
            Me.cbLine4.Items.Clear()

            Dim s As String
            For Each s In Me.cbLine1.Items
                Me.cbLine2.Items.Add(s)
                Me.cbLine3.Items.Add(s)
                Me.cbLine4.Items.Add(s)
            Next

            ' Saved location line choices that match no entry fall back to None, as in operator
            ' mode.
            With Me.cbLine1
                .MaxDropDownItems = .Items.Count

                Dim searchResult1 As Integer

                Try
                    searchResult1 = .FindStringExact(Common.config.BLP_cbLine1_LOCATION)
                    .SelectedIndex = IIf(searchResult1 < 0, 0, searchResult1)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine2
                .MaxDropDownItems = .Items.Count

                Dim searchResult2 As Integer

                Try
                    searchResult2 = .FindStringExact(Common.config.BLP_cbLine2_LOCATION)
                    .SelectedIndex = IIf(searchResult2 < 0, 0, searchResult2)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine3
                .MaxDropDownItems = .Items.Count

                Dim searchResult3 As Integer

                Try
                    searchResult3 = .FindStringExact(Common.config.BLP_cbLine3_LOCATION)
                    .SelectedIndex = IIf(searchResult3 < 0, 0, searchResult3)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine4
                .MaxDropDownItems = .Items.Count

                Dim searchResult4 As Integer

                Try
                    searchResult4 = .FindStringExact(Common.config.BLP_cbLine4_LOCATION)
                    .SelectedIndex = IIf(searchResult4 < 0, 0, searchResult4)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With
        ElseIf mode = LabelTypes.Status Then

            ' Status mode repeats the same layout with the *_STATUS keys.
            With Me.cbFieldCombo
                .Items.Clear()
                .Items.Add("All")
                .Items.Add("Status Code")
                .Items.Add("Description")
                .MaxDropDownItems = .Items.Count
                .SelectedIndex = 0
            End With

            With Me.cbLine1
                .Items.Clear()
                .Items.Add("None")
                .Items.Add("Status Code")
                .Items.Add("Status Code (Code 39 Barcode)")
                .Items.Add("Status Code (Code 128 Barcode)")
                .Items.Add("Description")
            End With

            Me.cbLine2.Items.Clear()
            Me.cbLine3.Items.Clear()
            Me.cbLine4.Items.Clear()

            Dim s As String
            For Each s In Me.cbLine1.Items
                Me.cbLine2.Items.Add(s)
                Me.cbLine3.Items.Add(s)
                Me.cbLine4.Items.Add(s)
            Next

            ' Saved status line choices that match no entry fall back to None, as in the other
            ' modes.
            With Me.cbLine1
                .MaxDropDownItems = .Items.Count

                Dim searchResult1 As Integer

                Try
                    searchResult1 = .FindStringExact(Common.config.BLP_cbLine1_STATUS)
                    .SelectedIndex = IIf(searchResult1 < 0, 0, searchResult1)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine2
                .MaxDropDownItems = .Items.Count

                Dim searchResult2 As Integer

                Try
                    searchResult2 = .FindStringExact(Common.config.BLP_cbLine2_STATUS)
                    .SelectedIndex = IIf(searchResult2 < 0, 0, searchResult2)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine3
                .MaxDropDownItems = .Items.Count

                Dim searchResult3 As Integer

                Try
                    searchResult3 = .FindStringExact(Common.config.BLP_cbLine3_STATUS)
                    .SelectedIndex = IIf(searchResult3 < 0, 0, searchResult3)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine4
                .MaxDropDownItems = .Items.Count

                Dim searchResult4 As Integer

                Try
                    searchResult4 = .FindStringExact(Common.config.BLP_cbLine4_STATUS)
                    .SelectedIndex = IIf(searchResult4 < 0, 0, searchResult4)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With
        Else

            ' Items add four search fields at indexes 3 to 6. Each is labelled with the configured
            ' AF1 to AF4 name, or with a generic label when the trimmed name is blank. The item
            ' SELECT uses the same text as its column alias, which keeps SortColumn matching a
            ' grid column.
            With Me.cbFieldCombo
                .Items.Clear()
                .Items.Add("All")
                .Items.Add("Item Code")
                .Items.Add("Description")
                .Items.Add(IIf(Common.config.AF1.Trim <> "", Common.config.AF1.Trim, "Additional Field 1"))
                .Items.Add(IIf(Common.config.AF2.Trim <> "", Common.config.AF2.Trim, "Additional Field 2"))
                .Items.Add(IIf(Common.config.AF3.Trim <> "", Common.config.AF3.Trim, "Additional Field 3"))
                .Items.Add(IIf(Common.config.AF4.Trim <> "", Common.config.AF4.Trim, "Additional Field 4"))
                .MaxDropDownItems = .Items.Count
                .SelectedIndex = 0
            End With

            ' Item line indexes 5 to 8 are the AF fields, and btnPrint_Click counts them as text
            ' lines; barcodes stay at 2 and 3.
            With Me.cbLine1
                .Items.Clear()
                .Items.Add("None")
                .Items.Add("Item Code")
                .Items.Add("Item Code (Code 39 Barcode)")
                .Items.Add("Item Code (Code 128 Barcode)")
                .Items.Add("Description")
                .Items.Add(IIf(Common.config.AF1.Trim <> "", Common.config.AF1.Trim, "Additional Field 1"))
                .Items.Add(IIf(Common.config.AF2.Trim <> "", Common.config.AF2.Trim, "Additional Field 2"))
                .Items.Add(IIf(Common.config.AF3.Trim <> "", Common.config.AF3.Trim, "Additional Field 3"))
                .Items.Add(IIf(Common.config.AF4.Trim <> "", Common.config.AF4.Trim, "Additional Field 4"))
            End With

            Me.cbLine2.Items.Clear()
            Me.cbLine3.Items.Clear()
            Me.cbLine4.Items.Clear()

            Dim s As String
            For Each s In Me.cbLine1.Items
                Me.cbLine2.Items.Add(s)
                Me.cbLine3.Items.Add(s)
                Me.cbLine4.Items.Add(s)
            Next

            ' AF entry texts come from config, so after an AF field is renamed a saved choice for
            ' it no longer matches and that line falls back to None.
            With Me.cbLine1
                .MaxDropDownItems = .Items.Count

                Dim searchResult1 As Integer

                Try
                    searchResult1 = .FindStringExact(Common.config.BLP_cbLine1_ITEM)
                    .SelectedIndex = IIf(searchResult1 < 0, 0, searchResult1)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine2
                .MaxDropDownItems = .Items.Count

                Dim searchResult2 As Integer

                Try
                    searchResult2 = .FindStringExact(Common.config.BLP_cbLine2_ITEM)
                    .SelectedIndex = IIf(searchResult2 < 0, 0, searchResult2)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine3
                .MaxDropDownItems = .Items.Count

                Dim searchResult3 As Integer

                Try
                    searchResult3 = .FindStringExact(Common.config.BLP_cbLine3_ITEM)
                    .SelectedIndex = IIf(searchResult3 < 0, 0, searchResult3)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

            With Me.cbLine4
                .MaxDropDownItems = .Items.Count

                Dim searchResult4 As Integer

                Try
                    searchResult4 = .FindStringExact(Common.config.BLP_cbLine4_ITEM)
                    .SelectedIndex = IIf(searchResult4 < 0, 0, searchResult4)
                Catch ex As Exception
                    .SelectedIndex = 0
                End Try

            End With

        End If

        ' The previous source's results are dropped because their columns belong to a different
        ' table.
        Me.dgSearch.DataSource = Nothing
        Me.dgSearch.Refresh()

        Me.tsbSearch.Focus()

    End Sub

    ''' <summary>
    ''' Repeats the focus call once the form is visible; any error is ignored.
    ''' </summary>
    Private Sub frmBarcodePrinting_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        On Error Resume Next

        Me.tsbSearch.Focus()

    End Sub

    ''' <summary>
    ''' Selecting the whole text lets the first keystroke replace the old count.
    ''' </summary>
    Private Sub tbCopies_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCopies.GotFocus

        Me.tbCopies.SelectAll()

    End Sub

    ''' <summary>
    ''' Backspace passes through; any other keystroke that is not a digit is swallowed by setting
    ''' Handled. Pasted text does not pass through KeyPress, and the print path reads the box with
    ''' Val, which takes the leading number and gives 0 when there are no digits.
    ''' </summary>
    Private Sub tbCopies_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbCopies.KeyPress

        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

    Private Sub tsbSearchbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSearchbtn.Click

        Dim SearchText As String = ""
        Dim SortColumn As String = ""
        Dim SearchComparison As String = ""
        Dim WhereClause As String = ""
        Dim SQL As String = ""

        SearchText = Me.tsbSearch.Text.Trim

        ' SelectAll and Focus run before the empty check, so the user can retype straight away
        ' even when no search runs.
        Me.tsbSearch.SelectAll()
        Me.tsbSearch.Focus()

        ' Empty or blank text does nothing; the grid keeps its current rows.
        If SearchText.Length = 0 Then
            Exit Sub
        End If

        Call Hourglass(True)

        ' The checked button decides the table; when none of the first three is checked, the items
        ' query is used.
        If Me.tsbOperators.Checked = True Then

            SQL = "SELECT OperatorCode AS [Operator Code], Description FROM Operators "

            ' Without an asterisk the match is exact with =. Any asterisk switches to LIKE and
            ' turns each * into the SQL % wildcard, so *pump* finds values containing pump
            ' anywhere.
            If Not SearchText.Contains("*") Then
                SearchComparison = "="
            Else
                SearchComparison = "LIKE"
                SearchText = SearchText.Replace("*", "%")
            End If

            With Me.cbFieldCombo
                ' Case numbers follow the cbFieldCombo order built by ResetForm. For All, the
                ' parameter is compared against both columns and the sort uses the code column
                ' alias. For a single column, the entry's own text is the alias to sort on.
                Select Case .SelectedIndex
                    Case 0 ' All
                        WhereClause = "WHERE [OperatorCode] " & SearchComparison & " @SearchText OR [Description] " & SearchComparison & " @SearchText"
                        SortColumn = "Operator Code"
                    Case 1 ' Operator Code
                        WhereClause = "WHERE [OperatorCode] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 2 ' Description
                        WhereClause = "WHERE [Description] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case Else
                        ' An index with no case, such as -1 when nothing is selected, leaves
                        ' without querying.
                        Exit Sub
                End Select
            End With

            SQL += WhereClause

        ElseIf Me.tsbLocations.Checked Then

            ' Same pattern as operators, against the Locations table.
            SQL = "SELECT LocationCode AS [Location Code], Description FROM Locations "

            If Not SearchText.Contains("*") Then
                SearchComparison = "="
            Else
                SearchComparison = "LIKE"
                SearchText = SearchText.Replace("*", "%")
            End If

            With Me.cbFieldCombo
                Select Case .SelectedIndex
                    Case 0 ' All
                        WhereClause = "WHERE [LocationCode] " & SearchComparison & " @SearchText OR [Description] " & SearchComparison & " @SearchText"
                        SortColumn = "Location Code"
                    Case 1 ' Location Code
                        WhereClause = "WHERE [LocationCode] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 2 ' Description
                        WhereClause = "WHERE [Description] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case Else
                        Exit Sub
                End Select
            End With

            SQL += WhereClause

        ElseIf Me.tsbStatus.Checked Then

            ' Same pattern again, against the Status table.
            SQL = "SELECT StatusCode AS [Status Code], Description FROM Status "

            If Not SearchText.Contains("*") Then
                SearchComparison = "="
            Else
                SearchComparison = "LIKE"
                SearchText = SearchText.Replace("*", "%")
            End If

            With Me.cbFieldCombo
                Select Case .SelectedIndex
                    Case 0 ' All
                        WhereClause = "WHERE [StatusCode] " & SearchComparison & " @SearchText OR [Description] " & SearchComparison & " @SearchText"
                        SortColumn = "Status Code"
                    Case 1 ' Status Code
                        WhereClause = "WHERE [StatusCode] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 2 ' Description
                        WhereClause = "WHERE [Description] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case Else
                        Exit Sub
                End Select
            End With

            SQL += WhereClause

        Else

            ' The AF aliases are built from the same trimmed config names that ResetForm uses, so
            ' a chosen AF search field (index 3 to 6) names a real grid column when it is used as
            ' SortColumn. The alias text is placed inside the brackets as it is.
            SQL = "SELECT ItemCode AS [Item Code], Description, AF1 AS [" + IIf(Common.config.AF1.Trim <> "", Common.config.AF1.Trim, "Additional Field 1") + "], " + _
                        "AF2 AS [" + IIf(Common.config.AF2.Trim <> "", Common.config.AF2.Trim, "Additional Field 2") + "], " + _
                        "AF3 AS [" + IIf(Common.config.AF3.Trim <> "", Common.config.AF3.Trim, "Additional Field 3") + "], " + _
                        "AF4 AS [" + IIf(Common.config.AF4.Trim <> "", Common.config.AF4.Trim, "Additional Field 4") + "] " + _
                "FROM Items "

            If Not SearchText.Contains("*") Then
                SearchComparison = "="
            Else
                SearchComparison = "LIKE"
                SearchText = SearchText.Replace("*", "%")
            End If

            With Me.cbFieldCombo
                Select Case .SelectedIndex
                    Case 0 ' All
                        ' All compares the one parameter against six columns; a row matching any
                        ' of them is returned.
                        WhereClause = "WHERE [ItemCode] " & SearchComparison & " @SearchText OR [Description] " & SearchComparison & " @SearchText OR [AF1] " & SearchComparison & " @SearchText OR [AF2] " & SearchComparison & " @SearchText OR [AF3] " & SearchComparison & " @SearchText OR [AF4] " & SearchComparison & " @SearchText"
                        SortColumn = "Item Code"
                    Case 1 ' Item Code
                        WhereClause = "WHERE [ItemCode] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 2 ' Description
                        WhereClause = "WHERE [Description] " & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 3 ' AF1
                        WhereClause = "WHERE [AF1]" & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 4 ' AF2
                        WhereClause = "WHERE [AF2]" & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 5 ' AF3
                        WhereClause = "WHERE [AF3]" & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case 6 ' AF4
                        WhereClause = "WHERE [AF4]" & SearchComparison & " @SearchText"
                        SortColumn = CStr(.SelectedItem)
                    Case Else
                        Exit Sub
                End Select
            End With

            SQL += WhereClause

        End If

        Try

            ' ds gets a single table named SearchResults through the table mapping, and the grid
            ' binding below depends on that name.
            Dim ds As New DataSet

            ' The provider follows Common.config.ServerType, using the module-level connection
            ' cn_SQLCE or cn_SQL. Both add the named @SearchText parameter once, and every OR
            ' branch refers to it. Adapters are disposed after Fill; the rows stay in ds.
            Select Case Common.config.ServerType
                Case ServerTypes.SQLCE
                    Dim da_SQLCE As New SqlCeDataAdapter(SQL, cn_SQLCE)
                    da_SQLCE.SelectCommand.Parameters.AddWithValue("@SearchText", SearchText)
                    da_SQLCE.TableMappings.Add("Table", "SearchResults")
                    da_SQLCE.Fill(ds)
                    da_SQLCE.Dispose()
                Case ServerTypes.DBENGINE
                    Dim da_SQL As New SqlDataAdapter(SQL, cn_SQL)
                    da_SQL.SelectCommand.Parameters.AddWithValue("@SearchText", SearchText)
                    da_SQL.TableMappings.Add("Table", "SearchResults")
                    da_SQL.Fill(ds)
                    da_SQL.Dispose()
            End Select

            ' DataMember names the mapped table; without the TableMappings entry the filled table
            ' would be named Table instead.
            Me.dgSearch.DataSource = ds
            Me.dgSearch.DataMember = "SearchResults"

            ' Sort looks up the grid column whose name equals SortColumn; column names come from
            ' the SELECT aliases, such as Item Code.
            Me.dgSearch.Sort(Me.dgSearch.Columns(SortColumn), ComponentModel.ListSortDirection.Ascending)


            ' Clearing the selection leaves no row marked for printing until the user chooses.
            Me.dgSearch.ClearSelection()

            Call Hourglass(False)

        Catch ex As Exception
            ' Any failure in the query, binding or sort is shown in a message box after the wait
            ' cursor is restored.
            Call Hourglass(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error creating search results.")
        End Try


        ' Added to turn of Select All checkbox. When new search conditions set there will be no rows marked by default.
        Me.cbSelectALL.Checked = False

    End Sub

    ''' <summary>
    ''' Updates the counter, e.g. 3 of 10 selected. Print is enabled only when at least one row is
    ''' selected and at least one line is above index 0 (None). Errors are ignored.
    ''' </summary>
    Private Sub dgSearch_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgSearch.SelectionChanged

        On Error Resume Next

        Me.lblSelectedCounter.Text = Me.dgSearch.SelectedRows.Count.ToString & " of " & Me.dgSearch.RowCount.ToString & " selected"

        Dim isLineItem As Boolean = Me.cbLine1.SelectedIndex > 0 Or Me.cbLine2.SelectedIndex > 0 Or Me.cbLine3.SelectedIndex > 0 Or Me.cbLine4.SelectedIndex > 0

        Me.btnPrint.Enabled = Me.dgSearch.SelectedRows.Count > 0 And isLineItem

    End Sub

    ''' <summary>
    ''' Ticking selects every grid row and unticking clears them, which raises SelectionChanged and
    ''' so updates the counter and the Print button.
    ''' </summary>
    Private Sub cbSelectALL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectALL.CheckedChanged

        On Error Resume Next

        If Me.cbSelectALL.Checked = False Then
            Me.dgSearch.ClearSelection()
        Else
            Me.dgSearch.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Enter runs the same search as the button. The handler ignores its arguments, so Nothing is
    ''' passed, and exceptions are discarded.
    ''' </summary>
    Private Sub tsbSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tsbSearch.KeyPress

        Try

            If e.KeyChar = Chr(Keys.Enter) Then
                Me.tsbSearchbtn_Click(Nothing, Nothing)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Enter in the field list also starts a search, so a field can be picked and searched without
    ''' the mouse.
    ''' </summary>
    Private Sub cbFieldCombo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbFieldCombo.KeyPress

        Try

            If e.KeyChar = Chr(Keys.Enter) Then
                Me.tsbSearchbtn_Click(Nothing, Nothing)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves the current choices and asks for a Windows printer. It then works out the total label
    ''' height from the four line choices, and builds and sends one raw print job per selected row
    ''' while a progress form runs.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Dim Printstring As String = ""
        Dim sJobTitle As String = ""
        Dim RequiredHeight As Integer = 0

        ' Choices are written to Common.config and saved with WriteINIfile before the printer
        ' dialog, so they persist even if the user cancels.
        Common.config.BLP_PrinterType = CStr(Me.cbPrinterType.SelectedItem)
        Common.config.BLP_MediaType = CStr(Me.cbMediaType.SelectedItem)

        ' Only the line keys of the checked source are updated; other sources keep their saved
        ' choices. The label-type digit set here is what Load reads back and what ConstructRAW
        ' receives.
        If Me.tsbOperators.Checked = True Then
            Common.config.BLP_LabelType = "0"
            Common.config.BLP_cbLine1_OPERATOR = CStr(Me.cbLine1.SelectedItem)
            Common.config.BLP_cbLine2_OPERATOR = CStr(Me.cbLine2.SelectedItem)
            Common.config.BLP_cbLine3_OPERATOR = CStr(Me.cbLine3.SelectedItem)
            Common.config.BLP_cbLine4_OPERATOR = CStr(Me.cbLine4.SelectedItem)
        End If

        If Me.tsbLocations.Checked = True Then
            Common.config.BLP_LabelType = "1"
            Common.config.BLP_cbLine1_LOCATION = CStr(Me.cbLine1.SelectedItem)
            Common.config.BLP_cbLine2_LOCATION = CStr(Me.cbLine2.SelectedItem)
            Common.config.BLP_cbLine3_LOCATION = CStr(Me.cbLine3.SelectedItem)
            Common.config.BLP_cbLine4_LOCATION = CStr(Me.cbLine4.SelectedItem)
        End If

        If Me.tsbStatus.Checked = True Then
            Common.config.BLP_LabelType = "2"
            Common.config.BLP_cbLine1_STATUS = CStr(Me.cbLine1.SelectedItem)
            Common.config.BLP_cbLine2_STATUS = CStr(Me.cbLine2.SelectedItem)
            Common.config.BLP_cbLine3_STATUS = CStr(Me.cbLine3.SelectedItem)
            Common.config.BLP_cbLine4_STATUS = CStr(Me.cbLine4.SelectedItem)
        End If

        If Me.tsbItems.Checked = True Then
            Common.config.BLP_LabelType = "3"
            Common.config.BLP_cbLine1_ITEM = CStr(Me.cbLine1.SelectedItem)
            Common.config.BLP_cbLine2_ITEM = CStr(Me.cbLine2.SelectedItem)
            Common.config.BLP_cbLine3_ITEM = CStr(Me.cbLine3.SelectedItem)
            Common.config.BLP_cbLine4_ITEM = CStr(Me.cbLine4.SelectedItem)
        End If

        Call WriteINIfile()

        ' A cancelled or closed dialog jumps to Leave, which skips printing but still disposes the
        ' dialog.
        Dim frmSP As New frmSelectPrinter()

        frmSP.Text = "Select printer for " + Me.cbPrinterType.SelectedItem

        If frmSP.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            GoTo Leave
        End If

        ' Disabling the form stops the user from changing the grid or lines while DoEvents inside
        ' the loop lets messages run.
        Me.Enabled = False

        ' The chosen printer name is saved too, in a second INI write.
        Common.config.BLP_LastPrinterUsed = frmSP.PrinterName

        Call WriteINIfile()

        Select Case cbLine1.SelectedIndex
            Case 0 ' None
                RequiredHeight += 0
            Case 2, 3 ' Barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else 'Text, Description
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        Select Case cbLine2.SelectedIndex
            Case 0 ' None
                RequiredHeight += 0
            Case 2, 3 ' Barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else 'Text, Description
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        Select Case cbLine3.SelectedIndex
            Case 0 ' None
                RequiredHeight += 0
            Case 2, 3 ' Barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else 'Text, Description
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        Select Case cbLine4.SelectedIndex
            Case 0 ' None
                RequiredHeight += 0
            Case 2, 3 ' Barcode
                RequiredHeight += BARCODE_HEIGHT
                RequiredHeight += GAP
            Case Else 'Text, Description
                RequiredHeight += TEXT_HEIGHT
                RequiredHeight += GAP
        End Select

        ' The bar maximum is the selected row count, so after Increment(1) on each row its value
        ' is the running label number.
        Dim frmProgress As New frmProgress
        frmProgress.pb1.Maximum = Me.dgSearch.SelectedRows.Count
        frmProgress.pb1.Value = 0
        frmProgress.lblMessage.Text = ""
        frmProgress.TopMost = True
        frmProgress.Show()

        ' ProcessingAbort is a shared flag. It is cleared before the loop and checked at the top
        ' of each pass, so setting it True elsewhere stops printing before the next row.
        ProcessingAbort = False


        Dim dgr As DataGridViewRow

        For Each dgr In Me.dgSearch.SelectedRows

            If ProcessingAbort = True Then
                Exit For
            End If

            ' The explicit Invalidate and Refresh calls repaint the progress form at once, because
            ' the loop does not reach the message queue until DoEvents at the end of each pass.
            With frmProgress
                .pb1.Increment(1)
                .pb1.Invalidate()
                .lblMessage.Text = "Printing " & frmProgress.pb1.Value.ToString & " of " & frmProgress.pb1.Maximum.ToString
                .lblMessage.Invalidate()
                .lblMessage.Refresh()
                .pb1.Refresh()
                .Refresh()
            End With

            ' ConstructRAW gets the printer and media type, the saved label-type digit, the row,
            ' the four line combos and the copies count. Val turns the copies text into a number,
            ' e.g. 3 gives 3 and an empty box gives 0. RequiredHeight is the same for every row.
            Printstring = BarcodePrinting.ConstructRAW(CStr(Me.cbPrinterType.SelectedItem), CStr(Me.cbMediaType.SelectedItem), Common.config.BLP_LabelType, dgr, cbLine1, cbLine2, cbLine3, cbLine4, CInt(Val(Me.tbCopies.Text)), RequiredHeight)

            ' An empty string from ConstructRAW sends nothing for that row. Each non-empty string
            ' goes to the printer as its own job, titled with the row's position, e.g. ending in
            ' label 2 of 5.
            If Printstring.Length > 0 Then
                sJobTitle = "VALVONIA-Logger label " & frmProgress.pb1.Value.ToString & " of " & frmProgress.pb1.Maximum.ToString
                RawPrinterHelper.SendStringToPrinter(frmSP.PrinterName, sJobTitle, Printstring)
            End If

            ' DoEvents lets the progress form repaint and handle input between rows.
            Application.DoEvents()

        Next

        ' The progress form exists only on the printing path, so it is closed here rather than
        ' after Leave.
        frmProgress.Close()
        frmProgress.Dispose()
        frmProgress = Nothing

' Leave is reached after printing and after a cancelled dialog. It disposes the printer dialog,
' re-enables the form and returns focus to it.
Leave:
        frmSP.Close()
        frmSP.Dispose()
        frmSP = Nothing

        Me.Enabled = True

        If Me.Focused = False Then
            Me.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same rule as dgSearch_SelectionChanged, run when any of the four lines changes, so choosing
    ''' None on every line disables Print even with rows selected.
    ''' </summary>
    Private Sub cbLine_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLine1.SelectedValueChanged, cbLine2.SelectedValueChanged, cbLine3.SelectedValueChanged, cbLine4.SelectedValueChanged

        On Error Resume Next

        Dim isLineItem As Boolean = Me.cbLine1.SelectedIndex > 0 Or Me.cbLine2.SelectedIndex > 0 Or Me.cbLine3.SelectedIndex > 0 Or Me.cbLine4.SelectedIndex > 0

        Me.btnPrint.Enabled = Me.dgSearch.SelectedRows.Count > 0 And isLineItem

    End Sub

    ''' <summary>
    ''' Makes the four source buttons behave as a radio group. Setting Checked inside this handler
    ''' raises CheckStateChanged again, so the static selfChanged flag makes those nested calls
    ''' return at once. Finally clears the flag even when an exception occurs; the exception itself
    ''' is swallowed.
    ''' </summary>
    Private Sub CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOperators.CheckStateChanged, tsbLocations.CheckStateChanged, _
    tsbStatus.CheckStateChanged, tsbItems.CheckStateChanged

        Static selfChanged As Boolean = False
        Try
            If selfChanged Then
                Return
            End If
            selfChanged = True

            ' The sender is matched on its ToString text in lower case, which for a tool strip
            ' button is its display text. Text other than operators, locations or statuses falls
            ' to the items case. Each case checks the sender's button whatever its new state,
            ' unchecks the rest and rebuilds the lists through ResetForm.
            Select Case sender.ToString.ToLower
                Case "operators"
                    Me.tsbOperators.Checked = True
                    Me.tsbLocations.Checked = False
                    Me.tsbStatus.Checked = False
                    Me.tsbItems.Checked = False
                    Call ResetForm(LabelTypes._Operator)
                Case "locations"
                    Me.tsbOperators.Checked = False
                    Me.tsbLocations.Checked = True
                    Me.tsbStatus.Checked = False
                    Me.tsbItems.Checked = False
                    Call ResetForm(LabelTypes.Location)
                Case "statuses"
                    Me.tsbOperators.Checked = False
                    Me.tsbLocations.Checked = False
                    Me.tsbStatus.Checked = True
                    Me.tsbItems.Checked = False
                    Call ResetForm(LabelTypes.Status)
                Case Else '"items"
                    Me.tsbOperators.Checked = False
                    Me.tsbLocations.Checked = False
                    Me.tsbStatus.Checked = False
                    Me.tsbItems.Checked = True
                    Call ResetForm(LabelTypes.Item)
            End Select

        Catch ex As Exception
        Finally
            selfChanged = False
        End Try

    End Sub

End Class
