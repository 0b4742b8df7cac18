' Registration dialog that shows a serial number and collects a 25-character unlock key in five
' 5-character boxes, filled by typing, from a text file, or by a privileged-user button. The
' register button joins the boxes and asks the oHis_Lock in oMyHISRef to check the key. The caller
' reads the outcome from DialogResult: Yes for an accepted key, Cancel for continuing the trial.
Imports System.IO
Imports System.Windows.Forms

Namespace HisabSys
Partial Class frmHISLOCK

    Public ApplicationHome As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' cmdReg1_Click calls CheckKey on this, so the caller must assign it before the form is shown.
    ''' </summary>
    Public oMyHISRef As oHis_Lock = Nothing

    Private Sub frmHISLOCK_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = SystemData.Master.Icon
        txtSERIAL_NO1.BackColor = Me.BackColor
        lblMsg1.Text = "When you purchase software, you must provide us with the serial number below and we will provide you with a software unlock key that enables you to register the software. Enter the unlock key in the box below and click the Register software button."
        lblInstruct1.Text = "To continue demo without registering, click the button Continue trial."
    End Sub

    Private Sub cmdTrial1_Click(sender As System.Object, e As System.EventArgs) Handles cmdTrial1.Click
        ' Cancel tells the caller the user chose to stay on the trial.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdReg1_Click(sender As System.Object, e As System.EventArgs) Handles cmdReg1.Click
        Dim sInp As String
        ' Each box is trimmed and upper-cased before joining, so letter case and stray spaces
        ' don't matter; five full boxes give 25 characters.
        sInp = t1.Text.ToString.Trim.ToUpper
        sInp = sInp & t2.Text.ToString.Trim.ToUpper
        sInp = sInp & t3.Text.ToString.Trim.ToUpper
        sInp = sInp & t4.Text.ToString.Trim.ToUpper
        sInp = sInp & t5.Text.ToString.Trim.ToUpper
        ' VB's And does not short-circuit, so CheckKey runs even on a blank key; the emptiness
        ' test only picks which message appears.
        If oMyHISRef.CheckKey(sInp) And Not ModuleSystem.IsEmpty(sInp) Then
            Me.DialogResult = DialogResult.Yes
            Me.Close()
        Else
            If Not ModuleSystem.IsEmpty(sInp) Then
                oLIB.Msg.Show("Invalid unlock key. Please try again." & Space(15), SystemData.Master.ProductName, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
            Else
                oLIB.Msg.Show("Blank unlock key. Please try again." & Space(15), SystemData.Master.ProductName, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
            End If
            t1.Focus()
        End If
    End Sub

    Private Sub cmdSecret1_Click(sender As System.Object, e As System.EventArgs) Handles cmdSecret1.Click
        ' For a user without z_user the click does nothing.
        If Not SystemData.Master.z_user Then Exit Sub
        Dim sInp As String

        Dim ser As Long = SecurityManager.Serial
        Dim sm As New SecurityManager

        ' The key comes from solar_app joined with the serial: GetSumm turns that into a number,
        ' and the first 25 characters of its MD5 hash text, upper-cased, fill the boxes.
        Dim lSum As Long = sm.GetSumm(Authentication.Master.solar_app & SecurityManager.Serial.ToString)
        Dim s As String = ""
        s = sm.getMD5Hash(lSum.ToString).Substring(0, 25)
        sm = Nothing

        sInp = s.ToString.Trim.ToUpper

        ' Slices starting at 0, 5, 10, 15 and 20 fill t1 to t5 in order.
        t1.Text = sInp.Substring(0, 5)
        t2.Text = sInp.Substring(5, 5)
        t3.Text = sInp.Substring(10, 5)
        t4.Text = sInp.Substring(15, 5)
        t5.Text = sInp.Substring(20, 5)

    End Sub

    Private Sub cmdGetText1_Click(sender As System.Object, e As System.EventArgs) Handles cmdGetText1.Click
        Dim sFn As String = "Unlock.txt"
        sFn = Path.Combine(ApplicationHome, sFn)

        Dim fileReader As String
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.InitialDirectory = ApplicationHome
        openFileDialog1.Filter = "Txt files (*.txt)|*.txt|All files (*.*)|*.*"
        openFileDialog1.RestoreDirectory = True

        ' An Unlock.txt in the application folder is read without asking; the dialog opens only
        ' when it is absent, and cancelling it leaves no file to load.
        If File.Exists(sFn) = True Then

        Else
            If openFileDialog1.ShowDialog() = DialogResult.OK Then
                sFn = openFileDialog1.FileName
            End If
        End If

        If File.Exists(sFn) = True Then
            fileReader = File.ReadAllText(sFn)
            fileReader = fileReader.ToString.Trim
            ' Stripping dashes lets a key written in dashed groups give 25 straight characters;
            ' shorter text is ignored and anything past 25 is dropped.
            fileReader = Replace(fileReader, "-", "")
            If fileReader = "" Then Exit Sub
            If fileReader.Length < 25 Then Exit Sub
            t1.Text = fileReader.Substring(0, 5)
            t2.Text = fileReader.Substring(5, 5)
            t3.Text = fileReader.Substring(10, 5)
            t4.Text = fileReader.Substring(15, 5)
            t5.Text = fileReader.Substring(20, 5)
        End If

    End Sub

    Private Sub lblProdSerialNo1_Click(sender As System.Object, e As System.EventArgs) Handles lblProdSerialNo1.Click
        ' Date line plus product and serial, copied for the user to paste when asking for a key.
        Dim sMsg As String = Now.ToString(oLIB.Dates.Formats.ddMMyyyy) & vbCrLf & SystemData.Master.ProductName & _
            ", Serial: " & txtSERIAL_NO1.Text & vbCrLf
        oLIB.copyToClip(sMsg)
        MessageBox.Show("Just press ^V to copy the following text into your SMS" & vbCr & vbCr & sMsg, Me.Text)
    End Sub

    ''' <summary>
    ''' Five characters tab to the next box; t5 has no such handler, so focus stays there.
    ''' </summary>
    Private Sub t1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles t1.KeyUp
        If t1.Text.ToString.Length = 5 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles t2.KeyUp
        If t2.Text.ToString.Length = 5 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles t3.KeyUp
        If t3.Text.ToString.Length = 5 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub t4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles t4.KeyUp
        If t4.Text.ToString.Length = 5 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
End Namespace
