' Shows lists of stock, periodic sales and purchase, due and payment, miscellaneous analysis and
' statutory tax reports, and opens the selected entry as a Crystal report preview through
' HisabSAP.Reports.Preview. Every print handler builds an sCrystalAttribs with default settings
' and the group tree hidden, then branches on its list's SelectedIndex. A branch gathers its
' inputs in a fixed order: a period from DialogTo.Periodx, choices from modal list forms read
' through myChoice, or numbers typed into InputBox. It then either packs those inputs by position
' into an ArrayList of parameters or splices them into a record-selection formula string. Enter
' and double-click on a list reach the same handler as that list's print button, and every print
' handler passes exceptions to ShowError.
Imports HisabSys
Imports System.IO.Compression
Imports HisabSys.oLIB.Dates
Imports HisabSys.oLIB.Strings
Imports HisabSys.ZENVAREX
Imports HisabSys.DataMaster
Imports HisabGST.HisabError.clsCommon
Imports HisabGST.HisabError
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices.Marshal


Namespace HisabGST
''' <summary>
''' Report inputs live only in local variables of each handler, so a report sees only what was
''' gathered during that one click.
''' </summary>
Public Class frmOtherReports

    ''' <summary>
    ''' Route lookup helper, used by the route-wise due branch to get a route ID as an Integer.
    ''' </summary>
    Dim oLookList1 As New oLookList

    Public Property myDateFrom As String
    Public Property myDateTo As String

    ''' <summary>
    ''' Any error during setup is shown instead of stopping the form from opening.
    ''' </summary>
    Private Sub frmOtherReports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try


            ' Asks oAEM1 to treat Esc as cancel; the form's own KeyDown handler separately closes
            ' the form on Esc.
            oAEM1.CancelByEsc = True

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stock reports. The button click and a double-click on ListBoxStock both land here, and so
    ''' does Enter through ListBoxStock_KeyDown, so SelectedIndex alone decides the report. An index
    ''' of -1, meaning nothing is selected, matches no Case and nothing is shown.
    ''' </summary>
    Private Sub btnPrint1_Click(sender As Object, e As EventArgs) Handles btnPrint1.Click, ListBoxStock.DoubleClick
        Try
            Dim myAttribs As sCrystalAttribs
            myAttribs = New sCrystalAttribs()
            ' SetDefault runs first, so the title and group-tree settings below override the
            ' defaults instead of being reset by them.
            myAttribs.SetDefault()
            myAttribs.WinTitle = "Item Wise Stock"
            myAttribs.DisplayGroupTree = False
            myAttribs.ShowGroupTreeButton = False

            ' The position of each value is fixed by the order of the Add calls, so reordering
            ' those calls changes which value sits at which position.
            Dim myParams As ArrayList = New ArrayList


            ' Each Case index matches one entry in ListBoxStock; inserting or reordering list
            ' items changes which report an index opens.
            Select Case ListBoxStock.SelectedIndex

                Case 0
                    ' Reports that need no inputs are previewed with the attributes alone, with no
                    ' selection formula and no parameters.
                    HisabSAP.Reports.Preview("repoItemList.rpt", myAttribs)
                    Me.Focus()
                Case 1
                    HisabSAP.Reports.Preview("StockByName.rpt", myAttribs)
                    Me.Focus()
                Case 2

                    ' The third argument is a Crystal record-selection formula; here it keeps only
                    ' batch rows whose SaleQty is not zero.
                    HisabSAP.Reports.Preview("StockByBatch.rpt", myAttribs, "{BatchStock.SaleQty} <> 0")
                    Me.Focus()
                Case 3
                    Dim JD_expDt As Date
                    Dim exp As String = "Expiry Within (Days)"
                    Dim exp1 As String = "Expiry Period"
                    Dim exp2 As String = "90"

                    ' InputBox returns an empty string when the user clears the box or presses
                    ' Cancel, so both cases fall back to the 90-day default.
                    Dim Expirydate = InputBox(exp, exp1, exp2)
                    If Expirydate = "" Then
                        Expirydate = exp2
                    End If

                    If Expirydate = "" Then
                        Expirydate = exp2
                    End If
                    ' The cutoff is today plus the entered day count. With the default 90,
                    ' JD_expDt is 90 days after today. A negative entry gives a past date, and
                    ' text that is not a number makes CDbl throw, which the Catch reports through
                    ' ShowError.
                    JD_expDt = Microsoft.VisualBasic.DateAdd(DateInterval.Day, CDbl(Expirydate), Today)
                    ' Unlike the formula strings, this is an SQL-style WHERE fragment passed as
                    ' the only parameter. It keeps stock whose SaleQty is above zero and whose
                    ' ExpDt falls on or before the cutoff; the date is first written as yyyy-MM-dd
                    ' and then passed through ToSave.
                    Dim whereclause As String = " WHERE SaleQty > 0 AND ExpDt <= " + JD_expDt.ToString("yyyy-MM-dd").ToSave

                    myParams.Add(whereclause)

                    HisabSAP.Reports.Preview("StockByExpiry.rpt", myAttribs, "", myParams)
                    Me.Focus()
                Case 4
                    Dim dt1 As Date = Nothing
                    Dim dt2 As Date = Nothing
                    ' dt1 and dt2 are passed to Periodx and read afterwards as the start and end
                    ' of the chosen period.
                    DialogTo.Periodx(dt1, dt2)
                    myParams.Add(dt1)
                    myParams.Add(dt2)
                    Dim intMFG As Integer = 0
                    ' ShowMFGList returns a String, and storing it in an Integer converts it, so
                    ' the manufacturer choice must be numeric text or the conversion throws into
                    ' the Catch.
                    intMFG = ShowMFGList()
                    ' Parameter order for this report: period start, period end, then
                    ' manufacturer.
                    myParams.Add(intMFG)
                    HisabSAP.Reports.Preview("Stock_Sales_Manufacturer.rpt", myAttribs, "", myParams)
                    Me.Focus()
                Case 5
                    Dim dt1 As Date = Nothing
                    Dim dt2 As Date = Nothing
                    DialogTo.Periodx(dt1, dt2)
                    myParams.Add(dt1)
                    myParams.Add(dt2)

                    Dim MFGlist As String = ""
                    ' The multi-select form returns its selection through myChoice, which is read
                    ' after the dialog closes; the string is passed on unchanged as the third
                    ' parameter.
                    Dim frm = New frmMFG_MultiList
                    frm.ShowDialog()
                    frm.Dispose()
                    MFGlist = frm.myChoice
                    myParams.Add(MFGlist)

                    HisabSAP.Reports.Preview("StockAndSalesByMFG.rpt", myAttribs, "", myParams)
                    Me.Focus()
                Case 6
                    Dim dt1 As Date = Nothing
                    Dim dt2 As Date = Nothing
                    DialogTo.Periodx(dt1, dt2)
                    myParams.Add(dt1)
                    myParams.Add(dt2)

                    Dim supp As String = ""
                    ' Same pattern as the manufacturer cases, except that the third parameter is
                    ' the supplier choice.
                    Dim frm = New frmSupplierList
                    frm.ShowDialog()
                    frm.Dispose()
                    supp = frm.myChoice
                    myParams.Add(supp)

                    HisabSAP.Reports.Preview("StockAndSalesBySupplier.rpt", myAttribs, "", myParams)
                    Me.Focus()
                Case 7
                    Dim dt1 As Date = Nothing
                    Dim dt2 As Date = Nothing
                    DialogTo.Periodx(dt1, dt2)
                    myParams.Add(dt1)
                    myParams.Add(dt2)

                    ' Only the period is passed; no list is offered.
                    HisabSAP.Reports.Preview("StockAndSalesBySalesPeriod.rpt", myAttribs, "", myParams)
                    Me.Focus()
                Case 8
                    HisabSAP.Reports.Preview("SupplierWiseCompany.rpt", myAttribs)
                    Me.Focus()
                Case 9
                    HisabSAP.Reports.Preview("ABCStock.rpt", myAttribs)
                    Me.Focus()
                Case 10
                    Dim dt1 As Date = Nothing
                    Dim dt2 As Date = Nothing
                    DialogTo.Periodx(dt1, dt2)
                    myParams.Add(dt1)
                    myParams.Add(dt2)
                    Dim MFGlist As String = ""
                    ' Same inputs and order as case 5, the period followed by the manufacturer
                    ' list, previewed with StockByMFG.rpt.
                    Dim frm = New frmMFG_MultiList
                    frm.ShowDialog()
                    frm.Dispose()
                    MFGlist = frm.myChoice
                    myParams.Add(MFGlist)
                    HisabSAP.Reports.Preview("StockByMFG.rpt", myAttribs, "", myParams)
                    Me.Focus()

                Case 11
                    Dim dt1 As Date = Nothing
                    Dim dt2 As Date = Nothing
                    DialogTo.Periodx(dt1, dt2)
                    ' Only the period end is added, so this report receives a single parameter:
                    ' the closing date of the chosen period.
                    myParams.Add(dt2)
                    HisabSAP.Reports.Preview("StockSummaryByMFG.rpt", myAttribs, "", myParams)
                    Me.Focus()
                Case 12

                    Dim MFGlist As String = ""
                    Dim frm = New frmMFG_MultiList
                    frm.ShowDialog()
                    frm.Dispose()
                    MFGlist = frm.myChoice
                    myParams.Add(MFGlist)

                    Dim myResponse As String
                    ' Yes selects the batch report grouped by manufacturer, and any other answer
                    ' selects the alphabetical one. Both receive the same single manufacturer
                    ' parameter.
                    myResponse = MsgBox("Want to see report group by Manufacturer?", MsgBoxStyle.YesNo)

                    If myResponse = vbYes Then
                        HisabSAP.Reports.Preview("StockByBatchAndMFG.rpt", myAttribs, "", myParams)

                        Me.Focus()
                    Else
                        HisabSAP.Reports.Preview("StockByBatchAlphabatically.rpt", myAttribs, "", myParams)

                        Me.Focus()
                    End If

                Case 13
                    Dim JD_expDt As Date
                    Dim exp As String = "Expiry Within (Days)"
                    Dim exp1 As String = "Expiry Period"
                    Dim exp2 As String = "90"

                    Dim Expirydate = InputBox(exp, exp1, exp2)
                    If Expirydate = "" Then
                        Expirydate = exp2
                    End If

                    ' Same cutoff rule as case 3: today plus the entered days, with 90 used when
                    ' the answer is empty.
                    JD_expDt = Microsoft.VisualBasic.DateAdd(DateInterval.Day, CDbl(Expirydate), Today)

                    Dim MFGlist As String = ""
                    Dim frm = New frmMFG_MultiList
                    frm.ShowDialog()
                    frm.Dispose()
                    MFGlist = frm.myChoice
                    ' The expiry conditions are appended with a leading AND, so the manufacturer
                    ' choice must already be a condition fragment that can be followed by AND. The
                    ' combined string becomes the only parameter.
                    MFGlist = MFGlist & " AND SaleQty > 0 AND ExpDt <= " + JD_expDt.ToString("yyyy-MM-dd").ToSave
                    myParams.Add(MFGlist)

                    HisabSAP.Reports.Preview("StockByExpiryManufactRack.rpt", myAttribs, "", myParams)
                    Me.Focus()
                ' Stock-only variant: the manufacturer list is the only parameter, and no period
                ' is asked for.
                Case 14
                    Dim MFGlist As String = ""
                    Dim frm = New frmMFG_MultiList
                    frm.ShowDialog()
                    frm.Dispose()
                    MFGlist = frm.myChoice
                    myParams.Add(MFGlist)
                    HisabSAP.Reports.Preview("StockByMFG_StockOnly.rpt", myAttribs, "", myParams)
                    Me.Focus()

                Case 15
                    Dim Dif_Days As String = "0"
                    Dim msg01 As String = "Stock Duration (Days)"
                    Dim msg02 As String = "Stock Duration"
                    Dim msg03 As String = "90"
                    ' The typed text is not converted to a number; it goes into the formula as
                    ' typed, so the default produces the filter
                    ' {SupplierWiseStockDetails.DiffDate} >= 90.
                    Dif_Days = InputBox(msg01, msg02, msg03)
                    If Dif_Days = "" Then
                        Dif_Days = msg03
                    End If

                    HisabSAP.Reports.Preview("StockBySupplier.rpt", myAttribs, "{SupplierWiseStockDetails.DiffDate} >= " + Dif_Days)
                    Me.Focus()
                Case 16
                    ' Opening stock is selected by matching a fixed JournalGUID literal in
                    ' ItemLedger; changing that literal changes which journal the report shows.
                    HisabSAP.Reports.Preview("OpeningStock.rpt", myAttribs, "{ItemLedger.JournalGUID} = 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d'")
                    Me.Focus()

                Case 17
                    Dim JD_expDt As Date
                    Dim exp As String = "Expiry Within (Days)"
                    Dim exp1 As String = "Expiry Period"
                    Dim exp2 As String = "90"

                    Dim Expirydate = InputBox(exp, exp1, exp2)
                    If Expirydate = "" Then
                        Expirydate = exp2
                    End If

                    If Expirydate = "" Then
                        Expirydate = exp2
                    End If
                    JD_expDt = Microsoft.VisualBasic.DateAdd(DateInterval.Day, CDbl(Expirydate), Today)
                    ' Same cutoff as case 3, but instead of testing SaleQty this fragment keeps
                    ' rows whose referance appears in ItemsStockWithReferance.
                    Dim whereclause As String = " WHERE referance in (select referance from ItemsStockWithReferance) AND ExpDt <= " + JD_expDt.ToString("yyyy-MM-dd").ToSave

                    myParams.Add(whereclause)

                    HisabSAP.Reports.Preview("SupplierWiseExpiry.rpt", myAttribs, "", myParams)
                    Me.Focus()

                Case 18
                    Dim dt1 As Date = Nothing
                    Dim dt2 As Date = Nothing
                    DialogTo.Periodx(dt1, dt2)
                    myParams.Add(dt1)
                    myParams.Add(dt2)

                    Dim MFGlist As String = ""
                    Dim frm = New frmMFG_MultiList
                    frm.ShowDialog()
                    frm.Dispose()
                    MFGlist = frm.myChoice
                    myParams.Add(MFGlist)

                    ' Period followed by the manufacturer list, the same order as cases 5 and 10,
                    ' for the multi-manufacturer variant.
                    HisabSAP.Reports.Preview("StockAndSalesByMultiMFG.rpt", myAttribs, "", myParams)
                    Me.Focus()

            End Select
        Catch ex As Exception
            ' Any failure while gathering inputs or previewing lands here, so a bad entry ends the
            ' click with an error message and no report.
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Periodic sales and purchase reports, reached from BtnPrint2 or a double-click on ListBox2.
    ''' dt1 and dt2 are declared once for all branches, and every branch except the two monthly ones
    ''' fills them through Periodx.
    ''' </summary>
    Private Sub ListBox2_DoubleClick(sender As Object, e As EventArgs) Handles BtnPrint2.Click, ListBox2.DoubleClick
        Try
            Dim myAttribs As sCrystalAttribs
            myAttribs = New sCrystalAttribs()
            myAttribs.SetDefault()
            myAttribs.WinTitle = "Periodic Sales / Purchase"
            myAttribs.DisplayGroupTree = False
            myAttribs.ShowGroupTreeButton = False

            ' A new list is created on each click, so parameters never carry over from an earlier
            ' report.
            Dim myParams As New ArrayList
            Dim dt1 As Date = Nothing
            Dim dt2 As Date = Nothing

            If ListBox2.SelectedIndex = 0 Then

                myAttribs.WinTitle = "Area Wise Item Wise Sales Summary"

                ' This branch and the credit slip branch pass ePeriodSpan.OpenToClose to Periodx;
                ' most other branches call it without a span argument.
                DialogTo.Periodx(dt1, dt2, ePeriodSpan.OpenToClose)
                myParams.Add(dt1)
                myParams.Add(dt2)
                Dim myResult As String = ""
                Dim f As New frmRouteListMulti
                f.ShowDialog()
                f.Dispose()
                ' The route multi-select string becomes the third parameter, after the two dates.
                myResult = f.myChoice

                myParams.Add(myResult)

                HisabSAP.Reports.Preview("AreaWiseItemWiseSalesSummary.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 1 Then
                myAttribs.WinTitle = "Periodic area wise manufacture wise sales summary"
                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)


                Dim intMFG As String = ""
                ' The manufacturer choice is made before the route choice but added after it, so
                ' the parameters are the dates, then the routes, then the manufacturers.
                intMFG = ShowMultiMFGList()

                Dim myResult As String = ""
                Dim f As New frmRouteListMulti
                f.ShowDialog()
                f.Dispose()
                myResult = f.myChoice

                myParams.Add(myResult)
                myParams.Add(intMFG)

                HisabSAP.Reports.Preview("RouteMfgItem.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 2 Then
                myAttribs.WinTitle = "Periodic route wise bill"

                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)

                Dim myRouteID As String = ""
                Dim f As New frmRouteList
                f.ShowDialog()
                f.Dispose()
                ' The single-route choice is not a parameter; it is spliced into the selection
                ' formula.
                myRouteID = f.myChoice

                ' Only a space separates {Sales.RootID} from the route string, so that string must
                ' carry its own comparison. The dates are wrapped in Crystal DateTime() after
                ' ToSaveSql, giving an inclusive range from dt1 to dt2, and they are also passed
                ' as parameters.
                HisabSAP.Reports.Preview("Bill_Route_Period.rpt", myAttribs, "{Sales.journal_dt} >= DateTime(" + dt1.ToSaveSql + ") AND {Sales.journal_dt} <= DateTime(" + dt2.ToSaveSql + ") AND {Sales.RootID} " + myRouteID, myParams)
                Me.Focus()


            ElseIf ListBox2.SelectedIndex = 3 Then
                myAttribs.WinTitle = "Periodic Sales"
                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)
                Dim intMFG As String = ""
                ' Here ShowMFGList feeds a String variable, so no numeric conversion takes place,
                ' unlike stock case 4.
                intMFG = ShowMFGList()
                myParams.Add(intMFG)
                HisabSAP.Reports.Preview("SaleDetailsMfgItemCustomer.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 4 Then
                myAttribs.WinTitle = "Monthly Sales"

                ' The monthly reports take no period and no parameters.
                HisabSAP.Reports.Preview("MonthlySales.rpt", myAttribs)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 5 Then
                myAttribs.WinTitle = "Monthly Sales Graph"

                HisabSAP.Reports.Preview("MonthlySalesGraph.rpt", myAttribs)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 6 Then

                DialogTo.Periodx(dt1, dt2, ePeriodSpan.OpenToClose)
                myParams.Add(dt1)
                myParams.Add(dt2)

                Dim myRouteID As String = ""
                Dim f As New frmRouteList
                f.ShowDialog()
                f.Dispose()
                myRouteID = f.myChoice
                myAttribs.WinTitle = "Credit Slip"

                ' Credit slips use the same formula shape as the route-wise bill branch, tested
                ' against {Sales.rootID}.
                HisabSAP.Reports.Preview("CreditSlipAll.rpt", myAttribs, "{Sales.journal_dt} >= DateTime(" + dt1.ToSaveSql + ") AND {Sales.journal_dt} <= DateTime(" + dt2.ToSaveSql + ") AND {Sales.rootID} " + myRouteID, myParams)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 7 Then
                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)
                myAttribs.WinTitle = "Periodic Return route wise"

                Dim myRouteID As String = ""
                Dim f As New frmRouteList
                f.ShowDialog()
                f.Dispose()
                myRouteID = f.myChoice

                ' Adds a Status = 'Pending' test to the same date-and-route pattern, applied to
                ' ReturnSummary.
                HisabSAP.Reports.Preview("RouteWiseSalesReturn.rpt", myAttribs, "{ReturnSummary.Status}='Pending' AND {ReturnSummary.journal_dt} >= DateTime(" + dt1.ToSaveSql + ") AND {ReturnSummary.journal_dt} <= DateTime(" + dt2.ToSaveSql + ") AND {ReturnSummary.RouteID} " + myRouteID, myParams)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 8 Then
                DialogTo.Periodx(dt1, dt2)


                Dim MFGlist As String = ""
                Dim frm = New frmMFG_MultiList
                frm.ShowDialog()
                frm.Dispose()
                MFGlist = frm.myChoice

                ' The period is appended to the manufacturer fragment as a between test on
                ' journal_dt, which includes both end dates. The dates are written as yyyy-MM-dd
                ' and passed through ToSave.
                MFGlist = MFGlist + " and journal_dt between " + dt1.ToString("yyyy-MM-dd").ToSave + " and " + dt2.ToString("yyyy-MM-dd").ToSave

                ' Here the fragment is the first parameter and the dates follow, the reverse of
                ' the order used by most other branches.
                myParams.Add(MFGlist)

                myParams.Add(dt1)
                myParams.Add(dt2)


                HisabSAP.Reports.Preview("SaleMfgCustDateSummary.rpt", myAttribs, "", myParams)

                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 9 Then

                DialogTo.Periodx(dt1, dt2)

                Dim List As String = ""
                Dim frm = New frmMFG_MultiList
                frm.ShowDialog()
                frm.Dispose()
                List = frm.myChoice

                List = List + " and journal_dt between " + dt1.ToString("yyyy-MM-dd").ToSave + " and " + dt2.ToString("yyyy-MM-dd").ToSave

                myParams.Add(List)

                myParams.Add(dt1)
                myParams.Add(dt2)

                Dim x As Integer = 0
                Dim frm1 As New CustomerListRoute
                frm1.myEntryMode = "Sales Return"
                frm1.ShowDialog()
                frm1.Dispose()
                x = frm1.myChoice

                Dim myResult As String = ""
                ' The customer ID from CustomerListRoute is looked up in acclist to get the
                ' customer's name, and the name, not the ID, is passed as the fourth parameter.
                myResult = oSQL.Run.GetValue("SELECT nm FROM acclist where hID = " + x.ToString, eConnString.Bussiness)
                myParams.Add(myResult)


                HisabSAP.Reports.Preview("SaleMfgParticularCustomer.rpt", myAttribs, "", myParams)

                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 10 Then

                myAttribs.WinTitle = "Customer Wise Item Wise Sales"

                DialogTo.Periodx(dt1, dt2)

                Dim x As Integer = 0
                Dim frm1 As New CustomerListRoute
                frm1.myEntryMode = "Sales Return"
                frm1.ShowDialog()
                frm1.Dispose()
                x = frm1.myChoice

                Dim CUSTnm As String = ""
                ' Same name lookup as the previous branch, but through the GetValue overload that
                ' takes no connection argument. The name comes first, then the dates.
                CUSTnm = oSQL.Run.GetValue("select nm from acclist where hID = " + x.ToString)
                myParams.Add(CUSTnm)
                myParams.Add(dt1)
                myParams.Add(dt2)

                HisabSAP.Reports.Preview("CustomerPeriodItems.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBox2.SelectedIndex = 11 Then
                myAttribs.WinTitle = "Periodic Sales"
                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)
                Dim intMFG As String = ""
                intMFG = ShowMFGList()
                myParams.Add(intMFG)
                ' Same inputs as index 3, previewed with MfgItemCustomer.rpt.
                HisabSAP.Reports.Preview("MfgItemCustomer.rpt", myAttribs, "", myParams)
                Me.Focus()

            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All five exit buttons share this handler, and each one closes the form.
    ''' </summary>
    Private Sub BtnExit2_Click(sender As Object, e As EventArgs) Handles BtnExit2.Click, BtnExit1.Click, btnExit4.Click, btnExit.Click, btnExitStatutory.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Due and payment reports, reached from btnPrint or a double-click on ListBoxDuePayment.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click, ListBoxDuePayment.DoubleClick
        Try
            Dim myAttribs As sCrystalAttribs
            myAttribs = New sCrystalAttribs()
            myAttribs.SetDefault()
            myAttribs.WinTitle = "Opening Balances"
            myAttribs.DisplayGroupTree = False
            myAttribs.ShowGroupTreeButton = False

            Dim myParams As New ArrayList

            If ListBoxDuePayment.SelectedIndex = 0 Then

                myAttribs.WinTitle = "Opening Balance"

                HisabSAP.Reports.Preview("OpeningBalance.rpt", myAttribs, "{AccountsLedger.CrAccID} = 6")
                Me.Focus()


            ElseIf ListBoxDuePayment.SelectedIndex = 1 Then

                Dim myRouteID As Integer = 0
                ' lookList_Route returns the route as an Integer, which goes straight into the
                ' formula as an equality test on id1.
                myRouteID = oLookList1.lookList_Route()

                myAttribs.WinTitle = "Route Wise Due"

                ' The DMP80 printer setting selects the Dos layout of the same report; both
                ' layouts get the identical filter.
                If ModuleMain1.oOPTION1.PrinterType = "DMP80" Then

                    HisabSAP.Reports.Preview("RouteWiseDueDos.rpt", myAttribs, "{CustomerOutstandingByRoute.id1} = " + myRouteID.ToString)
                    Me.Focus()
                Else
                    HisabSAP.Reports.Preview("RouteWiseDue.rpt", myAttribs, "{CustomerOutstandingByRoute.id1} = " + myRouteID.ToString)
                    Me.Focus()

                End If

            ElseIf ListBoxDuePayment.SelectedIndex = 2 Then
                myAttribs.WinTitle = "Bill Wise Due (Customer)"
                ' The customer and vendor branches open the same BillWiseDue.rpt and differ only
                ' in the PrimaryLavelID and dr_side pair used in the formula.
                HisabSAP.Reports.Preview("BillWiseDue.rpt", myAttribs, "({BillWiseDue.PrimaryLavelID} = 35 AND {BillWiseDue.dr_side} = 1)")
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 3 Then

                myAttribs.WinTitle = "Bill Wise Due (Vendor)"
                HisabSAP.Reports.Preview("BillWiseDue.rpt", myAttribs, "({BillWiseDue.PrimaryLavelID} = 36 AND {BillWiseDue.dr_side} = 0)")
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 4 Then
                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)

                myParams.Add(dt1)
                myParams.Add(dt2)

                myAttribs.WinTitle = "Route Wise Collection"
                HisabSAP.Reports.Preview("RouteWiseCollection.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 5 Then
                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)

                myParams.Add(dt1)
                myParams.Add(dt2)

                Dim myRouteID As String = ""
                Dim f As New frmRouteList
                f.ShowDialog()
                f.Dispose()
                myRouteID = f.myChoice

                myAttribs.WinTitle = "Route Wise Collection"
                ' Collection for the chosen route over the period, using the same date range and
                ' trailing route comparison as the route-wise bill report, applied to
                ' RouteWiseReceive.
                HisabSAP.Reports.Preview("RouteWiseCollectionSingle.rpt", myAttribs, "{RouteWiseReceive.journal_dt} >= DateTime(" + dt1.ToSaveSql + ") AND {RouteWiseReceive.journal_dt} <= DateTime(" + dt2.ToSaveSql + ") AND {RouteWiseReceive.routeID} " + myRouteID, myParams)
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 6 Then
                myAttribs.WinTitle = "Customer Outstanding Summary"
                HisabSAP.Reports.Preview("CustomerOutStandingSummary.rpt", myAttribs, "({AccBal.PrimaryLavelID} = 35)")
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 7 Then
                myAttribs.WinTitle = "Vendor Outstanding Summary"
                HisabSAP.Reports.Preview("CustomerOutStandingSummary.rpt", myAttribs, "({AccBal.PrimaryLavelID} = 36)")
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 8 Then

                Dim myDate1 As Date
                Dim myDate2 As Date

                DialogTo.Periodx(myDate1, myDate2)

                Dim myRouteID As String = ""
                Dim f As New frmRouteListMulti
                f.ShowDialog()
                f.Dispose()
                ' This uses the multi-route form, unlike the single-route form in the collection
                ' branch above.
                myRouteID = f.myChoice

                Dim strCustomerList As String = ""
                Dim strdate1 As String = ""
                Dim strdate2 As String = ""

                ' This branch builds an SQL-style column condition instead of a Crystal formula.
                ' The route string follows dbo.accDetails.id1, and the result becomes the first
                ' parameter.
                strCustomerList = "dbo.accDetails.id1 " + myRouteID
                strdate1 = "DateTime(" & myDate1.ToSaveSql & ")"
                strdate2 = "DateTime(" & myDate2.ToSaveSql & ")"

                myParams.Add(strCustomerList)
                ' Only the period end follows, so the report gets outstanding balances as of
                ' myDate2 for the chosen routes.
                myParams.Add(myDate2)

                myAttribs.WinTitle = "Customer Outstanding Summary by Date and Route"
                HisabSAP.Reports.Preview("CustomerOutstandingByDateRoute.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 9 Then

                Dim myDate1 As Date
                Dim myDate2 As Date

                DialogTo.Periodx(myDate1, myDate2)

                Dim strdate1 As String = ""
                Dim strdate2 As String = ""

                strdate1 = "DateTime(" & myDate1.ToSaveSql & ")"
                strdate2 = "DateTime(" & myDate2.ToSaveSql & ")"

                ' Vendor outstanding takes only the period end as its single parameter.
                myParams.Add(myDate2)

                myAttribs.WinTitle = "Vendor Outstanding Summary by Date"
                HisabSAP.Reports.Preview("VendorOutstandingByDate.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 10 Then

                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)

                myAttribs.WinTitle = "Customer Ledger Summary"
                HisabSAP.Reports.Preview("CustomerLedgerSummary.rpt", myAttribs, "", myParams)

                Me.Focus()
            ElseIf ListBoxDuePayment.SelectedIndex = 11 Then
                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)

                Dim intMFG As Integer = 0
                Dim frm = New VendorList
                frm.myEntryMode = "Purchase"
                frm.ShowDialog()
                frm.Dispose()
                ' The vendor ID from VendorList is stored as an Integer and passed first, before
                ' the dates.
                intMFG = frm.myChoice

                myParams.Add(intMFG)
                myParams.Add(dt1)
                myParams.Add(dt2)

                myAttribs.WinTitle = "Billwise Payment"
                HisabSAP.Reports.Preview("BillwishPayment.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBoxDuePayment.SelectedIndex = 12 Then

                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)

                myParams.Add(dt1)
                myParams.Add(dt2)

                Dim intMFG As Integer = 0
                Dim frm = New CustomerListRoute
                frm.myEntryMode = "Sales Return"
                frm.ShowDialog()
                frm.Dispose()
                ' Here the customer ID comes after the dates, the opposite of the vendor branch
                ' above.
                intMFG = frm.myChoice

                myParams.Add(intMFG)

                myAttribs.WinTitle = "Billwise Receive"
                HisabSAP.Reports.Preview("BillWiseReceive.rpt", myAttribs, "", myParams)
                Me.Focus()
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the single-manufacturer picker modally and returns its myChoice. If anything throws,
    ''' the error is shown and Nothing is returned, so callers get Nothing instead of an exception.
    ''' </summary>
    Private Function ShowMFGList() As String
        Try
            Dim mfg As New frmMFG_List
            mfg.ShowDialog()
            mfg.Dispose()

            Return mfg.myChoice
        Catch ex As Exception
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Multi-select version of ShowMFGList with the same error handling; used by the area and
    ''' manufacturer sales branch.
    ''' </summary>
    Private Function ShowMultiMFGList() As String
        Try
            Dim mfg As New frmMFG_MultiList
            mfg.ShowDialog()
            mfg.Dispose()

            Return mfg.myChoice
        Catch ex As Exception
            ShowError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Enter on the stock list acts like clicking its print button, so the same SelectedIndex
    ''' decides the report.
    ''' </summary>
    Private Sub ListBoxStock_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBoxStock.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                btnPrint1.PerformClick()

            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Miscellaneous analysis reports, reached from btnPrintMisc or a double-click on ListBoxMisc.
    ''' </summary>
    Private Sub btnPrintMisc_Click(sender As Object, e As EventArgs) Handles btnPrintMisc.Click, ListBoxMisc.DoubleClick
        Try
            Dim myAttribs As sCrystalAttribs
            myAttribs = New sCrystalAttribs()
            myAttribs.SetDefault()
            myAttribs.WinTitle = "Opening Balances"
            myAttribs.DisplayGroupTree = False
            myAttribs.ShowGroupTreeButton = False

            Dim myParams As New ArrayList

            If ListBoxMisc.SelectedIndex = 0 Then

                myAttribs.WinTitle = "ABC Analysis"
                HisabSAP.Reports.Preview("ABCanalysis.rpt", myAttribs)
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 1 Then
                Dim x1 As Integer = 0
                ' The number of days between the earliest and latest ItemLedger journal dates is
                ' the FSN report's only parameter; for example, ledger entries 364 days apart make
                ' x1 equal to 364.
                x1 = oSQL.Run.GetValue("SELECT DATEDIFF(DAY,MIN(journal_dt),MAX(journal_dt)) FROM ItemLedger", eConnString.Bussiness)
                myParams.Add(x1)

                myAttribs.WinTitle = "FSN Analysis"
                HisabSAP.Reports.Preview("FSNanalysis.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 2 Then

                myAttribs.WinTitle = "Item wise Profit"
                ' myParams is still empty here, so the report gets an empty parameter list.
                HisabSAP.Reports.Preview("InventoryWiseProfit.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 3 Then
                Dim dt3 As Date = Nothing
                Dim dt4 As Date = Nothing
                DialogTo.Periodx(dt3, dt4)

                Dim myPercent As Decimal = 0.0
                Dim msg01 As String = "Profit below"
                Dim msg02 As String = "Low Profit Sale"
                Dim msg03 As String = "5.0"
                ' myInput is an Object, so both the empty-string check and the Decimal conversion
                ' below use late-bound conversion. Cancel or an empty answer gives 5.0.
                Dim myInput As Object = InputBox(msg01, msg02, msg03)
                If myInput = "" Then
                    myInput = msg03
                End If
                If myInput = "" Then
                    myInput = msg03
                End If
                ' Text that is not a number fails this conversion, and the Catch reports it.
                myPercent = myInput

                ' Keeps sales within the period whose profit percent is at or below the threshold;
                ' the default produces a test of <= 5.0.
                HisabSAP.Reports.Preview("LowProfitSale.rpt", myAttribs, "{InventoryProfit.Profit Percent} <= " + myPercent.ToString + " AND {InventoryProfit.Date} >= DateTime(" + dt3.ToSaveSql + ") AND {InventoryProfit.Date} <= DateTime(" + dt4.ToSaveSql + ")")
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 4 Then

                Dim dt3 As Date = Nothing
                Dim dt4 As Date = Nothing
                DialogTo.Periodx(dt3, dt4)

                Dim myPercent As Decimal = 0.0
                Dim msg01 As String = "Profit Over"
                Dim msg02 As String = "High Profit Sale"
                Dim msg03 As String = "50.0"
                Dim myInput As Object = InputBox(msg01, msg02, msg03)
                If myInput = "" Then
                    myInput = msg03
                End If
                If myInput = "" Then
                    myInput = msg03
                End If
                myPercent = myInput

                ' Same report as the low-profit branch, with the comparison flipped to >= and a
                ' default of 50.0.
                HisabSAP.Reports.Preview("LowProfitSale.rpt", myAttribs, "{InventoryProfit.Profit Percent} >= " + myPercent.ToString + " AND {InventoryProfit.Date} >= DateTime(" + dt3.ToSaveSql + ") AND {InventoryProfit.Date} <= DateTime(" + dt4.ToSaveSql + ")")
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 5 Then
                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)
                ' Day book entries within the period, limited to rows where dr_side is 1.
                HisabSAP.Reports.Preview("Daybook.rpt", myAttribs, "{AccountsLedger.journal_dt} >= DateTime(" + dt1.ToSaveSql + ") AND {AccountsLedger.journal_dt} <= DateTime(" + dt2.ToSaveSql + ") AND {AccountsLedger.dr_side} = 1")
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 6 Then

                myAttribs.SetDefault()
                myAttribs.WinTitle = "Stock Statement"
                myAttribs.DisplayGroupTree = False
                myAttribs.ShowGroupTreeButton = False

                Dim dt2 As Date = Now


                Dim frm = New MonthPicker
                frm.ShowDialog()
                frm.Dispose()

                ' The picked month replaces the initial Now value, and only its year and month are
                ' used.
                dt2 = frm.myChoice

                ' DaysInMonth gives the number of the last day, so dt3 is the month's final day:
                ' 31 for a 31-day month, or 29 for February in a leap year.
                Dim a As Integer = DateTime.DaysInMonth(dt2.Year, dt2.Month)
                Dim dt1 As Date = New Date(dt2.Year, dt2.Month, 1)
                Dim dt3 As Date = New Date(dt2.Year, dt2.Month, a)

                Dim myDt1 As Date = dt1
                Dim myDt2 As Date = dt3
                ' Only the month's final day is passed, as the closing date of the statement.
                myParams.Add(myDt2)

                HisabSAP.Reports.Preview("StockStatement.rpt", myAttribs, "", myParams)


            ElseIf ListBoxMisc.SelectedIndex = 7 Then
                myAttribs.SetDefault()
                myAttribs.WinTitle = "Cash Flow (Inward)"
                myAttribs.DisplayGroupTree = False
                myAttribs.ShowGroupTreeButton = False

                Dim dt3 As Date = Nothing
                Dim dt4 As Date = Nothing
                ' Both cash flow branches request the DefaultToDefault span and pass the period as
                ' two parameters.
                DialogTo.Periodx(dt3, dt4, ePeriodSpan.DefaultToDefault)
                myParams.Add(dt3)
                myParams.Add(dt4)

                HisabSAP.Reports.Preview("CashFlow.rpt", myAttribs, "", myParams)
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 8 Then
                myAttribs.SetDefault()
                myAttribs.WinTitle = "Cash Flow (Outward)"
                myAttribs.DisplayGroupTree = False
                myAttribs.ShowGroupTreeButton = False
                Dim dt5 As Date = Nothing
                Dim dt6 As Date = Nothing
                DialogTo.Periodx(dt5, dt6, ePeriodSpan.DefaultToDefault)
                myParams.Add(dt5)
                myParams.Add(dt6)

                HisabSAP.Reports.Preview("CashFlowOutward.rpt", myAttribs, "", myParams)
                Me.Focus()
            ElseIf ListBoxMisc.SelectedIndex = 9 Then
                myAttribs.SetDefault()
                myAttribs.WinTitle = "Item Quantity Mismatch"
                myAttribs.DisplayGroupTree = False
                myAttribs.ShowGroupTreeButton = False

                HisabSAP.Reports.Preview("WrongEntryQtyMismatch.rpt", myAttribs)
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 10 Then
                myAttribs.SetDefault()
                myAttribs.WinTitle = "Transport Details"
                myAttribs.DisplayGroupTree = False
                myAttribs.ShowGroupTreeButton = False

                HisabSAP.Reports.Preview("Transport.rpt", myAttribs)
                Me.Focus()
            ElseIf ListBoxMisc.SelectedIndex = 11 Then
                myAttribs.SetDefault()
                myAttribs.WinTitle = "Godown wise Stock"
                myAttribs.DisplayGroupTree = False
                myAttribs.ShowGroupTreeButton = False

                HisabSAP.Reports.Preview("GodownWiseStock.rpt", myAttribs)
                Me.Focus()

            ElseIf ListBoxMisc.SelectedIndex = 12 Then

                Dim myMFG As New oReportsMFG.CreateMFGdetails
                ' createMFGjournal runs before the period dialog, so its work is done whatever
                ' period the user then picks.
                myMFG.createMFGjournal()

                Dim dtf As Date = Nothing
                Dim dtt As Date = Nothing
                DialogTo.Periodx(dtf, dtt)
                myParams.Add(dtf)
                myParams.Add(dtt)

                myAttribs.SetDefault()
                myAttribs.WinTitle = "Manufacturing Details"
                myAttribs.DisplayGroupTree = False
                myAttribs.ShowGroupTreeButton = False

                ' The report is previewed twice for the same period: first for rows with empty
                ' journal_remarks, then for rows with non-empty remarks, giving two separate
                ' previews.
                HisabSAP.Reports.Preview("MfgDetails.rpt", myAttribs, "{ManufacturingDetails.journal_remarks} = '' AND {ManufacturingDetails.PDate} >= " + dtf.ToSaveSql + " AND {ManufacturingDetails.PDate} <= " + dtt.ToSaveSql, myParams)
                Me.Focus()

                HisabSAP.Reports.Preview("MfgDetails.rpt", myAttribs, "{ManufacturingDetails.journal_remarks} <> '' AND {ManufacturingDetails.PDate} >= " + dtf.ToSaveSql + " AND {ManufacturingDetails.PDate} <= " + dtt.ToSaveSql, myParams)
                Me.Focus()

            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closing on Esc works alongside the CancelByEsc setting made at load.
    ''' </summary>
    Private Sub frmOtherReports_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter on the statutory list acts like clicking its print button.
    ''' </summary>
    Private Sub ListBoxStatutory_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBoxStatutory.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                btnPrintStatutory.PerformClick()

            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' GST and TCS statutory reports, reached from btnPrintStatutory or a double-click on
    ''' ListBoxStatutory.
    ''' </summary>
    Private Sub btnPrintStatutory_Click(sender As Object, e As EventArgs) Handles btnPrintStatutory.Click, ListBoxStatutory.DoubleClick


        Try
            Dim myAttribs As sCrystalAttribs
            myAttribs = New sCrystalAttribs()
            myAttribs.SetDefault()
            myAttribs.WinTitle = "Statutory Report"

            myAttribs.DisplayGroupTree = False
            myAttribs.ShowGroupTreeButton = False

            Dim myParams As New ArrayList

            If ListBoxStatutory.SelectedIndex = 0 Then
                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)

                Dim TaxID As String = ""
                Dim myTaxpercent As String = ""

                Dim frm = New frmTaxList
                frm.ShowDialog()
                frm.Dispose()

                ' The tax form returns both an ID and a percent; only the percent is used, in the
                ' formula.
                TaxID = frm.myTaxIDchoice
                myTaxpercent = frm.myTaxPercentchoice

                ' An empty percent means no tax was chosen, so a message is shown and no report
                ' opens.
                If Len(myTaxpercent.ToString) > 0 Then
                    ' Input GST rows are non-return entries with dr_side 1 plus return entries
                    ' with dr_side 0. An entry counts as a return when its lowercased EntryType
                    ' contains 'return', so 'Sales Return' qualifies. The percent string follows
                    ' TaxPercent directly and must carry its own comparison.
                    HisabSAP.Reports.Preview("InputGSTdetails.rpt", myAttribs, "{Bill_Wise_TAX_Details.journal_dt} >= DateTime(" + dt1.ToSaveSql + ") And {Bill_Wise_TAX_Details.journal_dt} <= DateTime(" + dt2.ToSaveSql + ") And ((InStr(LowerCase({Bill_Wise_TAX_Details.EntryType}),'return')=0 AND {Bill_Wise_TAX_Details.dr_side}=1) OR (InStr(LowerCase({Bill_Wise_TAX_Details.EntryType}),'return')>0 AND {Bill_Wise_TAX_Details.dr_side}=0)) AND {Bill_Wise_TAX_Details.TaxPercent} " + myTaxpercent, myParams)
                Else
                    MessageBox.Show("No Tax Selected")

                End If
                Me.Focus()

            ElseIf ListBoxStatutory.SelectedIndex = 1 Then
                Dim dt1 As Date = Nothing
                Dim dt2 As Date = Nothing
                DialogTo.Periodx(dt1, dt2)
                myParams.Add(dt1)
                myParams.Add(dt2)

                Dim TaxID As String = ""
                Dim myTaxpercent As String = ""

                Dim frm = New frmTaxList
                frm.ShowDialog()
                frm.Dispose()

                TaxID = frm.myTaxIDchoice
                myTaxpercent = frm.myTaxPercentchoice

                If Len(myTaxpercent.ToString) > 0 Then
                    ' Output GST mirrors the input rule with the dr_side values swapped:
                    ' non-returns with 0, returns with 1.
                    HisabSAP.Reports.Preview("OutputGSTdetails.rpt", myAttribs, "{Bill_Wise_TAX_Details.journal_dt} >= DateTime(" + dt1.ToSaveSql + ") AND {Bill_Wise_TAX_Details.journal_dt} <= DateTime(" + dt2.ToSaveSql + ") AND ((InStr(LowerCase({Bill_Wise_TAX_Details.EntryType}),'return')=0 AND {Bill_Wise_TAX_Details.dr_side}=0) OR (InStr(LowerCase({Bill_Wise_TAX_Details.EntryType}),'return')>0 AND {Bill_Wise_TAX_Details.dr_side}=1)) AND {Bill_Wise_TAX_Details.TaxPercent} " + myTaxpercent, myParams)
                Else
                    MessageBox.Show("No Tax Selected")

                End If
                Me.Focus()

            ElseIf ListBoxStatutory.SelectedIndex = 2 Then

                ' This uses the Preview call that takes only a report name, so the attributes
                ' built above are not passed, and no period or filter is asked for.
                HisabSAP.Reports.Preview("TcsOnPurchase.rpt")
                Me.Focus()
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
