' Typed Crystal Reports class; its only job is to return the fixed names under which the layout is
' embedded, so it can be created with New.
Namespace HisabGST
''' <summary>
''' The report ServiceBill17.rpt, embedded as HisabGST.ServiceBill17.rpt.
''' </summary>
Public Class ServiceBill17
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The empty setter drops any value assigned, leaving the name unchanged.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "ServiceBill17.rpt"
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

    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.ServiceBill17.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
