' Orders ListView groups by header text, trying three interpretations in turn: both headers
' numeric, then both headers dates, then plain string comparison. The direction is fixed when the
' sorter is constructed. Descending order swaps the operands rather than negating the result.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Windows.Forms

Namespace HisabSys
Public Class ListViewGroupHeaderSorter
    Implements IComparer(Of ListViewGroup)
    Private _ascending As Boolean = True

    ''' <summary>
    ''' True sorts ascending and false descending; this overwrites the field's initial value.
    ''' </summary>
    Sub New(ByVal ascending As Boolean)
        _ascending = ascending
    End Sub

    Public Function Compare(ByVal x As ListViewGroup, ByVal y As ListViewGroup) As Integer Implements Collections.Generic.IComparer(Of System.Windows.Forms.ListViewGroup).Compare
        Dim x_val As String = x.Header
        Dim y_val As String = y.Header

        ' The numeric branch comes first: headers "9" and "10" compare as 9 < 10 and return -1,
        ' where the string fallback would put "10" first. If only one header is numeric, the pair
        ' falls through to the later branches.
        If IsNumeric(x_val) And IsNumeric(y_val) Then ' 1,2,3,4...
            Dim x_num As Double = CDbl(x_val)
            Dim y_num As Double = CDbl(y_val)
            If _ascending = True Then
                If x_num < y_num Then
                    Return -1
                ElseIf x_num > y_num Then
                    Return 1
                Else
                    Return 0
                End If
            Else
                If y_num < x_num Then
                    Return -1
                ElseIf y_num > x_num Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        ElseIf IsDate(x_val) And IsDate(y_val) Then ' dates

            ' The time of day is dropped with .Date, so two headers on the same day compare equal.
            ' The day values are then formatted and compared as strings.
            Dim x_val_date As Date = CDate(x_val).Date
            Dim xs As String = CDate(x_val_date).ToString(oLIB.Dates.Formats.yyyyMMdd)
            Dim y_val_date As Date = CDate(y_val).Date
            Dim ys As String = CDate(y_val_date).ToString(oLIB.Dates.Formats.yyyyMMdd)
            If _ascending = True Then
                If xs < ys Then
                    Return -1
                ElseIf xs > ys Then
                    Return 1
                Else
                    Return 0
                End If
            Else
                If ys < xs Then
                    Return -1
                ElseIf ys > xs Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        Else
            If _ascending = True Then
                ' This uses String.Compare, which is culture-sensitive. Mixed pairs, such as a
                ' number against a word, also land here.
                Return String.Compare(x.Header, y.Header)
            Else
                Return String.Compare(y.Header, x.Header)
            End If
        End If
    End Function
End Class
End Namespace
