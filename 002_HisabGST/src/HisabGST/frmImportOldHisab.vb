' Imports a company's older records into the current database. Staging tables whose names end in 1
' (ListMaster1, Units1, acclist1, accDetails1, items1, ItemTran1, disc_rt1, OldItemTran1) are
' copied into their live counterparts, tidied, and then dropped. A fixed GUID marks a pair of
' opening-stock journal rows. Loading the form creates that pair if it is absent, the DE handler
' reads the debit row's hID into lnJournalID, and the submit button stamps that ID onto the staged
' item transactions before copying them. The submit steps depend on their order, since later
' statements read or total rows that earlier ones wrote.
Imports HisabGST.HisabError
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DataMaster.oSQL
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Dates
Imports HisabSys.oLIB.Strings

Namespace HisabGST
Public Class frmImportOldHisab

    ''' <summary>
    ''' hID of the debit-side opening-stock journal row. It stays 0 until the DE handler reads it,
    ''' and btnSubmit writes whatever value it holds into every Itemtran1 row.
    ''' </summary>
    Private lnJournalID As Integer = 0


#Region "Journal Auto GUID"

    ''' <summary>
    ''' Both journal rows that AddToJournal inserts carry this value. Load, the DE handler and
    ''' UpdateJournalFromItemTran all find the opening-stock journal by it, so changing it leaves
    ''' rows created with the old value unmatched.
    ''' </summary>
    Private Const JurOpenStockGUID As String = "bfa6b923-4e67-4b0c-9e3d-da592ddfca7d"

#End Region

    Private Sub frmImportOldHisab_DE() Handles Me.DE
        Try

            ' Only the debit row (dr_side=1) is selected, because both rows of the pair share the
            ' GUID and differ only by dr_side.
            lnJournalID = CInt(Run.GetValue("SELECT hID FROM journal WHERE dr_side=1 AND journalGUID = '" & JurOpenStockGUID & "'", eConnString.BussinessOrData))

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmImportOldHisab_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim Count As Integer = 0
            ' A count of zero means the opening-stock pair does not exist yet, so AddToJournal
            ' runs only when the form opens on a database without it.
            Count = Run.GetCount("journal", "journalGUID", "journalGUID =" & ToSave(JurOpenStockGUID))

            If Count = 0 Then
                AddToJournal()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the import as separate statements, with no transaction opened here. An exception stops
    ''' at the failing step, leaves earlier changes in place and is shown to the user. Most copies
    ''' skip keys already present in the target, so rows moved earlier are not inserted twice.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Try

            ' identity_insert is switched on around the copy so the staged hID values are kept
            ' instead of newly generated ones.
            Run.NonQuery("set identity_insert dbo.ListMaster on INSERT into dbo.ListMaster (hID,underGroupID,nm,listValue) select hID,underGroupID,nm,listValue from dbo.ListMaster1 where dbo.ListMaster1.hID not in (select hID from dbo.ListMaster) set identity_insert dbo.ListMaster off")
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            Run.NonQuery("set identity_insert dbo.Units on INSERT into dbo.Units ([hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit]) select [hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit] from dbo.Units1 where dbo.Units1.hID not in (select hID from dbo.Units) set identity_insert dbo.Units off", eConnString.BussinessOrData)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Staged accounts whose name already exists in acclist get an X_ prefix before the
            ' copy, so a staged 'Cash' becomes 'X_Cash'. A renamed row is still copied if its hID
            ' is new.
            Run.NonQuery("update acclist1 set nm='X_'+nm where acclist1.nm in (select nm from acclist)")

            Run.NonQuery("set identity_insert dbo.acclist on INSERT into dbo.acclist (hID,nm,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID) select hID,nm,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID from dbo.acclist1 where dbo.acclist1.hID not in (select hID from dbo.acclist) set identity_insert dbo.acclist off")
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' accDetails is matched on accID rather than hID, so an account gets its staged detail
            ' row only when it has none yet.
            Run.NonQuery("INSERT into dbo.accDetails (accID,id1,T4,N1,N2) select accID,id1,T4,N1,N2 from dbo.accDetails1 where dbo.accDetails1.accID not in (select accID from dbo.accDetails)", eConnString.BussinessOrData)


            ' Clears YN1 on every detail row of accounts with is_ledger below 2 and PrimaryLavelID
            ' 35, including rows that existed before the import.
            Run.NonQuery("update accDetails SET YN1=0 WHERE accID in (select hID from acclist where is_ledger<2 AND PrimaryLavelID = 35)", eConnString.BussinessOrData)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' With ANSI_WARNINGS off, SQL Server truncates over-long text silently instead of
            ' failing the insert. The setting is turned back on at the end of the batch.
            Run.NonQuery("set identity_insert dbo.items on SET ANSI_WARNINGS OFF INSERT into dbo.items ([hID],[nm],[underGroupID],[unitID],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[is_ledger],[PrimaryLavelID]) select [hID],[nm],[underGroupID],[unitID],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[is_ledger],[PrimaryLavelID] from dbo.items1 where dbo.items1.hID not in (select hID from dbo.items) set identity_insert dbo.items off SET ANSI_WARNINGS ON", eConnString.BussinessOrData)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()





            ' Every staged item transaction is attached to the opening-stock journal before the
            ' copy. If lnJournalID is still 0, the rows get journalID 0.
            Run.NonQuery("update Itemtran1 set journalID=" & lnJournalID.ToString, eConnString.BussinessOrData)

            Run.NonQuery("set identity_insert dbo.ItemTran on INSERT into dbo.ItemTran ([hID],[JournalID],[journalGUID],[ItemID],[batch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID],[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxAmt],[cst_rt],[TradeRate],[NetTradeRate],[NetRate],[TaxableAmt],[NetAmt],[dr_side],[Excise],[EDamt]) SELECT [hID],[JournalID],[journalGUID],[ItemID],[batch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID],[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxAmt],[cst_rt],[TradeRate],[NetTradeRate],[NetRate],[TaxableAmt],[NetAmt],[dr_side],[Excise],[EDamt] from dbo.ItemTran1 WHERE dbo.ItemTran1.hID not in (select hID from dbo.ItemTran) set identity_insert dbo.ItemTran off", 5000)
            ' These updates carry no filter on imported rows, so they rewrite every ItemTran row,
            ' existing ones included. Among other defaults, NetRate is copied into NetTradeRate
            ' and TaxRate, and TaxableAmt into gross_amt.
            Run.NonQuery("UPDATE ItemTran SET NetTradeRate=NetRate,TaxRate=NetRate,PrevRate=prate,barcodeID='',gross_amt = TaxableAmt,batch=ltrim(rtrim(batch)), mybatch=ltrim(rtrim(batch)),itemtype=2,binID=78,create_user=1,NCCDPercent=0,NCCDAmt=0,CessPercent=0,CessAmt=0", eConnString.BussinessOrData)
            ' Backs the tax out of the MRP. With mrpall 118 and TaxPercent 18, mrpbeforetax is
            ' 118*100/118 = 100. Rows with mrpall of 0 or less keep their previous value.
            Run.NonQuery("UPDATE ItemTran SET mrpbeforetax=(mrpall*100)/(100+TaxPercent) WHERE mrpall>0", eConnString.BussinessOrData)
            Run.NonQuery("update ItemTran set remarks='' where remarks is null", eConnString.BussinessOrData)

            ' newid() is evaluated per row, so each row lacking a referance gets its own value.
            Run.NonQuery("update ItemTran set referance=newid() where referance is null", eConnString.BussinessOrData)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()


            ' Columns map by position: ebavid to VendorID, ebacid to customerID, mfgid to mfgID
            ' and disc_rt to TradeDiscPercent. This copy takes every disc_rt1 row, with no check
            ' against rows already in Mfg_Discount.
            Run.NonQuery("INSERT into dbo.Mfg_Discount (VendorID, customerID,mfgID,TradeDiscPercent) select ebavid,ebacid,mfgid,disc_rt from dbo.disc_rt1", 50000)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            Run.NonQuery("INSERT into dbo.OldItemTran (hID,journal_dt, voucher_id,DrAccID, CrAccID,itemid,batch,expdt,qty,freeqty,totqty,totsaleqty,saleunitid,billrate,prate,mrpall,idiscpercent,tradediscpercent,spldiscamt,taxid,taxpercent,cst_rt,excise,edamt,traderate,nettraderate,netrate,netamt,dr_side,Party,EntryType,NCCDPercent,NCCDAmt,CessPercent,CessAmt) select hID,journal_dt, voucher_id,DrAccID, CrAccID,itemid,batch,expdt,qty,freeqty,totqty,totsaleqty,saleunitid,billrate,prate,mrpall,idiscpercent,tradediscpercent,spldiscamt,taxid,taxpercent,cst_rt,excise,edamt,traderate,nettraderate,netrate,netamt,dr_side,Party,EntryType,NCCDPercent,NCCDAmt,CessPercent,CessAmt from dbo.OldItemTran1 where dbo.OldItemTran1.hid not in (select hid from dbo.OldItemTran)", 50000)


            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()


            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            Run.NonQuery("update units set is_inactive=0,create_user=1", eConnString.BussinessOrData)
            Run.NonQuery("update acclist set nm=ltrim(rtrim(nm)),identifier=ltrim(rtrim(identifier))", eConnString.BussinessOrData)
            Run.NonQuery("update ListMaster set nm=ltrim(rtrim(nm))", eConnString.BussinessOrData)
            ' NEWID() is evaluated per row, so every OldItemTran row, old or new, ends up with a
            ' distinct journalGUID.
            Run.NonQuery("UPDATE OldItemTran SET journalGUID=NEWID()", eConnString.BussinessOrData)

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Must run after the ItemTran copy and the gross_amt update above, since it totals
            ' gross_amt over those rows.
            UpdateJournalFromItemTran()

            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' The staging tables are dropped only after every earlier step has succeeded. Once
            ' they are gone, running this button again would reference tables that no longer
            ' exist.
            Run.NonQuery("drop table accdetails1", eConnString.BussinessOrData)
            Run.NonQuery("drop table acclist1", eConnString.BussinessOrData)
            Run.NonQuery("drop table disc_rt1", eConnString.BussinessOrData)
            Run.NonQuery("drop table items1", eConnString.BussinessOrData)
            Run.NonQuery("drop table ItemTran1", eConnString.BussinessOrData)
            Run.NonQuery("drop table ListMaster1", eConnString.BussinessOrData)

            Run.NonQuery("drop table OldItemTran1", eConnString.BussinessOrData)
            Run.NonQuery("drop table Units1", eConnString.BussinessOrData)


            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            MessageBox.Show("Completed Successfully")

            Me.Close()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts the opening-stock journal as two rows sharing the GUID, voucher number and date. The
    ''' debit row has DrAccID 60, CrAccID 6 and dr_side 1; the credit row swaps the accounts and has
    ''' dr_side 0. Both start with dr_amt 0, which UpdateJournalFromItemTran fills in later.
    ''' </summary>
    Private Sub AddToJournal()
        Try
            Dim TableName As String = "journal"


            ' Each value string below must list exactly these 14 columns in this order, because
            ' each string is paired with this field list in one insert.
            Dim Feilds As String = "journalGUID,journal_dt,voucher_no,voucher_id,DrAccID,dr_amt,CrAccID,journal_remarks,create_user,entryScreen,dr_side,EntryType,is_memo,isprinted"
            Dim ValuesDr As String
            Dim ValuesCr As String

            Dim VoucherNo As Integer

            Dim VoucherId As String

            VoucherNo = GenID.GetHelpRowID.Int("VoucherSerial", "PurchaseBill")
            VoucherId = "Opening Stock"

            ' The opening date is formatted with ToLongDateString and parsed back, which drops any
            ' time part before ToSaveSql formats it.
            ValuesDr = ToSave(JurOpenStockGUID) & "," &
                              ToSaveSql(CDate(BusinessData.Options.Company.OpeningDt.ToLongDateString)) & "," &
                              VoucherNo.ToString & "," &
                              ToSave(VoucherId) & "," &
                               60.ToString & "," &
                               "0" & "," &
                               6.ToString & "," &
                               ToSave("Opening Stock") & "," &
                              ToSave(update_by) & "," &
                              ToSave("OpenStock") & "," &
                              "1" & "," &
                              ToSave("Opening Stock") & "," &
                               "0" & "," &
                               "0"


            ValuesCr = ToSave(JurOpenStockGUID) & "," &
                        ToSaveSql(CDate(BusinessData.Options.Company.OpeningDt.ToLongDateString)) & "," &
                              VoucherNo.ToString & "," &
                                ToSave(VoucherId) & "," &
                               6.ToString & "," &
                               "0" & "," &
                              60.ToString & "," &
                              ToSave("Opening Stock") & "," &
                              ToSave(update_by) & "," &
                              ToSave("OpenStock") & "," &
                              "0" & "," &
                               ToSave("Opening Stock") & "," &
                               "0" & "," &
                               "0"

            ' The two inserts are separate calls. If the second fails, only the debit row exists,
            ' and Load will not recreate the pair because its count is then nonzero.
            Run.InsertCommand(TableName, Feilds, ValuesDr)
            Run.InsertCommand(TableName, Feilds, ValuesCr)

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Totals ItemTran amounts for rows carrying the opening-stock GUID and writes the gross total
    ''' into dr_amt of both journal rows. It depends on gross_amt having been set by btnSubmit
    ''' beforehand.
    ''' </summary>
    Private Sub UpdateJournalFromItemTran()
        Try
            Dim upt As sUpdateSQL
            Dim uptCR As sUpdateSQL
            Dim UptDrAmt As sUpdateSQL
            Dim UptCrAmt As sUpdateSQL


            Dim DrAmt As Decimal
            Dim CrAmt As Decimal
            Dim Amt As Object

            Amt = Run.GetValue("SELECT SUM(gross_amt) FROM ItemTran WHERE journalGUID = " & ToSave(JurOpenStockGUID))
            ' SUM over no matching rows yields NULL. If that arrives as DBNull, its ToString is
            ' empty, so the amount is taken as 0 instead of failing in CDec.
            If Amt.ToString.Length > 0 Then
                DrAmt = CDec(Amt)
            Else
                DrAmt = 0
            End If

            Amt = Run.GetValue("SELECT SUM(TaxAmt) FROM ItemTran WHERE journalGUID = " & ToSave(JurOpenStockGUID))

            If Amt.ToString.Length > 0 Then
                CrAmt = CDec(Amt)
            Else
                CrAmt = 0
            End If


            ' The two statements differ only in the dr_side filter, and both set dr_amt to the
            ' same gross total. For item rows with gross_amt 500 and 250, each journal row gets
            ' 750.
            upt.TABLEc = "journal"
            upt.SETc = oLIB.GetExpr("dr_amt", DrAmt.ToString, eDataType.Numeric)
            upt.WHEREc = "journalGUID=" & ToSave(JurOpenStockGUID) & " AND dr_side=1"

            uptCR.TABLEc = "journal"
            uptCR.SETc = oLIB.GetExpr("dr_amt", DrAmt.ToString, eDataType.Numeric)
            uptCR.WHEREc = "journalGUID=" & ToSave(JurOpenStockGUID) & " AND dr_side=0"


            Run.UpdateCommand(upt.GetSql)
            Run.UpdateCommand(uptCR.GetSql)

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
