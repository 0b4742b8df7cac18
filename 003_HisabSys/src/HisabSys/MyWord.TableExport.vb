Imports Microsoft.Office.Interop
Imports System.Windows.Forms

Namespace HisabSys
Partial Public Class MyWord

    ''' <summary>
    ''' The full path of the Word file: asked for when bPromptSave or no name is given, else a bare
    ''' name goes into the exports folder; ".docx" is added when there is no extension. "" when the
    ''' user cancels the dialog.
    ''' </summary>
    Private Shared Function DocFileName(ByVal cDocFileNm As String, ByVal bPromptSave As Boolean) As String
        cDocFileNm = If(cDocFileNm, "").Trim
        If bPromptSave OrElse cDocFileNm.Length = 0 Then
            If cDocFileNm.Length = 0 Then cDocFileNm = "Word1.docx"
            Dim chosen As String = OpenSaveDialog(cDocFileNm)
            ' The dialog gives back the name passed in when cancelled.
            If chosen = cDocFileNm AndAlso Not cDocFileNm.Contains(":") Then Return ""
            cDocFileNm = chosen
        End If
        If Not cDocFileNm.Contains(":") AndAlso Not cDocFileNm.StartsWith("/") Then cDocFileNm = oLIB.AddBs(SystemData.Master.ExportsPath) & cDocFileNm
        If IO.Path.GetExtension(cDocFileNm).Length = 0 Then cDocFileNm &= ".docx"
        Return cDocFileNm
    End Function

    ''' <summary>
    ''' Saves and closes the document, ends Word and, with bOpenAfterCreate, opens the file.
    ''' </summary>
    Private Shared Sub SaveAndClose(ByVal oWord As Word.Application, ByVal oDoc As Word.Document, ByVal cDocFileNm As String, ByVal bOpenAfterCreate As Boolean)
        Try
            oDoc.SaveAs(cDocFileNm)
            oDoc.Close()
            oWord.Quit()
        Finally
            releaseObject(oDoc)
            releaseObject(oWord)
        End Try
        If bOpenAfterCreate AndAlso IO.File.Exists(cDocFileNm) Then
            Try
                Process.Start(cDocFileNm)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "MyWord: Open " & oLIB.Files.JustFName(cDocFileNm))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the WinTable's rows into one Word table: a row of columns gets one cell a column,
    ''' any other row its text in the first cell. Fonts, alignment, borders, fill and pictures follow
    ''' each cell's settings.
    ''' </summary>
    Friend Shared Sub ExportByWinTable(ByVal pdList As List(Of Reports.tDocuTbl), ByVal ref As Reports.WinTable, ByVal cDocFileNm As String, Optional ByVal bOpenAfterCreate As Boolean = True, Optional ByVal bPromptSave As Boolean = False)
        cDocFileNm = DocFileName(cDocFileNm, bPromptSave)
        If cDocFileNm.Length = 0 Then Return
        If pdList Is Nothing OrElse pdList.Count = 0 Then Return

        Dim nMaxCols As Integer = Math.Max(1, ref.GetMaxColsCount)
        Dim oWord As New Word.Application
        oWord.Visible = False
        Dim oDoc As Word.Document = oWord.Documents.Add()
        If ref.PgSettings IsNot Nothing Then
            If ref.PgSettings.PageSettings.Landscape OrElse ref.PgSettings.IsHisabPaper Then oDoc.PageSetup.Orientation = Word.WdOrientation.wdOrientLandscape
        End If
        Dim oTable As Word.Table = oDoc.Tables.Add(oDoc.Range(), pdList.Count, nMaxCols)
        Dim nRow As Integer = 0
        For Each rowTbl As Reports.tDocuTbl In pdList
            nRow += 1
            If rowTbl.IsForColumn Then
                Dim nCol As Integer = 0
                For Each cellCol As Reports.tDocuTbl In rowTbl.Cols
                    nCol += 1
                    If nCol > nMaxCols Then Exit For
                    Dim cel As Word.Cell = oTable.Cell(nRow, nCol)
                    cel.Range.Text = cellCol.Text
                    Reports.WTWord.Font(cellCol, cel)
                    Reports.WTWord.TextAlign(cellCol, cel)
                    Reports.WTWord.CellBorder(cellCol, cel)
                    Reports.WTWord.FillColor(cellCol, cel)
                    Reports.WTWord.Image(cellCol, cel, rowTbl)
                Next
            Else
                Dim cel As Word.Cell = oTable.Cell(nRow, 1)
                cel.Range.Text = rowTbl.Text
                Reports.WTWord.Font(rowTbl, cel)
                Reports.WTWord.TextAlign(rowTbl, cel)
                Reports.WTWord.FillColor(rowTbl, cel)
            End If
        Next
        SaveAndClose(oWord, oDoc, cDocFileNm, bOpenAfterCreate)
    End Sub

    Partial Public NotInheritable Class Exports

        ''' <summary>
        ''' A Word table of the DataTable: a header row of column names, then one row a record.
        ''' </summary>
        Public Shared Sub ByDatatable(ByVal dt As DataTable, ByVal cDocFileNm As String, Optional ByVal bOpenAfterCreate As Boolean = True, Optional ByVal bPromptSave As Boolean = False)
            If dt Is Nothing Then Return
            cDocFileNm = DocFileName(cDocFileNm, bPromptSave)
            If cDocFileNm.Length = 0 Then Return

            Dim nCols As Integer = Math.Max(1, dt.Columns.Count)
            Dim oWord As New Word.Application
            oWord.Visible = False
            Dim oDoc As Word.Document = oWord.Documents.Add()
            Dim oTable As Word.Table = oDoc.Tables.Add(oDoc.Range(), dt.Rows.Count + 1, nCols)
            For c As Integer = 0 To dt.Columns.Count - 1
                With oTable.Cell(1, c + 1).Range
                    .Text = dt.Columns(c).ColumnName
                    .Font.Bold = 1
                End With
            Next
            For r As Integer = 0 To dt.Rows.Count - 1
                For c As Integer = 0 To dt.Columns.Count - 1
                    Dim v As Object = dt.Rows(r)(c)
                    oTable.Cell(r + 2, c + 1).Range.Text = If(IsDBNull(v) OrElse v Is Nothing, "", v.ToString)
                Next
            Next
            SaveAndClose(oWord, oDoc, cDocFileNm, bOpenAfterCreate)
        End Sub

        ''' <summary>
        ''' A Word table of the grid's visible columns: header texts, then the cells as the grid
        ''' shows them (pictures for image cells), on the paper and orientation given.
        ''' </summary>
        Public Shared Sub ByDGV(ByVal dgv As DataGridView, ByVal cDocFileNm As String, Optional ByVal bOpenAfterCreate As Boolean = True, Optional ByVal bPromptSave As Boolean = False, Optional ByVal bIsLandscape As Boolean = False, Optional ByVal pgSize As ePaperSize = ePaperSize.A4)
            If dgv Is Nothing Then Return
            cDocFileNm = DocFileName(cDocFileNm, bPromptSave)
            If cDocFileNm.Length = 0 Then Return

            Dim cols As New List(Of DataGridViewColumn)
            For Each col As DataGridViewColumn In dgv.Columns
                If col.Visible Then cols.Add(col)
            Next
            cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Dim rows As New List(Of DataGridViewRow)
            For Each row As DataGridViewRow In dgv.Rows
                If row.Visible AndAlso Not row.IsNewRow Then rows.Add(row)
            Next

            Dim oWord As New Word.Application
            oWord.Visible = False
            Dim oDoc As Word.Document = oWord.Documents.Add()
            With oDoc.PageSetup
                .PaperSize = Papers(CInt(pgSize))
                If bIsLandscape Then .Orientation = Word.WdOrientation.wdOrientLandscape
            End With
            Dim oTable As Word.Table = oDoc.Tables.Add(oDoc.Range(), rows.Count + 1, Math.Max(1, cols.Count))
            For c As Integer = 0 To cols.Count - 1
                With oTable.Cell(1, c + 1).Range
                    .Text = cols(c).HeaderText
                    .Font.Bold = 1
                End With
            Next
            For r As Integer = 0 To rows.Count - 1
                For c As Integer = 0 To cols.Count - 1
                    Dim cell As DataGridViewCell = rows(r).Cells(cols(c).Index)
                    Dim cel As Word.Cell = oTable.Cell(r + 2, c + 1)
                    If TypeOf cell Is DataGridViewImageCell Then
                        Image(CType(cell, DataGridViewImageCell), cel)
                    Else
                        cel.Range.Text = If(cell.FormattedValue Is Nothing, "", cell.FormattedValue.ToString)
                    End If
                Next
            Next
            SaveAndClose(oWord, oDoc, cDocFileNm, bOpenAfterCreate)
        End Sub

    End Class

End Class
End Namespace
