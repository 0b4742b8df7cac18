' Prints the selected sales bill, but only when the user's role allows it and the bill has a
' credit account and a positive gross value. It first reads the party's latest receipt or journal
' entry and loads the bill's item lines into obsReportItemLedger. For business type 12 it also
' works out previous due, ledger balance and same-day payment from the journal. The trimmed
' printer type and bill layout then pick a renderer: DMP80 layouts go to oReports.DOS and most
' Laser layouts go to oReports.WIN. Laser layouts SaleBill10, SaleBill13 and SaleBill15 are built
' here as a positional parameter list with a QR image saved to disk, then previewed as Crystal
' reports.
Imports System.Math
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports HisabGST.ModuleMain1
Imports HisabGST.HisabError
Imports HisabSys
Imports HisabGST.oReports.BillPrintLayout
Imports DevExpress.XtraPrinting.BarCode

Namespace HisabGST
Partial Public Class SalesGST
    Inherits HisabSys.oFormBase

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' The role check runs before anything else, so an unauthorised user causes no database
        ' work and gets no print output.
        If LocalUsrRole.PrintSales = False Then
            MessageBox.Show("You are not authorised to print sales")
            Exit Sub
        End If
        Dim nGrossSum As Decimal = Decimal.Zero
        ' Val reads the leading number in the gross-sales editor's value, so blank or non-numeric
        ' text gives 0 and the zero-bill check below stops it; for example "1250.50" becomes
        ' 1250.5.
        nGrossSum = Val(txtGrossSales.Value)
        ' A bill prints only when obs has a row whose current CrAccID is positive and the gross is
        ' above zero; each failing case shows a message and leaves before any query runs.
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                MessageBox.Show("No record")
                Exit Sub
            ElseIf nGrossSum <= 0 Then
                MessageBox.Show("Bill value zero")
                Exit Sub
            End If
        Else
            MessageBox.Show("No record")
            Exit Sub
        End If

        ' These defaults are used when the party has no receipt or journal entry: the current
        ' time, zero and an empty remark. Of all the branches, only the SaleBill10 layout passes
        ' them on to its report.
        Dim LastReceiveDate As Date = Now
        Dim LastReceiveAmount As Decimal = Decimal.Zero
        Dim LastReceiveRemarks As String = ""
        ' Fetches the single newest journal row posted from the Receive or Journal screens for the
        ' bill's credit account. The Using block disposes the table once the three values are
        ' copied out.
        Using otblTemp As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & obs.Current("CrAccID").ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
            If otblTemp.Rows.Count > 0 Then
                ' The date is read back from its string form, so it passes through the current
                ' culture's date conversion on the way in.
                LastReceiveDate = otblTemp.Rows(0).Item("journal_dt").ToString
                LastReceiveAmount = Val(otblTemp.Rows(0).Item("dr_amt").ToString)
                LastReceiveRemarks = otblTemp.Rows(0).Item("journal_remarks").ToString
            End If
        End Using

        ' Loads the bill's item lines ordered by hID. This data source is handed to every DOS and
        ' WIN renderer, and some branches below reload it ordered by mfgID first.
        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by hID", eConnString.BussinessOrData, -100)

        ' These three totals are computed only for business type 12. Outside that case this method
        ' does not assign nPreviousDue, nLedgerBal or nTodaysPayment, and the SaleBill10 layout
        ' still reads them.
        If oOPTION1.BusinessType = 12 Then
            Dim odtTemp As DataTable = Nothing
            ' Previous due sums the party's debit entries strictly before the bill date. With no
            ' GROUP BY, the HAVING clause drops the single aggregate row when the sum is zero,
            ' negative or NULL (no entries), and the Else branch then stores zero. A net of -500
            ' therefore becomes 0, not -500.
            odtTemp = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " &
                                     obs.Current("CrAccID").ToString() & " AND journal_dt < " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0", -100)
            If odtTemp.Rows.Count > 0 Then
                ' A row only comes back when HAVING found a positive sum, so the amount read here
                ' is never NULL or non-positive.
                nPreviousDue = odtTemp.Rows(0)("amount")
            Else
                nPreviousDue = Decimal.Zero
            End If
            odtTemp = Nothing

            ' This is the same sum but includes the bill date itself. For example, 1000 debited
            ' earlier plus 250 on the bill date gives previous due 1000 and ledger balance 1250.
            odtTemp = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " &
                                     obs.Current("CrAccID").ToString() & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0", -100)
            If odtTemp.Rows.Count > 0 Then
                nLedgerBal = odtTemp.Rows(0)("amount")
            Else
                nLedgerBal = Decimal.Zero
            End If
            odtTemp = Nothing

            ' Sums Receive entries on the debit side of AccountsLedger credited to the party on
            ' exactly the bill date, which gives that day's payment. As above, a missing or
            ' non-positive total becomes zero.
            odtTemp = oSQL.openQuery("select sum(amount) as amount from AccountsLedger where EntryType='Receive' and dr_side = 1 and CrAccID = " &
                                     obs.Current("CrAccID").ToString() & " AND journal_dt = " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0", -100)
            If odtTemp.Rows.Count > 0 Then
                nTodaysPayment = odtTemp.Rows(0)("amount")
            Else
                nTodaysPayment = Decimal.Zero
            End If
            odtTemp = Nothing
        End If

        ' Dispatch compares both settings after trimming. A printer and layout combination with no
        ' matching branch prints nothing, and the method only returns focus to the form.
        If oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill1" Then
            ' Each DMP80 branch creates its own oReports.DOS and calls the method named like the
            ' layout, passing the bill's hID, obs, obs1 and the item-ledger source loaded above.
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS
            ' This layout re-queries the same lines sorted by mfgID then hID, which replaces the
            ' hID-only ordering. DMP80 SaleBill7, SaleBill8 and SaleBill12 and Laser SaleBill4 and
            ' SaleBill12 do the same before rendering.
            obsReportItemLedger.DataSource = oSQL.openQuery("Select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by mfgID, hID", eConnString.BussinessOrData, -100)

            oDOS.SaleBill1(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill2" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill2(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill3" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill3(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill4" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill4(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill5" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill5(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill6" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill6(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill7" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            obsReportItemLedger.DataSource = oSQL.openQuery("Select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by mfgID, hID", eConnString.BussinessOrData, -100)

            oDOS.SaleBill7(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill8" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            obsReportItemLedger.DataSource = oSQL.openQuery("Select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by mfgID, hID", eConnString.BussinessOrData, -100)

            oDOS.SaleBill8(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill9" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill9(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill10" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill10(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill11" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill11(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill12" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS
            ' Like SaleBill1, this layout reloads the item lines grouped by mfgID before
            ' rendering.
            obsReportItemLedger.DataSource = oSQL.openQuery("Select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by mfgID, hID", eConnString.BussinessOrData, -100)

            oDOS.SaleBill12(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill14" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill14(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill15" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill15(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill16" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill16(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill17" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill17(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill18" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill18(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "DMP80" And oOPTION1.SaleBill.Trim = "SaleBill19" Then
            Dim oDOS As oReports.DOS
            oDOS = New oReports.DOS

            oDOS.SaleBill19(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill1" Then
            ' The Laser layouts follow the same pattern as the DMP80 ones but create an
            ' oReports.WIN, with the same four arguments.
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill1(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill2" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill2(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill3" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill3(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill5" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill5(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill6" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill6(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill4" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN
            obsReportItemLedger.DataSource = oSQL.openQuery("Select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by mfgID, hID", eConnString.BussinessOrData, -100)

            oWIN.SaleBill4(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill14" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill14(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill23" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill23(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill7" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill7(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill8" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill8(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill12" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN
            obsReportItemLedger.DataSource = oSQL.openQuery("Select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " Order by mfgID, hID", eConnString.BussinessOrData, -100)

            oWIN.SaleBill12(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill11" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill11(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill10" Then
            ' Any exception raised while building this layout is caught and shown through
            ' clsCommon.ShowError, so it does not escape the click handler.
            Try
                If obs.Count > 0 Then
                    ' Values are appended to obsDs in a fixed sequence, and each value's index is
                    ' its position. Inserting or reordering an entry shifts every later one. This
                    ' layout ends with 14 entries, indices 0 to 13.
                    Dim obsDs As ArrayList = New ArrayList
                    Dim shiftamount As Decimal = Decimal.Zero

                    If nGrossSum.ToString.Length > 0 Then
                        ' Reads the company table and takes the current row's two address lines,
                        ' dl_no, reg_no and tin as indices 0 to 4.
                        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company", -100)
                        obsDs.Add(obsCompany.Current("add2").ToString)
                        obsDs.Add(obsCompany.Current("add3").ToString)
                        obsDs.Add(obsCompany.Current("dl_no").ToString)
                        obsDs.Add(obsCompany.Current("reg_no").ToString)
                        obsDs.Add(obsCompany.Current("tin").ToString)

                        ' A 150 by 150 pixel QR control with its text hidden is created only to
                        ' render an image. AutoModule lets the control size the modules to fill
                        ' that area.
                        Dim barcode As BarCodeControl = New BarCodeControl()
                        barcode.Size = New Size(150, 150)
                        barcode.AutoModule = True
                        barcode.ShowText = False
                        Dim compname As String
                        compname = obsCompany.Current("co_nm").ToString.ToUpper.Trim
                        Dim voucherDate As Date
                        voucherDate = obs.Current("journal_dt")
                        ' The QR text joins the company name, voucher id, short date and gross
                        ' with " :: ", upper-casing and trimming the text parts. GrossAmt is
                        ' rounded to the DecimalAmt setting, so 1180.456 with 2 places becomes
                        ' 1180.46.
                        barcode.Text = compname + " :: " + obs.Current("voucher_id").ToString.ToUpper.Trim + " :: " + voucherDate.ToShortDateString.ToString.ToUpper.Trim + " :: " + Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt).ToString
                        Dim QRGenerator As DevExpress.XtraPrinting.BarCode.QRCodeGenerator
                        QRGenerator = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator()
                        barcode.Symbology = QRGenerator
                        ' Byte compaction encodes the text byte by byte, Q sets the
                        ' error-correction level, and AutoVersion lets the generator choose a
                        ' symbol size big enough for the text.
                        QRGenerator.CompactionMode = QRCodeCompactionMode.Byte
                        QRGenerator.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.Q
                        QRGenerator.Version = QRCodeVersion.AutoVersion
                        ' The control is drawn into a bitmap of its own size and saved as a PNG
                        ' under HisabHome. The file name is fixed, so each print replaces the
                        ' previous image, and the path becomes index 5.
                        Dim bmp As System.Drawing.Bitmap = New Drawing.Bitmap(barcode.Width, barcode.Height)
                        barcode.DrawToBitmap(bmp, barcode.ClientRectangle)
                        Dim obg As Graphics
                        obg = Graphics.FromImage(bmp)

                        Dim sPath As String = ""
                        sPath = HisabSys.SystemData.Master.HisabHome & "photos\" & "billqr.png"
                        bmp.Save(sPath, System.Drawing.Imaging.ImageFormat.Png)
                        obg.Dispose()
                        bmp.Dispose()
                        barcode.Dispose()
                        obsDs.Add(sPath)


                        Dim sQR As String = ""
                        ' Reads the trimmed T2 column of the bill's print lines and passes it
                        ' through SaveQRtoPNG. Whatever string that call returns becomes index 6.
                        sQR = oSQL.Run.GetValue("Select ltrim(rtrim(T2)) From ItemLedgerForSaleBillPrint where journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

                        sQR = SaveQRtoPNG(sQR)
                        obsDs.Add(sQR)

                        Dim DRAMT As Decimal = Decimal.Zero
                        DRAMT = oSQL.Run.GetValue("Select dr_amt From journal where hID = " & obs.Current("hID").ToString, eConnString.BussinessOrData)
                        ' The business-type-12 totals become indices 7 to 9, in this order: ledger
                        ' balance, previous due, then today's payment.
                        obsDs.Add(nLedgerBal)
                        obsDs.Add(nPreviousDue)
                        obsDs.Add(nTodaysPayment)

                        Dim UsrID1 As Integer = 0
                        ' The creator's user id and create time come from the bill's journal row,
                        ' and the name is looked up on the User connection. Together they form
                        ' index 10 as "name :: short time", for example "clerk :: 10:45 AM", or an
                        ' empty string when the lookup yields no name.
                        UsrID1 = oSQL.Run.GetValue("Select create_user From journal where hID = " & obs.Current("hID").ToString, eConnString.BussinessOrData)
                        Dim Tm1 As Date = Now
                        Tm1 = oSQL.Run.GetValue("Select createTime From journal where hID = " & obs.Current("hID").ToString, eConnString.BussinessOrData)
                        Dim UsrName As String = ""
                        UsrName = oSQL.Run.GetValue("Select user_name From usr where user_id = " & UsrID1.ToString, eConnString.User)
                        Dim CreateBy As String = ""
                        If String.IsNullOrEmpty(UsrName) Or String.IsNullOrEmpty(Tm1.ToString) Then
                            CreateBy = ""
                        Else
                            CreateBy = UsrName.ToString.Trim & " :: " & Tm1.ToShortTimeString.ToString
                        End If
                        obsDs.Add(CreateBy)

                        ' The latest receipt values read at the start fill indices 11 to 13: date,
                        ' amount and remarks.
                        obsDs.Add(LastReceiveDate)
                        obsDs.Add(LastReceiveAmount)
                        obsDs.Add(LastReceiveRemarks)

                        ' Report options start from SetDefault, then set the window title and hide
                        ' the group tree and its button.
                        Dim oData As HisabSys.sCrystalAttribs
                        oData = New HisabSys.sCrystalAttribs
                        oData.SetDefault()
                        oData.WinTitle = "Sales"
                        oData.DisplayGroupTree = False
                        oData.ShowGroupTreeButton = False
                        ' The selection formula limits the report to this bill's lines; for
                        ' example, hID 5123 gives "{ItemLedgerForSaleBillPrint.journalID} = 5123".
                        ' The same formula and parameter list are used for the preview and for the
                        ' PDF export that follows it.
                        HisabSAP.Reports.Preview("GSTinvoice.rpt", oData, "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current("hID").ToString, obsDs, Nothing)
                        HisabSAP.Reports.ExportToPdf("GSTinvoice.rpt", oData, "", "", "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current("hID").ToString, obsDs, Nothing)

                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill15" Then
            ' Builds the same company entries and QR image as SaleBill10 for indices 0 to 5, adds
            ' only the creator text as index 6 (7 entries in all), and previews SaleBill15.rpt.
            Try
                If obs.Count > 0 Then
                    Dim obsDs As ArrayList = New ArrayList
                    Dim shiftamount As Decimal = Decimal.Zero

                    If nGrossSum.ToString.Length > 0 Then
                        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company", -100)
                        obsDs.Add(obsCompany.Current("add2").ToString)
                        obsDs.Add(obsCompany.Current("add3").ToString)
                        obsDs.Add(obsCompany.Current("dl_no").ToString)
                        obsDs.Add(obsCompany.Current("reg_no").ToString)
                        obsDs.Add(obsCompany.Current("tin").ToString)

                        Dim barcode As BarCodeControl = New BarCodeControl()
                        barcode.Size = New Size(150, 150)
                        barcode.AutoModule = True
                        barcode.ShowText = False
                        Dim compname As String
                        compname = obsCompany.Current("co_nm").ToString.ToUpper.Trim
                        Dim voucherDate As Date
                        voucherDate = obs.Current("journal_dt")
                        barcode.Text = compname + " :: " + obs.Current("voucher_id").ToString.ToUpper.Trim + " :: " + voucherDate.ToShortDateString.ToString.ToUpper.Trim + " :: " + Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt).ToString
                        Dim QRGenerator As DevExpress.XtraPrinting.BarCode.QRCodeGenerator
                        QRGenerator = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator()
                        barcode.Symbology = QRGenerator
                        QRGenerator.CompactionMode = QRCodeCompactionMode.Byte
                        QRGenerator.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.Q
                        QRGenerator.Version = QRCodeVersion.AutoVersion
                        Dim bmp As System.Drawing.Bitmap = New Drawing.Bitmap(barcode.Width, barcode.Height)
                        barcode.DrawToBitmap(bmp, barcode.ClientRectangle)
                        Dim obg As Graphics
                        obg = Graphics.FromImage(bmp)

                        Dim sPath As String = ""
                        sPath = HisabSys.SystemData.Master.HisabHome & "\photos\" & "billqr.png"
                        bmp.Save(sPath, System.Drawing.Imaging.ImageFormat.Png)
                        obg.Dispose()
                        bmp.Dispose()
                        barcode.Dispose()
                        obsDs.Add(sPath)

                        ' The creator name and time are built exactly as in SaleBill10 and become
                        ' index 6, the last entry in this list.
                        Dim UsrID1 As Integer = 0
                        UsrID1 = oSQL.Run.GetValue("Select create_user From journal where hID = " & obs.Current("hID").ToString, eConnString.BussinessOrData)
                        Dim Tm1 As Date = Now
                        Tm1 = oSQL.Run.GetValue("Select createTime From journal where hID = " & obs.Current("hID").ToString, eConnString.BussinessOrData)
                        Dim UsrName As String = ""
                        UsrName = oSQL.Run.GetValue("Select user_name From usr where user_id = " & UsrID1.ToString, eConnString.User)
                        Dim CreateBy As String = ""
                        If String.IsNullOrEmpty(UsrName) Or String.IsNullOrEmpty(Tm1.ToString) Then
                            CreateBy = ""
                        Else
                            CreateBy = UsrName.ToString.Trim & " :: " & Tm1.ToShortTimeString.ToString
                        End If
                        obsDs.Add(CreateBy)

                        Dim oData As HisabSys.sCrystalAttribs
                        oData = New HisabSys.sCrystalAttribs
                        oData.SetDefault()
                        oData.WinTitle = "Sales"
                        oData.DisplayGroupTree = False
                        oData.ShowGroupTreeButton = False
                        ' This layout opens only a preview; unlike SaleBill10, no PDF is exported.
                        HisabSAP.Reports.Preview("SaleBill15.rpt", oData, "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current("hID").ToString, obsDs, Nothing)

                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill13" Then
            ' Builds the company entries and QR image as the other inline layouts do for indices 0
            ' to 5, then adds one amount-derived value and previews Challan.rpt.
            Try
                If obs.Count > 0 Then
                    Dim obsDs As ArrayList = New ArrayList
                    Dim shiftamount As Decimal = Decimal.Zero

                    If nGrossSum.ToString.Length > 0 Then
                        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company", -100)
                        obsDs.Add(obsCompany.Current("add2").ToString)
                        obsDs.Add(obsCompany.Current("add3").ToString)
                        obsDs.Add(obsCompany.Current("dl_no").ToString)
                        obsDs.Add(obsCompany.Current("reg_no").ToString)
                        obsDs.Add(obsCompany.Current("tin").ToString)

                        Dim barcode As BarCodeControl = New BarCodeControl()
                        barcode.Size = New Size(150, 150)
                        barcode.AutoModule = True
                        barcode.ShowText = False
                        Dim compname As String
                        compname = obsCompany.Current("co_nm").ToString.ToUpper.Trim
                        Dim voucherDate As Date
                        voucherDate = obs.Current("journal_dt")
                        barcode.Text = compname + " :: " + obs.Current("voucher_id").ToString.ToUpper.Trim + " :: " + voucherDate.ToShortDateString.ToString.ToUpper.Trim + " :: " + Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt).ToString
                        Dim QRGenerator As DevExpress.XtraPrinting.BarCode.QRCodeGenerator
                        QRGenerator = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator()
                        barcode.Symbology = QRGenerator
                        QRGenerator.CompactionMode = QRCodeCompactionMode.Byte
                        QRGenerator.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.Q
                        QRGenerator.Version = QRCodeVersion.AutoVersion
                        Dim bmp As System.Drawing.Bitmap = New Drawing.Bitmap(barcode.Width, barcode.Height)
                        barcode.DrawToBitmap(bmp, barcode.ClientRectangle)
                        Dim obg As Graphics
                        obg = Graphics.FromImage(bmp)

                        Dim sPath As String = ""
                        sPath = HisabSys.SystemData.Master.HisabHome & "\photos\" & "billqr.png"
                        bmp.Save(sPath, System.Drawing.Imaging.ImageFormat.Png)
                        obg.Dispose()
                        bmp.Dispose()
                        barcode.Dispose()
                        obsDs.Add(sPath)

                        Dim sNameA As String = ""
                        ' Index 6 is the text oACC1.AmountToKD returns for the gross amount
                        ' rounded to DecimalAmt places, which is the same rounded figure that goes
                        ' into the QR text.
                        sNameA = oACC1.AmountToKD(Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt))
                        obsDs.Add(sNameA)

                        Dim oData As HisabSys.sCrystalAttribs
                        oData = New HisabSys.sCrystalAttribs
                        oData.SetDefault()
                        oData.WinTitle = "Sales"
                        oData.DisplayGroupTree = False
                        oData.ShowGroupTreeButton = False
                        HisabSAP.Reports.Preview("Challan.rpt", oData, "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current("hID").ToString, obsDs, Nothing)
                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill16" Then
            ' The remaining Laser layouts go straight to oReports.WIN with the item lines in hID
            ' order.
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill16(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill19" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill19(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill20" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill20(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill21" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill21(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill22" Then
            Dim oWIN As oReports.WIN
            oWIN = New oReports.WIN

            oWIN.SaleBill22(obs.Current("hID"), obs, obs1, obsReportItemLedger)
        End If

        ' Returns focus to the sales form after whichever branch ran, including when no branch
        ' matched or an inline layout caught an error.
        Me.Select()

    End Sub
End Class
End Namespace
