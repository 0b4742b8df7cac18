' Builds and shows a printable credit note for one sale return, identified by journalGUID, using
' the WinTable report engine. Header figures come from the current rows of the master and
' transaction binding sources, plus single-value lookup queries. The item lines are read again
' from ItemLedger for the same journal. Layout goes in a fixed order: a title and four
' company/party rows, a bordered column header, the same blocks registered to repeat, one table
' row per item, then summary rows for round-off, the amount in words, remarks and the adjusted
' reference, closed by TableStop. One nine-column row template, oRowHdr, sets the column widths
' for both the header and every item line.
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' journalGUID is the key for the AdjustedReturn and ItemLedger queries. BsMaster and BsTran
    ''' are read only at their Current row, so the caller must position both on the voucher being
    ''' printed before calling.
    ''' </summary>
    Function SaleReturn4(ByVal journalGUID As String, BsMaster As BindingSource, BsTran As BindingSource, BsItemLedger As BindingSource) As eRepoStatus
        Dim RepoStatus As eRepoStatus = eRepoStatus.NA

        ' The page settings are filled in before the WinTable is built, because its constructor
        ' takes them as its first argument.
        Dim pgSett As New HisabSys.Reports.tPgSettings

        With pgSett
            .SetPaper(.Papers.HisabBill)
            .SetMargins(15, 10, 50, 25)
            ' Page numbering is switched on but left off the first page, printed with the "Page :"
            ' prefix and offset by 20 on the Y axis.
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            ' Once the preview has been printed, its window closes on its own.
            .ClosePreviewAfterPrint = True
        End With

        Dim oRpt As New Reports.WinTable(pgSett, 0, Reports.WinTable.eWaitWindType.WaitWind)

        With oRpt
            '==============================================================================================================================================
            Dim NetTotalAmt As Decimal = 0

            Dim BillNo As String = ""
            Dim BillDate As String = ""
            Dim Remarks As String = ""

            ' When BsMaster is Nothing or has no rows, BillNo, BillDate and Remarks stay empty
            ' strings, so the header still prints with a blank note number and date. The Current
            ' values are Objects converted implicitly to String, and a DBNull value makes that
            ' conversion throw. The journal date is passed through Tools.DateAny before it is
            ' shown.
            If BsMaster IsNot Nothing Then
                If BsMaster.Count > 0 Then
                    NetTotalAmt = BsMaster.Current("dr_amt")
                    BillNo = BsMaster.Current("voucher_id")
                    BillDate = .Tools.DateAny(BsMaster.Current("journal_dt"))
                    Remarks = BsMaster.Current("journal_remarks")
                End If
            End If

            Dim GrossAmt As Decimal = 0
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0

            Dim T1 As String = ""
            Dim T11 As String = ""
            Dim T2 As String = ""

            Dim Add1Name As String = "Add"
            Dim Less1Name As String = "Less"
            Dim AdjName As String = ""
            Dim AdjDesc As String = "Adjustment"
            Dim AdjAmt As Decimal = 0

            Dim T4ID As Integer = 0
            Dim Discount As Decimal = 0
            Dim MRP As Decimal = 0
            Dim EDP As Decimal = 0
            Dim FreeEDP As Decimal = 0
            Dim Tax As Decimal = 0
            Dim SchDisc As Decimal = 0
            Dim DiscPer As Decimal = 0
            Dim TotalDisc As Decimal = 0
            Dim AdjustRD As String = ""

            ' Only GrossAmt, RoundOffAmt, T1 and T11 from the transaction row reach the printout:
            ' GrossAmt as the bold net figure and in words, RoundOffAmt as Round Off, and T1 and
            ' T11 as the right-hand header lines under the note number.
            If BsTran IsNot Nothing Then
                If BsTran.Count > 0 Then
                    GrossAmt = BsTran.Current("GrossAmt")
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    AdjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    T1 = BsTran.Current("T1")
                    T11 = BsTran.Current("T11")

                    ' The credit account ID comes from BsMaster, not BsTran, so this lookup also
                    ' depends on the master row being positioned. The t4 value of that account
                    ' becomes T2 on the fourth header row. When the query returns Nothing, T2
                    ' keeps its empty default.
                    Dim BillAcc As Object = DataMaster.oSQL.Run.GetValue("SELECT t4 FROM accDetails WHERE accID = " & oLIB.Strings.ToSave(BsMaster.Current("CrAccID").ToString()))
                    If BillAcc IsNot Nothing Then
                        If Len(BillAcc) > 0 Then
                            T2 = BillAcc
                        Else
                            T2 = ""
                        End If
                    End If

                    ' CONVERT style 103 gives the bill date as dd/mm/yyyy, and varchar(max) keeps
                    ' the whole bill number. If BillNo or BillDate
                    ' is NULL, the concatenation gives NULL rather than a partial text.
                    Dim ReferanceNo As Object = DataMaster.oSQL.Run.GetValue("SELECT 'Bill No : ' + CONVERT(varchar(max), BillNo) + '  Bill Date : '+ CONVERT(varchar(12), BillDate, 103) AS REFERANCE FROM AdjustedReturn WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    ' When no AdjustedReturn row matches, or the text is empty, AdjustRD stays
                    ' empty, and the footer prints "Adjusted Referance : " with nothing after it.
                    If ReferanceNo IsNot Nothing Then
                        If Len(ReferanceNo) > 0 Then
                            AdjustRD = ReferanceNo.ToString
                        End If
                    End If

                    T4ID = DataMaster.oSQL.Run.GetValue("SELECT COUNT(ItemID) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    MRP = DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*totqty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    SchDisc = DataMaster.oSQL.Run.GetValue("SELECT SUM(billRate*qty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    EDP = DataMaster.oSQL.Run.GetValue("SELECT SUM(EDamt*qty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    FreeEDP = DataMaster.oSQL.Run.GetValue("SELECT SUM(mrpall*freeqty) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    Tax = DataMaster.oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    DiscPer = DataMaster.oSQL.Run.GetValue("SELECT SUM(idiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    Discount = DataMaster.oSQL.Run.GetValue("SELECT SUM(TradeDiscPercent*(billRate-EDamt)*qty*0.01) FROM itemtran WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID))
                    TotalDisc = DiscPer + Discount

                    Add1Name = "Add " & BsTran.Current("AddDescription").ToString.Trim
                    Less1Name = "Less " & BsTran.Current("LessDescription").ToString.Trim
                    AdjDesc = BsTran.Current("AdjDescription").ToString.Trim

                    Add1Name = IIf(Add1Name.Length > 0, Add1Name, "Add")
                    Less1Name = IIf(Less1Name.Length > 0, Less1Name, "Less")
                    AdjDesc = IIf(AdjDesc.Length > 0, AdjDesc, "Adjustment")

                    AdjName = DataMaster.oSQL.Run.GetValue("SELECT nm FROM ListMaster WHERE hID = " & oLIB.Strings.ToSave(BsTran.Current("ID1").ToString()), eConnString.BussinessOrData)
                End If
            End If

            '==============================================================================================================================================

            Dim ColHdrFont As Drawing.Font = New Drawing.Font("Arial", 9, FontStyle.Regular)
            ' The title font is ColHdrFont (Arial 9 regular) taken to size 14 through Font2Font.
            Dim MainTitleFont As Drawing.Font = .Font2Font(ColHdrFont, 14)
            Dim oTable As Reports.tDocuTbl

            With oRpt

                ' The title table is one centred cell of width 80 holding ":: CREDIT NOTE ::". Its
                ' first use is the first ToTable call below.
                oTable = .GetNew
                With oTable
                    .Text = ":: CREDIT NOTE ::"
                    .Font = MainTitleFont
                    .Color = Drawing.Color.Black
                    .Width = 80
                    .Align = eHoriAlign.Center
                End With

                Dim oCell_Qty As Reports.tDocuTbl = .GetNew      '======INVOICE BY TAX
                Dim oCell_Free As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_Desc As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_MFG As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_Batch As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_Exp As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_MRP As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_Rate As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_Amt As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_EDamt As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_Tax As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX
                Dim oCell_Disc As Reports.tDocuTbl = .GetNew     '======INVOICE BY TAX

                ' The nine header cells below are added to oRowHdr in the order Qty, Fr.,
                ' Description, MFG, Batch, Exp, MRP, Nett Rate, Nett Amount, giving indexes 0 to
                ' 8. Their widths add up to 45+45+240+60+100+40+75+100+100 = 805. The item loop,
                ' the border block and the font block all address these columns by index, so
                ' adding, removing or reordering a cell here must be repeated in all three places.
                With oCell_Qty
                    .Text = "Qty."
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 45
                End With

                With oCell_Free
                    .Text = "Fr."
                    .Font = ColHdrFont
                    .Align = eHoriAlign.Right
                    .Color = Drawing.Color.Black
                    .Width = 45
                End With

                ' The header text starts with two spaces, and each item description is also given
                ' two leading spaces, so both line up inside the 240-wide column.
                With oCell_Desc
                    .Text = "  Description"
                    .Font = New Drawing.Font("Arial", 8, FontStyle.Regular)
                    .Color = Drawing.Color.Black
                    .Width = 240
                End With

                With oCell_MFG
                    .Text = "MFG"
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Width = 60
                End With

                With oCell_Batch
                    .Text = "Batch"
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Width = 100
                End With

                ' Unlike the other header cells, Exp sets no Color, so it keeps whatever default a
                ' new tDocuTbl carries.
                With oCell_Exp
                    .Text = "Exp"
                    .Font = ColHdrFont
                    .Width = 40
                End With

                With oCell_MRP
                    .Text = "MRP"
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 75
                End With

                With oCell_Rate
                    .Text = "Nett Rate"
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 100
                End With

                ' Nett Amount uses an 8-point font here, but the bold font set through oTableHead
                ' later replaces it in the printed header.
                With oCell_Amt
                    .Text = "Nett Amount"
                    .Font = New Drawing.Font("Arial", 8, FontStyle.Regular)
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 100
                End With

                ' oRowHdr does two jobs: its clone, oTableHead, becomes the printed column header,
                ' and oRowHdr itself is refilled with each item's values and emitted once per
                ' item.
                Dim oRowHdr As Reports.tDocuTbl = .GetNew
                With oRowHdr
                    .Cols.Add(oCell_Qty)
                    .Cols.Add(oCell_Free)
                    .Cols.Add(oCell_Desc)
                    .Cols.Add(oCell_MFG)
                    .Cols.Add(oCell_Batch)
                    .Cols.Add(oCell_Exp)
                    .Cols.Add(oCell_MRP)
                    .Cols.Add(oCell_Rate)
                    .Cols.Add(oCell_Amt)
                End With

                '==============================================================================================================================================

                Dim oTable2 As Reports.tDocuTbl = .GetNew
                ' oTable2, oTable2a, oTable2b and oTable2c are the four header rows. Each pairs a
                ' 400-wide company cell on the left with a 100-wide voucher cell on the right:
                ' name with note number and date, Address1 with T1, Address2 with T11, and dl_no
                ' with T2.
                Dim oTable2a As Reports.tDocuTbl = .GetNew
                Dim oTable2b As Reports.tDocuTbl = .GetNew
                Dim oTable2c As Reports.tDocuTbl = .GetNew

                Dim oCell_LEFT1 As Reports.tDocuTbl = .GetNew     '======LEFT PARTY INFO
                Dim oCell_LEFT2 As Reports.tDocuTbl = .GetNew     '======LEFT PARTY INFO
                Dim oCell_LEFT3 As Reports.tDocuTbl = .GetNew     '======LEFT PARTY INFO
                Dim oCell_LEFT4 As Reports.tDocuTbl = .GetNew     '======LEFT PARTY INFO
                Dim oCell_LEFT5 As Reports.tDocuTbl = .GetNew     '======LEFT PARTY INFO
                Dim oCell_LEFT6 As Reports.tDocuTbl = .GetNew     '======LEFT PARTY INFO
                Dim oCell_LEFT7 As Reports.tDocuTbl = .GetNew
                Dim oCell_LEFT8 As Reports.tDocuTbl = .GetNew

                With oCell_LEFT1
                    .Text = HisabSys.BusinessData.Options.Company.Name
                    .Font = New Drawing.Font("Arial", 12, FontStyle.Bold)
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With oCell_LEFT2
                    ' BillDate is already a formatted string, so it is joined to the text as it
                    ' stands.
                    .Text = "CR Note No. " & BillNo & "  Date : " & BillDate
                    .Font = New Drawing.Font("Arial", 11, FontStyle.Bold)
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With

                With oTable2
                    .Cols.Add(oCell_LEFT1)
                    .Cols.Add(oCell_LEFT2)
                End With

                With oCell_LEFT3
                    .Text = HisabSys.BusinessData.Options.Company.Address1
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With oCell_LEFT4
                    .Text = T1
                    .Font = New Drawing.Font("Arial", 11, FontStyle.Bold)
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With

                With oTable2a
                    .Cols.Add(oCell_LEFT3)
                    .Cols.Add(oCell_LEFT4)
                End With

                With oCell_LEFT5
                    .Text = HisabSys.BusinessData.Options.Company.Address2
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With oCell_LEFT6
                    .Text = T11
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With

                With oTable2b
                    .Cols.Add(oCell_LEFT5)
                    .Cols.Add(oCell_LEFT6)
                End With

                With oCell_LEFT7
                    .Text = HisabSys.BusinessData.Options.Company.dl_no
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With oCell_LEFT8
                    .Text = T2
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 100
                End With

                With oTable2c
                    .Cols.Add(oCell_LEFT7)
                    .Cols.Add(oCell_LEFT8)
                End With

                ' These ToTable calls put the title and the four party rows into the body in
                ' top-to-bottom order, before the column header.
                .ToTable(oTable, 0)

                .ToTable(oTable2, 0)
                .ToTable(oTable2a, 0)
                .ToTable(oTable2b, 0)
                .ToTable(oTable2c, 0)

                ' The borders and bold font are applied through oTableHead, which GetClone returns
                ' from oRowHdr. No border or bold is set on oRowHdr in this method.
                Dim oTableHead As Reports.tDocuTbl = .GetClone(oRowHdr)
                ' Font2Font is called with a FontStyle here to get a bold Arial 9, while the call
                ' at the top passed a size.
                Dim oFont As Drawing.Font = .Font2Font(ColHdrFont, Drawing.FontStyle.Bold)

                With oTableHead
                    ' eCellBorder values are combined with Or as flags, so each of the nine header
                    ' columns gets both a bottom and a left border.
                    .Cols(0).CellBorder = eCellBorder.Bottom Or eCellBorder.Left

                    .Cols(1).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                    .Cols(2).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                    .Cols(3).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                    .Cols(4).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                    .Cols(5).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                    .Cols(6).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                    .Cols(7).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                    .Cols(8).CellBorder = eCellBorder.Bottom Or eCellBorder.Left
                End With

                With oTableHead
                    .Cols(0).Font = oFont
                    .Cols(1).Font = oFont
                    .Cols(2).Font = oFont
                    .Cols(3).Font = oFont
                    .Cols(4).Font = oFont
                    .Cols(5).Font = oFont
                    .Cols(6).Font = oFont
                    .Cols(7).Font = oFont
                    .Cols(8).Font = oFont
                End With

                ' The header is emitted once with ToTable. The ToRepeat calls then list the title,
                ' the party rows and the header, with a 92-wide left-aligned rule above and below
                ' the header, in the same order as the ToTable calls above. Keep the two lists in
                ' step when a header row is added.
                .ToTable(oTableHead, 0)
                .ToRepeat(oTable)
                .ToRepeat(oTable2)
                .ToRepeat(oTable2a)
                .ToRepeat(oTable2b)
                .ToRepeat(oTable2c)
                .ToRepeat(.Line(92, eHoriAlign.Left))
                .ToRepeat(oTableHead)
                .ToRepeat(.Line(92, eHoriAlign.Left))

                '=============================================================================================================================

                Dim loadedData As New BindingSource()
                ' The item rows are read from ItemLedger in hID order. DataSource is then used
                ' late-bound through .Rows, so openQuery must return an object with a Rows
                ' collection of DataRow. An empty result prints no item lines, but every summary
                ' row below is still added.
                loadedData.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(journalGUID) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                For Each RowData As DataRow In loadedData.DataSource.Rows
                    ' Quantity and free quantity are formatted to one decimal place, while the
                    ' money columns below use two.
                    Dim Qty As String = .FormatDec(RowData("qty"), 1)  '======ROW INVOICE TOTAL
                    Dim Free As String = .FormatDec(RowData("freeqty"), 1)  '======ROW INVOICE TOTAL
                    ' ModuleSystem.Left caps the item name at 25 characters, so a long name is cut
                    ' off rather than wrapped in the 240-wide column.
                    Dim Description As String = "  " & ModuleSystem.Left(RowData("nm").ToString, 25) '======ROW INVOICE TOTAL
                    Dim MFG As String = ""
                    ' The maker name is cut to its first four characters, so "Abcdef" prints as
                    ' "Abcd". A name of four characters or fewer prints as it is, and a DBNull
                    ' prints empty.
                    If Len(RowData("MfgBy").ToString()) > 4 Then MFG = RowData("MfgBy").ToString().Substring(0, 4) Else MFG = RowData("MfgBy").ToString()
                    Dim Batch As String = RowData("mybatch").ToString  '======ROW INVOICE TOTAL
                    Dim Expire As String = ""
                    ' A DBNull or empty expiry date turns into "" and prints blank. Any other
                    ' value goes through CDate and prints as a two-digit month and a two-digit
                    ' year separated by "/".
                    If RowData("expdt").ToString <> "" Then
                        Expire = CDate(RowData("expdt")).ToString("MM/yy")  '======ROW INVOICE TOTAL
                    Else : Expire = ""
                    End If
                    Dim mrpall As String = .FormatDec(RowData("mrpall"), 2)  '======ROW INVOICE TOTAL
                    Dim prate As String = .FormatDec(RowData("prate"), 2)  '======ROW INVOICE TOTAL
                    Dim netamt As String = .FormatDec(RowData("netamt"), 2)  '======ROW INVOICE TOTAL

                    ' Every pass overwrites all nine Text values before ToTable is called, so no
                    ' text from one item carries over into the next row.
                    With oRowHdr
                        .Cols(0).Text = Qty
                        .Cols(1).Text = Free
                        .Cols(2).Text = Description
                        .Cols(3).Text = MFG
                        .Cols(4).Text = Batch
                        .Cols(5).Text = Expire
                        .Cols(6).Text = mrpall
                        .Cols(7).Text = prate
                        .Cols(8).Text = netamt
                    End With
                    .ToTable(oRowHdr, 0)
                Next
                '=====================================================================================================================

                .ToSummary(.Line(92, eHoriAlign.Left))

                ' The four round-off cells have widths 300+80+320+80 = 780. Their text is blank
                ' here and is set after they are added to oTab3P.
                Dim oCell_RoundL1 As Reports.tDocuTbl = .GetNew
                Dim oCell_RoundL2 As Reports.tDocuTbl = .GetNew
                Dim oCell_RoundL3 As Reports.tDocuTbl = .GetNew
                Dim oCell_RoundL4 As Reports.tDocuTbl = .GetNew
                Dim oCell_RoundL5 As Reports.tDocuTbl = .GetNew

                With oCell_RoundL1
                    .Text = ""
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 300
                End With

                With oCell_RoundL2
                    .Text = ""
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With

                With oCell_RoundL3
                    .Text = ""
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 320
                End With

                With oCell_RoundL4
                    .Text = ""
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 80
                End With

                Dim oTab3P As Reports.tDocuTbl = .GetNew
                With oTab3P
                    .Cols.Add(oCell_RoundL1)
                    .Cols.Add(oCell_RoundL2)
                    .Cols.Add(oCell_RoundL3)
                    .Cols.Add(oCell_RoundL4)
                End With

                ' The net figure in the bold fourth cell is GrossAmt from the transaction row, and
                ' the same GrossAmt is spelled out in words below, so the two footer figures
                ' always agree.
                oCell_RoundL1.Text = "Round Off"
                oCell_RoundL2.Text = .FormatDec(RoundOffAmt, 2)
                oCell_RoundL3.Text = "NETT (Round)"
                oCell_RoundL4.Text = .FormatDec(GrossAmt, 2)
                oCell_RoundL4.Bold = True

                .ToSummary(oTab3P)


                '=======================================================================================================

                .ToSummary(.Line(92, eHoriAlign.Left))

                Dim oCell_Words1 As Reports.tDocuTbl = .GetNew
                Dim oCell_Words2 As Reports.tDocuTbl = .GetNew
                Dim oCellTail3 As Reports.tDocuTbl = .GetNew

                With oCell_Words1
                    ' Val converts GrossAmt to a Double before NumSpell turns it into the amount
                    ' in words for the 445-wide cell.
                    .Text = .NumSpell(Val(GrossAmt))
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 445
                End With

                With oCell_Words2
                    .Text = "E. & O. E."
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 65
                End With

                ' No width is set for the signature cell. Space(5) adds five spaces after the
                ' company name, so the right-aligned text stops short of the cell's right edge.
                With oCellTail3
                    .Text = "For " & HisabSys.BusinessData.Options.Company.Name & Space(5)
                    .Font = New Drawing.Font("Arial", 10, FontStyle.Bold)
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Right
                End With

                Dim oRowTail1 As Reports.tDocuTbl = .GetNew
                With oRowTail1
                    .Cols.Add(oCell_Words1)
                    .Cols.Add(oCell_Words2)
                    .Cols.Add(oCellTail3)
                End With

                .ToSummary(oRowTail1)
                '=======================================================================================================

                Dim oCell_Remarks1 As Reports.tDocuTbl = .GetNew
                ' Remarks gets a single 700-wide row. An empty Remarks still prints the "Remarks :
                ' " label.
                With oCell_Remarks1
                    .Text = "Remarks : " & Remarks
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 700
                End With

                Dim oRow_Remarks As Reports.tDocuTbl = .GetNew
                With oRow_Remarks
                    .Cols.Add(oCell_Remarks1)
                End With

                .ToSummary(oRow_Remarks)

                Dim oCell_Ref1 As Reports.tDocuTbl = .GetNew
                With oCell_Ref1
                    ' AdjustRD already holds the "Bill No : ... Bill Date : ..." text built in
                    ' SQL, so only the label is added here.
                    .Text = "Adjusted Referance : " & AdjustRD
                    .Font = ColHdrFont
                    .Color = Drawing.Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 700
                End With

                Dim oRow_ref As Reports.tDocuTbl = .GetNew
                With oRow_ref
                    .Cols.Add(oCell_Ref1)
                End With

                .ToSummary(oRow_ref)

                ' TableStop is called last, after every ToTable, ToRepeat and ToSummary call, so
                ' any new part of the credit note has to be added above it.
                .TableStop()
            End With

        End With

        Return RepoStatus
    End Function

End Class

End Namespace
