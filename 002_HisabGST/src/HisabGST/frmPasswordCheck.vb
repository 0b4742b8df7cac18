' Password prompt whose typed text reaches callers through myPassword, filled in only when the
' form is disposed.
Imports HisabSys
Namespace HisabGST
Public Class frmPasswordCheck

    Private _myPassword As String = ""
    Public Property myPassword() As String
        Get
            Return _myPassword
        End Get
        Set(ByVal value As String)
            _myPassword = value
        End Set
    End Property


    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub frmPasswordCheck_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Until this runs, myPassword keeps its earlier value, so callers should read it after the
        ' form is disposed.
        _myPassword = txtPassword.Text
    End Sub
End Class
End Namespace
