Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs test code on one UI thread, as the program runs, and answers the modal windows it opens:
''' a WinForms timer on that thread ticks inside each modal loop and finds the new window.
''' </summary>
Public Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread
    Private Seen As New HashSet(Of Form)
    Private Handlers As New Queue(Of Action(Of Form))
    Private Failure As Exception

    ''' <summary>Message boxes seen during the last Run, as "caption: text".</summary>
    Public Messages As New List(Of String)
    ''' <summary>Answers for the next message boxes, in order; without one a box gets its first button.</summary>
    Public Answers As New Queue(Of DialogResult)

    ''' <summary>
    ''' Runs body on the UI thread. Each other modal window that opens is handed to the next
    ''' handler, or cancelled when none is left.
    ''' </summary>
    Public Sub Run(ByVal body As Action, ByVal ParamArray handlers() As Action(Of Form))
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      Do
                                          Work.Take()()
                                      Loop
                                  End Sub)
            UiThread.IsBackground = True
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Ui.Handlers = New Queue(Of Action(Of Form))(handlers)
        Messages.Clear()
        Seen.Clear()
        Failure = Nothing
        Dim done As New ManualResetEvent(False)
        Work.Add(Sub()
                     Dim t As New Windows.Forms.Timer With {.Interval = 50}
                     AddHandler t.Tick, AddressOf Tick
                     t.Start()
                     Try
                         body()
                     Catch ex As Exception
                         If Failure Is Nothing Then Failure = ex
                     Finally
                         t.Stop()
                         t.Dispose()
                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                             f.Dispose()
                         Next
                         done.Set()
                     End Try
                 End Sub)
        done.WaitOne()
        Answers.Clear()
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString, Failure)
    End Sub

    ''' <summary>
    ''' Shows the main window, does click on it (a menu item or button) and closes it; the dialogs
    ''' that opens go to handlers, as in Run.
    ''' </summary>
    Public Sub FromMain(ByVal click As Action(Of frmMain), ByVal ParamArray handlers() As Action(Of Form))
        Run(Sub()
                Dim main As New frmMain
                main.Show()
                click(main)
                main.Close()
            End Sub, handlers)
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible OrElse Not f.Modal OrElse Seen.Contains(f) Then Continue For
            Seen.Add(f)
            Dim text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(f.Text & ": " & CStr(text.GetValue(f)))
                Dim buttons() As Button = f.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Dim button As Button = buttons(0)
                If Answers.Count > 0 Then
                    Dim answer As String = Answers.Dequeue.ToString
                    button = buttons.First(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = answer)
                End If
                Later(Sub() button.PerformClick())
            ElseIf Handlers.Count > 0 Then
                Dim handler As Action(Of Form) = Handlers.Dequeue
                Later(Sub()
                          Try
                              handler(f)
                          Catch ex As Exception
                              ' Kept for Run: the program may swallow what its dialogs throw.
                              If Failure Is Nothing Then Failure = ex
                              f.Close()
                          End Try
                      End Sub)
            Else
                Later(Sub() f.DialogResult = DialogResult.Cancel)
            End If
        Next
    End Sub

    ' Runs action from a timer of its own, so that the modal windows it opens are answered too.
    Private Sub Later(ByVal action As Action)
        Dim t As New Windows.Forms.Timer With {.Interval = 10}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               action()
                           End Sub
        t.Start()
    End Sub

    ' My.Application.Info names the entry assembly (none under the runner), or else the assembly
    ' that first asks for it on a thread: the program's own code. The tests name the same folder
    ' without asking for it themselves.
    Private ReadOnly Program As Reflection.Assembly = GetType(frmMain).Assembly

    ''' <summary>The INI file of the program.</summary>
    Public Function IniPath() As String
        Return IO.Path.Combine(DataDir, Program.GetName.Name & ".INI")
    End Function

    ''' <summary>The section of the program's parameters in the INI file.</summary>
    Public Function Section() As String
        Return Program.GetName.Name & " Parameters"
    End Function

    ''' <summary>The program's data folder, where the INI, licence and default database live.</summary>
    Public Function DataDir() As String
        Dim company As AssemblyCompanyAttribute = Program.GetCustomAttributes(GetType(AssemblyCompanyAttribute), False)(0)
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), company.Company, Program.GetName.Name)
    End Function

    ''' <summary>Starts a test from a new INI file and an empty default database, as DEMO.</summary>
    Public Sub Fresh()
        CloseDB()
        If IO.Directory.Exists(DataDir) Then IO.Directory.Delete(DataDir, True)
        ReadINIfile()
        LicenceInfo = New LicenceStructure With {.Demo = True}
    End Sub

    ''' <summary>Runs a query on the current database and gives back its rows.</summary>
    Public Function Query(ByVal sql As String) As DataTable
        OpenDB()
        Dim t As New DataTable
        Using da As New System.Data.SqlServerCe.SqlCeDataAdapter(sql, cn_SQLCE)
            da.Fill(t)
        End Using
        Return t
    End Function
End Module
