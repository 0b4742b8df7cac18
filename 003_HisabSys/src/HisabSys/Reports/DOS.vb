Namespace HisabSys.Reports
''' <summary>
''' Dot-matrix (DOS) printing helpers: a text file sent raw to a printer, and the printer escape
''' codes taken out of text that is shown on screen.
''' </summary>
Public NotInheritable Class DOS

    ''' <summary>
    ''' Printer commands that carry one parameter character after the command letter
    ''' (ESC j n, ESC - n, ESC ! n ...).
    ''' </summary>
    Private Const ESC_WITH_PARAM As String = "j-!JWU"

    ''' <summary>
    ''' Sends the file's bytes unchanged to the named printer. False when the printer cannot be
    ''' opened or the file is missing.
    ''' </summary>
    Public Shared Function SendFileToPrinter(ByVal printerName As String, ByVal fileName As String) As Boolean
        If Not IO.File.Exists(fileName) Then Return False
        Dim lp As New LPrinter
        lp.PrinterName = printerName
        If Not lp.Open(IO.Path.GetFileName(fileName)) Then Return False
        Dim ok As Boolean = lp.Print(IO.File.ReadAllText(fileName, System.Text.Encoding.Default))
        lp.Close()
        Return ok
    End Function

    ''' <summary>
    ''' The text without printer codes: ESC sequences and the other control characters (condensed,
    ''' expanded, form feed ...); line breaks and tabs stay.
    ''' </summary>
    Public Shared Function RemoveEscChars(ByVal txt As String) As String
        If String.IsNullOrEmpty(txt) Then Return ""
        Dim sb As New System.Text.StringBuilder(txt.Length)
        Dim i As Integer = 0
        While i < txt.Length
            Dim c As Char = txt(i)
            If c = ChrW(27) Then
                ' ESC, its command letter and, for some commands, one parameter.
                If i + 1 < txt.Length AndAlso ESC_WITH_PARAM.IndexOf(txt(i + 1)) >= 0 Then i += 1
                i += 2
                Continue While
            End If
            If AscW(c) >= 32 OrElse c = vbCr OrElse c = vbLf OrElse c = vbTab Then sb.Append(c)
            i += 1
        End While
        Return sb.ToString
    End Function

End Class
End Namespace
