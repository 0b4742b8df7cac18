' Shows a dialog for choosing a date range and fills its two date boxes from the company opening
' and closing dates, a system default date or caller-supplied bounds, depending on periodSpanType.
' Callers set dtFIELD, periodSpanType, SpanRestriction and, if wanted, DtStart/DtEnd before the
' form loads, because Load reads them to fill the boxes. Each box is checked when it loses focus
' and again on OK, against limits that SpanRestriction switches on per date. A successful OK
' stores both dates in dt1/dt2, builds filterFormula comparing dtFIELD with both dates, and closes
' the form.
Imports HisabSys.Controls.CommonFunctions

Namespace HisabSys
Class frmPERIODx : Inherits oFormBase

#Region "Data: Variables"

#Region "Properties Data"
    ''' <summary>
    ''' In this form only a successful OK assigns filterFormula_v, so it stays as set before display
    ''' if the dialog is closed another way.
    ''' </summary>
    Private filterFormula_v As String = ""
    Private dtFIELD_v As String = ""
    ''' <summary>
    ''' Written only by btnOK_Click after every check passes; until then they hold CDate(Nothing),
    ''' the default Date value.
    ''' </summary>
    Public dt1_v As Date = CDate(Nothing)
    Public dt2_v As Date = CDate(Nothing)
    ''' <summary>
    ''' Used only by the Dt1ToDt2 span: an unset value (CDate(Nothing)) is replaced in setDate by
    ''' the company opening or closing date, and that value then becomes the validation limit.
    ''' </summary>
    Public DtStart_v As Date = CDate(Nothing)
    Public DtEnd_v As Date = CDate(Nothing)
    Private centuryOff_v As Boolean = HisabSys.SystemData.Master.CenturyOn
    ''' <summary>
    ''' Defaults restrict both dates and span the company opening to closing date.
    ''' </summary>
    Private SpanRestriction_v As eSpanRestrict = eSpanRestrict.RestrictBothDates
    Private periodSpanType_v As ePeriodSpan = ePeriodSpan.OpenToClose

#End Region

#End Region

#Region "Public Properties"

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

    ReadOnly Property dt1() As Date
        Get
            Return dt1_v
        End Get
    End Property
    ReadOnly Property dt2() As Date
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

#End Region
#Region "PrivateMethods"

#Region "Form"

    Private Sub frmPERIODx_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the Theme and Separate skins recolour the button panel and OK button; Default keeps
        ' the designer colours.
        Select Case SystemData.Master.SkinType
            Case eSkin.Default
            Case eSkin.Theme
                Me.Panel1.BackColor = SystemData.Skins.Themes.GetTheme().FlatButtonsBack
                With Me.btnOK
                    .BackColor = SystemData.Skins.Themes.GetTheme().FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme().FlatButtonBorder

                End With
            Case eSkin.Separate
                Me.Panel1.BackColor = SystemData.Skins.FlatButtons.Back
                With Me.btnOK
                    .BackColor = SystemData.Skins.FlatButtons.ButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.FlatButtons.ButtonBorder

                End With
        End Select

        lblMsg1.Text = ""

        ' setDate must run after the span and bounds are set by the caller and before the Upto
        ' adjustment below.
        Call setDate()

        ' Repeated here because setDate skips its span switch when the company is empty, so
        ' without this an Upto form with no company would still show the first box.
        Select Case periodSpanType
            Case ePeriodSpan.UptoClose, ePeriodSpan.UptoDefault
                Me.TxtBoxDt1.Visible = False
                Me.lblTo.Text = "Upto"
        End Select
    End Sub
    Private Sub setDate()
        Dim Vdt1, Vdt2 As Date
        Dim dt1, dt2 As Date

        ' With no company loaded, both limits fall back to the current date and time.
        If (SystemData.Company.Master.EmptyCo) Then
            Vdt1 = Now
            Vdt2 = Now
        Else
            Vdt1 = BusinessData.Options.Company.OpeningDt
            Vdt2 = BusinessData.Options.Company.ClosingDt
        End If


        ' An empty company starts both boxes on today, whatever the span type.
        If (SystemData.Company.Master.EmptyCo) Then
            dt1 = Now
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
                    ' Writing the fallback back into DtStart/DtEnd makes EntryIsNotValid later
                    ' enforce the opening and closing dates as limits for this span.
                    If DtStart = CDate(Nothing) Then
                        DtStart = Vdt1
                    End If
                    If DtEnd = CDate(Nothing) Then
                        DtEnd = Vdt2
                    End If
                    dt1 = DtStart
                    dt2 = DtEnd

                Case ePeriodSpan.OpenToClose
                    dt1 = Vdt1
                    dt2 = Vdt2
                Case ePeriodSpan.OpenToDefault
                    dt1 = BusinessData.Options.Company.OpeningDt
                    dt2 = SystemData.Master.Default_dt
                ' For Upto spans the first box is hidden but still holds a value, and that value
                ' is the lower bound of the filter built on OK.
                Case ePeriodSpan.UptoClose
                    dt1 = Vdt1
                    dt2 = Vdt2
                    Me.TxtBoxDt1.Visible = False
                    Me.lblTo.Text = "Upto"
                Case ePeriodSpan.UptoDefault
                    dt1 = BusinessData.Options.Company.OpeningDt
                    dt2 = SystemData.Master.Default_dt
                    Me.TxtBoxDt1.Visible = False
                    Me.lblTo.Text = "Upto"
                Case Else
                    dt1 = Format(BusinessData.Options.Company.OpeningDt, "Short Date")
                    dt2 = Format(BusinessData.Options.Company.ClosingDt, "Short Date")
            End Select
        End If

        ' Both boxes are filled last, from whichever branch ran.
        TxtBoxDt1.Value = dt1
        TxtBoxDt2.Value = dt2

    End Sub

#End Region

    ''' <summary>
    ''' Returns True when the chosen box breaks its limit and writes the reason to lblMsg1, clearing
    ''' it otherwise; bFirstDt picks the first box (lower limit) or second box (upper limit).
    ''' Comparisons use .Date, so the time part of Now or of a stored bound is ignored.
    ''' </summary>
    Private Function EntryIsNotValid(ByVal bFirstDt As Boolean) As Boolean
        Dim no_entry As Boolean = False
        Dim Vdt1, Vdt2 As Date
        If (SystemData.Company.Master.EmptyCo) Then
            Vdt1 = Now
            Vdt2 = Now
        Else
            Vdt1 = BusinessData.Options.Company.OpeningDt
            Vdt2 = BusinessData.Options.Company.ClosingDt
        End If

        If bFirstDt Then
            Select Case SpanRestriction
                Case eSpanRestrict.RestrictBothDates, eSpanRestrict.RestrictDate1
                    Select Case periodSpanType
                        ' Upto spans are absent here, so their hidden first date falls to Case
                        ' Else and is never bounded.
                        Case ePeriodSpan.DefaultToClose, ePeriodSpan.DefaultToDefault, ePeriodSpan.OpenToClose, ePeriodSpan.OpenToDefault
                            If TxtBoxDt1.Value.Date < Vdt1.Date Then
                                lblMsg1.Text = "Date should be more or equal to " + Vdt1.ToString("d")
                                no_entry = True
                            Else
                                lblMsg1.Text = ""
                            End If
                        Case ePeriodSpan.Dt1ToDt2
                            ' When DtStart is still unset (empty company and not set by the
                            ' caller) no lower limit applies.
                            If DtStart <> CDate(Nothing) Then
                                If TxtBoxDt1.Value.Date < DtStart.Date Then

                                    lblMsg1.Text = "Date should be more or equal to " + DtStart.ToString("d")
                                    no_entry = True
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
                Case eSpanRestrict.RestrictBothDates, eSpanRestrict.RestrictDate2
                    Select Case periodSpanType
                        ' The second date of every span except Dt1ToDt2 must not pass the closing
                        ' date, or today for an empty company.
                        Case ePeriodSpan.DefaultToClose, ePeriodSpan.DefaultToDefault, ePeriodSpan.OpenToClose, ePeriodSpan.OpenToDefault, ePeriodSpan.UptoClose, ePeriodSpan.UptoDefault
                            If TxtBoxDt2.Value.Date > Vdt2.Date Then
                                lblMsg1.Text = "Date should be less or equal to " + Vdt2.ToString("d")
                                no_entry = True
                            Else
                                lblMsg1.Text = ""
                            End If
                        Case ePeriodSpan.Dt1ToDt2
                            If DtEnd <> CDate(Nothing) Then
                                If TxtBoxDt2.Value.Date > DtEnd.Date Then
                                    lblMsg1.Text = "Date should be less or equal to " + DtEnd.ToString("d")
                                    no_entry = True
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
        Return no_entry

    End Function

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the box, so an empty or out-of-range date cannot be left.
    ''' </summary>
    Private Sub TxtBoxDt1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtBoxDt1.Validating
        If TxtBoxDt1.IsEmpty Then
            e.Cancel = True
        Else
            e.Cancel = EntryIsNotValid(True)
        End If

    End Sub
    Private Sub TxtBoxDt2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtBoxDt2.Validating
        If TxtBoxDt2.IsEmpty Then
            e.Cancel = True
        Else
            e.Cancel = EntryIsNotValid(False)
            ' Focus moves to OK after checking the second date, whatever the check returned.
            btnOK.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order lower limit, upper limit, then ordering; the first failure focuses the
    ''' offending box and leaves the form open with the results unchanged.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If EntryIsNotValid(True) Then
            TxtBoxDt1.Focus()
            Exit Sub
        End If
        If EntryIsNotValid(False) Then
            TxtBoxDt2.Focus()
            Exit Sub
        End If

        If TxtBoxDt1.Value > TxtBoxDt2.Value Then
            TxtBoxDt1.Focus()
            lblMsg1.Text = "First date should be less or equal to second date"
            Exit Sub
        Else
            lblMsg1.Text = ""
        End If

        ' yyyy/MM/dd with zero-padded month and day makes string order match date order, e.g.
        ' month 09 sorts before 10 where an unpadded 9 would not.
        Dim strdtW, strdt1, strdt2 As String
        strdt1 = Format((CDate(TxtBoxDt1.Text)), "yyyy/MM/dd").ToString
        strdt2 = Format((CDate(TxtBoxDt2.Text)), "yyyy/MM/dd").ToString
        If strdt1 > strdt2 Then
            MessageBox.Show("Sorry !" + vbCr + vbCr + "Date " + Format(TxtBoxDt1.Text, "Short Date") + vbCr + "is larger than" + Space(40) + vbCr + "Date " + Format(TxtBoxDt2.Text, "Short Date"))
            Exit Sub
        End If
        ' .Date drops any time part so callers get midnight values.
        dt1_v = CDate(TxtBoxDt1.Text).Date
        dt2_v = CDate(TxtBoxDt2.Text).Date

        ' For dtFIELD X the result reads " (X >= #first# AND X <= #second# ) ", each date written
        ' in the yyyy/MM/dd form between # delimiters; dtFIELD is inserted as given, so it must
        ' already be a valid field name for whatever reads the filter.
        strdtW = " (" + dtFIELD + " >= #" + strdt1.ToString.Trim()
        strdtW = strdtW + "# AND " + dtFIELD + " <= #" + strdt2.ToString.Trim + "# ) "

        filterFormula = strdtW

        ' Closing here, after filterFormula and dt1/dt2 are set, is how the caller receives the
        ' result.
        Me.Close()
    End Sub

#End Region

End Class
End Namespace
