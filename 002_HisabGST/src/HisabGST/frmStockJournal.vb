' Browses and adds stock journal vouchers. RecNavigator1 fills obs with journal rows that have
' dr_side 1 and entryScreen StockJournal, and the date, voucher and narration controls bind to
' obs. For the current journal, two read-only grids list item ledger lines by journalGUID: dr_side
' 0 lines in DataGridView1 and dr_side 1 lines in DataGridView2. Both grids reload on Load and
' after every navigation. oAEM1 raises the add, edit and delete events: OnAddEdit picks a default
' date, BeforeSave checks it, and OnAddSave calls usp_InsertJournal. The Consumption and
' Production buttons open modal child forms for the current journal, then reload the totals and
' move the navigator back to that journal.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabSys.BusinessData
Imports HisabSys.ZENVAREX
Imports HisabSys.ZENVAREX.Dialogs
Namespace HisabGST
Public Class frmStockJournal
    ''' <summary>
    ''' Holds the navigator's journal rows. Each handler reads the current record from it and checks
    ''' Count first, because Current cannot be read on an empty list.
    ''' </summary>
    Private obs As New BindingSource
    Private ReadOnly oACC1 As New oAccounts
    ''' <summary>
    ''' hID of the journal whose child form is open, saved so GotoID can return to it after the
    ''' dialog closes.
    ''' </summary>
    Private lnJournal_hID As Integer = 0
    Private lnVoucherNo As Integer = 0
    Private strhGUID As String = ""
    ''' <summary>
    ''' Receives the grouped totals for the current journalGUID each time a child form closes.
    ''' </summary>
    Private obsTotal As New BindingSource
    ''' <summary>
    ''' Binds three controls to columns of obs, then refreshes the navigator so the bound controls
    ''' show the current row.
    ''' </summary>
    Private Sub frmStockJournal_DE() Handles Me.DE
        Try
            dtJournalDt.SetBind(obs, "journal_dt", False)
            txtVouNum.SetBind(obs, "voucher_id", False)
            txtNarration.SetBind(obs, "journal_remarks", False)


            RecNavigator1.DeRefresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid setup below indexes columns 1 to 3, so it must run after each grid has received its
    ''' DataSource.
    ''' </summary>
    Private Sub frmStockJournal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = Me.btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(btnConsumption)
                .setTagInvert(btnProduction)
            End With
            With RecNavigator1
                .SetConnString()
                ' These are the same dr_side and entryScreen values that OnAddSave sends, so newly
                ' inserted journals appear here. btnFind reuses this filter string for its list.
                .TableParent.Filter = "dr_side = 1 and entryScreen='StockJournal'"

                ' hID is the key column that GotoID later looks up, both from the Find list and
                ' from lnJournal_hID.
                .SetPARENT(obs, "journal", "hID")
            End With
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 45
            End With

            ' Current is only read when obs has rows. Otherwise the query uses an empty
            ' journalGUID so the grid still gets the same four columns the setup below expects.
            If obs.Count > 0 Then
                ' Lines of the current journal with dr_side 0, in hid order. AfterNavigation
                ' repeats this query, so a change here must be made there too.
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()) & " order by hid", eConnString.BussinessOrData, -100)

            Else
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = ''", eConnString.BussinessOrData, -100)
            End If

            ' Captions and widths follow the select order: Item, qty, Rate, Amount.
            With DataGridView1.ColDisplay
                .CaptionList = "Item, Tot Qty,Rate, Amount"
                .WidthList = "150,85,80,95"
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            ' Columns 1 to 3 (qty, rate, amount) use the n2 format, so 12.5 shows as 12.50 and
            ' 1234.5 shows with a group separator, such as 1,234.50.
            DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView1.Columns(3).DefaultCellStyle.Format = "n2"

            With DataGridView2
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 45
            End With

            If obs.Count > 0 Then
                ' Same query as DataGridView1 but for dr_side 1 lines.
                DataGridView2.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()) & " order by hid", eConnString.BussinessOrData, -100)

            Else
                DataGridView2.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = ''", eConnString.BussinessOrData, -100)
            End If

            With DataGridView2.ColDisplay
                .CaptionList = "Item, Tot Qty,Rate, Amount"
                .WidthList = "150,85,80,95"
            End With

            ' Takes DataGridView1's font family so both grids look alike.
            DataGridView2.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView2.ColHeades.HeadersHeight = 30
            DataGridView2.Columns(1).DefaultCellStyle.Format = "n2"
            DataGridView2.Columns(2).DefaultCellStyle.Format = "n2"
            DataGridView2.Columns(3).DefaultCellStyle.Format = "n2"

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for both add and edit. Only add mode picks a date, while the voucher number is locked
    ''' in both modes.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                ' A date inside the company period, ends included, is kept as is; earlier dates
                ' become the opening date and later ones the closing date.
                If SystemData.Master.Default_dt >= BusinessData.Options.Company.OpeningDt And SystemData.Master.Default_dt <= BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = SystemData.Master.Default_dt
                ElseIf SystemData.Master.Default_dt < BusinessData.Options.Company.OpeningDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.OpeningDt
                ElseIf SystemData.Master.Default_dt > BusinessData.Options.Company.ClosingDt Then
                    dtJournalDt.Value = BusinessData.Options.Company.ClosingDt
                End If

                ' Repaints so the changed date shows at once.
                Me.Refresh()
            End If
            ' The voucher number is never typed by the user; usp_InsertJournal receives no voucher
            ' parameter.
            txtVouNum.Enabled = False

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Cancel to True stops oAEM1 from going on to the save. A blank date is the only
    ''' case that blocks the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bOK As Boolean = False
            If (oLIB.isNullDate(dtJournalDt.Value) = True) Then
                oLIB.Msg.Show("Date Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                bOK = False
                dtJournalDt.Focus()
            Else
                bOK = True
            End If

            ' If an exception is raised before this line, e.Cancel keeps whatever value it had on
            ' entry.
            e.Cancel = Not (bOK)

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a parameter list and inserts one journal header through usp_InsertJournal. Pcol(0)
    ''' and Pcol(2) are read back after the call as a success flag and a message, so they are
    ''' entries that MkParam3Collection places ahead of the nine input parameters added below.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            Dim Pcol As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            ' The date goes to the procedure as text in the current culture's long date form, not
            ' as a date type.
            Dim pp01 As SqlParameter = oSQL.Paramertic.MkParam("@journal_dt", SqlDbType.NVarChar, dtJournalDt.Value.ToLongDateString, ParameterDirection.Input)
            Dim pp02 As SqlParameter = oSQL.Paramertic.MkParam("@journal_remarks", SqlDbType.VarChar, txtNarration.Text.ToString, ParameterDirection.Input)
            Dim pp03 As SqlParameter = oSQL.Paramertic.MkParam("@DrAccID", SqlDbType.Int, 65, ParameterDirection.Input)
            Dim pp04 As SqlParameter = oSQL.Paramertic.MkParam("@CrAccID", SqlDbType.Int, 65, ParameterDirection.Input)
            Dim pp05 As SqlParameter = oSQL.Paramertic.MkParam("@dr_amt", SqlDbType.Decimal, 0, ParameterDirection.Input)
            ' Keep @dr_side and @entryScreen in step with TableParent.Filter in Load, or saved
            ' journals will not show in the navigator.
            Dim pp06 As SqlParameter = oSQL.Paramertic.MkParam("@dr_side", SqlDbType.Int, 1, ParameterDirection.Input)
            Dim pp07 As SqlParameter = oSQL.Paramertic.MkParam("@entryScreen", SqlDbType.Char, "StockJournal", ParameterDirection.Input)
            Dim pp08 As SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString(), ParameterDirection.Input)
            Dim pp09 As SqlParameter = oSQL.Paramertic.MkParam("@EntryType", SqlDbType.Char, "StockJournal", ParameterDirection.Input)
            Pcol.Add(pp01)
            Pcol.Add(pp02)
            Pcol.Add(pp03)
            Pcol.Add(pp04)
            Pcol.Add(pp05)
            Pcol.Add(pp06)
            Pcol.Add(pp07)
            Pcol.Add(pp08)
            Pcol.Add(pp09)
            oSQL.Paramertic.RunStored("usp_InsertJournal", eConnString.BussinessOrData, Pcol, -100)
            ' A false flag shows the procedure's message. A true flag adds no further step here.
            If (CType(Pcol(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False) Then
                MessageBox.Show(Pcol(2).Value.ToString())
            Else
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks edit mode when the navigator has no record to edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

    End Sub
    ''' <summary>
    ''' Same guard as BeforeEdit, applied before a delete.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        Try
            If obs.Count = 0 Then
                MessageBox.Show("No record")
                e.Cancel = True
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel

    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads both grids for the newly current journal with the same queries Load uses. When obs
    ''' is empty, the empty-GUID queries keep the grids' columns.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()) & " order by hid", eConnString.BussinessOrData, -100)
                DataGridView2.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()) & " order by hid", eConnString.BussinessOrData, -100)
            Else
                DataGridView1.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 0 and journalGUID = ''", eConnString.BussinessOrData, -100)
                DataGridView2.DataSource = oSQL.openQuery("select nm AS 'Item',qty AS qty,billRate AS 'Rate',netAmt AS 'Amount' from ItemLedgerForSalePurchaseGrid WHERE dr_side = 1 and journalGUID = ''", eConnString.BussinessOrData, -100)

            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists journals in a browse window and moves the navigator to the one the user picks.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            With New ListBrow
                .WindowSize = New Size(950, 600)
                .CaptionList = "Voucher,Date,Dr Ac,Cr Ac,Amount,ID"
                ' The ID column has width 0, so hID is hidden but is still returned as the key of
                ' the chosen row.
                .WidthList = "100,100,300,300,100,0"
                .CloseSupportForFilteredBlank = True
                .BinarySearch = True
            End With

            Dim tmpObj As Object
            ' Uses the navigator's own filter, so the list offers only journals the navigator can
            ' go to. It returns the chosen hID, or Nothing when nothing is picked.
            tmpObj = ListBrow.Show("SELECT voucher_id,journal_dt,DrAccNm,CrAccNm,dr_amt,hID FROM AccountsLedger WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY journal_dt", "hID", "DrAccNm", "Journal List", Nothing, 3)

            If tmpObj Is Nothing Then
            Else
                ' Only a positive ID moves the navigator. Zero or a negative value leaves it where
                ' it is.
                If tmpObj > 0 Then
                    With RecNavigator1
                        .GotoID(tmpObj)
                    End With
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the item consumption dialog for the current journal. It exits quietly when there is no
    ''' record or when CrAccID is zero or less.
    ''' </summary>
    Private Sub btnOpenDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConsumption.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try

            ' Saves the journal ids for the return trip. If a value cannot be converted, for
            ' example a DBNull voucher_no into an Integer, the Catch shows the raw hID and
            ' voucher_no instead.
            lnJournal_hID = obs.Current("hID")
            lnVoucherNo = obs.Current("voucher_no")
            strhGUID = obs.Current("journalGUID").ToString()

        Catch
            MessageBox.Show("hID = " & obs.Current("hID").ToString() & " Voucher No : " & obs.Current("voucher_no").ToString())
        End Try

        Try
            If obs.Count > 0 Then
                ' The form fades to 10 percent opacity while the dialog is open and is restored
                ' once the dialog closes.
                Me.Opacity = 0.1
                Dim childForm As New ItemConsumption
                childForm.Text = "Stock journal :: Voucher No - " & txtVouNum.Text
                ' The child form works on this journal's GUID, hID, credit account and date.
                childForm.myHguid = obs.Current("journalGUID").ToString()
                childForm.myJournalID = obs.Current("hID").ToString()
                childForm.myCustomerID = obs.Current("CrAccID")
                childForm.myJournal_Dt = obs.Current("journal_dt")

                ' Using disposes the dialog after it closes. OK and other results are treated the
                ' same.
                Using (childForm)
                    If childForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    End If
                End Using

                Me.Opacity = 1
                ' Reloads the gross, tax and cess totals for the journal, because the dialog may
                ' have changed its items.
                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()), -100)

                Memory.Clear()
            End If
            With RecNavigator1
                ' Returns the navigator to the journal the dialog was opened for, which also
                ' reloads the grids through AfterNavigation.
                .GotoID(lnJournal_hID)
            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the production dialog for the current journal, under the same CrAccID guard as
    ''' Consumption. The dialog opens only for the listed BusinessType values; for any other value
    ''' the form just fades, restores and reloads totals.
    ''' </summary>
    Private Sub btnProduction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProduction.Click
        If obs.Count > 0 Then
            If obs.Current("CrAccID") <= 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                lnJournal_hID = obs.Current("hID")
                Me.Opacity = 0.1

                If oOPTION1.BusinessType = 1 Or oOPTION1.BusinessType = 4 Or oOPTION1.BusinessType = 7 Or oOPTION1.BusinessType = 8 Or oOPTION1.BusinessType = 10 Or oOPTION1.BusinessType = 11 Then
                    Dim childForm1 As New frmItemsProduction
                    childForm1.Text = "Production Details :: " & txtVouNum.Text
                    childForm1.myHguid = obs.Current("journalGUID").ToString()
                    childForm1.myJournalID = obs.Current("hID")
                    childForm1.myVendorID = obs.Current("CrAccID")
                    childForm1.ShowDialog()
                    ' This dialog is not in a Using block, so it is disposed here. Activate then
                    ' brings this form back to the front.
                    childForm1.Dispose()
                    Me.Activate()
                End If
                Me.Opacity = 1

                obsTotal.DataSource = oSQL.openQuery("SELECT TotGross,TotTax,TotCess,TotAddlCess FROM ItemTranGroupByJournalGUID WHERE journalGUID = " & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString()), -100)

                With RecNavigator1
                    ' Moves back to the saved journal after the totals reload, as the Consumption
                    ' handler does.
                    .GotoID(lnJournal_hID)
                End With

                Memory.Clear()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
