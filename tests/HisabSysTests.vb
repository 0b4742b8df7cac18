Imports NUnit.Framework
Imports HisabSys

<TestFixture>
Public Class HisabSysTests

    <Test>
    Public Sub AmountInWordsUsesIndianGroupingAndPaisa()
        Assert.AreEqual("Rupees Twelve Lakh Thirty Four Thousand Five Hundreds Sixty Seven and Twenty Five Paisa Only", oLIB.N2W(1234567.25))
    End Sub

    ' An amount box (TxtBoxNum) with nothing selected: Ctrl+C takes the key and copies nothing, without an error.
    <Test>
    Public Sub NumberBoxCtrlCWithNothingSelectedIsTakenQuietly()
        Using t As New HisabSys.Controls.TxtBoxNum
            Dim cmdKey = GetType(HisabSys.Controls.TxtBoxNum).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.IsTrue(CBool(cmdKey.Invoke(t, {New Message(), Keys.C Or Keys.Control})))
        End Using
    End Sub

End Class
