' Lets the user pick one ledger account from a grid and returns its integer hID. Load fetches
' name, identifier and hID for accounts with is_ledger below 2, is_inactive 'False' and
' PrimaryLavelID in a fixed set, and binds them to GridControl1. Enter closes the form, and on
' disposal the current row's hID is stored in myChoice.
Namespace HisabGST
Public Class frmReceivableAccountsListNew
#Region "variables"
    Dim obs As New BindingSource
    ''' <summary>
    ''' Zero remains the result when the grid received no rows.
    ''' </summary>
    Dim _myChoice As Integer = 0

#End Region

    Public Property myChoice() As Integer
        Get
            Return _myChoice
        End Get
        Set(value As Integer)
            _myChoice = value
        End Set
    End Property

    Private Sub frmReceivableAccountsListNew_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' hID comes from the binding source's current row, which the bound grid moves.
            If obs.Count > 0 Then _myChoice = obs.Current("hID")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmReceivableAccountsListNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Needed so Enter reaches the form's KeyPress handler while the grid has focus.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,identifier,hID from accList WHERE is_ledger < 2 AND is_inactive = 'False' AND PrimaryLavelID IN (4,7,8,15,18,19,21,26,31,32,35,38,39) ORDER BY nm", -100)
            With GridControl1
                .DataSource = obs
            End With
            Me.GridControl1.Focus()


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmReceivableAccountsListNew_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then Me.Close()
    End Sub

End Class
End Namespace
