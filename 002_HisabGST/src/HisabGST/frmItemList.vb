' Shows a list of active items whose is_ledger is below 2, displayed by name and sorted by name.
' The choice is taken from the current row's hID when the form is disposed, so callers read
' myChoice only after the form closes. The value stays 0 when the list is empty.
Imports DevExpress.XtraEditors

Namespace HisabGST
Public Class frmItemList
    Dim obs As New BindingSource
    Dim _myChoice As Integer = 0
    ''' <summary>
    ''' The property is typed String but backed by an Integer, so values are converted in both
    ''' directions.
    ''' </summary>
    Public Property myChoice As String
        Get
            Return _myChoice
        End Get
        Set(value As String)
            _myChoice = value
        End Set
    End Property

    Private Sub frmItemList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' Runs on Disposed, so whichever row is current at teardown becomes the choice,
            ' however the form was closed.
            If obs.Count > 0 Then _myChoice = obs.Current("hID")
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmItemList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets Enter pressed inside the list reach the form's KeyPress handler.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from items where is_inactive = 'False' AND is_ledger < 2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With Me.ItemList1
                .DataSource = obs
                ' Only nm is shown, while hID stays in each bound row for the Disposed handler.
                .DisplayMember = "nm"
            End With
            Me.ItemList1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmItemList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' ChrW(13) is Enter.
        If e.KeyChar = ChrW(13) Then Me.Close()
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles ItemList1.DoubleClick
        Me.Close()
    End Sub
End Class
End Namespace
