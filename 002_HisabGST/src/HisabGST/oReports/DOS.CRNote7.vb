' Builds the printed credit note for one journal on a DosTable and queues its rows for output.
' CRNote7 takes the memo header from the current row of BsMaster and the round-off amount from
' BsTran. It reads party details, company details and item totals through separate queries keyed
' on journalGUID or the credit account. Rows are then added in a fixed order: the title and party
' block, the column headings, one row per ItemLedger line, and a summary band with totals, the net
' amount in words and a signing line. The header and heading rows are also handed to ToRepeat, and
' TableStop is called last.
Option Explicit On
Imports HisabSys
Imports HisabSys.Reports
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Namespace HisabGST.oReports
Partial Public Class DOS
#Region "Credit Notes"

	''' <summary>
	''' Credit notes
	''' </summary>
	Public Sub CRNote7(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource)
		Dim reportStatus As eRepoStatus = eRepoStatus.NA
		Dim Pg As New tPgSettings
		With Pg
			.SetPaper(.Papers.HisabBill)
			.SetMargins(0, 100, 50, 20)
			With .AutoPgNo
				' The automatic page number is switched off, so the prefix and alignment below
				' have no visible effect unless SwithOn is set to True.
				.SwithOn = False
				.Prefix = "Page - "
				.Align = eAutoPgnoAlign.BottomRight
			End With
		End With
		Dim dos As New DosTable(journalGUID, Pg) With {.ShowMarginBoundsInPreview = True}
		'templates
		Dim rwT As tDosTbl = dos.GetNew()
		With rwT
			.Text = "Row Template"
		End With
		' The clone is created left-aligned, then its alignment is changed to Center, so the title
		' prints centred and bold.
		Dim h_rwL1C = dos.GetClone(rwT, "  CREDIT NOTE", eHoriAlign.Left)
		With h_rwL1C
			.Align = eHoriAlign.Center
			.EscCode = eEscPrint.Bold
			.SkipFullCompress = True
		End With
		'Header
		Dim debit As Decimal = 0.0
		Dim BillNO, BillDate As String
		debit = 0.0
		BillNO = ""
		BillDate = ""
		' If BsMaster is Nothing or empty, debit stays 0 and BillNO and BillDate stay blank. The
		' memo line then shows no number, and the NET row shows 0.00.
		If Not BsMaster Is Nothing Then
			If BsMaster.Count > 0 Then
				debit = CDec(BsMaster.Current("dr_amt"))
				BillNO = CStr(BsMaster.Current("voucher_id"))
				BillDate = dos.Tools.DateAny(CDate(BsMaster.Current("journal_dt")))
			End If
		End If
		Dim CompanyAddress, CompSTIn As String
		Dim CustomerAddress, CustSTIn As String
		Dim NetInv, taxation, gross, AddLess As Decimal
		NetInv = 0.0
		taxation = 0.0
		gross = 0.0
		AddLess = 0.0
		CompanyAddress = ""
		CompSTIn = ""
		CustomerAddress = ""
		CustSTIn = ""
		Dim CustDl As Object = Nothing
		If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
			' All three lookups use the current master row's CrAccGUID. The account's nm goes into
			' CustomerAddress, its identifier into CustSTIn, and t4 from accDetails into CustDl.
			CustomerAddress = CStr(DataMaster.oSQL.Run.GetValue("SELECT nm FROM acclist WHERE accGUID = " & BsMaster.Current("CrAccGUID").ToString.ToSave))
			CustSTIn = CStr(DataMaster.oSQL.Run.GetValue("SELECT identifier FROM acclist WHERE accGUID = " & BsMaster.Current("CrAccGUID").ToString.ToSave))
			CustDl = DataMaster.oSQL.Run.GetValue("SELECT t4 FROM accDetails WHERE accGUID = " & BsMaster.Current("CrAccGUID").ToString.ToSave)
		End If
		' CompanyAddress takes t4 only when that value is non-empty; otherwise it stays blank. It
		' is printed after "DL - " in the party column.
		If (CustDl IsNot Nothing) Then
			If Len(CustDl.ToString) > 0 Then
				CompanyAddress = CStr(CustDl)
			Else
				CompanyAddress = ""
			End If
		End If
		' The company's dl_no is printed after "DL - " in the left column of the TITLE5 row.
		Dim CompDl As Object = DataMaster.oSQL.Run.GetValue("SELECT dl_no FROM company")
		If (CompDl IsNot Nothing) Then
			If Len(CompDl.ToString) > 0 Then
				CompSTIn = CStr(CompDl)
			Else
				CompSTIn = ""
			End If
		End If
		CompSTIn = CStr(DataMaster.oSQL.Run.GetValue("SELECT dl_no FROM company"))
		Dim NoOfItems As Integer = 0
		' COUNT(ItemGUID) counts only itemtran rows whose ItemGUID is not NULL. The result is
		' printed under TotalItem in the summary.
		NoOfItems = CInt(DataMaster.oSQL.Run.GetValue("SELECT COUNT(ItemGUID) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		Dim grossMRP, grossBill, gross_ED, gross_FreeMrp, gross_Tax, gross_INV_DIS, gross_TR_DIS, cd, nettDisc As Decimal
		gross_INV_DIS = 0.0
		gross_TR_DIS = 0.0
		cd = 0.0
		nettDisc = 0.0
		grossMRP = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*totqty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		grossBill = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(billRate*qty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		gross_ED = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(EDamt*qty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		gross_FreeMrp = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*freeqty) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		gross_Tax = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		' The discount percentage is applied to the bill rate minus ED. For example, idiscPercent
		' 2, billRate 105, EDamt 5 and qty 10 give 2*100*10*0.01 = 20.
		gross_INV_DIS = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		gross_TR_DIS = CDec(DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & journalGUID.ToSave))
		' cd adds the invoice and trade discounts and is printed on the Discount(-) summary row.
		cd = (gross_INV_DIS + gross_TR_DIS)
		Dim FormattedTotal As String
		Dim FormatDesc As String
		FormatDesc = "Add"
		FormattedTotal = "Less"
		Dim taxStr, descStr As String
		If Not BsTran Is Nothing Then
			If BsTran.Count > 0 Then
				gross = CDec(BsTran.Current("GrossAmt"))
				taxation = CDec(BsTran.Current("AddAmt"))
				AddLess = CDec(BsTran.Current("LessAmt") + BsTran.Current("AdjAmt"))
				' nettDisc holds RoundOffAmt and is printed on the R.O.T.(+) row. It stays 0 when
				' BsTran is Nothing or empty.
				nettDisc = CDec(BsTran.Current("RoundOffAmt"))
				taxStr = "Add " & BsTran.Current("AddDescription").ToString.Trim
				descStr = "Less " & BsTran.Current("LessDescription").ToString.Trim & " " & BsTran.Current("AdjDescription").ToString.Trim
				FormatDesc = CStr(IIf(taxStr.Length > 0, taxStr, "Add"))
				FormattedTotal = CStr(IIf(descStr.Length > 0, descStr, "Less"))
			End If
		End If
		'Company Name
		Dim R_1CTop = dos.GetClone(rwT, "TITLE2", eHoriAlign.Left)
		Dim R_2CTop = dos.GetClone(rwT)
		Dim R_3CTop = dos.GetClone(rwT)
		Dim R_4CTop = dos.GetClone(rwT)
		With R_1CTop
			' The three clones become Cols(0), Cols(1) and Cols(2). They hold the company name,
			' the "Date: … Memo No :" label and the memo number. The last two are right-aligned so
			' the number sits at the right edge.
			.Cols.Add(R_2CTop)
			.Cols.Add(R_3CTop)
			.Cols.Add(R_4CTop)
			.Cols(0).SetColumnAttribs(58, False, 1)
			.Cols(1).SetColumnAttribs(28, False, 1)
			.Cols(2).SetColumnAttribs(10, False, 1)
			.Cols(0).EscCode = eEscPrint.Bold
			.Cols(1).EscCode = eEscPrint.Bold
			.Cols(2).EscCode = eEscPrint.Bold
			.Cols(1).Align = eHoriAlign.Right
			.Cols(2).Align = eHoriAlign.Right
			.Cols(0).Text = BusinessData.Options.Company.Name
			.Cols(1).Text = "Date: " & BillDate & (Space(2)) & "Memo No :"
			.Cols(2).Text = BillNO
		End With
		Dim R_1CTop1 = dos.GetClone(rwT, "TITLE3", eHoriAlign.Left)
		Dim R_2CTop1 = dos.GetClone(rwT)
		Dim R_3CTop1 = dos.GetClone(rwT)
		With R_1CTop1
			.Cols.Add(R_2CTop1)
			.Cols.Add(R_3CTop1)
			.Cols(0).SetColumnAttribs(40, False, 1)
			.Cols(1).SetColumnAttribs(40, False, 1)
			.Cols(0).EscCode = eEscPrint.Bold
			.Cols(1).EscCode = eEscPrint.Bold
			.Cols(0).Text = BusinessData.Options.Company.Address1
			.Cols(1).Text = CustomerAddress
		End With
		' No columns are added here, so R_1CTop2 relies on the two-column layout it takes from
		' R_1CTop1. Only the texts change: company Address2 on the left and the party's identifier
		' on the right.
		Dim R_1CTop2 = dos.GetClone(R_1CTop1, "TITLE4", eHoriAlign.Left)
		With R_1CTop2
			.Cols(0).Text = BusinessData.Options.Company.Address2
			.Cols(1).Text = CustSTIn
		End With
		Dim R_1CTop3 = dos.GetClone(R_1CTop1, "TITLE5", eHoriAlign.Left)
		With R_1CTop3
			.Cols(0).Text = "DL - " & CompSTIn
			.Cols(1).Text = "DL - " & CompanyAddress
		End With
		'add top zone
		dos.ToTable(h_rwL1C)
		dos.ToTable(R_1CTop)
		dos.ToTable(R_1CTop1)
		dos.ToTable(R_1CTop2)
		dos.ToTable(R_1CTop3)
		'Bills details header
		Dim Qty_H, FreeQty_H, Particulars_H As String
		Dim MFG_H, BatchNoH, ExpiryH, mrp_H, rate_H, Tax_H, ED_H, Disc_H, Amt_H As String
		Qty_H = "Qty"
		FreeQty_H = "Fr."
		Particulars_H = "Description & Pack"
		MFG_H = "MFG"
		BatchNoH = "Batch"
		ExpiryH = "Exp"
		mrp_H = "MRP"
		rate_H = "Rate"
		Tax_H = "Tax"
		ED_H = "ED"
		Disc_H = "DISC"
		Amt_H = "Amount"
		' This line object is queued both above and below the heading row, so the column headings
		' print between two rules.
		Dim BillTopH = dos.GetLine(0, eHoriAlign.Left)
		Dim BillDetailsRowH = dos.GetClone(rwT)
		With BillDetailsRowH
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			' The twelve columns keep the same order as the texts assigned below and the item
			' values written in the loop. Adding, removing or reordering a column must be done in
			' all three places.
			.Cols(0).SetColumnAttribs(6, True, 1)
			.Cols(1).SetColumnAttribs(5, True, 1)
			.Cols(2).SetColumnAttribs(25, False, 1)
			.Cols(3).SetColumnAttribs(4, False, 1)
			.Cols(4).SetColumnAttribs(7, False, 1)
			.Cols(5).SetColumnAttribs(5, False, 1)
			.Cols(6).SetColumnAttribs(8, True, 1)
			.Cols(7).SetColumnAttribs(8, True, 1)
			.Cols(8).SetColumnAttribs(6, True, 1)
			.Cols(9).SetColumnAttribs(6, True, 1)
			.Cols(10).SetColumnAttribs(6, True, 1)
			.Cols(11).SetColumnAttribs(8, True, 1)
			.Cols(0).Text = Qty_H
			.Cols(1).Text = FreeQty_H
			.Cols(2).Text = Particulars_H
			.Cols(3).Text = MFG_H
			.Cols(4).Text = BatchNoH
			.Cols(5).Text = ExpiryH
			.Cols(6).Text = mrp_H
			.Cols(7).Text = rate_H
			.Cols(8).Text = Tax_H
			.Cols(9).Text = ED_H
			.Cols(10).Text = Disc_H
			.Cols(11).Text = Amt_H
		End With
		dos.ToTable(BillTopH)
		dos.ToTable(BillDetailsRowH)
		dos.ToTable(BillTopH)
		dos.ToRepeat(h_rwL1C)
		dos.ToRepeat(R_1CTop)
		dos.ToRepeat(R_1CTop1)
		dos.ToRepeat(R_1CTop2)
		dos.ToRepeat(R_1CTop3)
		dos.ToRepeat(BillTopH)
		dos.ToRepeat(BillDetailsRowH)
		dos.ToRepeat(BillTopH)
		Dim RepeatSQL3rd As New BindingSource
		' Item rows come from ItemLedger, while the summary totals above are taken from itemtran
		' for the same journalGUID.
		RepeatSQL3rd.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedger WHERE journalGUID = " & journalGUID.ToSave, eConnString.BussinessOrData)
		Dim blSerialNo As Integer = 0
		Dim dr As DataRow
		For Each dr In CType(RepeatSQL3rd.DataSource, DataTable).Rows
			Qty_H = dos.Tools.FormatDec(CDec(dr.Item("qty")), 1)
			' A free quantity of zero or less prints as a blank cell instead of 0.0.
			If dr.Item("freeqty") > 0 Then
				FreeQty_H = dos.Tools.FormatDec(CDec(dr.Item("freeqty")), 1)
			Else
				FreeQty_H = ""
			End If
			Particulars_H = dr.Item("nm").ToString
			' An MFG longer than 3 characters is cut to its first 3, so "ABCD" prints as
			' "ABC" and a gap stays before the next column.
			If Len(dr.Item("MFG").ToString) > 3 Then
				MFG_H = dr.Item("MFG").ToString.Substring(0, 3)
			Else
				MFG_H = dr.Item("MFG").ToString
			End If
			' Only the last six characters of the batch are kept. For example, "AB123456" prints
			' as "123456".
			BatchNoH = Right(dr.Item("mybatch").ToString, 6)
			' An expiry value whose text is empty, including a database NULL, prints blank.
			' Otherwise the date shows as the two-digit month, a slash and the two-digit year.
			If Not dr.Item("expdt").ToString = "" Then
				ExpiryH = CDate(dr.Item("expdt")).ToString("MM/yy")
			Else
				ExpiryH = ""
			End If
			mrp_H = dos.Tools.FormatDec(CDec(dr.Item("mrpall")), 2)
			rate_H = dos.Tools.FormatDec(CDec(dr.Item("billrate")), 2)
			Tax_H = dos.Tools.FormatDec(CDec(dr.Item("taxpercent")), 2)
			ED_H = dos.Tools.FormatDec(CDec(dr.Item("edamt")), 2)
			' Trade and item discount percentages are added together and negated. For example, 5
			' and 2 print as -7.00.
			Disc_H = dos.Tools.FormatDec(CDec((dr.Item("tradediscpercent") + dr.Item("idiscPercent")) * -1), 2)
			' The amount is quantity times bill rate before discounts. For example, 10 at 12.50
			' prints as 125.00.
			Amt_H = dos.Tools.FormatDec(CDec((dr.Item("qty") * dr.Item("billrate"))), 2)
			' Each item's values are written into the column layout of BillDetailsRowH, and the
			' row is passed to ToTable once per item.
			Dim BillDetailsRow = BillDetailsRowH
			With BillDetailsRow
				.Cols(0).Text = Qty_H
				.Cols(1).Text = FreeQty_H
				.Cols(2).Text = Particulars_H
				.Cols(3).Text = MFG_H
				.Cols(4).Text = BatchNoH
				.Cols(5).Text = ExpiryH
				.Cols(6).Text = mrp_H
				.Cols(7).Text = rate_H
				.Cols(8).Text = Tax_H
				.Cols(9).Text = ED_H
				.Cols(10).Text = Disc_H
				.Cols(11).Text = Amt_H
			End With
			dos.ToTable(BillDetailsRow)
			blSerialNo += 1
		Next
		'summary
		dos.ToSummaryBand(dos.GetLine(0, eHoriAlign.Left))
		Dim t_rwHeading = dos.GetNew
		With t_rwHeading
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols(0).SetColumnAttribs(10, True, 1)
			.Cols(1).SetColumnAttribs(10, True, 1)
			.Cols(2).SetColumnAttribs(10, True, 1)
			.Cols(3).SetColumnAttribs(10, True, 1)
			.Cols(4).SetColumnAttribs(45, True, 1)
			.Cols(5).SetColumnAttribs(10, True, 1)
			.Cols(0).Text = "TotalItem"
			.Cols(1).Text = "Tax MRP"
			.Cols(2).Text = "ED"
			.Cols(3).Text = "FREE"
			.Cols(4).Text = "Amount"
			' The heading row also carries grossBill, the sum of billRate*qty, in its last column
			' beside the "Amount" label.
			.Cols(5).Text = .FormatDec(grossBill, 2)
		End With
		dos.ToSummaryBand(t_rwHeading)
		' The clone reuses the six-column heading layout. Its cells are refilled with the item
		' count, MRP total, ED total and free-goods MRP total, with the round-off in the last
		' column.
		Dim rwGROSS1 = dos.GetClone(t_rwHeading)
		With rwGROSS1
			.Cols(0).Text = .FormatDec(CDec(NoOfItems), 0)
			.Cols(1).Text = .FormatDec(CDec(grossMRP), 2)
			.Cols(2).Text = .FormatDec(CDec(gross_ED), 2)
			.Cols(3).Text = .FormatDec(CDec(gross_FreeMrp), 2)
			.Cols(4).Text = "R.O.T.(+)"
			.Cols(5).Text = .FormatDec(CDec(nettDisc), 2)
		End With
		dos.ToSummaryBand(rwGROSS1)
		Dim rwGROSS2 = dos.GetClone(t_rwHeading)
		With rwGROSS2
			.Cols(0).Text = ""
			.Cols(1).Text = ""
			.Cols(2).Text = ""
			.Cols(3).Text = ""
			.Cols(4).Text = "Discount(-)"
			.Cols(5).Text = .FormatDec(CDec(cd), 2)
		End With
		dos.ToSummaryBand(rwGROSS2)
		dos.ToSummaryBand(dos.GetLine(0, eHoriAlign.Left))
		Dim BottomS1a = dos.GetNew
		With BottomS1a
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols(0).SetColumnAttribs(58, False, 1)
			.Cols(1).SetColumnAttribs(27, True, 1)
			.Cols(2).SetColumnAttribs(10, True, 1)
			' The left column spells out debit in words, and the right columns show "NET" and the
			' same amount as a figure. Both come from dr_amt of the master row.
			.Cols(0).Text = .NumSpell(CDec(Val(debit)))
			.Cols(1).Text = "NET"
			.Cols(2).Text = .FormatDec(debit, 2)
		End With
		dos.ToSummaryBand(BottomS1a)
		' The copy is used with all three texts blanked, which adds an empty spacer row before the
		' signing line.
		Dim rwEmp = dos.GetClone(BottomS1a)
		With rwEmp
			.Cols(0).Text = ""
			.Cols(1).Text = ""
			.Cols(2).Text = ""
		End With
		dos.ToSummaryBand(rwEmp)
		Dim BottomS1 = dos.GetNew
		With BottomS1
			.Cols.Add(.GetNew)
			.Cols.Add(.GetNew)
			.Cols(0).SetColumnAttribs(60, True, 1)
			.Cols(1).SetColumnAttribs(20, True, 1)
			.Cols(0).Text = "For " & BusinessData.Options.Company.Name
			.Cols(1).Text = "E & O.E."
		End With
		dos.ToSummaryBand(BottomS1)
		' TableStop comes after every ToTable, ToRepeat and ToSummaryBand call, so all rows and
		' summary rows are already queued when the table is closed.
		dos.TableStop()
	End Sub
#End Region

End Class
End Namespace
