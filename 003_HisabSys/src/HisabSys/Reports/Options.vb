Namespace HisabSys.Reports
Public Class Options

    ''' <summary>
    ''' This value is shared, so one that is set here stays for every later caller until it is set
    ''' back to WinTitleDefa.
    ''' </summary>
    Private Shared WinTitle_v As String = WinTitleDefa
    Public Shared Property WinTitle() As String
        Get
            Return WinTitle_v
        End Get
        Set(ByVal value As String)
            WinTitle_v = value
        End Set
    End Property

    Public Shared ReadOnly Property WinTitleDefa() As String
        Get
            Return "Print Preview"
        End Get
    End Property

    ''' <summary>
    ''' The text to use to deferentiate the pages in printing or in print-preview.
    ''' </summary>
    Public Shared ReadOnly Property PageBreakText() As String
        Get
            Return "PB>>>"
        End Get
    End Property

End Class
End Namespace
