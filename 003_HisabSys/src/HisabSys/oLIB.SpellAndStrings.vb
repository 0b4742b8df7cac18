' Converts amounts to English words under the Indian numbering system and provides string helpers
' for list matching, casing, searching, digit extraction, padding, wrapping and building quoted
' filter text. In Spell, RupeesToWord splits the number into paisa, a final three-digit hundreds
' block and then two-digit groups, and passes each piece down through ConvertHundreds, ConvertTens
' and ConvertDigit. The Left and Right calls inside Spell resolve to the sibling Strings class,
' whose wrappers forward to Microsoft.VisualBasic.Strings. The Strings members share no state and
' can be called in any order.
Imports System.ComponentModel

Namespace HisabSys
Partial Public Class oLIB

    Partial Private NotInheritable Class Spell
        ''' <summary>
        ''' Returns text of the form "Rupees &lt;words&gt; and &lt;words&gt; Paisa Only". For
        ''' example, 1234.5 becomes "Rupees One Thousand Two Hundreds Thirty Four and Fifty  Paisa
        ''' Only". Parameters and locals are untyped, so they are Object and are late bound.
        ''' </summary>
        Public Shared Function RupeesToWord(MyNumber)
            Dim Paisa
            Dim DecimalPlace, Count
            ' Only the even slots are filled because the group counter moves in steps of two, so
            ' the slots used are 0, 2, 4, 6 and 8.
            Dim Place(9) As String
            Dim sRupees, sPaisa, iDecimalPlace As String
            Place(0) = " Thousand "
            Place(2) = " Lakh "
            Place(4) = " Crore "
            Place(6) = " Arab "
            Place(8) = " Kharab "
            ' From here on, any runtime error moves on to the next statement instead of leaving
            ' the function.
            On Error Resume Next

            ' Convert MyNumber to a string, trimming extra spaces.
            MyNumber = Trim(Str(MyNumber))

            ' Find decimal place.
            DecimalPlace = InStr(MyNumber, ".")

            ' If we find decimal place...
            If DecimalPlace > 0 Then
                ' Convert Paisa
                Paisa = Strings.Left(Mid(MyNumber, DecimalPlace + 1) & "00", 2)

                ' The fraction is padded with "00" and cut to two digits, so ".5" reads as 50 and
                ' ".05" reads as 5 ("Five"); any further digits are dropped, not rounded.
                sPaisa = " and " & ConvertTens(Paisa) & " Paisa"

                ' Strip off paisa from remainder to convert.
                MyNumber = Trim(Strings.Left(MyNumber, DecimalPlace - 1))
            End If

            ' This holds the last one or two digits. In the loop below the same variable is reused
            ' for the current two-digit group.
            iDecimalPlace = Strings.Right(MyNumber, 2)
            ' If MyNumber length is just two digits...
            If Len(MyNumber) > 0 And Len(MyNumber) <= 2 Then

                ' With at most two digits, the whole amount is either one digit or a tens pair. So
                ' 7 gives "Rupees Seven Only" and 45 gives "Rupees Forty Five Only".
                If Len(iDecimalPlace) = 1 Then
                    sRupees = ConvertDigit(iDecimalPlace)
                    RupeesToWord = "Rupees " & sRupees & sPaisa & " Only"
                    Exit Function
                ElseIf Len(iDecimalPlace) = 2 Then
                    sRupees = ConvertTens(iDecimalPlace)
                    RupeesToWord = "Rupees " & sRupees & sPaisa & " Only"
                    Exit Function
                End If

            End If

            ' The last three digits always form the hundreds block. When they are all zero,
            ' ConvertHundreds returns Nothing and that adds no text to the result.
            Dim sHundreds, iHundreds As String
            iHundreds = Strings.Right(MyNumber, 3)
            sHundreds = ConvertHundreds(iHundreds)
            ' What remains is consumed from the right, two digits per pass. A three-digit amount
            ' leaves an empty string, so the loop does not run.
            MyNumber = Strings.Left(MyNumber, Len(MyNumber) - 3)

            ' Count indexes Place: 0 is Thousand, 2 is Lakh, 4 is Crore, 6 is Arab and 8 is
            ' Kharab.
            Count = 0

            Do While MyNumber <> ""
                iDecimalPlace = Strings.Right(MyNumber, 2)

                ' A single leading digit is the last group, so ConvertDigit reads it on its own.
                If Len(MyNumber) = 1 Then
                    ' A zero group earlier leaves sRupees holding only a label such as " Thousand
                    ' ". When sRupees matches one of these label-only forms, it is replaced rather
                    ' than prefixed, so the bare label disappears. For 100000: the Thousand group
                    ' is "00", which gives " Thousand ", and then "1" replaces it, giving "One
                    ' Lakh ".
                    If Trim(sRupees) = "Thousand" Or Trim(sRupees) = "Lakh  Thousand" Or Trim(sRupees) = "Lakh" Or Trim(sRupees) = "Crore" Or Trim(sRupees) = "Crore  Lakh  Thousand" Or Trim(sRupees) = "Arab  Crore  Lakh  Thousand" Or Trim(sRupees) = "Arab" Or Trim(sRupees) = "Kharab  Arab  Crore  Lakh  Thousand" Or Trim(sRupees) = "Kharab" Then
                        sRupees = ConvertDigit(iDecimalPlace) & Place(Count)
                        MyNumber = Strings.Left(MyNumber, Len(MyNumber) - 1)
                    Else
                        sRupees = ConvertDigit(iDecimalPlace) & Place(Count) & sRupees
                        MyNumber = Strings.Left(MyNumber, Len(MyNumber) - 1)
                    End If
                Else
                    ' This is the two-digit version of the label-only check above. A new group
                    ' replaces leftover place labels instead of being joined in front of them.
                    If Trim(sRupees) = "Thousand" Or Trim(sRupees) = "Lakh  Thousand" Or Trim(sRupees) = "Lakh" Or Trim(sRupees) = "Crore" Or Trim(sRupees) = "Crore  Lakh  Thousand" Or Trim(sRupees) = "Arab  Crore  Lakh  Thousand" Or Trim(sRupees) = "Arab" Then
                        sRupees = ConvertTens(iDecimalPlace) & Place(Count)
                        MyNumber = Strings.Left(MyNumber, Len(MyNumber) - 2)
                    Else

                        ' A zero group at the Lakh, Crore or Arab position yields only its label.
                        ' The words built so far are kept and the label is skipped. For 10005000:
                        ' "05" gives "Five Thousand ", "00" at Lakh is skipped, and "1" gives "One
                        ' Crore Five Thousand ".
                        If Trim(ConvertTens(iDecimalPlace) & Place(Count)) = "Lakh" Or Trim(ConvertTens(iDecimalPlace) & Place(Count)) = "Crore" Or Trim(ConvertTens(iDecimalPlace) & Place(Count)) = "Arab" Then
                            sRupees = sRupees
                            MyNumber = Strings.Left(MyNumber, Len(MyNumber) - 2)
                        Else
                            sRupees = ConvertTens(iDecimalPlace) & Place(Count) & sRupees
                            MyNumber = Strings.Left(MyNumber, Len(MyNumber) - 2)
                        End If

                    End If
                End If
                ' Each pass moves to the next higher Indian place, so each name covers two digits
                ' after the first three.
                Count = Count + 2
            Loop

            ' Higher groups come first, then the hundreds block, then the paisa clause. Pieces
            ' that were never set are Nothing and join as empty text.
            RupeesToWord = "Rupees " & sRupees & sHundreds & sPaisa & " Only"
        End Function

        ''' <summary>
        ''' Takes the last three digits as text. For example, "305" gives "Three Hundreds Five" and
        ''' "042" gives "Forty Two".
        ''' </summary>
        Private Shared Function ConvertHundreds(MyNumber)
            Dim Ret As String
            ' Takes a number less than 1000 and formats it as
            '  hundreds, tens, and ones.

            ' If MyNumber is zero, nothing to convert.
            If Val(MyNumber) = 0 Then Exit Function

            ' Insert leading zeros up to size of three.
            MyNumber = Strings.Right("000" & MyNumber, 3)

            ' Convert the hundreds place.
            If Strings.Left(MyNumber, 1) <> "0" Then
                ' The hundreds word always ends with a space, and Trim removes it at the end when
                ' no tens or ones follow.
                Ret = ConvertDigit(Strings.Left(MyNumber, 1)) & " Hundreds "
            End If

            ' Convert the tens and ones place.
            If Mid(MyNumber, 2, 1) <> "0" Then
                ' When the tens digit is not zero, ConvertTens handles the teens and compound
                ' tens. Otherwise only the ones digit is spelled out, so "305" does not pass
                ' through ConvertTens.
                Ret = Ret & ConvertTens(Mid(MyNumber, 2))
            Else
                Ret = Ret & ConvertDigit(Mid(MyNumber, 3))
            End If

            ConvertHundreds = Trim(Ret)
        End Function

        ''' <summary>
        ''' Expects a two-character digit string. A leading "1" chooses a teen word by the full
        ''' value. Any other leading digit chooses a tens word followed by the ones word. For
        ''' example, "34" gives "Thirty Four" and "05" gives "Five".
        ''' </summary>
        Private Shared Function ConvertTens(MyTens)
            Dim Ret As String

            ' Is value between zero and nineteen?
            If Val(Strings.Left(MyTens, 1)) = 1 Then

                Select Case Val(MyTens)
                    Case 10 : Ret = "Ten"
                    Case 11 : Ret = "Eleven"
                    Case 12 : Ret = "Twelve"
                    Case 13 : Ret = "Thirteen"
                    Case 14 : Ret = "Fourteen"
                    Case 15 : Ret = "Fifteen"
                    Case 16 : Ret = "Sixteen"
                    Case 17 : Ret = "Seventeen"
                    Case 18 : Ret = "Eighteen"
                    Case 19 : Ret = "Nineteen"
                End Select
            Else ' Otherwise, value is between 20 and 99.
                ' A leading "0" matches no case, so Ret stays Nothing and only the ones digit is
                ' returned. That is how "00" yields an empty string for zero groups in
                ' RupeesToWord.
                Select Case Val(Strings.Left(MyTens, 1))
                    Case 2 : Ret = "Twenty "
                    Case 3 : Ret = "Thirty "
                    Case 4 : Ret = "Forty "
                    Case 5 : Ret = "Fifty "
                    Case 6 : Ret = "Sixty "
                    Case 7 : Ret = "Seventy "
                    Case 8 : Ret = "Eighty "
                    Case 9 : Ret = "Ninety "
                End Select

                ' Each tens word ends in a space, so a round value such as "20" returns "Twenty "
                ' with a trailing space.
                Ret = Ret & ConvertDigit(Strings.Right(MyTens, 1)) ' Convert ones place.
            End If

            ConvertTens = Ret
        End Function

        ''' <summary>
        ''' Val reads the text, so "0", an empty string or a non-digit all fall through to an empty
        ''' result. That empty result is what makes zero places disappear from the words.
        ''' </summary>
        Private Shared Function ConvertDigit(MyDigit)
            Select Case Val(MyDigit)
                Case 1 : ConvertDigit = "One"
                Case 2 : ConvertDigit = "Two"
                Case 3 : ConvertDigit = "Three"
                Case 4 : ConvertDigit = "Four"
                Case 5 : ConvertDigit = "Five"
                Case 6 : ConvertDigit = "Six"
                Case 7 : ConvertDigit = "Seven"
                Case 8 : ConvertDigit = "Eight"
                Case 9 : ConvertDigit = "Nine"
                Case Else : ConvertDigit = ""
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Shared string utilities used across the program. Spell also relies on the Left and Right
    ''' members here.
    ''' </summary>
    Public NotInheritable Class Strings

        Public Const EmptyString As String = ""

        ''' <summary>
        ''' Array.IndexOf compares with Object.Equals, so a boxed number matches only an item of the
        ''' same type and value. For example, InList(1, 1L) is False.
        ''' </summary>
        Public Shared Function InList(ByVal toExpression As Object, ByVal ParamArray toItems() As Object) As Boolean
            '-- Purpose: Return True/False if any toItems matches toExpression.
            Return Array.IndexOf(toItems, toExpression) > -1
        End Function

        ''' <summary>
        ''' Matching ignores case, but items are not trimmed. So "b" is not found in "a, b";
        ''' RemoveSpaceFromCommaList can normalize the list first.
        ''' </summary>
        Public Shared Function InList(ByVal toExpression As String, ByVal toItemsByCommas As String) As Boolean
            '-- Purpose: Return True/False if toExpression is in the list of comma delimited items.
            Dim laItems() As String = toItemsByCommas.ToLower.Split(",")
            Return Array.IndexOf(laItems, toExpression.ToLower) > -1
        End Function

        ''' <summary>
        ''' Trims each item and joins them again with commas. For example, "a , b ,c" becomes
        ''' "a,b,c". A comma is added only once some text has built up, so empty items at the start
        ''' drop out, while later empty items remain.
        ''' </summary>
        Public Shared Function RemoveSpaceFromCommaList(ByVal cCommaList As String) As String
            '-- Purpose: To remove spaces from a string passed in comma list string.
            Dim cStrVal As String = ""

            If Not IsEmpty(cCommaList) Then
                Dim laList() As String = cCommaList.Split(CChar(","))
                For nI As Integer = 0 To laList.Length - 1
                    cStrVal = cStrVal + (IIf(cStrVal.Length > 0, ",", "") + laList(nI).Trim)
                Next nI
            Else
                ' When IsEmpty reports the list as empty, the input goes back unchanged.
                cStrVal = cCommaList
            End If
            Return cStrVal
        End Function

        ''' <summary>
        ''' These parameterized read-only properties let callers inside oLIB write Strings.Left(x,
        ''' n), just like the Visual Basic runtime function. A count past the end returns the whole
        ''' string.
        ''' </summary>
        Public Shared ReadOnly Property Left(ByVal txt As String, ByVal n As Integer) As String
            Get
                Return Microsoft.VisualBasic.Strings.Left(txt, n)
            End Get
        End Property

        Public Shared ReadOnly Property Right(ByVal txt As String, ByVal n As Integer) As String
            Get
                Return Microsoft.VisualBasic.Strings.Right(txt, n)
            End Get
        End Property

        ''' <summary>
        ''' Doubles each single quote and wraps the text in quotes with a space on each side. For
        ''' example, O'Neil becomes " 'O''Neil' ", ready to place into a command string.
        ''' </summary>
        Public Shared ReadOnly Property ToSave(ByVal txt As String) As String
            Get
                If txt.ToString.Contains("'") Then
                    txt = txt.Replace("'", "''")
                    Return " '" & txt.ToString & "' "
                Else
                    Return " '" & txt.ToString & "' "
                End If
            End Get
        End Property

        ''' <summary>
        ''' Forwards to oLIB.GetExpr and uses the string data type when none is given.
        ''' </summary>
        Public Shared Function GetExpr(ByVal FieldName As String, ByVal FieldValue As Object, Optional ByVal DataTyp As eDataType = eDataType.Strings) As String
            Return oLIB.GetExpr(FieldName, FieldValue, DataTyp)
        End Function

        ''' <summary>
        ''' Walks the text as a two-state machine that flips at each whitespace boundary. A word is
        ''' counted when a non-whitespace run ends, and once more if the text ends inside a run. For
        ''' example, "  hi there " gives 2. Nothing or an empty string gives 0.
        ''' </summary>
        <Description("Returns the number of words from a given txt.")> Public Shared Function WordCount(ByVal txt As String) As Integer
            Dim iWordCount = 0
            If Not IsNothing(txt) Then
                Dim len As Integer = txt.Length
                If len > 0 Then
                    Dim previousWhiteSpace As Boolean = True
                    For i As Integer = 0 To len - 1
                        If Char.IsWhiteSpace(txt(i)) = previousWhiteSpace Then
                            Continue For
                        End If
                        If Not previousWhiteSpace Then
                            iWordCount += 1
                        End If
                        previousWhiteSpace = Not previousWhiteSpace
                    Next
                    If Not previousWhiteSpace Then
                        iWordCount += 1
                    End If
                End If
            End If
            Return iWordCount
        End Function

        '''<summary>
        ''' Returns a txt toggle cased (all txt switched to upper / lower case).
        '''</summary>
        Public Shared Function ToggleCase(ByVal txt As String) As String
            Dim s As String = String.Empty
            ' The text must not be Nothing, because ToCharArray is called on it directly.
            Dim txtLit As Char() = txt.ToCharArray()
            For Each c As Char In txtLit
                ' Anything that is not lowercase passes through ToLower, so uppercase letters flip
                ' and digits or symbols stay the same.
                If Char.IsLower(c) Then
                    s += Char.ToUpper(c)
                Else
                    s += Char.ToLower(c)
                End If
            Next
            Return s
        End Function

        '''<summary>
        ''' Returns a proper txt sentence casing
        ''' (uppercases the first non-whitespace non-symbol letter and lowercases the rest).
        '''</summary>
        Public Shared Function ToProperSentence(ByVal txt As String) As String
            Dim iProperLIndex As Integer = 0
            Dim s As String = String.Empty
            If Not IsNothing(txt) Then
                Dim len As Integer = txt.Length
                If len > 0 Then
                    Dim upperCaseFound As Boolean = False
                    Dim previousWhiteSpace As Boolean = True
                    For i As Integer = 0 To len - 1
                        ' Characters whose whitespace state matches the current state are
                        ' lowercased and skipped. As a result, only a letter that begins a run
                        ' after whitespace, or at the start, can be capitalized. A letter right
                        ' after a symbol, as in "1abc", stays lowercase.
                        If Char.IsWhiteSpace(txt(i)) = previousWhiteSpace Then
                            s += Char.ToLower(txt(i))
                            Continue For
                        End If
                        If Not upperCaseFound Then
                            If Char.IsLetter(txt(i)) Then
                                s += Char.ToUpper(txt(i))
                                upperCaseFound = True
                                iProperLIndex = i
                                ' After the first letter is capitalized, the loop stops and the
                                ' rest of the text is added in one step below. If no letter
                                ' qualifies, the loop covers the whole text and returns it
                                ' lowercased.
                                Exit For
                            Else
                                s += Char.ToLower(txt(i))
                                previousWhiteSpace = Not previousWhiteSpace
                                Continue For
                            End If
                        Else
                            s += Char.ToLower(txt(i))
                        End If
                    Next
                    If upperCaseFound Then
                        ' iProperLIndex is always inside the text, so this takes everything after
                        ' the capital. For example, "  hELLO World" becomes "  Hello world".
                        s += txt.Substring(iProperLIndex + IIf(txt.Length > iProperLIndex, 1, 0)).ToLower
                    End If
                End If
            End If
            Return s
        End Function

        '''<summary>
        ''' Returns a txt proper casing (does not touch letters preceded by symbols).
        '''</summary>
        Public Shared Function ToProperWords(ByVal txt As String) As String
            Dim s As String = String.Empty
            If Not IsNothing(txt) Then
                Dim len As Integer = txt.Length
                If len > 0 Then
                    Dim previousWhiteSpace As Boolean = True
                    For i As Integer = 0 To len - 1
                        ' The first character of each non-whitespace run is uppercased if it is a
                        ' letter, and the rest of the run is lowercased. For example, "hello
                        ' WORLD" becomes "Hello World", while "(abc" stays "(abc" because the run
                        ' starts with a symbol.
                        If Char.IsWhiteSpace(txt(i)) = previousWhiteSpace Then
                            s += Char.ToLower(txt(i))
                            Continue For
                        End If
                        If Char.IsLetter(txt(i)) Then
                            s += Char.ToUpper(txt(i))
                        Else
                            s += Char.ToLower(txt(i))
                        End If
                        previousWhiteSpace = Not previousWhiteSpace
                    Next
                End If
            End If
            Return s
        End Function

        '''<summary>
        ''' Returns a txt proper cased.
        '''</summary>
        Public Shared Function ToProper(ByVal txt As String) As String
            ' Relies on StrConv with vbProperCase, which capitalizes the first letter of each
            ' word.
            Return StrConv(txt, vbProperCase)
        End Function

        '''<summary>
        ''' Returns a repeated txt for N-times.
        '''</summary>
        Public Shared Function Replicate(ByVal txt As String, ByVal n As Integer) As String
            ' A negative count becomes zero, which gives an empty result, because
            ' StringBuilder.Insert rejects negative counts.
            n = IIf(n < 0, 0, n)
            ' The whole txt is repeated, so Replicate("ab", 3) returns "ababab".
            Return New System.Text.StringBuilder().Insert(0, txt, n).ToString
        End Function

        '''<summary>
        ''' Returns a reversed txt.
        '''</summary>
        Public Shared Function Reverse(ByVal txt As String) As String
            ' For an empty string, this creates a zero-length array and the loop does not run, so
            ' an empty string comes back.
            Dim charArray As Char() = New Char((txt.Length - 1)) {}
            Dim len As Integer = (txt.Length - 1)
            For i As Integer = 0 To len
                charArray(i) = txt((len - i))
            Next
            Return New String(charArray)
        End Function

        '''<summary>
        ''' Returns the Integer from the specified text; otherwise
        ''' returns a zero (0). It should used to convert number data
        ''' stored in string type variable to Integer type.
        ''' </summary>
        Public Shared Function ToDigit(ByVal txt As String) As Integer
            Dim numBank As String = ""
            If txt.Length > 0 Then
                Dim charArray As Char() = txt.ToCharArray
                For i As Integer = 0 To txt.Length - 1
                    ' Every digit anywhere in the text is kept and signs and separators are
                    ' dropped. For example, "A-12b3" gives 123.
                    If Char.IsDigit(charArray(i)) Then
                        numBank += charArray(i)
                    End If
                Next
            End If
            Dim iNum As Integer = 0
            ' An empty digit bank gives Val = 0. More digits than an Integer can hold make CInt
            ' throw an OverflowException.
            iNum = CInt(Val(numBank.ToString))
            Return iNum
        End Function

        '''<summary>
        ''' Returns the Double type number from the specified text;
        ''' otherwise returns a zero (0). It should used to convert
        ''' number data stored in string type variable to double type.
        ''' </summary>
        Public Shared Function ToDouble(ByVal txt As String) As Double
            Dim numBank As String = ""
            Dim iDotIndx As Integer = 0
            If txt.Length > 0 Then
                Dim charArray As Char() = txt.ToCharArray
                For i As Integer = 0 To txt.Length - 1
                    If Char.IsDigit(charArray(i)) Then
                        numBank += charArray(i)
                    Else
                        ' The dot position is recorded as the count of digits gathered so far, and
                        ' a later dot overwrites an earlier one.
                        If charArray(i) = "." Then
                            iDotIndx = numBank.Length
                        End If
                    End If
                Next
            End If
            If iDotIndx > 0 Then
                ' For example, "Rs 1,234.50" gathers "123450" with the dot at 4, which is rebuilt
                ' as "1234.50" and gives 1234.5.
                numBank = numBank.Insert(iDotIndx, ".")
            End If
            Dim Num As Double = 0
            Num = Val(numBank.ToString)
            Return Num
        End Function

        '''<summary>
        ''' Returns the Padded String has specified prefix in string
        ''' and specified length of numbers with specified padded character.
        ''' </summary>
        Public Shared Function ToPaddedID(ByVal nNo As Integer, ByVal nLen As Integer, Optional ByVal cPrefixChar As String = "", Optional ByVal cPadChar As String = "0") As String
            Dim cPaddedID As String = ""
            nLen = Val(nLen.ToString.Trim)
            ' A length below 2 is raised to 3. So ToPaddedID(42, 0) gives "042".
            nLen = IIf(nLen < 2, 3, nLen)
            cPadChar = cPadChar.ToString.Trim
            If cPrefixChar.Length > nLen Then
                ' The warning only informs the user, and the ID is still built.
                MessageBox.Show("Warning! Your prefix is more than specified length.")
            End If
            Dim cPaddedTxt As String
            If cPrefixChar.Length > 0 Then
                ' The prefix counts toward the total length. For example, ToPaddedID(7, 5, "INV")
                ' gives "INV07". Math.Max keeps the pad width at zero or more when the prefix
                ' fills the length.
                cPaddedTxt = cPrefixChar & nNo.ToString.Trim.PadLeft(Math.Max(0, nLen - cPrefixChar.Length), cPadChar)
            Else
                cPaddedTxt = nNo.ToString.Trim.PadLeft(nLen, cPadChar)
            End If
            cPaddedID = cPaddedTxt
            Return cPaddedID
        End Function

        '''<summary>
        ''' Returns numbers of times a charctor occurred in the specified txt.
        '''</summary>
        Public Shared Function Occurs(ByVal tcChar As Char, ByVal cExpression As String) As Integer
            Dim nTimeCount As Integer = 0
            For nCharCount As Integer = 0 To (cExpression.Length - 1)
                If cExpression.Chars(nCharCount) = tcChar Then
                    nTimeCount += 1
                End If
            Next
            Return nTimeCount
        End Function

        '''<summary>
        ''' Returns numbers of times a string occurred in the specified txt.
        '''</summary>
        Public Shared Function Occurs(ByVal cString As String, ByVal cExpression As String) As Integer
            Dim nTimeCount As Integer = 0, nIdx As Integer = 0
            While True
                ' The search resumes one character after each hit, so overlapping matches are
                ' counted. For example, Occurs("aa", "aaaa") gives 3.
                nIdx = cExpression.IndexOf(cString, nIdx)
                If nIdx >= 0 Then
                    nTimeCount += 1
                    nIdx += 1
                    Continue While
                End If
                Exit While
            End While
            Return nTimeCount
        End Function

        '''<summary>
        ''' Returns a 1-based numeric position of the first occurrence of
        ''' a specified txt within another txt.
        '''</summary>
        Public Shared Function At(ByVal cSearchFor As String, ByVal cSearchIn As String) As Integer
            ' IndexOf returns -1 when the text is absent, so a miss becomes 0 and a hit is
            ' 1-based.
            Return cSearchIn.IndexOf(cSearchFor) + 1
        End Function

        ''' <summary>
        ''' Returns a 1-based numeric position of the M-time occurence of
        ''' a specified txt within another txt.
        ''' </summary>
        Public Shared Function At(ByVal cSearchFor As String, ByVal cSearchIn As String, ByVal nOccurence As Integer) As Integer
            ' For example, At("a", "banana", 2) finds indexes 1 and 3 and returns 4. A count of
            ' zero or less returns 0.
            Return At_(cSearchFor, cSearchIn, nOccurence, 1)
        End Function

        ''' <summary>
        ''' Returns a 1-based numeric position of the M-time occurence of
        ''' a specified txt within another txt.
        ''' </summary>
        Private Shared Function At_(ByVal cSearchFor As String, ByVal cSearchIn As String, ByVal nOccurence As Integer, ByVal nMode As Integer) As Integer
            ' nMode 1 searches forward from the start. Any other mode searches backward from the
            ' end with LastIndexOf.
            Dim nCount As Integer = 0
            Dim nFrom As Integer = 0
            If nMode = 1 Then
                nFrom = 0
            Else
                nFrom = cSearchIn.Length
            End If
            For nI As Integer = 1 To nOccurence
                If nMode = 1 Then
                    nFrom = cSearchIn.IndexOf(cSearchFor, nFrom)
                Else
                    nFrom = cSearchIn.LastIndexOf(cSearchFor, nFrom)
                End If
                If nFrom >= 0 Then
                    nCount += 1
                    ' The position is returned as soon as the requested hit is reached. Otherwise
                    ' the start moves by one past it, toward the search direction, so overlapping
                    ' hits also count.
                    If nCount = nOccurence Then Return nFrom + 1
                    If nMode = 1 Then
                        nFrom += 1
                    Else
                        nFrom -= 1
                    End If
                    Continue For
                End If
                ' If a search fails before the requested hit is reached, the loop stops and 0 is
                ' returned.
                Exit For
            Next
            Return 0
        End Function

        '''<summary>
        ''' Returns a 1-based numeric position of the first occurrence of
        ''' a specified txt within another txt not considering the case.
        '''</summary>
        Public Shared Function AtC(ByVal cSearchFor As String, ByVal cSearchIn As String) As Integer
            ' Both strings are lowercased before the search, so the returned position refers to
            ' the lowercased copy of the searched text.
            Return cSearchIn.ToLower.IndexOf(cSearchFor.ToLower) + 1
        End Function

        ''' <summary>
        ''' Returns a 1-based numeric position of the M-time occurence of
        ''' a specified txt within another txt not considering the case.
        ''' </summary>
        Public Shared Function AtC(ByVal cSearchFor As String, ByVal cSearchIn As String, ByVal nOccurence As Integer) As Integer
            Return At_(cSearchFor.ToLower, cSearchIn.ToLower, nOccurence, 1)
        End Function

        ''' <summary>
        ''' Removes the Ampersand char from string passed.
        ''' </summary>
        Public Shared Function RemoveAmpersand(ByVal txt As String) As String
            ' Only the first ampersand is removed. For example, "&File" gives "File" and "A&&B"
            ' gives "A&B".
            Dim nIdx As Long = InStr(txt, "&")
            Dim cStrVal As String

            If nIdx > 0 Then
                ' Joins the text before the ampersand with the Len - nIdx characters that follow
                ' it.
                cStrVal = Microsoft.VisualBasic.Strings.Left(txt, nIdx - 1) & Microsoft.VisualBasic.Strings.Right(txt, Microsoft.VisualBasic.Strings.Len(txt) - nIdx)
            Else
                cStrVal = txt
            End If
            Return cStrVal
        End Function


        Public Shared Function RsSymbol() As String
            ' Reads the symbol from oLIB.CULTURE, so all currency text takes it from that one
            ' place.
            Return oLIB.CULTURE.IndianCurrencySymbol
        End Function

        Public Shared Function ToColumnSpaces(ByVal txt As String, Optional ByVal nTab As Integer = 1, Optional ByVal bRight As Boolean = False) As String
            ' Starts with one tab, so nTab values of 1 or less still add a single tab.
            Dim cStrVal As String = vbTab

            If nTab > 1 Then
                For nI As Integer = 2 To nTab
                    cStrVal += vbTab
                Next
            End If

            ' bRight puts the tabs before the text. Otherwise they follow it.
            If bRight Then
                txt = cStrVal + txt
            Else
                txt = txt + cStrVal
            End If

            Return txt
        End Function

        Public Shared Function PartBetween(ByVal txt As String, ByVal cStart As String, ByVal cEnd As String, Optional ByVal bIncludeSeparator As Boolean = False) As String
            Dim cStrVal As String = ""
            If txt.Length > 0 Then
                ' Both separators are found by their first occurrence, each searched separately
                ' from the start of the text.
                Dim nStrt As Integer = txt.IndexOf(cStart)
                Dim nEnd As Integer = txt.IndexOf(cEnd)
                If bIncludeSeparator Then
                    nEnd += 1
                Else
                    ' Moving past the start separator by one character fits single-character
                    ' separators. For example, "a[bc]d" with "[" and "]" gives nStrt 2 and nEnd 4,
                    ' which returns "bc". With bIncludeSeparator, the result is "[bc]".
                    nStrt += 1
                End If
                If nStrt > -1 And nEnd > -1 Then
                    ' When the end separator comes before the start, the result stays empty.
                    If ((nEnd - nStrt) >= 0 And txt.Length >= (nStrt + (nEnd - nStrt))) Then
                        cStrVal = txt.Substring(nStrt, nEnd - nStrt)
                    End If
                End If

            End If
            Return cStrVal
        End Function

        Public Shared Function NumbToString(ByVal nNum As Decimal, Optional ByVal numDec As Integer = 2) As String
            Dim txt As String = "F" + numDec.ToString
            ' Uses the fixed-point format, so NumbToString(3.14159D) gives "3.14" with the current
            ' culture's decimal separator.
            Return nNum.ToString(txt)
        End Function

        Public Shared Function ToMultiLines(ByVal txt As String, ByVal nCharsPerLine As Integer, Optional bFitWord As Boolean = True) As String
            Dim cNewText As String = ""

            ' An empty text or a non-positive width returns an empty string.
            If txt.Length > 0 AndAlso nCharsPerLine > 0 Then
                If bFitWord Then
                    Dim nCount As Integer = 0
                    For nN As Integer = 0 To txt.Length - 1
                        cNewText += txt.Substring(nN, 1)
                        nCount += 1
                        If nCount = nCharsPerLine Then
                            ' When the character that fills the line is whitespace, the line
                            ' breaks right after it, keeping that space at the end of the line.
                            If Char.IsWhiteSpace(txt.Substring(nN, 1)) Then
                                nCount = 0
                                cNewText += Environment.NewLine
                            Else
                                ' Scans back over the current line for whitespace. Each
                                ' non-whitespace character passed moves nN back one, so the
                                ' partial word is read again on the next line. For example, "ab
                                ' cd" at width 4 gives "ab", a newline, then "cd".
                                For nI As Integer = (cNewText.Length - 1) To (cNewText.Length - nCharsPerLine) Step -1
                                    If Char.IsWhiteSpace(cNewText.Substring(nI, 1)) Then
                                        nCount = 0
                                        ' Cuts the built text at the space, which drops both the
                                        ' space and the partial word before the break.
                                        cNewText = cNewText.Substring(0, nI)
                                        cNewText += Environment.NewLine
                                        Exit For
                                    End If
                                    nN -= 1
                                Next
                                If nCount <> 0 Then
                                    ' When no whitespace was found, the nCharsPerLine backward
                                    ' steps are undone, and the word is broken at the width.
                                    nN += nCharsPerLine
                                    nCount = 0
                                    cNewText += Environment.NewLine
                                End If
                            End If
                        End If
                    Next
                Else
                    Dim nCount As Integer = 0
                    For nN As Integer = 0 To txt.Length - 1
                        cNewText += txt.Substring(nN, 1)
                        nCount += 1
                        ' Without word fitting, a newline goes after every nCharsPerLine
                        ' characters, even in the middle of a word.
                        If nCount = nCharsPerLine Then
                            nCount = 0
                            cNewText += Environment.NewLine
                        End If
                    Next
                End If
            End If

            Return cNewText
        End Function

        ''' <summary>
        ''' Builds a LIKE condition with single quotes doubled. bBinary matches the value anywhere
        ''' with "%x%"; otherwise it matches a prefix with "x%". The field name is inserted as
        ''' given. When either argument is empty, an empty string is returned.
        ''' </summary>
        Public Shared Function GetSearchExpr(ByVal fieldNm As String, ByVal searchLike As String, Optional ByVal bBinary As Boolean = False) As String
            Dim cExpr As String = ""
            If Not IsEmpty(fieldNm) And Not IsEmpty(searchLike) Then
                Dim cSafeLike As String = searchLike.Replace("'", "''")
                If bBinary Then
                    cExpr = " " + fieldNm + " LIKE '%" + cSafeLike + "%' "
                Else
                    cExpr = " " + fieldNm + " LIKE '" + cSafeLike + "%' "
                End If
            End If

            Return cExpr
        End Function

    End Class

End Class
End Namespace
