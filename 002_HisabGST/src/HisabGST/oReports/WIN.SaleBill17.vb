' Builds a printed GST tax invoice for one sale journal on the bill paper format, using the
' WinTable layout helper. Header values come from the current rows of the master, transaction and
' item-ledger binding sources. Two SQL queries add item totals for the journal and the party's
' latest Receive/Journal entry. The title, company/patient block and bold column headings are
' placed with ToTable and passed to ToRepeat, then one row per item is added, and the totals go in
' through ToSummary. The same cell objects are given new text between ToSummary calls, so one row
' object prints several different lines. The function returns eRepoStatus.NA, the value it is
' given at the start.
Imports DevExpress.XtraEditors
Imports HisabSys

Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports HisabSys.ModuleSystem
Imports HisabSys.Reports

Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' Base font size; the other fonts are offsets from it, e.g. +3 gives the 13pt bold company
    ''' name and -1 gives the 9pt description text.
    ''' </summary>
    Private Const StdFontSize As Single = 10

    ''' <summary>
    ''' journalID is used only in the item-totals query. BsItemLedger is read in two ways: through
    ''' its Current row (party GSTN, other-state flag, route) and through DataSource.Rows for the
    ''' item lines. The item loop uses it without a null check, so it must always be supplied.
    ''' </summary>
    Public Function SaleBill17(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource, ByVal BsItemLedger As BindingSource) As eRepoStatus
        ' No later statement assigns the result, so callers always receive NA.
        SaleBill17 = eRepoStatus.NA
        '
        '
        'PREPARE PAGE
        Dim oPS As New tPgSettings
        With oPS
            .SetPaper(tPgSettings.Papers.HisabBill)
            .SetMargins(5, 10, 55, 30)
            '
            .AutoPgNo.SwithOn = True
            ' Page numbers start on page 2, with the prefix "Page :" and shifted by AdjustY.
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            '
            .ClosePreviewAfterPrint = True
        End With
        Dim oT As New WinTable(oPS, 0, 1)
        With oT
            'things for bill head
            Dim BillAmt As Decimal = 0.0
            Dim mBillID As String = ""
            Dim mBillDt As String = ""
            Dim mAchandal As String = ""
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    ' BillAmt is later printed under the "Taxable AMT" caption in the tax summary
                    ' row.
                    BillAmt = BsMaster.Current("dr_amt")
                    mBillID = BsMaster.Current("voucher_id")
                    mBillDt = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    ' The journal remarks are printed as the referring doctor's name; when they
                    ' are empty, the route name is used instead.
                    mAchandal = BsMaster.Current("journal_remarks")
                End If
            End If

            ' True selects the IGST layout (the whole tax in one column); false splits the tax
            ' into CGST and SGST halves.
            Dim mOtherState As Boolean = False

            'DECLARE VARIABLES
            Dim oGrossAmt As Decimal = 0.0
            Dim oAddAmt As Decimal = 0.0
            Dim oLessAmt As Decimal = 0.0
            Dim oRoundOff As Decimal = 0.0
            Dim oPatient As String = ""
            Dim oPatAdd As String = ""
            Dim oPatGSTN As String = ""
            Dim oCaptionAdd As String = "Add"
            Dim oCaptionLess As String = "Less"
            Dim oRouteName As String = ""
            Dim oCaptionAdj As String = "Adjustment"
            Dim oPatTin As String = ""
            Dim oTaxAdj As Decimal = 0.0
            Dim cnt As Integer = 0
            Dim mTotMRP As Decimal = 0D
            Dim mTotED As Decimal = 0D
            Dim mTotFree As Decimal = 0D
            Dim mTotSGST As Decimal = 0D
            Dim mTotCGST As Decimal = 0D
            Dim mTotSub As Decimal = 0D
            Dim mTotTax As Decimal = 0D
            Dim mGrossTot As Decimal = 0D
            Dim mTotTotal As Decimal = 0D
            Dim mLastDate As Date = Now
            ' A value above zero changes the footer text, but only when the billRemarks option is
            ' empty.
            Dim mLastAmt As Decimal = 0D
            Dim mLastRemarks As String = ""

            'GET THE VALUES
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    ' GrossAmt feeds three places: the "NETT (Round)" line, the amount in words,
                    ' and the discount, which is MRP total minus GrossAmt.
                    oGrossAmt = BsTran.Current("GrossAmt")
                    oAddAmt = BsTran.Current("AddAmt")
                    oLessAmt = BsTran.Current("LessAmt")
                    oTaxAdj = BsTran.Current("AdjAmt")
                    oRoundOff = BsTran.Current("RoundOffAmt")
                    oPatient = BsTran.Current("T1")
                    oPatAdd = BsTran.Current("T11")

                    ' The item-ledger Current row is read only inside this branch, so the party
                    ' GSTN, other-state flag and route keep their defaults when the transaction
                    ' source has no rows.
                    oPatTin = BsItemLedger.Current("CrAcGSTN").ToString
                    mOtherState = BsItemLedger.Current("OtherState")
                    oPatGSTN = BsItemLedger.Current("RegNo").ToString

                    ' Aggregates the journal's item lines in a single query. totMRP is MRP times
                    ' total quantity divided by ConversionRatio; for example, an MRP of 120, a
                    ' totqty of 10 and a ratio of 10 add 120. Only totMRP is wrapped in ISNULL, so
                    ' with no matching lines it is 0, while the other SUM columns come back as
                    ' NULL.
                    Dim sSQL = "SELECT COUNT(ItemTran.ItemID) as totCount,ISNULL(SUM((mrpall*totqty)/ConversionRatio),0) as totMRP," + "SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax " +
                               "FROM itemtran left outer join ItemsList on ItemTran.ItemID=ItemsList.hID " +
                               "WHERE journalID = " + journalID.ToString
                    ' The reader is closed by the Using block. An aggregate without GROUP BY
                    ' always yields exactly one row, so the loop body runs once.
                    Using rdr As SqlDataReader = HisabSys.DataMaster.oSQL.Run.Reader(sSQL, eConnString.Bussiness)
                        If rdr.HasRows Then
                            While rdr.Read
                                ' COUNT(ItemTran.ItemID) counts item lines with a non-null ItemID;
                                ' it becomes the "Tot Items" value.
                                cnt = rdr.Item("totCount")
                                mTotMRP = rdr.Item("totMRP")
                                ' The sum of NetAmt is shown beside the "Gross Total" caption in
                                ' the first summary row.
                                mTotTotal = rdr.Item("totAmount")
                                mGrossTot = rdr.Item("totTrade")
                                mTotED = rdr.Item("totED")
                                mTotFree = rdr.Item("totFree")
                                ' The sum of TaxAmt is the single source for the CGST, SGST, IGST
                                ' and GST total cells.
                                mTotTax = rdr.Item("totTax")
                            End While
                        End If
                    End Using

                    mTotSub = mTotSGST + mTotCGST
                    ' Captions are built as a prefix plus the trimmed description; for example,
                    ' the description "Freight" gives "Add Freight", which later appears beside
                    ' the add amount.
                    oCaptionAdd = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    oCaptionLess = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    oCaptionAdj = BsTran.Current("AdjDescription").ToString.Trim
                    oCaptionAdd = IIf(oCaptionAdd.Length > 0, oCaptionAdd, "Add")
                    oCaptionLess = IIf(oCaptionLess.Length > 0, oCaptionLess, "Less")
                    oCaptionAdj = IIf(oCaptionAdj.Length > 0, oCaptionAdj, "Adjustment")
                    ' RouteName is the fallback for the "Ref. by. Dr." line when the journal
                    ' remarks are empty.
                    oRouteName = BsItemLedger.Current("RouteName")

                    'last balance & date
                    If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                    ' Takes the latest entry for the same credit account made from the Receive or
                    ' Journal screens, newest journal_dt first. It runs only when both the
                    ' transaction and master sources have rows.
                    Using dt As DataTable = HisabSys.DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & BsMaster.Current("CrAccID").ToString & " And (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                        If dt.Rows.Count > 0 Then
                            mLastDate = dt.Rows(0).Item("journal_dt").ToString
                            ' Val reads the leading numeric text, so a blank or non-numeric amount
                            ' gives 0, which keeps the footer on its default text.
                            mLastAmt = Val(dt.Rows(0).Item("dr_amt").ToString)
                            mLastRemarks = dt.Rows(0).Item("journal_remarks").ToString
                        End If
                    End Using
                    End If
                End If
            End If

            'build header for every page ==================================================================================
            Dim oF1 As New Font("Arial", StdFontSize, FontStyle.Regular)
            ' Passes StdFontSize + 2, i.e. 12, for the title font.
            Dim oF1U = .Font2Font(oF1, StdFontSize + 2)

            '1.1 1st row of header --------------------------------------------------
            Dim oHead1 = .GetNew()
            With oHead1
                .Text = "TAX INVOICE"
                .Font = oF1U
                .Color = Color.Black
                .Width = 80
                .Align = eHoriAlign.Center

            End With

            '3.3.1 bill details headings
            Dim oQty = .GetNew()
            Dim oDesc = .GetNew()
            Dim oHSN = .GetNew()
            Dim oMFG = .GetNew()
            Dim oBatch = .GetNew()
            Dim OExp = .GetNew()
            Dim oMRP = .GetNew()
            Dim oTrade = .GetNew()
            Dim oCD = .GetNew()
            Dim oFree = .GetNew()
            Dim oTax = .GetNew()
            Dim oAmount = .GetNew()
            Dim oHead3_3_1 = .GetNew()
            Dim oHead3_3_2 = .GetNew()
            ' Widths across the twelve columns add up to 40+195+65+50+109+40+50+50+45+55+80+0 =
            ' 779.
            With oQty
                .Text = "Qty."
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 40
            End With
            With oDesc
                .Text = "  Description"
                .Font = New Font("Arial", StdFontSize - 1, FontStyle.Regular)
                .Color = Color.Black
                .Width = 195
            End With
            With oHSN
                .Text = "HSN"
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 65
            End With
            With oMFG
                .Text = "MFG"
                .Font = oF1
                .Color = Color.Black
                .Width = 50
            End With
            With oBatch
                .Text = "Batch"
                .Font = oF1
                .Color = Color.Black
                .Width = 109
            End With
            With OExp
                .Text = "Exp"
                .Font = oF1
                .Width = 40
            End With
            With oMRP
                .Text = "MRP"
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 50
            End With
            With oTrade
                .Text = "GST%"
                .Font = New Font("Arial", StdFontSize - 1, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 50
            End With
            With oCD
                .Text = "DIS%"
                .Font = New Font("Arial", StdFontSize - 1, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 45
            End With
            With oFree
                .Text = "Rate"
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 55
            End With
            With oTax
                .Text = "Amount"
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 80
            End With
            With oAmount
                .Text = ""
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                ' A blank, zero-width twelfth column that keeps index 11 present for the bold and
                ' grid loops below; item rows never set its text.
                .Width = 0
            End With
            ' The order of these Add calls fixes the column indexes 0 to 11 used in the clone and
            ' in every item row.
            Dim oRow3_3_1 = .GetNew()
            With oRow3_3_1
                .Cols.Add(oQty)
                .Cols.Add(oDesc)
                .Cols.Add(oHSN)
                .Cols.Add(oMFG)
                .Cols.Add(oBatch)
                .Cols.Add(OExp)
                .Cols.Add(oMRP)
                .Cols.Add(oTrade)
                .Cols.Add(oCD)
                .Cols.Add(oFree)
                .Cols.Add(oTax)
                .Cols.Add(oAmount)
            End With

            'bill summary heading
            Dim oRow3_6_2 = .GetNew
            Dim oRow3_6_3 = .GetNew
            Dim oRow3_6_4 = .GetNew
            Dim oRow3_6_5 = .GetNew
            Dim oHead3_6_2 = .GetNew
            Dim oHead3_6_4 = .GetNew
            Dim oHead3_6_3 = .GetNew
            Dim oHead3_6_5 = .GetNew
            Dim oHead3_6_6 = .GetNew
            Dim oHead3_6_7 = .GetNew
            Dim oHead3_6_8 = .GetNew
            Dim oHead3_6_9 = .GetNew

            With oHead3_6_2
                .Text = BusinessData.Options.Company.Name
                .Font = New Font("Arial", StdFontSize + 3, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With oHead3_6_4
                ' Produces, e.g., "Memo No. 1234  Memo Date : " followed by the date text from
                ' DateAny.
                .Text = "Memo No. " + mBillID + "  Memo Date : " + mBillDt
                .Font = New Font("Arial", StdFontSize + 2, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With oRow3_6_2
                .Cols.Add(oHead3_6_2)
                .Cols.Add(oHead3_6_4)
            End With
            With oHead3_6_3
                .Text = BusinessData.Options.Company.Address1
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With oHead3_6_5
                ' Only a name that is exactly "Cash" after trimming prints as plain "Cash"; any
                ' other value, including an empty one, prints as "Patient : " plus the name.
                If Trim(oPatient) <> "Cash" Then
                    .Text = "Patient : " + oPatient.Trim
                Else
                    .Text = "Cash"
                End If
                .Font = New Font("Arial", StdFontSize, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With oRow3_6_3
                .Cols.Add(oHead3_6_3)
                .Cols.Add(oHead3_6_5)
            End With
            With oHead3_6_6
                .Text = BusinessData.Options.Company.Address2
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With oHead3_6_7
                ' The length is tested before trimming, so an all-blank address still prints
                ' "Address : " with nothing after it.
                If Len(oPatAdd) > 0 Then
                    .Text = "Address : " + oPatAdd.Trim
                Else
                    .Text = ""
                End If
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With oRow3_6_4
                .Cols.Add(oHead3_6_6)
                .Cols.Add(oHead3_6_7)
            End With
            With oHead3_6_8
                .Text = "GSTN : " + BusinessData.Options.Company.tin + "  DL : " + BusinessData.Options.Company.dl_no
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 400
            End With
            With oHead3_6_9
                If Len(mAchandal) > 0 Then
                    .Text = "Ref. by. Dr. " + mAchandal
                Else
                    .Text = "Ref. by. Dr. " + oRouteName
                End If
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 100
            End With
            With oRow3_6_5
                .Cols.Add(oHead3_6_8)
                .Cols.Add(oHead3_6_9)
            End With

            ' The order of these ToTable calls is the order in which the header block appears on
            ' the first page.
            .ToTable(oHead1, 0)

            .ToTable(oRow3_6_2, 0)
            .ToTable(oRow3_6_3, 0)
            .ToTable(oRow3_6_4, 0)
            .ToTable(oRow3_6_5, 0)

            ' The printed heading row is a clone with bold text and grid borders on all twelve
            ' cells; oRow3_3_1 itself is never passed to ToTable.
            Dim oRow3_3_bold = .GetClone(oRow3_3_1)
            Dim fontBold As Font = .Font2Font(oF1, FontStyle.Bold)
            With oRow3_3_bold
                .Cols(0).Font = fontBold
                .Cols(1).Font = fontBold
                .Cols(2).Font = fontBold
                .Cols(3).Font = fontBold
                .Cols(4).Font = fontBold
                .Cols(5).Font = fontBold
                .Cols(6).Font = fontBold
                .Cols(7).Font = fontBold
                .Cols(8).Font = fontBold
                .Cols(9).Font = fontBold
                .Cols(10).Font = fontBold
                .Cols(11).Font = fontBold
            End With
            With oRow3_3_bold
                .Cols(0).CellBorder = eCellBorder.Grid
                .Cols(1).CellBorder = eCellBorder.Grid
                .Cols(2).CellBorder = eCellBorder.Grid
                .Cols(3).CellBorder = eCellBorder.Grid
                .Cols(4).CellBorder = eCellBorder.Grid
                .Cols(5).CellBorder = eCellBorder.Grid
                .Cols(6).CellBorder = eCellBorder.Grid
                .Cols(7).CellBorder = eCellBorder.Grid
                .Cols(8).CellBorder = eCellBorder.Grid
                .Cols(9).CellBorder = eCellBorder.Grid
                .Cols(10).CellBorder = eCellBorder.Grid
                .Cols(11).CellBorder = eCellBorder.Grid
            End With
            .ToTable(oRow3_3_bold, 0)

            ' The same six rows, in the same order as on the first page, are handed to ToRepeat.
            .ToRepeat(oHead1)
            .ToRepeat(oRow3_6_2)
            .ToRepeat(oRow3_6_3)
            .ToRepeat(oRow3_6_4)
            .ToRepeat(oRow3_6_5)
            .ToRepeat(oRow3_3_bold)


            '3.0 bill details --------------------------------------------------------------
            'i) the head items
            '   oDesc,oHSN,oMFG,oBatch, OExp, oMRP, oTrade, oCD, oFree, oTax,  oAmount

            For Each dr As DataRow In BsItemLedger.DataSource.Rows
                ' Quantity is formatted with one decimal here, although the column's DecPlace is
                ' set to 0 further down.
                Dim oQtyt = .FormatDec(dr("qty"), 1)
                Dim oDesct As String
                ' Example: name "Amoxicillin Capsule" with type "CAP" gives "Amoxicillin Capsule
                ' (CA" after the 23-character cut, then two leading spaces are added.
                If dr("DrugType").ToString.Trim <> "" Then
                    ' With a drug type the name plus the type in brackets is cut to 23
                    ' characters, as the plain name is.
                    oDesct = "  " + Left(dr("nm").ToString.Trim + " (" + dr("DrugType").ToString.Trim + ")", 23)
                Else
                    oDesct = "  " + Left(dr("nm").ToString.Trim, 23)
                End If
                Dim oHSNt As String
                If dr("hsn").ToString.Trim = "" Then
                    oHSNt = ""
                Else
                    ' HSN codes are cut to their first 8 characters; a blank code stays blank.
                    oHSNt = Left(dr("hsn").ToString.Trim, 8)
                End If
                Dim oMFGt As String
                ' The manufacturer text is cut to its first 4 characters without trimming, so
                ' leading spaces count toward the 4.
                If Len(dr("MFG").ToString) > 4 Then
                    oMFGt = dr("MFG").ToString.Substring(0, 4)
                Else
                    oMFGt = dr("MFG").ToString
                End If
                Dim oBatcht As String = dr("mybatch").ToString.Trim
                Dim oExpt As String
                ' A database null converts to an empty string and prints blank; otherwise the
                ' expiry prints as a two-digit month and year separated by a slash.
                If dr("expdt").ToString <> "" Then
                    oExpt = CDate(dr("expdt")).ToString("MM/yy")
                Else
                    oExpt = ""
                End If
                Dim oMRPt As String = .FormatDec(dr("mrpall"), 2)
                Dim oTradet As String = .FormatDec(dr("taxpercent"), 2)
                Dim oCDt As String
                Dim oTaxt As String
                If dr("taxpercent") > 0 Then
                    oTaxt = dr("taxpercent").ToString
                Else
                    oTaxt = "0"
                End If
                ' DIS% adds the absolute values of both discount percents; for example, -5 and 2.5
                ' print as 7.5.
                oCDt = .FormatDec(Math.Abs(dr("tradediscpercent")) + Math.Abs(dr("idiscPercent")), 1)
                ' The Rate column is the net amount per unit; for example, NetAmt 236 with qty 4
                ' gives 59.00. A zero quantity leaves it blank so no division by zero happens.
                If dr("qty") <> 0 Then
                    oTaxt = .FormatDec(dr("NetAmt") / dr("qty"), 2)
                Else
                    oTaxt = ""
                End If
                Dim oAmountt As String = .FormatDec(dr("NetAmt"), 2)

                ' A non-blank remarks value marks the line: the description and MRP fonts are set
                ' to underline and the row's Underline flags are set. Both branches reset the
                ' fonts on every pass.
                Dim oTaxableM As String = dr("remarks").ToString.Trim
                Dim mSalesMan As String = ""
                If Len(oTaxableM) > 0 Then
                    oDesc.Font = New Font("Arial", StdFontSize - 1, FontStyle.Underline)
                    oMRP.Font = New Font("Arial", StdFontSize, FontStyle.Underline)
                Else
                    oDesc.Font = New Font("Arial", StdFontSize - 1, FontStyle.Regular)
                    oMRP.Font = New Font("Arial", StdFontSize, FontStyle.Regular)
                End If
                If Len(mSalesMan) > 0 Then
                    oDesct = "  " + Left(dr("nm").ToString, 23) + "(" + Left(dr("DrugType").ToString, 2) + ")"
                    oDesc.Font = New Font("Arial", StdFontSize - 1, FontStyle.Bold)
                End If
                ' The DIS% and Rate template fonts are reset to the regular base font on every
                ' item.
                oCD.Font = oF1
                oFree.Font = oF1

                ' Each item gets a new row built from the same twelve template cells. Texts are
                ' then set by index 0 to 10, and index 11 keeps its blank template text.
                Dim oRow = .GetNew()
                With oRow
                    .Cols.Add(oQty)
                    .Cols.Add(oDesc)
                    .Cols.Add(oHSN)
                    .Cols.Add(oMFG)
                    .Cols.Add(oBatch)
                    .Cols.Add(OExp)
                    .Cols.Add(oMRP)
                    .Cols.Add(oTrade)
                    .Cols.Add(oCD)
                    .Cols.Add(oFree)
                    .Cols.Add(oTax)
                    .Cols.Add(oAmount)
                End With
                With oRow
                    .Cols(0).Text = oQtyt
                    .Cols(0).DecPlace = 0
                    .Cols(1).Text = oDesct
                    If Len(oTaxableM) > 0 Then .Cols(1).Underline = True Else .Cols(1).Underline = False
                    .Cols(2).Text = oHSNt
                    ' SkipAsNumber is set on the HSN, MFG and batch columns, whose text is a code
                    ' that may consist only of digits.
                    .Cols(2).SkipAsNumber = True
                    .Cols(3).Text = oMFGt
                    .Cols(3).SkipAsNumber = True
                    .Cols(4).Text = oBatcht
                    .Cols(4).SkipAsNumber = True
                    .Cols(5).Text = oExpt
                    If Len(oTaxableM) > 0 Then .Cols(6).Underline = True Else .Cols(6).Underline = False
                    .Cols(6).Text = oMRPt
                    .Cols(7).Text = oTradet
                    .Cols(8).Text = oCDt
                    .Cols(8).DecPlace = 1
                    .Cols(9).Text = oTaxt
                    .Cols(9).DecPlace = 2
                    .Cols(10).Text = oAmountt
                End With
                .ToTable(oRow, 0)
            Next
            'd ) taxes details
            Dim oHead4_1 = .GetNew
            Dim oHead4_2 = .GetNew
            Dim oHead4_3 = .GetNew
            Dim oHead4_4 = .GetNew
            Dim oHead4_5 = .GetNew
            Dim oHead4_6 = .GetNew
            Dim oHead4_7 = .GetNew
            Dim oHead4_8 = .GetNew

            With oHead4_1
                .Text = "Tot Items"
                .Align = eHoriAlign.Right
                .Width = 90
                .SkipAsNumber = True
            End With
            With oHead4_2
                .Text = "Taxable Amt"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With oHead4_3
                .Text = "Tot ED"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With oHead4_4
                .Text = "Tot Free"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With oHead4_5
                .Text = "Tot GST"
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With oHead4_6
                .Text = ""
                .Width = 90
            End With
            With oHead4_7
                .Text = "Gross Total"
                .Align = eHoriAlign.Right
                .Width = 160
            End With
            With oHead4_8
                .Text = oT.FormatDec(mGrossTot, 2)
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 80
            End With
            Dim oRow4_1 = .GetNew
            With oRow4_1
                .Cols.Add(oHead4_1)
                .Cols.Add(oHead4_2)
                .Cols.Add(oHead4_3)
                .Cols.Add(oHead4_4)
                .Cols.Add(oHead4_5)
                .Cols.Add(oHead4_6)
                .Cols.Add(oHead4_7)
                .Cols.Add(oHead4_8)
            End With
            ' A top border on all eight cells separates the summary from the item lines.
            With oRow4_1
                .Cols(0).CellBorder = eCellBorder.Top
                .Cols(1).CellBorder = eCellBorder.Top
                .Cols(2).CellBorder = eCellBorder.Top
                .Cols(3).CellBorder = eCellBorder.Top
                .Cols(4).CellBorder = eCellBorder.Top
                .Cols(5).CellBorder = eCellBorder.Top
                .Cols(6).CellBorder = eCellBorder.Top
                .Cols(7).CellBorder = eCellBorder.Top
            End With
            oHead4_1.Text = "Tot Items"
            oHead4_2.Text = "Taxable AMT"
            ' For another state the third caption reads "Tot IGST" and the fourth stays blank,
            ' matching the value row below.
            oHead4_3.Text = If(mOtherState, "Tot IGST", "Tot CGST")
            oHead4_4.Text = If(mOtherState, "", "Tot SGST")
            oHead4_5.Text = "Tot GST"
            oHead4_7.Text = .GetCasing("Gross Total", eStrngCase.Proper)
            ' This text replaces the value set when the cell was created, so the caption row
            ' prints the summed NetAmt beside "Gross Total".
            oHead4_8.Text = oT.FormatDec(mTotTotal, 2)

            ' The captions set above must be in place before this call, because the same cell
            ' objects are rewritten for the value row that follows.
            .ToSummary(oRow4_1)
            ' The value row reuses the same eight cells with no borders.
            Dim oRow4_2 = .GetNew
            With oRow4_2
                .Cols.Add(oHead4_1)
                .Cols.Add(oHead4_2)
                .Cols.Add(oHead4_3)
                .Cols.Add(oHead4_4)
                .Cols.Add(oHead4_5)
                .Cols.Add(oHead4_6)
                .Cols.Add(oHead4_7)
                .Cols.Add(oHead4_8)
            End With
            With oRow4_2
                .Cols(0).CellBorder = eCellBorder.None
                .Cols(1).CellBorder = eCellBorder.None
                .Cols(2).CellBorder = eCellBorder.None
                .Cols(3).CellBorder = eCellBorder.None
                .Cols(4).CellBorder = eCellBorder.None
                .Cols(5).CellBorder = eCellBorder.None
                .Cols(6).CellBorder = eCellBorder.None
                .Cols(7).CellBorder = eCellBorder.None
            End With
            ' Item count without decimals, then BillAmt under "Taxable AMT".
            oHead4_1.Text = .FormatDec(cnt, 0)
            oHead4_2.Text = .FormatDec(BillAmt, 2)
            ' Within the state, CGST and SGST are each shown as half of the total item tax. For
            ' example, 36.50 prints as 18.25 and 18.25. For another state the whole tax is IGST.
            oHead4_3.Text = .FormatDec(If(mOtherState, mTotTax, mTotTax / 2), 2)
            oHead4_4.Text = If(mOtherState, "", .FormatDec(mTotTax / 2, 2))
            oHead4_5.Text = .FormatDec(mTotTax, 2)
            ' The last two cells carry the Add caption in proper case and the add amount.
            oHead4_7.Text = .GetCasing(oCaptionAdd, eStrngCase.Proper)
            oHead4_8.Text = .FormatDec(oAddAmt, 2)

            .ToSummary(oRow4_2)

            'LAST ROW
            Dim oHead5_1 = .GetNew
            Dim oHead5_2 = .GetNew
            Dim oHead5_3 = .GetNew
            Dim oHead5_4 = .GetNew
            Dim oHead5_5 = .GetNew
            Dim oHead5_6 = .GetNew
            Dim oHead5_7 = .GetNew
            With oHead5_1
                .Text = ""
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With oHead5_2
                .Text = ""
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With oHead5_3
                .Text = ""
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 90
            End With
            With oHead5_4
                .Text = ""
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 90
            End With
            With oHead5_5
                .Text = .GetCasing(oCaptionLess, eStrngCase.Proper)
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Right
                .Width = 340
            End With
            With oHead5_6
                .Text = .FormatDec(oLessAmt, 2)
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 80
            End With
            Dim oRow5_1 = .GetNew
            With oRow5_1
                .Cols.Add(oHead5_1)
                .Cols.Add(oHead5_2)
                .Cols.Add(oHead5_3)
                .Cols.Add(oHead5_4)
                .Cols.Add(oHead5_5)
                .Cols.Add(oHead5_6)
            End With
            ' First printing: the four left cells are blank, followed by the Less caption and
            ' amount.
            .ToSummary(oRow5_1)

            ' Second printing: the print time, an optional discount and the round-off amount.
            oHead5_1.Text = "Printed at"
            oHead5_2.Text = TimeOfDay.ToShortTimeString
            Dim mTotDis As Decimal = 0D
            ' Discount is the MRP total minus GrossAmt. For example, 1250.00 - 1180.00 prints
            ' 70.00 in bold 13pt, while a difference of 0.80 leaves both cells blank because only
            ' values above 1 are shown.
            mTotDis = mTotMRP - oGrossAmt
            If mTotDis > 1 Then
                oHead5_3.Text = "Discount"
                oHead5_3.Bold = True
                oHead5_4.Text = .FormatDec(mTotMRP - oGrossAmt, 2)
                oHead5_4.Bold = True
                oHead5_4.Font = New Font("Arial", StdFontSize + 3, FontStyle.Bold)
            Else
                oHead5_3.Text = ""
                oHead5_4.Text = ""
            End If
            oHead5_5.Text = "Round Off"
            oHead5_6.Text = .FormatDec(oRoundOff, 2)

            .ToSummary(oRow5_1)
            'Rs
            oHead5_1.Text = ""
            oHead5_2.Text = ""
            oHead5_3.Text = ""
            oHead5_4.Text = ""
            oHead5_5.Text = "NETT (Round)"
            oHead5_6.Text = .FormatDec(oGrossAmt, 2)
            oHead5_6.Bold = True


            .ToSummary(oRow5_1)

            Dim oHead6_1 = .GetNew
            Dim oHead6_2 = .GetNew
            Dim oHead6_3 = .GetNew
            With oHead6_1
                ' The amount in words is spelled from the same GrossAmt that the "NETT (Round)"
                ' line prints.
                .Text = .NumSpell(Val(oGrossAmt))
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 455
            End With
            With oHead6_2
                .Text = ""
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                ' Widths 455 and 65 match the first two footer cells below, so the amount-in-words
                ' line and the footer line up; the third cell has no width set.
                .Width = 60 + 5
            End With
            With oHead6_3
                .Text = ""
                .Font = New Font("Arial", StdFontSize + 1, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Right
            End With

            Dim oRow6_1 = .GetNew
            With oRow6_1
                .Cols.Add(oHead6_1)
                .Cols.Add(oHead6_2)
                .Cols.Add(oHead6_3)
            End With
            .ToSummary(oRow6_1)

            Dim oHead7_1 = .GetNew
            Dim oHead7_2 = .GetNew
            Dim oHead7_3 = .GetNew
            With oHead7_1
                ' Footer priority: a non-empty billRemarks option is appended to the fixed text.
                ' Otherwise, if the last receipt amount is above zero, its remarks follow the card
                ' note; failing both, only the fixed text prints.
                If Len(ModuleMain1.oOPTION1.billRemarks) > 0 Then
                    .Text = "[Powered by Hisab] :: Debit card and credit card accepted here " + ModuleMain1.oOPTION1.billRemarks
                Else
                    If mLastAmt > 0 Then
                        .Text = "Debit card and credit card accepted here ::  " + mLastRemarks
                    Else
                        .Text = "[Powered by Hisab] :: Debit card and credit card accepted here"
                    End If
                End If
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 455
            End With
            With oHead7_2
                .Text = "E. & O. E."
                .Font = oF1
                .Color = Color.Black
                .Align = eHoriAlign.Left
                .Width = 60 + 5
            End With
            With oHead7_3
                ' The five trailing spaces hold the right-aligned signature caption away from the
                ' right edge.
                .Text = "For " + BusinessData.Options.Company.Name + Space(5)
                .Font = New Font("Arial", StdFontSize + 1, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.Right

            End With

            Dim oRow7_1 = .GetNew
            With oRow7_1
                .Cols.Add(oHead7_1)
                .Cols.Add(oHead7_2)
                .Cols.Add(oHead7_3)
            End With
            ' This is the last summary row added before TableStop closes the table.
            .ToSummary(oRow7_1)

            '---- finish the table
            .TableStop()
        End With
    End Function

End Class
End Namespace
