' Builds a text-mode credit slip for one customer over a date range with the DosTable report
' builder. CrSlip sets up the page, appends header rows (slip title with the dates, customer and
' company details), a four-column heading, one detail row per matching sale, and a total in words
' and figures. It then adds a signature row to the summary band. Rows come from GetClone of a
' template row or from GetNew, are filled in, and are appended with ToTable in the order they must
' print. The detail row object is reused, so its column texts are overwritten before each ToTable
' call, and TableStop is called last.
Imports HisabGST.BusinessData
Imports HisabSys.Reports
Imports HisabSys.Enums
Imports HisabGST
Imports HisabSys
Imports HisabSys.BusinessData
Namespace HisabGST.oReports
Partial Public Class DOS

    ''' <summary>
    ''' CreditPeriod is a day count added to each sale's journal date to give its due date; for
    ''' example, a sale dated 1 March with CreditPeriod 30 shows a due date of 31 March.
    ''' </summary>
    Sub CrSlip(ByVal CustomerID As Integer, ByVal CustomerName As String, ByVal CustomerAddress As String, ByVal DateFrom As Date, ByVal DateTo As Date, ByVal CreditPeriod As Integer)
        Dim oRepoStat As eRepoStatus = eRepoStatus.NA

        Dim pgsetup As New tPgSettings
        pgsetup.SetPaper(tPgSettings.Papers.HisabBill)
        pgsetup.SetMargins(10, 10)
        ' Prefix and alignment are set for automatic page numbers, but SwithOn is False here.
        With pgsetup.AutoPgNo
            .SwithOn = False
            .Prefix = "Page - "
            .Align = eAutoPgnoAlign.BottomRight
        End With

        ' tblNew is the shared template row; the header rows below are taken from it through
        ' GetClone.
        Dim tblMain As New DosTable("CrSlip", pgsetup)
        Dim tblNew As tDosTbl
        With tblMain
            .ShowMarginBoundsInPreview = True
            tblNew = .GetNew()
        End With

        tblNew.Text = "Row Template"

        'Company Details
        Dim tblCustomerName, tblLine, tblCustName, tblCustomerAddress, tblDetailHeading, tblCompanyName, tblCompanyAddress As tDosTbl
        ' Title row: three columns of widths 20, 30 and 30 hold the bold slip title, then the From
        ' and To dates.
        tblCustomerName = tblMain.GetClone(tblNew)
        With tblCustomerName
            .Cols.Add(.GetNew())
            .Cols.Add(.GetNew())
            .Cols.Add(.GetNew())
            .Cols(0).SetColumnAttribs(20)
            .Cols(1).SetColumnAttribs(30)
            .Cols(2).SetColumnAttribs(30)
            .Cols(0).EscCode = eEscPrint.Bold
            .Cols(1).EscCode = eEscPrint.Normal
            .Cols(2).EscCode = eEscPrint.Normal
            .Cols(0).Align = eHoriAlign.Left
            .Cols(1).Align = eHoriAlign.Left
            .Cols(2).Align = eHoriAlign.Left
            .Cols(0).Text = "CREDIT SLIP"
            .Cols(1).Text = "From : " & DateFrom.ToShortDateString.Trim
            .Cols(2).Text = "To : " & DateTo.ToShortDateString
        End With

        ' This row is given no text and serves only as spacing between the title row and the
        ' customer name.
        tblLine = tblMain.GetClone(tblNew, "", eHoriAlign.Left, eEscPrint.Normal)
        With tblLine
            .Align = eHoriAlign.Left
            .EscCode = eEscPrint.Normal
            .SkipFullCompress = True
        End With

        tblCustName = tblMain.GetClone(tblNew, "", eHoriAlign.Left, eEscPrint.Normal)
        With tblCustName
            .Text = CustomerName
            .Align = eHoriAlign.Left
            .EscCode = eEscPrint.Bold
            .SkipFullCompress = True
        End With

        tblCustomerAddress = tblMain.GetClone(tblNew, "", eHoriAlign.Left, eEscPrint.Normal)
        With tblCustomerAddress
            .Text = CustomerAddress
            .Align = eHoriAlign.Left
            .EscCode = eEscPrint.Normal
            .SkipFullCompress = True
        End With

        tblDetailHeading = tblMain.GetClone(tblNew, "", eHoriAlign.Left, eEscPrint.Normal)
        With tblDetailHeading
            .Text = "Received the following from"
            .Align = eHoriAlign.Left
            .EscCode = eEscPrint.Normal
            .SkipFullCompress = True
        End With

        tblCompanyName = tblMain.GetClone(tblNew, "", eHoriAlign.Left, eEscPrint.Normal)
        With tblCompanyName
            .Text = BusinessData.Options.Company.Name
            .Align = eHoriAlign.Left
            .EscCode = eEscPrint.Bold
            .SkipFullCompress = True
        End With

        tblCompanyAddress = tblMain.GetClone(tblNew, "", eHoriAlign.Left, eEscPrint.Normal)
        With tblCompanyAddress
            .Text = BusinessData.Options.Company.Address1
            .Align = eHoriAlign.Left
            .EscCode = eEscPrint.Normal
            .SkipFullCompress = True
        End With

        ' The order of these ToTable calls is the print order of the header, ending with a rule
        ' line from GetLine.
        tblMain.ToTable(tblCustomerName)
        tblMain.ToTable(tblLine)
        tblMain.ToTable(tblCustName)
        tblMain.ToTable(tblCustomerAddress)
        tblMain.ToTable(tblDetailHeading)
        tblMain.ToTable(tblCompanyName)
        tblMain.ToTable(tblCompanyAddress)
        tblMain.ToTable(tblMain.GetLine(0, eHoriAlign.Left))


        Dim tblRow, tblCol1, tblCol2, tblCol3, tblCol4 As tDosTbl
        tblRow = tblMain.GetNew()
        tblCol1 = tblMain.GetNew()
        tblCol2 = tblMain.GetNew()
        tblCol3 = tblMain.GetNew()
        tblCol4 = tblMain.GetNew()

        ' Detail column widths are 20+25+20+25 = 90, which matches the 60+30 total row and the
        ' summary rows below.
        tblCol1.SetColumnAttribs(20)
        tblCol2.SetColumnAttribs(25)
        tblCol3.SetColumnAttribs(20)
        tblCol4.SetColumnAttribs(25)

        tblCol1.EscCode = eEscPrint.Normal
        tblCol2.EscCode = eEscPrint.Normal
        tblCol3.EscCode = eEscPrint.Normal
        tblCol4.EscCode = eEscPrint.Normal

        tblCol1.Align = eHoriAlign.Left
        tblCol2.Align = eHoriAlign.Left
        tblCol3.Align = eHoriAlign.Left
        tblCol4.Align = eHoriAlign.Left

        With tblCol1
            .Text = "Date."
        End With
        With tblCol2
            .Text = "Bill No."
        End With
        With tblCol3
            .Text = "Bill Due Date"
        End With
        With tblCol4
            .Text = "Amount"
            ' Amount is the only right-aligned heading, so it lines up with the formatted figures
            ' in that column.
            .Align = eHoriAlign.Right
        End With

        With tblRow
            .Cols.Add(tblCol1)
            .Cols.Add(tblCol2)
            .Cols.Add(tblCol3)
            .Cols.Add(tblCol4)
        End With

        tblMain.ToTable(tblRow)
        tblMain.ToTable(tblMain.GetLine(0, eHoriAlign.Left))

        Dim oView As New BindingSource
        ' Selects every sale of this customer whose journal_dt falls between DateFrom and DateTo,
        ' both ends included by BETWEEN, ordered by date and then voucher so the slip reads in
        ' chronological order.
        oView.DataSource = DataMaster.oSQL.openQuery("select * from Sales WHERE CustomerID = " & CustomerID.ToString & " AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(DateFrom.ToLongDateString) & " AND " & oLIB.Dates.ToSaveSql(DateTo.ToLongDateString) & ") order by journal_dt,voucher_id")
        Dim lastVamt As Decimal = 0D
        ' The total is summed in SQL with the same customer and date filter, so it covers exactly
        ' the rows listed above.
        lastVamt = DataMaster.oSQL.Run.GetValue("select sum(grossamt) from Sales WHERE CustomerID = " & CustomerID.ToString & " AND ( journal_dt BETWEEN " & oLIB.Dates.ToSaveSql(DateFrom.ToLongDateString) & " AND " & oLIB.Dates.ToSaveSql(DateTo.ToLongDateString) & ")")
        ' The single tblRow built for the headings is reused: its four columns are overwritten for
        ' each sale and then appended again.
        For Each [oR] As DataRow In oView.DataSource.Rows
            Dim Vdate As String = [oR]("journal_dt").ToShortDateString
            Dim vno As String = [oR]("voucher_id").ToString
            ' The due date is the journal date plus CreditPeriod days and is computed per row; it
            ' is not stored in Sales.
            Dim Vdue As String = DateAdd(DateInterval.Day, CreditPeriod, [oR]("journal_dt")).ToShortDateString
            Dim VAmt As String = tblMain.Tools.FormatDec(CDec([oR]("grossamt")))
            With tblRow
                .Cols(0).Text = Vdate
                .Cols(1).Text = vno
                .Cols(2).Text = Vdue
                .Cols(3).Text = VAmt
            End With
            tblMain.ToTable(tblRow)
        Next
        tblMain.ToTable(tblMain.GetLine(0, eHoriAlign.Left))


        Dim tblFltTot As tDosTbl
        Dim tblFltTotnums As tDosTbl
        Dim tblFltTotwrds As tDosTbl
        tblFltTot = tblMain.GetNew()
        tblFltTotnums = tblMain.GetNew()
        tblFltTotwrds = tblMain.GetNew()

        ' Despite their names, tblFltTotnums holds the total in words in a 60-wide left column and
        ' tblFltTotwrds holds the figure in a 30-wide right column, so the figure falls under the
        ' Amount column.
        tblFltTotnums.SetColumnAttribs(60)
        tblFltTotwrds.SetColumnAttribs(30)
        tblFltTotnums.EscCode = eEscPrint.Bold
        tblFltTotwrds.EscCode = eEscPrint.Bold
        tblFltTotnums.Align = eHoriAlign.Left
        tblFltTotwrds.Align = eHoriAlign.Right

        With tblFltTotnums
            ' NumSpell writes the summed gross amount out in words.
            .Text = .NumSpell(Val(lastVamt))
        End With

        With tblFltTotwrds
            .Text = .FormatDec(lastVamt)
        End With
        With tblFltTot
            .Cols.Add(tblFltTotnums)
            .Cols.Add(tblFltTotwrds)
        End With
        tblMain.ToTable(tblFltTot)

        'SUMMARY PRINTS -: these are stored and printed at the end of report

        Dim tblSGSTTot As tDosTbl
        Dim tblSGSTAmtTot As tDosTbl
        Dim tblsgstNum As tDosTbl
        Dim tblsgstwrds As tDosTbl

        ' tblCol3 and tblCol4 get new objects here, so filling them leaves the heading columns
        ' already inside tblRow unchanged.
        tblSGSTTot = tblMain.GetNew()
        tblsgstNum = tblMain.GetNew()
        tblsgstwrds = tblMain.GetNew()
        tblSGSTAmtTot = tblMain.GetNew()
        tblCol3 = tblMain.GetNew()
        tblCol4 = tblMain.GetNew()

        ' A 90-wide right-aligned row with no text, placed in the summary band ahead of the
        ' signature row.
        tblSGSTTot.SetColumnAttribs(90)
        tblSGSTTot.Align = eHoriAlign.Right
        With tblsgstNum

            ' The blank 60-wide column pushes the right-aligned signature caption into the last 30
            ' characters, below the amount figures.
            tblCol3.SetColumnAttribs(60)
            tblCol4.SetColumnAttribs(30)
            tblCol3.Text = ""
            tblCol4.Text = "Receiver Signature "
            tblCol4.Align = eHoriAlign.Right
        End With
        With tblsgstNum
            .Cols.Add(tblCol3)
            .Cols.Add(tblCol4)
        End With
        ' Summary rows are added in this order, ending with a rule line.
        tblMain.ToSummaryBand(tblSGSTTot)
        tblMain.ToSummaryBand(tblsgstNum)
        tblMain.ToSummaryBand(tblsgstwrds)
        tblMain.ToSummaryBand(tblSGSTAmtTot)
        tblMain.ToSummaryBand(tblMain.GetLine(0, eHoriAlign.Left))

        ' TableStop closes the table once every row and summary row has been added.
        tblMain.TableStop()




    End Sub

   

End Class
End Namespace
