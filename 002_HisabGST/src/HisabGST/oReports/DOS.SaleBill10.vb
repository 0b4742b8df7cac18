' Builds a printable sale invoice for one journal as a fixed-width text table, with the company
' and patient heading, one line per stock item and a block of totals. Master and transaction
' figures come from the current rows of the supplied binding sources, and item totals, discounts
' and the last payment come from direct SQL queries on the same journal or account. Rows are
' tDosTbl objects cloned from one template, given column widths and text, then sent to the table
' or its summary band in print order. Several row objects are reused, so each one's text is set
' again before it is sent. TableStop is the final call.
Option Explicit On
Imports System.Drawing.Printing
Imports HisabSys
Imports HisabSys.Reports
Imports HisabGstES
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Imports DevExpress.XtraPrinting
Imports DevExpress
Imports DevExpress.Utils
Namespace HisabGST.oReports
Partial Public Class DOS
    ''' <summary>
    ''' Unlike BsMaster and BsTran, BsItemLedger is used without a Nothing check: it must have a
    ''' current row and a DataSource with a Rows collection. When BsTran has rows, BsMaster must
    ''' also have a current row, because the reference and last-payment lookups read it.
    ''' </summary>
    Sub SaleBill10(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
        Try

            Dim gReportStatus As eRepoStatus = eRepoStatus.NA

            ' Page settings use the HisabBill paper and turn off automatic page numbers, so the
            ' prefix and alignment set here do not print while SwithOn stays False.
            Dim gRepoPgSetting As New tPgSettings
            With gRepoPgSetting
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.TopCenter

                End With

            End With


            ' The journal ID, passed as text, is the report's identifier; every row below is added
            ' through this object.
            Dim _oRpt As New DosTable(journalID.ToString, gRepoPgSetting, eDotPitch.CPI12, 0, 0)


            With _oRpt
                .ShowMarginBoundsInPreview = True
                ' Every heading and title row is cloned from this blank template, so they all
                ' start from the same defaults before their own columns and attributes are set.
                Dim oTblRowTemplate As tDosTbl = .GetNew
                oTblRowTemplate.Text = "Row Template"
                '-------------------------------
                Dim oTitle As tDosTbl = .GetClone(oTblRowTemplate, "    TAX INVOICE", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)

                With oTitle
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Bold
                    .SkipFullCompress = True
                End With

                '--------------------------------------------
                ''Master Info
                Dim vDrAmt As Decimal = 0
                Dim vInvNo As String = ""
                Dim vInvDt As String = ""
                Dim dueDt As String = ""
                Dim dueDays As Integer = 0
                ' dueDays is the credit account's N1, added as days to the journal date to give
                ' dueDt. It is read only when a current master row exists; a null N1 gives 0.

                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        dueDays = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & BsMaster.Current!CrAccID.ToString)))
                        ' dr_amt is printed later as the Taxable figure in the totals block.
                        vDrAmt = BsMaster.Current!dr_amt
                        vInvNo = BsMaster.Current!voucher_id
                        vInvDt = .Tools.DateAny(BsMaster.Current!journal_dt)
                        dueDt = .Tools.DateAny(DateAdd(DateInterval.Day, dueDays, BsMaster.Current!journal_dt))
                    End If

                End If
                ''Tran Info
                Dim vOtherState As Boolean = False
                Dim vRegNo As String = ""
                Dim vCredNote As String = ""

                Dim vGrossAmt As Decimal = 0
                Dim vAddAmt As Decimal = 0
                Dim vLessAmt As Decimal = 0
                Dim vRoundQffAmt As Decimal = 0

                Dim vPatName As String = ""
                Dim vPatAddress As String = ""

                '' Other Info
                Dim totCount As Integer = 0
                Dim totMRP As Decimal = 0
                Dim totTrade As Decimal = 0
                Dim totED As Decimal = 0
                Dim totFree As Decimal = 0
                Dim totDisc As Decimal = 0
                Dim totTradeDisc As Decimal = 0
                Dim totTotDisc As Decimal = 0
                Dim totTrDisc As Decimal = 0

                Dim totNet As Decimal = 0

                vOtherState = BsItemLedger.Current!OtherState
                vRegNo = BsItemLedger.Current!RegNo.ToString

                ' The aggregate has no GROUP BY, so it returns exactly one row and the loop reads
                ' it once. The SUMs must be non-null to fit the Decimal variables, so the journal
                ' needs at least one itemtran row. Example for totMRP: mrpall 120, totqty 20 and
                ' ConversionRatio 10 give 240. The TaxAmt sum goes into totTrDisc.
                Dim vz As String = "SELECT COUNT(ItemTran.ItemID) as totCount,SUM((mrpall*totqty)/ConversionRatio) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax " &
                                    "FROM itemtran left outer join ItemsList on ItemTran.ItemID=ItemsList.hID WHERE journalID = " & journalID.ToString

                Using odtr As SqlDataReader = DataMaster.oSQL.Run.Reader(vz, eConnString.BussinessOrData)
                    If odtr.HasRows Then
                        Do While odtr.Read()

                            totCount = odtr("totCount")
                            totMRP = odtr("totMRP")
                            totNet = odtr("totAmount")
                            totTrade = odtr("totTrade")
                            totED = odtr("totED")
                            totFree = odtr("totFree")
                            totTrDisc = odtr("totTax")
                        Loop
                    End If
                End Using


                ' Each discount is a percentage of the bill rate less EDamt, times the quantity.
                ' Example: idiscPercent 10, billRate 110, EDamt 10 and qty 3 give 10 × 100 × 3 ×
                ' 0.01 = 30.
                totDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totTradeDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                totTotDisc = totDisc + totTradeDisc

                Dim AddDescr As String = "Add"
                Dim LessDescr As String = "Less"
                Dim AdjDescr As String = ""

                Dim vPrevPayAmt As Decimal
                Dim vPrevPayDt As Date
                Dim vPrevPayRemarks As String
                Dim vRefBy As String
                Dim vRefBy1 As String
                vRefBy1 = ""
                vRefBy = ""
                Dim vTotAdjAmt As Decimal = 0
                vPrevPayDt = Now
                vPrevPayAmt = 0
                vPrevPayRemarks = ""

                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        ' These figures stay at zero, and the patient name and address stay empty,
                        ' when BsTran is missing or has no rows.
                        vGrossAmt = BsTran.Current!GrossAmt
                        vAddAmt = BsTran.Current!AddAmt
                        vLessAmt = BsTran.Current!LessAmt
                        vRoundQffAmt = BsTran.Current!RoundOffAmt
                        vPatName = BsTran.Current!T1
                        vPatAddress = BsTran.Current!T11


                        ' The description text is trimmed and joined after the fixed prefix, so a
                        ' blank AddDescription prints as "Add " on the totals line.
                        AddDescr = "Add " & BsTran.Current!AddDescription.ToString.Trim
                        LessDescr = "Less " & BsTran.Current!LessDescription.ToString.Trim
                        AdjDescr = BsTran.Current!AdjDescription.ToString.Trim
                        AddDescr = IIf(AddDescr.Length > 0, AddDescr, "Add")
                        LessDescr = IIf(LessDescr.Length > 0, LessDescr, "Less")
                        ' A blank adjustment description falls back to "Adjustment", which labels
                        ' the adjustment amount in the round-off row.
                        AdjDescr = IIf(AdjDescr.Length > 0, AdjDescr, "Adjustment")

                        vTotAdjAmt = BsTran.Current!AdjAmt
                        ' vRefBy comes from the journal remarks and vRefBy1 from the item ledger's
                        ' RouteName; the reference line below prefers vRefBy.
                        vRefBy1 = BsItemLedger.Current!RouteName
                        vRefBy = BsMaster.Current!journal_remarks

                        ' This finds the most recent Receive or Journal entry for the same credit
                        ' account, ordered by journal_dt. Without a match, the previous amount
                        ' stays 0, which later turns off the last-payment text.
                        Using odt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current!CrAccID.ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            If odt.Rows.Count > 0 Then
                                vPrevPayDt = CDate(odt.Rows(0)("journal_dt").ToString)

                                vPrevPayAmt = Val(odt.Rows(0)("dr_amt").ToString)
                                vPrevPayRemarks = odt.Rows(0)("journal_remarks").ToString
                            End If
                        End Using

                    End If
                End If
                Dim gstn As String = ""
                gstn = BsItemLedger.Current!CrAcGSTN.ToString

                ' Two-column title row: company name on the left, memo number and date on the
                ' right. The widths 45 + 50 make 95, the same line width every other row below
                ' uses.
                Dim oTitle2 As tDosTbl = .GetClone(oTblRowTemplate, "TITLE2", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                Dim oTitle22 As tDosTbl = .GetClone(oTblRowTemplate)
                Dim oTitle23 As tDosTbl = .GetClone(oTblRowTemplate)

                With oTitle2
                    .Cols.Add(oTitle22)
                    .Cols.Add(oTitle23)

                    .Cols(0).SetColumnAttribs(45, False, 1)
                    .Cols(1).SetColumnAttribs(50, False, 1)
                    .Cols(0).EscCode = eEscPrint.Bold
                    .Cols(1).EscCode = eEscPrint.Bold
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = HisabSys.BusinessData.Options.Company.Name
                    .Cols(1).Text = "Memo No: " & vInvNo & " Date:" & vInvDt
                End With

                Dim oTitle3 As tDosTbl = .GetClone(oTblRowTemplate, "TITLE3", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                Dim oTitle32 As tDosTbl = .GetClone(oTblRowTemplate)
                Dim oTitle33 As tDosTbl = .GetClone(oTblRowTemplate)

                With oTitle3
                    .Cols.Add(oTitle32)
                    .Cols.Add(oTitle33)

                    .Cols(0).SetColumnAttribs(45, False, 1)
                    .Cols(1).SetColumnAttribs(50, False, 1)
                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Patient : " & vPatName
                End With

                ' Cloning oTitle3 copies its two columns and widths, so only the text needs
                ' changing here and for oTitle5.
                Dim oTitle4 As tDosTbl = .GetClone(oTitle3, "TITLE4", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With oTitle4
                    .Cols(0).Text = HisabSys.BusinessData.Options.Company.Address2

                    .Cols(1).Text = "Address : " & vPatAddress
                End With


                Dim oTitle5 As tDosTbl = .GetClone(oTitle3, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                ' The GSTN part is added only when the company tin has text; the DL number is
                ' always printed.
                If Len(HisabSys.BusinessData.Options.Company.tin) > 0 Then
                    oTitle5.Cols(0).Text = "GSTN-" & HisabSys.BusinessData.Options.Company.tin.Trim & "  DL-" & HisabSys.BusinessData.Options.Company.dl_no
                Else
                    oTitle5.Cols(0).Text = "DL-" & HisabSys.BusinessData.Options.Company.dl_no
                End If
                ' The journal remarks are used when present; otherwise the route name fills the
                ' reference.
                If Len(vRefBy) > 0 Then
                    oTitle5.Cols(1).Text = "Ref. by. Dr. " & vRefBy
                Else
                    oTitle5.Cols(1).Text = "Ref. by. Dr. " & vRefBy1
                End If

                ' The title rows are sent first and in this order, which fixes their order on the
                ' printout.
                .ToTable(oTitle)
                .ToTable(oTitle2)
                .ToTable(oTitle3)
                .ToTable(oTitle4)
                .ToTable(oTitle5)
                '---------------------------------------------------

                '----------------------
                Dim pQty As String = "Qty"
                Dim pName As String = " Description & Pack"
                Dim pHSN As String = "HSN"
                Dim pMFG As String = "MFG"
                Dim pBatch As String = "Batch"
                Dim pExpiry As String = "Exp"
                Dim pMRP As String = "MRP"
                Dim pRate As String = "Rate"
                Dim pDiscA As String = "Disc%"
                Dim pTaxA As String = "GST%"
                Dim pValue As String = "Amount"
                Dim oLine As tDosTbl = .GetLine(0, eHoriAlign.Left)
                '        '-------------------------------------
                Dim oTblItem As tDosTbl = .GetClone(oTblRowTemplate)
                With oTblItem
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
                    ' The eleven configured widths add up to 7 + 21 + 5 + 5 + 12 + 6 + 8 + 8 + 7 +
                    ' 7 + 9 = 95. If one width changes, adjust another so the total stays 95.
                    .Cols(0).SetColumnAttribs(7, True, 1)
                    .Cols(1).SetColumnAttribs(21, False, 1)
                    .Cols(2).SetColumnAttribs(5, False, 1)
                    .Cols(3).SetColumnAttribs(5, False, 1)
                    .Cols(4).SetColumnAttribs(12, False, 1)
                    .Cols(5).SetColumnAttribs(6, False, 1)
                    .Cols(6).SetColumnAttribs(8, True, 1)
                    .Cols(7).SetColumnAttribs(8, True, 1)
                    .Cols(8).SetColumnAttribs(7, True, 1)
                    .Cols(9).SetColumnAttribs(7, True, 1)
                    .Cols(10).SetColumnAttribs(9, True, 1)

                    .Cols(0).Text = pQty
                    .Cols(1).Text = pName
                    .Cols(2).Text = pHSN
                    .Cols(3).Text = pMFG
                    .Cols(4).Text = pBatch
                    .Cols(5).Text = pExpiry
                    .Cols(6).Text = pMRP
                    .Cols(7).Text = pRate
                    .Cols(8).Text = pDiscA
                    .Cols(9).Text = pTaxA
                    .Cols(10).Text = pValue
                End With

                .ToTable(oLine)
                .ToTable(oTblItem)
                .ToTable(oLine)

                ' oTitle5, the GSTN/DL and reference row, is the only title row left out of this
                ' ToRepeat list.
                .ToRepeat(oTitle)
                .ToRepeat(oTitle2)
                .ToRepeat(oTitle3)
                .ToRepeat(oTitle4)
                .ToRepeat(oLine)
                .ToRepeat(oTblItem)
                .ToRepeat(oLine)
                '''''---------------------------------------
                Dim autoSerial As Integer = 0
                ' oTblItem, the heading row object, is reused for each item: its eleven column
                ' texts are overwritten and it is sent once per DataRow.
                For Each dr As DataRow In BsItemLedger.DataSource.Rows

                    pQty = .Tools.FormatDec(dr!qty, 0)
                    ' Names longer than 19 characters are cut to their first 19 and prefixed with
                    ' a space. A 25-character name becomes 20 characters, which fits the 21-wide
                    ' column.
                    If Len(dr!nm.ToString) > 19 Then
                        pName = " " & dr!nm.ToString.Substring(0, 19)
                    Else
                        pName = " " & dr!nm.ToString
                    End If
                    If dr!hsn.ToString.Trim = "" Then
                        pHSN = ""
                    Else
                        pHSN = dr!hsn.ToString.Trim
                    End If

                    If Len(dr!MFG.ToString) > 4 Then
                        pMFG = dr!MFG.ToString.Substring(0, 4)
                    Else
                        pMFG = dr!MFG.ToString
                    End If

                    ' Only the rightmost 11 characters of the batch are kept. A 15-character batch
                    ' "ABC123456789012" prints as "23456789012".
                    pBatch = Microsoft.VisualBasic.Strings.Right(dr!mybatch.ToString, 11)

                    ' An empty expdt gives a blank expiry; otherwise the date is shown as
                    ' month/two-digit year.
                    If dr!expdt.ToString <> "" Then
                        pExpiry = CDate(dr!expdt).ToString("MM/yy")
                    Else
                        pExpiry = ""
                    End If


                    pMRP = .Tools.FormatDec(dr!mrpall, 2)

                    pRate = .Tools.FormatDec(dr!billrate, 2)
                    ' The item discount percentage is negated for display, so a 5 percent discount
                    ' prints as a negative figure.
                    pDiscA = .Tools.FormatDec(dr!idiscPercent * -1, 1)

                    ' A zero or negative tax percentage prints as the literal "0" instead of a
                    ' formatted number.
                    If dr!taxpercent > 0 Then
                        pTaxA = .Tools.FormatDec(dr!taxpercent, 1)
                    Else
                        pTaxA = "0"
                    End If
                    pValue = .Tools.FormatDec(dr!NetAmt, 2)


                    ' Both branches are needed because the row object is reused. Without the
                    ' Normal branch, a bold item would leave later items bold as well.
                    If Len(dr!remarks.ToString.Trim) > 0 Then
                        oTblItem.Cols(1).EscCode = eEscPrint.Bold
                        oTblItem.Cols(6).EscCode = eEscPrint.Bold
                    Else
                        oTblItem.Cols(1).EscCode = eEscPrint.Normal
                        oTblItem.Cols(6).EscCode = eEscPrint.Normal
                    End If

                    With oTblItem
                        .Cols(0).Text = pQty
                        .Cols(1).Text = pName
                        .Cols(2).Text = pHSN
                        .Cols(3).Text = pMFG
                        .Cols(4).Text = pBatch
                        .Cols(5).Text = pExpiry
                        .Cols(6).Text = pMRP
                        .Cols(7).Text = pRate
                        .Cols(8).Text = pDiscA
                        .Cols(9).Text = pTaxA
                        .Cols(10).Text = pValue
                    End With

                    .ToTable(oTblItem)
                Next

                ''''-------------------------------
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                ' The first pass of oTable1 is the heading row of the totals block. Its last
                ' column already carries totNet, the sum of NetAmt, against the "Amount" label.
                Dim oTable1 As tDosTbl = .GetNew
                With oTable1
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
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
                    .Cols(4).SetColumnAttribs(10, True, 1)
                    .Cols(5).SetColumnAttribs(10, True, 1)
                    .Cols(6).SetColumnAttribs(25, True, 1)
                    .Cols(7).SetColumnAttribs(10, True, 1)

                    .Cols(0).Text = "TotalItem"
                    .Cols(1).Text = "Taxable"
                    .Cols(2).Text = "CGST"
                    .Cols(3).Text = "SGST"
                    .Cols(4).Text = "GST"
                    .Cols(5).Text = "Tot MRP"
                    .Cols(6).Text = "Amount"
                    .Cols(7).Text = .FormatDec(totNet, 2)
                End With
                .ToSummaryBand(oTable1)

                ' The same oTable1 object is filled again with the figures and sent a second time,
                ' so its column layout matches the heading row above.
                With oTable1
                    .Cols(0).Text = .FormatDec(totCount, 0)
                    .Cols(1).Text = .FormatDec(vDrAmt, 2)
                    ' The summed TaxAmt is split evenly into CGST and SGST, with the whole in GST.
                    ' Example: 36.50 gives 18.25, 18.25 and 36.50. A zero total leaves all three
                    ' blank.
                    If totTrDisc = 0 Then
                        .Cols(2).Text = ""
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    Else
                        .Cols(2).Text = .FormatDec(totTrDisc / 2, 2)
                        .Cols(3).Text = .FormatDec(totTrDisc / 2, 2)
                        .Cols(4).Text = .FormatDec(totTrDisc, 2)
                    End If

                    .Cols(5).Text = .FormatDec(totMRP, 2)
                    .Cols(6).Text = AddDescr
                    .Cols(7).Text = .FormatDec(vAddAmt, 2)
                End With
                .ToSummaryBand(oTable1)

                ''DISC

                Dim oTable2 As tDosTbl = .GetNew
                With oTable2
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(20, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(20, True, 1)
                    .Cols(3).SetColumnAttribs(10, True, 1)
                    .Cols(4).SetColumnAttribs(25, True, 1)
                    .Cols(5).SetColumnAttribs(10, True, 1)
                    .Cols(0).Text = "Discount"
                    ' Discount here is total MRP minus the transaction's gross amount. Example:
                    ' totMRP 1200 and GrossAmt 1080 print 120.00.
                    .Cols(1).Text = .FormatDec(totMRP - vGrossAmt, 2)
                    .Cols(2).Text = "Free"
                    .Cols(3).Text = .FormatDec(totFree, 2)
                    .Cols(4).Text = LessDescr
                    .Cols(5).Text = .FormatDec(vLessAmt, 2)

                End With
                .ToSummaryBand(oTable2)

                ''''round
                Dim oTable3 As tDosTbl = .GetNew
                With oTable3
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    ' The round-off row pairs the adjustment description and amount with the
                    ' RoundOffAmt. Its widths 50 + 10 + 25 + 10 also make 95.
                    .Cols(0).SetColumnAttribs(50, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(25, True, 1)
                    .Cols(3).SetColumnAttribs(10, True, 1)

                    .Cols(0).Text = AdjDescr
                    .Cols(1).Text = .FormatDec(vTotAdjAmt, 2)
                    .Cols(2).Text = "Rounded"
                    .Cols(3).Text = .FormatDec(vRoundQffAmt, 2)
                End With
                .ToSummaryBand(oTable3)
                '''''net

                ''--------------------------------
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                Dim oTable4 As tDosTbl = .GetNew
                With oTable4
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(58, False, 1)
                    .Cols(1).SetColumnAttribs(27, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)

                    ' The NET figure and its spelled-out form both come from GrossAmt, not from
                    ' the NetAmt total.
                    .Cols(0).Text = .NumSpell(Val(vGrossAmt))
                    .Cols(1).Text = "NET"
                    .Cols(2).Text = .FormatDec(vGrossAmt, 2)
                End With
                .ToSummaryBand(oTable4)

                ' Blanking oTable4 and sending it again adds an empty row with the same widths
                ' below the NET row.
                With oTable4
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With
                .ToSummaryBand(oTable4)
                '--------------------------------
                Dim oTable6 As tDosTbl = .GetNew
                With oTable6
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(60, True, 1)
                    .Cols(1).SetColumnAttribs(35, True, 1)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & vRefBy

                    ' A non-empty billRemarks option takes priority. Without one, the last
                    ' payment's amount, date and remarks are added only when that amount is above
                    ' zero.
                    If Len(oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Soldalix EBA" & oOPTION1.billRemarks
                    Else
                        If vPrevPayAmt > 0 Then
                            ' vPrevPayDt defaults to Now but is printed only here, after a matched
                            ' payment has replaced it.
                            .Cols(0).Text = "Soldalix EBA: Last payment received Rs " & vPrevPayAmt.ToString & "  Date : " & vPrevPayDt.ToString("dd-MM-yyyy") & " " & vPrevPayRemarks
                        Else
                            .Cols(0).Text = "Soldalix EBA"
                        End If
                    End If

                    .Cols(1).Text = "For " & HisabSys.BusinessData.Options.Company.Name
                End With
                .ToSummaryBand(oTable6)


                ' oTable7 is sent with both columns empty, giving a blank closing row after the
                ' signature line.
                Dim oTable7 As tDosTbl = .GetNew
                With oTable7
                    .Cols.Add(.GetNew)
                    .Cols.Add(.GetNew)

                    .Cols(0).SetColumnAttribs(55, True, 1)
                    .Cols(1).SetColumnAttribs(40, True, 1)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With
                .ToSummaryBand(oTable7)

                ' TableStop follows every ToTable, ToRepeat and ToSummaryBand call.
                .TableStop()
            End With


        Catch ex As Exception
            ' Any exception in the queries, conversions or row building reaches this handler, so
            ' the rest of the report, including TableStop, is skipped and the error is shown
            ' instead.
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

End Class
End Namespace
