' Wraps the GSTR2 layout in a typed Crystal Reports class. Its getters return constants, and its
' setters discard the value passed.
Namespace HisabGST
''' <summary>
''' The report GSTR2.rpt, embedded as HisabGST.GSTR2.rpt.
''' </summary>
Public Class GSTR2
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' File name only, without namespace.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "GSTR2.rpt"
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
    ''' Qualified manifest name of the embedded report; keep it aligned with the file.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.GSTR2.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
