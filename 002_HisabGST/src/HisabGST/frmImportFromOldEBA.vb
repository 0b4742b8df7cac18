' Copies lists, masters and transactions from one company database into another, each database
' named "hisab" plus a company code typed on the form. btnSubmit_Click checks both codes, asks for
' confirmation, turns identity insert off on the target tables, and then calls ImportListNew
' unless the GetCount check on acclist exceeds 100. ImportListNew works table by table. It adds
' integer ID columns to source tables when they are missing, fills them by matching GUID columns
' against rows already imported, and inserts the rows into the target. Each stage reads IDs
' written by earlier stages, so the order of the stages must be kept. The SourceDb and TargetDb
' fields pass the database names between methods, and the progress bar steps after each stage.
Imports HisabSys
Imports HisabSys.DataMaster.oSQL

Namespace HisabGST
Public Class frmImportFromOldEBA
    ''' <summary>
    ''' Source database name used as the prefix of three-part names. It stays empty until
    ''' ImportListNew builds it from the trimmed source code.
    ''' </summary>
    Private SourceDb As String = ""
    ''' <summary>
    ''' Target database name, set from the trimmed target code by both SetAllTableIdentityInsertOff
    ''' and ImportListNew before either uses it.
    ''' </summary>
    Private TargetDb As String = ""

    ''' <summary>
    ''' Each check focuses the offending box and returns, so nothing touches a database until both
    ''' codes are present, both are valid and they differ. An empty box gets no message, only focus.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        If (txtSourceDatabase.Text.ToString().Length <= 0) Then
            txtSourceDatabase.Focus()
            Exit Sub
        End If

        If (txtTargetDatabase.Text.ToString().Length <= 0) Then
            txtTargetDatabase.Focus()
            Exit Sub
        End If

        ' IsValidCoCode receives the untrimmed text, while the equality test and the database
        ' names use trimmed text.
        If (Not (HisabSys.SystemData.Company.Master.IsValidCoCode(txtSourceDatabase.Text.ToString()))) Then
            Dim ss As String = "Valid company code please for the Source Database."
            MessageBox.Show(ss, "Source Database")
            txtSourceDatabase.Focus()
            Exit Sub
        End If

        If (Not (HisabSys.SystemData.Company.Master.IsValidCoCode(txtTargetDatabase.Text.ToString()))) Then
            Dim ss As String = "Valid company code please for the Target Database."
            MessageBox.Show(ss, "Target Database")
            txtTargetDatabase.Focus()
            Exit Sub
        End If

        ' Equal codes are rejected.
        If (String.Equals(txtSourceDatabase.Text.Trim, txtTargetDatabase.Text.Trim, StringComparison.OrdinalIgnoreCase)) Then
            ' The test ignores case, so "ab1" and "AB1" are rejected as the same code.
            Dim ss As String = "Both code must not be same."
            MessageBox.Show(ss, "Source and Target Database")
            txtTargetDatabase.Focus()
            Exit Sub
        End If

        ' Shows the trimmed codes that will actually form the database names.
        Dim msg As String = "Source Database of " + txtSourceDatabase.Text.Trim() + vbCrLf + "Target Database of " + txtTargetDatabase.Text.Trim() + vbCrLf + vbCrLf + "Import : Lists alogwith transaction data" + vbCrLf + vbCrLf + "Want to proceed ?"
        ' Only a Yes answer continues. Any other answer leaves the form as it was.
        If (HisabSys.ZENVAREX.Dialogs.Msg.Show(msg, "IMPORT LISTS", HisabSys.oLIB.Msg.eMsgBtns.YesNo, HisabSys.oLIB.Msg.eMsgIcon.Question, HisabSys.oLIB.Msg.eMsgBtnDefault.Button1) = HisabSys.eYesNoANS.Yes) Then
            ' Disabling the form blocks a second click while the long run is in progress. It is
            ' re-enabled after the Try, whether the run succeeded or failed.
            Me.Enabled = False
            ' This runs before the Try, so an exception from it is not caught by the Catch below
            ' and the form stays disabled. It also sets TargetDb.
            SetAllTableIdentityInsertOff()
            Try
                ' The import runs only when this count is 100 or less. For example, a count of 150
                ' shows the refusal message and a count of 100 imports.
                Dim checkallready As Integer = HisabSys.DataMaster.oSQL.Run.GetCount("acclist", "hID", HisabSys.eConnString.BussinessOrData, "")
                ' The refusal branch and the import branch both fall through to the final progress
                ' step, the completion message and the form closing.
                If (checkallready > 100) Then
                    MessageBox.Show("Already have data import not possible")
                Else
                    ImportListNew()
                End If
                ProgressBarControl1.PerformStep()
                ProgressBarControl1.Update()
                MessageBox.Show("Completed Successfully")
                Me.Close()
            Catch ex As Exception
                ' Errors from ImportListNew arrive here after its Finally block has run. The form
                ' stays open and is re-enabled on the next line.
                HisabError.clsCommon.ShowError(ex)
            End Try
            ' This also runs after Me.Close on the success path.
            Me.Enabled = True
        End If
    End Sub

    Private Sub frmImportFromOldEBA_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Runs the staged copy with no transaction around it. Statements that completed before a
    ''' failure stay applied in both databases, and the exception goes on to btnSubmit_Click.
    ''' </summary>
    Private Sub ImportListNew()
        Try
            ' For example, the code "X01" gives the database name "hisabX01".
            SourceDb = "hisab" + txtSourceDatabase.Text.Trim()
            TargetDb = "hisab" + txtTargetDatabase.Text.Trim()

            'ADD extra fiels infield old EBA
            Run.NonQuery("IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[acclist]') AND name = 'accGUID') BEGIN ALTER TABLE " + TargetDb + ".dbo.acclist ADD accGUID char(36),underGroupGUID char(36) END;", -100)
            ' ListMaster.hGUID becomes the join key that later resolves accDetails.id1,
            ' items.mfgGUID, mfg_discount.mfgGUID and journalDetails.id1 to target hIDs.
            Run.NonQuery("IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[ListMaster]') AND name = 'hGUID') BEGIN ALTER TABLE " + TargetDb + ".dbo.ListMaster ADD hGUID char(36),underGroupGUID char(36) END;", -100)

            'Start Routine acclist and ListMaste   Id1 of accdetails will be store as ListMaste.hGuid of target
            Run.NonQuery("INSERT into " + TargetDb + ".dbo.ListMaster (underGroupID,hGUID,underGroupGUID,nm,is_inactive,isReadonly,create_user) select 2 as underGroupID,hGUID,underGroupGUID,nm,is_inactive,isReadonly,1 as create_user from " + SourceDb + ".dbo.ListMaster where " + SourceDb + ".dbo.ListMaster.underGroupGUID='AF45DB2F-E505-436D-B139-3127D931BBB1'", -100)
            Run.NonQuery("INSERT into " + TargetDb + ".dbo.ListMaster (underGroupID,hGUID,underGroupGUID,nm,is_inactive,isReadonly,create_user) select 3 as underGroupID,hGUID,underGroupGUID,nm,is_inactive,isReadonly,1 as create_user from " + SourceDb + ".dbo.ListMaster where " + SourceDb + ".dbo.ListMaster.underGroupGUID='EA2D36E9-0F58-4569-95A5-F68B23313526'", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            ' Copies accounts with hID above 100 and keeps their hID values through
            ' identity_insert. This lets later stages use source acclist hIDs directly as target
            ' account IDs. underGroupID starts at 0 and is resolved in the next statement and at
            ' the end of the import.
            Run.NonQuery("set identity_insert " + TargetDb + ".dbo.acclist on INSERT into " + TargetDb + ".dbo.acclist(hID,accGUID,underGroupGUID,nm,accAlias,identifier,GSTN,GSTNDT,underGroupID,StateCode,is_ledger,PrimaryLavelID,isReadonly,is_inactive,create_user) select hID,accGUID,underGroupGUID,nm,accAlias,identifier,GSTN,GSTNDT,0 as underGroupID,StateCode,is_ledger,PrimaryLavelID,isReadonly,is_inactive,create_user from " + SourceDb + ".dbo.acclist where " + SourceDb + ".dbo.acclist.hID>100", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            ' For each imported account whose underGroupGUID equals the accGUID of a source row
            ' with hID 100 or less, underGroupID becomes that row's hID. For example, a match on
            ' source hID 27 gives 27, and unmatched rows keep 0. COLLATE on both sides avoids a
            ' collation conflict between the two databases.
            Run.NonQuery("update " + TargetDb + ".dbo.acclist set acclist.underGroupID=table2.hID from " + TargetDb + ".dbo.acclist join (select hID,accGUID from " + SourceDb + ".dbo.acclist where hid<=100) table2 on (" + TargetDb + ".dbo.acclist.underGroupGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'Lists Complete

            'Start routine Account Details
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[accDetails]') AND name = 'accID') BEGIN ALTER TABLE " + SourceDb + ".dbo.accDetails ADD accID int,Intid1 int END;", -100)
            ' Switches back so the next existence tests that rely on the current database see the
            ' target.
            Run.NonQuery("use " + TargetDb, -100)
            ' accID takes the target account hID matched by accGUID.
            Run.NonQuery("update " + SourceDb + ".dbo.accDetails set accDetails.accID=table2.hID from " + SourceDb + ".dbo.accDetails join " + TargetDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.accDetails.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            ' Intid1 takes the target ListMaster hID matched through id1 = hGUID. This is the link
            ' described in the stage comment above.
            Run.NonQuery("update " + SourceDb + ".dbo.accDetails set accDetails.Intid1=table2.hID from " + SourceDb + ".dbo.accDetails join " + TargetDb + ".dbo.ListMaster as table2 on (" + SourceDb + ".dbo.accDetails.id1 COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            ' Deletes source detail rows whose account found no match in the target, so that the
            ' insert below has an accID for each row. The deleted rows are gone from the source.
            Run.NonQuery("delete from " + SourceDb + ".dbo.accDetails where accID is null", -100)
            ' Intid1 is written into the target's id1 column. Every remaining source row is
            ' inserted with no duplicate filter.
            Run.NonQuery("INSERT into " + TargetDb + ".dbo.accDetails (id1,accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user) select Intid1,accID,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,N1,N2,N3,N4,N5,D1,D2,D3,D4,D5,YN1,YN2,YN3,YN4,YN5,create_user from " + SourceDb + ".dbo.accDetails ", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'Account Details Complete

            'Start Routine Units
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[Units]') AND name = 'FirstUnitID') BEGIN ALTER TABLE " + SourceDb + ".dbo.Units ADD UnitID int,FirstUnitID int,SecondUnitID int END;", -100)
            Run.NonQuery("use " + TargetDb, -100)
            ' Two specific unit GUIDs are mapped to fixed target IDs, one per statement.
            Run.NonQuery("update " + SourceDb + ".dbo.Units set UnitID=28,FirstUnitID=28,SecondUnitID=28 where UnitGUID='62002A11-AB72-4A44-9922-2DC8C562532B'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.Units set UnitID=6,FirstUnitID=6,SecondUnitID=6 where UnitGUID='C38EE60D-ECC0-45AD-ADAF-3D73B7433AF8'", -100)
            ' Every other unit with ConversionRatio 1 is mapped to a single fixed ID. Only units
            ' with other ratios are inserted as new target rows.
            Run.NonQuery("update " + SourceDb + ".dbo.Units set UnitID=42,FirstUnitID=42,SecondUnitID=42 where ConversionRatio=1 and UnitGUID not in ('62002A11-AB72-4A44-9922-2DC8C562532B','C38EE60D-ECC0-45AD-ADAF-3D73B7433AF8')", -100)
            ' Inserts a unit whose ratio is not 1 only when no target unit has the same name. The
            ' collation on the source name keeps the name comparison case-insensitive. New rows
            ' start active.
            Run.NonQuery("INSERT into " + TargetDb + ".dbo.Units (UnitName,UnitSymbol,UnitType,IsCompound,ConversionRatio,is_inactive) select UnitName,UnitSymbol,UnitType,IsCompound,ConversionRatio,0 as is_inactive from " + SourceDb + ".dbo.Units where " + SourceDb + ".dbo.Units.ConversionRatio<>1 and " + SourceDb + ".dbo.Units.UnitName COLLATE SQL_Latin1_General_CP1_CI_AS not in (select UnitName from " + TargetDb + ".dbo.Units)", -100)
            ' Fills FirstUnit and SecondUnit on any target unit where either one is null,
            ' including the rows just inserted.
            Run.NonQuery("update " + TargetDb + ".dbo.Units set FirstUnit=28,SecondUnit=28 where FirstUnit is null or SecondUnit is null", -100)
            ' Source units whose ratio is not 1 take the hID of the target unit with the same
            ' name. This covers both names that already existed and names inserted above.
            Run.NonQuery("update " + SourceDb + ".dbo.Units set UnitID=table2.hID,FirstUnitID=28,SecondUnitID=28 from " + SourceDb + ".dbo.Units join " + TargetDb + ".dbo.units as table2 on (" + SourceDb + ".dbo.Units.UnitName COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.UnitName COLLATE SQL_Latin1_General_CP1_CI_AS) where " + SourceDb + ".dbo.Units.ConversionRatio<>1", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'Unit Complete

            'Start Routine Items
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[items]') AND name = 'hsn') BEGIN ALTER TABLE " + SourceDb + ".dbo.items ADD hsn nchar(8),DrugType nchar(20),unitID int,mfgID int,taxID int,BinID int END;", -100)
            Run.NonQuery("use " + TargetDb, -100)
            ' hsn takes the first 8 characters of itemcode, or an empty string when itemcode is
            ' null, matching nchar(8).
            Run.NonQuery("update " + SourceDb + ".dbo.items set hsn=LEFT(ISNULL(itemcode,''), 8)", -100)
            ' Every source item gets the same fixed bin ID. ItemTran rows get the same value
            ' later.
            Run.NonQuery("update " + SourceDb + ".dbo.items set BinID=78", -100)
            ' Items with no matching ItemDetails row keep a null DrugType.
            Run.NonQuery("update " + SourceDb + ".dbo.items set items.DrugType=ISNULL(table2.T1,'') from " + SourceDb + ".dbo.items join " + SourceDb + ".dbo.ItemDetails as table2 on (" + SourceDb + ".dbo.items.itemGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.itemGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            ' mfgID takes the target ListMaster hID matched by the manufacturer GUID.
            Run.NonQuery("update " + SourceDb + ".dbo.items set items.mfgID=table2.hID from " + SourceDb + ".dbo.items join " + TargetDb + ".dbo.ListMaster as table2 on (" + SourceDb + ".dbo.items.mfgGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            ' Eight fixed taxGUID-to-ID mappings follow, and taxID stays null for any other GUID.
            ' The same mapping is repeated for ItemTran further down, so a change must be made in
            ' both places.
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=38 where taxGUID='13743D95-E969-4F63-BF1B-C6D90CB84E2F'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=42 where taxGUID='11115307-1841-4F96-A28B-1C70182DADAE'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=43 where taxGUID='20EE5E8E-40C7-4903-B992-75382D65BEE8'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=44 where taxGUID='8CEDC53F-B753-4D87-915F-EEF1B682966F'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=45 where taxGUID='446898F4-98BD-4175-A65B-9734849D35FA'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=80 where taxGUID='39cfed29-1c1c-ec5a-e62f-c048ca380d3b'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=81 where taxGUID='39cfed42-6ab0-f202-9947-14cff36997fa'", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.items set taxID=82 where taxGUID='0776F773-350A-4CCA-B478-0906D1079DAB'", -100)

            ' Reads the UnitID values set in the units stage, so it must run after that stage.
            Run.NonQuery("update " + SourceDb + ".dbo.items set items.unitID=table2.unitID from " + SourceDb + ".dbo.items join " + SourceDb + ".dbo.Units as table2 on (" + SourceDb + ".dbo.items.unitGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.UnitGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)

            ' Keeps item hIDs, which lets later stages use source item hIDs as target IDs.
            ' underGroupID is filled from PrimaryLavelID, nccd and cess are set to 0, and hIDs
            ' already in the target are skipped. Identity insert is turned off again in the same
            ' batch.
            Run.NonQuery("set identity_insert " + TargetDb + ".dbo.items on INSERT into " + TargetDb + ".dbo.items ([hID],[itemcode],[nm],[itemAlias],[underGroupID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],[nccd],[cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime]) select [hID],[itemcode],[nm],[itemAlias],[PrimaryLavelID],[unitID],[packing],[hsn],[DrugType],[mfgID],[taxID],[BinID],[maintainBatch],[hasComponent],[is_ledger],[sapcode],0 as [nccd],0 as [cess],[PrimaryLavelID],[isReadonly],[is_inactive],[create_user],[createTime],[edit_user],[editTime] from " + SourceDb + ".dbo.items where " + SourceDb + ".dbo.items.hID not in (select hID from " + TargetDb + ".dbo.items) set identity_insert " + TargetDb + ".dbo.items off", HisabSys.eConnString.BussinessOrData, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'Items Complete

            'Start Routine Discounts

            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[item_discount]') AND name = 'customerid') BEGIN ALTER TABLE " + SourceDb + ".dbo.item_discount ADD customerid int,vendorid int,itemID int END;", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.item_discount set item_discount.customerid=table2.hID from " + SourceDb + ".dbo.item_discount join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.item_discount.customerguid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.item_discount set item_discount.vendorid=table2.hID from " + SourceDb + ".dbo.item_discount join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.item_discount.vendorguid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            ' itemID uses the source items hID, which equals the target hID kept by the items
            ' insert.
            Run.NonQuery("update " + SourceDb + ".dbo.item_discount set item_discount.itemID=table2.hID from " + SourceDb + ".dbo.item_discount join " + SourceDb + ".dbo.items as table2 on (" + SourceDb + ".dbo.item_discount.itemGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.itemGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)

            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[mfg_discount]') AND name = 'customerid') BEGIN ALTER TABLE " + SourceDb + ".dbo.mfg_discount ADD customerid int,vendorid int,mfgID int END;", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.mfg_discount set mfg_discount.customerid=table2.hID from " + SourceDb + ".dbo.mfg_discount join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.mfg_discount.customerguid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.mfg_discount set mfg_discount.vendorid=table2.hID from " + SourceDb + ".dbo.mfg_discount join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.mfg_discount.vendorguid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            ' The manufacturer ID comes from the target ListMaster, the same way as for items.
            Run.NonQuery("update " + SourceDb + ".dbo.mfg_discount set mfg_discount.mfgID=table2.hID from " + SourceDb + ".dbo.mfg_discount join " + TargetDb + ".dbo.ListMaster as table2 on (" + SourceDb + ".dbo.mfg_discount.mfgGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)

            ' trade_discount only needs customer and vendor IDs.
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[trade_discount]') AND name = 'customerid') BEGIN ALTER TABLE " + SourceDb + ".dbo.trade_discount ADD customerid int,vendorid int END;", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.trade_discount set trade_discount.customerid=table2.hID from " + SourceDb + ".dbo.trade_discount join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.trade_discount.customerguid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)
            Run.NonQuery("update " + SourceDb + ".dbo.trade_discount set trade_discount.vendorid=table2.hID from " + SourceDb + ".dbo.trade_discount join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.trade_discount.vendorguid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", -100)

            ' Restores the target as the current database after the source-side changes.
            Run.NonQuery("use " + TargetDb, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()

            ' Each discount table in the target is emptied before it is refilled, so this stage
            ' replaces existing discounts instead of merging with them.
            Run.NonQuery("DELETE FROM " + TargetDb + ".dbo.item_discount", HisabSys.eConnString.BussinessOrData, -100)
            Run.NonQuery(" INSERT INTO " + TargetDb + ".dbo.item_discount" +
                         " (customerid,vendorid,itemID,TradeDiscPercent," +
                         "idiscPercent,ReturnTradeDiscPercent,ReturnIdiscPercent)" +
                         " SELECT customerid,vendorid,itemID,TradeDiscPercent," +
                         "idiscPercent,ReturnTradeDiscPercent,ReturnIdiscPercent" +
                         " FROM " + SourceDb + ".dbo.item_discount", HisabSys.eConnString.BussinessOrData, 1000)

            ' Same delete-then-insert replacement for manufacturer discounts.
            Run.NonQuery("DELETE FROM " + TargetDb + ".dbo.mfg_discount", HisabSys.eConnString.BussinessOrData, -100)
            Run.NonQuery(" INSERT INTO " + TargetDb + ".dbo.mfg_discount" +
                                     " (customerid,vendorid,mfgID,TradeDiscPercent,ReturnDiscPercent)" +
                                     " SELECT customerid,vendorid,mfgID,TradeDiscPercent,ReturnDiscPercent" +
                                     " FROM " + SourceDb + ".dbo.mfg_discount", HisabSys.eConnString.BussinessOrData, 10000)

            ' Same delete-then-insert replacement for trade discounts.
            Run.NonQuery("DELETE FROM " + TargetDb + ".dbo.trade_discount", HisabSys.eConnString.BussinessOrData, -100)
            Run.NonQuery(" INSERT INTO " + TargetDb + ".dbo.trade_discount" +
                         " (customerid,vendorid,TradeDiscPercent,ReturnDiscPercent)" +
                         " SELECT customerid,vendorid,TradeDiscPercent,ReturnDiscPercent" +
                         " FROM " + SourceDb + ".dbo.trade_discount", HisabSys.eConnString.BussinessOrData, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'Discount Routine Complete

            'Start routine company data
            Run.NonQuery("DELETE FROM " + TargetDb + ".dbo.company", HisabSys.eConnString.BussinessOrData, -100)
            Run.NonQuery(" INSERT INTO " + TargetDb + ".dbo.company" +
                        " SELECT * FROM " + SourceDb + ".dbo.company", HisabSys.eConnString.BussinessOrData, -100)
            ' The copied rows still carry the source co_code, so they are relabelled with the
            ' trimmed target code, passed through oLIB.Strings.ToSave.
            Run.NonQuery("update " + TargetDb + ".dbo.company set co_code = " + oLIB.Strings.ToSave(txtTargetDatabase.Text.Trim()), HisabSys.eConnString.BussinessOrData, -100)
            ' Copies name, address, licence, registration, tax, dates and pwd into the
            ' master.dbo.company row whose co_code matches. Because of the relabel just above,
            ' that is the target company's row.
            Run.NonQuery(
                        "update master.dbo.company set co_nm=table2.co_nm,add1=table2.add1,add2=table2.add2,
                        add3=table2.add3,add4=table2.add4,dl_no=table2.dl_no,dl_dt=table2.dl_dt,
                        open_dt=table2.open_dt,close_dt=table2.close_dt,reg_no=table2.reg_no,
                        reg_dt=table2.reg_dt,tin=table2.tin,tin_dt=table2.tin_dt,pwd=table2.pwd
                        from master.dbo.company join " + TargetDb + ".dbo.company as table2
                        on master.dbo.company.co_code=table2.co_code", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'company data completed

            'Voucher Serial start
            Run.NonQuery("DELETE FROM " + TargetDb + ".dbo.VoucherSerial", HisabSys.eConnString.BussinessOrData, -100)
            Run.NonQuery("INSERT INTO " + TargetDb + ".dbo.VoucherSerial (salesbill,PurchaseBill,cashmemo,journal,salesreturn,purchasereturn,quotation,PurchaseOrder,MemoJournal,ItemReceive,ItemIssue,ReceiptVoucher,PaymentVoucher,contra) 
                    SELECT salesbill,PurchaseBill,cashmemo,journal,salesreturn,purchasereturn,quotation,PurchaseOrder,MemoJournal,ItemReceive,ItemIssue,ReceiptVoucher,PaymentVoucher,contra FROM " + SourceDb + ".dbo.VoucherSerial", HisabSys.eConnString.BussinessOrData, -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'Voucherserial complete

            'Start Routine journal
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[journal]') AND name = 'DrAccID') BEGIN ALTER TABLE " + SourceDb + ".dbo.journal ADD DrAccID int,CrAccID int END;", -100)
            ' Rewrites EntryType in the source for rows whose entryScreen is 'OpenStock', and this
            ' value is copied below.
            Run.NonQuery("update " + SourceDb + ".dbo.journal set journal.EntryType='Opening Stock' WHERE entryScreen='OpenStock'", -100)
            ' DrAccID takes the source acclist hID. That is also the target ID for hIDs above 100,
            ' because those were preserved.
            Run.NonQuery("update " + SourceDb + ".dbo.journal set journal.DrAccID=table2.hID from " + SourceDb + ".dbo.journal join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.journal.DrAccGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.journal set journal.CrAccID=table2.hID from " + SourceDb + ".dbo.journal join " + SourceDb + ".dbo.acclist as table2 on (" + SourceDb + ".dbo.journal.CrAccGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.accGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            ' Keeps journal hIDs, so journal IDs set from source hIDs in later stages point at the
            ' same target rows. hIDs already present in the target are skipped.
            Run.NonQuery("set identity_insert " + TargetDb + ".dbo.journal on INSERT into " + TargetDb + ".dbo.journal ([hID],[journalGUID],[journal_dt],[voucher_no],[voucher_id],[EntryType],[journal_remarks],[DrAccID],[CrAccID],[dr_amt],[dr_side],[entryScreen],[is_memo],[create_user],[createTime],[edit_user],[editTime]) SELECT [hID],[journalGUID],[journal_dt],[voucher_no],[voucher_id],[EntryType],[journal_remarks],[DrAccID],[CrAccID],[dr_amt],[dr_side],[entryScreen],[is_memo],[create_user],[createTime],[edit_user],[editTime] from " + SourceDb + ".dbo.journal WHERE " + SourceDb + ".dbo.journal.hID not in (select hID from " + TargetDb + ".dbo.journal) set identity_insert " + TargetDb + ".dbo.journal off", HisabSys.eConnString.BussinessOrData, 10000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'journal route complete

            'Start Routine journalDetails
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[journalDetails]') AND name = 'JournalID') BEGIN ALTER TABLE " + SourceDb + ".dbo.journalDetails ADD JournalID int,RouteID int END;", -100)
            ' JournalID takes the source journal hID matched by JournalhGUID = hGUID, which is
            ' also the target hID.
            Run.NonQuery("update " + SourceDb + ".dbo.journalDetails set journalDetails.JournalID=table2.hID from " + SourceDb + ".dbo.journalDetails join " + SourceDb + ".dbo.journal as table2 on (" + SourceDb + ".dbo.journalDetails.JournalhGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            ' RouteID takes the target ListMaster hID matched through id1, and the insert below
            ' writes it into the target id1.
            Run.NonQuery("update " + SourceDb + ".dbo.journalDetails set journalDetails.RouteID=table2.hID from " + SourceDb + ".dbo.journalDetails join " + TargetDb + ".dbo.ListMaster as table2 on (" + SourceDb + ".dbo.journalDetails.id1 COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            ' Inserts only rows whose JournalID appears in the target journal's JournalID and does
            ' not yet appear in the target journalDetails, so a JournalID already present there is
            ' skipped as a whole.
            Run.NonQuery("INSERT into " + TargetDb + ".dbo.journalDetails ([JournalID],[journalGUID],[create_user],[createTime],[edit_user],[editTime],[EffectDate],[EffectReferance],[AddDescription],[AddAmt],[LessDescription],[LessAmt],[RoundOffAmt],[GrossAmt],[AdjDescription],[AdjAmt],[AdjReferance],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[T11],[T12],[T13],[T14],[T15],[N1],[N2],[N3],[N4],[N5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5],[id1]) SELECT [JournalID],[journalGUID],[create_user],[createTime],[edit_user],[editTime],[EffectDate],[EffectReferance],[AddDescription],[AddAmt],[LessDescription],[LessAmt],[RoundOffAmt],[GrossAmt],[AdjDescription],[AdjAmt],[AdjReferance],[T1],[T2],[T3],[T4],[T5],[T6],[T7],[T8],[T9],[T10],[T11],[T12],[T13],[T14],[T15],[N1],[N2],[N3],[N4],[N5],[D1],[D2],[D3],[D4],[D5],[YN1],[YN2],[YN3],[YN4],[YN5],[RouteID] from " + SourceDb + ".dbo.journalDetails WHERE " + SourceDb + ".dbo.journalDetails.JournalID in (select JournalID from " + TargetDb + ".dbo.journal) AND " + SourceDb + ".dbo.journalDetails.JournalID not in (select JournalID from " + TargetDb + ".dbo.journalDetails)", HisabSys.eConnString.BussinessOrData, 10000)
            ' Where a target AdjReferance equals some source row's JournalhGUID, it is replaced
            ' with that row's journalGUID.
            Run.NonQuery("update " + TargetDb + ".dbo.journalDetails set AdjReferance=table2.journalGUID
                    from " + TargetDb + ".dbo.journalDetails join " + SourceDb + ".dbo.journalDetails as table2
                    on " + TargetDb + ".dbo.journalDetails.AdjReferance COLLATE SQL_Latin1_General_CP1_CI_AS=table2.JournalhGUID COLLATE SQL_Latin1_General_CP1_CI_AS", -100)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'journalDetails route complete

            'Start Routine itemTran
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[ItemTran]') AND name = 'JournalID') BEGIN ALTER TABLE " + SourceDb + ".dbo.ItemTran ADD JournalID int,ItemID int,SaleUnitID int,billUnitID int,TaxID int,binID int END;", -100)
            ' JournalID and the fixed bin ID are set together, and only on rows whose journal was
            ' found.
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set ItemTran.JournalID=table2.hID,binID=78 from " + SourceDb + ".dbo.ItemTran join " + SourceDb + ".dbo.journal as table2 on (" + SourceDb + ".dbo.ItemTran.JournalhGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            ' ItemID uses the source items hID, which the items insert kept in the target.
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set ItemTran.ItemID=table2.hID from " + SourceDb + ".dbo.ItemTran join " + SourceDb + ".dbo.items as table2 on (" + SourceDb + ".dbo.ItemTran.itemGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.itemGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            ' Both sale and bill units take the UnitID computed in the units stage.
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set ItemTran.SaleUnitID=table2.UnitID from " + SourceDb + ".dbo.ItemTran join " + SourceDb + ".dbo.Units as table2 on (" + SourceDb + ".dbo.ItemTran.SaleUnitGuid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.UnitGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set ItemTran.billUnitID=table2.UnitID from " + SourceDb + ".dbo.ItemTran join " + SourceDb + ".dbo.Units as table2 on (" + SourceDb + ".dbo.ItemTran.billUnitGuid COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.UnitGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            ' The same eight tax mappings as for items, and taxID stays null for any other GUID.
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=38 where taxGUID='13743D95-E969-4F63-BF1B-C6D90CB84E2F'", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=42 where taxGUID='11115307-1841-4F96-A28B-1C70182DADAE'", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=43 where taxGUID='20EE5E8E-40C7-4903-B992-75382D65BEE8'", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=44 where taxGUID='8CEDC53F-B753-4D87-915F-EEF1B682966F'", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=45 where taxGUID='446898F4-98BD-4175-A65B-9734849D35FA'", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=80 where taxGUID='39cfed29-1c1c-ec5a-e62f-c048ca380d3b'", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=81 where taxGUID='39cfed42-6ab0-f202-9947-14cff36997fa'", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItemTran set taxID=82 where taxGUID='0776F773-350A-4CCA-B478-0906D1079DAB'", 10000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            ' Keeps ItemTran hIDs, so the ItranID values set from source hIDs in the next stage
            ' match. NCCD and Cess amounts are set to 0, itemtype is forced to 2, and existing
            ' hIDs are skipped.
            Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ItemTran on INSERT into " + TargetDb + ".dbo.ItemTran ([hID],[JournalID],[journalGUID],[ItemID],[barcodeID],[batch],[mybatch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID],[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall],[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxAmt],[NCCDPercent],[NCCDAmt],[CessPercent],[CessAmt],[cst_rt],[gross_amt],[TradeRate],[NetTradeRate],[NetRate],[PrevRate],[TaxableAmt],[NetAmt],[dr_side],[is_memo],[create_user],[createTime],[edit_user],[editTime],[remarks],[referance],[isvalid],[binID],[itemtype],[Excise],[EDamt]) SELECT [hID],[JournalID],[journalGUID],[ItemID],[barcodeID],[batch],[mybatch],[expdt],[qty],[freeqty],[totqty],[totSaleQty],[SaleUnitID],[billqty],[billUnitID],[billRate],[TaxRate],[prate],[mrpall],[mrpbeforetax],[idiscPercent],[TradeDiscPercent],[SplDiscAmt],[TaxID],[TaxAfterDisc],[TaxonFree],[TaxPercent],[TaxAmt],0 as [NCCDPercent],0 as [NCCDAmt],0 as [CessPercent],0 as [CessAmt],[cst_rt],[gross_amt],[TradeRate],[NetTradeRate],[NetRate],[PrevRate],[TaxableAmt],[NetAmt],[dr_side],[is_memo],[create_user],[createTime],[edit_user],[editTime],[remarks],[referance],[isvalid],[binID],2 as [itemtype],[Excise],[EDamt] from " + SourceDb + ".dbo.ItemTran WHERE " + SourceDb + ".dbo.ItemTran.hID not in (select hID from " + TargetDb + ".dbo.ItemTran) set identity_insert " + TargetDb + ".dbo.ItemTran off", HisabSys.eConnString.BussinessOrData, 10000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            'itemTran route complete

            'Start Routine ItranDetails 
            Run.NonQuery("use " + SourceDb + " IF NOT EXISTS (SELECT 1  FROM SYS.COLUMNS WHERE OBJECT_ID = OBJECT_ID(N'[dbo].[ItranDetails]') AND name = 'ItranID') BEGIN ALTER TABLE " + SourceDb + ".dbo.ItranDetails ADD ItranID int,JournalID int,PurchaseInvoice nvarchar(15),PurchaseDate date,brforegst bit,vendorid int END;", -100)
            ' PurchaseInvoice is cut to 15 characters to fit nvarchar(15), with null becoming an
            ' empty string.
            Run.NonQuery("update " + SourceDb + ".dbo.ItranDetails set PurchaseInvoice=LEFT(ISNULL(T1,''), 15),PurchaseDate=D1,brforegst=yn1", 10000)
            ' ItranID takes the ItemTran hID matched by hGUID. The insert below keeps only rows
            ' whose ItranID exists in the target ItemTran.
            Run.NonQuery("update " + SourceDb + ".dbo.ItranDetails set ItranDetails.ItranID=table2.hID from " + SourceDb + ".dbo.ItranDetails join " + SourceDb + ".dbo.ItemTran as table2 on (" + SourceDb + ".dbo.ItranDetails.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            Run.NonQuery("update " + SourceDb + ".dbo.ItranDetails set ItranDetails.JournalID=table2.hID from " + SourceDb + ".dbo.ItranDetails join " + SourceDb + ".dbo.journal as table2 on (" + SourceDb + ".dbo.ItranDetails.JournalhGUID COLLATE SQL_Latin1_General_CP1_CI_AS)=(table2.hGUID COLLATE SQL_Latin1_General_CP1_CI_AS)", 10000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            ' Skips rows whose ItranID is already in the target ItranDetails.
            Run.NonQuery("INSERT into " + TargetDb + ".dbo.ItranDetails ([ItranID],[JournalID],[journalGUID],[PurchaseInvoice],[PurchaseDate],[brforegst],[vendorid],[create_user],[createTime],[edit_user],[editTime]) SELECT [ItranID],[JournalID],[journalGUID],[PurchaseInvoice],[PurchaseDate],[brforegst],[vendorid],[create_user],[createTime],[edit_user],[editTime] from " + SourceDb + ".dbo.ItranDetails WHERE " + SourceDb + ".dbo.ItranDetails.ItranID in (select hID from " + TargetDb + ".dbo.ItemTran) and " + SourceDb + ".dbo.ItranDetails.ItranID not in (select ItranID from " + TargetDb + ".dbo.ItranDetails)", HisabSys.eConnString.BussinessOrData, 10000)
            ProgressBarControl1.PerformStep()
            ProgressBarControl1.Update()
            ' Accounts still at underGroupID 0 after the group lookup fall back to PrimaryLavelID.
            ' For example, an account with no group match and PrimaryLavelID 5 ends with
            ' underGroupID 5.
            Run.NonQuery("Update " + TargetDb + ".dbo.acclist set underGroupID=PrimaryLavelID where underGroupID=0", -100)

        Finally
            ' Runs whether or not a step above threw; a throw then goes on to the caller, which
            ' shows it in place of the success message.
            LocalUsrRole.ResetByCompanyChanged()
        End Try
    End Sub

    ''' <summary>
    ''' SQL Server allows identity_insert to be on for only one table per session at a time. This
    ''' clears it for seven tables before the import turns it on table by table. It also sets
    ''' TargetDb from the target box.
    ''' </summary>
    Private Sub SetAllTableIdentityInsertOff()
        TargetDb = "hisab" + txtTargetDatabase.Text.Trim()
        Run.NonQuery("set identity_insert " + TargetDb + ".dbo.acclist off", -100)
        Run.NonQuery("set identity_insert " + TargetDb + ".dbo.items off", -100)
        Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ItemTran off", -100)
        Run.NonQuery("set identity_insert " + TargetDb + ".dbo.journal off", -100)
        Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ListGroup off", -100)
        Run.NonQuery("set identity_insert " + TargetDb + ".dbo.ListMaster off", -100)
        Run.NonQuery("set identity_insert " + TargetDb + ".dbo.Units off", -100)
    End Sub

    ''' <summary>
    ''' Shows frmWaitWind modally, disposes it once it closes, and then brings this form back to the
    ''' front. Any exception is reported through the shared error display.
    ''' </summary>
    Private Sub WaitWindow()
        Try
            Dim objfrm As New frmWaitWind()
            objfrm.ShowDialog()
            objfrm.Dispose()
            Me.Activate()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
