' Part of a sales-entry form. It saves a per-customer item discount, looks up item and trade
' discounts with fallbacks, and shows the item's last sales to the customer from the current or
' previous year. It also guards grid add and delete, and previews an item ledger report. Most
' queries are built from _myCustomerID and the current row of obs or obs1, so these must be set
' before the methods run. The Shown handler sets IsPageOpen after loading the customer's credit
' figures, and BeforeAdd reads that flag. Errors are reported through
' HisabError.clsCommon.ShowError and are not rethrown.
Imports HisabSysES.Core
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ResContents
Imports HisabSys.ResContents.ItemResContents
Imports HisabSys.oDataRunner.oDataCashing
Imports System.ComponentModel
Imports HisabSys.ZENVAREX.DateTimeJavaPattern
Imports HisabSAP
Imports DevExpress.XtraEditors

Namespace HisabGST
Partial Public Class GaldatecGeneralTradingGST
    Inherits HisabSys.oFormBase



    ''' <summary>
    ''' Writes the text of txtIDiscPer into item_discount for the current customer and obs1's
    ''' current item. It does this only when the user's role allows editing the discount chart and
    ''' myItemDisc is 2. A value of 1 skips saving on purpose, and any other value also falls
    ''' through without a write.
    ''' </summary>
    Private Sub InsertUpdateItemDiscChart()
        If Not LocalUsrRole.EditDiscountChart Then Return

        Try
            Select Case myItemDisc
                Case 1
                    'Do not save
                Case 2
                    Dim nRows As Object
                    ' The row count decides between update and insert. A count of 1 or more
                    ' updates the existing row, and 0 inserts a new one. If GetValue returns
                    ' Nothing, neither branch runs and nothing is saved.
                    nRows = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT count(customerid) FROM item_discount WHERE customerid= " & _myCustomerID.ToString() & " AND itemID = " & obs1.Current("hID").ToString(), HisabSys.eConnString.BussinessOrData)
                    If Not nRows Is Nothing Then
                        If nRows > 0 Then
                            Dim UPDSql As New HisabSys.sUpdateSQL
                            UPDSql.TABLEc = "item_discount"
                            ' The update passes the discount through GetExpr as a string-typed
                            ' value. The insert path below places the raw text in the value list.
                            UPDSql.SETc = HisabSys.oLIB.GetExpr("idiscPercent", txtIDiscPer.Text.ToString(), HisabSys.eDataType.Strings)
                            UPDSql.WHEREc = "customerid= " & _myCustomerID.ToString() & " AND itemID = " & obs1.Current("hID").ToString()
                            Try
                                HisabSys.DataMaster.oSQL.Run.UpdateCommand(UPDSql.GetSql)
                            Catch ex As Exception
                                ' Update failures are shown as two message boxes, the message and
                                ' then the stack trace. They are handled here, so they never reach
                                ' the outer ShowError handler.
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try

                        Else
                            'nRows = No Disc Part
                            Dim tblName As String = "item_discount"
                            Dim FldCsv As String = "customerid,itemID,idiscPercent"
                            ' The values are joined by commas in the same order as FldCsv, which
                            ' is customer, item, then discount. The two lists must stay aligned if
                            ' a column is added.
                            Dim ValCsv As String = _myCustomerID.ToString() & "," & obs1.Current("hID").ToString() & "," & txtIDiscPer.Text.ToString()
                            Try
                                HisabSys.DataMaster.oSQL.Run.InsertCommand(tblName, FldCsv, ValCsv, HisabSys.eConnString.BussinessOrData)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                                MessageBox.Show("Stack Trace: " & vbCrLf & ex.StackTrace)
                            Finally

                            End Try

                        End If
                    End If


            End Select
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Zero counts as non-negative, so a gross profit of 0 shows yellow-green and only values below
    ''' 0 turn the disabled background red.
    ''' </summary>
    Private Sub txtGrossProfit_TextChanged(sender As Object, e As System.EventArgs) Handles txtGrossProfit.TextChanged
        Try
            If txtGrossProfit.Value < 0 Then
                txtGrossProfit.DisabledColors.BackColor = Color.Red
            Else
                txtGrossProfit.DisabledColors.BackColor = Color.YellowGreen
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub GaldatecGeneralTradingGST_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Available limit is the due limit minus the present balance. For example, a limit of
            ' 50000 with a balance of 32000 gives 18000.
            lnDueLimit = oSQL.Run.GetValue("SELECT N2 FROM accDetails WHERE accID= " & _myCustomerID.ToString())
            lnPresentDue = oSQL.Run.GetValue("SELECT NetBalance FROM AccLedgerList WHERE hID= " & _myCustomerID.ToString())
            lnAvailableLimit = lnDueLimit - lnPresentDue
            ' IsPageOpen is set only after all three credit figures load. If a lookup throws, this
            ' line is skipped and BeforeAdd keeps cancelling adds.
            IsPageOpen = True
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

        ' This runs outside the try, so obs1 is loaded even when the credit lookups fail. With no
        ' rows in obs, the WHERE 1 = 0 query gives an empty table that still has ItemsList's
        ' columns.
        If obs.Count > 0 Then
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE hID = " & obs.Current("itemID").ToString(), -100)
        Else
            obs1.DataSource = oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)
        End If




    End Sub
    ''' <summary>
    ''' Opens the stock grid modally and returns its myChoice. If an exception occurs before the
    ''' assignment, the function returns 0, the default for Integer.
    ''' </summary>
    Private Function ShowItemList() As Integer
        Try
            Dim frm As New frmItemListsStockGrid
            frm.ShowDialog()
            frm.Dispose()
            ShowItemList = frm.myChoice '(Hotkey for items -HKEY_)

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try


    End Function
    ''' <summary>
    ''' Returns a two-element list: element 0 is the chosen item and element 1 its quantity. The
    ''' grid receives myJournal_Dt first. On an exception the list may be empty or partly filled, so
    ''' callers should check Count before indexing.
    ''' </summary>
    Private Function ShowItemListArray() As ArrayList
        Dim myArray As ArrayList
        myArray = New ArrayList()
        Try

            Dim frm As New frmItemListsStockGrid
            frm.myJournal_Dt = myJournal_Dt

            frm.ShowDialog()
            frm.Dispose()
            myArray.Add(frm.myChoice) '(Hotkey for items -HKEY_)
            myArray.Add(frm.myChoiceQty)

            Return myArray

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return myArray
        End Try
    End Function

    ''' <summary>
    ''' Fills dgvPreviousSales with up to five of the latest sales of the item to the current
    ''' customer, newest first. Sales are rows with dr_side = 0 and CrAccID equal to the customer.
    ''' The previous-year connection is tried only when the current year has no such rows and
    ''' ConnPreviousYear is not blank. Every path that finds nothing binds an empty result with the
    ''' same column list, so the grid's columns stay the same.
    ''' </summary>
    Private Sub ShowDgvPreviousSales(ByVal tmpItemID As Integer)
        Try

            Dim nRows As Integer = 0
            Dim nRowsPreviousYear As Integer = 0

            Dim cmd1 As String = "SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID = " & tmpItemID.ToString() & " AND CrAccID = " & _myCustomerID.ToString() & " AND dr_side = 0"
            nRows = HisabSys.DataMaster.oSQL.Run.GetValue(cmd1)
            If nRows > 0 Then
                Dim Sql As String
                Sql = "SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = '" & _myCustomerID.ToString() & "' AND ItemID = " & tmpItemID.ToString() & " ORDER BY journal_dt DESC "
                dgvPreviousSales.DataSource = oSQL.openQuery(Sql, HisabSys.eConnString.BussinessOrData, -100)
            Else
                If Len(oOPTION1.ConnPreviousYear.Trim()) > 0 Then
                    ' Same count as above, but run against the previous-year connection string
                    ' instead of the business data connection.
                    nRowsPreviousYear = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT COUNT(itemID) FROM CurrentItemTran WHERE ItemID  = " & tmpItemID.ToString() & " AND CrAccID = " & _myCustomerID.ToString() & " AND dr_side = 0", oOPTION1.ConnPreviousYear)
                    If nRowsPreviousYear > 0 Then
                        Dim coCode As String = ""
                        ' co_code1 is read through the default connection, not through
                        ' ConnPreviousYear.
                        coCode = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT co_code1 FROM PreviousCompany")
                        ' Previous-year rows load only when co_code1 is exactly three characters.
                        ' Otherwise the grid is emptied.
                        If Len(coCode.Trim) = 3 Then
                            Dim Sql As String
                            Sql = "SELECT TOP(5) journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & _myCustomerID.ToString() & " AND ItemID = " & tmpItemID.ToString() & " ORDER BY journal_dt DESC "
                            ' This overload takes a connection string plus an extra argument
                            ' passed as Nothing, unlike the current-year call above.
                            dgvPreviousSales.DataSource = oSQL.openQuery(Sql, oOPTION1.ConnPreviousYear, Nothing, -100)
                        Else
                            dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                        End If
                    Else
                        dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", oOPTION1.ConnPreviousYear, Nothing, -100)
                    End If

                Else
                    dgvPreviousSales.DataSource = oSQL.openQuery("SELECT journal_dt,voucher_id,Party,RTRIM(batch) AS Batch,mrpall,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt AS 'Lot Ratio' FROM CurrentItemTran WHERE 1 = 0", HisabSys.eConnString.BussinessOrData, -100)
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        Finally


        End Try


    End Sub
    ''' <summary>
    ''' Two independent checks run here. An add before the form is shown is cancelled silently. An
    ''' add when the grid already holds max_bill rows shows a message, so with max_bill 20 the
    ''' twenty-first row is refused. Both checks run, so the message can appear even when the first
    ''' check already cancelled.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        Try
            If Not IsPageOpen Then
                e.Cancel = True
            End If

            If DataGridView1.RowCount >= (oOPTION1.max_bill) Then
                MessageBox.Show("Max Item Reached")
                e.Cancel = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnPurchase_Click(sender As System.Object, e As System.EventArgs) Handles btnPurchase.Click
        Try
            Dim frmPurhase1 As New frmPurchaseMedicineWholesale
            ' The form fades to 10% opacity while the purchase dialog is modal, then returns to
            ' full opacity and takes focus back.
            Me.Opacity = 0.1
            frmPurhase1.ShowDialog()
            frmPurhase1.Dispose()
            Me.Opacity = 1
            Me.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    'DISCOUNT

    Private Function TagItemDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        ' Returns the first non-null idiscPercent from item_discount for the customer and item, or
        ' 0 when there is none. An exception also yields 0, because the function then ends without
        ' a Return.
        Dim myDiscount As Decimal = 0
        Try
            Using DTX As DataTable = (oSQL.openQuery("SELECT idiscPercent FROM item_discount WHERE customerID= " & myCustomerID.ToString() & " AND ItemID = " & myitemID.ToString() & " AND idiscPercent IS NOT NULL", -100))
                If DTX.Rows.Count > 0 Then
                    ' Val reads the leading numeric part of the text, so "12.5" gives 12.5 and
                    ' text that starts with a non-digit gives 0.
                    myDiscount = Val(DTX.Rows(0).Item("idiscPercent").ToString)
                End If
            End Using

            Return myDiscount

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try


    End Function
    ''' <summary>
    ''' Resolves the trade discount in three steps: first the customer's item_discount row for the
    ''' item, then mfg_discount for the item's manufacturer, then the customer-wide trade_discount.
    ''' A later step runs only when the earlier ones found nothing. For example, with no item row
    ''' and a manufacturer row of 5, the result is 5 and trade_discount is not read.
    ''' </summary>
    Private Function TagTradeDiscount(ByVal myCustomerID As Integer, ByVal myitemID As Integer) As Decimal
        Dim myDiscount As Decimal = 0
        Try

            Dim Cnt As Object
            Dim IsFound As Boolean = False
            Cnt = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM item_discount WHERE TradeDiscPercent IS NOT NULL AND ItemID = " & myitemID.ToString() & " AND customerID= " & myCustomerID.ToString(), eConnString.BussinessOrData)
            If IsNothing(Cnt) Then
                myDiscount = 0
                IsFound = False
            Else
                ' An empty string counts as not found, so the manufacturer lookup still runs.
                If Len(Cnt.ToString) > 0 Then
                    IsFound = True
                    myDiscount = Cnt
                End If
            End If
            If Not IsFound Then
                Dim Cnt1 As Integer = 0
                ' The item's mfgID becomes the key for the manufacturer-level lookup.
                Cnt1 = oSQL.Run.GetValue("SELECT mfgID FROM Items WHERE hID = " & myitemID.ToString(), eConnString.BussinessOrData)
                Using DTX As DataTable = (oSQL.openQuery("SELECT TradeDiscPercent FROM mfg_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString() & " AND mfgID = " & Cnt1.ToString(), -100))
                    If DTX.Rows.Count > 0 Then
                        IsFound = True
                        myDiscount = Val(DTX.Rows(0).Item("TradeDiscPercent").ToString)
                    End If

                End Using

            End If
            If Not IsFound Then
                ' The last step does not set IsFound. When it also finds no row, the result stays
                ' 0.
                Using DTX1 As DataTable = (oSQL.openQuery("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent IS NOT NULL AND customerID= " & myCustomerID.ToString(), -100))
                    If DTX1.Rows.Count > 0 Then
                        myDiscount = Val(DTX1.Rows(0).Item("TradeDiscPercent").ToString)
                    End If
                End Using

            End If

            Return myDiscount

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try


    End Function

    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            ' Deleting is refused when obs has no rows.
            If obs.Count() = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub txtQty_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtQty.Validating
        Try
            ' A quantity of zero or less moves focus back to txtQty, but e.Cancel is not set, so
            ' validation itself completes.
            If txtQty.Value <= 0 Then
                txtQty.Focus()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub txtRemarks_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRemarks.Validated
        Try
            ' The remark is matched after trimming and upper-casing, so " r " is treated as "R"
            ' and rewritten in upper case. Both "R" and "F" move the entered quantity into the
            ' free quantity, zero the quantity and all discounts, take the tax percent from the
            ' combo, and then call koto.
            If txtRemarks.Text.Trim.ToUpper() = "R" Then
                txtRemarks.Text = "R"
                txtFree.Text = txtQty.Text 'ItemQty
                txtQty.Text = 0
                txtIDiscPer.Text = 0

                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                ' Only "R" selects the combo entry with value 38 before the tax text is read from
                ' it. The 0 written on the next line is replaced straight after by the combo's
                ' value.
                cboTaxPercent.SelectedValue = 38
                TxtTaxPercent.Text = 0

                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                koto()
            ElseIf txtRemarks.Text.Trim.ToUpper() = "F" Then
                txtRemarks.Text = "F"
                txtFree.Text = txtQty.Text 'ItemQty
                txtQty.Text = 0
                txtIDiscPer.Text = 0

                txtTDiscPer.Text = 0
                TxtExtraDiscount.Text = 0
                TxtTaxPercent.Text = Val(cboTaxPercent.Text)
                koto()

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the per-entry state. Note that the conversion ratio resets to 1, not 0.
    ''' </summary>
    Private Sub InitiateVariable()
        Try
            tmpItemID = 0
            lnConversionRatio = 1
            myReferance = ""
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click on btnItem opens the item ledger report, but only when obs's current itemID is
    ''' above 0. The user first picks a date range. The item's summed prodval and SignedSaleQty
    ''' before the start date are then passed as opening figures alongside the range.
    ''' </summary>
    Private Sub btnItem_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnItem.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If obs.Current("itemID") > 0 Then

                    Dim lndate1 As Date, lndate2 As Date
                    Dim PurchAmt As Decimal = 0
                    Dim OpQty As Decimal = 0

                    ' The two dates are passed to Periodx, and afterwards lndate1 serves as the
                    ' start and lndate2 as the end of the report range.
                    ZENVAREX.DialogTo.Periodx(lndate1, lndate2, ePeriodSpan.Dt1ToDt2, eSpanRestrict.NoRestrict, True, True) 'giving AsOn Date

                    Dim Cnt As Object


                    ' The sum covers only entries before the start date. When none exist the
                    ' result is empty, and PurchAmt stays 0.
                    Cnt = oSQL.Run.GetValue("SELECT SUM(prodval) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString() & " AND journal_dt < " & oLIB.Dates.ToSaveSql(lndate1))
                    If Not Cnt Is Nothing Then
                        If Cnt.ToString.Length > 0 Then
                            PurchAmt = Cnt
                        End If
                    End If
                    Dim Cnt1 As Object
                    Cnt1 = oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & obs.Current("itemID").ToString() & " AND journal_dt < " & oLIB.Dates.ToSaveSql(lndate1))
                    If Not Cnt1 Is Nothing Then
                        If Cnt1.ToString.Length > 0 Then
                            OpQty = Cnt1
                        End If
                    End If


                    ' This positional list goes to the report in the order from date, to date,
                    ' PurchAmt, OpQty.
                    Dim myArr As ArrayList
                    myArr = New ArrayList()
                    myArr.Add(lndate1) 'From Date
                    myArr.Add(lndate2) 'To Date
                    myArr.Add(PurchAmt)
                    myArr.Add(OpQty)

                    Dim cXtra As sCrystalAttribs
                    cXtra = New sCrystalAttribs
                    cXtra.SetDefault()
                    cXtra.WinTitle = "ITEMS LEDGER"
                    cXtra.DisplayGroupTree = False
                    cXtra.ShowGroupTreeButton = False


                    ' The selection formula limits the report to this item and to journal dates
                    ' from lndate1 to lndate2, with both ends included.
                    Reports.Preview("ReportItemsLedger.rpt", cXtra, "{ItemLedger.itemID} = " & obs.Current("itemID").ToString() & " AND {ItemLedger.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(lndate1) & ")" & " AND {ItemLedger.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(lndate2) & ")", myArr, Nothing)
                    Me.Focus()

                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
End Class




End Namespace
