Imports NUnit.Framework

' The stand-in reads the program's queries as SQL Server does.
<TestFixture>
Public Class SchemaTests
    ' A bare select column is named as the query writes it, and an ORDER BY name binds to it before the joined tables:
    ' frmItemHSN orders items joined to ItemHSN (both with hsn) by hsn; frmOpenStockMedicine formats its grid's columns
    ' totQty and netAmt, which the view ItemLedger declares as totqty and NetAmt.
    <Test>
    Public Sub ProgramQueriesKeepTheirColumnNames()
        Dim co = TestCompany.Open("Schema Test Traders")
        Try
            For Each t In {GetType(HisabGST.frmItemHSN), GetType(HisabGST.frmOpenStockMedicine)}
                Dim own As New HashSet(Of Form)
                Dim failed = FormsTests.WithWatch(
                    Sub()
                        Using f As Form = CType(Activator.CreateInstance(t), Form)
                            own.Add(f) : f.Show() : Application.DoEvents() : f.Close()
                        End Using
                    End Sub, own, Nothing)
                Assert.IsEmpty(failed, t.Name & ": " & String.Join(vbLf, failed))
            Next
        Finally
            TestCompany.Delete(co)
        End Try
    End Sub
End Class
