Imports HisabSys
Imports HisabSys.SystemData
Imports HisabSys.BusinessData
Imports HisabGST.HisabError

Namespace HisabGST
Public Class BundleAccEntry
    Inherits oFormBase
#Region " Declare variable "
    Dim obs As New BindingSource
    Private ReadOnly obsJournalAdjust As New BindingSource
    Dim obsAccList As New BindingSource
    Dim obsAccList1 As New BindingSource
    Dim tblDrBundle As New DataTable
    Dim tblCrBundle As New DataTable
    Dim lnDrAccAmt As Decimal = 0
    Dim lnCrAccAmt As Decimal = 0
    Private IsShown As Integer = 0
#End Region


    Private Sub JournalEntry_DE() Handles Me.DE
        Try
            With cboDrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                .SelectedIndex = -1
            End With
            With cboCrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0", -100)
            obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0", -100)

            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)

            cboDrAc.SetBind(obs, "DrAccID", "SelectedValue", False)
            txtDrAmt.SetBind(obs, "dr_amt", False)
            cboCrAc.SetBind(obs, "CrAccID", "SelectedValue", False)

            txtNarration.SetBind(obs, "journal_remarks", False)

            txtIdentifier.SetBind(obsAccList, "identifier", False)
            txtIdentifier1.SetBind(obsAccList1, "identifier", False)

            RecNavigator1.DeRefresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub JournalEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            RadioButtonDr.Checked = True

            With RecNavigator1
                .SetConnString()
                .TableParent.Filter = "dr_side=1 and (entryScreen='Journal' or entryScreen='Receive' or entryScreen='Payment' or entryScreen='Contra')"
                .SetPARENT(obs, "journal", "hID")
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        txtVouNum.Enabled = False
        txtIdentifier.Enabled = False
        txtIdentifier1.Enabled = False
    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode = True Then
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And
                    SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If

                cboDrAc.SelectedIndex = -1
                cboCrAc.SelectedIndex = -1

                Refresh()
            End If
            txtVouNum.Enabled = False
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim lnVaild As Boolean = False
            If oLIB.isNullDate(CDate(dtJournalDt.Value)) Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                lnVaild = False
                dtJournalDt.Focus()

            ElseIf dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt Then

                oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                lnVaild = False
                dtJournalDt.Focus()

            ElseIf cboDrAc.SelectedIndex = -1 Then

                oLIB.Msg.Show("Dr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                lnVaild = False
                cboDrAc.Focus()

            ElseIf cboCrAc.SelectedIndex = -1 Then

                oLIB.Msg.Show("Cr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                lnVaild = False
                cboCrAc.Focus()

            ElseIf txtDrAmt.Value = 0 Then

                oLIB.Msg.Show("Amount Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                lnVaild = False
                txtDrAmt.Focus()

            Else
                lnVaild = True
            End If

            e.Cancel = Not lnVaild
        Catch ex As Exception

            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

        Dim nlPrimaryLevelIdDr As Integer = 0
        Dim nlPrimaryLevelIdCr As Integer = 0
        nlPrimaryLevelIdDr = DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID from acclist WHERE hID = " & CLng(cboDrAc.SelectedValue.ToString()))
        nlPrimaryLevelIdCr = DataMaster.oSQL.Run.GetValue("SELECT PrimaryLavelID from acclist WHERE hID = " & CLng(cboCrAc.SelectedValue.ToString()))

        If nlPrimaryLevelIdDr = 68 Then
            tblDrBundle = DataMaster.oSQL.openQuery("SELECT * FROM CompositeAccHead WHERE MasterAccHID = " & CLng(cboDrAc.SelectedValue.ToString()), -100)
        Else
            tblDrBundle.Clear()
        End If
        If nlPrimaryLevelIdCr = 68 Then
            tblCrBundle = DataMaster.oSQL.openQuery("SELECT * FROM CompositeAccHead WHERE MasterAccHID = " & CLng(cboCrAc.SelectedValue.ToString()), -100)
        Else
            tblCrBundle.Clear()
        End If

        If tblDrBundle.Rows.Count > 0 Then
            AddSaveDrBundle()
        End If

        If tblCrBundle.Rows.Count > 0 Then
            AddSaveCrBundle()
        End If

        Try
            If nlPrimaryLevelIdDr <> 68 And nlPrimaryLevelIdCr <> 68 Then
                Dim prm As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Journal", ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input))
                prm.Add(DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Journal", ParameterDirection.Input))
                DataMaster.oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, prm, -100)

                If CType(prm(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                    MessageBox.Show(prm(2).Value.ToString)
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditJournal = False Then
            MessageBox.Show("You are not authorised to edit journal")
            e.Cancel = True
            Exit Sub
        End If

        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

        Try
            Dim prmc As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim prm1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.VarChar, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            Dim prm2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim prm3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
            Dim prm4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim prm8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, 1, ParameterDirection.Input)
            Dim prm10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim prm11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim prm12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)

            prmc.Add(prm1)
            prmc.Add(prm2)
            prmc.Add(prm3)
            prmc.Add(prm4)
            prmc.Add(prm8)
            prmc.Add(prm10)
            prmc.Add(prm11)
            prmc.Add(prm12)
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateJournal", eConnString.BussinessOrData, prmc, -100)

            If CType(prmc(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then _
            MessageBox.Show(prmc(2).Value.ToString) Else showBal()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel

        If LocalUsrRole.DeleteJournal = False Then
            MessageBox.Show("You are not authorised to delete journal entry")
            e.Cancel = True
            Exit Sub
        End If

        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim lnMSG As String = "Want to delete this transsaction"

            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)

            If oLIB.Msg.Show(lnMSG & "?", CStr(2), oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.YES Then
                DataMaster.oSQL.Run.DeleteCommand("journal", oLIB.GetExpr("journalGUID", obs.Current("journalGUID").ToString, eDataType.Strings), eConnString.BussinessOrData)

            Else
                e.Cancel = True
            End If

            showBal()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintJournal = False Then
            MessageBox.Show("You are not authorised to print voucher")
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then
                Dim lstv As ArrayList = New ArrayList

                Dim lnWDr As Decimal = 0
                Dim lnWCr As Decimal = 0

                Dim prop As sCrystalAttribs
                prop.SetDefault()
                prop.WinTitle = "Journal Voucher"
                prop.DisplayGroupTree = False
                prop.ShowGroupTreeButton = False
                HisabSAP.Reports.Preview("JournalVoucher.rpt", prop, "{AccountsLedger.hID} = " & CLng(obs.Current("hID").ToString), lstv, Nothing)

            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If IsShown = 1 Then showBal()
    End Sub

    Private Sub showBal()
        Try
            If obs.Count > 0 Then

                obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("CrAccID").ToString), -100)
                obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("DrAccID").ToString), -100)

                lnDrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboDrAc.SelectedValue.ToString))
                lnCrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboCrAc.SelectedValue.ToString))

            End If

            If lnDrAccAmt > 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Cr."
            Else
                lblDrAccAmt.Text = ""
            End If

            If lnCrAccAmt > 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Cr."
            Else
                lblCrAccAmt.Text = ""
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub cboDrAc_Validated(sender As Object, e As EventArgs) Handles cboDrAc.Validated
        Try
            If cboDrAc.SelectedIndex = -1 Then
                lnDrAccAmt = 0
                lblDrAccAmt.Text = ""
                txtIdentifier1.Text = ""
            Else
                lnDrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboDrAc.SelectedValue.ToString))
                obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(cboDrAc.SelectedValue.ToString), -100)
                txtIdentifier1.Text = obsAccList1.Current("identifier").ToString
            End If

            If lnDrAccAmt > 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") + "  Cr."
            Else
                lblDrAccAmt.Text = ""
            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated
        Try
            If cboCrAc.SelectedIndex = -1 Then
                lnCrAccAmt = 0
                lblCrAccAmt.Text = ""
                txtIdentifier.Text = ""
            Else
                lnCrAccAmt = DataMaster.oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboCrAc.SelectedValue.ToString))
                obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(cboCrAc.SelectedValue.ToString), -100)
                txtIdentifier.Text = obsAccList.Current("identifier").ToString
            End If

            If lnCrAccAmt > 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Dr."
            ElseIf lnCrAccAmt < 0 Then
                lblCrAccAmt.Text = Math.Abs(lnCrAccAmt).ToString("n2") + "  Cr."
            Else
                lblCrAccAmt.Text = ""
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(950, 600)
            ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
            ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,300,100,0"
            ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
            ZENVAREX.Dialogs.ListBrow.BinarySearch = True

            Dim lnID As Object = ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,entryScreen,hID", "hID", "CrAccNm", "Journal List", Nothing)

            If lnID IsNot Nothing Then
                If lnID > 0 Then
                    With RecNavigator1
                        .GotoID(lnID)
                    End With
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub cboCrAc_KeyDown(sender As Object, e As KeyEventArgs) Handles cboCrAc.KeyDown, cboDrAc.KeyDown
        Try
            If e.KeyCode = Keys.F4 Then
                Me.Opacity = 0.1
                Dim frms As New frmHeadList
                frms.ShowDialog()
                frms.Dispose()
                Me.Opacity = 1

                With cboDrAc
                    .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .SelectedIndex = -1
                End With
                With cboCrAc
                    .DataSource = DataMaster.oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm", -100)
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .SelectedIndex = -1
                End With

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddJournal = False Then
            MessageBox.Show("You are not authorised to add record in journal")
            e.Cancel = True
        End If
    End Sub

    Private Sub JournalEntry_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        IsShown = 1
        Try
            If obs.Count > 0 Then
                obsAccList.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("CrAccID").ToString), -100)
                obsAccList1.DataSource = DataMaster.oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(obs.Current("DrAccID").ToString), -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try


    End Sub

    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If obs.Count > 0 Then
            If btnFilter.Text = "Filter" Then
                btnFilter.Text = "Remove Filter"
                With RecNavigator1
                    If RadioButtonDr.Checked = True Then
                        .TableParent.Filter = "dr_side=1 AND DrAccID=" & CLng(cboDrAc.SelectedValue.ToString) & " and (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    Else
                        .TableParent.Filter = "dr_side=1 AND CrAccID=" & CLng(cboCrAc.SelectedValue.ToString) & " and (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    End If

                    .SetPARENT(obs, "journal", "hID")
                End With
            Else
                btnFilter.Text = "Filter"
                With RecNavigator1
                    .TableParent.Filter = "dr_side=1 AND (entryScreen='Journal' OR entryScreen='Receive' OR entryScreen='Payment' OR entryScreen='Contra')"
                    .SetPARENT(obs, "journal", "hID")
                End With
            End If
        End If
    End Sub

    Private Sub btnFind_MouseDown(sender As Object, e As MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                ZENVAREX.Dialogs.ListBrow.WindowSize = New Size(950, 600)
                ZENVAREX.Dialogs.ListBrow.CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                ZENVAREX.Dialogs.ListBrow.WidthList = "100,100,300,300,100,0"
                ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank = True
                ZENVAREX.Dialogs.ListBrow.BinarySearch = True

                Dim lnID As Object = ZENVAREX.Dialogs.ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,entryScreen,hID", "hID", "voucher_id", "Journal List", Nothing)

                If lnID IsNot Nothing Then
                    If lnID > 0 Then
                        With RecNavigator1
                            .GotoID(lnID)
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub AddSaveDrBundle()
        Dim nlDrHID As Integer = 0
        Dim nlTranAmount As Decimal = 0
        If tblDrBundle.Rows.Count > 0 Then
            For nlIndex = 0 To tblDrBundle.Rows.Count - 1
                nlDrHID = tblDrBundle.Rows(nlIndex)("ChildAccHID")
                nlTranAmount = tblDrBundle.Rows(nlIndex)("amount")
                Try
                    Dim prm As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
                    Dim prm9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
                    Dim prm10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
                    Dim prm13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, nlDrHID.ToString, ParameterDirection.Input)
                    Dim prm14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, cboCrAc.SelectedValue.ToString, ParameterDirection.Input)
                    Dim prm3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, nlTranAmount.ToString, ParameterDirection.Input)
                    Dim prm8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
                    Dim parEntrySrceen As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Journal", ParameterDirection.Input)
                    Dim prm15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                    Dim prmEntryType As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Journal", ParameterDirection.Input)

                    prm.Add(prm9)
                    prm.Add(prm10)
                    prm.Add(prm13)
                    prm.Add(prm14)
                    prm.Add(prm3)
                    prm.Add(prm8)
                    prm.Add(parEntrySrceen)
                    prm.Add(prm15)
                    prm.Add(prmEntryType)
                    DataMaster.oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, prm, -100)

                    If CType(prm(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                        MessageBox.Show(prm(2).Value.ToString)
                    End If

                Catch ex As Exception

                    clsCommon.ShowError(ex)
                End Try
            Next
        End If


    End Sub

    Private Sub AddSaveCrBundle()
        Dim nlCrHID As Integer = 0
        Dim nlTranAmount As Decimal = 0
        If tblCrBundle.Rows.Count > 0 Then
            For nlIndex = 0 To tblCrBundle.Rows.Count - 1
                nlCrHID = tblCrBundle.Rows(nlIndex)("ChildAccHID")
                nlTranAmount = tblCrBundle.Rows(nlIndex)("amount")
                Try
                    Dim prm As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
                    Dim prm9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
                    Dim prm10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
                    Dim prm13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)
                    Dim prm14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, nlCrHID.ToString, ParameterDirection.Input)
                    Dim prm3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, nlTranAmount.ToString, ParameterDirection.Input)
                    Dim prm8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
                    Dim parEntrySrceen As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Journal", ParameterDirection.Input)
                    Dim prm15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
                    Dim prmEntryType As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Journal", ParameterDirection.Input)

                    prm.Add(prm9)
                    prm.Add(prm10)
                    prm.Add(prm13)
                    prm.Add(prm14)
                    prm.Add(prm3)
                    prm.Add(prm8)
                    prm.Add(parEntrySrceen)
                    prm.Add(prm15)
                    prm.Add(prmEntryType)
                    DataMaster.oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, prm, -100)

                    If CType(prm(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                        MessageBox.Show(prm(2).Value.ToString)
                    End If

                Catch ex As Exception
                    clsCommon.ShowError(ex)
                End Try
            Next
        End If

    End Sub
End Class
End Namespace
