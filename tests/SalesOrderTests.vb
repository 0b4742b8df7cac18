Imports NUnit.Framework
Imports HisabSys.DataMaster

''' <summary>Entry > Sales Order as a user runs it, in a company of its own opened as EntryTests opens one.</summary>
<TestFixture>
Public Class SalesOrderTests
    <OneTimeSetUp>
    Public Sub OpenCompany()
        EntryTests.OpenCompany()
    End Sub

    <OneTimeTearDown>
    Public Sub DeleteCompany()
        EntryTests.DeleteCompany()
    End Sub

    ' An item is made; then Add, the template's customer account picked from the list that opens as the date is left, Save,
    ' and a line of the item entered through Open Details: the order and its line are stored as Convert Sales Order reads
    ' them (SalesOrder, SalesOrderItemTran).
    <Test>
    Public Sub SalesOrderIsSavedWithItsLine()
        EntryTests.Menu("SimpleToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"Units_Simple", Sub(f)
                                  EntryTests.Click(f, "btnAdd")
                                  EntryTests.Type(f, "txtNM", "Pieces")
                                  EntryTests.Type(f, "txtSymbol", "PCS")
                                  EntryTests.Click(f, "btnEdit")
                              End Sub}})
        EntryTests.Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
             {"frmItems1", Sub(f)
                               EntryTests.Click(f, "btnAdd")
                               EntryTests.Type(f, "txtNM", "Order Soap")
                               EntryTests.Pick(f, "cboUnit", "PCS")
                               EntryTests.Pick(f, "cboTaxType", "GST 0%")
                               EntryTests.Click(f, "btnEdit")
                           End Sub}})
        EntryTests.Menu("SalesOrderToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmSalesOrder", Sub(f)
                                   EntryTests.Click(f, "btnAdd")
                                   EntryTests.Ctl(Of Control)(f, "dtJournalDt").Focus()
                                   EntryTests.Click(f, "btnEdit")
                                   EntryTests.Click(f, "btnOpenDetails")
                               End Sub},
             {"CustomerListRoute", Sub(l) EntryTests.Row(l, "nm", "Customer")},
             {"frmItemListGrid", Sub(l) EntryTests.Row(l, "nm", "Order Soap")},
             {"SalesOrderTranGST", Sub(f)
                                       EntryTests.Click(f, "btnAdd")
                                       EntryTests.Type(f, "txtQty", "5")
                                       EntryTests.Type(f, "txtBillRate", "30")
                                       EntryTests.Click(f, "btnEdit")
                                   End Sub}})
        Assert.IsEmpty(EntryTests.Said, String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(150, oSQL.Run.GetValue("SELECT NetAmt FROM SalesOrderItemTran WHERE ItemNm = 'Order Soap' AND qty = 5 AND T1 = 'Customer' AND voucher_id = '1'"))
        Assert.AreEqual(150, oSQL.Run.GetValue("SELECT dr_amt FROM SalesOrder WHERE EntryType = 'SalesOrder' AND dr_side = 0 AND T1 = 'Customer'")) ' its total, kept as the details close
    End Sub
End Class
