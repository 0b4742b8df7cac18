' Shows a two-date period dialog, checks the picked dates against company limits or caller-given
' limits, and on OK returns the period both as dates and as a date-range filter text. Before the
' form loads, the caller sets periodSpanType, SpanRestriction and dtFIELD, plus DtStart and DtEnd
' for Dt1ToDt2. Load applies the skin colours and calls setDate to fill both pickers.
' EntryIsNotValid is shared by the pickers' Validating handlers and the OK button, and it writes
' its reason to lblMsg1. After a passing OK, dt1, dt2 and filterFormula hold the result and the
' form closes.
Imports HisabSys
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace HisabSys
Friend Class frmPERIOD

    Private filterFormula_v As String = ""
    Private dtFIELD_v As String = ""
    ''' <summary>
    ''' These keep the default Date value (CDate(Nothing)) unless btnOK_Click completes, because
    ''' that is the only place they are written.
    ''' </summary>
    Public dt1_v As Date = CDate(Nothing)
    Public dt2_v As Date = CDate(Nothing)
    ''' <summary>
    ''' A default Date here means no bound was given, and setDate and EntryIsNotValid test for
    ''' exactly that value.
    ''' </summary>
    Public DtStart_v As Date = CDate(Nothing)
    Public DtEnd_v As Date = CDate(Nothing)
    Private centuryOff_v As Boolean = SystemData.Master.CenturyOn

    ''' <summary>
    ''' With these defaults both dates are checked and the pickers open on the company opening and
    ''' closing dates.
    ''' </summary>
    Private SpanRestriction_v As eSpanRestrict = eSpanRestrict.RestrictBothDates
    Private periodSpanType_v As ePeriodSpan = ePeriodSpan.OpenToClose

    Public Property filterFormula() As String
        Get
            Return filterFormula_v
        End Get
        Set(ByVal value As String)
            filterFormula_v = value
        End Set
    End Property

    Public Property dtFIELD() As String
        Get
            Return dtFIELD_v
        End Get
        Set(ByVal value As String)
            dtFIELD_v = value
        End Set
    End Property

    Public ReadOnly Property dt1() As Date
        Get
            Return dt1_v
        End Get
    End Property
    Public ReadOnly Property dt2() As Date
        Get
            Return dt2_v
        End Get
    End Property

    Public Property DtStart() As Date
        Get
            Return DtStart_v
        End Get
        Set(ByVal value As Date)
            DtStart_v = value
        End Set
    End Property

    Public Property DtEnd() As Date
        Get
            Return DtEnd_v
        End Get
        Set(ByVal value As Date)
            DtEnd_v = value
        End Set
    End Property

    Public Property CenturyOff() As Boolean
        Get
            Return centuryOff_v
        End Get
        Set(ByVal value As Boolean)
            centuryOff_v = value
        End Set
    End Property

    Public Property SpanRestriction() As eSpanRestrict
        Get
            Return SpanRestriction_v
        End Get
        Set(ByVal value As eSpanRestrict)
            SpanRestriction_v = value
        End Set
    End Property

    Public Property periodSpanType() As ePeriodSpan
        Get
            Return periodSpanType_v
        End Get
        Set(ByVal value As ePeriodSpan)
            periodSpanType_v = value
        End Set
    End Property

    Private Sub frmPERIOD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Skin types other than these two keep the designer colours.
        Select Case SystemData.Master.SkinType
            Case eSkin.Theme
                Panel1.BackColor = SystemData.Skins.Themes.GetTheme.FlatButtonsBack
                With btnOK
                    .BackColor = SystemData.Skins.Themes.GetTheme.FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme.FlatButtonBorder
                End With
            Case eSkin.Separate
                Panel1.BackColor = SystemData.Skins.FlatButtons.Back
                With btnOK
                    .BackColor = SystemData.Skins.FlatButtons.ButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.FlatButtons.ButtonBorder
                End With
        End Select

        lblMsg1.Text = ""

        ' For an empty company setDate skips its span Select, so this block is what hides
        ' DtPicker1 and relabels for the Upto spans in that case.
        setDate()
        Select Case periodSpanType
            Case ePeriodSpan.UptoClose, ePeriodSpan.UptoDefault
                DtPicker1.Visible = False
                lblTo.Text = "Upto"
                Return
        End Select
    End Sub

    Private Sub setDate()
        ' These hold the fallback range: today for an empty company, otherwise the company opening
        ' and closing dates.
        Dim tmp1 As Date 'default (open)
        Dim tmp2 As Date 'default (close)
        If SystemData.Company.Master.EmptyCo Then
            tmp1 = Now()
            tmp2 = Now()
        Else
            tmp1 = BusinessData.Options.Company.OpeningDt
            tmp2 = BusinessData.Options.Company.ClosingDt
        End If

        Dim dt1 As Date
        Dim dt2 As Date
        ' An empty company puts today in both pickers whatever the span type.
        If SystemData.Company.Master.EmptyCo Then
            dt1 = Now()
            dt2 = dt1
        Else
            Select Case periodSpanType
                Case ePeriodSpan.DefaultToClose
                    dt1 = SystemData.Master.Default_dt
                    dt2 = BusinessData.Options.Company.ClosingDt

                Case ePeriodSpan.DefaultToDefault
                    dt1 = SystemData.Master.Default_dt
                    dt2 = SystemData.Master.Default_dt

                Case ePeriodSpan.Dt1ToDt2
                    ' Missing caller bounds are filled from the company range, so EntryIsNotValid
                    ' later has a limit to check against.
                    If DtStart = CDate(Nothing) Then DtStart = tmp1
                    If DtEnd = CDate(Nothing) Then DtEnd = tmp2
                    dt1 = CDate(DtStart)
                    dt2 = CDate(DtEnd)

                Case ePeriodSpan.OpenToClose
                    dt1 = tmp1
                    dt2 = tmp2

                Case ePeriodSpan.OpenToDefault
                    dt1 = BusinessData.Options.Company.OpeningDt
                    dt2 = SystemData.Master.Default_dt

                Case ePeriodSpan.UptoClose
                    dt1 = tmp1
                    dt2 = tmp2
                    DtPicker1.Visible = False
                    lblTo.Text = "Upto"

                Case ePeriodSpan.UptoDefault
                    dt1 = BusinessData.Options.Company.OpeningDt
                    dt2 = SystemData.Master.Default_dt
                    DtPicker1.Visible = False
                    lblTo.Text = "Upto"

                Case Else
                    ' Formatting to a short date and parsing it back drops the time part of the
                    ' stored dates.
                    dt1 = CDate(Format(BusinessData.Options.Company.OpeningDt, "Short Date"))
                    dt2 = CDate(Format(BusinessData.Options.Company.ClosingDt, "Short Date"))

            End Select
        End If
        ' Setting Value raises an exception if the date is outside the picker's MinDate or
        ' MaxDate.
        DtPicker1.Value = dt1
        DtPicker2.Value = dt2

    End Sub

    ''' <summary>
    ''' Returns True when the chosen picker's date breaks its bound; bFirstDt picks the first or
    ''' second picker. Each path either sets a message or clears lblMsg1. For example, with
    ''' RestrictBothDates and OpenToClose, a first date one day before the opening date fails and
    ''' the message names the opening date. The same day passes, because only the .Date parts are
    ''' compared.
    ''' </summary>
    Private Function EntryIsNotValid(ByVal bFirstDt As Boolean) As Boolean
        EntryIsNotValid = False
        Dim tmp1 As Date 'default (open)
        Dim tmp2 As Date 'default (close)
        If SystemData.Company.Master.EmptyCo Then
            tmp1 = Now()
            tmp2 = Now()
        Else
            tmp1 = BusinessData.Options.Company.OpeningDt
            tmp2 = BusinessData.Options.Company.ClosingDt
        End If

        If bFirstDt Then
            Select Case SpanRestriction
                Case eSpanRestrict.RestrictDate1, eSpanRestrict.RestrictBothDates
                    Select Case periodSpanType
                        ' The Upto spans are absent here because their first picker is hidden, so
                        ' they reach Case Else and get no lower check.
                        Case ePeriodSpan.DefaultToClose, ePeriodSpan.DefaultToDefault, ePeriodSpan.OpenToClose, ePeriodSpan.OpenToDefault
                            If DtPicker1.Value.Date < tmp1.Date Then
                                lblMsg1.Text = "Date should be more or equal to " & tmp1.ToString("d")
                                Return True
                            Else
                                lblMsg1.Text = ""
                            End If

                        Case ePeriodSpan.Dt1ToDt2
                            ' When DtStart is still the default, the lower check is skipped.
                            ' setDate fills it unless the company is empty.
                            If DtStart <> CDate(Nothing) Then
                                If DtPicker1.Value.Date < DtStart.Date Then
                                    lblMsg1.Text = "Date should be more or equal to " & DtStart.ToString("d")
                                    Return True
                                Else
                                    lblMsg1.Text = ""
                                End If
                            End If

                        Case Else
                            lblMsg1.Text = ""

                    End Select

                Case Else
                    lblMsg1.Text = ""
            End Select

        Else
            Select Case SpanRestriction
                Case eSpanRestrict.RestrictDate2, eSpanRestrict.RestrictBothDates
                    Select Case periodSpanType
                        Case ePeriodSpan.DefaultToClose, ePeriodSpan.OpenToClose, ePeriodSpan.UptoClose, _
                                ePeriodSpan.DefaultToDefault, ePeriodSpan.OpenToDefault, ePeriodSpan.UptoDefault
                            ' The upper bound applies to every fixed span, including the Upto
                            ' spans whose only visible picker is this one.
                            If DtPicker2.Value.Date > tmp2.Date Then
                                lblMsg1.Text = "Date should be less or equal to " & tmp2.ToString("d")
                                Return True
                            Else
                                lblMsg1.Text = ""
                            End If

                        Case ePeriodSpan.Dt1ToDt2
                            If DtEnd <> CDate(Nothing) Then
                                If DtPicker2.Value.Date > DtEnd.Date Then
                                    lblMsg1.Text = "Date should be less or equal to " & DtEnd.ToString("d")
                                    Return True
                                Else
                                    lblMsg1.Text = ""
                                End If
                            End If

                        Case Else
                            lblMsg1.Text = ""

                    End Select

                Case Else
                    lblMsg1.Text = ""
            End Select

        End If

    End Function

    Private Sub DtPicker1_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles DtPicker1.Validating
        ' Cancelling Validating keeps focus in the picker until the date passes.
        e.Cancel = EntryIsNotValid(True)
    End Sub

    Private Sub DtPicker2_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles DtPicker2.Validating
        e.Cancel = EntryIsNotValid(False)
        ' Focus moves to OK after each validation of the second picker, whether or not it passed.
        btnOK.Focus()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Checks run in order: first bound, then second bound, then order, and focus goes to the
        ' picker at fault.
        If EntryIsNotValid(True) Then
            DtPicker1.Focus()
            Exit Sub
        End If
        If EntryIsNotValid(False) Then
            DtPicker2.Focus()
            Exit Sub
        End If

        ' This compares the full values, time included.
        If DtPicker1.Value > DtPicker2.Value Then
            DtPicker1.Focus()
            lblMsg1.Text = "First date should be less or equal to second date"
            Exit Sub
        Else
            lblMsg1.Text = ""
        End If

        ' The picker text is reparsed into zero-padded yyyy/MM/dd strings with no time, so
        ' ordinary string order matches date order: year, then month, then day.
        Dim tmp1 As String = Format(CDate(Me.DtPicker1.Text), "yyyy/MM/dd").ToString
        Dim tmp2 As String = Format(CDate(Me.DtPicker2.Text), "yyyy/MM/dd").ToString

        If tmp1 > tmp2 Then
            MessageBox.Show("Sorry !" & vbCr & vbCr & _
                "Date " & Format(Me.DtPicker1.Text, "Short Date") _
                & vbCr & "is larger than" _
                & Space(40) _
                & vbCr & "Date " & Format(Me.DtPicker2.Text, "Short Date"))

            Exit Sub
        Else
            ' Parsing the date-only strings gives both results a midnight time.
            dt1_v = CDate(tmp1)
            dt2_v = CDate(tmp2)

            ' Builds " (F >= #yyyy/MM/dd# AND F <= #yyyy/MM/dd# ) ", where F is dtFIELD as given,
            ' so both ends of the range are inclusive.
            Dim tmpFilter As String = " (" & dtFIELD & " >= #" & tmp1.ToString.Trim
            tmpFilter = tmpFilter & "# AND " & dtFIELD & " <= #" & tmp2.ToString.Trim & "# ) "
            filterFormula = tmpFilter

            ' The form closes only on this passing path; any other way of closing leaves
            ' filterFormula and the dates as they were.
            Me.Close()
        End If

    End Sub

End Class
End Namespace
