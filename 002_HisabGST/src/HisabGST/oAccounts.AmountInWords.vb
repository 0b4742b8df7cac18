' Gives oAccounts a set of ledger-total helpers, an amount-to-words converter, and a cached-report
' wrapper. Each of the five private total functions sums AccountsLedger amounts for one
' PrimaryLavelID between two dates through DataMaster.oSQL.Run.GetValue, and turns a missing or
' empty result into zero. AmountToKD spells a number in words with thousand, lakh and crore
' groupings, with up to three fractional digits spelled as fils. It relies on ConvertHundreds,
' which calls ConvertTens and ConvertDigit, and ConvertTens in turn calls ConvertDigit.
' CachedABCanalysis lets Crystal Reports cache the ABCanalysis report by building a fresh instance
' whenever one is asked for.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports HisabGST.HisabError
Imports HisabSys

Namespace HisabGST
Partial Public Class oAccounts
    ''' <summary>
    ''' Underlying values follow declaration order, so No is 0 and Yes is 1.
    ''' </summary>
    Public Enum eYesNo
        No
        Yes
    End Enum
    Public Enum eAcUnderGroup
        LedgerOnly
        GroupAndLedger
        GroupOnly
    End Enum
    ''' <summary>
    ''' Cr is 0 and Dr is 1, by declaration order.
    ''' </summary>
    Public Enum eDrSide
        Cr
        Dr
    End Enum
    ''' <summary>
    ''' Sums amount times -1 for rows with PrimaryLavelID 40 whose journal_dt lies between the two
    ''' dates inclusive, so the result's sign is flipped from how amounts are stored.
    ''' </summary>
    Private Function Employee(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim retVal As Decimal
            retVal = 0
            ' Each date is turned into its long date string and back with CDate, which drops the
            ' time of day before ToSaveSql formats it for the query.
            Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 40 AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(fromDt.ToLongDateString)) & " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)
            ' A Nothing result leaves retVal at 0, and a result whose text is empty, as a database
            ' null's is, also gives 0.
            If result IsNot Nothing Then
                If result.ToString.Length > 0 Then
                    retVal = CDec(result)
                Else
                    retVal = 0
                End If
            End If
            Return retVal
        Catch ex As Exception
            ' After the error is shown, control leaves the function without a Return, so the
            ' caller gets Decimal's default of 0.
            Call clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as Employee, with the sum negated, for PrimaryLavelID 67.
    ''' </summary>
    Private Function Transporter(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim retVal As Decimal
            retVal = 0
            Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 67 AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(fromDt.ToLongDateString)) & " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)
            If result IsNot Nothing Then
                If result.ToString.Length > 0 Then
                    retVal = CDec(result)
                Else
                    retVal = 0
                End If
            End If
            Return retVal
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as Employee, with the sum negated, for PrimaryLavelID 41.
    ''' </summary>
    Private Function CommissionAgent(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim retVal As Decimal
            retVal = 0
            Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 41 AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(fromDt.ToLongDateString)) & " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)
            If result IsNot Nothing Then
                If result.ToString.Length > 0 Then
                    retVal = CDec(result)
                Else
                    retVal = 0
                End If
            End If
            Return retVal
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other totals, this one sums amount without negating it, for PrimaryLavelID 53.
    ''' </summary>
    Private Function TCSPaid(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim retVal As Decimal
            retVal = 0
            Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(amount) FROM AccountsLedger WHERE PrimaryLavelID = 53 AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(fromDt.ToLongDateString)) & " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)
            If result IsNot Nothing Then
                If result.ToString.Length > 0 Then
                    retVal = CDec(result)
                Else
                    retVal = 0
                End If
            End If
            Return retVal
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as Employee, with the sum negated, for PrimaryLavelID 54.
    ''' </summary>
    Private Function TCSReceived(fromDt As Date, toDate As Date) As Decimal
        Try
            Dim retVal As Decimal
            retVal = 0
            Dim result As Object = DataMaster.oSQL.Run.GetValue("SELECT SUM(-1 * amount) FROM AccountsLedger WHERE PrimaryLavelID = 54 AND ( journal_dt BETWEEN " & HisabSys.oLIB.Dates.ToSaveSql(CDate(fromDt.ToLongDateString)) & " AND " & HisabSys.oLIB.Dates.ToSaveSql(CDate(toDate.ToLongDateString)) & ")", eConnString.BussinessOrData)
            If result IsNot Nothing Then
                If result.ToString.Length > 0 Then
                    retVal = CDec(result)
                Else
                    retVal = 0
                End If
            End If
            Return retVal
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Function
#Region "Amount in words conversion"
    Public Function AmountToKD(MyNumber As Object) As String
        Dim Temp As Object
        Dim Paise As String = ""
        Dim DecimalPlace As Object = ""
        Dim Count As Object = ""
        Dim Hundreds As String = ""
        Dim Rupees As String = ""
        ' Place is indexed only by Count, which steps 0, 2, 4, 6, 8 as each group above the last
        ' three digits is consumed, so the odd slots stay Nothing. Reading right to left, the
        ' place words run Thousand, Lakh, Crore, Hundred, Thousand.
        Dim Place As String() = New String(9) {}
        Place(0) = " Thousand "
        Place(2) = " Lakh "
        Place(4) = " Crore "
        Place(6) = " Hundred "
        Place(8) = " Thousand "
        ' From here on, a statement that raises an error is skipped, and execution continues with
        ' the next one.
        On Error Resume Next
        ' Str puts a leading space before non-negative numbers, which Trim removes; 1234.5 becomes
        ' "1234.5".
        MyNumber = Trim(Str(MyNumber))
        DecimalPlace = InStr(MyNumber, ".")
        If DecimalPlace > 0 Then
            ' Fractional digits are padded or cut to exactly three, so .5 becomes "500" and .1234
            ' becomes "123", then spelled as a whole number of fils.
            Temp = Left(Mid(MyNumber, DecimalPlace + 1) & "000", 3)
            MyNumber = Trim(Left(MyNumber, DecimalPlace - 1))
            Paise = CStr(ConvertHundreds(Right(Temp, 3)))
        End If
        ' The last three integer digits are spelled first; "234" gives "Two Hundreds Thirty Four".
        Hundreds = CStr(ConvertHundreds(Right(MyNumber, 3)))
        If Len(MyNumber) > 3 Then
            MyNumber = Left(MyNumber, Len(MyNumber) - 3)
        Else
            MyNumber = ""
        End If
        Count = 0
        ' Remaining digits are taken two at a time from the right, or one when only one is left.
        ' Each group's words plus its place word are put in front of Rupees.
        Do While MyNumber <> ""
            Temp = Right(MyNumber, 2)
            If Len(MyNumber) = 1 Then
                ' If Rupees so far holds only place words, the previous group was all zeros, so
                ' its dangling word is replaced rather than kept. For 500000 the "00" group leaves
                ' " Thousand ", then "5" replaces it, giving "Five Lakh ".
                If Trim(Rupees) = "Thousand" Or Trim(Rupees) = "Lakh  Thousand" Or Trim(Rupees) = "Lakh" Or Trim(Rupees) = "Crore" Or Trim(Rupees) = "Crore  Lakh  Thousand" Or Trim(Rupees) = "Hundred  Crore  Lakh  Thousand" Or Trim(Rupees) = "Hundred" Or Trim(Rupees) = "Thousand  Hundred  Crore  Lakh  Thousand" Then
                    Rupees = ConvertDigit(Temp) & Place(Count)
                    MyNumber = Left(MyNumber, Len(MyNumber) - 1)
                Else
                    Rupees = ConvertDigit(Temp) & Place(Count) & Rupees
                    MyNumber = Left(MyNumber, Len(MyNumber) - 1)
                End If
            Else
                If Trim(Rupees) = "Thousand" Or Trim(Rupees) = "Lakh  Thousand" Or Trim(Rupees) = "Lakh" Or Trim(Rupees) = "Crore" Or Trim(Rupees) = "Crore  Lakh  Thousand" Or Trim(Rupees) = "Hundred  Crore  Lakh  Thousand" Then
                    Rupees = ConvertTens(Temp) & Place(Count)
                    MyNumber = Left(MyNumber, Len(MyNumber) - 2)
                Else
                    ' An all-zero two-digit group whose place word is Lakh, Crore or Hundred adds
                    ' nothing, so Rupees stays as it was.
                    If Trim(ConvertTens(Temp) & Place(Count)) = "Lakh" Or Trim(ConvertTens(Temp) & Place(Count)) = "Crore" Or Trim(ConvertTens(Temp) & Place(Count)) = "Hundred" Then
                        Rupees = Rupees
                        MyNumber = Left(MyNumber, Len(MyNumber) - 2)
                    Else
                        Rupees = ConvertTens(Temp) & Place(Count) & Rupees
                        MyNumber = Left(MyNumber, Len(MyNumber) - 2)
                    End If
                End If
            End If
            Count = Count + 2
        Loop

        AmountToKD = ""
        ' Zero spells as empty strings throughout, so 0 gives an empty result. Trace of 1234.5:
        ' Rupees "One Thousand ", Hundreds "Two Hundreds Thirty Four", Paise "Five Hundreds",
        ' giving "One Thousand Two Hundreds Thirty Four K.D and Five Hundreds Fils Only".
        If Trim(Rupees & Hundreds & Paise) = "" Then
            AmountToKD = ""
        ElseIf Trim(Rupees & Hundreds) <> "" And Trim(Paise) = "" Then
            AmountToKD = Rupees & Hundreds & " K.D. Only"
        ElseIf Trim(Rupees & Hundreds) = "" And Trim(Paise) <> "" Then
            AmountToKD = Rupees & Hundreds & Paise & " Fils Only"
        ElseIf Trim(Rupees & Hundreds) <> "" And Trim(Paise) <> "" Then
            AmountToKD = Rupees & Hundreds & " K.D and " & Paise & " Fils Only"
        End If
    End Function
    ''' <summary>
    ''' Takes a two-character string. A leading 1 picks a teen word. Otherwise the tens word, which
    ''' carries a trailing space, is joined to the units word, so "34" gives "Thirty Four", "05"
    ''' gives "Five" and "00" gives an empty string.
    ''' </summary>
    Private Shared Function ConvertTens(MyTens As Object) As Object
        Dim Result As String = ""
        If Val(Left(MyTens, 1)) = 1 Then
            Select Case Val(MyTens)
                Case 10
                    Result = "Ten"
                Case 11
                    Result = "Eleven"
                Case 12
                    Result = "Twelve"
                Case 13
                    Result = "Thirteen"
                Case 14
                    Result = "Fourteen"
                Case 15
                    Result = "Fifteen"
                Case 16
                    Result = "Sixteen"
                Case 17
                    Result = "Seventeen"
                Case 18
                    Result = "Eighteen"
                Case 19
                    Result = "Nineteen"
                Case Else
            End Select
        Else
            Select Case Val(Left(MyTens, 1))
                Case 2
                    Result = "Twenty "
                Case 3
                    Result = "Thirty "
                Case 4
                    Result = "Forty "
                Case 5
                    Result = "Fifty "
                Case 6
                    Result = "Sixty "
                Case 7
                    Result = "Seventy "
                Case 8
                    Result = "Eighty "
                Case 9
                    Result = "Ninety "
                Case Else
            End Select
            Result = Result & ConvertDigit(Right(MyTens, 1))
            ' Call function ConvertDigit
        End If
        ConvertTens = Result
    End Function
    ''' <summary>
    ''' Returns an empty string for a zero value, which is how all-zero groups disappear. Otherwise
    ''' it pads to three digits, e.g. "7" to "007", then spells the hundreds digit. After that it
    ''' spells either the tens pair via ConvertTens or, when the tens digit is 0, the units digit
    ''' alone, so "305" gives "Three Hundreds Five".
    ''' </summary>
    Private Shared Function ConvertHundreds(MyNumber As Object) As Object
        Dim Result As String = ""
        ' Exit function if number is 000
        If Val(MyNumber) = 0 Then
            Return ""
        End If
        MyNumber = Right("000" & MyNumber, 3)
        If Left(MyNumber, 1) <> "0" Then
            Result = ConvertDigit(Left(MyNumber, 1)) & " Hundreds "
        End If

        If Mid(MyNumber, 2, 1) <> "0" Then
            Result = Result & ConvertTens(Mid(MyNumber, 2))
        Else
            Result = Result & ConvertDigit(Mid(MyNumber, 3))
        End If
        ConvertHundreds = Trim(Result)
    End Function
    ''' <summary>
    ''' Maps 1 through 9 to words; 0 or any other value gives an empty string, which lets zero
    ''' digits drop out of the callers' text.
    ''' </summary>
    Private Shared Function ConvertDigit(MyDigit As Object) As Object
        Select Case Val(MyDigit)
            Case 1
                Return "One"
            Case 2
                Return "Two"
            Case 3
                Return "Three"
            Case 4
                Return "Four"
            Case 5
                Return "Five"
            Case 6
                Return "Six"
            Case 7
                Return "Seven"
            Case 8
                Return "Eight"
            Case 9
                Return "Nine"
            Case Else
                Return ""
        End Select
    End Function
#End Region
End Class

''' <summary>
''' The toolbox icon is the report.bmp resource looked up alongside the ExportOptions type.
''' </summary>
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")>
Public Class CachedABCanalysis
    Inherits Component
    Implements ICachedReport
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds a new ABCanalysis on every call and hands it this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim Report As ABCanalysis
        Report = New ABCanalysis
        Report.Site = Me.Site
        Return Report
    End Function
    ''' <summary>
    ''' Returns Nothing for every request, so no customized cache key is supplied.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        Return key
    End Function
    ''' <summary>
    ''' Always reports the report as cacheable; this setter ignores its value, as do the setters of
    ''' the two properties below.
    ''' </summary>
    Public Overridable Property IsCacheable As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Always returns False, so database logon info is not marked as shared.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Always uses the library's default timeout constant.
    ''' </summary>
    Public Overridable Property CacheTimeOut As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(value As TimeSpan)

        End Set
    End Property
End Class
End Namespace
