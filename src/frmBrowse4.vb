''' <summary>
''' Fills a tree view with either the SQL Server instances found on the network or the databases on
''' one server, chosen by OpMode, and returns the user's pick in Selected. The caller sets OpMode,
''' plus SQLServerName and optional credentials for database mode, before showing the form, and the
''' Shown handler runs the matching search. Both searches clear the tree, show a placeholder node,
''' then rebuild the tree under a single root node. Picking any node, including the root, enables OK
''' and stores its text, cut at the first "(", in Selected, which the caller reads once the dialog
''' closes with OK.
''' </summary>
Public Class frmBrowse4
    Enum BrowseMode
        Servers
        Databases
    End Enum

    ''' <summary>
    ''' Left unset, this is Servers, the first enum member; the Else branch in the Shown handler
    ''' only runs for a value outside the enum.
    ''' </summary>
    Public OpMode As BrowseMode
    ' Public variable for return value
    Public Selected As String = ""

    ' Optional parameters
    Public SQLServerName As String = ""
    ''' <summary>
    ''' A blank username makes FindSQLDatabases use integrated security, and then these credentials
    ''' are not used for the login.
    ''' </summary>
    Public SQLUsername As String = ""
    Public SQLPassword As String = ""

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmBrowse4_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Select Case OpMode
            Case BrowseMode.Servers
                Me.Text = "Browse for SQL Servers"
                lblTitle.Text = "Select a SQL Server instance for your connection:"
                FindSQLServers(tv)
            Case BrowseMode.Databases
                Me.Text = "Browse Server for Database"
                lblTitle.Text = "Browse the server and select a database:"
                FindSQLDatabases(tv, SQLServerName, SQLUsername, SQLPassword)

            Case Else
                Me.Close()
        End Select


    End Sub

    ' Find all available SQL Server instances on the network and add
    ' to supplied treeview control
    Private Sub FindSQLServers(ByVal tv As TreeView)


        Dim dt As System.Data.DataTable = Nothing
        Dim tn As System.Windows.Forms.TreeNode
        Dim SN As String
        Dim dr As DataRowView

        Try
            tv.Nodes.Clear()
            tv.Nodes.Add("Retrieving data...")
            ' Repaints now so the placeholder is visible before GetDataSources blocks the UI
            ' thread while the network is searched.
            Me.Refresh()
            Hourglass(True)
            dt = System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources()
            tv.Nodes.Clear()

            Me.tv.ImageList = Me.ImageList1

            ' The root node uses image 0 and instances use image 1; database mode swaps these,
            ' giving the server root image 1 and databases image 0.
            tv.Nodes.Add("", "Database Engine", 0, 0)
            dt.DefaultView.Sort = "ServerName ASC"

            tn = tv.Nodes(0)
            For Each dr In dt.DefaultView
                SN = dr("ServerName").ToString()
                ' A default instance has an empty InstanceName and is listed by server name alone,
                ' while "HOST" with instance "SQLEXPRESS" becomes "HOST\SQLEXPRESS".
                If dr("InstanceName").ToString() <> "" Then
                    SN = SN & "\" & dr("InstanceName").ToString()
                End If
                tn.Nodes.Add("", SN, 1, 1)
            Next

        Catch ex As Exception
            MsgBox("Error whilst searching for SQL instances" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            Hourglass(False)
            If dt IsNot Nothing Then dt.Dispose()
            ' Runs after errors too, so the tree is usable even if the search failed.
            tv.Enabled = True
        End Try

    End Sub

    Private Sub FindSQLDatabases(ByVal tv As TreeView, ByVal Servername As String, ByVal Username As String, ByVal Password As String)
        Dim cmd As SqlClient.SqlCommand
        Dim cn As SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim dt As DataTable
        Dim tn As TreeNode
        Dim dr As DataRowView
        Dim DBName As String
        Dim csb As SqlClient.SqlConnectionStringBuilder

        Try
            tv.Nodes.Clear()
            tv.Nodes.Add("Retrieving data...")
            Me.Refresh()
            Hourglass(True)
            csb = New SqlClient.SqlConnectionStringBuilder()
            csb.DataSource = Servername
            csb.UserID = Username
            csb.Password = Password
            ' As in the program's own connection, no username means Windows authentication.
            If Username = "" Then csb.IntegratedSecurity = True
            cn = New SqlClient.SqlConnection(csb.ConnectionString)
            cn.Open()
            ' The sp_databases system procedure returns one row per database, with its name in the
            ' DATABASE_NAME column.
            cmd = New SqlClient.SqlCommand("sp_databases", cn)
            cmd.CommandType = CommandType.StoredProcedure
            da = New SqlClient.SqlDataAdapter(cmd)
            dt = New DataTable()
            da.Fill(dt)
            cn.Close()

            tv.Nodes.Clear()

            Me.tv.ImageList = Me.ImageList1

            ' The server name becomes the root, so the databases show as its children.
            tv.Nodes.Add("", Servername, 1, 1)
            dt.DefaultView.Sort = "DATABASE_NAME ASC"

            tn = tv.Nodes(0)
            For Each dr In dt.DefaultView

                DBName = dr("DATABASE_NAME").ToString
                tn.Nodes.Add("", DBName, 0, 0)
            Next

            If dt IsNot Nothing Then dt.Dispose()
            If da IsNot Nothing Then da.Dispose()

        Catch ex As Exception
            MsgBox("Error whilst searching for databases." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            ' Sits in Finally so the connection is released even when Open or Fill throws.
            If cn IsNot Nothing Then cn.Dispose()
            Hourglass(False)
            tv.Enabled = True
        End Try


    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub tv_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tv.AfterSelect
        btnOK.Enabled = True
        Dim Result() As String
        ' Only the text before the first "(" is kept and trimmed, so "HOST (x)" gives "HOST";
        ' Split always returns at least one element, so Result(0) exists.
        Result = e.Node.Text.Split(New Char() {"("c})
        If Result.Length >= 1 Then Selected = Result(0).Trim Else Selected = ""
    End Sub

End Class
