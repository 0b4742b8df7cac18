Imports HisabSys.SystemData
Namespace HisabSys
''' <summary>
''' class with string, date and amount formatting helpers
''' </summary>
Public Class tStringTools
#Region "String Class Implementation"
    ''' <summary>
    ''' Page width used by every Replicate overload when no positive count is given.
    ''' </summary>
    Private PgWidth As Integer = 80
    Public Sub New(Optional ByVal nPgWidth As Integer = 80)
        PgWidth = nPgWidth
    End Sub
#End Region
#Region "Date Methods"
    ''' <summary>
    ''' Formated String About Today Date
    ''' </summary>
    ''' <returns>String That contains Today Date in DD/MM/YYYY Format</returns>
    Public ReadOnly Property DateCur() As String
        Get
            Dim sDate As String = DateTime.Now.ToShortDateString
            Dim sDay As String = DateTime.Now.Day.ToString
            Dim sMonth As String = DateTime.Now.Month.ToString
            Dim sYear As String = DateTime.Now.Year.ToString
            ' Day and month are not zero-padded, so day 5 of month 3 gives "5/3/" and then the
            ' year. The parts are joined by hand, so the current culture's date order does not
            ' apply.
            Dim sNewDate As String = sDay & "/" & sMonth & "/" & sYear
            Return sNewDate
        End Get
    End Property
    ''' <summary>
    ''' Formated String About A Date
    ''' </summary>
    ''' <returns>String That contains dt in DD/MM/YYYY Format</returns>
    Public Function DateAny(ByVal dt As Date) As String
        Dim sDate As String = dt.ToShortDateString
        Dim sDay As String = dt.Day.ToString
        Dim sMonth As String = dt.Month.ToString
        Dim sYear As String = dt.Year.ToString
        ' Same unpadded day/month/year layout as DateCur, built from the parts of dt.
        Dim sNewDate As String = sDay & "/" & sMonth & "/" & sYear
        Return sNewDate
    End Function
#End Region
#Region "Indian Rupees Methods"
    ''' <summary>
    ''' Spell An amount in Indian Rupees
    ''' </summary>
    ''' <param name="nNum">Ampunt in Decimal</param>
    ''' <returns>String containing Spelling of nNum</returns>
    Public Function NumSpell(ByVal nNum As Decimal) As String
        Return oLIB.N2W(nNum)
    End Function
    Public ReadOnly Property RsSymbol() As String
        Get
            Return oLIB.CULTURE.IndianCurrencySymbol
        End Get
    End Property
    ''' <summary>
    ''' Format A Decimal into String
    ''' </summary>
    ''' <param name="nNum">Decimal Number</param>
    ''' <param name="nDec">Number of Decimal Places</param>
    ''' <returns>String</returns>
    Public Function FormatDec(ByVal nNum As Decimal, Optional ByVal nDec As Integer = 2) As String
        Return oLIB.Strings.NumbToString(nNum, nDec)
    End Function
    Friend Function Replicate(ByVal chr1 As String, ByVal nos As Integer) As String
        ' A count of zero or less means a full-width line. With the default width, Replicate("=",
        ' 0) asks for 80 characters.
        nos = IIf(nos <= 0, PgWidth, nos)
        Return oLIB.Strings.Replicate(chr1, nos)
    End Function
    Friend Function Replicate(ByVal chr1 As String) As String
        Return oLIB.Strings.Replicate(chr1, PgWidth)
    End Function
    Friend Function Replicate(ByVal nos As Integer) As String
        nos = IIf(nos <= 0, PgWidth, nos)
        Return oLIB.Strings.Replicate("-", nos)
    End Function
    Friend Function Replicate() As String
        Return oLIB.Strings.Replicate("-", PgWidth)
    End Function
#End Region
#Region "Common Methods"
    Public Function InsertComma(ByVal txt1 As String, ByVal txt2 As String, Optional ByVal cInsertChars As String = ", ", Optional ByVal bTrimmed As Boolean = True) As String
        If bTrimmed Then
            ' The separator is added only when both trimmed parts are non-empty. ("A ", "B") gives
            ' "A, B" and ("A", " ") gives "A". Passing Nothing for either text throws.
            Return txt1.Trim + IIf(txt1.Trim.Length > 0 AndAlso txt2.Trim.Length > 0, cInsertChars, "") + txt2.Trim
        Else
            ' Untrimmed, a space-only part counts as non-empty, so (" ", "B") gives " , B".
            Return txt1 + IIf(txt1.Length > 0 AndAlso txt2.Length > 0, cInsertChars, "") + txt2
        End If
    End Function
#End Region
End Class
End Namespace
