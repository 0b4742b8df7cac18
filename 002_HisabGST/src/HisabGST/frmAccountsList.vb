' An account pick list. Load fills a binding source ordered by name and binds it to the list,
' which shows nm and keeps accGUID as the value. Enter or a double-click closes the form, and
' disposal copies the current row's accGUID into myChoice.
Imports DevExpress.XtraEditors
Imports System.Linq
Imports HisabSys
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmAccountsList
    Dim obs As New BindingSource
    Public Property myChoice() As String
        Get
            Return _myChoice
        End Get
        Set (ByVal value As String)
            _myChoice = value
        End Set
    End Property

    ''' <summary>
    ''' Stays empty if no rows were loaded, for example when the query fails and the error is shown
    ''' instead.
    ''' </summary>
    Dim _myChoice As String = ""
#Region "Form Events"
    Private Sub frmAccountsList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' Read from the binding source, because the list control may already be disposed at
            ' this point.
            If obs.Count > 0 Then _myChoice = obs.Current("accGUID")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmAccountsList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Without this, Enter pressed in the list would not reach the form's KeyPress handler.
            Me.KeyPreview = True
            obs.DataSource = (oSQL.openQuery("select nm,accGUID from AccountsList ORDER BY nm", -100))
            With AccountsList
                .DataSource = (obs)
                .DisplayMember = "nm"
                .ValueMember = "accGUID"
            End With
            Me.AccountsList.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmAccountsList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then Me.Close()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Closes the same way Enter does, so both paths record the selection in Disposed.
    ''' </summary>
    Private Sub ItemList1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccountsList.DoubleClick
        Me.Close()
    End Sub
End Class
End Namespace
