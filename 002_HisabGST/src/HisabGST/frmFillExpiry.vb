' Lists stock batches that expire within a chosen number of days from today and still have a
' positive net quantity, along with each batch's purchase bill date, invoice and supplier. The
' fill button groups ItemTran rows by item and batch. For each group it looks up purchase entries
' in ItemLedger by reference, first in the current database and then in up to three earlier-year
' databases named in PreviousCompany. Every result row goes into dt1, the one table shared by the
' grid and the Excel export. dt1's columns must exist, through the DE handler, before the fill or
' export runs.
Imports HisabSys
Imports HisabSys.MyControls
Imports HisabSys.Controls
Imports HisabGST
Imports DevExpress.XtraEditors
Imports HisabSys.oLIB.cls
Imports HisabSys.MyEnums
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabGST.HisabError
Imports DevExpress

Namespace HisabGST
Public Class frmFillExpiry
    ''' <summary>
    ''' dt receives the raw grouped query on each fill. dt1 keeps its columns for the form's
    ''' lifetime and is cleared and refilled on each fill.
    ''' </summary>
    Dim dt, dt1 As New DataTable
    Dim r As DataRow
    ''' <summary>
    ''' The column order here fixes the grid indexes 0 to 7 that the fill method formats, so the
    ''' captions and widths there must keep the same order. Adding a column name twice would throw,
    ''' so this must not run again on the same table.
    ''' </summary>
    Private Sub frmFillExpiry_DE() Handles Me.DE
        dt1.Columns.Add("ItemName", GetType(String))
        dt1.Columns.Add("Batch", GetType(String))
        dt1.Columns.Add("MRP", GetType(Decimal))
        dt1.Columns.Add("Expiry", GetType(Date))
        dt1.Columns.Add("Qty", GetType(Decimal))
        dt1.Columns.Add("BillDt", GetType(Date))
        dt1.Columns.Add("Invoice", GetType(String))
        dt1.Columns.Add("Supplier", GetType(String))

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnFillItems_Click(sender As Object, e As EventArgs) Handles btnFillItems.Click
        ZENVAREX.WaitWind.Start()
        Try
            ' Only rows are cleared, so the columns defined once stay in place.
            dt1.Rows.Clear()
            ' The day count goes through Val and then CInt, so non-numeric text becomes 0 and 30.6
            ' rounds to 31. With the default 90, any batch whose earliest expiry date is on or
            ' before 90 days from now is listed, including ones already past. The HAVING clause
            ' drops batches whose signed quantities net to zero or less. The MAX of referance
            ' supplies the key for the purchase lookups.
            dt = oSQL.openQuery("SELECT ltrim(rtrim(items.nm)) as nm,batch, MAX(mrpall) AS mrpall, MIN(expdt) AS ExpDt,SUM(SignedSaleQty) AS SaleQty, '' as BillDate, '' as InvoiceNo, '' as Supplier,MAX(referance) AS referance, MAX(remarks) AS remarks,ItemID  
                                        FROM ItemTran
                                        left join
                                        items
                                        on  ItemTran.ItemID=items.hID
                                        WHERE ExpDt <= DATEADD(DAY," & CInt(Val(txtDays.Text)).ToString() & ",getdate())
                                        GROUP BY ItemID,nm,batch                                        
                                        having SUM(SignedSaleQty)>0 ORDER BY nm", -100)

            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Rows
                    r = dt1.NewRow
                    r("ItemName") = row("nm").ToString.Trim
                    r("Batch") = row("batch").ToString.Trim
                    r("MRP") = row("mrpall")
                    r("Expiry") = row("ExpDt")
                    r("Qty") = row("SaleQty")
                    ' Each lookup table starts as a zero-row result with the ledger's columns. A
                    ' skipped lookup therefore still gives Rows.Count = 0, which lets the next
                    ' fallback run.
                    Dim dtPurchase As New DataTable
                    Dim dtPurchase2, dtPurchase3, dtPurchase4 As New DataTable
                    dtPurchase = oSQL.openQuery("select journal_dt,voucher_id,CrParty from ItemLedger where 1 = 0", -100)
                    dtPurchase2 = oSQL.openQuery("select journal_dt,voucher_id,CrParty from ItemLedger where 1 = 0", -100)
                    dtPurchase3 = oSQL.openQuery("select journal_dt,voucher_id,CrParty from ItemLedger where 1 = 0", -100)
                    dtPurchase4 = oSQL.openQuery("select journal_dt,voucher_id,CrParty from ItemLedger where 1 = 0", -100)
                    Dim CoName As String = ""
                    ' Only the first matching purchase row is used for the bill date, invoice and
                    ' supplier.
                    dtPurchase = oSQL.openQuery("select journal_dt,voucher_id,CrParty from ItemLedger where entryScreen='Purchase' and referance= " & oLIB.Strings.ToSave(row("referance").ToString.Trim), -100)
                    If dtPurchase.Rows.Count > 0 Then
                        r("BillDt") = dtPurchase.Rows(0)("journal_dt")
                        r("Invoice") = dtPurchase.Rows(0)("voucher_id")
                        r("Supplier") = dtPurchase.Rows(0)("CrParty")
                    End If
                    If dtPurchase.Rows.Count = 0 Then
                        ' If no earlier-year connection is set, CoName stays empty and fails the
                        ' three-character check below, so no query runs.
                        If Len(oOPTION1.ConnPreviousYear.Trim) > 0 Then
                            CoName = oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        End If
                        ' An earlier year's database is named "hisab" followed by a
                        ' three-character code. For example, code A12 gives
                        ' hisabA12.dbo.ItemLedger. A code of any other length skips that year.
                        If Len(CoName.Trim) = 3 Then
                            CoName = "hisab" + LTrim(RTrim(CoName))
                            dtPurchase2 = oSQL.openQuery("select journal_dt,voucher_id,CrParty from " + CoName + ".dbo.ItemLedger where entryScreen='Purchase' and referance= " & oLIB.Strings.ToSave(row("referance").ToString.Trim), -100)
                        End If
                        If dtPurchase2.Rows.Count > 0 Then
                            r("BillDt") = dtPurchase2.Rows(0)("journal_dt")
                            r("Invoice") = dtPurchase2.Rows(0)("voucher_id")
                            r("Supplier") = dtPurchase2.Rows(0)("CrParty")
                        End If
                    End If
                    ' This runs whenever dtPurchase2 is still empty, which includes the case where
                    ' the current-year lookup already matched. A row found here replaces the
                    ' values set above.
                    If dtPurchase2.Rows.Count = 0 Then
                        ' If this connection is not set, CoName keeps whatever value the previous
                        ' step left in it.
                        If Len(oOPTION1.ConnPreviousYear2.Trim) > 0 Then
                            CoName = oSQL.Run.GetValue("SELECT co_code2 FROM PreviousCompany")
                        End If
                        If Len(CoName.Trim) = 3 Then
                            CoName = "hisab" + LTrim(RTrim(CoName))
                            dtPurchase3 = oSQL.openQuery("select journal_dt,voucher_id,CrParty from " + CoName + ".dbo.ItemLedger where entryScreen='Purchase' and referance= " & oLIB.Strings.ToSave(row("referance").ToString.Trim), -100)
                        End If
                        If dtPurchase3.Rows.Count > 0 Then
                            r("BillDt") = dtPurchase3.Rows(0)("journal_dt")
                            r("Invoice") = dtPurchase3.Rows(0)("voucher_id")
                            r("Supplier") = dtPurchase3.Rows(0)("CrParty")
                        End If
                    End If
                    ' This is the third earlier year, and it follows the same pattern. A match
                    ' here is the last one written to the row.
                    If dtPurchase3.Rows.Count = 0 Then
                        If Len(oOPTION1.ConnPreviousYear3.Trim) > 0 Then
                            CoName = oSQL.Run.GetValue("SELECT co_code3 FROM PreviousCompany")
                        End If
                        If Len(CoName.Trim) = 3 Then
                            CoName = "hisab" + LTrim(RTrim(CoName))
                            dtPurchase4 = oSQL.openQuery("select journal_dt,voucher_id,CrParty from " + CoName + ".dbo.ItemLedger where entryScreen='Purchase' and referance= " & oLIB.Strings.ToSave(row("referance").ToString.Trim), -100)
                        End If
                        If dtPurchase4.Rows.Count > 0 Then
                            r("BillDt") = dtPurchase4.Rows(0)("journal_dt")
                            r("Invoice") = dtPurchase4.Rows(0)("voucher_id")
                            r("Supplier") = dtPurchase4.Rows(0)("CrParty")
                        End If
                    End If
                    ' When no lookup matches, BillDt, Invoice and Supplier stay DBNull.
                    dt1.Rows.Add(r)
                Next

            End If
            ' Binding dt1 creates columns in its own order: 2 is MRP, 4 is Qty and 7 is Supplier,
            ' which the formatting below relies on.
            dgvExpiryStock.DataSource = dt1
            With dgvExpiryStock.ColDisplay
                .CaptionList = "Item, Batch, MRP, Expiry,Qty,BillDt,Invoice,Supplier"
                .WidthList = "255,100,80,90,50,90,165,330"
            End With
            dgvExpiryStock.Font = New Font(dgvExpiryStock.Font.FontFamily, 12)
            dgvExpiryStock.ColHeades.HeadersHeight = 30

            ' MRP shows with two decimals, for example 12.5 as 12.50. Qty shows as a whole number.
            dgvExpiryStock.Columns(2).DefaultCellStyle.Format = "n2"
            dgvExpiryStock.Columns(4).DefaultCellStyle.Format = "n0"
            dgvExpiryStock.Columns(7).DefaultCellStyle.BackColor = Color.Aqua
            dgvExpiryStock.Columns(7).DefaultCellStyle.ForeColor = Color.Black

            ' Every column is read-only, so the grid only displays the data and cannot be used to
            ' edit it.
            dgvExpiryStock.Columns(0).ReadOnly = True
            dgvExpiryStock.Columns(1).ReadOnly = True
            dgvExpiryStock.Columns(2).ReadOnly = True
            dgvExpiryStock.Columns(3).ReadOnly = True
            dgvExpiryStock.Columns(4).ReadOnly = True
            dgvExpiryStock.Columns(5).ReadOnly = True
            dgvExpiryStock.Columns(6).ReadOnly = True
            dgvExpiryStock.Columns(7).ReadOnly = True
            dgvExpiryStock.Enabled = True
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
        ' This sits outside the Try, so the wait window closes even after an error has been shown.
        ZENVAREX.WaitWind.Stop(Nothing)
        Me.Focus()
    End Sub

    Private Sub btnSaveDetails_Click(sender As Object, e As EventArgs) Handles btnSaveDetails.Click

        Try
            ' The export folder is emptied of all its top-level files before each export. A
            ' missing folder makes GetFiles throw, and the Catch reports it.
            Dim exportDir As String = Master.HisabHome + "Reports\EXPORTS\"
            Dim sword As String = "*.*"
            Dim filenames() As String = System.IO.Directory.GetFiles(exportDir, sword, System.IO.SearchOption.TopDirectoryOnly)

            For Each filename As String In filenames
                System.IO.File.Delete(filename)
            Next

            ' An empty dt1 skips the export, so the folder is left empty.
            If dt1 Is Nothing Or dt1.Rows.Count = 0 Then
            Else
                MyExcel.Exports.Excel("Expiry", "Expiry", dt1, True, True, False, False, MyExcel.Exports.eExcel.Excel2007)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        ' This message appears whether or not an error was shown above.
        System.Windows.Forms.MessageBox.Show("Completed")

        Me.Focus()
    End Sub

    Private Sub frmFillExpiry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 90 days is the default window, and the field gets focus so the user can overwrite it
        ' right away.
        txtDays.Text = "90"
        txtDays.Select()

    End Sub
End Class
End Namespace
