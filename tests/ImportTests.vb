Imports NUnit.Framework
Imports Newtonsoft.Json.Linq
Imports HisabSys.DataMaster

''' <summary>Entry-level > Import Purchase Bill as a user runs it (EntryTests' company and menu driver): a supplier's bill
''' in the file of Transaction Import Model is opened in the window, its lines shown, and Import makes it a purchase.</summary>
<TestFixture>
Public Class ImportTests
    Private Shared Folder As String

    <OneTimeSetUp>
    Public Sub OpenCompany()
        EntryTests.OpenCompany()
        Folder = IO.Path.Combine(IO.Path.GetTempPath(), "hisab-import-" & Process.GetCurrentProcess().Id)
        IO.Directory.CreateDirectory(Folder)
    End Sub

    <OneTimeTearDown>
    Public Sub DeleteCompany()
        EntryTests.DeleteCompany()
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>The window's Open: the file named in the file dialog that it shows, then Import.</summary>
    Private Shared Sub Import(file As String)
        EntryTests.Menu("ImportPurchaseBillToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"ImportPurchaseBill", Sub(f)
                                       EntryTests.Click(f, "btnOpen")
                                       EntryTests.Click(f, "btnImport")
                                   End Sub},
             {"DialogForm", Sub(d)
                                Dim all = d.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Append(c)).ToList
                                all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                d.CancelButton = Nothing ' not pressed after Open as the window closes
                                all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                            End Sub},
             {"frmErrorBox", Sub(e) ' its message kept; closed as its X does (its Cancel ends the program)
                                 EntryTests.Said.Add(EntryTests.Ctl(Of Control)(e, "txtError").Text.Trim)
                                 e.CancelButton = Nothing
                                 e.Close()
                             End Sub}})
    End Sub

    ' Transaction Import Model's file filled in as a bill of the template's supplier for two items made in the item master
    ' (GST 12 % and 18 %): Import stores it as a purchase of that supplier with its two lines and their GST, as the purchase
    ' window and the item ledger read it; a file that is no JSON shows the parse error and imports nothing.
    <Test>
    Public Sub PurchaseBillFileIsImportedWithItsLinesAndGst()
        EntryTests.Menu("SimpleToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"Units_Simple", Sub(f)
                                  EntryTests.Click(f, "btnAdd")
                                  EntryTests.Type(f, "txtNM", "Numbers")
                                  EntryTests.Type(f, "txtSymbol", "NOS")
                                  EntryTests.Click(f, "btnEdit")
                              End Sub}})
        For Each it In {"Paracetamol 500|12% GST", "Soap Bar 100g|18% GST"}
            EntryTests.Menu("ItemsProductsToolStripMenuItem_Click_1", New Dictionary(Of String, Action(Of Form)) From {
                 {"frmItems1", Sub(f)
                                   EntryTests.Click(f, "btnAdd")
                                   EntryTests.Type(f, "txtNM", it.Split("|"c)(0))
                                   EntryTests.Pick(f, "cboUnit", "NOS")
                                   EntryTests.Pick(f, "cboTaxType", it.Split("|"c)(1))
                                   EntryTests.Click(f, "btnEdit")
                               End Sub}})
        Next
        Dim model As JArray = Nothing
        EntryTests.Menu("TransactionImportModelToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"ImportModel", Sub(f) model = JArray.Parse(EntryTests.Ctl(Of Control)(f, "txtModel").Text)}})
        Dim bill As New JArray
        For Each line In {New With {.Item = "Paracetamol 500", .Qty = 20, .Free = 2, .Rate = 48, .Gst = 12}, New With {.Item = "Soap Bar 100g", .Qty = 30, .Free = 0, .Rate = 24, .Gst = 18}}
            Dim j = CType(model(0).DeepClone, JObject)
            j("DocDtls")("No") = "GP-102" : j("DocDtls")("Dt") = "15/06/2024"
            j("SellerDtls")("LglNm") = "Supplier"
            j("ItemList")("PrdDesc") = line.Item : j("ItemList")("Qty") = line.Qty : j("ItemList")("FreeQty") = line.Free
            j("ItemList")("UnitPrice") = line.Rate : j("ItemList")("GstRt") = line.Gst
            bill.Add(j)
        Next
        Dim file = IO.Path.Combine(Folder, "gp102.json")
        IO.File.WriteAllText(file, bill.ToString)

        Import(file)
        Assert.AreEqual({"Bill GP-102 of Supplier imported: 2 lines, 1925.00"}, EntryTests.Said) ' 960 + 115.20 GST, 720 + 129.60 GST, rounded as the purchase window rounds
        Dim guid = CStr(oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE EntryType = 'Purchase' AND dr_side = 1 AND CrAccID = 36 AND voucher_id = 'GP-102'")).Trim
        Assert.AreEqual({1680D, 244.8D}, oSQL.openQuery("SELECT TotGross, TotTax FROM ItemTranGroupByJournalGUID WHERE journalGUID = '" & guid & "'").Rows(0).ItemArray.Select(Function(v) CDec(v)))
        Dim ledger = oSQL.openQuery("SELECT nm, qty, freeqty, TaxPercent, TaxAmt, NetAmt FROM ItemLedger WHERE journalGUID = '" & guid & "' ORDER BY hID")
        CollectionAssert.AreEqual({"Paracetamol 500|20|2|12|115.2|1075.2", "Soap Bar 100g|30|0|18|129.6|849.6"},
                                  ledger.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), CStr(v).Trim)))))
        Dim shown As String = Nothing ' the purchase window lists the bill's lines with their tax
        EntryTests.Menu("PurchaseRegisterToolStripMenuItem_Click", New Dictionary(Of String, Action(Of Form)) From {
             {"frmPurchaseMedicineWholesale", Sub(f)
                                                  Dim g = EntryTests.Ctl(Of DataGridView)(f, "DataGridView1")
                                                  shown = EntryTests.Ctl(Of Control)(f, "txtVouNum").Text & ": " & String.Join(", ", g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString.Trim & " " & CDec(r.Cells(8).Value).ToString("0")))
                                              End Sub}})
        Assert.AreEqual("GP-102: Paracetamol 500 12, Soap Bar 100g 18", shown)

        IO.File.WriteAllText(file, "not json at all")
        Import(file)
        StringAssert.StartsWith("Unexpected character encountered while parsing value: n.", String.Join(vbLf, EntryTests.Said))
        Assert.AreEqual(1, oSQL.Run.GetValue("SELECT COUNT(*) FROM journal WHERE EntryType = 'Purchase' AND dr_side = 1"))

        ' A rate of more than seven digits comes in to the paisa.
        bill(1)("DocDtls")("No") = "GP-103" : bill(1)("ItemList")("UnitPrice") = 1234567.89D
        IO.File.WriteAllText(file, New JArray(bill(1)).ToString)
        Import(file)
        Assert.AreEqual(1234567.89D, CDec(oSQL.Run.GetValue("SELECT billRate FROM itemtran WHERE journalID = (SELECT hID FROM journal WHERE voucher_id = 'GP-103' AND EntryType = 'Purchase' AND dr_side = 1)")), String.Join(vbLf, EntryTests.Said))
    End Sub
End Class
