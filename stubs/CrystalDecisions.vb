' Plain stand-in for the Crystal Reports runtime and viewer (CrystalDecisions): only the members
' the program calls. No report design (.rpt) is loaded and nothing is laid out or printed; the
' viewer simply shows the report's text objects and the rows handed to SetDataSource.

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms

Namespace CrystalDecisions.Shared

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace

Namespace CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable() As Boolean
        Property ShareDBLogonInfo() As Boolean
        Property CacheTimeOut() As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Private ReadOnly m_Database As New Database
        Private ReadOnly m_ReportDefinition As New ReportDefinition

        Public ReadOnly Property Database() As Database
            Get
                Return m_Database
            End Get
        End Property

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return m_ReportDefinition
            End Get
        End Property
    End Class

    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
    End Class

    Public Class Database
        Private ReadOnly m_Tables As New List(Of Table)

        Public ReadOnly Property Tables(ByVal name As String) As Table
            Get
                For Each t As Table In m_Tables
                    If String.Compare(t.Name, name, True) = 0 Then Return t
                Next
                Dim nt As New Table(name)
                m_Tables.Add(nt)
                Return nt
            End Get
        End Property

        Friend ReadOnly Property Data() As DataTable
            Get
                For Each t As Table In m_Tables
                    If t.Data IsNot Nothing Then Return t.Data
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class Table
        Friend ReadOnly Name As String
        Friend Data As DataTable

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            Data = Nothing
            For Each dt As DataTable In dataSet.Tables
                If String.Compare(dt.TableName, Name, True) = 0 Then
                    Data = dt
                    Exit Sub
                End If
            Next
            If dataSet.Tables.Count > 0 Then Data = dataSet.Tables(0)
        End Sub
    End Class

    Public Class ReportDefinition
        Private ReadOnly m_ReportObjects As New ReportObjects

        ''' <summary>
        ''' Ignores index and returns a new empty Section on each call, where Crystal returns the
        ''' report's section at that position.
        ''' </summary>
        Public ReadOnly Property Sections(ByVal index As Integer) As Section
            Get
                Return New Section
            End Get
        End Property

        Public ReadOnly Property ReportObjects() As ReportObjects
            Get
                Return m_ReportObjects
            End Get
        End Property
    End Class

    Public Class Section
    End Class

    Public Class ReportObjects
        Friend ReadOnly List As New List(Of ReportObject)

        Public ReadOnly Property Item(ByVal name As String) As ReportObject
            Get
                For Each o As ReportObject In List
                    If String.Compare(o.Name, name, True) = 0 Then Return o
                Next
                Dim t As New TextObject
                t.Name = name
                List.Add(t)
                Return t
            End Get
        End Property
    End Class

    Public Class ReportObject
        Friend Name As String
    End Class

    Public Class TextObject
        Inherits ReportObject

        Public Property Text As String = ""
    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly lblText As New Label
        Private ReadOnly dgvRows As New DataGridView
        Private m_ReportSource As Object

        ''' <summary>
        ''' These four flags are stored but never read: this viewer has no toolbar, group tree or
        ''' drill-down, where the Crystal viewer shows or hides those parts by them.
        ''' </summary>
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property EnableDrillDown As Boolean = True

        Public Sub New()
            lblText.AutoSize = True
            lblText.Dock = DockStyle.Top
            lblText.Padding = New Padding(6)
            dgvRows.Dock = DockStyle.Fill
            dgvRows.ReadOnly = True
            dgvRows.AllowUserToAddRows = False
            dgvRows.AllowUserToDeleteRows = False
            Controls.Add(dgvRows)
            Controls.Add(lblText)
        End Sub

        Public Property ReportSource() As Object
            Get
                Return m_ReportSource
            End Get
            Set(ByVal value As Object)
                m_ReportSource = value
                Dim lines As New List(Of String)
                Dim data As DataTable = Nothing
                Dim rep As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                If rep IsNot Nothing Then
                    For Each o As CrystalDecisions.CrystalReports.Engine.ReportObject In rep.ReportDefinition.ReportObjects.List
                        If TypeOf o Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                            lines.Add(CType(o, CrystalDecisions.CrystalReports.Engine.TextObject).Text)
                        End If
                    Next
                    data = rep.Database.Data
                End If
                lblText.Text = String.Join(Environment.NewLine, lines.ToArray())
                dgvRows.DataSource = data
            End Set
        End Property
    End Class

End Namespace
