' Maintains manufacturing journal vouchers. Each voucher is a header row in the journal table,
' navigated by RecNavigator1 and bound through obs, with three read-only grids that show lines
' keyed to the header's journalGUID: consumed items (dr_side 0), produced items (dr_side 1) and
' additional expense journal rows linked by GroupJournalGUID. The input, output and expense
' buttons open modal child forms to edit those lines. When a child form closes, the matching grid
' is reloaded, the navigator returns to the saved hID, and EditSave rewrites the header so its
' totals and dr_amt follow the new lines. AfterNavigation recomputes the totals from the database,
' with cost = inputs + expenses and dr_amt = output − cost. Add and edit saves call stored
' procedures, and each save checks the first parameter in its collection for failure.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster.oSQL.Paramertic

Namespace HisabGST
Public Class frmManufacturingJournal

    ''' <summary>
    ''' obs is the header source that RecNavigator1.SetPARENT binds to the journal table, and every
    ''' query here takes its journalGUID from obs.Current.
    ''' </summary>
    Dim obs, obs1 As New BindingSource
    ''' <summary>
    ''' obsConsumption, obsProduction and obsExpenses are filled only in btnPrint_Click and are
    ''' handed to the report.
    ''' </summary>
    Dim obsConsumption As New BindingSource
    Dim obsProduction As New BindingSource
    Dim obsExpenses As New BindingSource
    ''' <summary>
    ''' obsInputItems and obsOutputItems hold the consumed (dr_side 0) and produced (dr_side 1) item
    ''' lines of the current voucher. OnDel reads their counts to decide whether deletion is
    ''' blocked.
    ''' </summary>
    Dim obsInputItems As New BindingSource
    Dim obsOutputItems As New BindingSource
    ''' <summary>
    ''' Journal rows grouped under the current voucher's journalGUID, apart from the rows on account
    ''' 56, shown in DataGridView3.
    ''' </summary>
    Dim obsAddlExpense As New BindingSource

    ''' <summary>
    ''' Keeps the header hID across a modal child form so GotoID can bring the navigator back to the
    ''' same voucher afterwards.
    ''' </summary>
    Dim lnJournal_hID As Integer = 0
    ''' <summary>
    ''' Set in AfterNavigation and shown in the read-only total boxes.
    ''' cboMemo_SelectionChangeCommitted uses TotalOutputValue − TotalCostValue for dr_amt.
    ''' </summary>
    Dim TotalOutputValue, TotalInputValue, TotalExpense, TotalCostValue As Decimal

    ''' <summary>
    ''' Sets up the button modes and binds the header controls to columns of obs, then refreshes the
    ''' navigator.
    ''' </summary>
    Private Sub frmManufacturingJournal_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .setTagInvert(btnConsumption)
                .setTagInvert(btnCoProduct)
                .setTagInvert(btnAdditionalCost)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            txtDrAmt.SetBind(obs, "dr_amt", False)
            txtNarration.SetBind(obs, "journal_remarks", False)
            ' is_memo is bound to SelectedIndex, so index 0 and 1 stand for the bit values. Every
            ' save passes SelectedIndex as a Bit parameter to match.
            cboMemo.SetBind(obs, "is_memo", "SelectedIndex", False)

            RecNavigator1.DeRefresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the computed total boxes, attaches the navigator to filtered journal headers, and
    ''' fills the three grids for the first record when one exists.
    ''' </summary>
    Private Sub frmManufacturingJournal_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The total boxes are filled by AfterNavigation from database sums and are never typed
            ' into.
            TxtTotalInputValue.Enabled = False
            TxtTotalOutputValue.Enabled = False
            TxtTotalExpense.Enabled = False
            TxtTotalCostValue.Enabled = False

            With RecNavigator1
                .SetConnString()
                ' Only manufacturing header rows (dr_side 0) appear in the navigator.
                ' btnFind_Click reuses this same filter, so search results match what can be
                ' navigated.
                .TableParent.Filter = "dr_side=0 AND entryScreen='Manufacturing' AND EntryType='Manufacturing'"
                .SetPARENT(obs, "journal", "hID")
            End With

            ' Every later step reads obs.Current, which requires at least one header row.
            If obs.Count > 0 Then
                ' Consumed item lines of the current voucher, ordered by hID so the grid lists
                ' them in the order they were entered. oLIB.Strings.ToSave formats the GUID for
                ' insertion into the SQL text.
                obsInputItems.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " and dr_side = 0 ORDER BY hID", eConnString.BussinessOrData, -100)
                If obsInputItems.Count > 0 Then
                    DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " and dr_side = 0 ORDER BY hID", eConnString.BussinessOrData, -100)
                    With DataGridView1
                        .ScrollBars = ScrollBars.Vertical
                        .ReadOnly = True
                        .AlternatingRowOn = True
                        .RowHeades.RowNumbersOn = True
                        .RowHeades.HeadersWidth = 40
                    End With
                    With DataGridView1.ColDisplay
                        ' Captions and widths are comma lists matched to the four query columns by
                        ' position. The hID column gets width 0.
                        .CaptionList = "Item, Quantity, Net Amount,hID"
                        .WidthList = "180,70,100,0"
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

                    ' Columns 1 and 2 are quantity and net amount, and "n2" shows each with two
                    ' decimals and group separators.
                    DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
                    DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
                    DataGridView1.GoRowBottom()
                End If
                ' Produced item lines (dr_side 1) of the same voucher, loaded and styled like the
                ' input grid but with a different header colour scheme.
                obsOutputItems.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " and dr_side = 1 Order By hID", eConnString.BussinessOrData, -100)
                If obsOutputItems.Count > 0 Then
                    DataGridView2.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " and dr_side = 1 Order By hID", eConnString.BussinessOrData, -100)
                    With DataGridView2
                        .ScrollBars = ScrollBars.Vertical
                        .ReadOnly = True
                        .AlternatingRowOn = True
                        .RowHeades.RowNumbersOn = True
                        .RowHeades.HeadersWidth = 40
                    End With
                    With DataGridView2.ColDisplay
                        .CaptionList = "Item, Quantity, Net Amount,hID"
                        .WidthList = "180,70,100,0"
                    End With
                    With DataGridView2.ColHeades
                        .ApplyCustom = True
                        .FillColor.FillColor = Color.Pink
                        .FillColor.FillColorA = Color.DarkGreen
                        .FillColor.FillColorB = Color.Yellow
                        .FillColor.FillColorC = Color.Firebrick
                    End With
                    DataGridView2.Font = New Font(DataGridView1.Font.FontFamily, 11)
                    DataGridView2.ColHeades.HeadersHeight = 30
                    DataGridView2.Columns(1).DefaultCellStyle.Format = "n2"
                    DataGridView2.Columns(2).DefaultCellStyle.Format = "n2"
                    DataGridView2.GoRowBottom()
                End If
                RecNavigator1.DeRefresh()
                Dim strsql As String = ""
                ' Expense lines are journal rows on dr_side 1 whose GroupJournalGUID is this
                ' voucher's journalGUID. Rows debited to account 56 are left out, and 56 is the
                ' @DrAccID every header save sends. rtrim trims trailing blanks from the account
                ' name before display.
                strsql = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID"))
                obsAddlExpense.DataSource = DataMaster.oSQL.openQuery(strsql, eConnString.BussinessOrData, -100)
                If obsAddlExpense.Count > 0 Then
                    ' Unlike the two item grids, this grid binds to the binding source itself, so
                    ' obsAddlExpense and the grid share the same rows.
                    DataGridView3.DataSource = obsAddlExpense
                    With DataGridView3
                        .ScrollBars = ScrollBars.Vertical
                        .ReadOnly = True
                        .AlternatingRowOn = True
                        .RowHeades.RowNumbersOn = True
                        .RowHeades.HeadersWidth = 40
                    End With
                    With DataGridView3.ColDisplay
                        .CaptionList = "Name,Amount,hID"
                        .WidthList = "200,80,0"
                    End With
                    With DataGridView3.ColHeades
                        .ApplyCustom = True
                        .FillColor.FillColor = Color.AliceBlue
                        .FillColor.FillColorA = Color.DarkGreen
                        .FillColor.FillColorB = Color.Yellow
                        .FillColor.FillColorC = Color.Aqua
                    End With
                    DataGridView3.Font = New Font(DataGridView1.Font.FontFamily, 11)
                    DataGridView3.ColHeades.HeadersHeight = 30
                    ' Only column 1 (amount) is numeric here, so only it gets the "n2" format.
                    DataGridView3.Columns(1).DefaultCellStyle.Format = "n2"
                    DataGridView3.GoRowBottom()
                End If


            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the shared search list over the navigator's table, showing the nm column under the
    ''' form's caption and filtered like the navigator. A Nothing result leaves the current record
    ''' in place.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim foundID = ZENVAREX.Dialogs.Search.ShowListed(RecNavigator1.TableName, RecNavigator1.IdField, "nm", Me.Text, RecNavigator1.TableParent.Filter)
            If Not foundID Is Nothing Then
                With RecNavigator1
                    .GotoID(foundID)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new manufacturing header through usp_AddManufacturing. This handler runs after
    ''' BeforeSave has allowed the save.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The collection comes from MkParam3Collection and is not empty: after the call,
            ' entries 0 and 2 are read as the procedure's status and message, and the fourteen
            ' inputs are appended after them.
            Dim pcoll As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            ' The date goes as text in the long date format of the current culture, not as a date
            ' type.
            Dim p1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim p3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Manufacturing", ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            ' Accounts 56 and 50, dr_side 1 and the two "Manufacturing" strings are fixed for
            ' every voucher this form saves. The same values appear in OnEditSave and EditSave.
            Dim p5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 56, ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 50, ParameterDirection.Input)
            Dim p7 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim p8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Manufacturing", ParameterDirection.Input)
            Dim p10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            ' SelectedIndex 0 or 1 becomes the Bit value of is_memo.
            Dim p11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex, ParameterDirection.Input)
            ' The three totals are read from the read-only boxes filled by AfterNavigation.
            Dim p12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemsConsume", SqlDbType.Decimal, TxtTotalInputValue.Value.ToString, ParameterDirection.Input)
            Dim p13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemsProduce", SqlDbType.Decimal, TxtTotalOutputValue.Value.ToString, ParameterDirection.Input)
            Dim p14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ManufacuringExpense", SqlDbType.Decimal, TxtTotalExpense.Value.ToString, ParameterDirection.Input)

            pcoll.Add(p1)
            pcoll.Add(p2)
            pcoll.Add(p3)
            pcoll.Add(p4)
            pcoll.Add(p5)
            pcoll.Add(p6)
            pcoll.Add(p7)
            pcoll.Add(p8)
            pcoll.Add(p9)
            pcoll.Add(p10)
            pcoll.Add(p11)
            pcoll.Add(p12)
            pcoll.Add(p13)
            pcoll.Add(p14)

            DataMaster.oSQL.Paramertic.RunStored("usp_AddManufacturing", eConnString.BussinessOrData, pcoll, -100)
            ' A false value in the first entry means the procedure failed, and the text in the
            ' third entry is shown to the user. A success needs no further action here.
            If pcoll(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(pcoll(2).Value.ToString)
            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks the save unless the date is set and falls within the company's financial period.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim saveOk As Boolean = False
            If oLIB.isNullDate(dtJournalDt.Value) Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                saveOk = False
                dtJournalDt.Focus()
            Else
                ' The bounds are inclusive: a date equal to OpeningDt or ClosingDt passes, and
                ' only dates strictly before or after them are rejected.
                If (dtJournalDt.Value < BusinessData.Options.Company.OpeningDt Or dtJournalDt.Value > BusinessData.Options.Company.ClosingDt) Then
                    oLIB.Msg.Show("Date beyond date", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                    saveOk = False
                    dtJournalDt.Focus()
                Else
                    saveOk = True
                End If
            End If

            ' Cancelling the event stops the save and keeps the form in its current mode. If an
            ' exception is raised above, e.Cancel keeps whatever value it had on entry.
            e.Cancel = Not saveOk
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim pcoll As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            Dim p1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim p3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Manufacturing", ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim p5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 56, ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 50, ParameterDirection.Input)
            Dim p7 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim p8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Manufacturing", ParameterDirection.Input)
            Dim p10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim p11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex, ParameterDirection.Input)
            ' journalGUID and voucher_no come from obs.Current, not from the controls, so they
            ' stay those of the row being edited.
            Dim p12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            Dim p13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemsConsume", SqlDbType.Decimal, TxtTotalInputValue.Value.ToString, ParameterDirection.Input)
            Dim p14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemsProduce", SqlDbType.Decimal, TxtTotalOutputValue.Value.ToString, ParameterDirection.Input)
            Dim p15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ManufacuringExpense", SqlDbType.Decimal, TxtTotalExpense.Value.ToString, ParameterDirection.Input)
            Dim p16 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_no", SqlDbType.Int, obs.Current("voucher_no").ToString, ParameterDirection.Input)

            pcoll.Add(p1)
            pcoll.Add(p2)
            pcoll.Add(p3)
            pcoll.Add(p4)
            pcoll.Add(p5)
            pcoll.Add(p6)
            pcoll.Add(p7)
            pcoll.Add(p8)
            pcoll.Add(p9)
            pcoll.Add(p10)
            pcoll.Add(p11)
            pcoll.Add(p12)
            pcoll.Add(p13)
            pcoll.Add(p14)
            pcoll.Add(p15)
            pcoll.Add(p16)


            DataMaster.oSQL.Paramertic.RunStored("usp_EditManufacturing", eConnString.BussinessOrData, pcoll, -100)
            If pcoll(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(pcoll(2).Value.ToString)
            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the production output form for the current voucher, then refreshes the output grid and
    ''' re-saves the header so its totals include the new output lines.
    ''' </summary>
    Private Sub btnCoProduct_Click(sender As Object, e As EventArgs) Handles btnCoProduct.Click
        Try
            If obs.Count > 0 Then
                ' Saved before the modal form opens so the navigator can return to this voucher
                ' once it closes.
                lnJournal_hID = obs.Current("hID")
                ' The form is dimmed to 0.1 opacity while the modal form is up and restored after
                ' Activate.
                Me.Opacity = 0.1
                Dim frm As New frmMfgOutput
                frm.Text = "Production output :: " & txtVouNum.Text
                frm.myHguid = obs.Current("journalGUID").ToString
                frm.myJournalID = obs.Current("hID")
                frm.myVendorID = obs.Current("CrAccID")
                ' The output form receives the total cost (inputs + expenses), not only the
                ' expense total.
                frm.myTotalExpense = TxtTotalCostValue.Value
                frm.ShowDialog()
                frm.Dispose()
                Me.Activate()
                Me.Opacity = 1

                ' Reloads the produced lines, and this time the grid is bound to obsOutputItems
                ' itself.
                obsOutputItems.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " Order By hID", eConnString.BussinessOrData, -100)
                If obsOutputItems.Count > 0 Then
                    DataGridView2.DataSource = obsOutputItems
                    With DataGridView2
                        .ScrollBars = ScrollBars.Vertical
                        .ReadOnly = True
                        .AlternatingRowOn = True
                        .RowHeades.RowNumbersOn = True
                        .RowHeades.HeadersWidth = 40
                    End With
                    With DataGridView2.ColDisplay
                        .CaptionList = "Item, Quantity, Net Amount,hID"
                        .WidthList = "180,70,100,0"
                    End With
                    With DataGridView2.ColHeades
                        .ApplyCustom = True
                        .FillColor.FillColor = Color.Pink
                        .FillColor.FillColorA = Color.DarkGreen
                        .FillColor.FillColorB = Color.Yellow
                        .FillColor.FillColorC = Color.Firebrick
                    End With
                    DataGridView2.Font = New Font(DataGridView1.Font.FontFamily, 11)
                    DataGridView2.ColHeades.HeadersHeight = 30
                    DataGridView2.Columns(1).DefaultCellStyle.Format = "n2"
                    DataGridView2.Columns(2).DefaultCellStyle.Format = "n2"
                    DataGridView2.GoRowBottom()
                Else
                    ' A "WHERE 1 = 0" query returns the column layout with no rows, which clears
                    ' the grid when the voucher has no output lines left.
                    DataGridView2.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If
                With RecNavigator1
                    ' Returns to the saved voucher before EditSave. EditSave reads obs.Current and
                    ' the total boxes, so it has to run on that record.
                    .GotoID(lnJournal_hID)
                End With

                ' Persists the header with dr_amt recomputed from the current total boxes, without
                ' the user entering edit mode.
                EditSave()
                ZENVAREX.Memory.Clear()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnCoProduct_Click but for consumed items: opens the input form, reloads the
    ''' dr_side 0 lines, returns to the saved voucher and re-saves the header.
    ''' </summary>
    Private Sub btnConsumption_Click(sender As Object, e As EventArgs) Handles btnConsumption.Click
        Try
            If obs.Count > 0 Then
                lnJournal_hID = obs.Current("hID")
                Me.Opacity = 0.1
                Dim frm As New frmMfgInput
                frm.Text = "Production Input :: " & txtVouNum.Text
                frm.myHguid = obs.Current("journalGUID").ToString
                frm.myJournalID = obs.Current("hID")
                ' The header's CrAccID is passed to the input form as myCustomerID. The output
                ' form receives the same value as myVendorID.
                frm.myCustomerID = obs.Current("CrAccID")
                frm.ShowDialog()
                frm.Dispose()
                Me.Activate()
                Me.Opacity = 1

                obsInputItems.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " ORDER BY hID", eConnString.BussinessOrData, -100)
                If obsInputItems.Count > 0 Then
                    DataGridView1.DataSource = obsInputItems
                    With DataGridView1
                        .ScrollBars = ScrollBars.Vertical
                        .ReadOnly = True
                        .AlternatingRowOn = True
                        .RowHeades.RowNumbersOn = True
                        .RowHeades.HeadersWidth = 40
                    End With
                    With DataGridView1.ColDisplay
                        .CaptionList = "Item, Quantity, Net Amount,hID"
                        .WidthList = "180,70,100,0"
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
                    DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
                    DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
                    DataGridView1.GoRowBottom()
                Else
                    ' Clears the input grid while keeping its columns when no consumed lines
                    ' remain.
                    DataGridView1.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE 1 = 0", eConnString.BussinessOrData, -100)
                End If

                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With

                EditSave()
                ZENVAREX.Memory.Clear()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the expense form for the current voucher, passing its GUID, hID, journal date and
    ''' voucher number, then reloads the expense grid and re-saves the header.
    ''' </summary>
    Private Sub btnAdditionalCost_Click(sender As Object, e As EventArgs) Handles btnAdditionalCost.Click
        Try
            If obs.Count > 0 Then
                lnJournal_hID = obs.Current("hID")
                Me.Opacity = 0.1
                Dim frm As New frmAddlExp
                frm.Text = "Production Expenses :: " & txtVouNum.Text
                frm.myHguid = obs.Current("journalGUID").ToString
                frm.myJournalID = obs.Current("hID")
                frm.myJournal_Dt = obs.Current("journal_dt")
                frm.myVoucherNo = obs.Current("Voucher_No")
                frm.ShowDialog()
                frm.Dispose()
                Me.Activate()
                Me.Opacity = 1

                ' Rechecked after the modal form closes, because obs.Current is read again below.
                If obs.Count > 0 Then
                    Dim str As String = ""
                    str = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID"))
                    obsAddlExpense.DataSource = DataMaster.oSQL.openQuery(str, eConnString.BussinessOrData, -100)
                    If obsAddlExpense.Count > 0 Then
                        DataGridView3.DataSource = obsAddlExpense
                        ' Only captions and widths are reset here. The grid styling set in Load is
                        ' kept.
                        With DataGridView3.ColDisplay
                            .CaptionList = "Name,Amount,hID"
                            .WidthList = "200,80,0"
                        End With
                    End If
                End If


                With RecNavigator1
                    .GotoID(lnJournal_hID)
                End With

                EditSave()
                ZENVAREX.Memory.Clear()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Runs whenever the navigator moves. It reloads the three child sources for the new voucher,
    ''' recomputes the four totals and writes them to the read-only boxes.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        If obs.Count > 0 Then
            obsInputItems.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " Order By hID", eConnString.BussinessOrData, -100)
            ' Both item grids are bound to their binding sources here, so later reloads of those
            ' sources show up in the grids.
            DataGridView1.DataSource = obsInputItems
            obsOutputItems.DataSource = DataMaster.oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " Order By hID", eConnString.BussinessOrData, -100)
            DataGridView2.DataSource = obsOutputItems
            Dim strsql As String = ""
            strsql = "select rtrim(DebitAC.nm) as DebitAcName,amount,journal.hID 
                        from journal 
                        inner join acclist as DebitAC ON journal.DrAccID = DebitAC.hID
                        where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID"))
            obsAddlExpense.DataSource = DataMaster.oSQL.openQuery(strsql, eConnString.BussinessOrData, -100)
            ' DataGridView3 is rebound only when the new voucher has expense lines.
            If obsAddlExpense.Count > 0 Then
                DataGridView3.DataSource = obsAddlExpense
            End If
            ' Each sum is grouped by the voucher's GUID, so each query returns a single value for
            ' that voucher. The expense sum uses the same filter as the expense grid, so rows on
            ' account 56 are not counted.
            TotalOutputValue = DataMaster.oSQL.Run.GetValue("select sum(netAmt) from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " Group By journalGUID", eConnString.BussinessOrData)
            TotalInputValue = DataMaster.oSQL.Run.GetValue("select sum(netAmt) from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " Group By journalGUID", eConnString.BussinessOrData)
            TotalExpense = DataMaster.oSQL.Run.GetValue("select sum(amount) as TotalAmt from journal where dr_side=1 and DrAccID <> 56 and GroupJournalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")) & " Group By GroupJournalGUID", eConnString.BussinessOrData)
            ' Cost is inputs plus expenses. For example, inputs 1,000 and expenses 200 give a cost
            ' of 1,200.
            TotalCostValue = TotalInputValue + TotalExpense

            ' The Decimal totals are turned into text by implicit conversion when assigned.
            TxtTotalOutputValue.Text = TotalOutputValue
            TxtTotalInputValue.Text = TotalInputValue
            TxtTotalExpense.Text = TotalExpense
            TxtTotalCostValue.Text = TotalCostValue
            RecNavigator1.DeRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Prepares the form for add or edit: computed fields and the voucher number are locked, new
    ''' vouchers default to memo index 1, and dr_amt is derived as output minus cost.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        TxtTotalInputValue.Enabled = False
        TxtTotalOutputValue.Enabled = False
        TxtTotalExpense.Enabled = False
        TxtTotalCostValue.Enabled = False

        txtDrAmt.Enabled = False
        txtVouNum.Enabled = False
        If oAEM1.addmode = True Then
            cboMemo.SelectedIndex = 1
        End If

        ' With output 1,500 and cost 1,200, dr_amt becomes 300. If cost exceeds output, for
        ' example 900 against 1,200, dr_amt is −300.
        txtDrAmt.Text = TxtTotalOutputValue.Value - TxtTotalCostValue.Value
    End Sub

    Private Sub cboMemo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboMemo.SelectionChangeCommitted
        ' Recomputes dr_amt from the fields set in AfterNavigation, not from the text boxes. The
        ' result is the same output − cost difference.
        txtDrAmt.Text = (TotalOutputValue - TotalCostValue)
    End Sub

    ''' <summary>
    ''' Deletion is allowed only when the voucher has no child lines. The count covers every dr_side
    ''' 1 journal row under this GroupJournalGUID, including rows on account 56 that the expense
    ''' grid hides, plus the loaded input and output item counts.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Dim totalExpense As Integer
        totalExpense = 0
        totalExpense = DataMaster.oSQL.Run.GetValue("select count(GroupJournalGUID) from journal WHERE dr_side=1 and GroupJournalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")), eConnString.BussinessOrData)
        If (totalExpense > 0 Or obsInputItems.Count > 0 Or obsOutputItems.Count > 0) Then
            ' The message lists the counts in the order inputs, outputs, expense rows.
            MessageBox.Show("Sub-Item Exist >> " & obsInputItems.Count.ToString & " >> " & obsOutputItems.Count.ToString & " >> " & totalExpense.ToString)
        Else
            Try
                Dim s As String = "Want to delete this transsaction"

                oLIB.Msg.FontSize = 12
                oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
                Dim a = oLIB.Msg.Show(s & "?", 2, oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question)
                ' Only a Yes answer deletes. Any other answer cancels the event so the record
                ' stays.
                If a = eYesNoANS.Yes Then
                    ' Deletes every journal row whose journalGUID equals the current voucher's.
                    DataMaster.oSQL.Run.DeleteCommand("journal", oLIB.GetExpr("journalGUID", obs.Current("journalGUID").ToString, eDataType.Strings), eConnString.BussinessOrData)
                Else
                    e.Cancel = True
                End If
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds the manufacturing report for the current voucher. Consumed and produced lines come
    ''' from ItemLedger with unit symbol and rate, and expenses come from journal rows with
    ''' EntryType 'Journal'.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        If obs.Count > 0 Then
            obsConsumption.DataSource = DataMaster.oSQL.openQuery("select nm,totqty,UnitSymbol,billRate,NetAmt from ItemLedger WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")), -100)
            obsProduction.DataSource = DataMaster.oSQL.openQuery("select nm,totqty,UnitSymbol,billRate,NetAmt from ItemLedger WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")), -100)
            ' This expense query matches on journalGUID and reads dr_amt. The expense grid instead
            ' matches on GroupJournalGUID and reads amount.
            obsExpenses.DataSource = DataMaster.oSQL.openQuery("SELECT acclist.nm,journal.dr_amt 
                                FROM journal 
                                inner join acclist on journal.DrAccID=acclist.hID
                                WHERE EntryType='Journal' and dr_side=1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID")), -100)
            Dim oWIN As New oReports.WIN
            ' The report receives the voucher number and date as displayed text, the voucher GUID
            ' and the three sources filled above.
            oWIN.MFG1(txtVouNum.Text, dtJournalDt.Text, obs.Current("journalGUID"), obsConsumption, obsProduction, obsExpenses)
        End If
    End Sub

    ''' <summary>
    ''' Creates a CreateMFGdetails object and calls createMFGjournal on it.
    ''' </summary>
    Private Sub CButton1_Click(sender As Object, e As EventArgs)
        Dim myObj As New oReportsMFG.CreateMFGdetails
        myObj.createMFGjournal()

    End Sub
    ''' <summary>
    ''' Re-saves the current header with fresh totals. The three child-form buttons call it after
    ''' returning to the voucher. It sends the same sixteen inputs as OnEditSave, but recomputes
    ''' dr_amt first.
    ''' </summary>
    Private Sub EditSave()

        ' Must come before the parameters are built, because p7 reads txtDrAmt. With output 1,500
        ' and cost 1,200, the saved dr_amt is 300.
        txtDrAmt.Text = TxtTotalOutputValue.Value - TxtTotalCostValue.Value
        Try
            Dim pcoll As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)

            Dim p1 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim p2 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_id", SqlDbType.NVarChar, txtVouNum.Text, ParameterDirection.Input)
            Dim p3 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "Manufacturing", ParameterDirection.Input)
            Dim p4 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim p5 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 56, ParameterDirection.Input)
            Dim p6 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 50, ParameterDirection.Input)
            Dim p7 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, txtDrAmt.Value.ToString, ParameterDirection.Input)
            Dim p8 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim p9 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "Manufacturing", ParameterDirection.Input)
            Dim p10 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            Dim p11 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@is_memo", SqlDbType.Bit, cboMemo.SelectedIndex, ParameterDirection.Input)
            Dim p12 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@journalGUID", SqlDbType.Char, obs.Current("journalGUID").ToString, ParameterDirection.Input)
            Dim p13 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemsConsume", SqlDbType.Decimal, TxtTotalInputValue.Value.ToString, ParameterDirection.Input)
            Dim p14 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemsProduce", SqlDbType.Decimal, TxtTotalOutputValue.Value.ToString, ParameterDirection.Input)
            Dim p15 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ManufacuringExpense", SqlDbType.Decimal, TxtTotalExpense.Value.ToString, ParameterDirection.Input)
            Dim p16 As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@voucher_no", SqlDbType.Int, obs.Current("voucher_no").ToString, ParameterDirection.Input)

            pcoll.Add(p1)
            pcoll.Add(p2)
            pcoll.Add(p3)
            pcoll.Add(p4)
            pcoll.Add(p5)
            pcoll.Add(p6)
            pcoll.Add(p7)
            pcoll.Add(p8)
            pcoll.Add(p9)
            pcoll.Add(p10)
            pcoll.Add(p11)
            pcoll.Add(p12)
            pcoll.Add(p13)
            pcoll.Add(p14)
            pcoll.Add(p15)
            pcoll.Add(p16)


            DataMaster.oSQL.Paramertic.RunStored("usp_EditManufacturing", eConnString.BussinessOrData, pcoll, -100)
            ' Same status check as the add and edit saves: a false first entry means failure, and
            ' the third entry holds the text shown to the user.
            If pcoll(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(pcoll(2).Value.ToString)
            Else

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
