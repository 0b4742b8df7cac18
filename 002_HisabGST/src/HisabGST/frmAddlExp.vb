' Records extra expense lines under one journal group named by myHguid. Each line debits an
' account picked in cboDrAc and credits the fixed account id 56, and is written through stored
' procedures. Load reads myHguid once into the navigator filter and the grid query, so the caller
' must set it before the form loads. The oAEM1 events drive the workflow: the Before handlers
' check permissions and input, and the On handlers write to the database. After each write, the
' grid of debit lines is queried again and RecNavigator1 is refreshed. obs is the record source
' that the DE handler binds to the edit controls, and every handler tests its Count before using
' its current row.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Strings
Imports HisabGST.HisabError
Imports HisabSys.AEM
Imports System.Data.SqlClient
Imports System.ComponentModel

Namespace HisabGST
Public Class frmAddlExp
    Inherits oFormBase
    ''' <summary>
    ''' Attached by RecNavigator1.SetPARENT to table "journal" keyed on hID. The bindings in the DE
    ''' handler read and write its current row.
    ''' </summary>
    Dim obs As New BindingSource
    Private ReadOnly obsJournalAdjust As New BindingSource
    ''' <summary>
    ''' Both start as empty result sets with only the columns hID and identifier. Later they are
    ''' replaced by single-row lookups for the credit and debit accounts of the current line.
    ''' </summary>
    Dim obsAccList As New BindingSource, obsAccList1 As New BindingSource
    ''' <summary>
    ''' obsJournalAC feeds DataGridView1. lnDrAccAmt holds the last balance looked up for the chosen
    ''' debit account. IsShown becomes 1 once the Shown event has run.
    ''' </summary>
    Private obsJournalAC As New BindingSource, lnDrAccAmt As Decimal = 0, lnCrAccAmt As Decimal = 0, IsShown As Integer = 0
    ''' <summary>
    ''' _myHguid is concatenated into every filter and grid query on this form, so all rows shown or
    ''' added belong to that one group.
    ''' </summary>
    Private _myHguid As String = "", _myJournalID As Integer = 0, _myJournal_Dt As Date
    Private _myVoucherNo As Integer = 0
    ''' <summary>
    ''' Shared scratch text, rebuilt with the same grid query before each refresh of obsJournalAC.
    ''' </summary>
    Private sqlcommand As String = ""
    Public Property myHguid() As String
        Get
            Return _myHguid
        End Get
        Set(ByVal value As String)
            _myHguid = value
        End Set
    End Property
    Public Property myJournalID() As Integer
        Get
            Return _myJournalID
        End Get
        Set(ByVal value As Integer)
            _myJournalID = value
        End Set
    End Property

    Public Property myJournal_Dt() As Date
        Get
            Return _myJournal_Dt
        End Get
        Set(ByVal value As Date)
            _myJournal_Dt = value
        End Set
    End Property

    Public Property myVoucherNo() As Integer
        Get
            Return _myVoucherNo
        End Get
        Set(ByVal value As Integer)
            _myVoucherNo = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the account combo and binds the edit controls to obs columns. DisplayMember and
    ''' ValueMember are set before DataSource, so the list shows nm while SelectedValue yields hID,
    ''' which is what the DrAccID binding reads and writes.
    ''' </summary>
    Private Sub frmAddlExp_DE() Handles MyBase.DE
        Try
            With cboDrAc
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm")
                ' Starts with no account selected, so nothing is chosen until the bound row or the
                ' user picks one.
                .SelectedIndex = -1
            End With


            ' WHERE 1=0 returns the column layout with zero rows, so these sources have a schema
            ' before any lookup replaces them.
            obsAccList.DataSource = oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0")
            obsAccList1.DataSource = oSQL.openQuery("SELECT hID,identifier FROM acclist WHERE 1=0")


            oAEM1.SaveButtonCaption = "&Save"

            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            ' Bound through SelectedValue rather than Text, so the current row's DrAccID selects
            ' the item with the matching hID.
            cboDrAc.SetBind(obs, "DrAccID", "SelectedValue", False)
            txtDrAmt.SetBind(obs, "dr_amt", False)
            txtNarration.SetBind(obs, "journal_remarks", False)
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the mode buttons, restricts the navigator to this group, and fills the grid of debit
    ''' lines. Any failure is shown to the user and not rethrown.
    ''' </summary>
    Private Sub frmAddlExp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)

                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With RecNavigator1
                .SetConnString()
                ' Limits navigation to debit-side journal rows of this group. The Find browsers
                ' reuse this same filter text, so changing it changes both.
                .TableParent.Filter = "dr_side=1 and EntryType='Journal' and GroupJournalGUID = " & ToSave(_myHguid)
                .SetPARENT(obs, "journal", "hID")
            End With

            ' Lists the group's debit lines other than account 56, each with its trimmed account
            ' name, amount and hID. The same query and column layout are repeated in the save,
            ' delete and navigation handlers, so a column change must be made in all of them.
            sqlcommand = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & ToSave(_myHguid)
            obsJournalAC.DataSource = oSQL.openQuery(sqlcommand, eConnString.BussinessOrData)

            ' The grid is bound only when the group already has at least one line. With none, it
            ' keeps whatever source it had before.
            If obsJournalAC.Count > 0 Then
                DataGridView1.DataSource = obsJournalAC
                With DataGridView1
                    .ScrollBars = ScrollBars.Vertical
                    .ReadOnly = True
                    .AlternatingRowOn = True
                    .RowHeades.RowNumbersOn = True
                    .RowHeades.HeadersWidth = 40
                End With
                With DataGridView1.ColDisplay
                    ' The zero width hides hID while keeping it in the bound data.
                    .CaptionList = "Name,Amount,hID"
                    .WidthList = "200,100,0"
                End With
                With DataGridView1.ColHeades
                    .ApplyCustom = True
                    .FillColor.FillColor = Color.AliceBlue
                    .FillColor.FillColorA = Color.DarkGreen
                    .FillColor.FillColorB = Color.Yellow
                    .FillColor.FillColorC = Color.Aqua
                End With

                DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
                DataGridView1.ColHeades.HeadersHeight = 30
                ' Column 1 is the amount; "n2" shows, for example, 1234.5 as 1,234.50.
                DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
                ' Scrolls to the last line so the most recent entry is visible.
                Call DataGridView1.GoRowBottom()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The voucher number stays read-only in every mode. It is reset after each mode change and
    ''' again in OnAddEdit.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        txtVouNum.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs when an add or edit begins. Only add mode resets the date and account; edit mode keeps
    ''' the values bound from the current row.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If (oAEM1.addmode) Then
                ' The first check includes both boundaries. A default date equal to the opening or
                ' closing date is used as is. A default
                ' inside the period is used as is; one outside is clamped to the nearer boundary.
                If (SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt) Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf (SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt) Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf (SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt) Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If

                ' Clearing the selection forces the user to choose an account, because BeforeSave
                ' rejects SelectedIndex -1.
                Me.cboDrAc.SelectedIndex = -1

                Me.Refresh()
            End If

            txtVouNum.Enabled = False
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure, so at most one message
    ''' appears per save attempt. Focus goes to the offending control. Cancelling keeps the form in
    ''' its current mode.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim ok As Boolean = False


            If (isNullDate(dtJournalDt.Value)) Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False : dtJournalDt.Focus()
            ElseIf (dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt) Then
                oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False : dtJournalDt.Focus()
            ElseIf (Me.cboDrAc.SelectedIndex = -1) Then
                oLIB.Msg.Show("Dr A/C Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False : cboDrAc.Focus()
            ElseIf (txtDrAmt.Value = 0) Then
                oLIB.Msg.Show("Amount Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                ok = False : txtDrAmt.Focus()
            Else
                ok = True
            End If

            e.Cancel = Not ok

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the parameter list and runs usp_AddManufacturingExpense. The list comes from
    ''' MkParam3Collection(100) before the named parameters are appended. After the call, myparam(0)
    ''' is read as a SqlBoolean status; when it is false, the text in myparam(2) is shown and the
    ''' save is cancelled.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            Dim myparam As List(Of SqlParameter)

            myparam = oSQL.Paramertic.MkParam3Collection(100)

            Dim param1 As SqlParameter
            ' Passed as text made by ToLongDateString, so its wording follows the current
            ' culture's long date pattern.
            param1 = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)

            Dim param2 As SqlParameter
            param2 = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, CStr(txtNarration.Text.ToString), ParameterDirection.Input)


            Dim param30 As SqlParameter
            ' SelectedValue holds a value here because BeforeSave rejects an empty selection.
            param30 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)

            Dim param40 As SqlParameter
            ' The credit side is always account id 56. The grid query excludes DrAccID 56, so only
            ' the chosen debit accounts are listed.
            param40 = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 56, ParameterDirection.Input)

            Dim param3 As SqlParameter
            param3 = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)

            Dim param20 As SqlParameter
            ' dr_side 1 and EntryType "Journal" match the navigator filter, so the new row falls
            ' inside the set RecNavigator1 shows.
            param20 = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)

            Dim param21 As SqlParameter
            param21 = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Manufacturing", ParameterDirection.Input)

            Dim param22 As SqlParameter
            param22 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            Dim param23 As SqlParameter
            param23 = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Journal", ParameterDirection.Input)

            Dim param24 As SqlParameter
            ' Ties the new line to this form's group. Without it, the row would not match the
            ' navigator filter or the grid query.
            param24 = oSQL.Paramertic.MkParam("@GroupjournalGUID", SqlDbType.Char, _myHguid, ParameterDirection.Input)

            myparam.Add(param1)
            myparam.Add(param2)
            myparam.Add(param30)
            myparam.Add(param40)
            myparam.Add(param3)
            myparam.Add(param20)
            myparam.Add(param21)
            myparam.Add(param22)
            myparam.Add(param23)
            myparam.Add(param24)

            oSQL.Paramertic.RunStored("usp_AddManufacturingExpense", eConnString.BussinessOrData, myparam)

            If (CType(myparam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False) Then
                MessageBox.Show(myparam(2).Value.ToString)
                e.Cancel = True
            Else

            End If

            ' The grid is queried again only when obs already had rows.
            If obs.Count > 0 Then
                sqlcommand = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & ToSave(_myHguid)
                obsJournalAC.DataSource = oSQL.openQuery(sqlcommand, eConnString.BussinessOrData)

                If obsJournalAC.Count > 0 Then
                    DataGridView1.DataSource = obsJournalAC
                    With DataGridView1.ColDisplay
                        .CaptionList = "Name,Amount,hID"
                        .WidthList = "200,100,0"
                    End With
                End If
            End If
            ' Reloads the navigator rows so the saved line becomes navigable.
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            ShowError(ex)
            ' Any exception also cancels, keeping the form in add mode with the entered values.
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' The permission check comes first. With permission, editing is still cancelled when obs has
    ''' no current row.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        If LocalUsrRole.EditJournal = False Then
            MessageBox.Show("You are not authorised to edit journal")
            e.Cancel = True : Exit Sub
        End If
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True : Exit Sub
            End If

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the current line through usp_UpdateManufacturingExpense, matched by the journalGUID
    ''' of obs.Current. The credit account is again fixed at 56. The status in myparam(0) and the
    ''' message in myparam(2) are handled as in OnAddSave.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim myparam As List(Of SqlParameter)

            myparam = oSQL.Paramertic.MkParam3Collection(100)

            Dim param0 As SqlParameter
            ' BeforeEdit has already ensured that obs has a current row to read this key from.
            param0 = oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.VarChar, CStr(obs.Current("journalGUID").ToString), ParameterDirection.Input)

            Dim param40 As SqlParameter
            param40 = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, cboDrAc.SelectedValue.ToString, ParameterDirection.Input)

            Dim param50 As SqlParameter
            param50 = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 56, ParameterDirection.Input)

            Dim param3 As SqlParameter
            param3 = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)

            Dim param10 As SqlParameter
            param10 = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.TinyInt, 1, ParameterDirection.Input)

            Dim param15 As SqlParameter
            param15 = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString, ParameterDirection.Input)

            Dim param20 As SqlParameter
            ' Sent in the same long date text form as the add path.
            param20 = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)

            Dim param21 As SqlParameter
            param21 = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, CStr(txtNarration.Text.ToString), ParameterDirection.Input)

            myparam.Add(param0)

            myparam.Add(param40)
            myparam.Add(param50)
            myparam.Add(param3)
            myparam.Add(param10)
            myparam.Add(param15)
            myparam.Add(param20)
            myparam.Add(param21)

            oSQL.Paramertic.RunStored("usp_UpdateManufacturingExpense", eConnString.BussinessOrData, myparam)

            If (CType(myparam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False) Then
                MessageBox.Show(myparam(2).Value.ToString)
                e.Cancel = True
            End If
            If obs.Count > 0 Then

                sqlcommand = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & ToSave(_myHguid)
                obsJournalAC.DataSource = oSQL.openQuery(sqlcommand, eConnString.BussinessOrData)

                If obsJournalAC.Count > 0 Then
                    DataGridView1.DataSource = obsJournalAC
                    With DataGridView1.ColDisplay
                        .CaptionList = "Name,Amount,hID"
                        .WidthList = "200,100,0"
                    End With
                End If
            End If
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Needs delete permission and a current row; otherwise the delete is cancelled before OnDel
    ''' asks for confirmation.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteJournal = False Then
            MessageBox.Show("You are not authorised to delete journal entry")
            e.Cancel = True : Exit Sub
        End If
        Try

            If (obs.Count = 0) Then
                MessageBox.Show("No record")
                e.Cancel = True : Exit Sub
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then builds a journalGUID condition from the current row with GetExpr
    ''' and runs DeleteCommand against the journal table. Answering No cancels the delete. The grid
    ''' and navigator are refreshed either way.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim msg_s As String = "Want to delete this transsaction"
            Msg.FontSize = 12
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If (Msg.Show(msg_s + "?", CStr(2), Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question) = eYesNoANS.Yes) Then
                Dim p1 As String = "journal"
                Dim p2 As String = GetExpr("journalGUID", CStr(obs.Current("journalGUID").ToString))
                oSQL.Run.DeleteCommand(p1, p2, eConnString.BussinessOrData)
            Else
                e.Cancel = True
            End If

            If obs.Count > 0 Then
                sqlcommand = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & ToSave(_myHguid)
                obsJournalAC.DataSource = oSQL.openQuery(sqlcommand, eConnString.BussinessOrData)

                If obsJournalAC.Count > 0 Then
                    DataGridView1.DataSource = obsJournalAC
                    With DataGridView1.ColDisplay
                        .CaptionList = "Name,Amount,hID"
                        .WidthList = "200,100,0"
                    End With
                End If
            End If
            RecNavigator1.DeRefresh()
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Needs print permission, then previews JournalVoucher.rpt for the current row. For a current
    ''' hID of 42, the selection formula becomes {AccountsLedger.hID} = 42.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If LocalUsrRole.PrintJournal = False Then
            MessageBox.Show("You are not authorised to print voucher")
            Exit Sub
        End If

        Try
            If obs.Count > 0 Then
                Dim myFormula As New ArrayList
                Dim myCA As New HisabSys.sCrystalAttribs
                Dim itmTot1 As Decimal = 0, itmTot2 As Decimal = 0
                myCA.SetDefault()
                myCA.WinTitle = "Journal Voucher"
                myCA.DisplayGroupTree = False
                myCA.ShowGroupTreeButton = False
                Dim rpt_str As String = "{AccountsLedger.hID} = " & obs.Current("hID").ToString
                HisabSAP.Reports.Preview("JournalVoucher.rpt", myCA, rpt_str, myFormula)
            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the balance of the chosen debit account. A positive NetBalance is shown as Dr and a
    ''' negative one as Cr, each as an absolute value; for example, -1500 becomes "1,500.00  Cr.".
    ''' Zero or no selection leaves the label empty. It also loads the account's identifier row into
    ''' obsAccList1.
    ''' </summary>
    Private Sub cboDrAc_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDrAc.Validated
        Try
            If cboDrAc.SelectedIndex = -1 Then
                lblDrAccAmt.Text = ""
                lnDrAccAmt = 0
            Else
                ' CLng fails on a SelectedValue that is not numeric; the exception goes to the
                ' Catch below.
                lnDrAccAmt = CType(oSQL.Run.GetValue("SELECT NetBalance FROM Accbal WHERE accID = " & CLng(cboDrAc.SelectedValue).ToString), Decimal)
                obsAccList1.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & CLng(cboDrAc.SelectedValue).ToString)
            End If
            If lnDrAccAmt > 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Dr."
            ElseIf lnDrAccAmt < 0 Then
                lblDrAccAmt.Text = Math.Abs(lnDrAccAmt).ToString("n2") & "  Cr."
            Else
                lblDrAccAmt.Text = ""
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a list of the same rows the navigator filter allows, ordered by date, entryScreen and
    ''' hID. Choosing one moves the navigator to that hID.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ZENVAREX.Dialogs.ListBrow.WindowSize = New System.Drawing.Size(950, 600)
            With New HisabSys.ZENVAREX.Dialogs.ListBrow
                .CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                .WidthList = "100,100,300,300,100,0"
                .CloseSupportForFilteredBlank = True
                .BinarySearch = True
                Dim g As String = "SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,entryScreen,hID"
                ' The right-click variant passes "voucher_id" in this position instead of
                ' "CrAccNm"; the rest of the call is the same.
                Dim id As Object = .Show(g, "hID", "CrAccNm", "Journal List")
                If Not id Is Nothing Then
                    ' Only a non-Nothing, positive id moves the navigator, so a closed or empty
                    ' browse leaves the current row unchanged.
                    If id > 0 Then
                        With RecNavigator1
                            .GotoID(CType(id, Integer))
                        End With
                    End If
                End If
            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles cboDrAc despite the method's name. F4 dims this form to 10% opacity and opens
    ''' frmHeadList modally, then reloads the account list. The current selection is cleared, so the
    ''' user must pick the account again.
    ''' </summary>
    Private Sub cboCrAc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDrAc.KeyDown
        Try
            If (e.KeyCode = Keys.F4) Then
                Me.Opacity = 0.1
                Dim f As New frmHeadList
                f.ShowDialog()
                f.Dispose()
                Me.Opacity = 1
                With Me.cboDrAc
                    .DataSource = oSQL.openQuery("select nm,hID from AccountsList ORDER BY nm")
                    .DisplayMember = "nm"
                    .ValueMember = "hID"
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Blocks add mode without the AddJournal permission before any fields are reset.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddJournal = False Then
            MessageBox.Show("You are not authorised to add record in journal")
            e.Cancel = True : Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Sets IsShown first, then loads single-row lookups for the current line's credit and debit
    ''' accounts. These run only when obs has a row.
    ''' </summary>
    Private Sub frmAddlExp_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        IsShown = 1
        Try
            If obs.Count > 0 Then
                obsAccList.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & obs.Current("CrAccID").ToString)

                obsAccList1.DataSource = oSQL.openQuery("SELECT hID,identifier FROM accList WHERE hID = " & obs.Current("DrAccID").ToString)

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only on a right mouse button; the left click is handled by btnFind_Click.
    ''' </summary>
    Private Sub btnFind_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnFind.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ZENVAREX.Dialogs.ListBrow.WindowSize = New System.Drawing.Size(950, 600)
                With New HisabSys.ZENVAREX.Dialogs.ListBrow
                    .CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                    .WidthList = "100,100,300,300,100,0"
                    .CloseSupportForFilteredBlank = True
                    .BinarySearch = True
                    Dim g As String = "SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt,entryScreen,hID"
                    Dim id As Object = .Show(g, "hID", "voucher_id", "Journal List")
                    If Not id Is Nothing Then
                        If id > 0 Then
                            With RecNavigator1
                                .GotoID(CType(id, Integer))
                            End With
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Queries the grid again after each move. The query filters only by _myHguid, so the grid
    ''' always lists the whole group rather than the navigated row alone.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If obs.Count > 0 Then
            sqlcommand = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & ToSave(_myHguid)
            obsJournalAC.DataSource = oSQL.openQuery(sqlcommand, eConnString.BussinessOrData)

            If obsJournalAC.Count > 0 Then
                DataGridView1.DataSource = obsJournalAC
                With DataGridView1.ColDisplay
                    .CaptionList = "Name,Amount,hID"
                    .WidthList = "200,100,0"
                End With
            End If
        End If
    End Sub
End Class
End Namespace
