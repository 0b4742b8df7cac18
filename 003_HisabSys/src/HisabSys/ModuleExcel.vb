' Builds relative A1-style address strings from Excel interop ranges, and turns a choice of
' aggregate function into either formula text or a value that Excel computes at once. RangeAddress
' uses AddressRelative for both of its parts. Its result is a plain address string of the kind the
' string overload of ToSUM wraps in a formula.
Namespace HisabSys
Module ModuleExcel
    Public Function AddressRelative(ByVal rang As Microsoft.Office.Interop.Excel.Range) As String
        ' ReferenceStyle 1 asks for A1 notation, and Replace strips any "$" still present, so the
        ' address is always relative.
        Return rang.Address(RowAbsolute:=False, ColumnAbsolute:=False, ReferenceStyle:=1).Replace("$", "")
    End Function
    Public Function RangeAddress(ByVal rang1 As Microsoft.Office.Interop.Excel.Range, ByVal rang2 As Microsoft.Office.Interop.Excel.Range) As String
        ' When both ranges span several cells, shown by a colon in the address, they are joined as
        ' a union, for example "A1:B2,D1:D4"; otherwise the colon forms one block, so A1 and C3
        ' give "A1:C3".
        If rang1.Address(RowAbsolute:=False, ColumnAbsolute:=False, ReferenceStyle:=1).Contains(":") And _
            rang2.Address(RowAbsolute:=False, ColumnAbsolute:=False, ReferenceStyle:=1).Contains(":") Then
            Return AddressRelative(rang1) + "," + AddressRelative(rang2)
        Else
            Return AddressRelative(rang1) + ":" + AddressRelative(rang2)
        End If
    End Function
    Friend Function ToSUM(ByVal functionTyp As MyExcel.eFunction, ByVal rngAddress As String) As String
        Dim cFunc As String = ""
        Select Case functionTyp
            ' For example, SUM with "A1:A5" builds "=SUM(A1:A5)".
            Case MyExcel.eFunction.SUM : cFunc = "=SUM("
            Case MyExcel.eFunction.COUNT : cFunc = "=COUNT("
            Case MyExcel.eFunction.COUNTA : cFunc = "=COUNTA("
            Case MyExcel.eFunction.COUNTBLANK : cFunc = "=COUNTBLANK("
        End Select
        If Not IsEmpty(cFunc) Then
            Return cFunc + rngAddress + ")"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Evaluates through WorksheetFunction instead of writing a formula; returns Nothing when
    ''' excelApp is Nothing or the function type matches no case.
    ''' </summary>
    Friend Function ToSUM(ByVal functionTyp As MyExcel.eFunction, ByVal excelApp As Microsoft.Office.Interop.Excel.Application, ByVal rng As Microsoft.Office.Interop.Excel.Range) As Object
        Dim v As Object = Nothing
        If excelApp IsNot Nothing Then
            Select Case functionTyp
                Case MyExcel.eFunction.SUM : v = excelApp.WorksheetFunction.Sum(rng)
                Case MyExcel.eFunction.COUNT : v = excelApp.WorksheetFunction.Count(rng)
                Case MyExcel.eFunction.COUNTA : v = excelApp.WorksheetFunction.CountA(rng)
                Case MyExcel.eFunction.COUNTBLANK : v = excelApp.WorksheetFunction.CountBlank(rng)
            End Select
        End If
        Return v
    End Function

End Module

End Namespace 'eoc
