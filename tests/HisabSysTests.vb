Imports NUnit.Framework
Imports HisabSys

<TestFixture>
Public Class HisabSysTests

    <Test>
    Public Sub AmountInWordsUsesIndianGroupingAndPaisa()
        Assert.AreEqual("Rupees Twelve Lakh Thirty Four Thousand Five Hundreds Sixty Seven and Twenty Five Paisa Only", oLIB.N2W(1234567.25))
    End Sub

End Class
