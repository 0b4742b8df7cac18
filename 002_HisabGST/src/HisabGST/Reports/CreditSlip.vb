' Presents the CreditSlip layout as a typed Crystal Reports object. Every override yields a
' constant, and its empty setter discards assigned values.
Namespace HisabGST
''' <summary>
''' The report CreditSlip.rpt, embedded as HisabGST.CreditSlip.rpt.
''' </summary>
Public Class CreditSlip
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Unprefixed file name; CreditSlipAll uses a separate one.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "CreditSlip.rpt"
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
    ''' HisabGST-qualified manifest name of the embedded report.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.CreditSlip.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
