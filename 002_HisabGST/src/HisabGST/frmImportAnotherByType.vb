' Copies one company database's master lists, and optionally its transactions, into another
' company database on the same SQL Server, each named "hisab" plus a company code. btnSubmit_Click
' checks the two codes and asks for confirmation. It then sets IDENTITY_INSERT off on the target
' tables and runs ImportList, followed by ImportTransaction when the second option is chosen. Both
' import methods build three-part table names from the shared SourceDb and TargetDb fields, send
' each statement through oSQL.Run.NonQuery, and step the progress bar after each table. An
' exception from either method is shown through HisabError and leaves the form open; success
' closes it.
Namespace HisabGST
Public Class frmImportAnotherByType
    ''' <summary>
    ''' Database names are built as "hisab" plus the trimmed company code, so code "001" gives
    ''' "hisab001". btnSubmit_Click, ImportList and SetAllTableIdentityInsertOff set them, and both
    ''' import methods read them.
    ''' </summary>
    Dim SourceDb As String = ""
    Dim TargetDb As String = ""
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        ' Only empty text is caught here; whether non-empty text is acceptable is left to
        ' IsValidCoCode below. Focus moves to the empty box and nothing else runs.
        If Not txtSourceDatabase.Text.ToString.Length > 0 Then
            txtSourceDatabase.Focus()
            Exit Sub
        End If
        If Not txtTargetDatabase.Text.ToString.Length > 0 Then
            txtTargetDatabase.Focus()
            Exit Sub
        End If
        If Not HisabSys.SystemData.Company.Master.IsValidCoCode(txtSourceDatabase.Text.ToString) Then
            MessageBox.Show("Valid company code please for the Source Database.", "Source Database")
            txtSourceDatabase.Focus()
            Exit Sub
        End If
        ' Each failed check names the box it concerns and moves focus there, so the user fixes one
        ' box at a time.
        If Not HisabSys.SystemData.Company.Master.IsValidCoCode(txtTargetDatabase.Text.ToString) Then
            MessageBox.Show("Valid company code please for the Target Database.", "Target Database")
            txtTargetDatabase.Focus()
            Exit Sub
        End If
        ' Rejects equal codes only. For example, source "001" with target "001" is rejected, while
        ' source "0012" with target "01" goes on.
        If String.Equals(txtSourceDatabase.Text.Trim, txtTargetDatabase.Text.Trim, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show("Both code must not be same.", "Source and Target Database")
            txtTargetDatabase.Focus()
            Exit Sub
        End If
        ' The confirmation names both codes and the chosen option. Only a Yes answer starts the
        ' import; any other answer leaves the form as it was.
        If HisabSys.ZENVAREX.Dialogs.Msg.Show(("Source Database of " & txtSourceDatabase.Text.Trim & vbNewLine & "Target Database of " & txtTargetDatabase.Text.Trim & vbNewLine & vbNewLine & "Import : ") + IIf(RadioButton1.Checked, "Lists only", "Lists alogwith transaction data") + vbNewLine + vbNewLine + "Want to proceed ?", "IMPORT LISTS",
                                   HisabSys.oLIB.Msg.eMsgBtns.YesNo, HisabSys.oLIB.Msg.eMsgIcon.Question, HisabSys.oLIB.Msg.eMsgBtnDefault.Button1) = HisabSys.eYesNoANS.Yes Then
            ' The form is disabled for the whole run so its controls can't be used mid-import, and
            ' it is enabled again after the Try, whether the run succeeded or failed.
            Me.Enabled = False
            ' SQL Server allows IDENTITY_INSERT on for only one table per session at a time, so
            ' the target tables are set off before any import turns one on.
            SetAllTableIdentityInsertOff()
            Try
                ' Trimming here means a code typed as " 001 " still gives "hisab001".
                SourceDb = "hisab" & txtSourceDatabase.Text.Trim
                TargetDb = "hisab" & txtTargetDatabase.Text.Trim
                ' RadioButton1 copies lists only. RadioButton2 copies lists first and then
                ' transactions, in that order.
                If RadioButton1.Checked Then
                    ImportList()
                ElseIf RadioButton2.Checked Then
                    ImportList()
                    ImportTransaction()
                End If
                ProgressBarControl1.PerformStep()
                ProgressBarControl1.Update()
                MessageBox.Show("Completed Successfully")
                ' The form closes only on success. After an exception it stays open with both
                ' codes still filled in.
                Me.Close()
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
            Me.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts on the lists-only option so a choice is already checked when Submit is first pressed.
    ''' </summary>
    Private Sub frmImportAnotherByType_Load(sender As Object, e As EventArgs) Handles Me.Load
        RadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Copies the master lists in the order below. Keyed tables skip rows whose key already exists
    ''' in the target, so running it again adds only the missing rows. Any exception stops the
    ''' remaining steps and goes on to the caller, which shows it in place of the success message.
    ''' </summary>
    Private Sub ImportList()
        Try
            ' Recomputed from the text boxes, so this method uses the current codes on its own.
            SourceDb = "hisab" & txtSourceDatabase.Text.Trim
            TargetDb = "hisab" & txtTargetDatabase.Text.Trim
            ' Each keyed copy turns IDENTITY_INSERT on, inserts, and turns it off within one
            ' batch, so source hID values are kept. A source row with hID 7 goes in as hID 7,
            ' unless the target already has hID 7, in which case it is skipped. This keeps ids
            ' held in other columns, such as underGroupID, pointing at the same rows.
            HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ListGroup on INSERT into " & TargetDb & ".dbo.ListGroup (hID,underGroupID,PrimaryLavelID,nm,is_inactive,isReadonly,create_user,createTime,edit_user,editTime) select hID,underGroupID,PrimaryLavelID,nm,is_inactive,isReadonly,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.ListGroup where " & SourceDb & ".dbo.ListGroup.hID not in (select hID from " & TargetDb & ".dbo.ListGroup) set identity_insert " & TargetDb & ".dbo.ListGroup off", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ListMaster on INSERT into " & TargetDb & ".dbo.ListMaster (hID,underGroupID,nm,listValue,is_inactive,isReadonly,create_user,createTime,edit_user,editTime) select hID,underGroupID,nm,listValue,is_inactive,isReadonly,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.ListMaster where " & SourceDb & ".dbo.ListMaster.hID not in (select hID from " & TargetDb & ".dbo.ListMaster) set identity_insert " & TargetDb & ".dbo.ListMaster off", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.acclist on INSERT into " & TargetDb & ".dbo.acclist (hID,nm,accAlias,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID,isReadonly,is_inactive,create_user,createTime,edit_user,editTime) select hID,nm,accAlias,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID,isReadonly,is_inactive,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.acclist where " & SourceDb & ".dbo.acclist.hID not in (select hID from " & TargetDb & ".dbo.acclist) set identity_insert " & TargetDb & ".dbo.acclist off", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' accDetails is copied without identity insert and is matched on accID. A source row
            ' whose accID already exists in the target is left out, and the target's row stays as
            ' it was.
            HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.accDetails (accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,ID1,ID2,ID3,ID4,ID5,N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user,createTime,edit_user,editTime) select accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,ID1,ID2,ID3,ID4,ID5,N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.accDetails where " & SourceDb & ".dbo.accDetails.accID not in (select accID from " & TargetDb & ".dbo.accDetails)", HisabSys.eConnString.MasterBusiness, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.Units on INSERT into " & TargetDb & ".dbo.Units ([hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit],[is_inactive],[create_user],[CreateTime],[edit_user],[EditTime]) select [hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit],[is_inactive],[create_user],[CreateTime],[edit_user],[EditTime] from " & SourceDb & ".dbo.Units where " & SourceDb & ".dbo.Units.hID not in (select hID from " & TargetDb & ".dbo.Units) set identity_insert " & TargetDb & ".dbo.Units off", HisabSys.eConnString.MasterBusiness, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            ' chkItems gates items, ItemDetails and CompositeItems; Units above is copied either
            ' way.
            If chkItems.Checked Then
                HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.items on INSERT into " & TargetDb & ".dbo.items ([hID],[itemcode],[nm],[itemAlias],[underGroupID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],[nccd],[cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime]) select [hID],[itemcode],[nm],[itemAlias],[underGroupID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],[nccd],[cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime] from " & SourceDb & ".dbo.items where " & SourceDb & ".dbo.items.hID not in (select hID from " & TargetDb & ".dbo.items) set identity_insert " & TargetDb & ".dbo.items off", HisabSys.eConnString.MasterBusiness, -100)
            End If
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            If chkItems.Checked Then
                ' ItemDetails is matched on itemID, so an item that already has details in the
                ' target keeps them.
                HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.ItemDetails ([itemID],[create_user],[createTime],[edit_user],[editTime],[LastPurchaseRate],[LastTradeRate],[LastMRP],[LastIdisPer],[LastExcise],[LastIssue],[LastReceive],[ABC_Cat],[HML_Cat],[VED_Cat],[Catg],[Rank_Val],[Ranking],[Cum_VAL],[Cum_Per],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[N1],[N2],[N3],[N4],[N5],[N6],[N7],[N8],[N9],[N10],[id1],[id2],[id3],[id4],[id5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5]) select [itemID],[create_user],[createTime],[edit_user],[editTime],[LastPurchaseRate],[LastTradeRate],[LastMRP],[LastIdisPer],[LastExcise],[LastIssue],[LastReceive],[ABC_Cat],[HML_Cat],[VED_Cat],[Catg],[Rank_Val],[Ranking],[Cum_VAL],[Cum_Per],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[N1],[N2],[N3],[N4],[N5],[N6],[N7],[N8],[N9],[N10],[id1],[id2],[id3],[id4],[id5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5] from " & SourceDb & ".dbo.ItemDetails where " & SourceDb & ".dbo.ItemDetails.itemID not in (select itemID from " & TargetDb & ".dbo.ItemDetails)", HisabSys.eConnString.MasterBusiness, -100)
            End If
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' GeneralOptions is replaced rather than merged: all target rows are deleted and every
            ' source row is inserted. Because SELECT * is used with no column list, columns are
            ' matched by position.
            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.GeneralOptions", HisabSys.eConnString.MasterBusiness, -100)
            HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT INTO " & TargetDb & ".dbo.GeneralOptions SELECT * FROM " & SourceDb & ".dbo.GeneralOptions", HisabSys.eConnString.MasterBusiness, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' The three discount tables are cleared in the target on every run. Their source rows
            ' are copied in only when chkDiscountChart is checked, so leaving it unchecked leaves
            ' them empty.
            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.item_discount", HisabSys.eConnString.MasterBusiness, -100)
            If chkDiscountChart.Checked Then
                HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.item_discount SELECT * FROM " & SourceDb & ".dbo.item_discount", HisabSys.eConnString.MasterBusiness, 1000)
            End If
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.mfg_discount", HisabSys.eConnString.MasterBusiness, -100)
            If chkDiscountChart.Checked Then
                HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.mfg_discount SELECT * FROM " & SourceDb & ".dbo.mfg_discount", HisabSys.eConnString.MasterBusiness, 10000)
            End If
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.trade_discount", HisabSys.eConnString.MasterBusiness, -100)
            If chkDiscountChart.Checked Then
                HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.trade_discount SELECT * FROM " & SourceDb & ".dbo.trade_discount", HisabSys.eConnString.MasterBusiness, -100)
            End If
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            If chkItems.Checked Then
                ' CompositeItems follows the same hID pattern. Its progress step sits inside the
                ' If, so with chkItems unchecked the bar advances one step fewer.
                HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.CompositeItems on INSERT into " & TargetDb & ".dbo.CompositeItems ([hID],[MasterItemHID],[ChildItemHID],[qty]) select [hID],[MasterItemHID],[ChildItemHID],[qty] from " & SourceDb & ".dbo.CompositeItems where " & SourceDb & ".dbo.CompositeItems.hID not in (select hID from " & TargetDb & ".dbo.CompositeItems) set identity_insert " & TargetDb & ".dbo.CompositeItems off", HisabSys.eConnString.MasterBusiness, -100)
                ProgressBarControl1.PerformStep()
                ProgressBarControl1.Update()
            End If

            ' SupplierWiseMfg has no existence filter, unlike the keyed tables above, so every
            ' source row is inserted on each run.
            HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.SupplierWiseMfg ([vendorID],[MfgID],[VendorName],[MfgName]) select [vendorID],[MfgID],[VendorName],[MfgName] from " & SourceDb & ".dbo.SupplierWiseMfg", HisabSys.eConnString.MasterBusiness, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' The pruning below runs after all the copies and deletes straight from the target. It
            ' therefore also removes matching rows that were in the target before the import.
            If Not chkDiscountChart.Checked Then
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.item_discount", HisabSys.eConnString.MasterBusiness, -100)
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.mfg_discount", HisabSys.eConnString.MasterBusiness, -100)
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.trade_discount", HisabSys.eConnString.MasterBusiness, -100)
            End If
            If Not chkRoute.Checked Then
                ' With chkRoute unchecked, ListMaster rows with underGroupID 2 are removed only
                ' when hID is above 100, so hID 100 stays and hID 101 goes. The deletes below use
                ' the same hID>100 bound.
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.ListMaster WHERE underGroupID=2 and hID>100 ", HisabSys.eConnString.MasterBusiness, -100)
            End If
            If Not chkCustomer.Checked Then
                ' With chkCustomer unchecked, acclist rows with PrimaryLavelID 35 and hID above
                ' 100 are removed.
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.acclist WHERE PrimaryLavelID=35 AND hID>100", HisabSys.eConnString.MasterBusiness, -100)
            End If
            If Not chkMFG.Checked Then
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.ListMaster WHERE underGroupID=3 AND hID>100", HisabSys.eConnString.MasterBusiness, -100)
            End If
            If Not chkSupplier.Checked Then
                ' Unchecking chkSupplier also empties SupplierWiseMfg entirely, including the rows
                ' copied above.
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.acclist WHERE PrimaryLavelID=36 AND hID>100", HisabSys.eConnString.MasterBusiness, -100)
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.SupplierWiseMfg", HisabSys.eConnString.MasterBusiness, -100)
            End If
            If Not chkAccHead.Checked Then
                ' Removes acclist rows with hID above 100 whose PrimaryLavelID is none of 36, 35
                ' or 20. Rows with 35 and 36 are left to the customer and supplier checkboxes
                ' above.
                HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.acclist WHERE PrimaryLavelID<>36 AND PrimaryLavelID<>35 AND PrimaryLavelID<>20 AND hID>100", HisabSys.eConnString.MasterBusiness, -100)
            End If
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace, so
            ' btnSubmit_Click reports it and skips the success message.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies journals and their details, then item lines and their details, then replaces the
    ''' voucher serial, previous-company and company tables in the target. It relies on SourceDb and
    ''' TargetDb already being set by its caller. Each detail table is copied after its parent so
    ''' that its filter sees the parent rows just inserted.
    ''' </summary>
    Private Sub ImportTransaction()
        Try
            ' journal is copied with its source hID under identity insert, so running again skips
            ' journals already in the target.
            HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.journal on INSERT into " & TargetDb & ".dbo.journal ([hID],[journalGUID],[journal_dt],[voucher_no],[voucher_id],[EntryType],[journal_remarks],[DrAccID],[CrAccID],[dr_amt],[dr_side],[entryScreen],[is_memo],[isprinted],[create_user],[createTime],[edit_user],[editTime]) SELECT [hID],[journalGUID],[journal_dt],[voucher_no],[voucher_id],[EntryType],[journal_remarks],[DrAccID],[CrAccID],[dr_amt],[dr_side],[entryScreen],[is_memo],[isprinted],[create_user],[createTime],[edit_user],[editTime] from " & SourceDb & ".dbo.journal WHERE " & SourceDb & ".dbo.journal.hID not in (select hID from " & TargetDb & ".dbo.journal) set identity_insert " & TargetDb & ".dbo.journal off", HisabSys.eConnString.MasterBusiness, 1000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' This runs after the journal copy because its filter reads the target journal table.
            ' Rows whose JournalID already appears in the target journalDetails are skipped.
            HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.journalDetails ([JournalID],[journalGUID],[create_user],[createTime],[edit_user],[editTime],[EffectDate],[EffectReferance],[AddDescription],[AddAmt],[LessDescription],[LessAmt],[RoundOffAmt],[GrossAmt],[AdjDescription],[AdjAmt],[AdjReferance],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[T11],[T12],[T13],[T14],[T15],[id1],[id2],[id3],[id4],[id5],[N1],[N2],[N3],[N4],[N5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5]) SELECT [JournalID],[journalGUID],[create_user],[createTime],[edit_user],[editTime],[EffectDate],[EffectReferance],[AddDescription],[AddAmt],[LessDescription],[LessAmt],[RoundOffAmt],[GrossAmt],[AdjDescription],[AdjAmt],[AdjReferance],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[T11],[T12],[T13],[T14],[T15],[id1],[id2],[id3],[id4],[id5],[N1],[N2],[N3],[N4],[N5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5] from " & SourceDb & ".dbo.journalDetails WHERE " & SourceDb & ".dbo.journalDetails.JournalID in (select JournalID from " & TargetDb & ".dbo.journal) AND " & SourceDb & ".dbo.journalDetails.JournalID not in (select JournalID from " & TargetDb & ".dbo.journalDetails)", HisabSys.eConnString.MasterBusiness, 1000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' ItemTran keeps source hID values, so the ItranDetails copy below can match on them.
            HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ItemTran on INSERT into " & TargetDb & ".dbo.ItemTran ([hID],[JournalID],[journalGUID],[ItemID],[barcodeID],[batch],[mybatch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID],[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall],[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxAmt],[NCCDPercent],[NCCDAmt],[CessPercent],[CessAmt],[cst_rt],[gross_amt],[TradeRate],[NetTradeRate],[NetRate],[PrevRate],[TaxableAmt],[NetAmt],[dr_side],[is_memo],[create_user],[createTime],[edit_user],[editTime],[remarks],[referance],[isvalid],[binID],[itemtype],[Excise],[EDamt]) SELECT [hID],[JournalID],[journalGUID],[ItemID],[barcodeID],[batch],[mybatch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID],[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall],[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxAmt],[NCCDPercent],[NCCDAmt],[CessPercent],[CessAmt],[cst_rt],[gross_amt],[TradeRate],[NetTradeRate],[NetRate],[PrevRate],[TaxableAmt],[NetAmt],[dr_side],[is_memo],[create_user],[createTime],[edit_user],[editTime],[remarks],[referance],[isvalid],[binID],[itemtype],[Excise],[EDamt] from " & SourceDb & ".dbo.ItemTran WHERE " & SourceDb & ".dbo.ItemTran.hID not in (select hID from " & TargetDb & ".dbo.ItemTran) set identity_insert " & TargetDb & ".dbo.ItemTran off", HisabSys.eConnString.MasterBusiness, 1000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' An ItemTran detail is copied only when its ItranID matches an hID in the target
            ' ItemTran, which was filled just above, and is not already in the target
            ' ItranDetails.
            HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.ItranDetails ([ItranID],[JournalID],[journalGUID],[PurchaseInvoice],[PurchaseDate],[brforegst],[vendorid],[create_user],[createTime],[edit_user],[editTime]) SELECT [ItranID],[JournalID],[journalGUID],[PurchaseInvoice],[PurchaseDate],[brforegst],[vendorid],[create_user],[createTime],[edit_user],[editTime] from " & SourceDb & ".dbo.ItranDetails WHERE " & SourceDb & ".dbo.ItranDetails.ItranID in (select hID from " & TargetDb & ".dbo.ItemTran) and " & SourceDb & ".dbo.ItranDetails.ItranID not in (select ItranID from " & TargetDb & ".dbo.ItranDetails)", HisabSys.eConnString.MasterBusiness, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()


            ' VoucherSerial and PreviousCompany are replaced wholesale from the source, by
            ' position, since SELECT * is used.
            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.VoucherSerial", HisabSys.eConnString.MasterBusiness, -100)
            HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT INTO " & TargetDb & ".dbo.VoucherSerial SELECT * FROM " & SourceDb & ".dbo.VoucherSerial", HisabSys.eConnString.MasterBusiness, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.PreviousCompany", HisabSys.eConnString.MasterBusiness, -100)
            HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT INTO " & TargetDb & ".dbo.PreviousCompany SELECT * FROM " & SourceDb & ".dbo.PreviousCompany", HisabSys.eConnString.MasterBusiness, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' The company table is replaced from the source, then co_code is overwritten with the
            ' target code so the copied row names the target. With source 001 and target 002, the
            ' row arrives carrying 001 and is changed to 002. The code text passes through ToSave
            ' before it is placed in the SQL.
            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.company", HisabSys.eConnString.MasterBusiness, -100)
            HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.company SELECT * FROM " & SourceDb & ".dbo.company", HisabSys.eConnString.MasterBusiness, -100)
            HisabSys.DataMaster.oSQL.Run.NonQuery("update " & TargetDb & ".dbo.company set co_code = " & HisabSys.oLIB.Strings.ToSave(txtTargetDatabase.Text.Trim), HisabSys.eConnString.MasterBusiness, -100)
            ' This must follow the co_code update, because it joins master.dbo.company to the
            ' target's company table on co_code. With target 002, the master row for 002 takes the
            ' name, address, registration, dates and pwd copied from the source company. Master
            ' rows without a matching co_code are left unchanged.
            HisabSys.DataMaster.oSQL.Run.NonQuery("update master.dbo.company set co_nm=table2.co_nm,add1=table2.add1,add2=table2.add2,
                        add3=table2.add3,add4=table2.add4,dl_no=table2.dl_no,dl_dt=table2.dl_dt,
                        open_dt=table2.open_dt,close_dt=table2.close_dt,reg_no=table2.reg_no,
                        reg_dt=table2.reg_dt,tin=table2.tin,tin_dt=table2.tin_dt,pwd=table2.pwd
                        from master.dbo.company join " & TargetDb & ".dbo.company as table2
                        on master.dbo.company.co_code=table2.co_code", -100)

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets TargetDb itself because btnSubmit_Click calls it before assigning that field. It turns
    ''' IDENTITY_INSERT off on seven target tables, one statement each.
    ''' </summary>
    Private Sub SetAllTableIdentityInsertOff()
        TargetDb = "hisab" & txtTargetDatabase.Text.Trim
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.acclist off", -100)
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.items off", -100)
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ItemTran off", -100)
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.journal off", -100)
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ListGroup off", -100)
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ListMaster off", -100)

        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.Units off", -100)

    End Sub


    ''' <summary>
    ''' Shows frmWaitWind modally. ShowDialog returns only when that window closes, after which it
    ''' is disposed and this form is brought back to the front. Errors are reported through
    ''' HisabError rather than passed to the caller.
    ''' </summary>
    Private Sub WaitWindow()
        Try
            Dim oWaitWind As New frmWaitWind
            oWaitWind.ShowDialog()
            oWaitWind.Dispose()
            Me.Activate()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
