' Wraps the CustomerLedgerSummary layout as a strongly typed Crystal Reports object. All overrides
' return hard-coded values, and values written to them vanish because the setters are empty.
Namespace HisabGST
''' <summary>
''' The report CustomerLedgerSummary.rpt, embedded as HisabGST.CustomerLedgerSummary.rpt.
''' </summary>
Public Class CustomerLedgerSummary
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Unqualified report file name.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "CustomerLedgerSummary.rpt"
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
    ''' Qualified form of ResourceName; keep both in agreement when renaming the report.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.CustomerLedgerSummary.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
