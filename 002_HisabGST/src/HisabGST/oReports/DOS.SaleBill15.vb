' Prints one GST sale bill as a fixed-width text table built with DosTable. It has a header with
' company and party details, a 13-column item grid and a summary band with totals, tax split,
' adjustments, the amount in words, and balance or payment remarks. Data comes from the three
' binding sources passed in and from direct SQL queries on itemtran, accDetails, journal and
' AccLedgerList. Header rows go out through ToTable and are also registered with ToRepeat, item
' rows go through ToTable, closing rows go through ToSummaryBand, and TableStop comes last. Any
' exception is caught and shown, not rethrown.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabGST.HisabError
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports HisabSys.Reports
Namespace HisabGST.oReports
Partial Public Class DOS

#Region "Sale 15 Version Gst Bill"
    ''' <summary>
    ''' journalID names the DosTable and filters every itemtran query. BsMaster's current row gives
    ''' the credit account, voucher number, date, amount and remarks. BsTran's current row gives the
    ''' bill totals and captions. BsItemLedger's current row gives party details, and all rows of
    ''' its DataSource become the item lines.
    ''' </summary>
    Public Sub SaleBill15(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, BsItemLedger As BindingSource)
        Try

            Dim PrintStatus As eRepoStatus = eRepoStatus.NA


            ' The paper is the HisabBill size and the margins are 0, 20, 20, 20. SwithOn is False,
            ' so page numbering is off even though a prefix and alignment are set.
            Dim pgSettings As New tPgSettings
            With pgSettings
                .SetPaper(.Papers.HisabBill)
                .SetMargins(0, 20, 20, 20)
                With .AutoPgNo
                    .SwithOn = False
                    .Prefix = "Page - "
                    .Align = eAutoPgnoAlign.BottomRight
                End With
            End With

            ' The table is named after the journal ID and printed at 12 characters per inch.
            Dim oDOS As New DosTable(journalID.ToString(), pgSettings, eDotPitch.CPI12, 0, 0)
            With oDOS

                .ShowMarginBoundsInPreview = True 'Set to hide/show the margin bounds in Print Preview



                ' TemplateRow is only a base for GetClone. Every header row and most header
                ' columns start as copies of it, and their text is replaced before they are
                ' printed.
                Dim TemplateRow As tDosTbl = .GetNew()
                TemplateRow.Text = "Row Template"

                Dim TableOrginTitle As tDosTbl
                ' The clone is made left-aligned and Normal, and the With block then changes it to
                ' centred bold text.
                TableOrginTitle = .GetClone(TemplateRow, " TAX INVOICE ", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With TableOrginTitle
                    .Align = eHoriAlign.Center
                    .EscCode = eEscPrint.Bold
                    .SkipFullCompress = True
                End With

                Dim hasCashDisc As Boolean = False
                Dim CashDisc As Decimal = 0
                Dim memoNo As String = ""
                Dim memoDate As String = ""
                Dim CashDiscToDt As String = ""
                Dim CashDiscDay As Integer = 0

                ' The number of cash-discount days comes from N1 of the credit account's
                ' accDetails row. Convert.ToString turns NULL into an empty string and Val turns
                ' that into 0, so a missing value makes the due date equal to the memo date.
                CashDiscDay = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & CLng(BsMaster.Current("CrAccID")).ToString())))

                If BsMaster IsNot Nothing Then
                    If BsMaster.Count > 0 Then
                        ' The voucher's dr_amt is held in CashDisc and later printed in the
                        ' summary under the "Taxable" heading.
                        CashDisc = CType(BsMaster.Current("dr_amt"), Decimal)
                        memoNo = BsMaster.Current("voucher_id")
                        memoDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                        ' The due date is journal_dt plus CashDiscDay days. For example, a journal
                        ' dated the 10th with N1 = 15 prints a due date on the 25th of the same
                        ' month.
                        CashDiscToDt = .Tools.DateAny(DateAdd(DateInterval.Day, CashDiscDay, BsMaster.Current("journal_dt")))
                    End If
                End If

                Dim line1 As String = ""
                Dim line2 As String = ""
                Dim GrossAmt As Decimal = Nothing
                Dim AddAmt As Decimal = Nothing
                Dim LessAmt As Decimal = Nothing
                Dim RoundOffAmt As Decimal = Nothing
                Dim RouteName As String = ""
                Dim PartyAlias As String = ""
                Dim totCount As Integer = 0
                Dim totMRP As Decimal = Nothing
                Dim totTrade As Decimal = Nothing
                Dim TotED As Decimal = Nothing
                Dim totFree As Decimal = Nothing
                Dim TradeDiscAmt As Decimal = Nothing
                Dim CDiscAmt As Decimal = Nothing
                Dim totDiscAmt As Decimal = Nothing
                Dim totTax As Decimal = Nothing
                Dim totNETAmt As Decimal = Nothing


                ' OtherState chooses the tax layout in the summary. False prints CGST, SGST and
                ' GST, and True prints a single IGST figure. RegNo is kept in line1 and printed
                ' after "DL:" on the party side.
                hasCashDisc = CType(BsItemLedger.Current("OtherState"), Boolean)
                line1 = BsItemLedger.Current("RegNo").ToString()

                ' The query returns one aggregate row for the journal. totMRP is MRP times totqty,
                ' totTrade is billRate times qty, totFree is the MRP value of the free quantity,
                ' and totAmount and totTax are the sums of NetAmt and TaxAmt.
                Dim sSQLitem As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran WHERE journalID = " & journalID.ToString()
                Using reader As SqlDataReader = DataMaster.oSQL.Run.Reader(sSQLitem, eConnString.BussinessOrData)
                    If reader.HasRows Then
                        Do While reader.Read()

                            totCount = CType(reader("totCount"), Integer)
                            totMRP = CType(reader("totMRP"), Decimal)
                            totNETAmt = CType(reader("totAmount"), Decimal)
                            totTrade = CType(reader("totTrade"), Decimal)
                            TotED = CType(reader("totED"), Decimal)
                            totFree = CType(reader("totFree"), Decimal)
                            totTax = CType(reader("totTax"), Decimal)

                        Loop
                    End If
                End Using



                ' Both discounts are taken as a percentage of the rate without EDamt, times qty.
                ' For example, 10 percent with billRate 105, EDamt 5 and qty 2 gives 10 × 100 × 2
                ' × 0.01 = 20. The two results are added into totDiscAmt, which prints negated.
                TradeDiscAmt = CType(DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString()), Decimal)
                CDiscAmt = CType(DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString()), Decimal)
                totDiscAmt = TradeDiscAmt + CDiscAmt

                'Bill particulars
                Dim addCaption As String = "Add"
                ' These defaults stay in force when BsTran is Nothing or empty. The captions stay
                ' "Add" and "Less", the amounts stay zero, remarks stays blank and lastPaymentdt
                ' stays the current time.
                Dim lessCaption As String = "Less"
                Dim AdjCaption As String = ""
                Dim LedgerRoute As String = ""
                Dim remarks As String = ""
                Dim lastBillAdjustment As Decimal = Nothing
                Dim lastPaymentdt As Date = Now()
                Dim lastPaymentAmount As Decimal = Nothing
                Dim lastPaymentRemarks As String = ""
                If BsTran IsNot Nothing Then
                    If BsTran.Count > 0 Then
                        GrossAmt = CType(BsTran.Current("GrossAmt"), Decimal)
                        AddAmt = CType(BsTran.Current("AddAmt"), Decimal)
                        LessAmt = CType(BsTran.Current("LessAmt"), Decimal)
                        RoundOffAmt = CType(BsTran.Current("RoundOffAmt"), Decimal)
                        ' The customer line uses BsTran's T1 as the customer name, and T11 is
                        ' printed after "Address :".
                        RouteName = CType(BsTran.Current("T1"), String)
                        PartyAlias = CType(BsTran.Current("T11"), String)
                        addCaption = "Add " & BsTran.Current("AddDescription").ToString.Trim
                        lessCaption = "Less " & BsTran.Current("LessDescription").ToString.Trim
                        AdjCaption = BsTran.Current("AdjDescription").ToString.Trim

                        addCaption = IIf(addCaption.Length > 0, addCaption, "Add")
                        lessCaption = IIf(lessCaption.Length > 0, lessCaption, "Less")
                        ' AdjCaption becomes "Adjustment" when the trimmed AdjDescription is
                        ' empty.
                        AdjCaption = IIf(AdjCaption.Length > 0, AdjCaption, "Adjustment")
                        lastBillAdjustment = CType(BsTran.Current("AdjAmt"), Decimal)

                        ' LedgerRoute and remarks are only read inside this block, so they stay
                        ' blank whenever BsTran has no rows.
                        LedgerRoute = BsItemLedger.Current("RouteName")
                        remarks = BsMaster.Current("journal_remarks")

                        'Getting last payement info 
                        'for receive/previous receive
                        Using dt As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks " & _
                                                               "from journal where CrAccID=" & CLng(BsMaster.Current("CrAccID")).ToString() & " and " & _
                                                               "(entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                            ' The query above takes the newest journal entry for the same credit
                            ' account whose entryScreen is Receive or Journal, ordered by
                            ' journal_dt. Without such a row, lastPaymentAmount stays 0 and the
                            ' footer shows no payment text.
                            If dt.Rows.Count > 0 Then
                                lastPaymentdt = dt.Rows(0)("journal_dt").ToString()
                                ' Val turns a blank or non-numeric dr_amt into 0, which also hides
                                ' the payment text later.
                                lastPaymentAmount = Val(dt.Rows(0)("dr_amt").ToString())
                                lastPaymentRemarks = dt.Rows(0)("journal_remarks").ToString()
                            End If
                        End Using


                    End If
                End If


                Dim PartyGSTN As String = ""
                ' CrAcGSTN holds either a GSTIN or a PAN. The label printed on the TITLE5 row is
                ' chosen from its trimmed length.
                PartyGSTN = BsItemLedger.Current("CrAcGSTN").ToString()


                'Rows
                Dim R1 As tDosTbl = .GetClone(TemplateRow, "TITLE2", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                Dim R2 As tDosTbl = .GetClone(TemplateRow)
                Dim R3 As tDosTbl = .GetClone(TemplateRow)
                With R1
                    .Cols.Add(R2)
                    .Cols.Add(R3)
                    .Cols(0).SetColumnAttribs(35, False, 1)
                    .Cols(1).SetColumnAttribs(60, False, 1)
                    .Cols(0).EscCode = eEscPrint.Italics
                    .Cols(1).EscCode = eEscPrint.Italics
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(1).Align = eHoriAlign.Right
                    .Cols(0).Text = BusinessData.Options.Company.Name
                    .Cols(1).Text = "Memo No: " & memoNo & " Date:" & memoDate & " [Due:" & CashDiscToDt & "]"
                End With

                'Address
                Dim R11 As tDosTbl = .GetClone(TemplateRow, "TITLE3", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                Dim R12 As tDosTbl = .GetClone(TemplateRow)
                Dim R13 As tDosTbl = .GetClone(TemplateRow)
                With R11
                    .Cols.Add(R12)
                    .Cols.Add(R13)
                    .Cols(0).SetColumnAttribs(45, False, 1)
                    .Cols(1).SetColumnAttribs(50, False, 1)
                    .Cols(0).EscCode = eEscPrint.Normal
                    .Cols(1).EscCode = eEscPrint.Normal
                    .Cols(1).Align = eHoriAlign.Left
                    .Cols(0).Text = BusinessData.Options.Company.Address1
                    .Cols(1).Text = "Customer: " & RouteName & " [" & LedgerRoute & "]"
                End With

                'Address
                Dim R14 As tDosTbl = .GetClone(R11, "TITLE4", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With R14
                    .Cols(0).Text = BusinessData.Options.Company.Address2
                    .Cols(1).Text = "Address : " & PartyAlias
                End With

                'Address
                Dim R15 As tDosTbl = .GetClone(R11, "TITLE5", eHoriAlign.Left, eEscPrint.Normal, eStrngCase.Normal, 0)
                With R15
                    .Cols(0).Text = BusinessData.Options.Company.tin & "  DL: " & BusinessData.Options.Company.dl_no
                    ' A trimmed length of 15 is labelled GSTN and a length of 10 is labelled PAN.
                    ' Any other length, including blank, prints "GSTN: N/A", but the DL number
                    ' still follows.
                    If Len(PartyGSTN.ToString.Trim()) = 15 Then
                        .Cols(1).Text = "GSTN: " & PartyGSTN & "  DL: " & line1
                    ElseIf Len(PartyGSTN.ToString.Trim()) = 10 Then
                        .Cols(1).Text = "PAN : " & PartyGSTN & "  DL: " & line1
                    Else
                        .Cols(1).Text = "GSTN: N/A" & "  DL: " & line1
                    End If
                End With


                ' The body opens with the title, then the company and party rows, in the order
                ' they appear on paper.
                .ToTable(TableOrginTitle)

                .ToTable(R1)
                .ToTable(R11)
                .ToTable(R14)
                .ToTable(R15)

                Dim sqtyT, sFRT, sDescriptionT, sMFGT, sExpiryT, sBatchT, sHSNT, sMRPT, sRateT, sDiscPerT, sGstPerT, sNettRateT, sNettAmtT As String
                sqtyT = "Qty"
                sFRT = "Fr."
                sDescriptionT = "Description & Pack"
                sMFGT = "MFG"
                sExpiryT = "Exp"
                sBatchT = "Batch"
                sHSNT = "HSN"
                sMRPT = "MRP"
                sRateT = "Rate"
                sDiscPerT = "DISC"
                sGstPerT = "GST"
                sNettRateT = "Nett"
                sNettAmtT = "Amount"

                ' lnTopBuyer is a single line row. It is queued before and after the column
                ' headings so that the headings sit between two rules.
                Dim lnTopBuyer As tDosTbl = .GetLine(0, eHoriAlign.Left)
                'RowName2 
                Dim RowName2 As tDosTbl = .GetClone(TemplateRow)
                With RowName2
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())

                    .Cols(0).SetColumnAttribs(6, True, 1)
                    .Cols(1).SetColumnAttribs(5, True, 1)
                    .Cols(2).SetColumnAttribs(17, False, 1)
                    .Cols(3).SetColumnAttribs(4, False, 1)
                    .Cols(4).SetColumnAttribs(6, True, 1)
                    .Cols(5).SetColumnAttribs(8, False, 1)
                    .Cols(6).SetColumnAttribs(8, True, 1)
                    .Cols(7).SetColumnAttribs(8, True, 1)
                    .Cols(8).SetColumnAttribs(7, True, 1)
                    .Cols(9).SetColumnAttribs(5, True, 1)
                    .Cols(10).SetColumnAttribs(4, True, 1)
                    .Cols(11).SetColumnAttribs(7, True, 1)
                    .Cols(12).SetColumnAttribs(8, True, 1)

                    .Cols(0).EscCode = eEscPrint.Compressed
                    .Cols(1).EscCode = eEscPrint.Compressed
                    .Cols(2).EscCode = eEscPrint.Compressed
                    .Cols(3).EscCode = eEscPrint.Compressed
                    .Cols(4).EscCode = eEscPrint.Compressed
                    .Cols(5).EscCode = eEscPrint.Compressed
                    .Cols(6).EscCode = eEscPrint.Compressed
                    .Cols(7).EscCode = eEscPrint.Compressed
                    .Cols(8).EscCode = eEscPrint.Compressed
                    .Cols(9).EscCode = eEscPrint.Compressed
                    .Cols(10).EscCode = eEscPrint.Compressed
                    .Cols(11).EscCode = eEscPrint.Compressed
                    .Cols(12).EscCode = eEscPrint.Compressed
                    .Cols(0).Text = sqtyT
                    .Cols(1).Text = sFRT
                    .Cols(2).Text = sDescriptionT
                    .Cols(3).Text = sMFGT
                    .Cols(4).Text = sExpiryT
                    .Cols(5).Text = sBatchT
                    .Cols(6).Text = sHSNT
                    .Cols(7).Text = sMRPT
                    .Cols(8).Text = sRateT
                    .Cols(9).Text = sDiscPerT
                    .Cols(10).Text = sGstPerT
                    .Cols(11).Text = sNettRateT
                    .Cols(12).Text = sNettAmtT

                End With

                .ToTable(lnTopBuyer)
                .ToTable(RowName2)
                .ToTable(lnTopBuyer)

                ' The rows passed to ToRepeat are the title, R1, R11, R14 and the heading block
                ' with its two rules.
                .ToRepeat(TableOrginTitle)
                .ToRepeat(R1)
                .ToRepeat(R11)
                .ToRepeat(R14)
                .ToRepeat(lnTopBuyer)
                .ToRepeat(RowName2)
                .ToRepeat(lnTopBuyer)

                Dim sqty, sFR, sDescription, sMFG, sExpiry, sBatch, sHSN, sMRP, sRate, sDiscPer, sGstPer, sNettRate, sNettAmt As String

                Dim c As Integer = 0

                ' The loop walks every row of the DataSource table, not just the BindingSource's
                ' current row. Each row is formatted into strings and then queued through
                ' RowName2.
                For Each R As DataRow In BsItemLedger.DataSource.Rows
                    ' When MFG is longer than 4 characters, only its first five are kept. For
                    ' example, "ABCDEFG" prints as "ABCDE".
                    If Len(R("MFG").ToString()) > 4 Then
                        sMFG = R("MFG").ToString().Substring(0, 5)
                    Else
                        sMFG = R("MFG").ToString()
                    End If
                    ' Only the rightmost 11 characters of the batch are printed.
                    sBatch = Microsoft.VisualBasic.Right(R("mybatch").ToString(), 11)

                    ' A non-blank expiry is parsed as a date and printed as month/two-digit year.
                    ' A blank expiry stays blank.
                    If R("expdt").ToString() <> "" Then
                        sExpiry = CDate(R("expdt")).ToString("MM/yy")
                    Else
                        sExpiry = ""
                    End If

                    ' Names over 30 characters are cut to 30. When a drug type is present, the
                    ' name is cut to 26 characters and the first two characters of the type are
                    ' added in brackets, so the text is still 30 characters. Shorter names are
                    ' kept whole, plus the bracketed type when there is one.
                    If Len(R("nm").ToString()) > 30 Then
                        If Len(R("DrugType").ToString().Trim()) > 0 Then
                            sDescription = R("nm").ToString().Substring(0, 26) & "(" & ModuleSystem.Left(R("DrugType").ToString(), 2) & ")"
                        Else
                            sDescription = R("nm").ToString().Substring(0, 30)
                        End If
                    Else
                        If Len(R("DrugType").ToString().Trim()) > 0 Then
                            sDescription = R("nm").ToString() & "(" & ModuleSystem.Left(R("DrugType").ToString(), 2) & ")"
                        Else
                            sDescription = R("nm").ToString()
                        End If
                    End If


                    ' Quantities print with one decimal. The free quantity prints only when it is
                    ' above zero, so the Fr. column is blank otherwise.
                    sqty = .Tools.FormatDec(CType(R("qty"), Decimal), 1)
                    If R("freeqty") > 0 Then
                        sFR = .Tools.FormatDec(CType(R("freeqty"), Decimal), 1)
                    Else
                        sFR = ""
                    End If
                    ' The length check uses the trimmed HSN, but the first eight characters are
                    ' taken from the untrimmed value.
                    If Len(R("hsn").ToString().Trim()) > 8 Then
                        sHSN = R("hsn").ToString().Substring(0, 8)
                    Else
                        sHSN = R("hsn").ToString()
                    End If
                    sMRP = .Tools.FormatDec(CType(R("mrpall"), Decimal), 2)
                    sRate = .Tools.FormatDec(CType(R("billrate"), Decimal), 2)
                    ' The two discount percentages are added and shown as a negative number. For
                    ' example, 5 and 2 print as -7.00.
                    sDiscPer = .Tools.FormatDec(CType((R("tradediscpercent") + R("idiscPercent")) * (-1), Decimal), 2)
                    sGstPer = .Tools.FormatDec(CType(R("taxpercent"), Decimal), 0)
                    ' The net rate spreads NetAmt over paid plus free quantity. For example,
                    ' NetAmt 100 with qty 9 and freeqty 1 gives 10.00. A zero or negative amount
                    ' or total quantity prints "0", which also avoids a division by zero.
                    If (R("NetAmt") > 0 And R("qty") + R("freeqty") > 0) Then
                        sNettRate = .Tools.FormatDec(CType(R("NetAmt") / (R("qty") + R("freeqty")), Decimal), 2)
                    Else
                        sNettRate = "0"
                    End If
                    sNettAmt = .Tools.FormatDec(CType(R("NetAmt"), Decimal), 2)

                    ' All columns are set back to Compressed first. Rows with remarks then switch
                    ' the description and MRP columns to italics, and the Else branch sets them
                    ' back so that style does not carry over to the next item.
                    With RowName2
                        .Cols(0).EscCode = eEscPrint.Compressed
                        .Cols(1).EscCode = eEscPrint.Compressed
                        .Cols(2).EscCode = eEscPrint.Compressed
                        .Cols(3).EscCode = eEscPrint.Compressed
                        .Cols(4).EscCode = eEscPrint.Compressed
                        .Cols(5).EscCode = eEscPrint.Compressed
                        .Cols(6).EscCode = eEscPrint.Compressed
                        .Cols(7).EscCode = eEscPrint.Compressed
                        .Cols(8).EscCode = eEscPrint.Compressed
                        .Cols(9).EscCode = eEscPrint.Compressed
                        .Cols(10).EscCode = eEscPrint.Compressed
                        .Cols(11).EscCode = eEscPrint.Compressed
                        .Cols(12).EscCode = eEscPrint.Compressed
                        If Len(R("remarks").ToString().Trim()) > 0 Then
                            RowName2.Cols(2).EscCode = eEscPrint.Italics
                            RowName2.Cols(7).EscCode = eEscPrint.Italics
                        Else
                            RowName2.Cols(2).EscCode = eEscPrint.Compressed
                            RowName2.Cols(7).EscCode = eEscPrint.Compressed
                        End If
                        .Cols(0).Text = sqty
                        .Cols(1).Text = sFR
                        .Cols(2).Text = sDescription
                        .Cols(3).Text = sMFG
                        .Cols(4).Text = sExpiry
                        .Cols(5).Text = sBatch
                        .Cols(6).Text = sHSN
                        .Cols(7).Text = sMRP
                        .Cols(8).Text = sRate
                        .Cols(9).Text = sDiscPer
                        .Cols(10).Text = sGstPer
                        .Cols(11).Text = sNettRate
                        .Cols(12).Text = sNettAmt
                    End With

                    .ToTable(RowName2)

                Next


                ' The summary band opens with a rule.
                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))
                ' R6 has seven columns with widths 10, 10, 10, 10, 10, 35 and 10, making 95. It is
                ' queued first with the headings and the total net amount.
                Dim R6 As tDosTbl = .GetNew()
                With R6
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols(0).SetColumnAttribs(10, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)
                    .Cols(3).SetColumnAttribs(10, True, 1)
                    .Cols(4).SetColumnAttribs(10, True, 1)
                    .Cols(5).SetColumnAttribs(35, True, 1)
                    .Cols(6).SetColumnAttribs(10, True, 1)
                    .Cols(0).Text = "TotalItem"
                    .Cols(1).Text = "Taxable"
                    ' The heading set must match the values filled in below, so both branches test
                    ' the same hasCashDisc flag.
                    If hasCashDisc = False Then
                        .Cols(2).Text = "CGST"
                        .Cols(3).Text = "SGST"
                        .Cols(4).Text = "GST"
                    Else
                        .Cols(2).Text = "IGST"
                        .Cols(3).Text = ""
                        .Cols(4).Text = ""
                    End If

                    .Cols(5).Text = "Amount"
                    .Cols(6).Text = .FormatDec(totNETAmt, 2)
                End With
                .ToSummaryBand(R6)
                ' E6 refers to the same object as R6. The values written here replace the
                ' headings, and the row is queued a second time as the value line.
                Dim E6 As tDosTbl = R6
                With E6
                    .Cols(0).Text = .FormatDec(totCount, 0)
                    .Cols(1).Text = .FormatDec(CashDisc, 2)
                    If hasCashDisc = False Then
                        ' For CGST and SGST the tax total is split evenly. For example, totTax 180
                        ' prints 90.00, 90.00 and 180.00.
                        .Cols(2).Text = .FormatDec(totTax / 2, 2) 'CGST
                        .Cols(3).Text = .FormatDec(totTax / 2, 2) 'SGST
                        .Cols(4).Text = .FormatDec(totTax, 2) 'GST
                    Else
                        .Cols(2).Text = .FormatDec(totTax, 2) 'IGST
                        .Cols(3).Text = "" 'SGST
                        .Cols(4).Text = "" 'GST
                    End If

                    .Cols(5).Text = addCaption
                    .Cols(6).Text = .FormatDec(AddAmt, 2)
                End With

                .ToSummaryBand(R6)

                ' R7 has widths 20, 10, 10, 10, 10, 25 and 10. It holds the total discount as a
                ' negative number, the free value at MRP, the "Tot MRP" heading and the Less
                ' caption with LessAmt.
                Dim R7 As tDosTbl = .GetNew()
                With R7
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols(0).SetColumnAttribs(20, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)
                    .Cols(3).SetColumnAttribs(10, True, 1)
                    .Cols(4).SetColumnAttribs(10, True, 1)
                    .Cols(5).SetColumnAttribs(25, True, 1)
                    .Cols(6).SetColumnAttribs(10, True, 1)

                    .Cols(0).Text = "Discount"
                    .Cols(1).Text = .FormatDec(totDiscAmt * (-1), 2)
                    .Cols(2).Text = "Free"
                    .Cols(3).Text = .FormatDec(totFree, 2)
                    .Cols(4).Text = "Tot MRP"
                    .Cols(5).Text = lessCaption
                    .Cols(6).Text = .FormatDec(LessAmt, 2)

                End With

                .ToSummaryBand(R7)

                ' lnOne has widths 40, 10, 10, 25 and 10. Its third column covers characters 50 to
                ' 60, which is the same span as R7's "Tot MRP" heading, so totMRP prints directly
                ' under that heading. The adjustment caption and amount and the round-off amount
                ' share the same row.
                Dim lnOne As tDosTbl = .GetNew()
                With lnOne
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())

                    .Cols(0).SetColumnAttribs(40, True, 1)
                    .Cols(1).SetColumnAttribs(10, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)
                    .Cols(3).SetColumnAttribs(25, True, 1)
                    .Cols(4).SetColumnAttribs(10, True, 1)
                    .Cols(0).Text = AdjCaption
                    .Cols(1).Text = .FormatDec(lastBillAdjustment, 2)
                    .Cols(2).Text = .FormatDec(totMRP, 2)
                    .Cols(3).Text = "Rounded"
                    .Cols(4).Text = .FormatDec(RoundOffAmt, 2)


                End With

                .ToSummaryBand(lnOne)

                .ToSummaryBand(.GetLine(0, eHoriAlign.Left))

                ' newR1 has widths 58, 27 and 10. It prints GrossAmt in words on the left and as a
                ' number under "NETT" on the right.
                Dim newR1 As tDosTbl = .GetNew()
                With newR1
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols(0).SetColumnAttribs(58, False, 1)
                    .Cols(1).SetColumnAttribs(27, True, 1)
                    .Cols(2).SetColumnAttribs(10, True, 1)
                    .Cols(0).Text = .NumSpell(CType(Val(GrossAmt), Decimal))
                    .Cols(1).Text = "NETT"
                    .Cols(2).Text = .FormatDec(GrossAmt, 2)
                End With

                .ToSummaryBand(newR1)

                ' newR1 is filled again for the balance and remarks line. Columns 1 and 2 are
                ' cleared so the NETT figures do not print twice.
                With newR1
                    If ModuleMain1.oOPTION1.PrintBalanceOnBill Then
                        Dim NetBalance As Decimal = Nothing
                        ' The account's NetBalance is read from AccLedgerList for the same credit
                        ' account that the voucher uses.
                        NetBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current("CrAccID")).ToString(), eConnString.BussinessOrData)

                        If IsDBNull(NetBalance) Then
                        Else
                            If NetBalance <> 0 Then
                                NetBalance = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " & CLng(BsMaster.Current("CrAccID")).ToString(), eConnString.BussinessOrData)
                            Else
                                NetBalance = 0
                            End If
                        End If


                        ' A zero balance with remarks prints only the remarks. A non-zero balance
                        ' without remarks prints only the balance. With both, the balance text is
                        ' followed by " :: " and the remarks. With neither, the line is blank.
                        If NetBalance = 0 And Len(remarks) > 0 Then
                            .Cols(0).Text = remarks
                        ElseIf Len(remarks) = 0 And NetBalance <> 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(NetBalance, 2).ToString()
                        ElseIf NetBalance <> 0 And Len(remarks) > 0 Then
                            .Cols(0).Text = "Last ledger Balance is " & .FormatDec(NetBalance, 2).ToString() & " :: " & remarks
                        Else
                            .Cols(0).Text = ""
                        End If
                    Else
                        ' When the PrintBalanceOnBill option is off, only the voucher remarks are
                        ' printed here.
                        If Len(remarks) > 0 Then
                            .Cols(0).Text = remarks
                        Else
                            .Cols(0).Text = ""
                        End If

                    End If
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                End With

                .ToSummaryBand(newR1)

                ' lnAny1 has widths 60 and 35, with the signing text "For" plus the company name
                ' on the right. A non-empty billRemarks option is appended straight after the
                ' fixed prefix with no separator. Otherwise the last payment amount and date
                ' (day-month-year) are shown when the amount is above zero, and if not, the prefix
                ' alone is printed.
                Dim lnAny1 As tDosTbl = .GetNew()
                With lnAny1
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols(0).SetColumnAttribs(60, True, 1)
                    .Cols(1).SetColumnAttribs(35, True, 1)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = "Remarks: " & remarks
                    If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                        .Cols(0).Text = "Hisab EBA" + ModuleMain1.oOPTION1.billRemarks
                    Else
                        If lastPaymentAmount > 0 Then
                            .Cols(0).Text = "Hisab EBA: Last payment received Rs " & lastPaymentAmount.ToString() & "  Date : " & lastPaymentdt.ToString("dd-MM-yyyy") & " " & lastPaymentRemarks
                        Else
                            .Cols(0).Text = "Hisab EBA"
                        End If
                    End If
                    .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                End With

                .ToSummaryBand(lnAny1)

                ' lnAny2 has two empty columns with widths 55 and 40. It is queued twice, adding
                ' two blank lines at the end of the summary.
                Dim lnAny2 As tDosTbl = .GetNew()
                With lnAny2
                    .Cols.Add(.GetNew())
                    .Cols.Add(.GetNew())
                    .Cols(0).SetColumnAttribs(55, True, 1)
                    .Cols(1).SetColumnAttribs(40, True, 1)
                    .Cols(0).Align = eHoriAlign.Left
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                End With

                .ToSummaryBand(lnAny2)

                .ToSummaryBand(lnAny2)

                ' TableStop comes after every ToTable, ToRepeat and ToSummaryBand call for this
                ' bill.
                .TableStop()

            End With


        Catch ex As Exception
            ' The error is only displayed, so the caller gets no exception when the bill fails
            ' partway.
            clsCommon.ShowError(ex)
        End Try
    End Sub


#End Region


End Class
End Namespace
