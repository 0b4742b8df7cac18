' Lets the user pick a date, starting at today; Enter or the exit button accepts it only if it
' lies between the company's opening and closing dates, then stores it in myChoice and closes, so
' callers read myChoice afterwards.
Option Strict Off

Namespace HisabGST
Public Class MonthPicker
    Private edate As Object = "01/01/2099"
    ''' <summary>
    ''' Invariant parsing yields 1 January 2099 on any locale.
    ''' </summary>
    Private expenddt As Date = Date.ParseExact(CStr(edate), "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
    ''' <summary>
    ''' If the form closes without an accepted date, myChoice returns 1 January 2099.
    ''' </summary>
    Private _myChoice As Date = expenddt
    Property myChoice() As Date
        Get
            Return (CType(_myChoice, System.DateTime))
        End Get
        Set(ByVal value As Date)
            _myChoice = value
        End Set
    End Property


    Private Sub dtExpDt_Validated(sender As Object, e As System.EventArgs) Handles dtExpDt.Validated

    End Sub

    Private Sub MonthPicker_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    Private Sub MonthPicker_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(13) is Enter; the form sees it first because Load sets KeyPreview.
        If e.KeyChar = Chr(13) Then
            btnExit.PerformClick()
        End If
    End Sub

    Private Sub MonthPicker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Me.dtExpDt.Value = Date.Now
        Me.dtExpDt.Focus()

    End Sub


    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        If dtExpDt.IsEmpty Then
            MessageBox.Show("Enter valid period")
            Me.dtExpDt.Focus()
        Else

            ' Both ends are inclusive: a date equal to OpeningDt or ClosingDt is accepted.
            If Date.Parse(dtExpDt.Value.ToString()) < HisabSys.BusinessData.Options.Company.OpeningDt Or Date.Parse(dtExpDt.Value.ToString()) > HisabSys.BusinessData.Options.Company.ClosingDt Then
                MessageBox.Show("Date beyond limit")
                Me.dtExpDt.Focus()
            Else
                _myChoice = CType(Me.dtExpDt.Value, System.DateTime)
                Me.Close()
            End If
        End If
    End Sub
End Class
End Namespace
