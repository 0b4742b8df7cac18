' Builds and prints a landscape A5 tax invoice for one sale journal, and returns a status value.
' Bill-level values come from the current rows of BsMaster and BsTran. Party details come from the
' current row of BsItemLedger, and item lines come from that binding source's DataTable. Totals
' come from aggregate queries on itemtran filtered by journalID. Everything goes through one
' WinTable builder in a fixed order: header tables are added with ToTable and then registered with
' ToRepeat, then one ToTable call per item, then the footer tables through ToSummary, then
' TableStop. The column cells and footer cells are shared objects whose font, border and text are
' rewritten between uses.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.Reports
Imports HisabSys.BusinessData

Namespace HisabGST.oReports
Partial Public Class WIN

    ''' <summary>
    ''' journalID only filters the itemtran queries. BsMaster's current row supplies the voucher
    ''' number, date, amount, narration and the party's CrAccID. BsTran's current row supplies the
    ''' bill-level add, less, adjustment, round-off and gross amounts. BsItemLedger's current row
    ''' supplies party details, and its DataSource table supplies the printed item rows.
    ''' </summary>
    Public Function SaleBill16(ByVal journalID As Integer, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource,
                           ByVal BsItemLedger As BindingSource) As eRepoStatus
        ' oStatus is not reassigned anywhere below, so the caller always receives eRepoStatus.NA.
        Dim oStatus As eRepoStatus = eRepoStatus.NA

#Region "Page Settings Start"
        ' WinTable receives pg in its constructor, so every paper, margin and page-number setting
        ' has to be in place before WT is created.
        Dim pg As New tPgSettings
        With pg
            .SetPaper(tPgSettings.Papers.A5)
            .SetMargins(5, 0, 35, 35)
            .PageSettings.Landscape = True  'landscape
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With
#End Region
        ' WT is the single builder that every header, item and summary table goes through. It also
        ' supplies the Tools and FormatDec helpers used for dates and numbers, so it must exist
        ' before the master fields are read.
        Dim WT As New WinTable(pg, 0, WinTable.eWaitWindType.WaitWind)

        '------------------------------------------------
        Dim Amount As Decimal = 0D '<===Bind from BsMaster
        Dim voucherID As String = "" '<===Bind from BsMaster
        Dim BillDate As String = ""  '<===Bind from BsMaster
        Dim NarrationPrint As String = ""  '<===Bind from BsMaster

        ' If BsMaster is Nothing or empty, Amount stays 0 and the voucher, date and narration stay
        ' empty. The header then prints "Memo No." with a blank number and date, and the taxable
        ' amount prints as zero.
        If BsMaster IsNot Nothing Then
            If BsMaster.Count > 0 Then
                ' These four columns must hold values, because CDec, CStr and CDate throw
                ' InvalidCastException on DBNull.
                Amount = CDec(BsMaster.Current("dr_amt")) '<===Bind from BsMaster
                voucherID = CStr(BsMaster.Current("voucher_id")) '<===Bind from BsMaster
                BillDate = WT.Tools.DateAny(CDate(BsMaster.Current("journal_dt"))) '<===Bind from BsMaster
                NarrationPrint = CStr(BsMaster.Current("journal_remarks")) '<===Bind from BsMaster
            End If
        End If
        '------------------------------------------------
        Dim BillInOtherState As Boolean = False

        '------------------------------------------------
        ' Fetch ITEMTRAN figures for Summary - here below------------
        Dim GrossAmt As Decimal = 0D
        Dim AddAmt As Decimal = 0D
        Dim LessAmt As Decimal = 0D
        Dim RoundOff As Decimal = 0D
        Dim TotalNetPlus As Decimal = 0D
        Dim MemoNoCOS As String = ""
        Dim Otherinfo As String = ""
        Dim RegInfo As String = ""
        Dim AddLessName As String = "Add"
        Dim LessLessName As String = "Less"
        Dim RouteName As String = ""
        Dim AdjDesc As String = "Adjustment"
        Dim AcGSTN As String = ""
        Dim AdjAmt As Decimal = 0D
        Dim totCount As Integer = 0
        Dim totMRP As Decimal = 0
        Dim totED As Decimal = 0
        Dim totFree As Decimal = 0
        Dim totIdisc As Decimal = 0
        Dim totTdisc As Decimal = 0
        Dim totDisc As Decimal = 0
        Dim totTaxamt As Decimal = 0
        Dim totTrade As Decimal = 0
        Dim totAmount As Decimal = 0
        ' Now is only a default. The date is printed only when LastpayAmt > 0, and that can happen
        ' only after the last-payment query returns a row.
        Dim LastpayDate As Date = Now
        Dim LastpayAmt As Decimal = 0D
        Dim LastpayNarr As String = ""
        ' BsItemLedger is used without a Nothing check, so the caller must pass it with a current
        ' row. OtherState later decides whether the footer splits tax into CGST and SGST or shows
        ' it as IGST.
        AcGSTN = BsItemLedger.Current("CrAcGSTN").ToString
        BillInOtherState = CBool(BsItemLedger.Current("OtherState"))
        RegInfo = BsItemLedger.Current("RegNo").ToString
        ' Everything in this block runs only when BsTran has a current row. Otherwise the item
        ' totals, add, less, adjustment, round-off, gross amount, route and last payment all keep
        ' their defaults, and the footer prints zeros under the labels "Add", "Less" and
        ' "Adjustment".
        If BsTran IsNot Nothing Then
            If BsTran.Count > 0 Then
                ' These lines assign Object straight to Decimal, which relies on implicit
                ' late-bound conversion.
                GrossAmt = BsTran.Current("GrossAmt") '// <== Bind From BsTran
                AddAmt = BsTran.Current("AddAmt") '// <== Bind From BsTran
                LessAmt = BsTran.Current("LessAmt") '// <== Bind From BsTran
                AdjAmt = BsTran.Current("AdjAmt") '// <== Bind From BsTran
                RoundOff = BsTran.Current("RoundOffAmt") '// <== Bind From BsTran
                MemoNoCOS = CStr(BsTran.Current("T1")) '// <== Bind From BsTran
                Otherinfo = CStr(BsTran.Current("T11")) '// <== Bind From BsTran


                ' A NULL TCS amount is treated as zero instead of being passed to CDec.
                If IsDBNull(BsTran.Current("TCSamount")) Then '// <== Bind From BsTran
                    TotalNetPlus = 0D
                Else '// <== Bind From BsTran
                    TotalNetPlus = CDec(BsTran.Current("TCSamount")) '// <== Bind From BsTran
                End If

                ' One aggregate over every itemtran line of this journal. Free goods are valued at
                ' MRP. For example, lines with mrpall 50, totqty 12 and freeqty 2 give totMRP 600
                ' and totFree 100. The trade value is billRate*qty, and totAmount is the sum of
                ' NetAmt, which is printed as Gross Total.
                Dim SQL As String = "SELECT COUNT(ItemID) as totCount,SUM(mrpall*totqty) as totMRP,SUM(NetAmt) as totAmount,SUM(billRate*qty) as totTrade,SUM(EDamt*qty) as totED,SUM(mrpall*freeqty) as totFree,SUM(TaxAmt) as totTax " &
                "FROM itemtran WHERE journalID = " + journalID.ToString
                Using rd As SqlDataReader = DataMaster.oSQL.Run.Reader(SQL, eConnString.BussinessOrData)
                    If rd.HasRows Then
                        ' An aggregate query with no GROUP BY returns exactly one row, so this
                        ' loop body runs once.
                        While rd.Read
                            totCount = rd("totCount")
                            totMRP = rd("totMRP")
                            totAmount = rd("totAmount")
                            totTrade = rd("totTrade")
                            totED = rd("totED")
                            totFree = rd("totFree")
                            totTaxamt = rd("totTax")
                        End While
                    End If
                End Using
                ' Item discount per line is percent × (billRate − EDamt) × qty / 100. For example,
                ' 5% with billRate 110, EDamt 10 and qty 4 gives 5 × 100 × 4 × 0.01 = 20. Trade
                ' discount on the next line uses the same formula with TradeDiscPercent.
                totIdisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString)
                totTdisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalID = " + journalID.ToString)
                ' totDisc keeps its sign here. The footer prints Math.Abs(totDisc), so a negative
                ' sum still shows as a positive discount.
                totDisc = totIdisc + totTdisc

                ' The add and less labels are built as the word "Add" or "Less" followed by the
                ' bill's trimmed description. For example, the description "Freight" gives "Add
                ' Freight".
                AddLessName = "Add " + BsTran.Current("AddDescription").ToString.Trim
                LessLessName = "Less " + BsTran.Current("LessDescription").ToString.Trim
                AdjDesc = BsTran.Current("AdjDescription").ToString.Trim

                AddLessName = IIf(AddLessName.Length > 0, AddLessName, "Add")
                LessLessName = IIf(LessLessName.Length > 0, LessLessName, "Less")
                AdjDesc = IIf(AdjDesc.Length > 0, AdjDesc, "Adjustment")

                ' The route name is shown in the header after Otherinfo, in square brackets.
                RouteName = BsItemLedger.Current("RouteName") '// <== Bind From BsItemLedger

                If BsMaster IsNot Nothing AndAlso BsMaster.Count > 0 Then
                ' Finds the party's most recent journal entry made from the Receive or Journal
                ' screen, using the CrAccID from BsMaster. Its date, dr_amt and remarks feed the
                ' bottom line, and only when no bill remarks option is set.
                Using DT As DataTable = DataMaster.oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" + BsMaster.Current("CrAccID").ToString + " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc", -100)
                    If DT.Rows.Count > 0 Then
                        LastpayDate = DT.Rows(0)("journal_dt").ToString
                        ' Val turns empty or non-numeric text into 0. A zero LastpayAmt leaves the
                        ' last-payment text out of the bottom line.
                        LastpayAmt = Val(DT.Rows(0)("dr_amt").ToString)
                        LastpayNarr = DT.Rows(0)("journal_remarks").ToString
                    End If
                End Using
                End If
            End If
        End If
        '------------------------------------------------
#Region "Page Header [REPEATING ELEMENTS]  [ADD MORE CELLS ACCORDINGLY]"
        ' sFont (Arial 9) is the base font for most cells. sFontB is derived from it at size 11
        ' for the title.
        Dim sFont As Font = New Font("Arial", 9, FontStyle.Regular)
        Dim sFontB As Font = WT.Font2Font(sFont, 11)

        ' Title cell, 80 wide and centred, added as the first header table.
        Dim T As tDocuTbl = WT.GetNew
        With T
            .Text = "TAX INVOICE"
            .Font = sFontB
            .Color = Color.Black
            .Width = 80
            .Align = eHoriAlign.Center
        End With

        'Columns
        Dim CQty As tDocuTbl = WT.GetNew
        Dim CFr As tDocuTbl = WT.GetNew
        Dim CNm As tDocuTbl = WT.GetNew
        Dim CHsn As tDocuTbl = WT.GetNew
        Dim CMfg As tDocuTbl = WT.GetNew
        Dim CBatch As tDocuTbl = WT.GetNew
        Dim CExp As tDocuTbl = WT.GetNew
        Dim CMRP As tDocuTbl = WT.GetNew
        Dim CRate As tDocuTbl = WT.GetNew
        Dim CDisc As tDocuTbl = WT.GetNew
        Dim CTax As tDocuTbl = WT.GetNew
        Dim CNet As tDocuTbl = WT.GetNew
        Dim CAmount As tDocuTbl = WT.GetNew
        Dim CRem As tDocuTbl = WT.GetNew
        Dim CRem1 As tDocuTbl = WT.GetNew
        ' The item column widths add up to 780 (45+35+175+50+40+90+40+55+55+35+35+55+70). Each
        ' footer row is sized to the same 780.
        With CQty
            .Text = "Qty."
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 45
        End With

        With CFr
            .Text = "Fr."
            .Font = sFont
            .Align = eHoriAlign.Right
            .Color = Color.Black
            .Width = 35
        End With

        ' The description column has its own 8-point font. The item loop replaces it on every row,
        ' switching between bold and regular.
        With CNm
            .Text = "  Description"
            .Font = New Font("Arial", 8, FontStyle.Regular)
            .Color = Color.Black
            .Width = 175
        End With

        With CHsn
            .Text = "HSN"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 50
        End With

        With CMfg
            .Text = "MFG"
            .Font = sFont
            .Color = Color.Black
            .Width = 40
        End With


        With CBatch
            .Text = "Batch"
            .Font = sFont
            .Color = Color.Black
            .Width = 90
        End With

        With CExp
            .Text = "Exp"
            .Font = sFont
            .Width = 40
        End With

        With CMRP
            .Text = "MRP"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With CRate
            .Text = "Rate"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With CDisc
            .Text = "Dis"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 35
        End With

        With CTax
            .Text = "GST"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 35
        End With

        With CNet
            .Text = "Nett"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 55
        End With

        With CAmount
            .Text = "Amount"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 70
        End With

        With CRem
            .Text = "Rem"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 20
        End With

        With CRem1
            .Text = "H1"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 20
        End With

        ' The order of the Cols.Add calls fixes the indexes used later in CTitleB and Cs: 0 Qty, 1
        ' Fr., 2 Description, 3 HSN, 4 MFG, 5 Batch, 6 Exp, 7 MRP, 8 Rate, 9 Dis, 10 GST, 11 Nett,
        ' 12 Amount.
        Dim CTitle As tDocuTbl = WT.GetNew
        With CTitle
            .Cols.Add(CQty)
            .Cols.Add(CFr)
            .Cols.Add(CNm)
            .Cols.Add(CHsn)
            .Cols.Add(CMfg)
            .Cols.Add(CBatch)
            .Cols.Add(CExp)
            .Cols.Add(CMRP)
            .Cols.Add(CRate)
            .Cols.Add(CDisc)
            .Cols.Add(CTax)
            .Cols.Add(CNet)
            .Cols.Add(CAmount)

        End With

        ' Header body is four two-cell rows. In each, a 400-wide cell holds company data and a
        ' 100-wide cell holds bill or party data.
        Dim T1Sub As tDocuTbl = WT.GetNew
        Dim T1_1 As tDocuTbl = WT.GetNew
        Dim T1_2 As tDocuTbl = WT.GetNew
        Dim T1_3 As tDocuTbl = WT.GetNew
        Dim T2 As tDocuTbl = WT.GetNew
        Dim T2_1 As tDocuTbl = WT.GetNew
        Dim T3 As tDocuTbl = WT.GetNew
        Dim T3_1 As tDocuTbl = WT.GetNew
        Dim T4_1 As tDocuTbl = WT.GetNew
        Dim T4 As tDocuTbl = WT.GetNew
        Dim T5 As tDocuTbl = WT.GetNew
        Dim T5_1 As tDocuTbl = WT.GetNew


        With T2
            .Text = BusinessData.Options.Company.Name
            .Font = New Font("Arial", 12, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With
        With T2_1
            ' BillDate was already formatted by WT.Tools.DateAny when BsMaster was read, so it is
            ' concatenated here as text.
            .Text = "Memo No. " + voucherID + "  Memo Date : " + BillDate
            .Font = New Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With
        With T1Sub
            .Cols.Add(T2)
            .Cols.Add(T2_1)
        End With

        With T3
            .Text = BusinessData.Options.Company.Address1
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With T3_1
            ' MemoNoCOS comes from BsTran column T1 and prints in bold under the memo number line.
            .Text = MemoNoCOS
            .Font = New Font("Arial", 11, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With
        With T1_1
            .Cols.Add(T3)
            .Cols.Add(T3_1)
        End With

        With T4
            .Text = BusinessData.Options.Company.Address2
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With T4_1
            ' Always prints the bracketed route. With an empty Otherinfo and an empty RouteName,
            ' the cell reads " [Route : ]".
            .Text = Otherinfo + " [Route : " + RouteName + "]"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With T1_2
            .Cols.Add(T4)
            .Cols.Add(T4_1)
        End With

        With T5 'GSTN
            .Text = "GSTN : " + BusinessData.Options.Company.tin + "  DL : " + BusinessData.Options.Company.dl_no
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 400
        End With

        With T5_1
            ' The trimmed length picks the label. 15 characters prints "GSTN", 10 characters
            ' prints "PAN", and any other length prints "GSTN : N/A". RegInfo follows "DL :" in
            ' all three cases.
            If Len(AcGSTN.ToString.Trim()) = 15 Then
                .Text = "GSTN : " + AcGSTN + " ::  DL : " + RegInfo
            ElseIf Len(AcGSTN.ToString.Trim()) = 10 Then
                .Text = "PAN : " + AcGSTN + " ::  DL : " + RegInfo
            Else
                .Text = "GSTN : N/A ::  DL : " + RegInfo
            End If
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 100
        End With

        With T1_3
            .Cols.Add(T5)
            .Cols.Add(T5_1)
        End With

        ' Header tables go into the table in this order: title, name and memo, address 1, address
        ' 2, tax IDs. The bold column header follows them.
        WT.ToTable(T, 0)
        WT.ToTable(T1Sub, 0)
        WT.ToTable(T1_1, 0)
        WT.ToTable(T1_2, 0)
        WT.ToTable(T1_3, 0)

        ' Header captions are taken from GetClone(CTitle). All 13 columns, indexes 0 to 12, get
        ' the bold font and a top-and-bottom border.
        Dim CTitleB As tDocuTbl = WT.GetClone(CTitle)
        Dim sFontBD As Font = WT.Font2Font(sFont, FontStyle.Bold)
        With CTitleB
            .Cols(0).Font = sFontBD
            .Cols(1).Font = sFontBD
            .Cols(2).Font = sFontBD
            .Cols(3).Font = sFontBD
            .Cols(4).Font = sFontBD
            .Cols(5).Font = sFontBD
            .Cols(6).Font = sFontBD
            .Cols(7).Font = sFontBD
            .Cols(8).Font = sFontBD
            .Cols(9).Font = sFontBD
            .Cols(10).Font = sFontBD
            .Cols(11).Font = sFontBD
            .Cols(12).Font = sFontBD
        End With

        With CTitleB
            .Cols(0).CellBorder = eCellBorder.TopBottom
            .Cols(1).CellBorder = eCellBorder.TopBottom
            .Cols(2).CellBorder = eCellBorder.TopBottom
            .Cols(3).CellBorder = eCellBorder.TopBottom
            .Cols(4).CellBorder = eCellBorder.TopBottom
            .Cols(5).CellBorder = eCellBorder.TopBottom
            .Cols(6).CellBorder = eCellBorder.TopBottom
            .Cols(7).CellBorder = eCellBorder.TopBottom
            .Cols(8).CellBorder = eCellBorder.TopBottom
            .Cols(9).CellBorder = eCellBorder.TopBottom
            .Cols(10).CellBorder = eCellBorder.TopBottom
            .Cols(11).CellBorder = eCellBorder.TopBottom
            .Cols(12).CellBorder = eCellBorder.TopBottom
        End With
        WT.ToTable(CTitleB, 0)

        ' The same six header tables already added with ToTable are registered with ToRepeat,
        ' matching this region's "repeating elements" heading.
        WT.ToRepeat(T)
        WT.ToRepeat(T1Sub)
        WT.ToRepeat(T1_1)
        WT.ToRepeat(T1_2)
        WT.ToRepeat(T1_3)
        WT.ToRepeat(CTitleB)
#End Region

        ' One printed row is made for each DataRow in BsItemLedger's DataSource, in table order,
        ' with no filtering here. DataSource is accessed late-bound through .Rows, so it must be a
        ' DataTable.
        For Each Row As DataRow In BsItemLedger.DataSource.Rows
            ' Despite its name, rate holds the quantity at one decimal, and it fills the Qty
            ' column.
            Dim rate As String = WT.FormatDec(Row("qty"), 1)
            Dim freeQ As String = WT.FormatDec(Row("freeqty"), 1)
            ' Names are cut to 23 characters after a two-space indent. Items with a DrugType
            ' instead use 20 characters plus "(" and the first two DrugType characters and ")",
            ' which is 24 characters in all.
            Dim uName As String = "  " & ModuleSystem.Left(Row("nm").ToString, 23)
            Dim Hsn As String
            ' The check reads "HSN" and the value reads "hsn". DataRow column lookup ignores case
            ' when only one column matches, so both read the same field. The code is cut to 6
            ' characters.
            If Row("HSN").ToString.Trim = "" Then
                Hsn = ""
            Else
                Hsn = ModuleSystem.Left(Row("hsn").ToString.Trim, 6)
            End If
            Dim Mfg As String
            ' The manufacturer text is limited to its first 3 characters.
            If Len(Row("MFG").ToString) > 3 Then
                Mfg = Row("MFG").ToString.Substring(0, 3)
            Else
                Mfg = Row("MFG").ToString
            End If
            Dim mybatch As String = ModuleSystem.Left(Row("mybatch").ToString.Trim, 11)
            Dim expdt As String
            ' An empty expiry prints blank. Otherwise the date prints as month and two-digit year
            ' ("MM/yy").
            If Row("expdt").ToString <> "" Then
                expdt = CDate(Row("expdt")).ToString("MM/yy")
            Else
                expdt = ""
            End If
            Dim mrpall As String = WT.FormatDec(Row("mrpall"), 2)
            Dim billRate As String = WT.FormatDec(Row("billrate"), 2)
            ' The Dis column adds the absolute values of both percentages. For example, trade −2
            ' and item 3 print "5.0".
            Dim idiscPercent As String = WT.FormatDec(Math.Abs(Row("tradediscpercent")) + Math.Abs(Row("idiscPercent")), 1)
            Dim taxPercent As String = WT.FormatDec(Row("taxpercent"), 0)
            Dim netRate As String
            ' Nett rate spreads the line amount over paid plus free quantity. For example, NetAmt
            ' 110 with qty 10 and freeqty 1 gives 10.00. The rate prints "0" when NetAmt is not
            ' positive or when qty plus freeqty is not positive, so no division by zero happens.
            If Row("NetAmt") > 0 And (Row("qty") + Row("freeqty")) > 0 Then
                netRate = WT.Tools.FormatDec(Row("NetAmt") / (Row("qty") + Row("freeqty")), 2)
            Else
                netRate = "0"
            End If
            Dim NetAmt As String = WT.FormatDec(Row("NetAmt"), 2)
            Dim Remarks As String = Row("remarks").ToString.Trim
            Dim drugtyp As String = Row("DrugType").ToString.Trim

            ' CMfg and CMRP are shared template cells reused on every pass. Their font is
            ' therefore set in both branches, so one row with remarks does not leave the underline
            ' on the rows after it.
            If Len(Remarks) > 0 Then
                CMfg.Font = New Font("Arial", 8, FontStyle.Underline)
                CMRP.Font = New Font("Arial", 9, FontStyle.Underline)
            Else
                CMfg.Font = New Font("Arial", 8, FontStyle.Regular)
                CMRP.Font = New Font("Arial", 9, FontStyle.Regular)
            End If

            ' The same reasoning applies to CNm: bold marks drug-type items, and regular must be
            ' restored explicitly for the next row.
            If Len(drugtyp) > 0 Then
                uName = "  " & ModuleSystem.Left(Row("nm").ToString, 20) & "(" & ModuleSystem.Left(Row("DrugType").ToString, 2) & ")"
                CNm.Font = New Font("Arial", 8, FontStyle.Bold)
            Else
                CNm.Font = New Font("Arial", 8, FontStyle.Regular)
            End If


            ' Each item gets a new table built from the same 13 template cells in header order, so
            ' the indexes below match the column captions.
            Dim Cs As tDocuTbl = WT.GetNew
            With Cs 'Columns
                .Cols.Add(CQty)
                .Cols.Add(CFr)
                .Cols.Add(CNm)
                .Cols.Add(CHsn)
                .Cols.Add(CMfg)
                .Cols.Add(CBatch)
                .Cols.Add(CExp)
                .Cols.Add(CMRP)
                .Cols.Add(CRate)
                .Cols.Add(CDisc)
                .Cols.Add(CTax)
                .Cols.Add(CNet)
                .Cols.Add(CAmount)
            End With

            With Cs
                ' Cells 2 and 7 are underlined only when the row has remarks, matching the font
                ' change on the MFG and MRP templates.
                .Cols(0).Text = rate
                .Cols(1).Text = freeQ
                .Cols(1).SkipAsNumber = True
                If Len(Remarks) > 0 Then
                    .Cols(2).Underline = True
                Else
                    .Cols(2).Underline = False
                End If
                .Cols(2).Text = uName
                .Cols(3).Text = Hsn
                .Cols(3).DecPlace = 0
                .Cols(4).Text = Mfg
                .Cols(5).Text = mybatch
                .Cols(5).DecPlace = 0
                .Cols(5).SkipAsNumber = True
                .Cols(6).Text = expdt
                If Len(Remarks) > 0 Then
                    .Cols(7).Underline = True
                Else
                    .Cols(7).Underline = False
                End If
                .Cols(7).Text = mrpall
                .Cols(8).Text = billRate
                .Cols(9).Text = idiscPercent
                .Cols(9).DecPlace = 1
                .Cols(10).Text = taxPercent
                .Cols(10).DecPlace = 0
                .Cols(11).Text = netRate
                .Cols(12).Text = NetAmt
            End With
            ' The row is added immediately, before the next pass changes the shared templates'
            ' fonts.
            WT.ToTable(Cs, 0)
        Next
        'Footer
        Dim Fs1 As tDocuTbl = WT.GetNew
        Dim Fs3 As tDocuTbl = WT.GetNew
        Dim Fs4 As tDocuTbl = WT.GetNew
        Dim Fs5 As tDocuTbl = WT.GetNew
        Dim Fs6 As tDocuTbl = WT.GetNew
        Dim Fs8 As tDocuTbl = WT.GetNew
        Dim Fs9 As tDocuTbl = WT.GetNew

        With Fs1
            .Text = "Tot Items"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Fs3
            .Text = "Taxable Amt"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Fs4
            .Text = "Tot ED"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Fs5
            .Text = "Tot Free"
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Fs6
            .Text = "Tot GST"
            .Align = eHoriAlign.Right
            .Width = 90
        End With


        ' CRem1, the "H1" template above, becomes an empty 90-wide spacer in both footer rows.
        With CRem1
            .Text = ""
            .Width = 90
        End With

        With Fs8
            .Text = "Gross Total"
            .Align = eHoriAlign.Right
            .Width = 160
        End With
        With Fs9
            .Text = WT.FormatDec(totTrade, 2)
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With

        'Footer
        Dim Fss As tDocuTbl = WT.GetNew
        With Fss
            .Cols.Add(Fs1)
            .Cols.Add(Fs3)
            .Cols.Add(Fs4)
            .Cols.Add(Fs5)
            .Cols.Add(Fs6)
            .Cols.Add(CRem1)
            .Cols.Add(Fs8)
            .Cols.Add(Fs9)
        End With

        ' The label row gets Grid borders on all 8 cells.
        With Fss
            .Cols(0).CellBorder = eCellBorder.Grid
            .Cols(1).CellBorder = eCellBorder.Grid
            .Cols(2).CellBorder = eCellBorder.Grid
            .Cols(3).CellBorder = eCellBorder.Grid
            .Cols(4).CellBorder = eCellBorder.Grid
            .Cols(5).CellBorder = eCellBorder.Grid
            .Cols(6).CellBorder = eCellBorder.Grid
            .Cols(7).CellBorder = eCellBorder.Grid
        End With

        ' Labels are set after the cells are added to Fss. A bill to another state shows "Tot
        ' IGST" and leaves the SGST label blank.
        Fs1.Text = WT.GetCasing("Tot Items", eStrngCase.Normal)
        Fs3.Text = WT.GetCasing("Taxable AMT", eStrngCase.Normal)
        If Not BillInOtherState Then
            Fs4.Text = "Tot CGST"
            Fs5.Text = "Tot SGST"
        Else
            Fs4.Text = "Tot IGST"
            Fs5.Text = ""
        End If
        Fs6.Text = "Tot GST"
        Fs8.Text = WT.GetCasing("Gross Total", eStrngCase.Normal)
        ' In the label row, the Gross Total cell carries the sum of NetAmt over the items.
        Fs9.Text = WT.FormatDec(totAmount, 2)
        ' The label row is passed first. The same Fs cells then get new text and no borders for
        ' the value row.
        WT.ToSummary(Fss)

        ' Fsq holds the same cell objects as Fss. Only the border and text changes made between
        ' the two ToSummary calls set the value row apart from the label row.
        Dim Fsq As tDocuTbl = WT.GetNew
        With Fsq
            .Cols.Add(Fs1)
            .Cols.Add(Fs3)
            .Cols.Add(Fs4)
            .Cols.Add(Fs5)
            .Cols.Add(Fs6)
            .Cols.Add(CRem1)
            .Cols.Add(Fs8)
            .Cols.Add(Fs9)
        End With
        With Fsq
            .Cols(0).CellBorder = eCellBorder.None
            .Cols(1).CellBorder = eCellBorder.None
            .Cols(2).CellBorder = eCellBorder.None
            .Cols(3).CellBorder = eCellBorder.None
            .Cols(4).CellBorder = eCellBorder.None
            .Cols(5).CellBorder = eCellBorder.None
            .Cols(6).CellBorder = eCellBorder.None
            .Cols(7).CellBorder = eCellBorder.None
        End With

        Fs1.Text = WT.FormatDec(totCount, 0)
        ' The taxable amount shown is the master dr_amt, not a sum of item lines.
        Fs3.Text = WT.FormatDec(Amount, 2)
        If Not BillInOtherState Then
            ' Within the state, tax is split evenly. For example, totTaxamt 36.50 prints 18.25 as
            ' CGST and 18.25 as SGST. For another state, the whole 36.50 prints as IGST and the
            ' SGST cell is blank.
            Fs4.Text = WT.FormatDec(totTaxamt / 2, 2)
            Fs5.Text = WT.FormatDec(totTaxamt / 2, 2)
        Else
            Fs4.Text = WT.FormatDec(totTaxamt, 2)
            Fs5.Text = ""
        End If
        Fs6.Text = WT.FormatDec(totTaxamt, 2)
        ' The last two cells of the value row become the add label and AddAmt, placed under "Gross
        ' Total".
        Fs8.Text = WT.GetCasing(AddLessName, eStrngCase.Normal)
        Fs9.Text = WT.FormatDec(AddAmt, 2)
        WT.ToSummary(Fsq)

        ' Second footer block, widths 90×5 + 250 + 80 = 780. Total MRP's label sits at 360 to 450,
        ' and its value in the next row lands in the same span.
        Dim Fs10 As tDocuTbl = WT.GetNew
        Dim Fs101 As tDocuTbl = WT.GetNew
        Dim Fs102 As tDocuTbl = WT.GetNew
        Dim Fs103 As tDocuTbl = WT.GetNew
        Dim Fs104 As tDocuTbl = WT.GetNew
        Dim Fs11 As tDocuTbl = WT.GetNew
        Dim Fss1 As tDocuTbl = WT.GetNew
        Dim Fs121 As tDocuTbl = WT.GetNew
        With Fs10
            .Text = "Tot Free"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Fs101
            ' This is the free-goods value at MRP from the itemtran aggregate.
            .Text = .FormatDec(totFree, 2)
            .Font = sFont
            .Color = Color.Black
            .Align = HisabSys.eHoriAlign.Left
            .Width = 90
        End With
        With Fs102
            .Text = "Tot Discount"
            .Font = sFont
            .Color = Color.Black
            .Align = HisabSys.eHoriAlign.Right
            .Width = 90
        End With
        With Fs103
            .Text = .FormatDec(Math.Abs(totDisc), 2)
            .Font = sFont
            .Color = Color.Black
            .Align = HisabSys.eHoriAlign.Left
            .Width = 90
        End With
        With Fs104
            .Text = "Total MRP"
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Fs11
            .Text = .GetCasing(LessLessName, eStrngCase.Normal)
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 250
        End With
        With Fss1
            .Text = .FormatDec(LessAmt, 2)
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With
        Dim Fsq2 As tDocuTbl = WT.GetNew
        With Fsq2
            .Cols.Add(Fs10)
            .Cols.Add(Fs101)
            .Cols.Add(Fs102)
            .Cols.Add(Fs103)
            .Cols.Add(Fs104)
            .Cols.Add(Fs11)
            .Cols.Add(Fss1)
        End With

        WT.ToSummary(Fsq2)

        ' Third row widths are 270 + 90 + 90 + 250 + 80 = 780. Fs121 sits under "Tot Discount",
        ' Fs122 under "Total MRP", and Fs123 and Fs124 under the less label and amount.
        Dim Fs12 As tDocuTbl = WT.GetNew
        Dim Fs122 As tDocuTbl = WT.GetNew
        Dim Fs123 As tDocuTbl = WT.GetNew
        Dim Fs124 As tDocuTbl = WT.GetNew
        With Fs12
            .Text = "Adjustment"
            .Font = sFont
            .Color = Color.Black
            .Align = HisabSys.eHoriAlign.Right
            .Width = 270
        End With
        With Fs121
            .Text = .FormatDec(Math.Abs(totDisc), 2)
            .Font = sFont
            .Color = Color.Black
            .Align = HisabSys.eHoriAlign.Left
            .Width = 90
        End With
        With Fs122
            .Text = .FormatDec(totMRP, 2)
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 90
        End With
        With Fs123
            .Text = .GetCasing(LessLessName, eStrngCase.Normal)
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 250
        End With
        With Fs124
            .Text = .FormatDec(LessAmt, 2)
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Right
            .Width = 80
        End With
        Dim Fsq3 As tDocuTbl = WT.GetNew
        With Fsq3
            .Cols.Add(Fs12)
            .Cols.Add(Fs121)
            .Cols.Add(Fs122)
            .Cols.Add(Fs123)
            .Cols.Add(Fs124)
        End With
        ' The initial texts set above are replaced here: the adjustment description and amount,
        ' totMRP, and the round-off label and amount.
        Fs12.Text = WT.GetCasing(AdjDesc, eStrngCase.Normal)
        Fs121.Text = WT.FormatDec(AdjAmt, 2)
        Fs122.Text = WT.FormatDec(totMRP, 2)
        Fs123.Text = "Round Off"
        Fs124.Text = WT.FormatDec(RoundOff, 2)
        WT.ToSummary(Fsq3)

        ' Fs102, the "Tot Discount" label in the row already summarised, is reused as a 600-wide
        ' cell for narration and ledger balance.
        Fs102.Text = ""
        Fs102.Font = sFont
        Fs102.Color = Color.Black
        Fs102.Align = eHoriAlign.Left
        Fs102.Width = 600
        Dim LedgBal As Decimal
        ' When the option is on, the party's NetBalance is read by the CrAccID of BsMaster's
        ' current row, so BsMaster must have a current row here. A zero balance with a narration
        ' prints the narration only. A non-zero balance with no narration prints the balance only.
        ' Both present prints "balance :: narration", and neither leaves the cell empty.
        If ModuleMain1.oOPTION1.PrintBalanceOnBill = True Then
            LedgBal = 0D
            LedgBal = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
            If IsDBNull(LedgBal) Then
            Else
                If LedgBal <> 0D Then
                    LedgBal = DataMaster.oSQL.Run.GetValue("select NetBalance from AccLedgerList where hID = " + BsMaster.Current("CrAccID").ToString, eConnString.BussinessOrData)
                Else
                    LedgBal = 0D
                End If
            End If

            If LedgBal = 0D And Len(NarrationPrint) > 0 Then
                Fs102.Text = NarrationPrint
            ElseIf Len(NarrationPrint) = 0 And LedgBal <> 0D Then
                Fs102.Text = "Last ledger Balance is " & WT.FormatDec(LedgBal, 2).ToString
            ElseIf LedgBal <> 0D And Len(NarrationPrint) > 0 Then
                Fs102.Text = "Last ledger Balance is " & WT.FormatDec(LedgBal, 2).ToString & " :: " & NarrationPrint
            End If
        Else
            If Len(NarrationPrint) > 0 Then
                Fs102.Text = NarrationPrint
            Else
                Fs102.Text = ""
            End If
        End If
        ' Fs104 and Fs11 are reused as well: the label becomes "NETT (Round)" and the value
        ' becomes the bill's GrossAmt, in bold.
        Fs104.Width = 100
        Fs104.Text = "NETT (Round)"
        Fs11.Text = WT.FormatDec(GrossAmt, 2)
        Fs11.Bold = True

        'Sub-footer
        Dim Fss2 As tDocuTbl = WT.GetNew
        With Fss2
            .Cols.Add(Fs102)
            .Cols.Add(Fs104)
            .Cols.Add(Fs11)
        End With
        WT.ToSummary(Fss2)

        Dim Fs13 As tDocuTbl = WT.GetNew
        Dim Fs131 As tDocuTbl = WT.GetNew
        Dim Fs132 As tDocuTbl = WT.GetNew
        With Fs13
            ' NumSpell's text for GrossAmt, the same figure printed beside "NETT (Round)", fills a
            ' 445-wide left cell.
            .Text = .NumSpell(Val(GrossAmt))
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 445
        End With
        With Fs131
            .Text = "E. & O. E."
            .Font = sFont
            .Color = Color.Black
            .Align = eHoriAlign.Left
            .Width = 65
        End With
        With Fs132
            ' The signature line adds five trailing spaces to the company name. Its width is never
            ' set.
            .Text = "For " + BusinessData.Options.Company.Name + Space(5)
            .Font = New Font("Arial", 10, FontStyle.Bold)
            .Color = Color.Black
            .Align = eHoriAlign.Right
        End With
        Dim Fss3 As tDocuTbl = WT.GetNew
        With Fss3
            .Cols.Add(Fs13)
            .Cols.Add(Fs131)
            .Cols.Add(Fs132)
        End With
        WT.ToSummary(Fss3)

        Dim Fs14 As tDocuTbl = WT.GetNew
        With Fs14
            ' Bill remarks from the option take priority. Otherwise the last payment appears when
            ' its amount is above zero, with the date as dd-MM-yyyy. If neither applies, only the
            ' fixed bracketed tag is printed.
            If Len(oOPTION1.billRemarks) > 0 Then
                .Text = "[Powered by Hisab] :: " & oOPTION1.billRemarks
            ElseIf LastpayAmt > 0 Then
                .Text = "[Powered by Hisab] :: " +
                    "Last payment received " & .RsSymbol.ToString & " " & LastpayAmt.ToString &
                    "  Date : " & LastpayDate.ToString("dd-MM-yyyy") & " " &
                    LastpayNarr
            Else
                .Text = "[Powered by Hisab]"
            End If
            .Font = sFont
            .Color = Color.Black
            .Align = HisabSys.eHoriAlign.Left
            .Width = 700
        End With

        Dim Fss4 As tDocuTbl = WT.GetNew

        With Fss4
            .Cols.Add(Fs14)
        End With

        WT.ToSummary(Fss4)
        ' TableStop comes after every ToSummary call, so all content has to be added before this
        ' point.
        WT.TableStop()

        ' Returns the status still holding eRepoStatus.NA.
        Return oStatus

    End Function

End Class
End Namespace
