' A picker form that lists the accounts whose PrimaryLavelID is in a fixed set, sorted by name,
' and stores the hID of the selected row in myChoice when the form is disposed. The form closes on
' Enter or on a double-click, so callers should read myChoice only after disposal; with an empty
' list, myChoice keeps its earlier value, 0 by default.
Imports HisabSys.DataMaster
Imports HisabGST.HisabError
Imports System.Windows.Forms

Namespace HisabGST
Public Class frmPayableAccountsList
    Dim obs As New BindingSource
    Private _myChoice As Integer = 0

    Public Property myChoice() As Integer
        Get
            Return _myChoice
        End Get
        Set(ByVal value As Integer)
            Me._myChoice = value
        End Set
    End Property

    ''' <summary>
    ''' The choice is captured at disposal rather than at closing. Any error is shown and leaves
    ''' myChoice unchanged.
    ''' </summary>
    Private Sub frmPayableAccountsList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            If obs.Count > 0 Then
                _myChoice = CInt(obs.Current("hID"))
            End If
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmPayableAccountsList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' KeyPreview lets the form's KeyPress handler see Enter even while the list box has
            ' focus.
            Me.KeyPreview = True
            obs.DataSource = oSQL.openQuery("select nm,hID from AccountsList WHERE PrimaryLavelID IN (5,7,8,14,15,18,19,21,22,24,25,33,34,36,40,41,42) ORDER BY nm", -100)
            With Me.AccountsList
                .DataSource = obs
                .DisplayMember = "nm"
                .ValueMember = "hID"
            End With
            AccountsList.Focus()
        Catch ex As Exception
            Call clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub frmPayableAccountsList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Me.Close()
        End If
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles AccountsList.DoubleClick
        Me.Close()
    End Sub
End Class
End Namespace
