' Runs ad-hoc SQL, typed or loaded into TextBoxQuery, and shows the result in GridControl1 through
' the shared obs binding source. btnRun_Click first clears the grid, its columns and the binding.
' It then scans an uppercased copy of the text with HasWord for data- or schema-changing keywords,
' and passes the original text to oSQL.openQuery only when none is found. btnOpenFile_Click fills
' the query box from a .sql or .txt file, and the print helpers give a preview or direct printing
' of a grid.
Imports HisabSys.DataMaster
Imports System.Text.RegularExpressions

Namespace HisabGST
Public Class QueryAnaliser
    ''' <summary>
    ''' btnRun_Click resets this before each run and binds the grid to it again only after a query
    ''' passes the keyword check.
    ''' </summary>
    Private obs As New BindingSource

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        GridControl1.ShowRibbonPrintPreview()


    End Sub
    ''' <summary>
    ''' IsPrintingAvailable is checked first so that a missing printing library gives a message
    ''' instead of an exception, and any other error goes to the shared error display. PrintGrid
    ''' follows the same steps but sends the grid straight to the printer.
    ''' </summary>
    Public Sub ShowGridPreview(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.ShowPrintPreview()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Public Sub PrintGrid(ByVal grid As DevExpress.XtraGrid.GridControl)
        Try
            If Not grid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If
            grid.Print()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        Try
            GridControl1.DataSource = Nothing
            ' The columns are cleared so the view rebuilds them from the next result, whose shape
            ' can differ from the last query.
            GridView1.Columns.Clear()
            obs.DataSource = Nothing
            Dim sql As String = ""
            ' Uppercasing makes the keyword check case-insensitive, so "select * from t; delete
            ' from t" becomes "...DELETE FROM T" and is blocked.
            sql = TextBoxQuery.Text.ToUpper

            ' The flag starts blocked and only the final Else clears it, so any matched keyword
            ' leaves the grid empty with no message.
            Dim BlackOut As Integer = 1
            If HasWord(sql, "CREATE") Then
                BlackOut = 1
            ElseIf HasWord(sql, "DROP") Then
                BlackOut = 1
            ElseIf HasWord(sql, "ALTER") Then
                BlackOut = 1
            ElseIf HasWord(sql, "TRUNCATE") Then
                BlackOut = 1
            ElseIf HasWord(sql, "COMMENT") Then
                BlackOut = 1
            ElseIf HasWord(sql, "RENAME") Then
                BlackOut = 1
            ElseIf HasWord(sql, "INSERT") Then
                BlackOut = 1
            ElseIf HasWord(sql, "UPDATE") Then
                BlackOut = 1
            ElseIf HasWord(sql, "DELETE") Then
                BlackOut = 1
            ElseIf HasWord(sql, "LOCK") Then
                BlackOut = 1
            ElseIf HasWord(sql, "GRANT") Then
                BlackOut = 1
            ElseIf HasWord(sql, "REVOKE") Then
                BlackOut = 1
            ElseIf HasWord(sql, "EXEC") OrElse HasWord(sql, "EXECUTE") Then
                BlackOut = 1
            ElseIf HasWord(sql, "MERGE") Then
                BlackOut = 1
            Else
                BlackOut = 0
            End If
            If BlackOut = 0 Then
                ' The unaltered text is sent here, so the uppercase copy only decides whether the
                ' query runs.
                obs.DataSource = oSQL.openQuery(TextBoxQuery.Text, 5000)
                GridControl1.DataSource = obs
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The \b anchors make this a whole-word match, so "UPDATED_AT" does not trigger UPDATE. A
    ''' keyword inside a string literal or an SQL comment still blocks the query. The word is
    ''' inserted unescaped, which works for these plain letter keywords.
    ''' </summary>
    Private Shared Function HasWord(ByVal sql As String, ByVal word As String) As Boolean
        Return Regex.IsMatch(sql, "\b" & word & "\b")
    End Function

    Private Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click
        Dim filepath As String = ""
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        OpenFileDialog1.Filter = "Sql files(*.sql)|*.sql|text files(*.txt)|*.txt"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.RestoreDirectory = True
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            filepath = OpenFileDialog1.FileName
        End If
        ' If the dialog is cancelled, filepath stays empty, File.Exists returns False and the
        ' query box keeps its current text.
        If IO.File.Exists(filepath) Then
            Using sr As New IO.StreamReader(OpenFileDialog1.FileName)
                Dim FileContents As String = IO.File.ReadAllText(OpenFileDialog1.FileName)
                TextBoxQuery.Text = FileContents
            End Using
        End If

    End Sub
End Class
End Namespace
