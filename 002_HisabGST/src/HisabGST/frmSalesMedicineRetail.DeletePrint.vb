' Handles three actions on the retail medicine sales form: deleting the current journal, printing
' the current bill, and opening the customer dialog from the vendor label. All three work from the
' current row of the obs binding source, whose hID and journalGUID identify the bill. Printing
' loads the bill's item ledger rows into obsReportItemLedger, then picks a layout from the
' PrinterType and SaleBill options. The Laser SaleBill10 layout instead gathers company, total, QR
' image, amount-in-words and creator values into a list and previews a Crystal report. The
' customer path reloads the account combo afterwards and restores the earlier selection.
Imports HisabSys
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.oLIB.Strings
Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils


Namespace HisabGST
Partial Public Class frmSalesMedicineRetail
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Runs only after a Yes answer to the prompt, then calls usp_DeleteJournal with the editing
    ''' user and the current row's journalGUID; any exception is shown through HisabError rather
    ''' than raised.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim msg5 As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            Dim bAns = (oLIB.Msg.Show(msg5 & "?", 2) = eYesNoANS.Yes)
            If bAns Then
                Dim oPre = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
                Dim pr0a As System.Data.SqlClient.SqlParameter
                pr0a = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                Dim pr2 As System.Data.SqlClient.SqlParameter
                ' The journal is identified by its GUID taken from obs.Current, so whichever row
                ' the binding source points at is the one deleted.
                pr2 = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
                oPre.Add(pr0a)
                oPre.Add(pr2)

                DataMaster.oSQL.Paramertic.RunStored("usp_DeleteJournal", eConnString.BussinessOrData, oPre, -100)
                ' After the call, the first entry of the parameter collection is read as a
                ' SqlBoolean status; when it is False the third entry's value is shown as the
                ' message, and a True status shows nothing here.
                If CType(oPre(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(oPre(2).Value.ToString)
                Else
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' The role check comes first, so an unauthorised user gets only the message and no data is
        ' queried.
        If LocalUsrRole.PrintSales = False Then
            MessageBox.Show("You are not authorised to print sales")
        Else
            Try
                If obs.Count > 0 Then
                    Dim oList As New ArrayList
                    Dim grossSales As Decimal = 0
                    ' Val parses the leading numeric part of the value, so text such as "125.50"
                    ' gives 125.5 while non-numeric text gives 0 and is then stopped by the zero
                    ' bill check.
                    grossSales = CType(Val(txtGrossSales.Value), Decimal)
                    If obs.Count > 0 Then
                        ' A current row with CrAccID of zero or less, or a gross of zero or less,
                        ' ends the handler early, which also skips the final Me.Select.
                        If obs.Current("CrAccID") <= 0 Then MessageBox.Show("No record") : Exit Sub
                        If grossSales <= 0 Then MessageBox.Show("Bill value zero") : Exit Sub
                    Else
                        MessageBox.Show("No record")
                        Exit Sub
                    End If
                    If grossSales.ToString.Length > 0 Then
                        ' Loads only the item ledger rows of the current journal, ordered by hID,
                        ' into obsReportItemLedger before any layout is chosen, so every branch
                        ' below receives the same rows.
                        obsReportItemLedger.DataSource = openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & ToSave(obs.Current("journalGUID").ToString) & " order by hID", eConnString.BussinessOrData, -100)
                        ' Both options are trimmed and matched as PrinterType and SaleBill pairs;
                        ' Laser pairs use oReports.WIN, DMP80 pairs use oReports.DOS, and a pair
                        ' not listed prints nothing and shows no message.
                        If ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill1" Then
                            Dim obJ As New oReports.WIN
                            obJ.SaleBill1(obs.Current("hID"), obs, obs1, obsReportItemLedger)
                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill3" Then
                            Dim obJ As New oReports.WIN
                            obJ.SaleBill3(obs.Current("hID"), obs, obs1, obsReportItemLedger)
                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill9" Then
                            Dim obJ As New oReports.WIN
                            obJ.SaleBill9(obs.Current("hID"), obs, obs1, obsReportItemLedger)
                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill17" Then
                            Dim obJ As New oReports.WIN
                            obJ.SaleBill17(obs.Current("hID"), obs, obs1, obsReportItemLedger)
                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "DMP80" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill6" Then
                            Dim obJ As New oReports.DOS
                            obJ.SaleBill6(obs.Current("hID"), obs, obs1, obsReportItemLedger)

                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "DMP80" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill13" Then
                            Dim obJ As New oReports.DOS
                            obJ.SaleBill13(obs.Current("hID"), obs, obs1, obsReportItemLedger)

                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "DMP80" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill20" Then
                            Dim obJ As New oReports.DOS
                            obJ.SaleBill20(obs.Current("hID"), obs, obs1, obsReportItemLedger)

                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "DMP80" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill10" Then
                            Dim obJ As New oReports.DOS
                            obJ.SaleBill10(obs.Current("hID"), obs, obs1, obsReportItemLedger)

                        ElseIf ModuleMain1.oOPTION1.PrinterType.Trim = "Laser" And ModuleMain1.oOPTION1.SaleBill.Trim = "SaleBill10" Then

                            Try
                                If obs.Count > 0 Then
                                    If grossSales.ToString.Length > 0 Then

                                        ' Values are appended to oList in a fixed order: add3,
                                        ' dl_no, reg_no, tin, total MRP, QR image path, amount in
                                        ' words, then creator and time; changing the order changes
                                        ' what Preview receives at each position.
                                        obsCompany.DataSource = openQuery("SELECT * FROM company", -100)

                                        oList.Add(obsCompany.Current("add3").ToString)

                                        oList.Add(obsCompany.Current("dl_no").ToString)
                                        oList.Add(obsCompany.Current("reg_no").ToString)
                                        oList.Add(obsCompany.Current("tin").ToString)
                                        ' Sums mrpall times totqty divided by ConversionRatio over
                                        ' the journal's item rows; for example mrpall 120, totqty
                                        ' 6 and ConversionRatio 12 add 60.
                                        Dim TotalMRP As Decimal = CDec(Run.GetValue("Select SUM((mrpall * totqty) / ConversionRatio) From itemtran left outer Join ItemsList On itemtran.ItemID=ItemsList.hID Where journalID = " & CInt(obs.Current("hID")).ToString, eConnString.BussinessOrData))
                                        oList.Add(CType(TotalMRP, Decimal))
                                        Dim bc As New BarCodeControl()
                                        bc.Size = New System.Drawing.Size(150, 150)
                                        bc.AutoModule = True
                                        bc.ShowText = False
                                        Dim Company As String = obsCompany.Current("co_nm").ToString.ToUpper.Trim
                                        Dim invoicDate As Date = obs.Current("journal_dt")
                                        ' The QR text joins the upper-cased company name, voucher
                                        ' id, short invoice date and gross amount rounded to
                                        ' DecimalAmt places with " :: "; with DecimalAmt 2, a
                                        ' gross of 1234.567 appears as 1234.57.
                                        bc.Text = Company & " :: " & obs.Current("voucher_id").ToString.ToUpper.Trim & " :: " & invoicDate.ToShortDateString.ToString.ToUpper.Trim & " :: " & Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt).ToString

                                        ' The generator is assigned before its properties are set;
                                        ' because bc.Symbology holds this same object, the Byte
                                        ' compaction, level M correction and automatic version
                                        ' still apply when the control is drawn.
                                        Dim oBarcode = New DevExpress.XtraPrinting.BarCode.QRCodeGenerator
                                        bc.Symbology = oBarcode
                                        oBarcode.CompactionMode = DevExpress.XtraPrinting.BarCode.QRCodeCompactionMode.Byte
                                        oBarcode.ErrorCorrectionLevel = DevExpress.XtraPrinting.BarCode.QRCodeErrorCorrectionLevel.M
                                        oBarcode.Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.Auto
                                        ' The bitmap matches the 150 by 150 control, and
                                        ' DrawToBitmap renders the QR into it before it is saved
                                        ' to a fixed PNG under the photos folder, replacing the
                                        ' file from the previous print.
                                        Dim bm As New System.Drawing.Bitmap(bc.Width, bc.Height)
                                        bc.DrawToBitmap(bm, bc.ClientRectangle)
                                        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bm)
                                        bm.Save(Application.StartupPath & "\photos\jdoe.png", System.Drawing.Imaging.ImageFormat.Png)
                                        g.Dispose()
                                        bm.Dispose()
                                        bc.Dispose()
                                        Dim img As String = ""
                                        img = (Application.StartupPath & "\photos\jdoe.png")
                                        oList.Add(img)
                                        Dim amountInWords As String = ""

                                        ' Uses the same rounded gross as the QR text, so the words
                                        ' and the encoded amount agree.
                                        amountInWords = oACC1.AmountToKD(Math.Round(obs1.Current("GrossAmt"), ModuleMain1.oOPTION1.DecimalAmt))
                                        oList.Add(amountInWords)
                                        Dim CreateUsr As Integer = 0
                                        Dim CreateTime As Date = Now

                                        ' The defaults of 0 and Now are replaced by two separate
                                        ' lookups on the journal row with the current hID.
                                        CreateUsr = Run.GetValue("Select create_user From journal where hID = " & CInt(obs.Current("hID")).ToString, eConnString.BussinessOrData)
                                        CreateTime = Run.GetValue("Select createTime From journal where hID = " & CInt(obs.Current("hID")).ToString, eConnString.BussinessOrData)
                                        Dim UserName As String = ""
                                        ' User names are read through eConnString.User,
                                        ' while the journal is read through SecondCo.
                                        UserName = Run.GetValue("Select user_name From usr where user_id = " & CreateUsr.ToString, eConnString.User)
                                        ' Produces the user name, " :: ", then the short creation
                                        ' time, which becomes the last value in oList.
                                        Dim strCreateTime As String = UserName.ToString.Trim & " :: " & CreateTime.ToShortTimeString.ToString

                                        oList.Add(strCreateTime)

                                        Dim oT As sCrystalAttribs
                                        ' SetDefault is called before the title and group tree
                                        ' settings so those overrides are applied on top of the
                                        ' defaults.
                                        oT.SetDefault()
                                        oT.WinTitle = "Sales"
                                        oT.DisplayGroupTree = False
                                        oT.ShowGroupTreeButton = False

                                        ' The selection formula limits the report's
                                        ' ItemLedgerForSaleBillPrint rows to journalID equal to
                                        ' the current hID, and oList is passed along with it.
                                        HisabSAP.Reports.Preview("GSTinvoice.rpt", oT, "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current("hID").ToString, oList, Nothing)

                                    Else
                                        MessageBox.Show("No record")
                                    End If
                                Else
                                    MessageBox.Show("No record")
                                End If
                            Catch ex As Exception
                                HisabError.clsCommon.ShowError(ex)
                            End Try
                        End If
                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
                ' Returns focus to the form after every print path that did not exit early.
                Me.Select()

            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Opens the customer dialog for the selected account and then rebuilds the account list so
    ''' changes made in the dialog appear in the combo.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick

        Dim i0 As Integer = 0

        ' The selection is saved before the list is reloaded, because assigning a new DataSource
        ' resets the combo; an empty or non-positive selection is kept as 0.
        If cboCrAc.SelectedValue > 0 Then
            i0 = CInt(cboCrAc.SelectedValue)

        Else
            i0 = 0
        End If

        Try
            Dim f0 As New frmCustomer

            ' Passing the current account id makes the dialog open on that account; with no
            ' selection it opens without one.
            If cboCrAc.SelectedValue > 0 Then f0.myAccID = cboCrAc.SelectedValue
            ' ShowDialog blocks until the dialog closes, so the reload below always sees what was
            ' saved there.
            f0.ShowDialog()
            f0.Dispose()
            f0 = Nothing
            ' The reload keeps only active accounts with is_ledger below 2 whose PrimaryLavelID is
            ' 35 or 27, sorted by name.
            cboCrAc.DataSource = openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)

            ' A saved 0 clears the selection with index -1; otherwise the saved account is
            ' selected again if it is still in the reloaded list.
            If i0 = 0 Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = i0

            End If
            cboCrAc.SelectedValue = i0
            Me.Refresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)

        End Try


    End Sub
End Class
End Namespace
