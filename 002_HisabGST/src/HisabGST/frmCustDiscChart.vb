' Shows ledger accounts one at a time, with name, alias and identifier from the navigator's
' account list and credit and route details from accDetails. The DE handler fills the route list
' and binds the controls to two binding sources. Load points the navigator at the default account
' filter, and every navigation reloads the detail row for the current account. The filter button
' toggles between one chosen customer and the default set, and another button opens the discount
' chart for the current account.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError
Imports System.ComponentModel
Namespace HisabGST
Public Class frmCustDiscChart
    ''' <summary>
    ''' obs holds the navigated account rows; obs1 holds the accDetails row of the current account
    ''' and is replaced on each navigation.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    Dim oACC1 As New oAccounts
    Dim oldUnderGroup As String = ""
    Dim oldIs_Ledger As Integer = 0
    Dim strhGUID As String = ""
    Dim myFilter As String = ""
    Private Sub frmCustDiscChart_DE() Handles Me.DE
        Try
            ' The route list is filled before the bindings so the id1 binding on cboRoute has
            ' items to select; index -1 starts it with nothing chosen.
            With Me.cboRoute
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm")
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With
            txtNM.SetBindTrim(obs, "nm")
            txtProprietor.SetBindTrim(obs, "accAlias")
            TxtAddress.SetBindTrim(obs, "identifier")
            txtContact.SetBindTrim(obs1, "T1")
            txtCrPeriod.SetBindTrim(obs1, "N1")
            txtCreditAmt.SetBindTrim(obs1, "N2")
            cboRoute.SetBind(obs1, "id1")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmCustDiscChart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit
            oAEM1.CancelByEsc = True
            With RecNavigator1
                .SetConnString()
                ' The same default filter is also set when the filter is cleared or removed, so
                ' all three must stay identical.
                .TableParent.Filter = "is_ledger<2 AND PrimaryLavelID = 35"
                .SetPARENT(obs, "acclist")
            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub RecNavigator1_AfterNavigation(e As CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE accID = " & obs.Current("hID").ToString, -100)
            Else
                ' With no current account, the query returns the same columns but no rows, so the
                ' obs1-bound controls keep their bindings and show nothing.
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        If btnFilter.Text = "Filter" Then
            Dim of1 As New frmCustomerFilter
            of1.ShowDialog()
            of1.Dispose()
            myFilter = of1.myChoice
            With RecNavigator1
                .SetConnString()
                ' An empty choice from the filter dialog falls back to the default account set.
                If myFilter = "" Then
                    .TableParent.Filter = "is_ledger<2 AND PrimaryLavelID = 35"
                Else
                    Dim mID As Integer = 0
                    ' Only the single hID returned by GetValue goes into the filter, so the
                    ' navigator then shows just that one account.
                    mID = oSQL.Run.GetValue("SELECT hID FROM CustomerList  WHERE " & myFilter)
                    .TableParent.Filter = "hID = " & mID.ToString
                End If
                .SetPARENT(obs, "acclist")
            End With
            ' The button caption also serves as the toggle state for the next click.
            btnFilter.Text = "Remove Filter"
        Else
            With RecNavigator1
                .SetConnString()
                .TableParent.Filter = "is_ledger<2 AND PrimaryLavelID = 35"
                .SetPARENT(obs, "acclist")
            End With
            btnFilter.Text = "Filter"
        End If
        RecNavigator1.GotoTop()
    End Sub

    Private Sub btnDiscountChart_Click(sender As Object, e As EventArgs) Handles btnDiscountChart.Click
        ' Without a current account there is no hID to pass to the chart.
        If obs.Current Is Nothing Then Exit Sub
        Dim ofDiscChart As New frmDiscountChart
        ofDiscChart.Text = "Customer :: " & Me.txtNM.Text & " :: Address :: " & TxtAddress.Text
        ofDiscChart.myCustomerid = CInt(obs.Current("hID").ToString)
        ofDiscChart.ShowDialog()
        ofDiscChart.Dispose()
    End Sub
End Class
End Namespace
