' Wraps the CashFlowOutward layout in a ReportClass subclass with hard-coded resource properties.
' Setting any of them does nothing, since each setter body is empty.
Namespace HisabGST
''' <summary>
''' The report CashFlowOutward.rpt, embedded as HisabGST.CashFlowOutward.rpt.
''' </summary>
Public Class CashFlowOutward
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Unqualified report file name.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "CashFlowOutward.rpt"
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
    ''' Must name the same embedded .rpt as ResourceName, with the HisabGST prefix added.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.CashFlowOutward.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
