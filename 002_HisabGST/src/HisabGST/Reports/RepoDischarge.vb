' Wraps the RepoDischarge layout in a typed Crystal Reports class. Each override returns a
' literal, and its setter discards whatever is assigned.
Namespace HisabGST
''' <summary>
''' The report RepoDischarge.rpt, embedded as HisabGST.RepoDischarge.rpt.
''' </summary>
Public Class RepoDischarge
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' File name only, no namespace.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "RepoDischarge.rpt"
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
    ''' Must equal the embedded .rpt's manifest name; keep the two in step when renaming.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.RepoDischarge.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
