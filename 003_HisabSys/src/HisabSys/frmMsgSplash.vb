' Shows a message that can be updated from any thread and hides the form when its timer ticks.
' UpdateLabel posts the new text without waiting, while UpdateLabelD5 applies it and then
' invalidates the form so that Paint redraws the text.
Namespace HisabSys
Friend Class frmMsgSplash

    Private Sub frmMsgSplash_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.DoubleBuffered = True
    End Sub

    Private Sub frmMsgSplash_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Timer1.Dispose()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If bTextChanged Then
        End If

        ' Each tick stops the timer and hides the form, so the timer fires only once per start.
        Timer1.Stop()
        Timer1.Enabled = False
        Me.Hide()
    End Sub

    Private bTextChanged As Boolean = False

    Private Sub frmMsgSplash_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim tR = Me.ClientRectangle
        ' DrawRectangle covers Width+1 by Height+1 pixels, so shrinking by one keeps the right and
        ' bottom edges visible. A 300x100 client area gives a 299x99 rectangle spanning pixels 0
        ' to 299.
        tR.Width -= 1
        tR.Height -= 1
        e.Graphics.DrawRectangle(Pens.Firebrick, tR)
        Using sf As New StringFormat
            ' The form paints the message itself inside the label's bounds, so a text change needs
            ' the whole form invalidated.
            e.Graphics.DrawString(lblMessage.Text, lblMessage.Font, Brushes.Black, New Rectangle(lblMessage.Left, lblMessage.Top, lblMessage.Width, lblMessage.Height), sf)
        End Using
    End Sub

    Private Sub Label1_Paint(sender As Object, e As PaintEventArgs) Handles Label1.Paint
        Dim tR = CType(sender, Windows.Forms.Label).ClientRectangle
        tR.Width -= 1
        tR.Height -= 1
        ' Draws firebrick left, right and top edges and a silver bottom edge, using the same
        ' one-pixel shrink.
        e.Graphics.DrawLine(Pens.Firebrick, tR.Left, 0, tR.Left, tR.Height)
        e.Graphics.DrawLine(Pens.Firebrick, tR.Right, 0, tR.Right, tR.Height)
        e.Graphics.DrawLine(Pens.Firebrick, tR.Left, 0, tR.Right, 0)
        e.Graphics.DrawLine(Pens.Silver, tR.Left, tR.Height, tR.Right, tR.Height)
    End Sub

    Private Delegate Sub dUpdateLabel(text As String)

    Public Overridable Sub UpdateLabelD5(Value As String)
        ' Off the UI thread, the method re-enters itself through Invoke and blocks until the UI
        ' thread has set the text.
        If lblMessage.InvokeRequired Then
            Dim d As New dUpdateLabel(AddressOf UpdateLabelD5)
            lblMessage.Invoke(d, New Object() {Value})
        Else
            lblMessage.Text = Value
            Me.Invalidate()
        End If
    End Sub

    Public Sub UpdateLabel(Value As String)
        ' The caller returns at once; posted updates run on the UI thread in the order requested.
        If lblMessage.IsHandleCreated Then
            lblMessage.BeginInvoke(New dUpdateLabel(AddressOf UpdateLabelD5), New Object() {Value})
        Else
            ' Before the label has a handle there is nothing to post to, so the text is set
            ' directly on the calling thread.
            UpdateLabelD5(Value)
        End If
    End Sub

    Private Sub lblMessage_TextChanged(sender As Object, e As EventArgs) Handles lblMessage.TextChanged
        bTextChanged = True
    End Sub

End Class
End Namespace
