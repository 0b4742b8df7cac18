' Rolls a company's data forward from a source database into an empty target database to start a
' new financial year. The Submit handler checks two company codes, turns each into a database name
' by prefixing "hisab", and refuses a target whose journal already holds rows. It then writes a
' pair of opening-stock journal rows and copies the master lists. When the second option is
' chosen, it also posts opening account balances, rebuilds item stock lines from what remains in
' the source, and sets the opening-stock journal amount from those lines. Every other method reads
' SourceDb and TargetDb, which only the handler sets, so they must run after it has set them; the
' two journal writers report failure through mbJournalFailed. All SQL is built as text by
' concatenating database names and values, and is run through HisabSys.DataMaster.oSQL.Run.
Namespace HisabGST
Public Class frmYearEnding
    ''' <summary>
    ''' Full database names ("hisab" plus the typed code) used to prefix every table as db.dbo.table
    ''' in the cross-database SQL below.
    ''' </summary>
    Private SourceDb As String = ""
    Private TargetDb As String = ""
    Private lsJournalhGUID As String = ""
    ''' <summary>
    ''' Set to True when AddToJournalForOpenStock or UpdateJournalFromItemTran catches an exception.
    ''' The handler checks it after the first call to stop before any copying, and again at the end
    ''' to skip the success message.
    ''' </summary>
    Private mbJournalFailed As Boolean = False
    ''' <summary>
    ''' Key shared by both opening-stock journal rows. The same literal is written into the SQL in
    ''' ImportTransaction, so the rebuilt item lines carry this key, and UpdateJournalFromItemTran
    ''' finds them by it.
    ''' </summary>
    Private Const JurOpenStockGUID As String = "bfa6b923-4e67-4b0c-9e3d-da592ddfca7d"
    ''' <summary>
    ''' Defaults to the full roll-forward (lists plus transactions) and a journal date of today. The
    ''' journal date becomes the target's open date and the date of every journal row written here.
    ''' </summary>
    Private Sub frmYearEnding_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RadioButton2.Checked = True
        dtJournalDt.Value = Today
    End Sub
    ''' <summary>
    ''' Runs the whole roll-forward in a fixed order: validate, write the opening-stock journal
    ''' pair, copy lists, then optionally build transactions and post the stock total. Each
    ''' validation failure focuses the offending box and returns without touching any database.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        ' Names are built before the checks below. For example, the code "abc" gives the database
        ' name "hisababc".
        SourceDb = "hisab" + txtSourceDatabase.Text.Trim()
        TargetDb = "hisab" + txtTargetDatabase.Text.Trim()


        ' An empty box stops here silently, with no message; the later checks do show a message.
        If txtSourceDatabase.Text.ToString().Length <= 0 Then
            txtSourceDatabase.Focus()
            Return
        End If
        If txtTargetDatabase.Text.ToString().Length <= 0 Then
            txtTargetDatabase.Focus()
            Return
        End If
        If HisabSys.SystemData.Company.Master.IsValidCoCode(txtSourceDatabase.Text.ToString()) = False Then
            MessageBox.Show("Valid company code please for the Source Database.", "Source Database")
            txtSourceDatabase.Focus()
            Return
        End If
        If HisabSys.SystemData.Company.Master.IsValidCoCode(txtTargetDatabase.Text.ToString()) = False Then
            MessageBox.Show("Valid company code please for the Target Database.", "Target Database")
            txtTargetDatabase.Focus()
            Return
        End If

        ' Compares the prefixed names without regard to case, so the codes "ABC" and "abc" are
        ' rejected as the same database.
        If String.Equals(SourceDb, TargetDb, StringComparison.OrdinalIgnoreCase) = True Then
            MessageBox.Show("Both code must not be same.", "Source and Target Database")
            txtTargetDatabase.Focus()
            Return
        End If

        ' Counts hID rows in the target journal. Any row at all means the target is already in
        ' use, and the run stops.
        Dim nCount = HisabSys.DataMaster.oSQL.Run.GetCount(TargetDb & ".dbo.journal", "hID")
        If nCount > 0 Then
            MessageBox.Show("Target Database Not Blank", "Target Database Not Blank")
            txtTargetDatabase.Focus()
            Return
        End If

        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.journal", HisabSys.eConnString.MasterBusiness, -100)
        ' The flag is reset before each run so that a failure left over from an earlier click does
        ' not block this one.
        mbJournalFailed = False
        ' Must come before ImportTransaction, which looks up this pair's debit row (dr_side=1) to
        ' get the JournalID it stamps on every item line.
        AddToJournalForOpenStock()
        If mbJournalFailed Then Return
        ' The form is disabled while the long SQL batch runs, so its controls, including Submit,
        ' cannot be used until it finishes.
        Me.Enabled = False
        ' RadioButton1 copies only the lists. RadioButton2 also builds the transactions, and
        ' UpdateJournalFromItemTran must follow ImportTransaction because it sums the ItemTran
        ' rows that step writes. With neither button checked, nothing is copied.
        If RadioButton1.Checked = True Then
            ImportList()
        ElseIf RadioButton2.Checked = True Then
            ImportList()
            ImportTransaction()
            UpdateJournalFromItemTran()
        End If
        Me.Enabled = True
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()

        ' Both check boxes remove the rows AddToJournalForOpeningBalances wrote, which are marked
        ' entryscreen 'OpenBal', so the target keeps the opening-stock pair but drops the
        ' per-account balance entries.
        If ChkBox1.Checked = True Then
            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.journal where entryscreen='OpenBal'", HisabSys.eConnString.MasterBusiness, -100)
        End If
        If ChkBox2.Checked = True Then
            HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.journal where entryscreen='OpenBal'", HisabSys.eConnString.MasterBusiness, -100)
        End If

        Me.Enabled = True
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()

        ' Set only by UpdateJournalFromItemTran at this point. On failure the error has already
        ' been shown, so the form stays open with no success message.
        If mbJournalFailed Then Return
        MessageBox.Show("Completed Successfully")
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies master lists into the target. Identity tables use SET IDENTITY_INSERT ON so rows keep
    ''' their source hID, which other copied tables reference (underGroupID, unitID, accID,
    ''' MasterItemHID). A NOT IN filter on the key skips rows the target already has. Groups, lists
    ''' and accounts are copied before details, and units before items.
    ''' </summary>
    Private Sub ImportList()

        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ListGroup on " + " INSERT into " & TargetDb & ".dbo.ListGroup (hID,underGroupID,PrimaryLavelID,nm,is_inactive,isReadonly,create_user,createTime,edit_user,editTime) " + "select hID,underGroupID,PrimaryLavelID,nm,is_inactive,isReadonly,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.ListGroup where " & SourceDb & ".dbo.ListGroup.hID not in (select hID from " & TargetDb & ".dbo.ListGroup) set identity_insert " & TargetDb & ".dbo.ListGroup off")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.ListMaster on " + " INSERT into " & TargetDb & ".dbo.ListMaster (hID,underGroupID,nm,listValue,is_inactive,isReadonly,create_user,createTime,edit_user,editTime) " + "select hID,underGroupID,nm,listValue,is_inactive,isReadonly,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.ListMaster where " & SourceDb & ".dbo.ListMaster.hID not in (select hID from " & TargetDb & ".dbo.ListMaster) set identity_insert " & TargetDb & ".dbo.ListMaster off")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.acclist on" + " INSERT into " & TargetDb & ".dbo.acclist (hID,nm,accAlias,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID,isReadonly,is_inactive,create_user,createTime,edit_user,editTime) " + "select hID,nm,accAlias,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID,isReadonly,is_inactive,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.acclist where " & SourceDb & ".dbo.acclist.hID not in (select hID from " & TargetDb & ".dbo.acclist) set identity_insert " & TargetDb & ".dbo.acclist off")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()

        ' Nulls in accAlias and identifier copied from the source become empty strings in the
        ' target account list.
        HisabSys.DataMaster.oSQL.Run.NonQuery("Update " & TargetDb & ".dbo.acclist set accAlias='' where accAlias is null")
        HisabSys.DataMaster.oSQL.Run.NonQuery("Update " & TargetDb & ".dbo.acclist set identifier='' where identifier is null")
        ' accDetails has no identity toggle; it is keyed by accID and copied only for accounts
        ' whose details are not yet in the target.
        HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.accDetails (accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,ID1,ID2,ID3,ID4,ID5,N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user,createTime,edit_user,editTime) " + "select accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,ID1,ID2,ID3,ID4,ID5,N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user,createTime,edit_user,editTime from " & SourceDb & ".dbo.accDetails where " & SourceDb & ".dbo.accDetails.accID not in (select accID from " & TargetDb & ".dbo.accDetails)")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()

        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.Units on INSERT into " & TargetDb & ".dbo.Units ([hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit],[is_inactive],[create_user],[CreateTime],[edit_user],[EditTime]) " + "select [hID],[UnitName],[UnitSymbol],[UnitType],[IsCompound],[FirstUnit],[ConversionRatio],[SecondUnit],[is_inactive],[create_user],[CreateTime],[edit_user],[EditTime] from " & SourceDb & ".dbo.Units where " & SourceDb & ".dbo.Units.hID not in (select hID from " & TargetDb & ".dbo.Units) set identity_insert " & TargetDb & ".dbo.Units off")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.items on INSERT into " & TargetDb & ".dbo.items ([hID],[itemcode],[nm],[itemAlias],[underGroupID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],[nccd],[cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime]) " + "select [hID],[itemcode],[nm],[itemAlias],[underGroupID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],[nccd],[cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime] from " & SourceDb & ".dbo.items where " & SourceDb & ".dbo.items.hID not in (select hID from " & TargetDb & ".dbo.items) set identity_insert " & TargetDb & ".dbo.items off")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.ItemDetails ([itemID],[create_user],[createTime],[edit_user],[editTime],[LastPurchaseRate],[LastTradeRate],[LastMRP],[LastIdisPer],[LastExcise],[LastIssue],[LastReceive],[ABC_Cat],[HML_Cat],[VED_Cat],[Catg],[Rank_Val],[Ranking],[Cum_VAL],[Cum_Per],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[N1],[N2],[N3],[N4],[N5],[N6],[N7],[N8],[N9],[N10],[id1],[id2],[id3],[id4],[id5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5]) " + "select [itemID],[create_user],[createTime],[edit_user],[editTime],[LastPurchaseRate],[LastTradeRate],[LastMRP],[LastIdisPer],[LastExcise],[LastIssue],[LastReceive],[ABC_Cat],[HML_Cat],[VED_Cat],[Catg],[Rank_Val],[Ranking],[Cum_VAL],[Cum_Per],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[N1],[N2],[N3],[N4],[N5],[N6],[N7],[N8],[N9],[N10],[id1],[id2],[id3],[id4],[id5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5] from " & SourceDb & ".dbo.ItemDetails where " & SourceDb & ".dbo.ItemDetails.itemID not in (select itemID from " & TargetDb & ".dbo.ItemDetails)")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        ' Option-style tables are fully replaced: delete, then SELECT * from the source. This
        ' relies on both databases having the same column order for these tables.
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.GeneralOptions")
        HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT INTO " & TargetDb & ".dbo.GeneralOptions SELECT * FROM " & SourceDb & ".dbo.GeneralOptions")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()

        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.company")
        HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.company SELECT * FROM " & SourceDb & ".dbo.company")

        ' Close date is the open date plus one year minus one day. For an open date on the first
        ' of a month, the close date is the last day of the previous month, one year later.
        Dim trxDtTo As DateTime = DateAdd(DateInterval.Year, 1, CDate(dtJournalDt.Value))

        trxDtTo = DateAdd(DateInterval.Day, -1, trxDtTo)

        HisabSys.DataMaster.oSQL.Run.NonQuery("update " & TargetDb & ".dbo.company set co_code = " + HisabSys.oLIB.Strings.ToSave(txtTargetDatabase.Text.Trim()))
        ' Each date is turned into a long date string and back with CDate, which drops any time of
        ' day before the date is saved.
        HisabSys.DataMaster.oSQL.Run.NonQuery("update " & TargetDb & ".dbo.company set open_dt = " + HisabSys.oLIB.Dates.ToSaveSql(CDate(dtJournalDt.Value.ToLongDateString)) + ",close_dt = " + HisabSys.oLIB.Dates.ToSaveSql(CDate(trxDtTo.ToLongDateString)))

        ' The central master.dbo.company list is refreshed for the target code by deleting its row
        ' and re-inserting the target's company rows, which now carry the new code and dates set
        ' just above.
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM master.dbo.company WHERE co_code = " + HisabSys.oLIB.Strings.ToSave(txtTargetDatabase.Text.Trim()))
        HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO master.dbo.company SELECT * FROM " & TargetDb & ".dbo.company")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.item_discount")
        HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.item_discount SELECT * FROM " & SourceDb & ".dbo.item_discount")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.mfg_discount")
        HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.mfg_discount SELECT * FROM " & SourceDb & ".dbo.mfg_discount", HisabSys.eConnString.MasterBusiness, 10000)
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.trade_discount")
        HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.trade_discount SELECT * FROM " & SourceDb & ".dbo.trade_discount")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.ItemHSN")
        HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.ItemHSN SELECT * FROM " & SourceDb & ".dbo.ItemHSN")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.ImportMaster")
        ' Both column lists are named, so unlike the SELECT * copies this one does not depend on
        ' column order matching between the databases.
        HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT INTO " & TargetDb & ".dbo.ImportMaster (ImportType,ImportStyle,FileType,DateFormatChar,TitleLineNumber,
                    DataStartFrom,DataEndSpecifier,InvoiceNumberRow,InvoiceNumberCol,InvoiceDateRow,InvoiceDateCol,ItemName,ItemPacking,Hsn,Batch,Expiry,MRP,Qty,
                    Freeqty,TaxRate,sgst,BillRate,IDisc,TDisc,CessPercent,NccdPercent,SpecialDiscAmt,ExtraAddAmt,ExtraDiscAmt,SaleRate) 
                    SELECT ImportType,ImportStyle,FileType,DateFormatChar,TitleLineNumber,
                    DataStartFrom,DataEndSpecifier,InvoiceNumberRow,InvoiceNumberCol,InvoiceDateRow,InvoiceDateCol,ItemName,ItemPacking,Hsn,Batch,Expiry,MRP,Qty,
                    Freeqty,TaxRate,sgst,BillRate,IDisc,TDisc,CessPercent,NccdPercent,SpecialDiscAmt,ExtraAddAmt,ExtraDiscAmt,SaleRate FROM " & SourceDb & ".dbo.ImportMaster")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.ItemAlias")
        HisabSys.DataMaster.oSQL.Run.NonQuery(" INSERT INTO " & TargetDb & ".dbo.ItemAlias SELECT * FROM " & SourceDb & ".dbo.ItemAlias")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        ' Composite items keep their source hID, like the other identity tables, and are copied
        ' only when the hID is not yet in the target.
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.CompositeItems on " + "INSERT into " & TargetDb & ".dbo.CompositeItems ([hID],[MasterItemHID],[ChildItemHID],[qty]) " + "select [hID],[MasterItemHID],[ChildItemHID],[qty] from " & SourceDb & ".dbo.CompositeItems where " & SourceDb & ".dbo.CompositeItems.hID not in (select hID from " & TargetDb & ".dbo.CompositeItems) set identity_insert " & TargetDb & ".dbo.CompositeItems off")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
        ' No key filter is applied here, so every source row is inserted on each call.
        HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT into " & TargetDb & ".dbo.SupplierWiseMfg ([vendorID],[MfgID],[VendorName],[MfgName]) " + "select [vendorID],[MfgID],[VendorName],[MfgName] from " & SourceDb & ".dbo.SupplierWiseMfg")
        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
    End Sub
    ''' <summary>
    ''' Posts opening balances, then rebuilds the item stock as lines in the target itemtran. A
    ''' scratch table, ItemTranForYearEnding, is created in the source database; it gets one row per
    ''' item and reference with stock left, is filled with rate and tax details from that
    ''' reference's purchase line, and is then copied into the target under the opening-stock key.
    ''' </summary>
    Private Sub ImportTransaction()

        AddToJournalForOpeningBalances()

        ' OBJECT_ID returns NULL when the table does not exist. A leftover scratch table from an
        ' earlier run is dropped so that the CREATE below does not fail.
        Dim ls = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT OBJECT_ID('" & SourceDb & ".dbo.ItemTranForYearEnding') AS 'Object ID'")

        If IsNothing(ls) Then
        Else
            If ls.ToString().Length > 0 Then
                HisabSys.DataMaster.oSQL.Run.NonQuery("drop table " & SourceDb & ".dbo.ItemTranForYearEnding", HisabSys.eConnString.MasterBusiness, -100)
            End If
        End If

        HisabSys.ZENVAREX.Memory.Clear()
        ' The scratch table matches the itemtran columns the insert below needs. Its computed
        ' columns call dbo.gcd in the source database. For example, with qty 10 and freeqty 2,
        ' LotPercent is 2/12×100 = 16.6667, and LotPercentTxt scales both by 10 (100 and 20),
        ' divides by gcd 20 and gives "5  :  1".
        HisabSys.DataMaster.oSQL.Run.NonQuery("CREATE TABLE " & SourceDb & ".dbo.[ItemTranForYearEnding](
	        [hID] [int] IDENTITY(1,1) NOT NULL,
	        [JournalID] [int] NULL,
	        [journalGUID] [char](36) NULL,
	        [ItemID] [int] NOT NULL,
	        [barcodeID] [nvarchar](50) NULL,
	        [batch] [nvarchar](50) NOT NULL,
	        [mybatch] [nvarchar](50) NULL,
	        [expdt] [date] NULL,
	        [qty] [decimal](18, 4) NULL,
	        [freeqty] [decimal](18, 4) NULL,
	        [totqty] [decimal](18, 4) NULL,
	        [totSaleQty] [decimal](18, 4) NULL,
	        [SaleUnitID] [int] NULL,
	        [billqty] [decimal](18, 4) NULL,
	        [billUnitID] [int] NULL,
	        [billRate] [decimal](18, 4) NULL,
	        [TaxRate] [decimal](18, 4) NULL,
	        [prate] [decimal](18, 4) NULL,
	        [mrpall] [decimal](18, 4) NULL,
	        [mrpbeforetax] [decimal](18, 4) NULL,
	        [idiscPercent] [decimal](6, 2) NULL,
	        [TradeDiscPercent] [decimal](6, 2) NULL,
	        [SplDiscAmt] [decimal](18, 4) NULL,
	        [TaxID] [int] NULL,
	        [TaxAfterDisc] [bit] NULL,
	        [TaxonFree] [bit] NULL,
	        [TaxPercent] [decimal](6, 2) NULL,
	        [TaxAmt] [decimal](18, 4) NULL,
	        [NCCDPercent] [decimal](6, 2) NULL,
	        [NCCDAmt] [decimal](18, 4) NULL,
	        [CessPercent] [decimal](6, 2) NULL,
	        [CessAmt] [decimal](18, 4) NULL,
	        [cst_rt] [decimal](18, 4) NULL,
	        [gross_amt] [decimal](18, 4) NULL,
	        [TradeRate] [decimal](18, 4) NULL,
	        [NetTradeRate] [decimal](18, 4) NULL,
	        [NetRate] [decimal](18, 4) NULL,
	        [PrevRate] [decimal](18, 4) NULL,
	        [TaxableAmt] [decimal](18, 4) NULL,
	        [NetAmt] [decimal](18, 4) NULL,
	        [dr_side] [tinyint] NULL,
	        [is_memo] [bit] NULL,
	        [create_user] [int] NULL,
	        [createTime] [datetime] NULL,
	        [edit_user] [int] NULL,
	        [editTime] [datetime] NULL,
	        [timestamp] [timestamp] NULL,
	        [prodval]  AS (case when [dr_side]=(0) then  -(((1)*[prate])*[totsaleqty]) else [prate]*[totsaleqty] end),
	        [LotPercent]  AS (case when [qty]<>(0) AND [freeqty]<>(0) then CONVERT([decimal](8,4),([freeqty]/([freeqty]+[qty]))*(100),(0)) else (0) end),
	        [LotPercentTxt]  AS (case when [qty]<>(0) AND [freeqty]<>(0) then (ltrim(rtrim(str(CONVERT([int],[qty]*(10),(0))/[dbo].[gcd](CONVERT([int],[qty]*(10),(0)),CONVERT([int],[Freeqty]*(10),(0))))))+'  :  ')+ltrim(rtrim(str(CONVERT([int],[freeqty]*(10),(0))/[dbo].[gcd](CONVERT([int],[qty]*(10),(0)),CONVERT([int],[freeqty]*(10),(0)))))) else '' end),
	        [SignedSaleQty]  AS (case when [dr_side]=(0) then  -((1)*[totSaleQty]) else [totSaleQty] end),
	        [remarks] [nvarchar](50) NULL,
	        [referance] [char](36) NULL,
	        [isvalid] [bit] NULL,
	        [binID] [int] NULL,
	        [itemtype] [int] NULL,
	        [Excise] [decimal](18, 4) NULL,
	        [EDamt] [decimal](18, 4) NULL
            ) ON [PRIMARY]", HisabSys.eConnString.BussinessOrData, -100)

        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & SourceDb & ".dbo.ItemTranForYearEnding", HisabSys.eConnString.MasterBusiness, -100)
        ' Nets SignedSaleQty per item and reference, and keeps only non-null items with a nonzero
        ' balance. For example, a reference with +12 bought and −5 sold gives qty 7. The batch is
        ' set to '.' because the column is NOT NULL; the update below overwrites it.
        HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT INTO " & SourceDb & ".dbo.ItemTranForYearEnding (itemid,qty,prate,referance,batch) SELECT itemid,SaleQty,prate,referance,'.' as batch FROM (select itemid,sum(SignedSaleQty) as SaleQty,avg(prate) as prate,referance from " & SourceDb & ".dbo.ItemStockByReferance group by itemid,referance having sum(SignedSaleQty)<>0 And (itemid Is Not null)) a", HisabSys.eConnString.MasterBusiness, 5000)

        ' Fills each stock row from a purchase line (dr_side=1) in ItemTran with the same item and
        ' reference, and stamps dr_side 1 and the opening-stock key. When several purchase lines
        ' match, SQL Server takes values from one of them with no defined choice. When
        ' idiscPercent is 0 but LotPercent is not, the lot percent is used as the discount,
        ' because free quantity is set to zero next.
        HisabSys.DataMaster.oSQL.Run.NonQuery("update a  set a.SaleUnitID = b.SaleUnitID,a.billRate=b.billRate,a.billUnitID=b.billUnitID,a.TaxRate=b.TaxRate, a.batch=b.batch,a.ExpDt=b.ExpDt,a.mrpall=b.mrpall,a.TradeDiscPercent=b.TradeDiscPercent,a.SplDiscAmt=b.SplDiscAmt,a.TaxID=b.TaxID,a.TaxAfterDisc=b.TaxAfterDisc, a.TaxonFree=b.TaxonFree,a.TaxPercent=b.TaxPercent,a.NCCDPercent=b.NCCDPercent,a.CessPercent=b.CessPercent,a.cst_rt=b.cst_rt,a.Excise=b.Excise,a.EDamt=b.EDamt, a.TradeRate=b.TradeRate,a.NetTradeRate=b.NetTradeRate,a.NetRate=b.NetRate,a.PrevRate=b.PrevRate, a.binid=b.binid,a.dr_side=1,a.itemtype=b.itemtype,a.isvalid=b.isvalid,a.journalGUID='bfa6b923-4e67-4b0c-9e3d-da592ddfca7d', a.idiscPercent = Case WHEN b.idiscPercent = 0 And b.LotPercent<>0 THEN b.LotPercent ELSE b.idiscPercent END from " & SourceDb & ".dbo.ItemTranForYearEnding a inner join (select * FROM " & SourceDb & ".dbo.ItemTran) b on b.ItemID=a.ItemID AND b.referance=a.referance AND b.dr_side=1", HisabSys.eConnString.MasterBusiness, 5000)

        ' All remaining stock is treated as billed quantity with no free part: freeqty becomes 0,
        ' and totqty and billqty become qty.
        HisabSys.DataMaster.oSQL.Run.NonQuery("update " & SourceDb & ".dbo.ItemTranForYearEnding set freeqty=0, totqty=qty,billqty=qty", HisabSys.eConnString.MasterBusiness, -100)
        ' Amounts come from the rates and quantity. For example, prate 50 and totqty 7 give
        ' gross_amt and TaxableAmt of 350. NetAmt uses NetTradeRate, which stays NULL on rows that
        ' found no purchase line, so NetAmt is NULL there too.
        HisabSys.DataMaster.oSQL.Run.NonQuery("update " & SourceDb & ".dbo.ItemTranForYearEnding set batch=ltrim(rtrim(batch)), mybatch=ltrim(rtrim(batch)), totsaleqty = totqty,gross_amt=prate*totqty,NetAmt=NetTradeRate*totqty,TaxableAmt=prate*totqty", HisabSys.eConnString.MasterBusiness, -100)


        Dim howManyPurchase = 0

        ' hID of the opening-stock debit journal row written by AddToJournalForOpenStock. It
        ' becomes the JournalID of every item line inserted below.
        howManyPurchase = CInt(HisabSys.DataMaster.oSQL.Run.GetValue("SELECT hID FROM " & TargetDb & ".dbo.journal WHERE dr_side=1 AND journalGUID = 'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d'", HisabSys.eConnString.MasterBusiness))
        ' Target item lines are cleared first, so only the rebuilt opening stock remains.
        HisabSys.DataMaster.oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.itemtran", HisabSys.eConnString.MasterBusiness, 5000)
        ' With identity insert off, the target assigns new hID values to the inserted lines
        ' instead of keeping the scratch-table ones.
        HisabSys.DataMaster.oSQL.Run.NonQuery("set identity_insert " & TargetDb & ".dbo.itemtran OFF", HisabSys.eConnString.MasterBusiness, -100)
        ' Tax, NCCD and cess are recomputed as percentages of TaxableAmt. For example, 350 at
        ' TaxPercent 12 gives TaxAmt 42. is_memo is forced to 0 and remarks to an empty string.
        HisabSys.DataMaster.oSQL.Run.NonQuery("INSERT INTO " & TargetDb & ".dbo.itemtran ([JournalID],[journalGUID],[ItemID],[barcodeID],[batch],[mybatch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitid],[billqty],[billUnitid],[billRate],[TaxRate],[prate],[mrpall],[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxAmt],[cst_rt],[gross_amt],[Excise],[EDamt],[TradeRate],[NetTradeRate],[NetRate],[PrevRate],[TaxableAmt],[NetAmt],[BinID],[dr_side],[is_memo],[create_user],[createTime],[remarks],[referance],[isvalid],[NCCDPercent],[NCCDAmt],[CessPercent],[CessAmt]) " + " SELECT " & howManyPurchase.ToString & " as [JournalID],'bfa6b923-4e67-4b0c-9e3d-da592ddfca7d' as [journalGUID],[ItemID],[barcodeID],[batch],[mybatch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitid],[billqty],[billUnitid],[billRate],[TaxRate],[prate],[mrpall],[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxableAmt]*[TaxPercent]*0.01,[cst_rt],[gross_amt],[Excise],[EDamt],[TradeRate],[NetTradeRate],[NetRate],[PrevRate],[TaxableAmt],[NetAmt],[BinID],[dr_side],0 as [is_memo],[create_user],[createTime],'',[referance],[isvalid],[NCCDPercent],([TaxableAmt]*0.01*[NCCDPercent]) as [NCCDAmt],[CessPercent],([TaxableAmt]*0.01*[CessPercent]) as [CessAmt]  FROM " & SourceDb & ".dbo.ItemTranForYearEnding", HisabSys.eConnString.MasterBusiness, 5000)
        ' The scratch table is removed once its rows are in the target; the check at the start of
        ' this method also drops it if a run stops before this point.
        HisabSys.DataMaster.oSQL.Run.NonQuery("drop table " & SourceDb & ".dbo.ItemTranForYearEnding", HisabSys.eConnString.MasterBusiness, -100)
        HisabSys.ZENVAREX.Memory.Clear()

        ProgressBarControl1.PerformStep()
        ProgressBarControl1.Update()
    End Sub

    ''' <summary>
    ''' Writes the opening-stock pair under JurOpenStockGUID, dated on the journal date, with dr_amt
    ''' 0 to be filled later by UpdateJournalFromItemTran. The debit row has dr_side 1, DrAccID 60
    ''' and CrAccID 6; the credit row swaps the two accounts and has dr_side 0. Any exception sets
    ''' mbJournalFailed and shows the error, and the handler then stops before copying anything.
    ''' </summary>
    Private Sub AddToJournalForOpenStock()
        Try
            Dim tblNmJurnl As String = TargetDb & ".dbo.journal"
            Dim ColNmJurnl As String = "journalGUID,journal_dt,voucher_no,voucher_id,DrAccID,dr_amt,CrAccID,journal_remarks,create_user,entryScreen,dr_side,EntryType,is_memo,isprinted"
            Dim fldValJurnlDr As String
            Dim fldValJurnlCr As String

            ' Voucher id taken from the "PurchaseBill" serial in VoucherSerial; both rows of the
            ' pair share it.
            Dim myVoucherId = HisabSys.DataMaster.GenID.GetHelpRowID.Int(HisabSys.eDataBaseTyp.sqlServer, "VoucherSerial", "PurchaseBill", HisabSys.eConnString.BussinessOrData)
            Dim VoucherNo As String = "Opening Stock"

            ' Values are positional and must follow ColNmJurnl exactly: key, date, voucher fields,
            ' DrAccID, dr_amt, CrAccID, remarks, user, entryScreen, dr_side, EntryType, is_memo,
            ' isprinted.
            fldValJurnlDr = HisabSys.oLIB.Strings.ToSave(JurOpenStockGUID) + "," + HisabSys.oLIB.Dates.ToSaveSql(CDate(dtJournalDt.Value.ToLongDateString)) + "," + myVoucherId.ToString() + "," + HisabSys.oLIB.Strings.ToSave(VoucherNo) + ",60,0,6," + HisabSys.oLIB.Strings.ToSave("Opening Stock") + "," + HisabSys.oLIB.Strings.ToSave(HisabSys.oLIB.update_by) + "," + HisabSys.oLIB.Strings.ToSave("OpenStock") + ",1," + HisabSys.oLIB.Strings.ToSave("Opening Stock") + ",0,0"
            fldValJurnlCr = HisabSys.oLIB.Strings.ToSave(JurOpenStockGUID) + "," + HisabSys.oLIB.Dates.ToSaveSql(CDate(dtJournalDt.Value.ToLongDateString)) + "," + myVoucherId.ToString() + "," + HisabSys.oLIB.Strings.ToSave(VoucherNo) + ",6,0,60," + HisabSys.oLIB.Strings.ToSave("Opening Stock") + "," + HisabSys.oLIB.Strings.ToSave(HisabSys.oLIB.update_by) + "," + HisabSys.oLIB.Strings.ToSave("OpenStock") + ",0," + HisabSys.oLIB.Strings.ToSave("Opening Stock") + ",0,0"

            HisabSys.DataMaster.oSQL.Run.InsertCommand(tblNmJurnl, ColNmJurnl, fldValJurnlDr)
            HisabSys.DataMaster.oSQL.Run.InsertCommand(tblNmJurnl, ColNmJurnl, fldValJurnlCr)

        Catch ex As Exception
            mbJournalFailed = True
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Posts one journal pair per source account with a nonzero NetBalance in the listed
    ''' PrimaryLavelID values, ordered by level and name. Each pair gets its own new GUID, and the
    ''' voucher number counts up from 2. Both rows are marked entryScreen 'OpenBal', which is what
    ''' the handler's check boxes delete.
    ''' </summary>
    Private Sub AddToJournalForOpeningBalances()
        Dim bs As BindingSource = New BindingSource()
        bs.DataSource = HisabSys.DataMaster.oSQL.openQuery("Select * from " + SourceDb + ".dbo.AccBal WHERE NetBalance<>0 AND PrimaryLavelID IN (7,8,9,10,11,12,13,16,17,18,19,20,21,22,24,25,26,27,28,35,36,38,39,40,41) order by PrimaryLavelID,nm")
        ' The first account's pair gets voucher number 2, and each following account gets the next
        ' number.
        Dim nJournalID = 2
        Dim nVoucherNo = ""
        Dim LsGUID = ""
        For Each rw As DataRow In bs.DataSource.Rows
            Dim tblNmRowJurnl As String
            Dim ColNmJurnl As String
            Dim fldValJurnl As String = ""
            Dim fldValJurnlCr As String = ""

            tblNmRowJurnl = TargetDb & ".dbo.journal"
            ColNmJurnl = "journalGUID,journal_dt,voucher_no,voucher_id,EntryType,DrAccID,CrAccID,dr_amt,dr_side,entryScreen,is_memo,isprinted,create_user"


            nVoucherNo = nJournalID.ToString()
            LsGUID = HisabSys.DataMaster.GUIDs.GUID
            ' In both branches the amount written is −1 × NetBalance: a NetBalance of −500 is
            ' stored as 500, and one of 300 as −300. The first row has dr_side 1 with DrAccID 6
            ' and the account as CrAccID; the second has dr_side 0 with the accounts swapped.
            If rw("NetBalance") < 0 Then

                fldValJurnl = HisabSys.oLIB.Strings.ToSave(LsGUID) + "," & HisabSys.oLIB.Dates.ToSaveSql(CDate(dtJournalDt.Value.ToLongDateString)) + "," + nJournalID.ToString() + "," + HisabSys.oLIB.Strings.ToSave(nVoucherNo) + "," + HisabSys.oLIB.Strings.ToSave("OpenBal") + ",6," + rw("accID").ToString() + "," + (-1 * rw("NetBalance")).ToString() + ",1," + HisabSys.oLIB.Strings.ToSave("OpenBal") + ",0,0," + HisabSys.oLIB.Strings.ToSave(HisabSys.oLIB.update_by)
                fldValJurnlCr = HisabSys.oLIB.Strings.ToSave(LsGUID) + "," & HisabSys.oLIB.Dates.ToSaveSql(CDate(dtJournalDt.Value.ToLongDateString)) + "," + nJournalID.ToString() + "," + HisabSys.oLIB.Strings.ToSave(nVoucherNo) + "," + HisabSys.oLIB.Strings.ToSave("OpenBal") + "," + rw("accID").ToString() + ",6," + (-1 * rw("NetBalance")).ToString() + ",0," + HisabSys.oLIB.Strings.ToSave("OpenBal") + ",0,0," + HisabSys.oLIB.Strings.ToSave(HisabSys.oLIB.update_by)
            Else

                fldValJurnl = HisabSys.oLIB.Strings.ToSave(LsGUID) + "," & HisabSys.oLIB.Dates.ToSaveSql(CDate(dtJournalDt.Value.ToLongDateString)) + "," + nJournalID.ToString() + "," + HisabSys.oLIB.Strings.ToSave(nVoucherNo) + "," + HisabSys.oLIB.Strings.ToSave("OpenBal") + ",6," + rw("accID").ToString() + "," + (-1 * rw("NetBalance")).ToString() + ",1," + HisabSys.oLIB.Strings.ToSave("OpenBal") + ",0,0," + HisabSys.oLIB.Strings.ToSave(HisabSys.oLIB.update_by)
                fldValJurnlCr = HisabSys.oLIB.Strings.ToSave(LsGUID) + "," & HisabSys.oLIB.Dates.ToSaveSql(CDate(dtJournalDt.Value.ToLongDateString)) + "," + nJournalID.ToString() + "," + HisabSys.oLIB.Strings.ToSave(nVoucherNo) + "," + HisabSys.oLIB.Strings.ToSave("OpenBal") + "," + rw("accID").ToString() + ",6," + (-1 * rw("NetBalance")).ToString() + ",0," + HisabSys.oLIB.Strings.ToSave("OpenBal") + ",0,0," + HisabSys.oLIB.Strings.ToSave(HisabSys.oLIB.update_by)

            End If
            ' No exception is caught in this method, so a failed insert stops ImportTransaction
            ' and the handler without setting mbJournalFailed.
            HisabSys.DataMaster.oSQL.Run.InsertCommand(tblNmRowJurnl, ColNmJurnl, fldValJurnl)
            HisabSys.DataMaster.oSQL.Run.InsertCommand(tblNmRowJurnl, ColNmJurnl, fldValJurnlCr)
            nJournalID = nJournalID + 1
            LsGUID = ""
        Next

    End Sub
    ''' <summary>
    ''' Shows the wait form modally, disposes of it once it closes, then brings this form back to
    ''' the front.
    ''' </summary>
    Private Sub WaitWindow()
        Dim frm As New frmWaitWind : frm.ShowDialog() : frm.Dispose() : Me.Activate()
    End Sub
    ''' <summary>
    ''' Sets the opening-stock journal amount to the total gross value of the rebuilt item lines.
    ''' For example, lines of 350 and 200 put 550 into dr_amt of both the debit and the credit row.
    ''' Any exception sets mbJournalFailed, which stops the success message in the handler.
    ''' </summary>
    Private Sub UpdateJournalFromItemTran()
        Try

            Dim sqlDr As New HisabSys.sUpdateSQL
            Dim sqlCr As New HisabSys.sUpdateSQL

            Dim sqlDr_rr As New HisabSys.sUpdateSQL
            Dim sqlCr_tx As New HisabSys.sUpdateSQL


            ' SUM over the item lines carrying the opening-stock key; a result whose text is empty
            ' leaves the amount at 0.
            Dim myDr = HisabSys.DataMaster.oSQL.Run.GetValue("Select SUM(gross_amt) FROM " & TargetDb & ".dbo.ItemTran WHERE journalGUID = " + HisabSys.oLIB.Strings.ToSave(JurOpenStockGUID))
            Dim nDrAmt As Decimal = 0
            If myDr.ToString.Length > 0 Then
                nDrAmt = CDec(myDr)
            Else
                nDrAmt = 0
            End If

            Dim myTax = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT SUM(TaxAmt) FROM " & TargetDb & ".dbo.ItemTran WHERE journalGUID = " + HisabSys.oLIB.Strings.ToSave(JurOpenStockGUID))
            Dim nTax As Decimal = 0
            If myTax.ToString.Length > 0 Then
                nTax = CDec(myTax)
            Else
                nTax = 0
            End If


            sqlDr.TABLEc = TargetDb & ".dbo.journal"
            ' Both rows receive the same positive amount; dr_side in the WHERE clauses below picks
            ' which row of the pair each update changes.
            sqlDr.SETc = HisabSys.oLIB.GetExpr("dr_amt", nDrAmt.ToString)
            sqlDr.WHEREc = "journalGUID=" + HisabSys.oLIB.Strings.ToSave(JurOpenStockGUID) + " AND dr_side=1"

            sqlCr.TABLEc = TargetDb & ".dbo.journal"
            sqlCr.SETc = HisabSys.oLIB.GetExpr("dr_amt", nDrAmt.ToString)
            sqlCr.WHEREc = "journalGUID=" + HisabSys.oLIB.Strings.ToSave(JurOpenStockGUID) + " AND dr_side=0"


            HisabSys.DataMaster.oSQL.Run.UpdateCommand(sqlDr.GetSql)
            HisabSys.DataMaster.oSQL.Run.UpdateCommand(sqlCr.GetSql)

        Catch ex As Exception
            mbJournalFailed = True
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
