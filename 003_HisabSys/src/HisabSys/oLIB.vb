' Shared constants for the oLIB partial class: marker names, a one-hundredth factor, a quote
' character and line-break text.
Namespace HisabSys
Partial Public Class oLIB

    Friend Const BANKLINE As String = "BANKLINE"
    Friend Const LINE As String = "LINE"

    ''' <summary> ONE100TH = 0.01 </summary>
    Public Const ONE100TH As Double = 0.01

    ''' <summary>
    ''' The doubled quote inside the literal escapes it, so this holds one double-quote character.
    ''' </summary>
    Public Const DOUBLE_QUT As String = """"
    Private Const C_START As String = ChrW(127) & " "
    Private Const C_END As String = vbCrLf
    ''' <summary>
    ''' Two CRLF pairs, so the text ends its line and adds one blank line.
    ''' </summary>
    Private Const C_END2 As String = vbCrLf & vbCrLf

End Class
End Namespace
