' Lets the user pick a new default working date and write it back to SystemData.Master.Default_dt.
' Load fills the picker from the current default and keeps that value in oldDt. Every change in
' the picker is checked quietly against the company period through chkValidity. Closing with OK
' checks the date again, this time with a message box. An out-of-period date is reset to oldDt and
' the close is cancelled. Closing any other way clears the status bar message.
Namespace HisabSys
Friend Class frmSetDT

    Private Sub frmSetDT_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            If chkValidity(True) Then

                ' Only a changed date is written back, so OK with the loaded date skips both the
                ' assignment and the status bar refresh.
                If dtSET_DT1.Value <> oldDt Then

                    SystemData.Master.Default_dt = dtSET_DT1.Value
                    SystemData.HisabStatusBar.SetMsgText("Successfully sets new date", False)
                    SystemData.HisabStatusBar.DefaDtREFRESH()

                End If

            Else
                ' Cancelling keeps the dialog open, and chkValidity has already put oldDt back
                ' into the picker.
                e.Cancel = True
            End If

        Else
            SystemData.HisabStatusBar.SetMsgText("", False)
            e.Cancel = False
        End If

    End Sub

    Private Sub frmSetDT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Select Case ThemeApply
            Case eThemeApply.None
            Case eThemeApply.Theme
                Panel1.BackColor = SystemData.Skins.Themes.GetTheme().FlatButtonsBack
                With btnOK
                    .BackColor = SystemData.Skins.Themes.GetTheme().FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme().FlatButtonBorder
                End With
                With btnCANCEL
                    .BackColor = SystemData.Skins.Themes.GetTheme().FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme().FlatButtonBorder
                End With
        End Select

        Me.Text = " "
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow

        Me.AcceptButton = btnOK
        Me.CancelButton = btnCANCEL

        dtSET_DT1.Value = SystemData.Master.Default_dt

        With dtSET_DT1
            .Format = DateTimePickerFormat.Custom
            If SystemData.Master.CenturyOn Then
                .CustomFormat = oLIB.Dates.Formats.ddMMyyyy
            Else
                .CustomFormat = oLIB.Dates.Formats.ddMMyy
            End If
        End With

        ' oldDt is taken after the picker holds the current default, so it is both the baseline
        ' for detecting a change and the value restored after a rejected date.
        oldDt = dtSET_DT1.Value

    End Sub

    Private oldDt As Date

    Private Sub dtSET_DT1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtSET_DT1.ValueChanged

        ' Passing False reports problems only on the status bar, so moving through dates never
        ' raises a message box.
        chkValidity(False)

    End Sub

    Private Function chkValidity(ByVal yMsg As Boolean) As Boolean

        chkValidity = False

        SystemData.HisabStatusBar.SetMsgText("", False)

        If Not SystemData.Company.Master.EmptyCo Then
            Dim newDt As Date = dtSET_DT1.Value
            ' The date is valid only when chkDefault_dt returns it unchanged; any different
            ' returned value counts as outside the company period.
            Dim ndt As Date = SystemData.Master.chkDefault_dt(newDt)
            If newDt = ndt Then
                chkValidity = True
            Else
                If yMsg Then

                    MessageBox.Show("You have changed date beyond company period." & Space(15), "DATE CHANGE TO: " & newDt.ToString(oLIB.Dates.Formats.ddMMyyyy) _
                        , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ' Assigning Value raises ValueChanged again, which re-runs the check quietly
                    ' against the restored date.
                    dtSET_DT1.Value = oldDt

                Else
                    SystemData.HisabStatusBar.SetMsgText("Changed date beyond company period.", False)

                End If

                chkValidity = False
            End If
        Else
            ' When EmptyCo is true, every date is accepted without consulting chkDefault_dt.
            chkValidity = True
        End If

    End Function

End Class
End Namespace
