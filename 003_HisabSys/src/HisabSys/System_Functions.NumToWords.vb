' Spells amounts out in English words. N2W passes its input straight to Spell.RupeesToWord.
' NumToWords is recursive: each call writes the leading three-digit group and its scale word, then
' calls itself on the remainder with the decimal part carried along. Once the integer part reaches
' zero, the fraction rounded to two places is spelled as a whole number after "And".
Namespace HisabSys
Partial Public Class oLIB

    Public Shared Function N2W(ByVal MyNumber As Object) As String
        Return Spell.RupeesToWord(MyNumber)
    End Function

    ''' <summary>
    ''' wAmount carries the text built so far through the recursion. nSet is recomputed from the
    ''' digit count before it is used, so the value passed in does not change the result.
    ''' </summary>
    Public Shared Function NumToWords(ByVal nAmount As String, Optional ByVal wAmount As String = Nothing, Optional ByVal nSet As Object = Nothing) As String
        If Not IsNumeric(nAmount) Then
            Return "Please enter numeric values only."
        Else
            Dim decimalPart As String = String.Empty
            ' The fraction, dot included, is split off so CLng sees only integer digits: "1234.5"
            ' gives "1234" and ".5".
            If InStr(nAmount, ".") <> 0 Then decimalPart = nAmount.Substring(nAmount.IndexOf("."))
            nAmount = Replace(nAmount, decimalPart, String.Empty)
            Try
                Dim intAmount As Long = CLng(nAmount)
                If intAmount > 0 Then
                    ' nSet is the digit count divided by three, rounded up (4 digits gives 2, 3
                    ' digits gives 1). For 1234, eAmount is the leading group 1 and multiplier is
                    ' 1000.
                    nSet = IIf((intAmount.ToString.Trim.Length / 3 > CLng(intAmount.ToString.Trim.Length / 3)), CLng(intAmount.ToString.Trim.Length / 3) + 1, CLng(intAmount.ToString.Trim.Length / 3))
                    Dim eAmount As Long = CLng(Left(intAmount.ToString.Trim, (intAmount.ToString.Trim.Length - ((nSet - 1) * 3))))
                    Dim multiplier As Long = 10 ^ ((nSet - 1) * 3)

                    Dim Ones As String() = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine"}
                    Dim Teens As String() = {"", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
                    Dim Tens As String() = {"", "Ten", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}
                    Dim HMBT As String() = {"", "", "Thousand", "Million", "Billion", "Trillion", "Quadrillion", "Quintillion"}

                    intAmount = eAmount

                    Dim x As Integer = intAmount \ 100
                    intAmount = intAmount Mod 100
                    Dim y As Integer = intAmount \ 10
                    intAmount = intAmount Mod 10
                    Dim z As Integer = intAmount \ 1

                    If x > 0 Then wAmount = wAmount & Ones(x) & " Hundred "
                    If y > 0 Then
                        If y = 1 And z > 0 Then
                            wAmount = wAmount & Teens(z) & " "
                        Else
                            wAmount = wAmount & Tens(y) & IIf(z > 0, " ", " ")
                            If z > 0 Then wAmount = wAmount & Ones(z) & " "
                        End If
                    Else
                        If z > 0 Then wAmount = wAmount & Ones(z) & " "
                    End If
                    ' HMBT is indexed by the group count, so the lowest group adds no scale word
                    ' and the second group adds Thousand.
                    wAmount = wAmount & HMBT(nSet) & " "
                    ' For 1234.5 this call writes One Thousand and recurses on "234.5", which adds
                    ' Two Hundred Thirty Four and recurses on "0.5".
                    wAmount = NumToWords(CStr(CLng(nAmount) - (eAmount * multiplier)).Trim & decimalPart, wAmount, nSet - 1)
                Else
                    ' With no integer left, the fraction is joined back to the zero, so "0.5"
                    ' becomes 50 and the text ends in "And Fifty".
                    If Val(nAmount) = 0 Then
                        nAmount = nAmount & decimalPart
                        decimalPart = String.Empty
                    End If
                    If Math.Round(Val(nAmount), 2) * 100 > 0 Then wAmount = Trim(NumToWords(CStr(Math.Round(Val(nAmount), 2) * 100), Trim(wAmount) & " And ", 1))
                End If
            Catch cx As Exception
                MessageBox.Show("Error Encountered: " & cx.Message, "Convert Numbers To Words", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return "!#ERROR_ENCOUNTERED"
            End Try

            If IsNothing(wAmount) Then
                wAmount = String.Empty
            Else
                wAmount = IIf(InStr(wAmount.Trim.ToLower, "") <> 0, wAmount.Trim, wAmount.Trim & " ")
            End If
            Return wAmount
        End If
    End Function

End Class
End Namespace
