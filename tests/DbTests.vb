Imports System.Data.SqlClient
Imports NUnit.Framework
Imports HisabSys
Imports HisabSys.DataMaster

' HisabSys's data access, company creation and the schema's procedures and ledgers, against the SQL Server stand-in
' that SqlServerStandIn starts.
<TestFixture>
Public Class DbTests
    Private Const Sec As String = "<security-code>" ' the program's start code (HisabGstES.MainSql)
    Private Shared Co As String

    ' Business and system data on SQL Server, catalog hisab, as MainSql.Config sets them.
    Friend Shared Sub UseCatalog(db As String)
        With New Config.Init(Sec) ' the licence settings of the start (MainSql.Config)
            .SetAuthentication(eAuthoringMode.HisabKeyGen, "20271231", "<KEY_VALUE>")
            .SetAppLockData("HisabGSTV1.NET.4.5.2", "PUT-APP-LOCK-PASSWORD-HERE", 56478)
        End With
        SystemData.Master.InitProductName(Sec, SqlServerStandIn.Home & "\", "Hisab GST") ' install folder (DATA\, BIN\)
        SystemData.Master.InitSysDatabaseType(Sec, eDataBaseTyp.SQLServer)
        GetType(SystemData.Master).GetMethod("GetTcpIpFromTxtFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing) ' the server's address (tcpip.txt), as Config.Init.Submit reads it
        Dim d As New DataManager.SQL(SystemData.Master.LoginNm, db, SystemData.Master.LoginPwd(Sec), True)
    End Sub

    ' WinForms is started on the test thread first, as the program's UI thread starts it before any wait window opens.
    <OneTimeSetUp>
    Public Sub StartUi()
        Application.DoEvents()
    End Sub

    <SetUp>
    Public Sub SetUp()
        UseCatalog(If(Co Is Nothing, "hisab", "hisab" & Co))
    End Sub

    Friend Shared Function Cs(db As String) As String
        Return oSQL.mkConnString(db, SystemData.Master.LoginNm, SystemData.Master.LoginPwd(Sec))
    End Function

    Private Shared Function Proc(name As String, ParamArray p As Object()) As List(Of SqlParameter)
        Dim ps = oSQL.Paramertic.MkParam3Collection(100)
        For i = 0 To p.Length - 1 Step 3
            ps.Add(oSQL.Paramertic.MkParam(CStr(p(i)), CType(p(i + 1), SqlDbType), p(i + 2)))
        Next
        oSQL.Paramertic.RunStored(name, eConnString.BussinessOrData, ps, -100)
        Return ps
    End Function

    <Test>
    Public Sub OpenQueryFillsRowsAndSchemaKey()
        Dim dt = oSQL.openQuery("SELECT hID, nm FROM acclist WHERE hID = 29", Cs("hisab"))
        Assert.AreEqual("Sales Accounts", dt.Rows(0)("nm"))
        Assert.AreEqual("hID", BS.GetKeyField(dt))
    End Sub

    <Test>
    Public Sub RunAndGetValueWriteAndReadBack()
        Assert.AreEqual(1, oSQL.Run.NonQuery("INSERT INTO ListGroup (nm) VALUES ('Test group')", Cs("hisab")))
        Assert.AreEqual("Test group", oSQL.Run.GetValue("SELECT nm FROM ListGroup WHERE nm = 'TEST GROUP '", Cs("hisab")))
    End Sub

    ' An insert on the caller's own open connection gives the new row's id and leaves that connection open for its next command.
    <Test>
    Public Sub InsertAndGetNewAutoIDKeepsTheCallersConnection()
        Using c As New SqlConnection(Cs("hisab"))
            c.Open()
            Dim id = oSQL.Run.InsertAndGetNewAutoID("INSERT INTO ListGroup (nm) VALUES ('Id group')", c)
            Assert.AreEqual(ConnectionState.Open, c.State)
            Assert.AreEqual(id, New SqlCommand("SELECT hID FROM ListGroup WHERE nm = 'Id group'", c).ExecuteScalar())
        End Using
    End Sub

    <Test>
    Public Sub DatabaseAndTableExistence()
        Assert.IsTrue(oSQL.IsDatabaseExist5("hisab"))
        Assert.IsFalse(oSQL.IsDatabaseExist5("hisab999"))
        Assert.IsTrue(oSQL.IsTableExist5("journal", Cs("hisab")))
        Assert.IsFalse(oSQL.IsTableExist5("AccountsLedger", Cs("hisab")))
    End Sub

    <Test>
    Public Sub StoredProcedureReportsSuccessAndError()
        Dim bad = Proc("usp_InsertJournal", "@EntryType", SqlDbType.Char, "Payment")
        Assert.AreEqual(False, bad(0).Value)
        Assert.AreEqual(1, bad(1).Value)
        Assert.AreEqual("Account not selected", bad(2).Value)
    End Sub

    Private Shared Sub CreateCompany()
        If Co IsNot Nothing Then Return
        Assert.IsTrue(SystemData.Master.IsValidCompanyTableSure) ' makes master.company, as the start does
        Co = SystemData.Company.Master.CreateNewCompanyThermo("Test Traders", New Date(2024, 4, 1))
        UseCatalog("hisab" & Co)
    End Sub

    <Test>
    Public Sub CreateCompanyRestoresTheTemplate()
        CreateCompany()
        Assert.IsTrue(oSQL.IsDatabaseExist5("hisab" & Co), Co)
        Dim cs1 = Cs("hisab" & Co)
        Assert.AreEqual("Test Traders", oSQL.Run.GetValue("SELECT co_nm FROM company WHERE co_code = '" & Co & "'", cs1).ToString.Trim)
        Assert.AreEqual("Sales Accounts", oSQL.Run.GetValue("SELECT nm FROM acclist WHERE hID = 29", cs1))
    End Sub

    ' The company is deleted as the program deletes one (its database dropped), so that later tests meet a new install.
    <OneTimeTearDown>
    Public Sub DeleteCompany()
        If String.IsNullOrEmpty(Co) Then Return
        UseCatalog("hisab")
        Assert.IsTrue(SystemData.Company.Master.del(Co, True))
        Assert.IsFalse(oSQL.IsDatabaseExist5("hisab" & Co))
        Co = Nothing
    End Sub

    ' A voucher saved as the entry screens save it (SalesGST, frmPurchaseMedicineWholesale, CashbookPaymentNew); returns
    ' the row the screen shows (hID, journalGUID), which its item lines point at.
    Private Shared ReadOnly Dt As New Date(2024, 5, 10) ' sent as the screens' ToLongDateString text in the program's culture
    Friend Shared Function Voucher(sp As String, entry As String, dr As Integer, cr As Integer, amt As Decimal, side As Integer) As DataRow
        Dim ps = Proc(sp, "@journal_dt", SqlDbType.NVarChar, Dt.ToString("D", oLIB.CULTURE.GetIndia), "@EntryType", SqlDbType.Char, entry, "@entryScreen", SqlDbType.Char, entry,
                      "@DrAccID", SqlDbType.Int, dr, "@CrAccID", SqlDbType.Int, cr, "@dr_amt", SqlDbType.Decimal, amt, "@dr_side", SqlDbType.Int, side,
                      "@create_user", SqlDbType.Int, 1)
        Assert.AreEqual(True, ps(0).Value, CStr(ps(2).Value))
        Return oSQL.openQuery("SELECT TOP 1 hID, journalGUID FROM journal WHERE EntryType = '" & entry & "' AND dr_side = " & side & " ORDER BY hID DESC").Rows(0)
    End Function

    ' An item line as GaldatecGST (sale) and frmPurTranWholesaleGST (purchase) save it.
    Friend Shared Sub Line(j As DataRow, item As Object, qty As Decimal, rate As Decimal, side As Integer, ref As String)
        Dim ps = Proc("usp_InsertItemTran", "@JournalID", SqlDbType.Int, j("hID"), "@journalGUID", SqlDbType.Char, j("journalGUID"), "@ItemID", SqlDbType.Int, item,
                      "@batch", SqlDbType.NVarChar, "B1", "@qty", SqlDbType.Decimal, qty, "@totqty", SqlDbType.Decimal, qty, "@totSaleQty", SqlDbType.Decimal, qty,
                      "@billRate", SqlDbType.Decimal, rate, "@prate", SqlDbType.Decimal, 60D, "@TaxPercent", SqlDbType.Decimal, 0D, "@TaxableAmt", SqlDbType.Decimal, qty * rate,
                      "@NetAmt", SqlDbType.Decimal, qty * rate, "@dr_side", SqlDbType.Int, side, "@referance", SqlDbType.VarChar, ref, "@isvalid", SqlDbType.Bit, 1,
                      "@itemtype", SqlDbType.Int, 2, "@create_user", SqlDbType.Int, 1)
        Assert.AreEqual(True, ps(0).Value, CStr(ps(2).Value))
    End Sub

    <Test>
    Public Sub SalePurchaseAndPaymentShowInTheLedgers()
        CreateCompany()
        Assert.AreEqual(1, oSQL.Run.NonQuery("INSERT INTO items (nm) VALUES ('Test item')"))
        Dim item = oSQL.Run.GetValue("SELECT hID FROM items WHERE nm = 'Test item'")
        Dim ref = Guid.NewGuid.ToString
        Line(Voucher("usp_AddPurchaseSale", "Purchase", 30, 27, 600D, 1), item, 10D, 60D, 1, ref) ' cash purchase
        Dim sale = Voucher("usp_AddPurchaseSale", "Sales", 29, 27, 400D, 0) ' cash sale
        Line(sale, item, 4D, 100D, 0, ref)
        Voucher("usp_InsertJournal", "Payment", 42, 27, 150D, 1) ' transport paid in cash
        ' the balance and stock queries of frmPurchaseMedicineWholesale.4 / frmItemLedger, the bill totals of SalesGST
        Dim upTo = " AND journal_dt <= " & oLIB.Dates.ToSaveSql(Dt)
        Assert.AreEqual(-350D, oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = 27" & upTo))
        Assert.AreEqual(-400D, oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE DrAccID = 29" & upTo))
        Assert.AreEqual(150D, oSQL.Run.GetValue("SELECT SUM(dr_amt) FROM AccountsLedger WHERE DrAccID = 42 AND dr_side=1" & upTo))
        Assert.AreEqual(0D, oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger"))
        Assert.AreEqual(6D, oSQL.Run.GetValue("SELECT SUM(SignedSaleQty) FROM ItemLedger WHERE itemID = " & item.ToString & upTo))
        Dim bill = oSQL.openQuery("SELECT SUM(SignedAmt) AS SalesAmt,SUM(TaxAmt) AS VAT FROM ItemLedger WHERE journalGUID = " & oLIB.Strings.ToSave(sale("journalGUID").ToString), -100)
        Assert.AreEqual(-400D, bill.Rows(0)("SalesAmt"))
    End Sub

    <Test>
    Public Sub EditAndDeleteKeepBothSidesOfAVoucher()
        CreateCompany()
        Dim g = Voucher("usp_InsertJournal", "Payment", 44, 43, 100D, 1)("journalGUID").ToString
        Dim ps = Proc("usp_UpdateJournal", "@journalGUID", SqlDbType.VarChar, g, "@DrAccID", SqlDbType.Int, 44, "@CrAccID", SqlDbType.Int, 43,
                      "@dr_amt", SqlDbType.Decimal, 120D, "@dr_side", SqlDbType.TinyInt, 1, "@edit_user", SqlDbType.Int, 1,
                      "@journal_dt", SqlDbType.NVarChar, Dt.ToString("D", oLIB.CULTURE.GetIndia), "@journal_remarks", SqlDbType.VarChar, "edited") ' as CashbookPaymentNew
        Assert.AreEqual(True, ps(0).Value, CStr(ps(2).Value))
        Dim w = " FROM AccountsLedger WHERE journalGUID = " & oLIB.Strings.ToSave(g)
        Assert.AreEqual(120D, oSQL.Run.GetValue("SELECT SUM(amount)" & w & " AND DrAccID = 44"))
        Assert.AreEqual(-120D, oSQL.Run.GetValue("SELECT SUM(amount)" & w & " AND DrAccID = 43"))
        Assert.AreEqual(2, oSQL.Run.GetValue("SELECT COUNT(*)" & w & " AND journal_remarks = 'edited' AND EntryType = 'Payment'"))
        Assert.AreEqual(True, Proc("usp_DeleteJournal", "@edit_user", SqlDbType.Int, 1, "@journalGUID", SqlDbType.Char, g)(0).Value)
        Assert.AreEqual(0, oSQL.Run.GetValue("SELECT COUNT(*)" & w))
    End Sub
End Class
