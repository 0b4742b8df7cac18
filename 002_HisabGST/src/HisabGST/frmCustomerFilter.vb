' A filter dialog that turns an optional route choice and a customer-name fragment into a SQL
' condition string, which callers read through myChoice after the form closes. Routes load into
' cboRoute when the DE event fires. The name box can be typed in or filled from a customer lookup
' list. The condition is built in FormClosing, so it reflects whatever is on screen at close.
Imports HisabSys

Namespace HisabGST
Public Class frmCustomerFilter
    Private _myChoice As String = ""
    ''' <summary>
    ''' Fills the route list from ListMaster rows with underGroupID 2, ordered by name.
    ''' SelectedIndex -1 starts with no route chosen, so the route clause stays out of the filter
    ''' unless the user picks one.
    ''' </summary>
    Private Sub frmCustomerFilter_DE() Handles MyBase.DE
        With cboRoute
            .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm")
            .DisplayMember = "nm"
            .ValueMember = "hID"
            .SelectedIndex = -1
        End With
    End Sub


    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This runs on every close, including from btnExit. For example, route value 5 with name "ram"
    ''' gives "id1=5 AND nm like '%ram%'".
    ''' </summary>
    Private Sub frmCustomerFilter_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim strFilterData As String = "", strNamelike As String = ""
        Try
            If cboRoute.SelectedIndex >= 0 Then
                strFilterData = "id1=" + cboRoute.SelectedValue.ToString
            Else
                strFilterData = ""
            End If
            If Len(txtNM.Text.ToString) > 0 Then
                ' Single quotes are doubled so the text stays inside the SQL literal, so O'Neil
                ' becomes O''Neil.
                strNamelike = "nm like '%" & txtNM.Text.Trim.Replace("'", "''") & "%'"
            Else
                strNamelike = ""
            End If
            ' With neither part set, the result is "", meaning no filter.
            If Len(strFilterData) > 0 And Len(strNamelike) > 0 Then
                _myChoice = strFilterData + " AND " + strNamelike
            ElseIf Len(strFilterData) > 0 And Len(strNamelike) = 0 Then
                _myChoice = strFilterData
            ElseIf Len(strFilterData) = 0 And Len(strNamelike) > 0 Then
                _myChoice = strNamelike
            ElseIf Len(strFilterData) = 0 And Len(strNamelike) = 0 Then
                _myChoice = ""
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A close that gets through FormClosing without an exception overwrites any value set here.
    ''' </summary>
    Public Property myChoice() As String
        Get
            Return _myChoice
        End Get

        Set(ByVal value As String)
            _myChoice = value
        End Set
    End Property

    Private Sub btnNameSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnNameSearch.Click
        Try
            Dim rtnStr As String = ""
            ZENVAREX.Dialogs.LookList.Title2 = "Customer List"
            ZENVAREX.Dialogs.LookList.CaptionList = "Name,Address"
            ZENVAREX.Dialogs.LookList.WidthList = "250,200,0"
            ZENVAREX.Dialogs.LookList.WindowSize = New Size(450, 500)
            ZENVAREX.Dialogs.LookList.HighlighterColor = System.Drawing.Color.Plum
            rtnStr = ZENVAREX.Dialogs.LookList.Show("select nm,identifier FROM acclist WHERE is_ledger<2 AND PrimaryLavelID = 35 ORDER BY nm", 0, "CUSTOMER")
            ' When the lookup returns a value, it replaces the name text and focus moves to
            ' btnExit, ready to close and apply the filter.
            If rtnStr IsNot Nothing Then
                txtNM.Text = rtnStr
                btnExit.Select()
            End If

        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
