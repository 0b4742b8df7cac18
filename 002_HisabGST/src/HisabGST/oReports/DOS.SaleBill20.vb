' Builds a fixed-pitch text tax invoice, at the 12-CPI pitch, for one sale journal. It reads
' header values from the current row of the master binding source and totals from aggregate
' queries on itemtran. Charges come from the current row of the transaction binding source, and
' the last payment comes from the journal table. Party flags come from the current row of the
' item-ledger source, and one printed line is made for each row of that source's table. The layout
' is built in a fixed order: page settings, table builder, header rows, page-repeat rows, item
' rows, summary bands and then TableStop. Any exception is reported through the shared error
' dialog.
Imports System.Data.SqlClient
Imports HisabGST.oReports.DOS
Imports HisabSys
Imports HisabSys.Reports

Namespace HisabGST.oReports
    Partial Public Class DOS

        ''' <summary>
        ''' journalID keys every SQL query and names the table builder. BsItemLedger is read without
        ''' a Nothing check, so it must have a current row, and its DataSource must expose Rows, as
        ''' a DataTable does. BsMaster and BsTran are each checked before use.
        ''' </summary>
        Public Sub SaleBill20(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource)
            Try
                Dim DosBuildStatus As eRepoStatus = eRepoStatus.NA
                Dim oPage As New tPgSettings
                With oPage
                    .SetPaper(oPage.Papers.HisabBill)
                    .SetMargins(0, 20, 20, 20)
                    With .AutoPgNo
                        .SwithOn = False
                        .Prefix = "Page - "
                        .Align = eAutoPgnoAlign.BottomCenter
                    End With
                End With
                ' Every table used below is created, cloned and queued through oT, so the order of
                ' the ToTable, ToRepeat and ToSummaryBand calls is the order they print in.
                Dim oT As New DosTable(journalID.ToString, oPage, eDotPitch.CPI12)
                With oT
                    '-------define your repeatativ table headers for this report
                    .ShowMarginBoundsInPreview = True
                    '----new table
                    Dim oTblZero As tDosTbl = .GetNew
                    ' oTblZero is the blank template. The title and header rows are cloned from
                    ' it, so any setting made on it before cloning carries into all of them.
                    With oTblZero
                        .Text = "Row Template"
                    End With
                    '----clone the table
                    Dim oTbl As tDosTbl = .GetClone(oTblZero, "    TAX INVOICE", 0)
                    With oTbl
                        .Align = eHoriAlign.Center
                        .EscCode = eEscPrint.Bold
                        .SkipFullCompress = True
                    End With

                    '--------Invoice variables
                    Dim TotalAmountMemo As Decimal = 0
                    Dim InvoiceNO As String = ""
                    Dim InvoiceDate As String = ""
                    Dim invoiceDueDate As String = ""
                    Dim AddDay As Integer = 0
                    ' When BsMaster is missing or empty, the invoice number and date stay blank,
                    ' so the title row prints "Memo No:  Date:" with nothing filled in.
                    If BsMaster IsNot Nothing Then
                        If BsMaster.Count > 0 Then
                            ' The N1 detail of the credit account is used as a day count for the
                            ' due date. Convert.ToString turns Nothing or DBNull into "", and
                            ' Val("") is 0, so an account without N1 gives a due date equal to the
                            ' journal date. For example, N1 = 30 adds 30 days.
                            AddDay = Val(Convert.ToString(DataMaster.oSQL.Run.GetValue("SELECT N1 FROM accDetails WHERE accID = " & CLng(Val(BsMaster.Current("CrAccID").ToString)).ToString)))
                            TotalAmountMemo = BsMaster.Current("dr_amt")
                            InvoiceNO = BsMaster.Current("voucher_id")
                            InvoiceDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                            invoiceDueDate = .Tools.DateAny(DateAdd(DateInterval.Day, AddDay, BsMaster.Current("journal_dt")))
                        End If
                    End If

                    '--------Party variables
                    Dim InSameSTATE As Boolean = False
                    Dim PARTY As String = ""
                    Dim PartyADD1 As String = ""
                    Dim TOTALNET As Decimal = 0
                    Dim TotalAddAmount As Decimal = 0
                    Dim TotalLessAmount As Decimal = 0
                    Dim TotalRoundOffAmount As Decimal = 0
                    Dim AddDescript As String = ""
                    Dim LessDescript As String = ""
                    Dim TotItems As Integer = 0

                    Dim TotalMRP As Decimal = 0
                    Dim TOTALTRADE As Decimal = 0
                    Dim totalEDDisc As Decimal = 0
                    Dim totalFreeDisc As Decimal = 0
                    Dim TotalItemDisc As Decimal = 0
                    Dim TotalBdisc As Decimal = 0
                    Dim totDisc As Decimal = 0
                    Dim TotalTaxAmount As Decimal = 0
                    Dim TotalNetAmount As Decimal = 0

                    InSameSTATE = BsItemLedger.Current("OtherState")
                    PARTY = BsItemLedger.Current("RegNo").ToString
                    ' All items are aggregated in one row. totMRP scales MRP by total quantity
                    ' over ConversionRatio; for example, mrpall 50, totqty 20 and ConversionRatio
                    ' 10 give 100. The left outer join keeps items that have no ItemsList match,
                    ' and ISNULL turns an empty MRP sum into 0.
                    Dim tSql As String = "SELECT COUNT(ItemTran.ItemID) as totCount,ISNULL(SUM((mrpall*totqty)/ConversionRatio),0) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax FROM itemtran left outer join ItemsList on ItemTran.ItemID=ItemsList.hID WHERE journalID = " & journalID.ToString

                    Using oRdr As SqlDataReader = DataMaster.oSQL.Run.Reader(tSql)
                        If oRdr.HasRows Then
                            ' An aggregate with no GROUP BY returns exactly one row, so this loop
                            ' body runs once.
                            While oRdr.Read
                                TotItems = oRdr.Item("totCount")
                                TotalMRP = oRdr.Item("totMRP")
                                TotalNetAmount = oRdr.Item("totAmount")
                                TOTALTRADE = oRdr.Item("totTrade")
                                totalEDDisc = oRdr.Item("totED")
                                totalFreeDisc = oRdr.Item("totFree")
                                TotalTaxAmount = oRdr.Item("totTax")
                            End While
                        End If
                    End Using

                    ' The item discount is a percentage of the bill rate less the ED amount, times
                    ' quantity. For example, 10% with billRate 110, EDamt 10 and qty 5 gives
                    ' 10*100*5*0.01 = 50.
                    TotalItemDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    ' The trade discount uses the same base as the item discount, with
                    ' TradeDiscPercent in place of idiscPercent.
                    TotalBdisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " & journalID.ToString)
                    totDisc = TotalItemDisc + TotalBdisc

                    '----to get extra charges
                    Dim AddHead As String = "Add"
                    Dim LessHead As String = "Less"
                    Dim AdjHead As String = ""
                    Dim RouteName As String = ""
                    Dim JournalRemarks As String = ""
                    Dim AdjAmt As Decimal = 0
                    ' LPayDate starts as Now but is printed only when LPayAmt > 0, and only a row
                    ' found by the last-payment query can set that amount.
                    Dim LPayDate As Date = Now
                    Dim LPayAmt As Decimal = 0
                    Dim LPayRemark As String = ""

                    If BsTran IsNot Nothing Then
                        If BsTran.Count > 0 Then

                            ' GrossAmt drives both the NET figure and the amount spelled in words,
                            ' and it is the base for the Discount line.
                            TOTALNET = BsTran.Current("GrossAmt")
                            TotalAddAmount = BsTran.Current("AddAmt")
                            TotalLessAmount = BsTran.Current("LessAmt")
                            TotalRoundOffAmount = BsTran.Current("RoundOffAmt")
                            ' The T1 and T11 texts fill the "Patient" and "Address" header lines.
                            AddDescript = BsTran.Current("T1")
                            LessDescript = BsTran.Current("T11")

                            ' Each head is the trimmed description with a prefix. For example,
                            ' AddDescription "  Cartage " gives "Add Cartage".
                            AddHead = "Add " & BsTran.Current("AddDescription").ToString.Trim
                            LessHead = "Less " & BsTran.Current("LessDescription").ToString.Trim
                            AdjHead = BsTran.Current("AdjDescription").ToString.Trim
                            AddHead = IIf(AddHead.Length > 0, AddHead, "Add")
                            LessHead = IIf(LessHead.Length > 0, LessHead, "Less")
                            ' When the trimmed adjustment description is blank, the label becomes
                            ' "Adjustment".
                            AdjHead = IIf(AdjHead.Length > 0, AdjHead, "Adjustment")
                            AdjAmt = BsTran.Current("AdjAmt")
                            ' RouteName and JournalRemarks are loaded only in this branch. Without
                            ' BsTran rows, the referring-doctor line prints with an empty name.
                            RouteName = BsItemLedger.Current("RouteName")
                            JournalRemarks = BsMaster.Current("journal_remarks")

                            ' Takes the newest Receive or Journal entry for the same credit
                            ' account, found by ordering journal_dt descending with top(1). This
                            ' entry becomes the last payment shown on the remarks line.
                            Using AdaEBA As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & CLng(Val(BsMaster.Current("CrAccID").ToString)).ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                                If AdaEBA.Rows.Count > 0 Then
                                    ' The date is parsed from its string form. Val reads a blank
                                    ' amount as 0, and a zero amount suppresses the payment text
                                    ' later on.
                                    LPayDate = CDate(AdaEBA.Rows(0).Item("journal_dt").ToString)
                                    LPayAmt = Val(AdaEBA.Rows(0).Item("dr_amt").ToString)
                                    LPayRemark = AdaEBA.Rows(0).Item("journal_remarks").ToString
                                End If
                            End Using
                        End If

                    End If

                    Dim oGstNO As String = ""
                    oGstNO = BsItemLedger.Current("CrAcGSTN").ToString

                    '-------HEADER
                    Dim oTblTitle2 As tDosTbl = .GetClone(oTblZero, "TITLE2", 0)
                    Dim otblMemo1 As tDosTbl = .GetClone(oTblZero)
                    Dim otblMemo2 As tDosTbl = .GetClone(oTblZero)
                    With oTblTitle2
                        .Cols.Add(otblMemo1)
                        .Cols.Add(otblMemo2)
                        .Cols(0).SetColumnAttribs(45, False, 1)
                        .Cols(1).SetColumnAttribs(50, False, 1)

                        .Cols(0).EscCode = eEscPrint.Underline
                        .Cols(1).EscCode = eEscPrint.Underline
                        .Cols(0).Align = eHoriAlign.Left
                        .Cols(1).Align = eHoriAlign.Left
                        .Cols(0).Text = BusinessData.Options.Company.Name
                        .Cols(1).Text = "Memo No: " & InvoiceNO & " Date:" & InvoiceDate

                    End With

                    ' TITLE3 sets the two-column layout in Normal style. TITLE4 and TITLE5 are
                    ' cloned from it, so they keep its widths and styles and only their texts
                    ' change.
                    Dim oTblTitle3 As tDosTbl = .GetClone(oTblZero, "TITLE3", 0)
                    Dim oTblMemoAdd1 As tDosTbl = .GetClone(oTblZero)
                    Dim oTblMemoInvNo As tDosTbl = .GetClone(oTblZero)

                    With oTblTitle3
                        .Cols.Add(oTblMemoAdd1)
                        .Cols.Add(oTblMemoInvNo)
                        .Cols(0).SetColumnAttribs(45, False, 1)
                        .Cols(1).SetColumnAttribs(50, False, 1)
                        .Cols(0).EscCode = eEscPrint.Normal
                        .Cols(1).EscCode = eEscPrint.Normal
                        .Cols(1).Align = eHoriAlign.Left
                        .Cols(0).Text = BusinessData.Options.Company.Address1
                        .Cols(1).Text = "Patient : " & AddDescript
                    End With

                    Dim oTblTitle4 As tDosTbl = .GetClone(oTblTitle3, "TITLE4", 0)
                    With oTblTitle4
                        .Cols(0).Text = BusinessData.Options.Company.Address2
                        .Cols(1).Text = "Address : " & LessDescript
                    End With

                    Dim oTblTitle5 As tDosTbl = .GetClone(oTblTitle3, "TITLE5", 0)
                    With oTblTitle5
                        ' Len(Nothing) is 0, so a missing tin drops the GSTN part and prints only
                        ' the DL number.
                        If Len(BusinessData.Options.Company.tin) > 0 Then
                            .Cols(0).Text = "GSTN-" & BusinessData.Options.Company.tin.Trim & "  DL-" & BusinessData.Options.Company.dl_no
                        Else
                            .Cols(0).Text = "DL-" & BusinessData.Options.Company.dl_no
                        End If

                        ' Journal remarks take priority over the route name as the referring
                        ' doctor.
                        If Len(JournalRemarks) > 0 Then
                            .Cols(1).Text = "Ref. by. Dr. " & JournalRemarks
                        Else
                            .Cols(1).Text = "Ref. by. Dr. " & RouteName
                        End If

                    End With

                    ' These rows print once at the start. The ToRepeat list below does not include
                    ' TITLE5, so the GSTN/DL and referring-doctor line appears only on the first
                    ' page.
                    .ToTable(oTbl)
                    .ToTable(oTblTitle2)
                    .ToTable(oTblTitle3)
                    .ToTable(oTblTitle4)
                    .ToTable(oTblTitle5)


                    ' These labels serve first as the column captions and are then overwritten
                    ' with each item's values in the data loop.
                    Dim haQty As String = "Qty"
                    Dim haDes As String = " Description & Pack"
                    Dim haHSN As String = "HSN"
                    Dim haMFG As String = "MFG"
                    Dim haBatch As String = "Batch"
                    Dim haExpiry As String = "Exp"
                    Dim haMRP As String = "MRP"
                    Dim haPACK As String = ""
                    Dim haDisc As String = "Disc%"
                    Dim haTaxRate As String = "GST%"
                    Dim haAmount As String = "Amount"
                    ' A single rule-line object is placed both above and below the column header,
                    ' in the first-page rows and in the repeat rows.
                    Dim oLineTotBraks As tDosTbl = .GetLine(0)
                    Dim oTblHead As tDosTbl = .GetClone(oTblZero)

                    ' Columns 0 to 10 are sized to 7+21+5+5+12+6+8+8+7+7+9 = 95 characters. Every
                    ' other row in this report also totals 95, so the columns line up. The second
                    ' argument is True on the numeric columns and False on the text ones.
                    With oTblHead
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

                        .Cols(0).Text = haQty
                        .Cols(1).Text = haDes
                        .Cols(2).Text = haHSN
                        .Cols(3).Text = haMFG
                        .Cols(4).Text = haBatch
                        .Cols(5).Text = haExpiry
                        .Cols(6).Text = haMRP
                        .Cols(7).Text = haPACK
                        .Cols(8).Text = haDisc
                        .Cols(9).Text = haTaxRate
                        .Cols(10).Text = haAmount
                    End With

                    'END of HEADER----------------
                    .ToTable(oLineTotBraks)
                    .ToTable(oTblHead)
                    .ToTable(oLineTotBraks)
                    ' The rows registered here are repeated at the top of each following page: the
                    ' title, three header lines, the rule, the column captions and the rule again.
                    .ToRepeat(oTbl)
                    .ToRepeat(oTblTitle2)
                    .ToRepeat(oTblTitle3)
                    .ToRepeat(oTblTitle4)
                    .ToRepeat(oLineTotBraks)
                    .ToRepeat(oTblHead)
                    .ToRepeat(oLineTotBraks)

                    '-----data loop
                    Dim intLoop As Integer = 0

                    ' Rows are read straight from the bound DataTable in its own order, not
                    ' through the BindingSource view. The same oTblHead object is refilled and
                    ' queued once for each row.
                    For Each x As DataRow In BsItemLedger.DataSource.Rows
                        '------data datarow by row
                        '----- Mapping Table Fields to report variables
                        haQty = .Tools.FormatDec(x("qty"), 0)
                        ' Names are cut to 19 characters, and the leading space makes 20, which
                        ' fits the 21-wide column.
                        If Len(x("nm").ToString) > 19 Then
                            haDes = " " & x("nm").ToString.Substring(0, 19)
                        Else
                            haDes = " " & x("nm").ToString
                        End If
                        If x("hsn").ToString.Trim = "" Then
                            haHSN = ""
                        Else
                            haHSN = x("hsn").ToString.Trim
                        End If
                        ' The MFG text is cut to 4 characters to fit its 5-wide column. The batch
                        ' keeps its last 11 characters, so "ABCDEFGHIJKLM" prints as "CDEFGHIJKLM"
                        ' in the 12-wide column.
                        If Len(x("MFG").ToString) > 4 Then
                            haMFG = x("MFG").ToString.Substring(0, 4)
                        Else
                            haMFG = x("MFG").ToString
                        End If
                        haBatch = Right(x("mybatch").ToString, 11)
                        ' A blank expiry prints as empty. Otherwise it is shown as month/two-digit
                        ' year, 5 characters, which fits the 6-wide column.
                        If x("expdt").ToString <> "" Then
                            haExpiry = CDate(x("expdt")).ToString("MM/yy")
                        Else
                            haExpiry = ""
                        End If
                        haMRP = .Tools.FormatDec(x("mrpall"), 2)
                        haPACK = ""
                        ' The discount percent is printed negated, so 10 shows as -10.0.
                        haDisc = .Tools.FormatDec(x("idiscPercent") * -1, 1)
                        ' A zero or negative tax percent prints as "0", and a positive one prints
                        ' with one decimal.
                        If x("taxpercent") > 0 Then
                            haTaxRate = .Tools.FormatDec(x("taxpercent"), 1)
                        Else
                            haTaxRate = "0"
                        End If

                        haAmount = .Tools.FormatDec(x("NetAmt"), 2)
                        '-------setting dyna variables-----------
                        If Len(x("remarks").ToString.Trim) > 0 Then
                            oTblHead.Cols(1).EscCode = eEscPrint.Underline
                            oTblHead.Cols(6).EscCode = eEscPrint.Underline
                        Else
                            oTblHead.Cols(1).EscCode = eEscPrint.Normal
                            oTblHead.Cols(6).EscCode = eEscPrint.Normal
                        End If

                        'COLUMN LOADING
                        With oTblHead
                            .Cols(0).Text = haQty
                            .Cols(1).Text = haDes
                            .Cols(2).Text = haHSN
                            .Cols(3).Text = haMFG
                            .Cols(4).Text = haBatch
                            .Cols(5).Text = haExpiry
                            .Cols(6).Text = haMRP
                            .Cols(7).Text = haPACK
                            .Cols(8).Text = haDisc
                            .Cols(9).Text = haTaxRate
                            .Cols(10).Text = haAmount
                        End With
                        'iterate add date of this loop
                        .ToTable(oTblHead)
                    Next
                    ' A rule line closes the item list and opens the summary band.
                    .ToSummaryBand(.GetLine(0))
                    '----data loop

                    '__________INSERTING BAND TABLES AFTER LOOP
                    'REPEATING TOTAL AMOUNT IN RS
                    Dim oTblItems As tDosTbl = .GetNew
                    With oTblItems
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
                        .Cols(7).Text = .FormatDec(TotalNetAmount, 2)
                    End With
                    .ToSummaryBand(oTblItems)
                    'repeating summary values
                    With oTblItems
                        .Cols(0).Text = .FormatDec(TotItems, 0)
                        ' The Taxable column shows the journal's dr_amt, not a sum over the item
                        ' rows.
                        .Cols(1).Text = .FormatDec(TotalAmountMemo, 2)
                        ' With no tax at all, the CGST, SGST and GST columns stay blank instead of
                        ' showing zeros.
                        If TotalTaxAmount = 0 Then
                            .Cols(2).Text = ""
                            .Cols(3).Text = ""
                            .Cols(4).Text = ""
                        ElseIf InSameSTATE Then
                            ' InSameSTATE holds the OtherState flag: the whole tax is IGST, so
                            ' CGST and SGST stay blank.
                            .Cols(2).Text = ""
                            .Cols(3).Text = ""
                            .Cols(4).Text = .FormatDec(TotalTaxAmount, 2)
                        Else
                            ' Within the state, tax is split equally into CGST and SGST. For
                            ' example, 37.50 gives 18.75 each.
                            .Cols(2).Text = .FormatDec(TotalTaxAmount / 2, 2)
                            .Cols(3).Text = .FormatDec(TotalTaxAmount / 2, 2)
                            .Cols(4).Text = .FormatDec(TotalTaxAmount, 2)
                        End If
                        .Cols(5).Text = .FormatDec(TotalMRP, 2)
                        ' The second pass puts the Add head and its amount under the caption row's
                        ' "Amount" and net-amount cells.
                        .Cols(6).Text = AddHead
                        .Cols(7).Text = .FormatDec(TotalAddAmount, 2)
                    End With
                    .ToSummaryBand(oTblItems)

                    Dim oTblItems1 As tDosTbl = .GetNew
                    With oTblItems1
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
                        ' Discount is the MRP total minus GrossAmt. For example, 1000 - 880 gives
                        ' 120.
                        .Cols(1).Text = .FormatDec(TotalMRP - TOTALNET, 2)
                        .Cols(2).Text = "Free"
                        .Cols(3).Text = .FormatDec(totalFreeDisc, 2)
                        .Cols(4).Text = LessHead
                        .Cols(5).Text = .FormatDec(TotalLessAmount, 2)

                    End With
                    ' This row holds the discount, the free-goods value (MRP times free quantity)
                    ' and the Less charge.
                    .ToSummaryBand(oTblItems1)
                    Dim oTblItems2 As tDosTbl = .GetNew
                    With oTblItems2
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(50, True, 1)
                        .Cols(1).SetColumnAttribs(10, True, 1)
                        .Cols(2).SetColumnAttribs(25, True, 1)
                        .Cols(3).SetColumnAttribs(10, True, 1)


                        ' This row shows the adjustment and the round-off amount, each with two
                        ' decimals.
                        .Cols(0).Text = AdjHead
                        .Cols(1).Text = .FormatDec(AdjAmt, 2)
                        .Cols(2).Text = "Rounded"
                        .Cols(3).Text = .FormatDec(TotalRoundOffAmount, 2)
                    End With

                    .ToSummaryBand(oTblItems2)
                    .ToSummaryBand(.GetLine(0))
                    '-----TOTAL INV AMT
                    Dim otextInNowds As tDosTbl = .GetNew
                    With otextInNowds
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(58, False, 1)
                        .Cols(1).SetColumnAttribs(27, True, 1)
                        .Cols(2).SetColumnAttribs(10, True, 1)

                        ' The amount is spelled out from Val(TOTALNET) in a 58-wide column, beside
                        ' the numeric NET total.
                        .Cols(0).Text = .NumSpell(Val(TOTALNET))
                        .Cols(1).Text = "NET"
                        .Cols(2).Text = .FormatDec(TOTALNET, 2)
                    End With

                    .ToSummaryBand(otextInNowds)


                    '-------printing blank line
                    With otextInNowds
                        .Cols(0).Text = ""
                        .Cols(1).Text = ""
                        .Cols(2).Text = ""
                    End With

                    .ToSummaryBand(otextInNowds)

                    'REMARKS LAST PAYMENT
                    Dim oTblRemarks As tDosTbl = .GetNew
                    With oTblRemarks
                        .Cols.Add(.GetNew)
                        .Cols.Add(.GetNew)
                        .Cols(0).SetColumnAttribs(60, True, 1)
                        .Cols(1).SetColumnAttribs(35, True, 1)
                        .Cols(0).Align = eHoriAlign.Left
                        ' This initial text never prints, because every branch below overwrites
                        ' Cols(0).Text.
                        .Cols(0).Text = "Remarks: " & JournalRemarks
                        ' A non-empty billRemarks option overrides the last-payment text.
                        If Len(oOPTION1.billRemarks) > 0 Then
                            .Cols(0).Text = "Hisab EBA" & oOPTION1.billRemarks

                        Else
                            ' The last-payment sentence appears only when the newest receipt found
                            ' has a positive amount. Its date is printed as dd-MM-yyyy, followed
                            ' by that entry's remarks.
                            If LPayAmt > 0 Then
                                .Cols(0).Text = "Hisab EBA" & ": " & "Last payment received Rs " & LPayAmt.ToString & "  Date : " & LPayDate.ToString("dd-MM-yyyy") & " " & LPayRemark
                            Else
                                .Cols(0).Text = "Hisab EBA"
                            End If

                        End If
                        ' The right column carries the "For <company>" sign-off.
                        .Cols(1).Text = "For " & BusinessData.Options.Company.Name
                    End With
                    .ToSummaryBand(oTblRemarks)

                    '-----TERMS AND CONDITIONS
                    Dim oTblTnC As tDosTbl = .GetNew
                    ' Both terms columns are empty, so this row prints as a blank 95-character
                    ' line.
                    With oTblTnC
                        .Cols.Add(.GetNew)

                        .Cols.Add(.GetNew)

                        .Cols(0).SetColumnAttribs(55, True, 1)
                        .Cols(1).SetColumnAttribs(40, True, 1)

                        .Cols(0).Align = eHoriAlign.Left

                        .Cols(0).Text = ""

                        .Cols(1).Text = ""

                    End With
                    .ToSummaryBand(oTblTnC)

                    ' TableStop is the final builder call, made after all bands are queued.
                    .TableStop()


                End With

            Catch ex As Exception
                ' Any failure, from queries, casts or layout, is shown through ShowError, and the
                ' remaining steps, including TableStop, are skipped.
                HisabError.clsCommon.ShowError(ex)
                Exit Sub
            End Try

        End Sub
    End Class

End Namespace
