' Reads sheet boundaries and writes row or column totals into the active sheet held in oSheet,
' using the Excel application in oExcel. The cell helpers only index into a given range, while the
' Last… properties ask Excel for the last cell of the sheet's used range. SumAllColumns and
' SumAllRows find the data edge, then write either a formula or a computed value from ToSUM next
' to it. They return the union of every cell they wrote, so callers can format the totals
' together.
Imports hbDate.NewDate
Imports hbDate.Globalization

Imports System.Deployment.Application

Imports System.Drawing

Imports System.Management
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel


Namespace HisabSys
Partial Public Class MyExcel

#Region "Making"
    Partial Class Making

        Public Function GetLastCell(cel As Excel.Range) As Excel.Range
            Return cel.Item(cel.Rows.Count, cel.Columns.Count)
        End Function
        Public Function GetFirstCell(cel As Excel.Range) As Excel.Range
            ' Rows.Count minus Rows.Count is zero, so this is always Item(1, 1). For a 5x3 range
            ' that gives 1 + 5 - 5 = 1 and 1 + 3 - 3 = 1.
            Return cel.Item(1 + cel.Rows.Count - cel.Rows.Count, 1 + cel.Columns.Count - cel.Columns.Count)
        End Function
        Public Function GetValidCell(cel As Excel.Range, row As Integer, col As Integer) As Excel.Range

            ' Callers get Nothing instead of a cell outside cel's own row and column counts, so
            ' they must check the result before using it.
            If Between(row, 1, cel.Rows.Count) And Between(col, 1, cel.Columns.Count) Then
                Return cel.Item(row, col)
            Else
                Return Nothing
            End If
        End Function

        Public ReadOnly Property LastUsedRow() As Integer
            Get
                ' xlCellTypeLastCell is the bottom-right corner of the used range, which can lie
                ' beyond the last cell that holds a value.
                Return oSheet.Cells.SpecialCells(Excel.XlCellType.xlCellTypeLastCell, Type.Missing).Row
            End Get
        End Property
        Public ReadOnly Property LastUsedColumn() As Integer
            Get
                Return oSheet.Cells.SpecialCells(Excel.XlCellType.xlCellTypeLastCell, Type.Missing).Column
            End Get
        End Property
        Public ReadOnly Property LastUsedCell() As Excel.Range
            Get
                Return oSheet.Cells.SpecialCells(Excel.XlCellType.xlCellTypeLastCell, Type.Missing)
            End Get
        End Property

        Public ReadOnly Property HeaderRangeLast As Excel.Range
            Get
                Return HeaderRangeLast_v
            End Get
        End Property
        Public ReadOnly Property Functions As Excel.WorksheetFunction
            Get
                Return oExcel.WorksheetFunction
            End Get
        End Property

        ' Speical function
        Public Function SumAllColumns(Optional typ As eFunction = eFunction.SUM, Optional bUsingFormula As Boolean = True) As Excel.Range
            Dim i As Long, lastcol As Long, ws As Excel.Worksheet = oSheet
            Dim lastRow As Long,
               sumRng As Excel.Range = Nothing

            With ws
                ' The column edge is found from row 1 and the row edge from column A. Data not
                ' reaching row 1 or column A is not measured.
                lastcol = .Cells(1, .Columns.Count).End(Excel.XlDirection.xlToLeft).Column
                lastRow = .Range("A" & .Rows.Count).End(Excel.XlDirection.xlUp).Row
            End With

            ' Column 1 is skipped. A column gets a total only when its cell on lastRow is numeric.
            ' For data in A1:D10, B11:D11 receive totals over rows 1 to 10.
            For i = 2 To lastcol
                If IsNumeric(oSheet.Cells(lastRow, i).Value) Then
                    If bUsingFormula Then
                        ' Address is absolute by default, so the written formula keeps pointing at
                        ' the summed block if it is copied.
                        oSheet.Cells(lastRow + 1, i).Formula = ToSUM(typ, oSheet.Range(oSheet.Cells(1, i), oSheet.Cells(lastRow, i)).Address)
                    Else
                        ' This ToSUM overload computes the result now, so the cell holds a static
                        ' value that does not follow later edits.
                        oSheet.Cells(lastRow + 1, i).Value = ToSUM(typ, oExcel, oSheet.Range(oSheet.Cells(1, i), oSheet.Cells(lastRow, i)))
                    End If

                    If sumRng IsNot Nothing Then
                        sumRng = oExcel.Union(sumRng, oSheet.Cells(lastRow + 1, i))
                    Else
                        sumRng = oSheet.Cells(lastRow + 1, i)
                    End If
                End If
            Next
            ' Nothing is returned when no column qualified.
            Return sumRng
        End Function
        Public Function SumAllColumns(table As tTables, Optional typ As eFunction = eFunction.SUM, Optional bUsingFormula As Boolean = True) As Excel.Range
            ' A table not found in Tables gets no totals and yields Nothing.
            If (Tables.ContainsValue(table)) Then
                Return SumAllColumns(table.RangeData, typ, bUsingFormula)
            Else : Return Nothing
            End If
        End Function
        Public Function SumAllColumns(rng As Excel.Range, Optional typ As eFunction = eFunction.SUM, Optional bUsingFormula As Boolean = True) As Excel.Range
            Dim i As Long, lastcol As Long,
                 lastRow As Long, lastNumRow As Long,
                 ws As Excel.Worksheet = oSheet, sumRng As Excel.Range = Nothing

            With ws
                ' End starts from the range's top-left cell, so lastcol and lastRow are sheet
                ' indices at the edge of the contiguous block.
                lastcol = rng.Cells.End(Excel.XlDirection.xlToRight).Column
                lastRow = rng.Cells.End(Excel.XlDirection.xlDown).Row

                ' Both branches take the row of rng's first row, so each total spans from the top
                ' of rng down to lastRow.
                If lastRow - rng.Rows.Count > 0 Then
                    lastNumRow = rng.Cells(1, rng.Cells.End(Excel.XlDirection.xlToLeft).Column).Row
                Else
                    lastNumRow = rng.Cells(1, rng.Cells.End(Excel.XlDirection.xlToLeft).Column).Row
                End If
            End With

            ' i counts sheet columns from 2, not offsets within rng, so columns left of rng can
            ' also get totals.
            For i = 2 To lastcol
                If IsNumeric(oSheet.Cells(lastRow, i).Value) Then

                    If bUsingFormula Then
                        oSheet.Cells(lastRow + 1, i).Formula = ToSUM(typ, oSheet.Range(oSheet.Cells(lastNumRow, i), oSheet.Cells(lastRow, i)).Address)
                    Else
                        oSheet.Cells(lastRow + 1, i).Value = ToSUM(typ, oExcel, oSheet.Range(oSheet.Cells(lastNumRow, i), oSheet.Cells(lastRow, i)))
                    End If

                    If sumRng IsNot Nothing Then
                        sumRng = oExcel.Union(sumRng, oSheet.Cells(lastRow + 1, i))
                    Else : sumRng = oSheet.Cells(lastRow + 1, i)
                    End If
                End If
            Next
            Return sumRng
        End Function
        Public Function SumAllRows(Optional typ As eFunction = eFunction.SUM, Optional bUsingFormula As Boolean = True) As Excel.Range
            Dim i As Long, lastcol As Long, ws As Excel.Worksheet = oSheet
            Dim j As Long, lastRow As Long,
               sumRng As Excel.Range = Nothing

            With ws
                lastcol = .Cells(1, .Columns.Count).End(Excel.XlDirection.xlToLeft).Column
                lastRow = .Range("A" & .Rows.Count).End(Excel.XlDirection.xlUp).Row
            End With
            ' Every row down to column A's last entry is visited, including row 1.
            For i = 1 To lastRow
                For j = 2 To lastcol
                    If IsNumeric(oSheet.Cells(i, j).Value) Then
                        If bUsingFormula Then
                            ' Each numeric cell from column 2 on rewrites the same total cell in
                            ' column lastcol + 1, covering columns 1 to lastcol. For values in
                            ' A3:D3, the total lands in E3.
                            oSheet.Cells(i, lastcol + 1).Formula = ToSUM(typ, oSheet.Range(oSheet.Cells(i, 1), oSheet.Cells(i, lastcol)).Address)
                        Else
                            oSheet.Cells(i, lastcol + 1).Value = ToSUM(typ, oExcel, oSheet.Range(oSheet.Cells(i, 1), oSheet.Cells(i, lastcol)))
                        End If

                        If sumRng IsNot Nothing Then
                            ' A row with several numeric cells adds the same cell again, so the
                            ' union still covers one cell per row.
                            sumRng = oExcel.Union(sumRng, oSheet.Cells(i, lastcol + 1))
                        Else : sumRng = oSheet.Cells(i, lastcol + 1)
                        End If
                    End If
                Next
            Next
            Return sumRng
        End Function
        Public Function SumAllRows(table As tTables, Optional typ As eFunction = eFunction.SUM, Optional bUsingFormula As Boolean = True) As Excel.Range
            If (Tables.ContainsValue(table)) Then
                ' Passes the registered table's data range to the overload that takes a range.
                Return SumAllRows(table.RangeData, typ, bUsingFormula)
            Else : Return Nothing
            End If
        End Function

    End Class
#End Region

End Class
End Namespace
