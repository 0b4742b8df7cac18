' Loads accounts with their route names into a grid, checks each account's GSTN text, and writes
' edited GSTN values and dates back to the acclist table. Load fills a BindingSource from one SQL
' query and binds it to the grid. Shown, and later the status button, set a remark on every row
' from a pattern test and a date test. The row-style handler then colours each row by that remark
' text. The update button loops over the grid rows and saves them one at a time.
Imports System.ComponentModel
Imports HisabGST.HisabError
Imports HisabSys
Imports System.Windows.Forms
Imports DevExpress.XtraGrid

Namespace HisabGST

''' <summary>
''' Check GSTN
''' </summary>
Public Class CheckGSTN
    ''' <summary>
    ''' Sits between the query result and the grid; Load sets its DataSource before binding it to
    ''' GridControl1.
    ''' </summary>
    Dim obs As New BindingSource
    Dim isShown As Boolean = False

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Opens the ribbon-style preview directly, without the availability check that
        ' ShowGridPreview and PrintGrid make.
        GridControl1.ShowRibbonPrintPreview()
    End Sub

    ''' <summary>
    ''' Displays the print preview for the grid's content with appropriate style.
    ''' </summary>
    ''' <param name="grid">A grid component that will be used to generate the print preview.</param>
    Public Sub ShowGridPreview(ByVal grid As GridControl)
        Try
            ' Check whether the GridControl can provide print services.
            If Not grid.IsPrintingAvailable Then
                ' When printing services are missing, the user sees this message and no preview
                ' opens.
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            ' Opens the Preview window.
            grid.ShowPrintPreview()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid with appropriate style.
    ''' </summary>
    ''' <param name="grid">A grid component that will be used to generate the print.</param>
    Public Sub PrintGrid(ByVal grid As GridControl)
        Try
            ' Check whether the GridControl can provide print services.
            If Not grid.IsPrintingAvailable Then
                ' Same guard as in ShowGridPreview, so Print is only reached when printing is
                ' available.
                MessageBox.Show("The 'DevExpress.XtraPrinting' library is not found", "Error")
                Return
            End If

            grid.Print()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub CheckGSTN_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The RIGHT OUTER JOIN keeps every matching acclist row even without a route, so Route can
        ' be empty. The empty remarks column gives the checks a cell to write into, and ID
        ' identifies the row for the update. Rows are ordered by route, then by name.
        obs.DataSource = DataMaster.oSQL.openQuery("SELECT dbo.ListMaster.nm AS Route, dbo.acclist.nm as Name, dbo.acclist.identifier as Address, dbo.acclist.GSTN, dbo.acclist.GSTNDT, '' AS remarks, dbo.acclist.hID AS ID" & vbCrLf &
                                                   "                                                    FROM dbo.ListMaster LEFT OUTER JOIN" & vbCrLf &
                                                   "                                                    dbo.accDetails ON dbo.ListMaster.hID = dbo.accDetails.id1 RIGHT OUTER JOIN" & vbCrLf &
                                                   "                                                    dbo.acclist ON dbo.accDetails.accID = dbo.acclist.hID" & vbCrLf &
                                                   "                                                    WHERE (dbo.acclist.PrimaryLavelID = 35) AND (dbo.acclist.is_ledger < 2) " & vbCrLf &
                                                   "                                                    ORDER BY dbo.ListMaster.nm,dbo.acclist.nm", eConnString.BussinessOrData, -100)
        ' Binding happens here, so the grid already holds rows when Shown runs its checks.
        GridControl1.DataSource = obs
    End Sub

    ''' <summary>
    ''' Saves every grid row, edited or not, each with its own UPDATE statements.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Try
            Dim gstn As String = ""
            Dim dt As DateTime = Nothing
            Dim l As Integer = 0
            Dim strDate As String = ""
            For i = 0 To GridView1.RowCount - 1
                l = GridView1.GetRowCellValue(i, "ID")
                ' GSTN is trimmed here and upper-cased when saved, so " abc " is stored as "ABC".
                gstn = GridView1.GetRowCellValue(i, "GSTN").ToString.Trim
                strDate = GridView1.GetRowCellValue(i, "GSTNDT").ToString.Trim
                ' The date is parsed only when its cell text is non-empty.
                If Len(strDate) > 0 Then dt = CDate(GridView1.GetRowCellValue(i, "GSTNDT"))
                DataMaster.oSQL.Run.NonQuery("update acclist set acclist.GSTN = " & oLIB.Strings.ToSave(gstn.ToUpper) & " where acclist.hID=" & l.ToString, -100)
                ' A row with a blank date cell gets no date update, so its stored GSTNDT is left
                ' as it was.
                If Len(strDate) > 0 Then DataMaster.oSQL.Run.NonQuery("update acclist set acclist.GSTNDT = " & oLIB.Dates.ToSaveSql(dt) & " where acclist.hID=" & l.ToString, -100)
            Next
            ' Reached only after the whole loop. An exception stops the loop part way, and rows
            ' already written stay written.
            MessageBox.Show("Completed successfully")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once after Load has bound the data, so every row gets a remark before the user sees it.
    ''' </summary>
    Private Sub CheckGSTN_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        isShown = True
        Dim gstn As String = ""
        Dim l As Integer = 0
        Dim strDate As String = ""
        Dim s As Integer = 0
        Dim nDate As String = ""
        Dim Id As Integer = 0
        For i = 0 To GridView1.RowCount - 1
            gstn = GridView1.GetRowCellValue(i, "GSTN").ToString.Trim

            If Len(gstn) = 0 Then
                GridView1.SetRowCellValue(i, "remarks", "Blank ID")
            Else
                ' The pattern needs exactly 15 characters: "19", five uppercase letters, four
                ' digits, an uppercase letter, a digit, a literal "Z", then any one character. For
                ' example, "19ABCDE1234F1Z5" passes.
                If gstn Like "19[A-Z][A-Z][A-Z][A-Z][A-Z]####[A-Z]#Z?" Then
                    nDate = GridView1.GetRowCellValue(i, "GSTNDT").ToString.Trim
                    ' The date is checked only for values that pass the pattern, so a bad GSTN
                    ' reports "Not GSTN" even when its date is blank.
                    If Len(nDate) = 0 Then
                        GridView1.SetRowCellValue(i, "remarks", "Blank GSTN Date")
                    Else
                        GridView1.SetRowCellValue(i, "remarks", "OK")
                    End If
                Else
                    GridView1.SetRowCellValue(i, "remarks", "Not GSTN")
                End If
            End If
        Next
        ' Redraws the grid so that RowStyle runs again with the new remarks.
        GridControl1.Refresh()

    End Sub

    ''' <summary>
    ''' Repeats the Shown checks on demand, so remarks match cells the user has edited since
    ''' loading.
    ''' </summary>
    Private Sub btnChkStatus_Click(sender As Object, e As EventArgs) Handles btnChkStatus.Click
        Dim gstn As String = ""
        Dim l As Integer = 0
        Dim strDate As String = ""
        Dim s As Integer = 0
        Dim nDate As String = ""
        Dim Id As Integer = 0
        For i = 0 To GridView1.RowCount - 1
            gstn = GridView1.GetRowCellValue(i, "GSTN").ToString.Trim

            If Len(gstn) = 0 Then
                GridView1.SetRowCellValue(i, "remarks", "Blank ID")
            Else
                ' Uses the same pattern as the load-time check, so both give the same remark.
                If Not gstn Like "19[A-Z][A-Z][A-Z][A-Z][A-Z]####[A-Z]#Z?" Then
                    GridView1.SetRowCellValue(i, "remarks", "Not GSTN")
                Else
                    nDate = GridView1.GetRowCellValue(i, "GSTNDT").ToString.Trim
                    If Len(nDate) = 0 Then
                        GridView1.SetRowCellValue(i, "remarks", "Blank GSTN Date")
                    Else

                        GridView1.SetRowCellValue(i, "remarks", "OK")
                    End If
                End If
            End If
        Next
        GridControl1.Refresh()

    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Negative handles belong to rows that are not data rows, and those have no remarks cell
        ' to read.
        If e.RowHandle < 0 Then Return

        ' Colours depend on the exact remark texts set by the checks, so renaming any remark
        ' changes which rows are coloured.
        Dim strText As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns("remarks"))
        If strText = "Not GSTN" Then
            e.Appearance.BackColor = Color.Salmon
            e.Appearance.BackColor2 = Color.SeaShell
        ElseIf strText = "OK" Then
            e.Appearance.BackColor = Color.DeepSkyBlue
            e.Appearance.BackColor2 = Color.LightCyan
        ElseIf strText = "Blank GSTN Date" Then
            e.Appearance.BackColor = Color.DodgerBlue
            e.Appearance.BackColor2 = Color.LightPink
        ElseIf strText = "Blank ID" Then
            ' Blank GSTN rows get a black background with white text, so the text stays readable.
            e.Appearance.BackColor = Color.Black
            e.Appearance.ForeColor = Color.White
        End If

    End Sub

End Class
End Namespace
