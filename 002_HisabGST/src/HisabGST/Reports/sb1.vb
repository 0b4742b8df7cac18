' Typed Crystal Reports wrapper whose properties return constants the base ReportClass uses to
' find the embedded layout.
Namespace HisabGST
''' <summary>
''' The report sb1.rpt, embedded as HisabGST.sb1.rpt.
''' </summary>
Public Class sb1
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "sb1.rpt"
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
            ' Matched case-sensitively against the manifest name, so the lowercase spelling here
            ' must match the embedded file's name.
            Return "HisabGST.sb1.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
