' Event handlers for a service bill form. They print the current voucher as a report with a QR
' code image and the amount in words, and open the item details of the voucher and rebuild its
' totals afterwards. They also let the user maintain and reselect the customer account, fill in
' the customer's name and address, and find vouchers by list. The bound sources obs (current
' journal row), obs1, obsCompany and obsTotal hold the shared state. Opening details and finding
' both reposition the form through RecNavigator1.GotoID using the journal hID.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting.BarCode
Imports HisabSAP
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports HisabSys.ZENVAREX.Dialogs
Namespace HisabGST
Partial Public Class frmServiceProvide
    Inherits HisabSys.oFormBase


    ''' <summary>
    ''' Printing needs the PrintSales role, a current row whose CrAccID is above zero, and a gross
    ''' value above zero. Each failed check shows a message and stops.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If Not (LocalUsrRole.PrintSales) Then
            MessageBox.Show("You are not authorised to print sales")
            Exit Sub
        End If


        Dim decSales As Decimal = 0
        ' Val returns 0 for blank or non-numeric text, so such a value is stopped by the zero-bill
        ' check below.
        decSales = Val(txtGrossSales.Value)

        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                MessageBox.Show("No record")
                Exit Sub
            Else
                If decSales <= 0 Then
                    MessageBox.Show("Bill value zero")
                    Exit Sub
                End If
            End If
        Else
            MessageBox.Show("No record")
            Exit Sub
        End If
        If decSales.ToString.Length > 0 Then
            Dim crAtt As sCrystalAttribs
            crAtt = New sCrystalAttribs
            crAtt.SetDefault()
            crAtt.WinTitle = "Service Bill"
            crAtt.DisplayGroupTree = False
            crAtt.ShowGroupTreeButton = False
            Try

                If obs.Count > 0 Then
                    ' The report parameters go in a fixed order: the five company fields, then the
                    ' QR image path, then the amount in words.
                    Dim oArray As ArrayList = New ArrayList()
                    Dim bag As Decimal = 0
                    If decSales.ToString.Length > 0 Then
                        ' The company table is re-read on each print, and its current row supplies
                        ' the header fields and the name used in the QR text.
                        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company", -100)
                        oArray.Add(obsCompany.Current("add2").ToString())
                        oArray.Add(obsCompany.Current("add3").ToString())
                        oArray.Add(obsCompany.Current("dl_no").ToString())
                        oArray.Add(obsCompany.Current("reg_no").ToString())
                        oArray.Add(obsCompany.Current("tin").ToString())
                        Dim barcode As BarCodeControl = New BarCodeControl()
                        barcode.Size = New Size(150, 150)
                        barcode.AutoModule = True
                        barcode.ShowText = False
                        Dim co_nm As String = obsCompany.Current("co_nm").ToString().ToUpper().Trim()
                        Dim dt As DateTime = obs.Current("journal_dt")

                        ' The QR text is the company name, voucher id, short date and gross
                        ' amount, joined by " :: ". The gross comes from obs1 and is rounded to
                        ' the configured decimals, e.g. 1234.567 with DecimalAmt 2 gives 1234.57.
                        barcode.Text = co_nm + " :: " + obs.Current("voucher_id").ToString().ToUpper().Trim() + " :: " + dt.ToShortDateString().ToString().ToUpper().Trim() + " :: " + Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt).ToString()

                        ' AutoVersion lets the QR version grow with the length of the text. Level
                        ' Q keeps enough redundancy for print.
                        Dim qrc As QRCodeGenerator = New QRCodeGenerator()
                        barcode.Symbology = qrc
                        qrc.CompactionMode = QRCodeCompactionMode.AlphaNumeric
                        qrc.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.Q
                        qrc.Version = QRCodeVersion.AutoVersion

                        ' The 150x150 control is drawn into a bitmap of the same size and saved
                        ' under the photos folder below the startup path. The save replaces the
                        ' file on each print. If the folder is missing, Save throws and the Catch
                        ' below shows the error.
                        Dim btmMap As Bitmap = New Bitmap(barcode.Width, barcode.Height)
                        barcode.DrawToBitmap(btmMap, barcode.ClientRectangle)
                        Dim createGraph As Graphics = Graphics.FromImage(btmMap)
                        btmMap.Save(Application.StartupPath + "\photos\zenlalor.png", System.Drawing.Imaging.ImageFormat.Png)
                        createGraph.Dispose() : btmMap.Dispose() : barcode.Dispose()
                        Dim strImagePath As String = ""
                        strImagePath = Application.StartupPath + "\photos\zenlalor.png"
                        oArray.Add(strImagePath)
                        Dim strWords As String = ""
                        ' The words are built from the same rounded gross as the QR text, so the
                        ' two agree.
                        strWords = oACC1.AmountToKD(Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt))
                        oArray.Add(strWords)
                        ' The selection formula limits the report to the ledger rows of the
                        ' current journal hID.
                        HisabSAP.Reports.Preview("GSTinvoiceService.rpt", crAtt, "{ItemLedgerForSaleBillPrint.journalID} = " + obs.Current("hID").ToString, oArray, Nothing)

                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        Else
            MessageBox.Show("No record")
        End If
    End Sub

    ''' <summary>
    ''' Opens the customer form on the selected account, or with no account when none is selected.
    ''' It then reloads the account list and restores the earlier selection by id.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVendor.DoubleClick
        Dim lnCrID As Integer = 0
        ' The id is kept before the reload because replacing DataSource resets the selection.
        If cboCrAc.SelectedValue > 0 Then
            lnCrID = cboCrAc.SelectedValue
        Else
            lnCrID = 0
        End If
        Try
            Dim oFrm As New frmCustomer
            If cboCrAc.SelectedValue > 0 Then
                oFrm.myAccID = cboCrAc.SelectedValue
            End If
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
            ' With SundryListType on, the list also takes accounts of PrimaryLavelID 36 and 22;
            ' otherwise only 35 and 27. Only ledger rows below 2 that are not inactive are listed.
            cboCrAc.DataSource = oSQL.openQuery(If(ModuleMain1.oOPTION1.SundryListType = True, "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm"), -100)
            If lnCrID = 0 Then
                ' An index of -1 leaves the combo empty when no account was selected before.
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = lnCrID
            End If

            cboCrAc.SelectedValue = lnCrID
            Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only a current row with CrAccID above zero can be opened; otherwise the handler exits
    ''' silently.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenDetails.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        Try
            Try
                ' These form-level fields keep the journal id, voucher number and GUID. If reading
                ' them fails, the values are shown and the handler carries on.
                lnJournal_hID = obs.Current("hID")
                lnVoucherNo = obs.Current("voucher_no")
                strhGUID = obs.Current("journalGUID").ToString
            Catch ex As Exception
                MessageBox.Show("hID = " + obs.Current("hID").ToString + " Voucher No : " + obs.Current("voucher_no").ToString)
            End Try

            If obs.Count > 0 Then
                ' The form is dimmed while the modal item form is open and restored after it
                ' closes.
                Me.Opacity = 0.1
                Dim ofrm As New frmServiceTran
                ofrm.myHguid = obs.Current("journalGUID").ToString
                ofrm.myJournalID = obs.Current("hID")
                ofrm.myCustomerID = obs.Current("CrAccID")
                ' A DrSide of 0 matches the dr_side=0 rows that btnFind lists.
                ofrm.myDrSide = 0
                ofrm.ShowDialog()
                ofrm.Dispose()
                Me.Opacity = 1
                ' After the items are edited, totals are re-read from the per-GUID grouping. The
                ' GUID is passed through ToSave before it is joined into the SQL.
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), 0)

                If obsTotal.Count > 0 Then
                    Dim decTotal As Decimal = 0
                    Dim decRoundedTotal As Decimal = 0
                    ' A DBNull total becomes 0, so an empty sum leaves the boxes at zero.
                    txtDrAmt.Text = IIf(IsDBNull(obsTotal.Current("TotGross")), 0, obsTotal.Current("TotGross"))
                    txtVAT.Text = IIf(IsDBNull(obsTotal.Current("TotTax")), 0, obsTotal.Current("TotTax"))
                    txtCess.Text = IIf(IsDBNull(obsTotal.Current("TotCess")), 0, obsTotal.Current("TotCess"))
                    ' The less amount is held as a negative number, so it is added here. Example:
                    ' 1000.40 gross plus 180.25 tax with no cess, add or less gives 1180.65. That
                    ' rounds to 1181, so the round-off is 0.35 and the gross sales is 1181.
                    decTotal = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value
                    ' Math.Round on a Decimal rounds halves to even, so 1180.5 becomes 1180 and
                    ' the round-off is -0.5.
                    decRoundedTotal = Math.Round(decTotal)
                    txtRoundOffAmt.Text = decRoundedTotal - decTotal
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtCess.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                Else
                    ' With no item rows, every amount except add and less is zeroed before the
                    ' gross is summed.
                    txtDrAmt.Text = 0
                    txtVAT.Text = 0
                    txtCess.Text = 0
                    txtRoundOffAmt.Text = 0.0#
                    txtGrossSales.Text = txtDrAmt.Value + txtVAT.Value + txtAddAmt.Value + txtLessAmt.Value + txtRoundOffAmt.Value
                End If

                ' EditSales runs first; GotoID then returns the navigator to the journal that was
                ' just edited.
                EditSales()
                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With
                Focus()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the add, less and round-off boxes. A positive less amount is flipped,
    ''' e.g. 25 becomes -25, so that sums can add it. RoundOff then recomputes the totals.
    ''' </summary>
    Private Sub txtAddAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddAmt.Validated, txtLessAmt.Validated, txtRoundOffAmt.Validated
        Try
            If Me.txtLessAmt.Value > 0 Then
                Me.txtLessAmt.Text = -1 * Me.txtLessAmt.Value
            End If
            RoundOff()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' F4 does the same as double-clicking the vendor label: it maintains the account, then reloads
    ''' and reselects it.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCrAc.KeyDown
        Try

            If e.KeyCode = Keys.F4 Then
                Dim lnCrID As Integer = 0
                If cboCrAc.SelectedValue > 0 Then
                    lnCrID = cboCrAc.SelectedValue
                Else
                    lnCrID = 0
                End If
                Dim oFrm As New frmCustomer
                If cboCrAc.SelectedValue > 0 Then
                    oFrm.myAccID = cboCrAc.SelectedValue
                End If
                oFrm.ShowDialog()
                oFrm.Dispose()
                oFrm = Nothing
                cboCrAc.DataSource = oSQL.openQuery(If(ModuleMain1.oOPTION1.SundryListType = True, "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm", "select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm"), -100)
                If lnCrID = 0 Then
                    cboCrAc.SelectedIndex = -1
                Else
                    cboCrAc.SelectedValue = lnCrID
                End If

                cboCrAc.SelectedValue = lnCrID
                Refresh()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Once a real item is chosen, the account name and its identifier column are copied into the
    ''' name and address boxes. An empty identifier clears the address.
    ''' </summary>
    Private Sub cboCrAc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCrAc.Validated
        Try
            If cboCrAc.SelectedIndex > -1 Then
                txtName.Text = oSQL.Run.GetValue("SELECT nm FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString)
                Dim oVal As Object = oSQL.Run.GetValue("SELECT identifier FROM AccountsList WHERE hID = " + cboCrAc.SelectedValue.ToString)
                If oVal.ToString.Length > 0 Then
                    txtAddress.Text = oVal.ToString
                Else
                    txtAddress.Text = ""
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the ServiceOutward vouchers with dr_side 0, oldest first. The hID column has width 0,
    ''' so it stays hidden but is still returned.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ListBrow.WindowSize = New Size(720, 500)
            ListBrow.CaptionList = "Voucher,Date,Name,Amount,ID"
            ListBrow.WidthList = "200,100,300,100,0"
            ListBrow.CloseSupportForFilteredBlank = True
            Dim bResult As Object = Nothing
            bResult = ListBrow.Show("SELECT voucher_id,journal_dt,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE dr_side=0 AND EntryType='ServiceOutward' ORDER BY journal_dt", "hID", "CrAccNm", "ServiceOutward List", , 3)
            ' A returned hID above zero moves the navigator to that voucher. Nothing or zero means
            ' no choice was made, and the form stays where it is.
            If bResult IsNot Nothing Then
                If bResult > 0 Then
                    With RecNavigator1
                        .GotoID(bResult)
                    End With
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
