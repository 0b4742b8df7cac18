Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.ZENVAREX
Imports System.Data.SqlClient
Imports DevExpress.XtraReports.UI
Imports System.ComponentModel
Imports HisabSys.TabFx

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports CrystalDecisions.CrystalReports.Engine
Imports DevExpress.XtraEditors
Imports HisabGST.MailToClient

Namespace HisabGST
Partial Public Class frmSalesOrder
    Inherits HisabSys.oFormBase

#Region "declaration"



#End Region
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            If (Me.cboRoute.SelectedIndex = -1) Then
                Me.cboRoute.SelectedValue = 77
            End If
            Dim colList As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim prmjournal_dt As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, Me.dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim prmvoucher_id As SqlParameter = oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, Me.txtVouNum.Text, ParameterDirection.Input)
            Dim prmEntryType As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "SalesOrder", ParameterDirection.Input)
            Dim prmjournal_remarks As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.NVarChar, Me.txtNarration.Text.ToString, ParameterDirection.Input)
            Dim prmDrAccID As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            Dim prmCrAccID As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, Me.cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim prmdr_amt As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, Me.txtDrAmt.Text, ParameterDirection.Input)
            Dim prmdrChq As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmEntryScreen As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "SalesOrder", ParameterDirection.Input)
            Dim prmisPrint As SqlParameter = oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prmAddDescription As SqlParameter = oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.NVarChar, Me.txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim prmLessDescription As SqlParameter = oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.NVarChar, Me.txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim prmCreate_user As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim prmAddAmt As SqlParameter = oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, Me.txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim prmLessAmt As SqlParameter = oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, Me.txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim prmRoundOffAmt As SqlParameter = oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, Me.txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            Dim prmtax_amt As SqlParameter = oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmID1 As SqlParameter = oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, Me.cboRoute.SelectedValue, ParameterDirection.Input)
            Dim prmT1 As SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.NVarChar, Me.txtName.Text, ParameterDirection.Input)
            Dim prmT11 As SqlParameter = oSQL.Paramertic.MkParam("@T11", SqlDbType.NVarChar, Me.txtAddress.Text, ParameterDirection.Input)
            Dim prmis_memo As SqlParameter = oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim prmAdjDescription As SqlParameter = oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim prmAdjAmt As SqlParameter = oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmAdjReferance As SqlParameter = oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.NVarChar, lsCrNoteGUID, ParameterDirection.Input)
            Dim prmCessAmt As SqlParameter = oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, Me.txtCess.Value.ToString, ParameterDirection.Input)
            Dim prmT2 As SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim prmT3 As SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.NVarChar, "", ParameterDirection.Input)
            Dim prmD2 As SqlParameter = oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim prmN2 As SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim prmID2 As SqlParameter = oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim prmTCSamount As SqlParameter = oSQL.Paramertic.MkParam("@TCSamount", SqlDbType.Decimal, Me.txttcs.Value.ToString, ParameterDirection.Input)
            Dim prmID3 As SqlParameter = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
            If Me.cboCostCentre.SelectedValue IsNot Nothing Then
                If Me.cboCostCentre.SelectedValue < 1 Then
                    prmID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
                Else
                    prmID3 = oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, Me.cboCostCentre.SelectedValue, ParameterDirection.Input)
                End If
            End If
            Dim prmBuyerOrderNo As SqlParameter = oSQL.Paramertic.MkParam("@BuyerOrderNo", SqlDbType.NVarChar, TxtBuyerOrderNo.Text.Trim(), ParameterDirection.Input)
            Dim prmBuyerOrderDate As SqlParameter = oSQL.Paramertic.MkParam("@BuyerOrderDate", SqlDbType.NVarChar, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            If Not DtBuyerOrderDate.IsEmpty Then

                prmBuyerOrderDate = oSQL.Paramertic.MkParam("@BuyerOrderDate", SqlDbType.NVarChar, Me.DtBuyerOrderDate.Value.ToLongDateString, ParameterDirection.Input)

            End If
            Dim prmBuyerRefNo As SqlParameter = oSQL.Paramertic.MkParam("@BuyerRefNo", SqlDbType.NVarChar, Me.TxtBuyerRefNo.Text.Trim(), ParameterDirection.Input)
            Dim prmDeliveryDate As SqlParameter = oSQL.Paramertic.MkParam("@DeliveryDate", SqlDbType.NVarChar, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            If Not DtDeliveryDate.IsEmpty Then

                prmDeliveryDate = oSQL.Paramertic.MkParam("@DeliveryDate", SqlDbType.NVarChar, Me.DtDeliveryDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            Dim prmOurRefNo As SqlParameter = oSQL.Paramertic.MkParam("@OurRefNo", SqlDbType.NVarChar, Me.TxtOurRefNo.Text.Trim(), ParameterDirection.Input)
            Dim prmApprovedBy As SqlParameter = oSQL.Paramertic.MkParam("@ApprovedBy", SqlDbType.NVarChar, Me.CboApprovedBy.Text.Trim(), ParameterDirection.Input)
            Dim prmApprovedDate As SqlParameter = oSQL.Paramertic.MkParam("@ApprovedDate", SqlDbType.NVarChar, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            If Not DtApprovedDate.IsEmpty Then

                prmApprovedDate = oSQL.Paramertic.MkParam("@ApprovedDate", SqlDbType.NVarChar, Me.DtApprovedDate.Value.ToLongDateString, ParameterDirection.Input)

            End If

            colList.Add(prmjournal_dt)
            colList.Add(prmvoucher_id)
            colList.Add(prmEntryType)
            colList.Add(prmjournal_remarks)
            colList.Add(prmDrAccID)

            colList.Add(prmCrAccID)
            colList.Add(prmdr_amt)
            colList.Add(prmdrChq)
            colList.Add(prmEntryScreen)
            colList.Add(prmisPrint)
            colList.Add(prmAddDescription)

            colList.Add(prmLessDescription)
            colList.Add(prmCreate_user)
            colList.Add(prmAddAmt)
            colList.Add(prmLessAmt)
            colList.Add(prmRoundOffAmt)

            colList.Add(prmtax_amt)
            colList.Add(prmID1)
            colList.Add(prmT1)
            colList.Add(prmT11)
            colList.Add(prmis_memo)

            colList.Add(prmAdjDescription)
            colList.Add(prmAdjAmt)
            colList.Add(prmAdjReferance)
            colList.Add(prmCessAmt)
            colList.Add(prmT2)
            colList.Add(prmT3)

            colList.Add(prmD2)
            colList.Add(prmN2)
            colList.Add(prmID2)
            colList.Add(prmTCSamount)

            colList.Add(prmID3)
            colList.Add(prmBuyerOrderNo)
            colList.Add(prmBuyerOrderDate)
            colList.Add(prmBuyerRefNo)
            colList.Add(prmDeliveryDate)
            colList.Add(prmOurRefNo)
            colList.Add(prmApprovedBy)
            colList.Add(prmApprovedDate)
            oSQL.Paramertic.RunStored("usp_AddSalesOrder", eConnString.BussinessOrData, colList, -100)
            If colList(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(colList(2).Value.ToString)
            Else
            End If
            strJournalGUID = ""
            lsCrNoteGUID = ""
            btnOpenDetails.Select()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try

    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
            Exit Sub
        End If

        lastCreateTime = oSQL.Run.GetValue("SELECT createTime FROM SalesOrder WHERE EntryType='SalesOrder' and journalGUID=" & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
        Dim diffDays As Integer = 0
        Dim diffMinutes As Integer = 0
        diffDays = DateDiff(DateInterval.Day, lastCreateTime, Now)
        diffMinutes = DateDiff(DateInterval.Minute, lastCreateTime, Now)
        If LocalUsrRole.EditSalesDtBound And diffDays > 1 Then
            MessageBox.Show("You are not authorised to edit sales more than one day")
            e.Cancel = True
        ElseIf LocalUsrRole.EditSalesDtBound And diffMinutes > 10 Then
            MessageBox.Show("You are not authorised to edit sales more than 10 minutes old")
            e.Cancel = True
        ElseIf LocalUsrRole.EditSales = False Then
            MessageBox.Show("You are not authorised to edit sales")
            e.Cancel = True
        Else
            Try
                If obs.Count = 0 Then
                    MessageBox.Show("No record")
                    e.Cancel = True
                    Exit Sub

                End If
            Catch ex As Exception
                MyError.Show(ex, True)
            End Try

        End If


    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave

        EditSalesOrder()
        With RecNavigator1
            .GotoID(obs.Current("hID"))
        End With


    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim ls As String = "Want to delete this transsaction"
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)

            If oLIB.Msg.Show(ls & "?", CStr(2), oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes Then
                Dim colList As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
                Dim prmedit_user As SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                Dim prmjournalGUID As SqlParameter = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)

                colList.Add(prmedit_user)
                colList.Add(prmjournalGUID)
                oSQL.Paramertic.RunStored("usp_DeleteSalesOrder", eConnString.BussinessOrData, colList, -100)
                If colList(0).SqlValue = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(colList(2).Value.ToString)
                Else


                End If
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try


    End Sub
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Me.Select()


    End Sub
    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = MouseButtons.Right Then
            If LocalUsrRole.PrintSalesReturn = False Then
                MessageBox.Show("You are not authorised to e-mail bill")
            Else

                Try
                    Me.RecNavigator1.DeRefresh()
                    If oOPTION1.MailServer.Trim = "mailhost.example" Then
                        clsMailToClient.MailBillByHisabGmail(Me.obs.Current("journalGUID").ToString, Me.obs, obs1)
                    Else
                        clsMailToClient.MailBill(Me.obs.Current("journalGUID").ToString, Me.obs, Me.obs1)
                    End If
                Catch ex As Exception
                    ZENVAREX.WaitWind.Stop(Nothing)
                    MessageBox.Show("Error in sending mail.")
                    Me.Focus()
                    Exit Sub
                Finally

                End Try
                ZENVAREX.WaitWind.Stop(Nothing)
                oSQL.Run.NonQuery("Update journalDetails SET YN1=1 where journalGUID = " & oLIB.Strings.ToSave(Me.obs.Current("journalGUID").ToString), -100)
                MessageBox.Show("Mail send successfully")
                Me.Focus()
            End If
        Else
        End If

    End Sub

    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick
        'whom clause
        Dim WhomNm As Integer = 0
        If (Me.cboCrAc.SelectedValue > 0) Then
            WhomNm = Me.cboCrAc.SelectedValue
        Else
            WhomNm = 0
        End If

        Try
            Dim oForm As New frmCustomer
            If (Me.cboCrAc.SelectedValue > 0) Then
                oForm.myAccID = Me.cboCrAc.SelectedValue
            End If

            oForm.ShowDialog()
            oForm.Dispose()
            oForm = Nothing
            Me.cboCrAc.DataSource = oSQL.openQuery("Select nm, hID from accList WHERE is_ledger<2 And is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm", -100)
            If WhomNm = 0 Then
                Me.cboCrAc.SelectedIndex = -1
            Else
                Me.cboCrAc.SelectedValue = WhomNm
            End If

            Me.cboCrAc.SelectedValue = WhomNm
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try

    End Sub
End Class
End Namespace
