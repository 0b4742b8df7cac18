' Holds a nested helper class whose IsCreated property is True only when an Excel application
' object exists and both a sheet name and a file name are set, plus a routine that measures cell
' A1 in points and screen dots.
Imports HisabSys.ModuleSystem

Namespace HisabSys
Partial Public Class MyExcel
    'https://www.elitemonitors.co.uk/a-guide-to-aspect-ratio-what-should-you-pick
    'http://www.printeruk.co.uk/paper-size/a4
    'https://www.pyramyd.in/blogs/format-ratios-common-screens-pictures/
    Partial Public Class Making

#Region "Variables"


#End Region

#Region "Testing"
        Sub testwidth()
            oSheet.Activate()
            Dim DD_A4_WIDTH As Integer = 96 ' Dots per Inch 
            Dim a4w As Integer = oSheet.Range("A1").Width
            Dim ccw As Double = oSheet.Range("A1").ColumnWidth ' For A4 Portrait : 9.3
            ' Points to dots at 96 per inch: a width of 64 points gives 64 / 72 * 96 = 85.33,
            ' stored as 85.
            Dim dots As Integer = (a4w / 72) * DD_A4_WIDTH
        End Sub

#End Region

#Region "Properties ( Get Set )"

        Public ReadOnly Property IsCreated As Boolean
            Get
                ' And is not short-circuiting, so all three checks are evaluated every time.
                If oExcel_v Is Nothing = False _
                    And IsEmpty(SheetName_v) = False _
                    And IsEmpty(FileName_v) = False Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

#End Region

#Region "Constructors"

        Friend Sub New()

        End Sub

#End Region

#Region "Functions and Subs"


#End Region

    End Class
End Class
End Namespace
