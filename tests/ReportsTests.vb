' Previews a report file with a record-selection formula and one parameter value, then checks that
' the newest viewer window's ReportDocument carries all three.
Imports NUnit.Framework
Imports CrystalDecisions.CrystalReports.Engine

' HisabSAP's report helper, as the program's report menus call it.
<TestFixture>
Public Class ReportsTests

    <Test>
    Public Sub PreviewShowsTheReportWithItsFormulaAndParameter()
        DbTests.UseCatalog("hisab")
        Dim opts As New HisabSys.sCrystalAttribs("Sales")
        opts.WinTitle = "Sales Register"
        HisabSAP.Reports.Preview("SalesRegister.rpt", opts, "{Sales.hID} > 0", New ArrayList From {"April 2024"})
        ' Last picks the newest open viewer, so a viewer left open earlier is not the one checked.
        Dim frm As HisabSAP.frmCRYSTAL_SAP_VIEWER = Application.OpenForms.OfType(Of HisabSAP.frmCRYSTAL_SAP_VIEWER)().Last()
        Try
            Dim doc As ReportDocument = CType(frm.ViewerRef1.ReportSource, ReportDocument)
            StringAssert.EndsWith("SalesRegister.rpt", doc.FileName)
            Assert.AreEqual("{Sales.hID} > 0", doc.RecordSelectionFormula)
            Dim value As Object = Nothing
            ' Keeps the last discrete value of the first parameter field; with one value passed,
            ' that is "April 2024".
            For Each v As CrystalDecisions.Shared.ParameterDiscreteValue In doc.DataDefinition.ParameterFields(0).CurrentValues
                value = v.Value
            Next
            Assert.AreEqual("April 2024", value)
            Assert.AreEqual("SalesRegister.rpt", frm.myReportName)
        Finally
            ' Closed even when a check fails, so no stale viewer stays open.
            frm.Close()
        End Try
    End Sub

End Class
