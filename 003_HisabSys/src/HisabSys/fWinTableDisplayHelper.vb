' On load, the form takes the shared master icon; Enter triggers btnOk and Esc triggers btnCancel.
Namespace HisabSys
Partial Public Class fWinTableDisplayHelper

    Private Sub fWinTableDisplayHelper_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Me.Icon = HisabSys.SystemData.Master.Icon
        Me.CancelButton = btnCancel
        Me.AcceptButton = btnOk

    End Sub
End Class
End Namespace
