' Opens period dialogs by passing calls unchanged to DialogTo.Period and DialogTo.Periodx. Period
' and Periodx each offer a Sub that hands two dates to DialogTo, and Functions that take a date
' field name and return the String that DialogTo gives back. Periodx adds bSysCentury and
' bApplyExitValidity, both True unless the caller says otherwise.
Imports System
Imports System.Windows.Forms
Namespace HisabSys.ZENVAREX.Dialogs

Public Class Period
    ''' <summary>
    ''' dt1 and dt2 are ByRef, so the caller's variables change only if DialogTo.Period also takes
    ''' them ByRef and assigns them.
    ''' </summary>
    Public Shared Sub Show(ByRef dt1 As Date, ByRef dt2 As Date, ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict)
        DialogTo.Period(dt1, dt2, periodSpanType, SpanRestriction)
    End Sub
    Public Shared Function Show( _
        ByVal cDtFieldNm As String, _
        ByVal dt1 As Date, _
        ByVal dt2 As Date, _
        ByVal periodSpanType As ePeriodSpan, _
        ByVal SpanRestriction As eSpanRestrict _
        ) As String
        Return DialogTo.Period(cDtFieldNm, dt1, dt2, periodSpanType, SpanRestriction)
    End Function
    ''' <summary>
    ''' With no dates given, DateTime.MinValue is passed for both, which is the value an unassigned
    ''' Date already holds.
    ''' </summary>
    Public Shared Function Show(ByVal cDtFieldNm As String, ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict) As String
        Return DialogTo.Period(cDtFieldNm, System.DateTime.MinValue, System.DateTime.MinValue, periodSpanType, SpanRestriction)
    End Function
End Class

Public Class Periodx
    ''' <summary>
    ''' The two flags are passed through exactly as received, so leaving them out means True for
    ''' both.
    ''' </summary>
    Public Shared Sub Show(ByRef dt1 As Date, ByRef dt2 As Date, ByVal periodSpanType As ePeriodSpan, ByVal SpanRestriction As eSpanRestrict, Optional ByVal bSysCentury As Boolean = True, Optional ByVal bApplyExitValidity As Boolean = True)
        DialogTo.Periodx(dt1, dt2, periodSpanType, SpanRestriction, bSysCentury, bApplyExitValidity)
    End Sub
    Public Shared Function Show( _
        ByVal cDtFieldNm As String _
        , ByVal dt1 As Date _
        , ByVal dt2 As Date _
        , ByVal periodSpanType As ePeriodSpan _
        , ByVal SpanRestriction As eSpanRestrict _
        , Optional ByVal bSysCentury As Boolean = True _
        , Optional ByVal bApplyExitValidity As Boolean = True _
        ) As String
        Return DialogTo.Periodx(cDtFieldNm, dt1, dt2, periodSpanType, SpanRestriction, bSysCentury, bApplyExitValidity)
    End Function
    Public Shared Function Show( _
        ByVal cDtFieldNm As String _
        , ByVal periodSpanType As ePeriodSpan _
        , ByVal SpanRestriction As eSpanRestrict _
        , Optional ByVal bSysCentury As Boolean = True _
        , Optional ByVal bApplyExitValidity As Boolean = True _
        ) As String
        ' Passes DateTime.MinValue for both dates, as Period does, and forwards the two flags
        ' unchanged.
        Return DialogTo.Periodx(cDtFieldNm, System.DateTime.MinValue, System.DateTime.MinValue, periodSpanType, SpanRestriction, bSysCentury, bApplyExitValidity)
    End Function
End Class

End Namespace
