' Builds two printed reports on the shared WIN report class. Each fills row objects and emits them
' in order to a WinTable. CrSlip1 prints a credit slip for one customer: heading rows, then the
' customer's sales between two dates read from the Sales table with a due date per bill, then the
' total in figures and words and a signature footer. Balance_Sheet prints a two-sided sheet from a
' caller-supplied DataTable, with liabilities left of a "|" column and assets right of it,
' followed by a totals row. In both, row objects are reused by overwriting their cell texts and
' emitting them again, so each emit must come before the next overwrite, and each method ends with
' TableStop.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.Reports
Imports DevExpress.XtraPdfViewer
Imports HisabSys.oLIB.Dates

Namespace HisabGST.oReports
    Partial Public Class WIN


        ''' <summary>
        ''' Sales are read from the database by CustomerID. CustomerName and CustomerAddress are
        ''' printed exactly as passed. CreditPeriod is the number of days added to each sale date to
        ''' give its due date. The returned status starts as eRepoStatus.NA and nothing in the
        ''' method changes it.
        ''' </summary>
        Public Function CrSlip1(CustomerID As Integer, CustomerName As String, CustomerAddress As String, DateFrom As Date, DateTo As Date, CreditPeriod As Integer) As eRepoStatus
            Dim status As eRepoStatus = eRepoStatus.NA


            ' Uses the HisabBill paper with 10 margins, where Balance_Sheet uses A4. The
            ' page-number and close-after-print settings are the same in both methods.
            Dim pg As New tPgSettings()
            With pg
                .SetPaper(.Papers.HisabBill)
                .SetMargins(10, 10)

                .AutoPgNo.SwithOn = True
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20

                .ClosePreviewAfterPrint = True
            End With

            Dim table As New HisabSys.Reports.WinTable(pg, 0, WinTable.eWaitWindType.WaitWind)
            With table

                ' FontName is the plain 12-point face used by most cells. FontNormal is derived
                ' from it by Font2Font at the same size and is used only for the title and the two
                ' total cells.
                Const FontSize As Integer = 12
                Dim FontName As New Font("Arial", FontSize, FontStyle.Regular)


                Dim FontNormal As Font = .Font2Font(FontName, FontSize)


                ' Each GetNew call yields a tDocuTbl. It serves either as a single cell with text,
                ' font, width and alignment, or as a row whose Cols collection holds such cells.
                Dim tCompDtls1 As tDocuTbl = .GetNew()
                Dim tCompDtls2 As tDocuTbl = .GetNew()
                Dim tCompDtls3 As tDocuTbl = .GetNew()
                Dim tCompDtls4 As tDocuTbl = .GetNew()
                Dim SalesDetails2 As tDocuTbl = .GetNew()
                Dim tCustDtls5 As tDocuTbl = .GetNew()
                Dim tCustDtls6 As tDocuTbl = .GetNew()
                Dim tCustDtls7 As tDocuTbl = .GetNew()
                Dim tHead As tDocuTbl = .GetNew()
                Dim tEmpty As tDocuTbl = .GetNew()
                Dim tPrintDateTime As tDocuTbl = .GetNew()
                Dim tSalesDateFrom As tDocuTbl = .GetNew()
                Dim tCompAdd1 As tDocuTbl = .GetNew()
                Dim tCompAdd2 As tDocuTbl = .GetNew()
                Dim SalesDetails1 As tDocuTbl = .GetNew()
                Dim tCustDtls9 As tDocuTbl = .GetNew()
                Dim tCustDtls10 As tDocuTbl = .GetNew()
                Dim tCustDtls8 As tDocuTbl = .GetNew()
                Dim SalesDetails3 As tDocuTbl = .GetNew()

                With tHead
                    .Text = "CREDIT SLIP"
                    .Font = FontNormal
                    .Color = Color.Black
                    .Width = 200
                    .Align = eHoriAlign.Left
                End With

                With tPrintDateTime
                    .Text = "From : " & DateFrom.ToShortDateString()
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 200
                End With

                With tSalesDateFrom
                    .Text = "To : " & DateTo.ToShortDateString()
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 200
                End With

                ' tCompDtls1 becomes one row of three 200-wide cells: the title, then the From and
                ' To dates in the current culture's short date format.
                With tCompDtls1
                    .Cols.Add(tHead)
                    .Cols.Add(tPrintDateTime)
                    .Cols.Add(tSalesDateFrom)
                End With

                ' tEmpty is a 600-wide blank cell. Its row tCompDtls2 is emitted three times below
                ' as a spacer between blocks.
                With tEmpty
                    .Text = ""
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 600
                End With

                With tCompDtls2
                    .Cols.Add(tEmpty)
                End With


                'Customer Name
                With tCompAdd1
                    .Text = CustomerName
                    .Font = New Font("Arial", FontSize, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 655
                End With

                With tCompDtls3
                    .Cols.Add(tCompAdd1)
                End With

                'Customer Address
                With tCompAdd2
                    .Text = CustomerAddress
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 655
                End With
                With tCompDtls4
                    .Cols.Add(tCompAdd2)
                End With

                'Sales Details Bills
                With SalesDetails1
                    .Text = "Received the following from"
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 400
                End With

                With SalesDetails2
                    .Cols.Add(SalesDetails1)
                End With

                'Customer and Company Bill details
                With tCustDtls9
                    ' Company name and address come from BusinessData.Options.Company rather than
                    ' from parameters, so they reflect the company settings current at print time.
                    .Text = BusinessData.Options.Company.Name
                    .Font = New Font("Arial", FontSize, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 600
                End With

                With tCustDtls5
                    .Cols.Add(tCustDtls9)
                End With

                'Company Address

                With tCustDtls10
                    .Text = BusinessData.Options.Company.Address1
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 655
                    .CellBorder = 2
                End With

                With tCustDtls6
                    .Cols.Add(tCustDtls10)
                End With
                '------------------------------------------------

                'Write Headers
                .ToTable(tCompDtls1, 0)
                ' Together with the call above, the emit order here is the print order: title and
                ' dates, spacer, customer name, customer address, spacer, the "Received the
                ' following from" line, company name, company address, spacer.
                .ToTable(tCompDtls2, 0)
                .ToTable(tCompDtls3, 0)
                .ToTable(tCompDtls4, 0)
                .ToTable(tCompDtls2, 0)
                .ToTable(SalesDetails2, 0)
                .ToTable(tCustDtls5, 0)
                .ToTable(tCustDtls6, 0)
                .ToTable(tCompDtls2, 0)

                'Product rows

                Dim tSales1 As tDocuTbl = .GetNew()

                ' tSales1 is first printed as the column header row (Date., Bill No., Bill Due
                ' Date, Amount). It is then reused for every sale, because the loop overwrites the
                ' texts of these same four cells. The header therefore has to be emitted before
                ' the loop starts.
                Dim tHead1 As tDocuTbl = .GetNew()
                Dim tHead2 As tDocuTbl = .GetNew()
                Dim tHead3 As tDocuTbl = .GetNew()
                Dim tHead4 As tDocuTbl = .GetNew()

                With tHead1
                    .Text = "Date."
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 150
                End With

                With tHead2
                    .Text = "Bill No."
                    .Font = FontName
                    .Align = eHoriAlign.Left
                    .DecPlace = 0
                    .Color = Color.Black
                    .Width = 150
                End With


                With tHead3
                    .Text = "Bill Due Date"
                    .Font = New Font("Arial", FontSize, FontStyle.Regular)
                    .Color = Color.Black
                    .Width = 150
                    .Align = eHoriAlign.Left
                End With
                With tHead4
                    .Text = "Amount"
                    .Font = FontName
                    .Color = Color.Black
                    .Width = 100
                    ' Amount is right-aligned and 100 wide. The four columns total 550, narrower
                    ' than the 655-wide name and address rows.
                    .Align = eHoriAlign.Right
                End With
                With tSales1
                    .Cols.Add(tHead1)
                    .Cols.Add(tHead2)
                    .Cols.Add(tHead3)
                    .Cols.Add(tHead4)
                End With
                .ToTable(tSales1, 0)


                'Sales details

                Dim SalesDetails As BindingSource = New BindingSource()
                ' Both queries use the same WHERE clause, so the bill rows and the total cover the
                ' same sales. Each date goes through ToLongDateString and back through CDate,
                ' which drops the time of day, and ToSaveSql then formats it into the SQL text.
                ' The BETWEEN bounds are thus midnight of DateFrom and midnight of DateTo. Rows
                ' come out ordered by date, then voucher id.
                SalesDetails.DataSource = DataMaster.oSQL.openQuery("select * from Sales WHERE CustomerID = " & CustomerID.ToString() & " AND ( journal_dt BETWEEN " & ToSaveSql(CDate(DateFrom.ToLongDateString())) & " AND " & ToSaveSql(CDate(DateTo.ToLongDateString())) & ") order by journal_dt,voucher_id", eConnString.BussinessOrData, -100)
                Dim SalesAmount As Decimal = 0
                ' The total is computed by the database with SUM(grossamt) rather than by adding
                ' up the loop's rows. CDec turns the returned value into the Decimal used for the
                ' figure and the words below.
                SalesAmount = CDec(DataMaster.oSQL.Run.GetValue("select sum(grossamt) from Sales WHERE CustomerID = " & CustomerID.ToString() & " AND ( journal_dt BETWEEN " & ToSaveSql(CDate(DateFrom.ToLongDateString())) & " AND " & ToSaveSql(CDate(DateTo.ToLongDateString())) & ")", eConnString.BussinessOrData))
                ' DataSource is typed Object, so .Rows and the later eRow(...).ToShortDateString()
                ' calls bind at run time. This relies on Option Strict Off and on openQuery
                ' returning a DataTable.
                For Each eRow As DataRow In SalesDetails.DataSource.Rows
                    Dim iSaleBarcode1 As String = eRow("journal_dt").ToShortDateString()
                    Dim iSalesBillNo As String = eRow("voucher_id").ToString
                    ' The due date is the sale date plus CreditPeriod days. With CreditPeriod 30,
                    ' a sale on the 5th lands on the 4th of the next month after a 31-day month,
                    ' or the 5th after a 30-day month. A CreditPeriod of 0 prints the sale date
                    ' itself.
                    Dim iDate As String = DateAdd(DateInterval.Day, CreditPeriod, eRow("journal_dt")).ToShortDateString()
                    ' FormatDec renders the gross amount to two decimal places, the same
                    ' formatting as the total row.
                    Dim iSalegrossamt1 As String = .FormatDec(eRow("grossamt"), 2)
                    With tSales1
                        .Cols(0).Text = iSaleBarcode1
                        .Cols(1).Text = iSalesBillNo
                        .Cols(2).Text = iDate
                        .Cols(3).Text = iSalegrossamt1
                    End With
                    With tSales1
                        .Cols(1).SkipAsNumber = True
                    End With
                    ' Emits the current sale. tSales1 keeps the last sale's texts after the loop
                    ' ends, and it is not emitted again.
                    .ToTable(tSales1, 0)
                Next

                'Total in words and figures

                Dim tSales As tDocuTbl = .GetNew()
                Dim CompName As tDocuTbl = .GetNew()
                Dim SalesTotal As tDocuTbl = .GetNew()

                With CompName
                    ' Val turns the Decimal total into a Double for NumSpell, which writes the
                    ' amount in words in the 500-wide left cell. The same total in figures goes in
                    ' the 150-wide right cell, and both cells are bordered.
                    .Text = .NumSpell(Val(SalesAmount))
                    .Font = FontNormal
                    .Color = Color.Black
                    .Width = 500
                    .Align = eHoriAlign.Left
                    .CellBorder = 1
                End With

                With SalesTotal
                    .Text = .FormatDec(SalesAmount, 2)
                    .Font = FontNormal
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 150
                    .CellBorder = 1
                End With

                With tSales
                    .Cols.Add(CompName)
                    .Cols.Add(SalesTotal)
                End With

                .ToTable(tSales, 0)

                'Signature table.

                Dim tTit_Spc As tDocuTbl = .GetNew()

                Dim tBnkTitle As tDocuTbl = .GetNew()

                Dim t_Spc As tDocuTbl = .GetNew()

                Dim tBal_3 As tDocuTbl = .GetNew()

                Dim tSpace As tDocuTbl = .GetNew()
                Dim tTit2 As tDocuTbl = .GetNew()

                Dim tBal_1 As tDocuTbl = .GetNew()

                Dim tBnkDtls2 As tDocuTbl = .GetNew()

                Dim tBnkDtls1 As tDocuTbl = .GetNew()
                Dim tBnkDtls As tDocuTbl = .GetNew()


                ' Footer row: a 200-wide blank cell followed by the right-aligned "Receiver
                ' Signature". The cells are filled after being added to the row, so what counts is
                ' their content when ToSummary is called.
                With tTit_Spc
                    .Cols.Add(tSpace)
                    .Cols.Add(tTit2)
                End With

                tSpace.Text = .GetCasing("", eStrngCase.ProperWords)
                tSpace.Width = 200

                tTit2.Font = FontName
                tTit2.Text = .GetCasing("Receiver Signature", eStrngCase.ProperWords)
                tTit2.Align = eHoriAlign.Right
                tTit2.Width = 200

                ' The footer rows go through ToSummary rather than ToTable, unlike every body row
                ' above.
                .ToSummary(tTit_Spc)

                Dim tClosingdata1 As tDocuTbl = .GetNew()
                Dim tBllNM11 As tDocuTbl = .GetNew()

                With tBllNM11
                    .Text = ""
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 500
                End With


                With tClosingdata1
                    .Cols.Add(tBllNM11)

                End With

                ' tClosingdata1 is sent to the summary three times, first with blank text and then
                ' twice with a single ".", giving three trailing rows after the signature line.
                .ToSummary(tClosingdata1)

                tBllNM11.Text = "."

                .ToSummary(tClosingdata1)

                .ToSummary(tClosingdata1)

                ' TableStop comes after every ToTable and ToSummary call in this method.
                .TableStop()
            End With

            Return status

        End Function


        ''' <summary>
        ''' myData must supply the columns MainHead, SubHead, SubHeadValue and MainHeadValue, plus
        ''' the same four with suffix 2 for the assets side. A missing column makes the DataRow
        ''' indexer throw. fromDt appears only in the date-range heading, while toDate is used in
        ''' both "as at" titles. Status is returned unchanged as NA.
        ''' </summary>
        Public Function Balance_Sheet(myData As DataTable, fromDt As Date, toDate As Date) As eRepoStatus

            Dim Status As eRepoStatus = eRepoStatus.NA

            Dim pg As New tPgSettings()

            With pg
                .SetPaper(.Papers.A4)
                .SetMargins(20, 20, 20, 25)

                .AutoPgNo.SwithOn = True
                .AutoPgNo.SkipPage1 = True
                .AutoPgNo.Prefix = "Page :"
                .AutoPgNo.AdjustY = 20

                .ClosePreviewAfterPrint = True
            End With

            Dim table As New HisabSys.Reports.WinTable(pg, 0, WinTable.eWaitWindType.WaitWind)
            With table

                ' The base size is 10. FontNormal (11) is used for the company name, and
                ' FontNormalBigger (12) for the "Balance Sheet" title and the blank spacer row
                ' before it.
                Const FontSize As Integer = 10
                Dim FontName As New Font("Arial", FontSize, FontStyle.Regular)


                Dim FontNormal As Font = .Font2Font(FontName, FontSize + 1)
                Dim FontNormalBigger As Font = .Font2Font(FontName, FontSize + 2)


                Dim LiabilitiesTitle As tDocuTbl = .GetNew()
                Dim LiabilitiesAmount As tDocuTbl = .GetNew()
                Dim LiabilitiesValue As tDocuTbl = .GetNew()
                Dim LiabilitiesBorder As tDocuTbl = .GetNew()
                Dim AssetsTitle As tDocuTbl = .GetNew()
                Dim AssetsAmount As tDocuTbl = .GetNew()
                Dim AssetsValue As tDocuTbl = .GetNew()

                Dim Liabilities As tDocuTbl = .GetNew()
                Dim DateTitle1 As tDocuTbl = .GetNew()
                Dim Assets As tDocuTbl = .GetNew()
                Dim DateTitle2 As tDocuTbl = .GetNew()


                ' These are the cells of one body row. Each side has a 240-wide label, a 120-wide
                ' value cell and a 20-wide value cell, with the 20-wide "|" cell between the
                ' sides, 780 wide in all. The loop below swaps the widths of the two value cells
                ' on each side row by row.
                With LiabilitiesTitle
                    .Text = "Liabilities"
                    .Font = New Font("Arial", 10, FontStyle.Regular)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 240
                End With


                With LiabilitiesAmount
                    .Text = ""
                    .Font = New Font("Arial", 10, FontStyle.Regular)
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Width = 120
                End With

                With LiabilitiesValue
                    .Text = ""
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Width = 20
                End With

                ' LiabilitiesBorder is added to both tHead1 and tHead, so the same cell object is
                ' Cols(3) of both rows. Text set through tHead.Cols(3) is therefore also what
                ' tHead1 holds.
                With LiabilitiesBorder
                    .Text = "|"
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Center
                    .Width = 20
                End With

                With AssetsTitle
                    .Text = "Assets"
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 240
                End With

                With AssetsAmount
                    .Text = ""
                    .Font = FontName
                    .Color = Color.Black
                    .Align = eHoriAlign.Right
                    .Width = 120

                End With

                With AssetsValue
                    .Text = ""
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Align = eHoriAlign.Right
                    .Color = Color.Black
                    .Width = 20
                End With


                With Liabilities
                    .Text = "Liabilities"
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 200

                End With

                With DateTitle1
                    .Text = " as at " & toDate.ToShortDateString()
                    .Font = New Font("Arial", 10, FontStyle.Regular)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 180

                End With

                With Assets
                    .Text = "Assets"
                    .Font = New Font("Arial", 10, FontStyle.Bold)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 200
                End With

                With DateTitle2
                    .Text = " as at " & toDate.ToShortDateString()
                    .Font = New Font("Arial", 10, FontStyle.Regular)
                    .Color = Color.Black
                    .Align = eHoriAlign.Left
                    .Width = 180
                End With
                Dim tHead1 As tDocuTbl = .GetNew()


                ' tHead1 is the column heading row: the bold "Liabilities" and "Assets" cells,
                ' each followed by "as at" and toDate, with the shared "|" cell between them.
                With tHead1
                    .Cols.Add(Liabilities)
                    .Cols.Add(DateTitle1)
                    .Cols.Add(LiabilitiesBorder)
                    .Cols.Add(Assets)
                    .Cols.Add(DateTitle2)

                End With

                Dim tHead As tDocuTbl = .GetNew()



                With tHead
                    .Cols.Add(LiabilitiesTitle)
                    .Cols.Add(LiabilitiesAmount)
                    .Cols.Add(LiabilitiesValue)
                    .Cols.Add(LiabilitiesBorder)
                    .Cols.Add(AssetsTitle)
                    .Cols.Add(AssetsAmount)
                    .Cols.Add(AssetsValue)

                End With


                ' tCompName is reused for four heading rows: company name, blank spacer, "Balance
                ' Sheet" and the date range. Each is emitted before the next overwrite, so
                ' afterwards it keeps the date-range text, and that is what ToRepeat receives.
                Dim tCompName As tDocuTbl = .GetNew()
                With tCompName
                    .Text = BusinessData.Options.Company.Name
                    .Font = FontNormal
                    .Color = Color.Black
                    .Width = 200
                    .Align = eHoriAlign.Center
                End With

                Dim tCompAdd1 As tDocuTbl = .GetNew()
                With tCompAdd1
                    ' Address1 and Address2 are trimmed and joined with ", " into one line, and
                    ' Address3 gets its own row.
                    .Text = BusinessData.Options.Company.Address1.Trim() & ", " & BusinessData.Options.Company.Address2.Trim()
                    .Font = New Font("Arial", 10, FontStyle.Regular)
                    .Color = Color.Black
                    .Width = 400
                    .Align = eHoriAlign.Center
                End With

                Dim tCompAdd2 As tDocuTbl = .GetNew()
                With tCompAdd2
                    .Text = BusinessData.Options.Company.Address3
                    .Font = New Font("Arial", 10, FontStyle.Regular)
                    .Color = Color.Black
                    .Width = 400
                    .Align = eHoriAlign.Center
                End With


                .ToTable(tCompName, 0)
                .ToTable(tCompAdd1, 0)
                .ToTable(tCompAdd2, 0)

                With tCompName
                    .Text = ""
                    .Font = FontNormalBigger
                    .Color = Color.Black
                    .Width = 80
                    .Align = eHoriAlign.Center
                End With

                .ToTable(tCompName, 0)

                With tCompName
                    .Text = "Balance Sheet"
                    .Font = FontNormalBigger
                    .Color = Color.Black
                    .Width = 100
                    .Align = eHoriAlign.Center
                End With

                .ToTable(tCompName, 0)

                With tCompName
                    .Text = fromDt.ToShortDateString() & " to " & toDate.ToShortDateString()
                    .Font = FontName
                    .Color = Color.Black
                    .Width = 100
                    .Align = eHoriAlign.Center
                End With

                .ToTable(tCompName, 0)

                ' Line rules are drawn above and below the column headings, and again above and
                ' below the totals row.
                .ToTable(.Line(92, eHoriAlign.Left), 0)

                ' GetClone gives t21, a copy of tHead1. t21 is emitted once here and registered
                ' with ToRepeat along with tCompName.
                Dim t21 As tDocuTbl = .GetClone(tHead1)
                .ToTable(t21, 0)

                .ToTable(.Line(92, eHoriAlign.Left), 0)
                .ToRepeat(tCompName)
                .ToRepeat(t21)


                Dim SqlResult As New BindingSource
                SqlResult.DataSource = myData

                ' This is a running total of MainHeadValue only, taken from the left-hand side.
                ' SubHeadValue amounts are printed but not added, so detail lines under a head are
                ' not counted twice. For example, heads of 1000 and 500 with sub-lines of 600 and
                ' 400 give 1500.
                Dim LiabilitiesTotal As Decimal = 0

                ' Each DataRow gives one printed line, with a liabilities entry and an assets
                ' entry side by side; either side may be blank. Lines print in myData's row order.
                For Each myr As DataRow In SqlResult.DataSource.Rows

                    Dim MainHead As String = myr("MainHead").ToString
                    Dim SubHead As String = myr("SubHead").ToString
                    Dim SubHeadValue As String

                    ' A DBNull cell gives an empty string through ToString, so the Len > 0 test
                    ' treats null and empty text alike. Such values print blank and are not
                    ' totalled.
                    If Len(myr("SubHeadValue").ToString) > 0 Then
                        SubHeadValue = .FormatDec(myr("SubHeadValue"), 2)
                    Else
                        SubHeadValue = ""
                    End If


                    Dim mainHeadValue As String
                    If Len(myr("MainHeadValue").ToString) > 0 Then
                        ' The Object cell is added to the Decimal through late binding under
                        ' Option Strict Off. A non-empty, non-numeric value throws at run time
                        ' here.
                        LiabilitiesTotal += myr("MainHeadValue")
                        mainHeadValue = .FormatDec(myr("MainHeadValue"), 2)
                    Else
                        mainHeadValue = ""
                    End If

                    Dim PartionBorder As String = "|"

                    Dim MainHead2 As String = myr("MainHead2").ToString
                    Dim SubHead2 As String = myr("SubHead2").ToString
                    Dim SubHeadValue2 As String

                    If Len(myr("SubHeadValue2").ToString) > 0 Then
                        SubHeadValue2 = .FormatDec(myr("SubHeadValue2"), 2)
                    Else
                        SubHeadValue2 = ""
                    End If


                    Dim mainHeadValue2 As String
                    If Len(myr("MainHeadValue2").ToString) > 0 Then
                        mainHeadValue2 = .FormatDec(myr("MainHeadValue2"), 2)
                    Else
                        mainHeadValue2 = ""
                    End If

                    With tHead
                        ' A non-empty MainHead is printed bold at the left edge. Otherwise SubHead
                        ' is indented by four spaces in normal weight.
                        If Len(MainHead.ToString) > 0 Then
                            .Cols(0).Text = MainHead
                            .Cols(0).Bold = True
                        Else
                            .Cols(0).Text = "    " & SubHead
                            .Cols(0).Bold = False
                        End If

                        ' This is the width swap. A sub-head amount goes in Cols(1), made 120
                        ' wide, with Cols(2) shrunk to 20. A main-head amount goes in Cols(2),
                        ' made 120 wide, with Cols(1) at 20. The pair always stays 140 wide, so
                        ' sub-amounts line up in an inner column and head amounts further right.
                        ' If both values are present, the main-head branch runs last and its
                        ' widths win. The else branches clear the text but keep whatever widths
                        ' the previous row left.
                        If Len(SubHeadValue.ToString) > 0 Then
                            .Cols(1).Width = 120
                            .Cols(2).Width = 20
                            .Cols(1).Text = SubHeadValue.ToString
                            .Cols(1).Bold = False
                        Else
                            .Cols(1).Text = ""
                        End If

                        If Len(mainHeadValue.ToString) > 0 Then

                            .Cols(1).Width = 20
                            .Cols(2).Width = 120
                            .Cols(2).Text = mainHeadValue.ToString
                            .Cols(2).Bold = True
                        Else
                            .Cols(2).Text = ""
                        End If

                        .Cols(3).Text = PartionBorder

                        If Len(MainHead2.ToString) > 0 Then
                            .Cols(4).Text = MainHead2
                            .Cols(4).Bold = True
                        Else
                            .Cols(4).Text = "    " & SubHead2
                            .Cols(4).Bold = False
                        End If

                        ' This is the same width swap for the assets side, which also sets right
                        ' alignment explicitly on Cols(5) and Cols(6).
                        If Len(SubHeadValue2.ToString) > 0 Then
                            .Cols(5).Width = 120
                            .Cols(6).Width = 20
                            .Cols(5).Text = SubHeadValue2.ToString
                            .Cols(5).Bold = False
                            .Cols(5).Align = eHoriAlign.Right
                        Else
                            .Cols(5).Text = ""
                        End If

                        If Len(mainHeadValue2.ToString) > 0 Then

                            .Cols(5).Width = 20
                            .Cols(6).Width = 120
                            .Cols(6).Text = mainHeadValue2.ToString
                            .Cols(6).Bold = True
                            .Cols(6).Align = eHoriAlign.Right

                        Else
                            .Cols(6).Text = ""
                        End If

                    End With

                    .ToTable(tHead, 0)

                Next

                ' This writes a blank row holding only the "|" separator, closing the body before
                ' the totals rule.
                With tHead
                    .Cols(0).Text = ""
                    .Cols(1).Text = ""
                    .Cols(2).Text = ""
                    .Cols(3).Text = "|"
                    .Cols(4).Text = ""
                    .Cols(5).Text = ""
                    .Cols(5).Text = ""
                    .Cols(6).Text = ""
                End With

                .ToTable(tHead, 0)
                .ToTable(.Line(92, eHoriAlign.Left), 0)

                'Total
                With tHead

                    ' In the totals row, both value pairs are forced to the 20/120 layout and made
                    ' bold, so the totals sit in the head-amount column.
                    .Cols(1).Width = 20
                    .Cols(2).Width = 120

                    .Cols(0).Bold = True
                    .Cols(2).Bold = True

                    .Cols(5).Width = 20
                    .Cols(6).Width = 120

                    .Cols(4).Bold = True
                    .Cols(6).Bold = True

                    .Cols(0).Text = "Total"
                    .Cols(1).Text = ""
                    .Cols(2).Text = .FormatDec(LiabilitiesTotal, 2)

                    .Cols(3).Text = "|"

                    .Cols(4).Text = "Total"
                    .Cols(5).Text = ""
                    .Cols(6).Text = .FormatDec(LiabilitiesTotal, 2)

                End With

                .ToTable(tHead, 0)
                .ToTable(.Line(92, eHoriAlign.Left), 0)
                ' tCompName still holds the date-range text here, since nothing after the heading
                ' rows changed it.
                .ToRepeat(tCompName)
                .ToRepeat(t21)
                .TableStop()

            End With

            Return Status


        End Function


    End Class


End Namespace
