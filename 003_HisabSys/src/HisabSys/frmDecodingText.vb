' Puts the output of oLIB.GetDecodedString for the first box's text into the second box.
Namespace HisabSys
Class frmDecodingText

    Private Sub frmDecodingText_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnDecode_Click(sender As Object, e As EventArgs) Handles btnDecode.Click
        Dim s As String
        s = TxtBox1.Text

        ' With empty input, the second box keeps whatever it held before.
        If s.Length > 0 Then
            TxtBox2.Text = oLIB.GetDecodedString(s)
        End If

    End Sub

End Class
End Namespace
