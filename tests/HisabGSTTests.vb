Imports NUnit.Framework

<TestFixture>
Public Class HisabGSTTests

    ' The amount in words that the sale bills print (SalesGST, frmSalesMedicineRetail).
    <Test>
    Public Sub BillAmountInWordsCountsFilsFromTheDecimals()
        Assert.AreEqual("One Thousand Two Hundreds Thirty Four K.D and Five Hundreds Fils Only", New HisabGST.oAccounts().AmountToKD(1234.5))
    End Sub

End Class
