Imports System.Drawing.Printing
Imports HisabSys.SystemData ' to access the globals and Recordsets
Namespace HisabSys
''' <summary>
''' Class to get Paper Sizes
''' Does not uses database
''' </summary>
Public Class tPapers

    ''' Array to Hold Papers Name
    Public Shared aPapers() As String = {"HisabBill", "A4", "Letter", "Legal", "Executive", "A5"}
    ''' Just to make it Non-Shared
    Public Sub New()
        ' nothing
    End Sub

    ''' <summary>
    ''' Get Paper By Index
    ''' </summary>
    ''' <param name="index">0 -based index of the Paper</param>
    ''' <returns>Paper Size</returns>
    ''' <remarks>Uses List of Papers Defined at the Top</remarks>
    Public Shared Function Papers(ByVal index As Integer) As PaperSize
        ' Slot order in aPapers must match the Select Case below and the upper bound 6.
        Dim p As PaperSize = Nothing
        ' The paper properties are instance members, so a throwaway instance is needed.
        Dim tp As New tPapers
        ' An out-of-range index falls back to the bill paper. This getter is also evaluated when
        ' the index is valid.
        p = tp.HisabBill
        If index >= 0 And index < 6 Then

            Select Case index
                Case 0 : p = tp.HisabBill
                Case 1 : p = tp.A4
                Case 2 : p = tp.Letter
                Case 3 : p = tp.Legal
                Case 4 : p = tp.Executive
                Case 5 : p = tp.A5
            End Select
        End If
        Return p
    End Function
    ''' <summary>
    ''' Get Paper By ePaperSize Enumeration
    ''' </summary>
    ''' <param name="index">Enumeration</param>
    ''' <returns>Paper</returns>
    Public Shared Function Papers(ByVal index As ePaperSize) As PaperSize
        ' The enum's numeric value is used as the index, so its members must follow aPapers order.
        ' Values outside 0-5 give the bill paper.
        Return Papers(CInt(index))
    End Function
    Public ReadOnly Property HisabBill() As PaperSize
        Get
            Return oLIB.Systems.BillPaperSize
        End Get
    End Property
    Public ReadOnly Property A4() As PaperSize
        Get
            Return Reports.Libs.GetPaper(Printing.PaperKind.A4)
        End Get
    End Property
    Public ReadOnly Property Letter() As PaperSize
        Get
            Return Reports.Libs.GetPaper(Printing.PaperKind.Letter)
        End Get
    End Property
    Public ReadOnly Property Legal() As PaperSize
        Get
            Return Reports.Libs.GetPaper(Printing.PaperKind.Legal)
        End Get
    End Property
    Public ReadOnly Property Executive() As PaperSize
        Get
            Return Reports.Libs.GetPaper(Printing.PaperKind.Executive)
        End Get
    End Property
    Public ReadOnly Property A5() As PaperSize
        Get
            Return Reports.Libs.GetPaper(Printing.PaperKind.A5)
        End Get
    End Property
    ''' <summary>
    ''' B5 has no slot in aPapers, so Papers never returns it.
    ''' </summary>
    Public ReadOnly Property B5() As PaperSize
        Get
            Return Reports.Libs.GetPaper(Printing.PaperKind.B5)
        End Get
    End Property
End Class
End Namespace
