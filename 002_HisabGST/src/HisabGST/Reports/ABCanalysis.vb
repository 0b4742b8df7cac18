' Exposes the ABCanalysis layout to callers as a typed Crystal Reports object. Each override
' returns a fixed constant, and its setter throws away any value assigned to it.
Namespace HisabGST
''' <summary>
''' The report ABCanalysis.rpt, embedded as HisabGST.ABCanalysis.rpt.
''' </summary>
Public Class ABCanalysis
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Bare file name with no namespace prefix; FullResourceName carries the qualified form.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "ABCanalysis.rpt"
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
    ''' Must match the manifest name of the embedded .rpt, so renaming either one means editing the
    ''' other.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "HisabGST.ABCanalysis.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
End Namespace
