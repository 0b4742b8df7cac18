' A password dialog that works in one of two modes, chosen by the caller through showPwdConfirm
' before the form loads. In confirm mode it asks for the password twice and, when both entries
' match, returns the entry through newPwd. Otherwise it checks a single entry against profPwd, or,
' when profPwd is empty, accepts any entry as newPwd. The Load handler applies the current skin
' colours and sets up the fields for the chosen mode. OK and Cancel report the outcome through
' DialogResult before closing.
Namespace HisabSys
Friend Class frmPWD
    ''' <summary>
    ''' This is read only in the Load handler, so it must be set before the dialog is shown;
    ''' changing it afterwards does not re-layout the form.
    ''' </summary>
    Private showPwdConfirm_v As Boolean = False
    Private profPwd_v As String = ""
    ''' <summary>
    ''' This is filled only in confirm mode or when profPwd is empty. A successful match against
    ''' profPwd closes with OK but leaves it empty.
    ''' </summary>
    Private newPwd_v As String = ""

    Public Property showPwdConfirm() As Boolean
        Get
            Return showPwdConfirm_v
        End Get
        Set(ByVal value As Boolean)
            showPwdConfirm_v = value
        End Set
    End Property

    Public Property profPwd() As String
        Get
            Return profPwd_v
        End Get
        Set(ByVal value As String)
            profPwd_v = value
        End Set
    End Property

    Public ReadOnly Property newPwd() As String
        Get
            Return newPwd_v
        End Get
    End Property

    Private Sub frmPWD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any SkinType other than these two keeps the designer colours.
        Select Case HisabSys.SystemData.Master.SkinType
            Case HisabSys.eSkin.Theme
                Panel1.BackColor = HisabSys.SystemData.Skins.Themes.GetTheme().FlatButtonsBack

                With OK_Button
                    .BackColor = HisabSys.SystemData.Skins.Themes.GetTheme().FlatButtonBack
                    .FlatAppearance.BorderColor = HisabSys.SystemData.Skins.Themes.GetTheme().FlatButtonBorder
                End With

                With Cancel_Button
                    .BackColor = HisabSys.SystemData.Skins.Themes.GetTheme().FlatButtonBack
                    .FlatAppearance.BorderColor = HisabSys.SystemData.Skins.Themes.GetTheme().FlatButtonBorder
                End With

            Case HisabSys.eSkin.Separate
                Panel1.BackColor = HisabSys.SystemData.Skins.FlatButtons.Back

                With OK_Button
                    .BackColor = HisabSys.SystemData.Skins.FlatButtons.ButtonBack
                    .FlatAppearance.BorderColor = HisabSys.SystemData.Skins.FlatButtons.ButtonBorder
                End With

                With Cancel_Button
                    .BackColor = HisabSys.SystemData.Skins.FlatButtons.ButtonBack
                    .FlatAppearance.BorderColor = HisabSys.SystemData.Skins.FlatButtons.ButtonBorder
                End With
        End Select

        lblPWD2.Visible = showPwdConfirm
        txtPWD2.Visible = lblPWD2.Visible

        ' In single-field mode the form shrinks by the hidden field's height. OK is enabled
        ' directly here, because in confirm mode only the txtPWD2 TextChanged handler enables it.
        If showPwdConfirm = False Then
            Me.Size = New Size(Me.Size.Width, Me.Size.Height - txtPWD2.Height)
            OK_Button.Enabled = True
            With txtPWD1
                .NextKeySupport = False
            End With
        End If

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Dim cnfmPwd As String
        Dim actualPwd = txtPWD1.Text.ToString()

        If showPwdConfirm = True Then
            cnfmPwd = txtPWD2.Text.ToString()

            If actualPwd = cnfmPwd Then
                DialogResult = Windows.Forms.DialogResult.OK
                newPwd_v = actualPwd
                Me.Close()
            Else
                MsgBox("Mismatched password" & Space(15), MsgBoxStyle.Exclamation, Me.Text)
                txtPWD1.Focus()
            End If
        Else

            ' With profPwd "abc", typing "abc" closes with OK, while "ab" shows the message and
            ' selects the text for retyping. An empty profPwd skips the check entirely.
            If profPwd.Length > 0 Then
                If actualPwd = profPwd Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    MsgBox("Access denied" & Space(15), MsgBoxStyle.Exclamation, Me.Text)
                    txtPWD1.Focus()
                    txtPWD1.SelectAll()
                End If
            Else
                DialogResult = Windows.Forms.DialogResult.OK
                newPwd_v = actualPwd
                Me.Close()
            End If


        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The text box's own NextKeyOperation handles every key release, using the NextKeySupport
    ''' setting made in Load.
    ''' </summary>
    Private Sub txtPWD1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPWD1.KeyUp
        txtPWD1.NextKeyOperation(e)
    End Sub

    Private Sub txtPWD2_TextChanged(sender As Object, e As EventArgs) Handles txtPWD2.TextChanged
        ' The Trim means a whitespace-only confirmation such as "   " has length 0 and keeps OK
        ' disabled.
        OK_Button.Enabled = txtPWD2.Text.ToString.Trim.Length > 0
    End Sub
End Class
End Namespace
