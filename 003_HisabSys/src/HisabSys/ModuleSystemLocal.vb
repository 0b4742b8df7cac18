Imports System.Windows.Forms
Imports System.Data
Imports Microsoft.VisualBasic

Namespace HisabSys
Module ModuleSystemLocal

    ''' <summary>
    ''' Sorts dt by the column at nSortColIndex; bASC defaults to ascending.
    ''' </summary>
    Public Sub ToSort(ByVal dt As DataTable, ByVal nSortColIndex As Integer, Optional ByVal bASC As Boolean = True)
        DataMaster.CommonAll.DataTableSorting(dt, nSortColIndex, bASC)
    End Sub

    Public Sub ToSort(ByVal dt As DataTable, ByVal cSortExpr As String)
        DataMaster.CommonAll.DataTableSorting(dt, cSortExpr)
    End Sub

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToGB(ByVal n As ULong) As Integer
        ' / gives a Double, so this is not integer division. Math.Round rounds halves to even, so
        ' 2.5 GB gives 2 and 3.5 GB gives 4.
        Return CInt(Math.Round(n / (1024 * 1024 * 1024), 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToMB(ByVal n As ULong) As Integer
        Return CInt(Math.Round(n / (1024 * 1024), 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToKB(ByVal n As ULong) As Integer
        ' CInt throws OverflowException above Integer.MaxValue, so this overload fails from about
        ' 2 TiB (2^41 bytes) upward.
        Return CInt(Math.Round(n / 1024, 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToGB(ByVal n As Double) As Integer
        Return CInt(Math.Round(n / (1024 * 1024 * 1024), 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToMB(ByVal n As Double) As Integer
        Return CInt(Math.Round(n / (1024 * 1024), 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToKB(ByVal n As Double) As Integer
        Return CInt(Math.Round(n / 1024, 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToGB(ByVal n As Integer) As Integer
        ' An Integer holds less than 2 GiB, so the result here is always between -2 and 2.
        Return CInt(Math.Round(n / (1024 * 1024 * 1024), 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToMB(ByVal n As Integer) As Integer
        ' Example: 1572864 bytes is 1.5 MB and gives 2; 2621440 bytes is 2.5 MB and also gives 2.
        Return CInt(Math.Round(n / (1024 * 1024), 0))
    End Function

    ''' <summary>
    ''' required to format the returned byte
    ''' </summary>
    Public Function ToKB(ByVal n As Integer) As Integer
        Return CInt(Math.Round(n / 1024, 0))
    End Function


End Module
End Namespace
