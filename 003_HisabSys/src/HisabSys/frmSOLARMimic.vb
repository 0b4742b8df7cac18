' Collects a licence unlock key typed across seven boxes and reports the result through
' DialogResult: Yes when oMyHISRef.CheckKey accepts it, Cancel for the trial button. The key is
' split into segments of 6, 4, 4, 4, 4, 4 and 6 characters. The same split is used when the boxes
' are filled from a file or from the generated key, and by the KeyUp handlers that move focus.
' oMyHISRef must be set before register is clicked, or the CheckKey call throws.
Namespace HisabSys
Friend Class frmSOLARMimic
    Public oMyHISRef As SolarMimic = Nothing

    Private Sub frmSOLARMimic_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Label2.Text = "© Soldalix Systems (P) Ltd., Phone - " + SystemData.Master.PhoneSms.ToString()
        Me.Icon = SystemData.Master.Icon
    End Sub
    Private Sub cmdReg1_Click(sender As System.Object, e As System.EventArgs) Handles cmdReg1.Click
        ' Each segment is trimmed and upper-cased and then joined with no separator, so spaces and
        ' letter case do not affect the check.
        Dim s As String = Me.t1.Text.ToString.Trim.ToUpper

        s &= Me.t2.Text.ToString.Trim.ToUpper
        s &= Me.t3.Text.ToString.Trim.ToUpper
        s &= Me.t4.Text.ToString.Trim.ToUpper
        s &= Me.t5.Text.ToString.Trim.ToUpper
        s &= Me.t6.Text.ToString.Trim.ToUpper
        s &= Me.t7.Text.ToString.Trim.ToUpper

        ' And evaluates both operands, so CheckKey runs even on an empty string, but only a
        ' non-empty key it accepts closes the form.
        If oMyHISRef.CheckKey(s) And Not IsEmpty(s) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Me.Close()
        Else
            If Not IsEmpty(s) Then
                oLIB.Msg.Show("Invalid unlock key. Please try again." & Space(15), SystemData.Master.ProductName, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)

            Else
                oLIB.Msg.Show("Blank unlock key. Please try again." & Space(15), SystemData.Master.ProductName, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)

            End If
            ' The boxes keep their text after either message, and focus goes back to the first
            ' box.
            Me.t1.Focus()
        End If
    End Sub

    Private Sub cmdTrial1_Click(sender As System.Object, e As System.EventArgs) Handles cmdTrial1.Click
        ' Cancel lets the caller tell the trial choice apart from a successful registration.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdSecret1_Click(sender As System.Object, e As System.EventArgs) Handles cmdSecret1.Click
        ' The boxes are filled with a locally computed key only while z_user is set.
        If Not SystemData.Master.z_user Then Return

        Dim Regkey As String
        Dim Serial As Long = SecurityManager.Serial

        Dim MySecurityManager As New SecurityManager

        Dim DecodeSerialNumber As Long
        ' solar_key, the serial and solar_app are joined in that order and summed. The decimal
        ' text of that sum is then hashed.
        DecodeSerialNumber = MySecurityManager.GetSumm((Authentication.Master.solar_key & SecurityManager.Serial.ToString & Authentication.Master.solar_app))
        Dim Reg As String = ""

        Reg = MySecurityManager.getMD5Hash(DecodeSerialNumber.ToString)
        MySecurityManager = Nothing

        Regkey = Reg.ToString.Trim.ToUpper

        ' The split reads 32 characters in all (6 + 4×5 + 6), so a shorter Regkey throws
        ' ArgumentOutOfRangeException.
        Me.t1.Text = Regkey.Substring(0, 6)
        Me.t2.Text = Regkey.Substring(6, 4)
        Me.t3.Text = Regkey.Substring(10, 4)
        Me.t4.Text = Regkey.Substring(14, 4)
        Me.t5.Text = Regkey.Substring(18, 4)
        Me.t6.Text = Regkey.Substring(22, 4)
        Me.t7.Text = Regkey.Substring(26, 6)

    End Sub

    Private Sub lblProdSerialNo1_Click(sender As System.Object, e As System.EventArgs) Handles lblProdSerialNo1.Click
        Dim s As String

        s = Now.ToString(oLIB.Dates.Formats.ddMMyyyy) & vbNewLine
        s += SystemData.Master.ProductName & ", " & "Serial: " & Me.txtSERIAL_NO1.Text & vbNewLine
        oLIB.copyToClip(s)

        Dim f As String = "Unlock.txt"
        Dim fPath As String = My.Application.Info.DirectoryPath
        f = AddBs(fPath) + f

        Dim OPF_This As New OpenFileDialog
        OPF_This.InitialDirectory = fPath
        OPF_This.Filter = "Txt files (*.txt)|*.txt|All files (*.*)|*.*"
        OPF_This.RestoreDirectory = True

        ' Unlock.txt in the program folder is used if it exists. Otherwise the user may pick a
        ' file, and cancelling leaves f pointing at the missing file, so nothing is loaded.
        If Not System.IO.File.Exists(f) Then
            If OPF_This.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                f = OPF_This.FileName
            End If
        End If

        If System.IO.File.Exists(f) Then
            Dim sKey As String = System.IO.File.ReadAllText(f)
            sKey = sKey.ToString.Trim

            ' Dashes are dropped, so "ABCDEF-1234-…" splits the same way as the bare characters.
            ' Fewer than 32 characters left after this makes Substring throw.
            sKey = Replace(sKey, "-", "")

            If sKey = "" Then Exit Sub

            Me.t1.Text = sKey.Substring(0, 6)
            Me.t2.Text = sKey.Substring(6, 4)
            Me.t3.Text = sKey.Substring(10, 4)
            Me.t4.Text = sKey.Substring(14, 4)
            Me.t5.Text = sKey.Substring(18, 4)
            Me.t6.Text = sKey.Substring(22, 4)
            Me.t7.Text = sKey.Substring(26, 6)

        End If
    End Sub

    Private Sub t1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles t1.KeyUp
        ' Focus tabs on once the box holds its segment length. t7 is the last box and has no such
        ' handler.
        If Me.t1.Text.ToString.Length = 6 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles t2.KeyUp
        If Me.t2.Text.ToString.Length = 4 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles t3.KeyUp
        If Me.t3.Text.ToString.Length = 4 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t4_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles t4.KeyUp
        If Me.t4.Text.ToString.Length = 4 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t5_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles t5.KeyUp
        If Me.t5.Text.ToString.Length = 4 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t6_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles t6.KeyUp
        If Me.t6.Text.ToString.Length = 4 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
End Namespace
