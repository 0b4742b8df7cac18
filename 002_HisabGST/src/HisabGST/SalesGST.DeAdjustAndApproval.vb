' Handles removing an adjustment from the current sales bill and printing that bill from two label
' double-clicks. De-adjusting reads the bill's AdjReferance from journalDetails, sets is_memo = 1
' on the referenced journal row, and clears the reference. It then zeroes the adjustment fields
' and recomputes through RoundOff, EditSales and getLedgerBal before refreshing the navigator.
' Both print handlers require the PrintSales permission, a current row with a positive CrAccID,
' and gross sales above zero. They then load the bill's ItemLedgerForSaleBillPrint rows and choose
' a report from the printer and bill options in oOPTION1.
Imports DevExpress.XtraEditors
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.Controls

Imports HisabSAP

Namespace HisabGST
Partial Public Class SalesGST
    Inherits HisabSys.oFormBase
#Region "Defination"


#End Region

#Region "Private Method"

#Region "AOUT"
    ''' <summary>
    ''' Runs only when the user answers Yes. The form is disabled while the two updates and the
    ''' recalculation run.
    ''' </summary>
    Private Sub btnDeAdjust_Click(sender As Object, e As EventArgs) Handles btnDeAdjust.Click
        Try

            Dim lsCSTAdj As String = "Want to delete this adjustment from this bill"

            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)

            If oLIB.Msg.Show(lsCSTAdj + "?", CStr(2), oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = HisabSys.eYesNoANS.Yes Then


                Me.Enabled = False
                btnDeAdjust.Enabled = False

                Dim lsRefGUI = DataMaster.oSQL.Run.GetValue("SELECT AdjReferance FROM journalDetails WHERE journalGUID= " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString))
                ' A blank or whitespace-only reference means the bill has no adjustment, so both
                ' updates are skipped and only the navigator is refreshed.
                If Len(Trim(lsRefGUI).ToString) = 0 Then
                Else
                    Dim lsPurchaseGUID = DataMaster.oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE journalGUID= " + oLIB.Strings.ToSave(lsRefGUI))

                    Dim lu1CMD As New HisabSys.sUpdateSQL
                    lu1CMD.TABLEc = "journal"
                    ' The referenced journal row is flagged with is_memo = 1.
                    lu1CMD.SETc = oLIB.GetExpr("is_memo", 1, eDataType.Numeric)
                    lu1CMD.WHEREc = "journalGUID = " + oLIB.Strings.ToSave(lsPurchaseGUID.ToString)

                    DataMaster.oSQL.Run.UpdateCommand(lu1CMD.GetSql)

                    Dim luCMD As New HisabSys.sUpdateSQL
                    luCMD.TABLEc = "journalDetails"
                    ' Setting AdjReferance to an empty string makes any later de-adjust of this
                    ' bill take the blank-reference branch above.
                    luCMD.SETc = oLIB.GetExpr("AdjReferance", "", eDataType.Strings)
                    luCMD.WHEREc = "journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString)

                    DataMaster.oSQL.Run.UpdateCommand(luCMD.GetSql)

                    txtAdjAmt.Text = 0
                    txtAdjustment.Text = ""

                    ' Totals are recomputed only after the adjustment amount is zeroed, so the
                    ' result no longer includes the removed adjustment.
                    RoundOff()

                    ' The credit-note GUID is cleared, and the voucher number and journal GUID are
                    ' taken from the current row, before EditSales runs with them.
                    lsCrNoteGUID = ""
                    lnVoucherNo = obs.Current("voucher_no")
                    strhGUID = obs.Current("journalGUID").ToString

                    EditSales()

                    getLedgerBal()
                End If

                RecNavigator1.DeRefresh()

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        ' This sits outside the Try block, so the form is re-enabled after a No answer, a
        ' completed update or a caught error.
        Me.Enabled = True
    End Sub


    ''' <summary>
    ''' Unlocks the credit account, journal date and route controls for the current bill.
    ''' </summary>
    Private Sub lblLedger_DoubleClick(sender As Object, e As EventArgs) Handles lblLedger.DoubleClick

        cboCrAc.Enabled = True
        dtJournalDt.Enabled = True
        cboRoute.Enabled = True
    End Sub

    Private Sub lblApproval_DoubleClick(sender As Object, e As EventArgs) Handles lblApproval.DoubleClick

        ' Stops here without printing when the role lacks PrintSales.
        If LocalUsrRole.PrintSales = False Then
            MessageBox.Show("You are not authorised to print sales")
            Exit Sub
        End If

        Dim ldTotalAmt As Decimal
        ldTotalAmt = New Decimal

        ' Val turns a non-numeric gross value into 0, which then fails the "Bill value zero"
        ' check.
        ldTotalAmt = Val(txtGrossSales.Value)

        If obs.Count > 0 Then
            ' A CrAccID of zero or less counts as no record, even when rows exist.
            If obs.Current("CrAccID") <= 0 Then

                MessageBox.Show("No record")
                Exit Sub
            Else
                If ldTotalAmt <= 0 Then
                    MessageBox.Show("Bill value zero")
                    Exit Sub
                End If
            End If
        Else
            MessageBox.Show("No record")
            Exit Sub
        End If

        ' Item rows are ordered by hID here. The SaleBill4 branch below reloads them ordered by
        ' mfgID and then hID.
        obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) + " Order by hID", eConnString.BussinessOrData, -100)
        ' Branches are tested in order: DMP80, then Laser with ApprovalSlip2, then Laser with any
        ' sale bill other than SaleBill4, then Laser with SaleBill4. Any other printer type prints
        ' nothing.
        If oOPTION1.PrinterType.Trim = "DMP80" Then
            Dim lo As New oReports.DOS
            lo.SaleBill8(obs.Current("hID"), obs, obs1, obsReportItemLedger)
        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.ApprovalSlip.Trim = "ApprovalSlip2" Then

            Try
                If obs.Count > 0 Then

                    Dim lalstParam = New ArrayList
                    If ldTotalAmt.ToString.Length > 0 Then
                        ' Five company fields are passed to the report as parameters, in the order
                        ' add2, add3, dl_no, reg_no, tin.
                        obsCompany.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM company", -100)
                        lalstParam.Add(obsCompany.Current("add2").ToString)
                        lalstParam.Add(obsCompany.Current("add3").ToString)
                        lalstParam.Add(obsCompany.Current("dl_no").ToString)
                        lalstParam.Add(obsCompany.Current("reg_no").ToString)
                        lalstParam.Add(obsCompany.Current("tin").ToString)

                        Dim lo As New HisabSys.sCrystalAttribs
                        lo.SetDefault()
                        lo.WinTitle = "Approval Slip"
                        lo.DisplayGroupTree = False
                        lo.ShowGroupTreeButton = False


                        ' The selection formula compares the report's journalID with the bill's
                        ' hID. For example, an hID of 57 gives
                        ' "{ItemLedgerForSaleBillPrint.journalID} = 57".
                        HisabSAP.Reports.Preview("ApprovalSlip.rpt", lo, "{ItemLedgerForSaleBillPrint.journalID} = " + obs.Current("hID").ToString, lalstParam, Nothing)


                    Else
                        MessageBox.Show("No record")

                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim <> "SaleBill4" Then
            Dim lo As New oReports.WIN
            lo.SaleBill8(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        ElseIf oOPTION1.PrinterType.Trim = "Laser" And oOPTION1.SaleBill.Trim = "SaleBill4" Then
            Dim lo As New oReports.WIN
            obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) + " Order by mfgID,hID", eConnString.BussinessOrData, -100)

            lo.SaleBill4A(obs.Current("hID"), obs, obs1, obsReportItemLedger)

        End If
        Me.Focus()
    End Sub


    ''' <summary>
    ''' Uses the same permission and record checks as lblApproval_DoubleClick. On Laser it always
    ''' prints SaleBill13, whatever the approval-slip or sale-bill option.
    ''' </summary>
    Private Sub lblAddress_DoubleClick(sender As Object, e As EventArgs) Handles lblAddress.DoubleClick

        If LocalUsrRole.PrintSales = False Then
            MessageBox.Show("You are not authorised to print sales")
            Exit Sub
        End If

        Dim ldTotalAmt As Decimal
        ldTotalAmt = New Decimal

        ldTotalAmt = Val(txtGrossSales.Value)

        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then

                MessageBox.Show("No record")
                Exit Sub
            Else
                If ldTotalAmt <= 0 Then
                    MessageBox.Show("Bill value zero")
                    Exit Sub
                End If
            End If
        Else
            MessageBox.Show("No record")
            Exit Sub
        End If

        obsReportItemLedger.DataSource = DataMaster.oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " + oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) + " Order by hID", eConnString.BussinessOrData, -100)
        If oOPTION1.PrinterType.Trim = "DMP80" Then
            Dim lo As New oReports.DOS
            lo.SaleBill8(obs.Current("hID"), obs, obs1, obsReportItemLedger)
        ElseIf oOPTION1.PrinterType.Trim = "Laser" Then
            Dim lo As New oReports.WIN
            lo.SaleBill13(obs.Current("hID"), obs, obs1, obsReportItemLedger)
        End If

        Me.Focus()

    End Sub


#End Region

#End Region

End Class
End Namespace
