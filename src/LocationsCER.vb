''' <summary>
''' Report class whose ResourceName always returns "LocationsCER.rpt"; its empty setter ignores any
''' assigned value.
''' </summary>
Public Class LocationsCER
    Inherits Global.CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "LocationsCER.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
