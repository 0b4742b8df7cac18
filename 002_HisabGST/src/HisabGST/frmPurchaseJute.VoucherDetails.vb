' Handles the voucher side of the jute purchase form: loading a purchase's details, recomputing
' its totals, saving the header and finding vouchers. Opening details shows a modal item dialog
' for one business type, then rebuilds the amount boxes from ItemTran rows. It saves the header
' through usp_EditPurchaseSale, returns the navigator to the same hID, and refreshes bill-wise
' dues for the credit account. Navigating fills the journal detail source, the item grid and the
' item totals source. Several handlers share the form fields strhID, lnJournal_hID and
' lnVoucherNo, so details must be opened before EditPurchase runs.
Imports HisabSys
Imports DevExpress.XtraReports.UI
Imports System.Data.SqlTypes
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraReports
Imports System.Data.SqlClient
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabGST.HisabError.clsCommon
Imports CrystalDecisions.CrystalReports.Engine


Namespace HisabGST
Partial Public Class frmPurchaseJute
    Inherits HisabSys.oFormBase


#Region "Field"


    '************ Object of Class *****



#End Region

#Region "Implementation Of Form Event"

    ''' <summary>
    ''' Opens the selected voucher's items, rebuilds the totals from saved item rows, and then
    ''' writes the header back, so totals and header stay matched after items change.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenDetails.Click

        ' The handler only goes on when a row is current and its CrAccID text is 36 characters
        ' long, the length of a hyphenated GUID string; otherwise it returns without doing
        ' anything.
        If obs.Count > 0 Then
            If obs.Current("CrAccID").ToString.Length <> 36 Then Exit Sub
        Else
            Exit Sub
        End If

        Try

            If obs.Count > 0 Then
                ' These form-level fields are read later by EditPurchase and by the navigation
                ' call, so they must be set before either runs.
                lnJournal_hID = CInt(obs.Current("hID"))
                lnVoucherNo = CInt(obs.Current("voucher_no"))
                strhID = obs.Current("journalGUID").ToString
                ' The form is dimmed while a modal child is open and restored to full opacity
                ' afterwards.
                Me.Opacity = 0.1


                ' Only this business type gets the item entry dialog, keyed by the vendor GUID;
                ' the other types go straight to the recalculation.
                If oOPTION1.BusinessType = eBusinessTypes.JariPatPaikKobalazat Then

                    Dim oTran As New frmPurTranJute
                    oTran.myVendorguid = obs.Current("CrAccID").ToString
                    oTran.ShowDialog()
                    oTran.Dispose()
                End If
                Me.Opacity = 1

                ' The gross field summed depends on the business type: gross_amt for these four
                ' types, TaxableAmt for the two below.
                Select Case oOPTION1.BusinessType

                    Case eBusinessTypes.modeBhejal, eBusinessTypes.modeGola, eBusinessTypes.modeBaler, eBusinessTypes.JariPatPaikKobalazat

                        Dim TotQty As Object = oSQL.Run.GetValue("SELECT SUM(gross_amt) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(Me.strhID))

                        ' A sum with empty text, as a NULL from SUM over no item rows gives, takes
                        ' the Else branch, which zeroes the amounts and keeps the typed add and
                        ' less values.
                        If TotQty.ToString.Length > 0 Then

                            Dim lnTotal As Decimal = Decimal.Zero
                            Dim lnRoundOFF As Decimal = Decimal.Zero

                            Me.txtDrAmt.Text = TotQty

                            ' With tax hidden in the bill, VAT is forced to zero, so it drops out
                            ' of the total and out of the saved tax_amt.
                            If oOPTION1.SaleTaxType = eSaleTaxType.HideInbill Then
                                Me.txtVAT.Text = 0
                            Else
                                Dim oVAT As Object = oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(Me.strhID))
                                If oVAT.ToString.Length > 0 Then
                                    Me.txtVAT.Text = oVAT
                                End If
                            End If

                            '***** Calculation Part
                            lnTotal += Me.txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value
                            ' Math.Round on a Decimal rounds halves to even. For example, 1000.40
                            ' + 50.25 + 0 + (−10) = 1040.65 rounds to 1041, so the round-off is
                            ' 0.35 and the gross is 1041.00; a total of 1040.50 rounds to 1040 and
                            ' gives −0.50.
                            lnRoundOFF = Math.Round(lnTotal)

                            Me.txtRoundOffAmt.Text = lnRoundOFF - lnTotal
                            '*****

                            Me.txtGrossPurchase.Text = Me.txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value + Me.txtRoundOffAmt.Value

                        Else

                            Me.txtDrAmt.Text = 0
                            Me.txtVAT.Text = 0
                            Me.txtRoundOffAmt.Text = 0.0
                            Me.txtGrossPurchase.Text = Me.txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value + Me.txtRoundOffAmt.Value
                        End If
                    Case eBusinessTypes.AasterPartDeshic, eBusinessTypes.AasterPartBideshi

                        ' For these types the base amount is the taxable value, and a special
                        ' discount is added into the less amount below.
                        Dim TotQty As Object = oSQL.Run.GetValue("SELECT SUM(TaxableAmt) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(Me.strhID))

                        If TotQty.ToString.Length > 0 Then

                            Dim lnTotal As Decimal = Decimal.Zero
                            Dim lnRoundOFF As Decimal = Decimal.Zero

                            Me.txtDrAmt.Text = TotQty

                            If oOPTION1.SaleTaxType = eSaleTaxType.HideInbill Then
                                Me.txtVAT.Text = 0
                            Else
                                Dim oVAT As Object = oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(Me.strhID))
                                If oVAT.ToString.Length > 0 Then
                                    Me.txtVAT.Text = oVAT
                                End If
                            End If

                            Dim lndisc As Decimal = 0D

                            ' Each line adds SplDiscAmt percent of billRate times qty; for example
                            ' 5 × 200 × 10 × 0.01 = 100.
                            lndisc = oSQL.Run.GetValue("SELECT SUM(SplDiscAmt*billRate*qty*0.01) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(Me.strhID))
                            Me.txtLessAmt.Text = lndisc

                            '***** Calculation Part
                            lnTotal += Me.txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value
                            lnRoundOFF = Math.Round(lnTotal)

                            Me.txtRoundOffAmt.Text = lnRoundOFF - lnTotal
                            '*****

                            Me.txtGrossPurchase.Text = Me.txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value + Me.txtRoundOffAmt.Value

                        Else

                            Me.txtDrAmt.Text = 0
                            Me.txtVAT.Text = 0
                            Me.txtRoundOffAmt.Text = 0.0
                            Me.txtGrossPurchase.Text = Me.txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value + Me.txtRoundOffAmt.Value
                        End If
                End Select

                ' The save has its own handler, so a failed edit shows a short message while the
                ' navigation and dues refresh below still run.
                Try
                    EditPurchase()
                Catch ex As Exception
                    MessageBox.Show("Problem in EDIT. Please Open details and close again.")
                End Try

                With RecNavigator1
                    ' Moving back to the same hID raises AfterNavigation, which reloads the detail
                    ' grid and item totals for the saved voucher.
                    .GotoID(lnJournal_hID)
                End With

                ' Bill-wise dues are rebuilt for the account picked in cboCrAc, the one just saved
                ' as @CrAccID.
                oACC1.MakeBillWiseDue(CInt(Me.cboCrAc.SelectedValue))


            End If

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the three dependent sources to the journalGUID of the current header row after each
    ''' move.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try


            If obs.Count > 0 Then

                ' obs1 takes every journalDetails row of the voucher, and the grid shows its item
                ' lines from ItemLedgerForSalePurchaseGrid.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails" & _
                                                " WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

                Me.DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid" & _
                                                " WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)

                '*****************

                Dim obj As Object

                obj = oSQL.Run.GetValue("SELECT SUM(netAmt) FROM ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)

                ' The net-amount sum is used only as a test for whether the voucher has any item
                ' rows before the totals are loaded.
                If obj.ToString.Length > 0 Then

                    ' SignedAmt and TaxAmt are totalled into one row; with tax hidden in the bill,
                    ' the VAT box shows zero.
                    obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(SignedAmt) AS purchaseAmt,SUM(TaxAmt) AS VAT" & _
                                              " FROM ItemLedgerForSalePurchaseGrid" & _
                                              " WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))

                    If oOPTION1.SaleTaxType = eSaleTaxType.HideInbill Then

                        Me.txtVAT.Text = 0
                    Else
                        Me.txtVAT.Text = obsItemTran.Current("VAT")
                    End If
                Else

                    ' WHERE 1=0 returns no rows but keeps the column set, so the bindings on
                    ' obsItemTran still find purchaseAmt and VAT.
                    obsItemTran.DataSource = oSQL.openQuery("SELECT SUM(SignedAmt) AS purchaseAmt,SUM(TaxAmt) AS VAT" & _
                                              " FROM ItemLedgerForSalePurchaseGrid" & _
                                              " WHERE 1=0")

                    Me.txtVAT.Text = 0

                End If


                '**************

            Else
                ' With no current header, each source gets an empty result of the same shape, so
                ' the grid and bound boxes clear rather than keep the last voucher.
                obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails" & _
                                                " WHERE 1 = 0")
                Me.DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',prate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid" & _
                                                " WHERE 1 = 0", eConnString.BussinessOrData)

                Me.txtVAT.Text = 0
            End If

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the journalDetails rows whose journalGUID equals the form field strhID.
    ''' </summary>
    Private Sub DeletejournalDetails(ByVal journalGUID As String)
        Try

            oSQL.Run.DeleteCommand("journalDetails", oLIB.GetExpr("journalGUID", strhID), eConnString.BussinessOrData)

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the add, less and round-off boxes. Whichever of them is edited, the
    ''' round-off is recalculated from scratch, so a typed round-off is replaced.
    ''' </summary>
    Private Sub txtAddAmt_Validated(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try

            ' The less amount is kept at zero or below, so adding it reduces the total; typing 25
            ' turns it into −25.
            If txtLessAmt.Value > 0 Then
                txtLessAmt.Text = (-1) * txtLessAmt.Value

            End If

            Dim lnTotal As Decimal = Decimal.Zero
            Dim lnRoundOFF As Decimal = Decimal.Zero

            ' The same sum and rounding is used in btnOpenDetails_Click, so gross purchase always
            ' equals a whole number after validation.
            lnTotal += txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value
            lnRoundOFF = Math.Round(lnTotal)

            Me.txtRoundOffAmt.Text = lnRoundOFF - lnTotal


            Me.txtGrossPurchase.Text = Me.txtDrAmt.Value + Me.txtVAT.Value + Me.txtAddAmt.Value + Me.txtLessAmt.Value + Me.txtRoundOffAmt.Value


        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the documents dialog and then returns to the same record, since the dialog may leave
    ''' the navigator elsewhere.
    ''' </summary>
    Private Sub cmdDocuments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDocuments.Click
        Try

            If obs.Count > 0 Then

                ' The hID is captured before the dialog opens so the same voucher can be found
                ' again afterwards.
                Dim lnID As Integer = CInt(obs.Current("hID"))

                Me.Opacity = 0.1

                Dim frmD As New frmDocuments
                frmD.ShowDialog()
                frmD.Dispose()

                Me.Opacity = 1

                With RecNavigator1
                    .GotoID(lnID)
                End With

            End If

        Catch ex As Exception

            ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Left-click lookup: lists purchase vouchers by date with the credit account name as display,
    ''' and jumps to the chosen hID.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ''***** Set up the look & feel of the Lookup box
            ListBrow.WindowSize = New System.Drawing.Size(500, 500)
            ListBrow.CaptionList = "Voucher,Date,Name,ID"
            ListBrow.WidthList = "100,100,300,0"
            ListBrow.CloseSupportForFilteredBlank = True


            ' *******  Make the Lookup Query ***** 
            Dim strQuery As String = "SELECT voucher_id,journal_dt,CrAccNm,hID FROM AccountsLedger WHERE dr_side=1 AND EntryType='Purchase' ORDER BY journal_dt"
            '******  Make the Lookup Query ***** 

            Dim strValueMember As String = "hID"
            Dim strDisplayMember As String = "CrAccNm"
            Dim strLookupTitle As String = "Purchase List"
            Dim obj As Object
            obj = HisabSys.ZENVAREX.Dialogs.ListBrow.Show(strQuery, strValueMember, strDisplayMember, strLookupTitle, , )
            ' Only a positive return is taken as a chosen row; any other result leaves the current
            ' record in place.
            If obj > 0 Then
                With RecNavigator1
                    .GotoID(obj)
                End With
            End If

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The right-button variant offers the same list, but with voucher_id as the display member, so
    ''' a search can go by voucher number.
    ''' </summary>
    Private Sub btnFind_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ''***** Set up the look & feel of the Lookup box
                ListBrow.WindowSize = New System.Drawing.Size(520, 500)
                ListBrow.CaptionList = "Voucher,Date,Name,ID"
                ListBrow.WidthList = "100,100,300,0"
                ListBrow.CloseSupportForFilteredBlank = True

                ' *******  Make the Lookup Query ***** 
                Dim strQuery As String = "SELECT voucher_id,journal_dt,CrAccNm,hID FROM AccountsLedger WHERE dr_side=1 AND EntryType='Purchase' ORDER BY journal_dt"
                '******  Make the Lookup Query ***** 

                Dim strValueMember As String = "hID"
                Dim strDisplayMember As String = "voucher_id"
                Dim strLookupTitle As String = "Purchase List by Voucher No"
                Dim obj As Object
                obj = HisabSys.ZENVAREX.Dialogs.ListBrow.Show(strQuery, strValueMember, strDisplayMember, strLookupTitle, , )
                If obj > 0 Then
                    With RecNavigator1
                        .GotoID(obj)
                    End With
                End If
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current header values through usp_EditPurchaseSale for the voucher in strhID,
    ''' using the amounts left in the boxes by the recalculation.
    ''' </summary>
    Private Sub EditPurchase()
        Try
            Dim vouid As String = ""

            ' An empty voucher text box falls back to the numeric voucher number read when details
            ' were opened.
            If Me.txtVouNum.Text.ToString = "" Then
                vouid = lnVoucherNo.ToString
            Else
                vouid = txtVouNum.Text.ToString
            End If

            Dim spParam As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            Dim journalguid As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, Me.strhID, ParameterDirection.Input)
            ' The date goes as a long date string, so any time part of the picker value is left
            ' out.
            Dim journaldt As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.DateTime, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim voucher_no As SqlParameter = oSQL.Paramertic.MkParam("@voucher_no", SqlDbType.Int, lnVoucherNo.ToString, ParameterDirection.Input)
            Dim voucher_id As SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, vouid, ParameterDirection.Input)
            Dim journal_remarks As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            Dim DrAccID As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 30, ParameterDirection.Input)
            Dim CrAccID As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, Me.cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim dr_amt As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            ' The fixed dr_side and entry type tag the row as a purchase; btnFind_Click selects on
            ' these same values.
            Dim dr_side As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim entryType As SqlParameter = oSQL.Paramertic.MkParam("@entryType", SqlDbType.Char, "Purchase", ParameterDirection.Input)

            Dim AddDescription As SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim LessDescription As SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim create_user As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim AddAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim LessAmt As SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim RoundOffAmt As SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim tax_amt As SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, txtVAT.Value.ToString, ParameterDirection.Input)
            Dim ID1 As SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, "", ParameterDirection.Input)
            Dim T1 As SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim T11 As SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, "", ParameterDirection.Input)


            ' Parameters are read back below by their position in this list, so the order of these
            ' Add calls must be kept.
            spParam.Add(journalguid)
            spParam.Add(journaldt)
            spParam.Add(voucher_no)
            spParam.Add(voucher_id)
            spParam.Add(journal_remarks)
            spParam.Add(DrAccID)
            spParam.Add(CrAccID)
            spParam.Add(dr_amt)
            spParam.Add(dr_side)
            spParam.Add(entryType)
            spParam.Add(AddDescription)
            spParam.Add(LessDescription)
            spParam.Add(create_user)
            spParam.Add(AddAmt)
            spParam.Add(LessAmt)
            spParam.Add(RoundOffAmt)
            spParam.Add(tax_amt)
            spParam.Add(ID1)
            spParam.Add(T1)
            spParam.Add(T11)

            '' call stored procedure
            oSQL.Paramertic.RunStored("usp_EditPurchaseSale", eConnString.BussinessOrData, spParam)
            ''************
            Dim returnid As SqlBoolean = CType(spParam(0).SqlValue, SqlBoolean)
            ' A false result makes the procedure's text from the third parameter appear to the
            ' user; nothing else happens on failure.
            If returnid = SqlBoolean.False Then
                MessageBox.Show(spParam(2).Value.ToString)
            End If

            ' strjournalGUID is cleared after each save attempt, successful or not.
            strjournalGUID = ""
        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub
  

    ''' <summary>
    ''' F4 opens the vendor form, then reloads the account list so a vendor added there can be
    ''' chosen at once.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCrAc.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim oFrm As New frmVendor
                oFrm.ShowDialog()
                oFrm.Dispose()
                Me.Opacity = 1

                ' The SundryListType option adds one more PrimaryLavelID group to the list; both
                ' queries leave out inactive accounts and rows with is_ledger of 2 or more.
                Me.cboCrAc.DataSource = oSQL.openQuery(If(ModuleMain1.oOPTION1.SundryListType = True, "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm"))
                Me.Refresh()

            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

#End Region

    Private Sub frmPurchaseJute_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The wait form started while loading is closed only once the form is actually on screen.
        SplashScreenManager1.CloseWaitForm()
    End Sub
End Class
End Namespace
