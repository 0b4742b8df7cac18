' Typed Crystal Reports wrapper for the Cheque layout. Each overridden property returns a literal,
' and its setter discards whatever is assigned.
Namespace HisabGST
''' <summary>
''' The report Cheque.rpt, embedded as HisabGST.Cheque.rpt.
''' </summary>
Public Class Cheque
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' Relies entirely on the ReportClass base constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' File name without the namespace.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Cheque.rpt"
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
    ''' Qualified manifest name; it changes whenever the .rpt is renamed.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.Cheque.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
