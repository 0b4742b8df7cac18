' Handles setup, navigation, validation and saving for the retail medicine sales entry form. On
' the DE event it configures the add/edit manager oAEM1, fills the credit account, doctor and
' cost-centre lists, and binds the controls to three binding sources: obs holds the journal row,
' obs1 holds its journalDetails row and obsTotal holds the item totals. Load limits the navigator
' to sales journals and lays out the item grid. After each navigation, obs1, the grid and obsTotal
' are re-queried by the current journalGUID. The oAEM1 events check user roles before delete and
' edit, set defaults on add and validate before save. A new entry is then inserted through
' usp_AddPurchaseSale, and an edit is passed to EditSales.
Imports HisabSys
Imports HisabSys.oCommonUi
Imports Microsoft.VisualBasic
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmSalesMedicineRetail
    Inherits HisabSys.oFormBase

    Private Sub frmSalesMedicineRetail_DE() Handles Me.DE
        ' Setup runs inside one Try, so an exception in any lookup query skips the remaining setup
        ' steps and is shown through clsCommon.ShowError while the form stays open.
        Try
            ' Escape triggers btnExit, whose click handler closes the form.
            Me.CancelButton = btnExit
            With oAEM1
                .CancelByEsc = True
                .setTagInvert(btnLedger)
                .setTagInvert(btnCashbook)
                .setTagInvert(btnCustomer)
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnOpenDetails)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With

            Call UserPrevilage()

            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' With SundryListType on, the credit account list accepts four PrimaryLavelID
                ' groups (35, 36, 27, 22) instead of two (35, 27); in both cases only rows with
                ' is_ledger below 2 and not inactive are listed.
                If oOPTION1.SundryListType = True Then
                    .DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm")
                Else
                    .DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm")
                End If

                ' Clearing the selection keeps the first row from being picked by default, so
                ' BeforeSave's SelectedIndex = -1 test can catch an untouched credit account.
                .SelectedIndex = -1
            End With

            With cboDoctor
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=7 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData)
                .SelectedIndex = -1
            End With

            With cboCostCentre
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' PrimaryLavelID is fetched but the combo uses only nm for display and hID as its
                ' value.
                .DataSource = DataMaster.oSQL.openQuery("select nm, hID, PrimaryLavelID from CostCentre ORDER BY nm", eConnString.BussinessOrData)
                .SelectedIndex = -1
            End With

            ' Header fields bind to obs, customer and adjustment fields to obs1, and tax totals to
            ' obsTotal; cboCrAc and cboDoctor bind SelectedValue, so the stored hID is written
            ' rather than the shown name.
            dtJournalDt.SetBind(obs, "journal_dt")
            txtVouNum.SetBind(obs, "voucher_id")
            txtDrAmt.SetBind(obs, "dr_amt")
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue")
            txtNarration.SetBind(obs, "journal_remarks")
            txtName.SetBind(obs1, "T1")
            txtAddress.SetBind(obs1, "T11")
            cboDoctor.SetBind(obs1, "ID1", "SelectedValue")
            txtAddDescription.SetBind(obs1, "AddDescription")
            txtAddAmt.SetBind(obs1, "AddAmt")
            txtLessDescription.SetBind(obs1, "LessDescription")
            txtLessAmt.SetBind(obs1, "LessAmt")
            txtRoundOffAmt.SetBind(obs1, "RoundOffAmt")
            txtGrossSales.SetBind(obs1, "GrossAmt")
            txtCess.SetBind(obsTotal, "TotCess")
            txtVAT.SetBind(obsTotal, "TotTax")
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub frmSalesMedicineRetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With RecNavigator1
                .SetConnString()
                ' The filter matches the dr_side, entryScreen and EntryType values that OnAddSave
                ' sends (0, "Sales", "Sales"), so entries saved here appear in this navigator.
                .TableParent.Filter = "dr_side=0 AND entryScreen='Sales'  AND EntryType='Sales'"
                ' obs is tied to the journal table keyed by hID; OnEditSave later repositions with
                ' GotoID on this same hID.
                .SetPARENT(obs, "journal", "hID")

            End With

            ' Captions and widths are comma lists in column order, six each, matching the six
            ' aliased columns of the grid queries.
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Batch, Quantity, Rate, Tax, Net Amount"
                .WidthList = "420,100,100,130,100,150"
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' Quantity is formatted by name but Rate, Tax and Net Amount by index 3 to 5, so the
            ' column order in the grid queries must stay as it is.
            DataGridView1.Columns("Quantity").DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(4).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(5).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            ' Without a current journal, the WHERE 1 = 0 queries return empty tables that still
            ' carry their columns, so bound controls and grid headers keep their shape.
            If obs.Count > 0 Then
                ' The same journalGUID, passed through oLIB.Strings.ToSave before concatenation,
                ' keys the details row, the grid lines (ordered by hid) and the totals row.
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & "")

                ' Here Rate and Tax come from billRate and taxPercent; the add-mode grid query
                ' uses Taxrate and taxAmt under the same aliases.
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',billRate AS 'Rate',taxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & " order by hid", eConnString.BussinessOrData)

                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString) & "")

            Else
                obs1.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM journalDetails WHERE 1 = 0")
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',billRate AS 'Rate',taxPercent AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData)
                obsTotal.DataSource = DataMaster.oSQL.openQuery("SELECT TotGross,TotTax,TotCess FROM ItemTranGroupByJournalGUID WHERE 1 = 0 ")
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        ' The role check runs before the Try, so a user without DeleteSales is refused before any
        ' query runs.
        If LocalUsrRole.DeleteSales = False Then
            MessageBox.Show("You are not authorised to delete sales")
            e.Cancel = True
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then
                Dim lcCount As Integer
                ' Any ItemTran row carrying this journalGUID cancels the delete; a journal with no
                ' item lines can be deleted.
                lcCount = DataMaster.oSQL.Run.GetValue("SELECT COUNT(journalGUID) FROM ItemTran WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
                If lcCount > 0 Then
                    oLIB.Msg.Show("Transaction present purchase delete not possible", Me.Text)
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        ' The computed amount and tax boxes are disabled after every mode change. In add or edit
        ' mode the round-off box is editable only while the sal_round option is False.
        txtDrAmt.Enabled = False
        txtGrossSales.Enabled = False
        txtCess.Enabled = False
        txtVAT.Enabled = False
        If oAEM1.addmode = True Or oAEM1.editmode = True Then
            If oOPTION1.sal_round = False Then
                txtRoundOffAmt.Enabled = True
            Else
                txtRoundOffAmt.Enabled = False
            End If

        End If
        ' Cost-centre visibility is re-applied from the CostCentre option on every mode change,
        ' not only once at setup.
        If oOPTION1.CostCentre = True Then
            lblCostCentre.Visible = True
            cboCostCentre.Visible = True
        Else
            lblCostCentre.Visible = False
            cboCostCentre.Visible = False
        End If
    End Sub
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit

        Try


            ' Defaults apply only in add mode; in edit mode the values loaded by navigation are
            ' kept.
            If oAEM1.addmode = True Then

                ' A new entry starts with an empty grid that has the same six captions.
                DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm AS 'Item',batch AS 'Batch',totqty AS 'Quantity',Taxrate AS 'Rate',taxAmt AS 'Tax',netAmt AS 'Net Amount' from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData)

                ' The default is clamped into the company's year: one before OpeningDt becomes
                ' OpeningDt.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    ' Symmetrically, a default after ClosingDt becomes ClosingDt, so the proposed
                    ' date always passes BeforeSave's range check.
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If
                ' A new entry starts with literal hIDs for doctor (90) and credit account (27) and
                ' the name "Cash".
                cboDoctor.SelectedValue = 90
                cboCrAc.SelectedValue = 27
                txtName.Text = "Cash"
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        ' Checks run in order: null date, then no credit account, then a date outside
        ' OpeningDt..ClosingDt. The first failure shows its message, focuses its control and stops
        ' the rest. For example, a valid date with cboCrAc at -1 gives "Cr A/C Blank" and a
        ' cancelled save.
        Try
            Dim boolGo As Boolean = False

            If oLIB.isNullDate(dtJournalDt.Value) Then
                oLIB.Msg.Show("Date Blank", Me.Text)
                boolGo = False
                dtJournalDt.Focus()
            ElseIf cboCrAc.SelectedIndex = -1 Then
                oLIB.Msg.Show("Cr A/C Blank", Me.Text)
                boolGo = False
                cboCrAc.Focus()

            ElseIf dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then
                oLIB.Msg.Show("Date beyond limit", Me.Text)
                boolGo = False
                dtJournalDt.Focus()

            Else
                boolGo = True

            End If

            ' RoundOff runs whether or not validation passed.
            Call RoundOff()
            ' This reads as e.Cancel = (boolGo = False). If an exception occurs earlier, e.Cancel
            ' keeps its incoming value.
            e.Cancel = boolGo = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

        Try
            ' With no doctor chosen, hID 80 is substituted so that @ID1 is never left without a
            ' value.
            If cboDoctor.SelectedIndex = -1 Then
                cboDoctor.SelectedValue = 80
            End If
            ' After the call, paramlist(0) is read as a SqlBoolean outcome and paramlist(2) as a
            ' message, so those positions belong to what MkParam3Collection builds; the 31
            ' parameters below are appended after them.
            Dim paramlist As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' The date is sent as text from ToLongDateString, so its format follows the current
            ' culture's long date pattern.
            Dim oParam1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim oParam2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.VarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim oParam3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Sales", ParameterDirection.Input)
            Dim oParam4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' The debit account is fixed at hID 29, and only the credit account comes from the
            ' form.
            Dim oParam5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 29, ParameterDirection.Input)
            Dim oParam6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim oParam7 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Text, ParameterDirection.Input)
            Dim oParam8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim oParam9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Sales", ParameterDirection.Input)
            Dim oParam10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@isprinted", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim oParam11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddDescription", SqlDbType.Char, txtAddDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim oParam12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessDescription", SqlDbType.Char, txtLessDescription.Text.ToString.Trim, ParameterDirection.Input)
            Dim oParam13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim oParam14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AddAmt", SqlDbType.Decimal, txtAddAmt.Value.ToString, ParameterDirection.Input)
            Dim oParam15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@LessAmt", SqlDbType.Decimal, txtLessAmt.Value.ToString, ParameterDirection.Input)
            Dim oParam16 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@RoundOffAmt", SqlDbType.Decimal, txtRoundOffAmt.Value.ToString, ParameterDirection.Input)
            ' Tax amount is sent as 0 while cess comes from txtCess; the adjustment, T2, T3, D2,
            ' N2 and ID2 parameters are always empty or zero from this form.
            Dim oParam17 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@tax_amt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim oParam18 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID1", SqlDbType.Int, cboDoctor.SelectedValue, ParameterDirection.Input)
            Dim oParam19 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtName.Text, ParameterDirection.Input)
            Dim oParam20 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T11", SqlDbType.VarChar, txtAddress.Text, ParameterDirection.Input)
            Dim oParam21 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, 0, ParameterDirection.Input)
            Dim oParam22 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjDescription", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim oParam23 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjAmt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim oParam24 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@AdjReferance", SqlDbType.Char, "", ParameterDirection.Input)
            Dim oParam25 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CessAmt", SqlDbType.Decimal, txtCess.Value.ToString, ParameterDirection.Input)
            Dim oParam26 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim oParam27 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, "", ParameterDirection.Input)
            Dim oParam28 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@D2", SqlDbType.NVarChar, Nothing, ParameterDirection.Input)
            Dim oParam29 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@N2", SqlDbType.Decimal, 0, ParameterDirection.Input)
            Dim oParam30 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID2", SqlDbType.Int, 0, ParameterDirection.Input)
            Dim oParam31 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)

            ' @ID3 defaults to 0. It takes the cost centre's hID only when one is selected and is
            ' 1 or more. For example, hID 4 sends 4, and no selection or 0 sends 0.
            If cboCostCentre.SelectedValue IsNot Nothing Then
                If cboCostCentre.SelectedValue < 1 Then
                    oParam31 = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, 0, ParameterDirection.Input)
                Else
                    oParam31 = DataMaster.oSQL.Paramertic.MkParam("@ID3", SqlDbType.Int, cboCostCentre.SelectedValue, ParameterDirection.Input)
                End If
            End If


            ' Parameters are appended in declaration order, oParam1 through oParam31.
            paramlist.Add(oParam1)
            paramlist.Add(oParam2)
            paramlist.Add(oParam3)
            paramlist.Add(oParam4)
            paramlist.Add(oParam5)
            paramlist.Add(oParam6)
            paramlist.Add(oParam7)
            paramlist.Add(oParam8)
            paramlist.Add(oParam9)
            paramlist.Add(oParam10)
            paramlist.Add(oParam11)
            paramlist.Add(oParam12)
            paramlist.Add(oParam13)
            paramlist.Add(oParam14)
            paramlist.Add(oParam15)
            paramlist.Add(oParam16)
            paramlist.Add(oParam17)
            paramlist.Add(oParam18)
            paramlist.Add(oParam19)
            paramlist.Add(oParam20)
            paramlist.Add(oParam21)
            paramlist.Add(oParam22)
            paramlist.Add(oParam23)
            paramlist.Add(oParam24)
            paramlist.Add(oParam25)
            paramlist.Add(oParam26)
            paramlist.Add(oParam27)
            paramlist.Add(oParam28)
            paramlist.Add(oParam29)
            paramlist.Add(oParam30)
            paramlist.Add(oParam31)

            DataMaster.oSQL.Paramertic.RunStored("usp_AddPurchaseSale", eConnString.BussinessOrData, paramlist)
            ' A False outcome shows the procedure's message; a True outcome shows nothing. In both
            ' cases focus then moves to btnOpenDetails.
            If (CType(paramlist(0).SqlValue, SqlTypes.SqlBoolean) = False) Then
                MessageBox.Show(paramlist(2).Value.ToString)
            Else

            End If
            btnOpenDetails.Select()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' Editing requires EditSales. With EditSalesDtBound set, an entry is also refused when its
        ' createTime is more than one day back, counted by DateDiff in calendar-day boundaries,
        ' not 24-hour spans. For example, created Monday 23:50 and edited Wednesday 00:10 gives
        ' dayGap 2 and is refused, although barely a day has passed.
        Dim oldDate As Date = Now
        If LocalUsrRole.EditSales = False Then
            MessageBox.Show("You are not authorised to edit sales")
            e.Cancel = True
            Exit Sub
        Else
            oldDate = DataMaster.oSQL.Run.GetValue("SELECT createTime FROM journal WHERE EntryType='Sales' and journalGUID=" & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString), eConnString.BussinessOrData)
            Dim dayGap As Integer
            dayGap = 0
            dayGap = DateDiff(DateInterval.Day, oldDate, Now)
            If LocalUsrRole.EditSalesDtBound = True And dayGap > 1 Then
                MessageBox.Show("You are not authorised to edit sales more than one day")
                e.Cancel = True
                Exit Sub
            End If
            Try
                If obs.Count = 0 Then
                    MessageBox.Show("No record")
                    e.Cancel = True
                Else


                    ' The credit account hID as loaded, before any edit, is kept in the form-level
                    ' lsCrAccGuid.
                    lsCrAccGuid = obs.Current("CrAccID")

                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        ' Edit saving is done by EditSales; the navigator is then moved back to the edited
        ' journal's hID.
        EditSales()
        With RecNavigator1
            .GotoID(obs.Current("hID"))
        End With

    End Sub


    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class

End Namespace
