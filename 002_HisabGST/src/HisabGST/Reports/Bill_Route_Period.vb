' Wraps the Bill_Route_Period layout as a ReportClass subclass. The resource name and generator
' flag are hard-coded in getters, while the setters accept a value and discard it.
Namespace HisabGST
''' <summary>
''' The report Bill_Route_Period.rpt, embedded as HisabGST.Bill_Route_Period.rpt.
''' </summary>
Public Class Bill_Route_Period
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Nothing beyond the base ReportClass construction happens here.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Keeps the underscores exactly as in the .rpt file name.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Bill_Route_Period.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Qualified manifest name of the embedded report.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.Bill_Route_Period.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
