' Main-form menu handlers that each open one form modally (contacts, employees or the task
' schedule) and dispose it once it closes. Any exception is passed to MyError.ViewSingle.
Imports HisabSys
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports HisabGstES

Namespace HisabGST
Partial Public Class aMDIParent_SQL
    Inherits System.Windows.Forms.Form

    Private Sub ContactListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContactListToolStripMenuItem.Click
        Try
            ' ShowDialog blocks until the contacts form closes, so disposal and the forced
            ' collection run only after the user is done with it.
            Using o = New frmContacts
                o.ShowDialog()
                o.Dispose()
            End Using
            GC.Collect()
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub ToolStripMenuItem2_Click_1(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Try
            ' This follows the same open, wait and dispose order as the contacts handler, but
            ' disposes by hand.
            Dim en As New frmEmployee
            en.ShowDialog()
            en.Dispose()
            en = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub TaskManagerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TaskManagerToolStripMenuItem.Click
        Try
            Dim en As New frmTaskSchedule
            en.ShowDialog()
            en.Dispose()
            en = Nothing
        Catch ex As Exception
            MyError.ViewSingle(ex, Nothing)
        End Try

    End Sub
End Class
End Namespace
