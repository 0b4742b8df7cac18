' Shows manufacturer names from listMaster rows with underGroupID 3 in a list, and closing by
' Enter or double-click leaves the current row's hID in myChoice, which is written only when the
' form is disposed.
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmMFG_List
    Dim obs As New BindingSource
    Dim _myChoice As Integer = 0

    Public Property myChoice As Integer
        Get
            Return _myChoice
        End Get
        Set(ByVal value As Integer)
            _myChoice = value
        End Set
    End Property

    ''' <summary>
    ''' Disposed runs after the close, so a caller must read myChoice after disposal; with an empty
    ''' list the value stays 0 or whatever was last assigned.
    ''' </summary>
    Private Sub frmMFG_List_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        If obs.Count > 0 Then
            _myChoice = obs.Current("hID")
        End If

    End Sub

    Private Sub frmMFG_List_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' KeyPreview lets the form's KeyPress see Enter before the focused list handles it.
            Me.KeyPreview = True
            obs.DataSource = oSQL.openQuery("select nm,hID from listMaster where underGroupID=3 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With Me.MFG_list1
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            Me.MFG_list1.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmMFG_List_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.Close()
        End If
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles MFG_list1.DoubleClick
        Me.Close()
    End Sub
End Class
End Namespace
