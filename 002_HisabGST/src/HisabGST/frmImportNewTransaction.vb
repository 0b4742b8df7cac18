' Copies master lists and newer transactions from one company database into another on the same
' SQL Server, after a passcode, two valid company codes and a confirmation. btnSubmit_Click builds
' both database names into the SourceDb and TargetDb fields, records the target's current highest
' journal and ItemTran ids, then runs ImportList and ImportTransaction in that order. Each import
' is a single INSERT…SELECT across the two databases using three-part names. Rows keep their
' source ids through IDENTITY_INSERT, so references between the copied tables still line up in the
' target.
Imports System.Data
Imports HisabSys
Imports System.Data.SqlClient
Imports HisabSys.oLIB.Common
Imports HisabSys.oLIB.Csql
Namespace HisabGST
''' <summary>
''' Form that drives the import. SourceDb and TargetDb are the only state shared between its
''' methods, and the progress bar is stepped once after each table copy.
''' </summary>
Public Class frmImportNewTransaction
    ''' <summary>
    ''' Full source database name, "hisab" plus the trimmed code. It is set in btnSubmit_Click
    ''' before ImportList or ImportTransaction reads it.
    ''' </summary>
    Dim SourceDb As String = ""
    ''' <summary>
    ''' Full target database name. SetAllTableIdentityInsertOff assigns it first, then
    ''' btnSubmit_Click assigns it again.
    ''' </summary>
    Dim TargetDb As String = ""
    ''' <summary>
    ''' Validates input, asks for confirmation, then runs the whole import. Every failed check shows
    ''' a message or moves focus and returns before any database work.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        ' The entered passcode must match this fixed literal exactly, case included.
        If TxtPassCode.Text <> "PASSCODE" Then
            MessageBox.Show("Passcode not match")
            Return
        End If
        If Not txtSourceDatabase.Text.ToString.Length > 0 Then
            txtSourceDatabase.Focus()
            Return
        End If

        If Not txtTargetDatabase.Text.ToString.Length > 0 Then
            txtTargetDatabase.Focus()
            Return
        End If

        ' Both codes must pass the company master check before any database name is built from
        ' them.
        If Not SystemData.Company.Master.IsValidCoCode(txtSourceDatabase.Text.ToString()) Then
            MessageBox.Show("Valid company code please for the Source Database.", "Source Database")
            txtSourceDatabase.Focus()
            Return
        End If
        If Not SystemData.Company.Master.IsValidCoCode(txtTargetDatabase.Text.ToString()) Then
            MessageBox.Show("Valid company code please for the Target Database.", "Target Database")
            txtTargetDatabase.Focus()
            Return
        End If
        ' Comparison is trimmed and case-insensitive, so "a01" and " A01" count as the same
        ' company and are rejected.
        If String.Equals(txtSourceDatabase.Text.Trim, txtTargetDatabase.Text.Trim, StringComparison.OrdinalIgnoreCase) Then
            MessageBox.Show("Both code must not be same.", "Source and Target Database")
            txtTargetDatabase.Focus()
            Return
        End If

        ' Button2 is the default, so pressing Enter answers No and cancels the import.
        If ZENVAREX.Dialogs.Msg.Show("Source Database of " + txtSourceDatabase.Text.Trim + vbNewLine _
                                + "Target Database of " + txtTargetDatabase.Text.Trim + vbNewLine + vbNewLine _
                                + "Import : New Transaction" + vbNewLine + vbNewLine _
                                + "Want to proceed ?", "IMPORT LISTS", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2) <> eYesNoANS.Yes Then
            Return
        End If

        ' Disabling the form keeps the user from starting a second import or editing the codes
        ' while the statements run.
        Me.Enabled = False

        ' This must run before the Try. It clears any IDENTITY_INSERT left on for the target
        ' tables, because the imports below switch it on table by table.
        SetAllTableIdentityInsertOff()

        Try

            ' A code of 001 gives hisab001, and tables are then addressed as hisab001.dbo.journal.
            SourceDb = "hisab" + txtSourceDatabase.Text.Trim()
            TargetDb = "hisab" + txtTargetDatabase.Text.Trim()

            ' These are the target's highest ids before anything is copied. ImportTransaction
            ' recomputes the same maxima inside its own SQL, so these values are only displayed.
            Dim JournalID As Int32 = DataMaster.oSQL.Run.GetValue("SELECT MAX(hID) FROM " + TargetDb + ".dbo.journal", eConnString.MasterBusiness)
            Dim ItemtranID As Int32 = DataMaster.oSQL.Run.GetValue("SELECT MAX(hID) FROM " + TargetDb + ".dbo.ItemTran", eConnString.MasterBusiness)

            TxtBoxNumJournal.Text = JournalID
            TxtBoxNumItemtran.Text = ItemtranID

            ' Refresh lets the two id boxes paint while the form is disabled and the long
            ' statements run.
            Me.Refresh()

            ' Lists run before transactions, so journal and ItemTran rows arrive after the
            ' accounts, items and units whose ids they carry.
            ImportList()
            ImportTransaction()

            ' This final step comes after both imports. Together with the steps inside them, the
            ' bar steps thirteen times in all.
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            MessageBox.Show("Completed Successfully")

            Me.Close()
        Catch ex As System.Exception
            ' Only exceptions raised here are shown by this handler. ImportList and
            ' ImportTransaction catch and show their own errors, and control then returns here.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try

        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Copies list and master tables, adding only rows whose key is missing in the target. Running
    ''' it again therefore adds nothing new. Header tables come before their detail tables, so
    ''' acclist precedes accDetails and items precede ItemDetails.
    ''' </summary>
    Private Sub ImportList()
        Try
            ' IDENTITY_INSERT is switched on, used and switched off within one batch, keeping the
            ' source hID. Example: the target holds hIDs 1–40 and the source holds 1–45, so only
            ' 41–45 are inserted. A hID the target already has is never overwritten, even if its
            ' contents differ.
            DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ListGroup on " +
                                "INSERT into " + TargetDb + ".dbo.ListGroup (hID,underGroupID,PrimaryLavelID,nm,is_inactive,isReadonly,create_user,createTime,edit_user,editTime) " +
                                    "select hID,underGroupID,PrimaryLavelID,nm,is_inactive,isReadonly,create_user,createTime,edit_user," +
                                    "editTime from " + SourceDb + ".dbo.ListGroup " +
                                    "where " + SourceDb + ".dbo.ListGroup.hID not in (select hID from " + TargetDb + ".dbo.ListGroup) " +
                                    "set identity_insert " + TargetDb + ".dbo.ListGroup off", -100)

            ' Each table copy advances the bar by one step. ImportList accounts for seven steps.
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Uses the same pattern as ListGroup. SQL Server allows IDENTITY_INSERT ON for only
            ' one table at a time, so the OFF at the end of the previous batch matters before this
            ' ON.
            DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ListMaster on " +
                                "INSERT into " + TargetDb + ".dbo.ListMaster (hID,underGroupID,nm,listValue,is_inactive,isReadonly,create_user,createTime,edit_user,editTime) " +
                                    "select hID,underGroupID,nm,listValue,is_inactive,isReadonly,create_user,createTime,edit_user," +
                                "editTime from " + SourceDb + ".dbo.ListMaster " +
                                    "where " + SourceDb + ".dbo.ListMaster.hID not in (select hID from " + TargetDb + ".dbo.ListMaster) " +
                                    "set identity_insert " + TargetDb + ".dbo.ListMaster off", -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Accounts keep their source hID, so accDetails.accID and the journal's DrAccID and
            ' CrAccID values copied later still point to the same accounts.
            DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.acclist on " +
                                "INSERT into " + TargetDb + ".dbo.acclist (hID,nm,accAlias,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger," +
                                    "PrimaryLavelID,isReadonly,is_inactive,create_user,createTime,edit_user,editTime) " +
                                    "select hID,nm,accAlias,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID,isReadonly,is_inactive,create_user,createTime,edit_user," +
                                    "editTime from " + SourceDb + ".dbo.acclist " +
                                    "where " + SourceDb + ".dbo.acclist.hID not in (select hID from " + TargetDb + ".dbo.acclist) " +
                                    "set identity_insert " + TargetDb + ".dbo.acclist off", -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' accDetails has no identity column in this statement and is matched on accID. Any
            ' account lacking a details row in the target gets the source's row, including
            ' accounts that already existed there.
            DataMaster.oSQL.Run.NonQuery("INSERT into " + TargetDb + ".dbo.accDetails " +
                                "(accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,ID1,ID2,ID3,ID4,ID5" +
                                             ",N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user,createTime,edit_user,editTime) " +
                                    "select accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,ID1,ID2,ID3,ID4,ID5" +
                                             ",N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user,createTime,edit_user,editTime from " + SourceDb + ".dbo.accDetails " +
                                     "where " + SourceDb + ".dbo.accDetails.accID not in (select accID from " + TargetDb + ".dbo.accDetails)", eConnString.MasterBusiness, -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Units are copied before items, and each keeps its source hID.
            DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.Units on " +
                                "INSERT into " + TargetDb + ".dbo.Units ([hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit],[is_inactive],[create_user],[CreateTime],[edit_user],[EditTime]) " +
                                    "select [hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit],[is_inactive],[create_user],[CreateTime],[edit_user],[EditTime] from " + SourceDb + ".dbo.Units " +
                                    "where " + SourceDb + ".dbo.Units.hID not in (select hID from " + TargetDb + ".dbo.Units) " +
                                    "set identity_insert " + TargetDb + ".dbo.Units off", eConnString.MasterBusiness, -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Items keep their source hID, so ItemDetails.itemID and the ItemTran.ItemID values
            ' copied later match.
            DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.items on " +
                                "INSERT into " + TargetDb + ".dbo.items ([hID],[itemcode],[nm],[itemAlias],[underGroupID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],[nccd],[cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime]) " +
                                    "select [hID],[itemcode],[nm],[itemAlias],[underGroupID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],[nccd],[cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime] from " + SourceDb + ".dbo.items " +
                                    "where " + SourceDb + ".dbo.items.hID not in (select hID from " + TargetDb + ".dbo.items) " +
                                    "set identity_insert " + TargetDb + ".dbo.items off", eConnString.MasterBusiness, -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' This is matched on itemID like accDetails. An item whose details row already exists
            ' in the target keeps its target values.
            DataMaster.oSQL.Run.NonQuery("INSERT into " + TargetDb + ".dbo.ItemDetails ([itemID],[create_user],[createTime],[edit_user],[editTime],[LastPurchaseRate],[LastTradeRate],[LastMRP],[LastIdisPer],[LastExcise],[LastIssue],[LastReceive]," +
                                             "[ABC_Cat],[HML_Cat],[VED_Cat],[Catg],[Rank_Val],[Ranking],[Cum_VAL],[Cum_Per]," +
                                                                "[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10]," +
                                                                "[N1],[N2],[N3],[N4],[N5],[N6],[N7],[N8],[N9],[N10]," +
                                                                "[id1],[id2],[id3],[id4],[id5],[D1],[D2],[D3],[D4],[D5]," +
                                                                "[YN1],[YN2],[YN3],[YN4],[YN5]) " +
                                    "select [itemID],[create_user],[createTime],[edit_user],[editTime],[LastPurchaseRate],[LastTradeRate],[LastMRP],[LastIdisPer],[LastExcise],[LastIssue],[LastReceive]," +
                                             "[ABC_Cat],[HML_Cat],[VED_Cat],[Catg],[Rank_Val],[Ranking],[Cum_VAL],[Cum_Per]," +
                                                                "[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10]," +
                                                                "[N1],[N2],[N3],[N4],[N5],[N6],[N7],[N8],[N9],[N10]," +
                                                                "[id1],[id2],[id3],[id4],[id5],[D1],[D2],[D3],[D4],[D5]," +
                                                                "[YN1],[YN2],[YN3],[YN4],[YN5] from " + SourceDb + ".dbo.ItemDetails " +
                                    "where " + SourceDb + ".dbo.ItemDetails.itemID not in (select itemID from " + TargetDb + ".dbo.ItemDetails)", eConnString.MasterBusiness, -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

        Catch ex As System.Exception
            ' A failure is shown here and ImportList returns normally. btnSubmit_Click then still
            ' runs ImportTransaction.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies transactions newer than the target's latest, then replaces the voucher numbering.
    ''' Each filter evaluates MAX(hID) on the target when its statement runs, so every detail
    ''' statement must come before the copy of its header table.
    ''' </summary>
    Private Sub ImportTransaction()
        Try
            ' The details go first: they take the rows above the target's highest journal hID before its copy.
            DataMaster.oSQL.Run.NonQuery("INSERT into " + TargetDb + ".dbo.journalDetails " +
                                            "([JournalID],[journalGUID],[create_user],[createTime],[edit_user],[editTime],[EffectDate],[EffectReferance]," +
                                            "[AddDescription],[AddAmt]," +
                                            "[LessDescription],[LessAmt]," +
                                            "[RoundOffAmt],[GrossAmt]," +
                                            "[AdjDescription],[AdjAmt]," +
                                            "[AdjReferance]," +
                                             "[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10]," +
                                            "[T11],[T12],[T13],[T14],[T15]," +
                                             "[id1],[id2],[id3],[id4],[id5]," +
                                             "[N1],[N2],[N3],[N4],[N5]," +
                                             "[D1],[D2],[D3],[D4],[D5]," +
                                             "[YN1],[YN2],[YN3],[YN4],[YN5]) " +
                                            "SELECT [JournalID],[journalGUID],[create_user],[createTime],[edit_user],[editTime],[EffectDate],[EffectReferance]," +
                                            "[AddDescription],[AddAmt]," +
                                            "[LessDescription],[LessAmt]," +
                                            "[RoundOffAmt],[GrossAmt]," +
                                            "[AdjDescription],[AdjAmt]," +
                                            "[AdjReferance]," +
                                             "[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10]," +
                                            "[T11],[T12],[T13],[T14],[T15]," +
                                             "[id1],[id2],[id3],[id4],[id5]," +
                                             "[N1],[N2],[N3],[N4],[N5]," +
                                             "[D1],[D2],[D3],[D4],[D5]," +
                                             "[YN1],[YN2],[YN3],[YN4],[YN5] from " + SourceDb + ".dbo.journalDetails" +
                                            " WHERE " + SourceDb + ".dbo.journalDetails.JournalID > (select MAX(hID) from " + TargetDb + ".dbo.journal)" +
                                            " AND " + SourceDb + ".dbo.journalDetails.JournalID not in (select JournalID from " + TargetDb + ".dbo.journalDetails)", eConnString.MasterBusiness, 1000)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Example: the target journal ends at hID 500 and the source at 520, so hIDs 501–520
            ' are inserted with their original ids. Once this statement runs, the target maximum
            ' is 520.
            DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.journal on " +
                                    "INSERT into " + TargetDb + ".dbo.journal ([hID],[journalGUID],[journal_dt],[voucher_no],[voucher_id],[EntryType],[journal_remarks],[DrAccID]," +
                                            "[CrAccID],[dr_amt],[dr_side],[entryScreen],[is_memo]," +
                                            "[isprinted],[create_user],[createTime],[edit_user],[editTime]) " +
                                            "SELECT [hID],[journalGUID],[journal_dt],[voucher_no],[voucher_id],[EntryType],[journal_remarks],[DrAccID]," +
                                            "[CrAccID],[dr_amt],[dr_side],[entryScreen],[is_memo]," +
                                            "[isprinted],[create_user],[createTime],[edit_user],[editTime] from " + SourceDb + ".dbo.journal " +
                                                        "WHERE " + SourceDb + ".dbo.journal.hID > (select MAX(hID) from " + TargetDb + ".dbo.journal)" +
                                            " set identity_insert " + TargetDb + ".dbo.journal off", eConnString.MasterBusiness, 1000)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' This follows the same rule as journalDetails, but against ItemTran. If the target's
            ' ItemTran ends at 900, details for ItranID 901 and above are taken before ItemTran is
            ' extended. Running it after the ItemTran copy would match nothing.
            DataMaster.oSQL.Run.NonQuery("INSERT into " + TargetDb + ".dbo.ItranDetails ([ItranID],[JournalID],[journalGUID],[PurchaseInvoice],[PurchaseDate]," +
                                            "[brforegst]," +
                                            "[vendorid]," +
                                            "[create_user],[createTime],[edit_user],[editTime]) " +
                                            "SELECT [ItranID],[JournalID],[journalGUID],[PurchaseInvoice],[PurchaseDate]," +
                                            "[brforegst]," +
                                            "[vendorid]," +
                                            "[create_user],[createTime],[edit_user],[editTime] from " + SourceDb + ".dbo.ItranDetails " +
                                                  "WHERE " + SourceDb + ".dbo.ItranDetails.ItranID > (select MAX(hID) from " + TargetDb + ".dbo.ItemTran) and " + SourceDb + ".dbo.ItranDetails.ItranID not in (select ItranID from " + TargetDb + ".dbo.ItranDetails)", eConnString.MasterBusiness, -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' This copies source ItemTran rows above the target's current highest hID, keeping the
            ' hID so ItranDetails.ItranID still matches.
            DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ItemTran on " +
                                            "INSERT into " + TargetDb + ".dbo.ItemTran ([hID],[JournalID],[journalGUID],[ItemID],[barcodeID]," +
                                            "[batch],[mybatch],[expdt]," +
                                            "[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID]," +
                                            "[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall]," +
                                            "[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt]," +
                                            "[TaxID]," +
                                            "[TaxAfterDisc]," +
                                            "[TaxonFree]," +
                                            "[TaxPercent]," +
                                            "[TaxAmt]," +
                                            "[NCCDPercent]," +
                                            "[NCCDAmt]," +
                                            "[CessPercent]," +
                                            "[CessAmt]," +
                                            "[cst_rt]," +
                                            "[gross_amt]," +
                                            "[TradeRate]," +
                                            "[NetTradeRate]," +
                                            "[NetRate]," +
                                            "[PrevRate]," +
                                            "[TaxableAmt],[NetAmt],[dr_side],[is_memo],[create_user],[createTime],[edit_user],[editTime],[remarks],[referance],[isvalid]," +
                                            "[binID],[itemtype],[Excise],[EDamt]) " +
                                            "SELECT [hID],[JournalID],[journalGUID],[ItemID],[barcodeID]," +
                                            "[batch],[mybatch],[expdt]," +
                                            "[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID]," +
                                            "[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall]," +
                                            "[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt]," +
                                            "[TaxID]," +
                                            "[TaxAfterDisc]," +
                                            "[TaxonFree]," +
                                            "[TaxPercent]," +
                                            "[TaxAmt]," +
                                            "[NCCDPercent]," +
                                            "[NCCDAmt]," +
                                            "[CessPercent]," +
                                            "[CessAmt]," +
                                            "[cst_rt]," +
                                            "[gross_amt]," +
                                            "[TradeRate]," +
                                            "[NetTradeRate]," +
                                            "[NetRate]," +
                                            "[PrevRate]," +
                                            "[TaxableAmt],[NetAmt],[dr_side],[is_memo],[create_user],[createTime],[edit_user],[editTime],[remarks],[referance],[isvalid]," +
                                            "[binID],[itemtype],[Excise],[EDamt] from " + SourceDb + ".dbo.ItemTran " +
                                                  "WHERE " + SourceDb + ".dbo.ItemTran.hID > (select MAX(hID) from " + TargetDb + ".dbo.ItemTran)" +
                                            " set identity_insert " + TargetDb + ".dbo.ItemTran off", eConnString.MasterBusiness, 1000)

            ' ImportTransaction accounts for five steps.
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' VoucherSerial is not merged. The target's rows are all deleted, then replaced with
            ' the source's.
            DataMaster.oSQL.Run.NonQuery("DELETE FROM " + TargetDb + ".dbo.VoucherSerial", eConnString.MasterBusiness, -100)
            ' SELECT * with no column list requires the two VoucherSerial tables to have the same
            ' columns in the same order.
            DataMaster.oSQL.Run.NonQuery("INSERT INTO " + TargetDb + ".dbo.VoucherSerial SELECT * FROM " + SourceDb + ".dbo.VoucherSerial", eConnString.MasterBusiness, -100)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
        Catch ex As System.Exception
            ' The error is shown and the method returns, so btnSubmit_Click goes on to report
            ' completion.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Issues OFF for each of the seven tables that the imports switch on. Because only one table
    ''' per session may have IDENTITY_INSERT on, a table left on would make the next ON statement
    ''' fail.
    ''' </summary>
    Private Sub SetAllTableIdentityInsertOff()
        ' The Try in btnSubmit_Click has not yet set TargetDb when this runs, so the name is built
        ' here from the textbox.
        TargetDb = "hisab" + txtTargetDatabase.Text.Trim()
        DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.acclist off", -100)
        DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.items off", -100)
        DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ItemTran off", -100)
        DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.journal off", -100)
        DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ListGroup off", -100)
        DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ListMaster off", -100)
        DataMaster.oSQL.Run.NonQuery("set identity_insert " + TargetDb + ".dbo.Units off", -100)
    End Sub

    ''' <summary>
    ''' Shows frmWaitWind modally, releases it once closed, and brings this form back to the front.
    ''' </summary>
    Private Sub WaitWindow()
        Try
            Dim frm As New frmWaitWind
            frm.ShowDialog()
            frm.Dispose()
            Me.Activate()
        Catch ex As System.Exception

            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
