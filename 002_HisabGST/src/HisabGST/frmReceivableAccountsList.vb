' Lets the user pick one account from a list and passes back that account's accGUID. Load queries
' accounts whose PrimaryLavelID is in a fixed set, ordered by name, and binds them to AccountsList
' with nm shown and accGUID as the value. Enter or a double-click closes the form, and the
' Disposed handler then copies the current row's accGUID into myChoice for the caller.
Namespace HisabGST
Public Class frmReceivableAccountsList
#Region "variables"
    Dim obs As New BindingSource
    ''' <summary>
    ''' Stays an empty string when the query returns no rows, because Disposed only overwrites it if
    ''' the binding source holds a row.
    ''' </summary>
    Dim _myChoice As String = ""

#End Region

    Public Property myChoice() As String
        Get
            Return _myChoice
        End Get
        Set(value As String)
            _myChoice = value
        End Set
    End Property

    Private Sub frmReceivableAccountsList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' Uses the binding source's current row, which follows the list's selection, so the
            ' row highlighted at disposal becomes the choice.
            If obs.Count > 0 Then _myChoice = obs.Current("accGUID")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmReceivableAccountsList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets the form's KeyPress handler see Enter while the list has focus.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,accGUID from AccountsList WHERE PrimaryLavelID IN (4,7,8,15,18,19,21,26,31,32,35,38,39) ORDER BY nm", -100)


            With AccountsList
                .DataSource = obs
                .DisplayMember = "nm"
                .ValueMember = "accGUID"
            End With
            Me.AccountsList.Focus()


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmReceivableAccountsList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then Me.Close()
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles AccountsList.DoubleClick
        Me.Close()
    End Sub

End Class
End Namespace
