' Exposes the Return_Route_Period layout as a typed ReportClass. Each override returns a
' hard-coded value, and its setter ignores the value given.
Namespace HisabGST
''' <summary>
''' The report Return_Route_Period.rpt, embedded as HisabGST.Return_Route_Period.rpt.
''' </summary>
Public Class Return_Route_Period
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Underscores must match the .rpt file name exactly.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "Return_Route_Period.rpt"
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
    ''' Qualified manifest name of the embedded report; change it together with the file.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.Return_Route_Period.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
