' Runs a modal login dialog. On load it checks that an admin user exists, and exits the
' application if none does, then fills the group combo. OK validates the name, password and group
' through SystemData.User.Master.IsMatchedUSER. On success the values go into private fields,
' exposed by the read-only properties, and the dialog closes with OK. Key handlers move focus with
' simulated Tab presses, show F1 help popups and use F12 shortcuts to preselect a group.
Imports Microsoft.VisualBasic.CompilerServices
Imports HisabSys.SystemData.eum.IntelliSense.Lists

Namespace HisabSys
Friend Class frmLOGIN : Inherits oFormBase
#Region "logics"
  Private WithEvents oBS As New BindingSource
  ''' <summary>
  ''' These keep their empty and InvalidUser defaults unless a login succeeds, because only the
  ''' success branch of btnOK1_Click assigns them.
  ''' </summary>
  Private currTypedUser_v As String = ""
  Private curTypedUserPwd_v As String = ""
  Private curTypedUserGroup_v As eUsrGROUP = eUsrGROUP.InvalidUser

#Region "name"
  Public ReadOnly Property curTypedUser() As String
    Get
      Return Me.currTypedUser_v
    End Get
  End Property
  Public ReadOnly Property curTypedUserPwd() As String
    Get
      Return Me.curTypedUserPwd_v
    End Get
  End Property
  Public ReadOnly Property curTypedUserGroup() As eUsrGROUP
    Get
      Return Me.curTypedUserGroup_v
    End Get
  End Property

#End Region

#End Region

#Region "Events"

  Private Sub frmLOGIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' With None the label keeps its look; with Theme its fill takes the theme's button background
    ' and is repainted.
    Select Case Me.ThemeApply
      Case eThemeApply.None
      Case eThemeApply.Theme
        With Me.LblAdv1
          .FillColor = SystemData.Skins.Themes.GetTheme.ButtonsBack : .Invalidate()
        End With
    End Select
    Me.Icon = SystemData.Master.Icon
    ' The product name prefix appears in the title only while the MDI parent is not shown.
    Me.AcceptButton = Me.btnOK1 : Me.CancelButton = Me.btnCANCEL1 : Me.Text = IIf(Not SystemData.Master.IsMdiParentSHOWN, SystemData.Master.ProductName & " : ", "") + "Login"
    'check admin user when server db
    If SystemData.Master.IsServerUsr Then
      Select Case SystemData.Master.SystemDatabaseType
        Case eDataBaseTyp.SQLServer
          ' In a single-line If every colon-separated statement is conditional. SetValidLogin, the
          ' message and Application.Exit all run only when no admin user is present.
          If Not SystemData.User.Master.IsAdminUserPresent Then SystemData.User.Master.SetValidLogin(SystemData.Master.z_code, False) : oLIB.Msg.Show(MsgText:="Unable to create the valid admin user." + vbNewLine + _
                           "Closing the application...", title:=Me.Text, btn:=oLIB.Msg.eMsgBtns.OK, icon:=oLIB.Msg.eMsgIcon.StopIcon) : Application.Exit()
        Case eDataBaseTyp.MySQL
      End Select
    Else
      'check admin user on using default admin setting.
      If Not SystemData.User.Master.IsAdminUserPresent Then SystemData.User.Master.SetValidLogin(SystemData.Master.z_code, False) : oLIB.Msg.Show(MsgText:="Unable to create the valid admin user." + vbNewLine + _
                           "Closing the application...", title:=Me.Text, btn:=oLIB.Msg.eMsgBtns.OK, icon:=oLIB.Msg.eMsgIcon.StopIcon) : Application.Exit()
    End If
    'load usr group 
    With Me.cboGRP1.Items : .AddRange(SystemData.User.Master.aUsrGroup) : End With : Me.cboGRP1.SelectedIndex = 0
  End Sub

  Private Sub btnOK1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK1.Click
    Dim l_strTypedUser As String : l_strTypedUser = txtUSR_NM1.Text.ToString.Trim()
    Dim l_strTypedUserPWD As String : l_strTypedUserPWD = txtPWD1.Text.ToString.Trim()
    ' Combo positions are offset by one from group values: index 0 becomes value 1, and index 1
    ' becomes value 2.
    Dim l_eTypedUserGrp As eUsrGROUP : l_eTypedUserGrp = CType(Me.cboGRP1.SelectedIndex + 1, eUsrGROUP)
    Dim l_bIsUserAuth As Boolean : l_bIsUserAuth = False

    'check user with pwd  : prefix admin with developer
    l_bIsUserAuth = SystemData.User.Master.IsMatchedUSER(l_strTypedUser, l_strTypedUserPWD, l_eTypedUserGrp)
    If l_bIsUserAuth Then
      'desired case when user is developertmp user
      If l_eTypedUserGrp = eUsrGROUP.DeveloperUser Then l_strTypedUser = "admin" : l_strTypedUserPWD = CStr(SystemData.User.Master.GetINFO(l_strTypedUser, eUsrInfoTYP.Pwd))
      Me.currTypedUser_v = l_strTypedUser
      Me.curTypedUserPwd_v = l_strTypedUserPWD
      Me.curTypedUserGroup_v = l_eTypedUserGrp
      SystemData.User.Master.SetUserEnteredPwd = l_strTypedUserPWD
      Me.DialogResult = Windows.Forms.DialogResult.OK : Me.Close()
    Else
      Dim l_strUsrNAME As String = Me.txtUSR_NM1.Text
      'admin is the only default admin user
      l_strUsrNAME = IIf(l_strUsrNAME = "", "admin", l_strUsrNAME)
      Me.txtUSR_NM1.Text = l_strUsrNAME
      If Me.txtUSR_NM1.Text = "admin" Then Me.cboGRP1.SelectedIndex = 1 : Me.btnOK1.Focus()
      Me.txtUSR_NM1.Focus()
    End If
  End Sub

  Private Sub btnCANCEL1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCEL1.Click
    ' Only the user name is cleared; the password and group fields still hold their defaults on
    ' this path.
    Me.currTypedUser_v = "" : Me.DialogResult = Windows.Forms.DialogResult.Cancel : Me.Close()
  End Sub

#Region "text"
  Private Sub txtUSR_NM1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUSR_NM1.Enter
    'select full txt
    With CType(sender, TextBox) : .SelectionStart = 0 : .SelectionLength = .Text.Length() : End With
  End Sub

  ''' <summary>
  ''' Enter with a non-empty name checks name, password and group together. A match tabs onward and
  ''' a mismatch reselects the name for retyping. Any other key, and Enter on an empty name, keeps
  ''' focus in the name box. The F12, F1 and Down checks below then still run.
  ''' </summary>
  Private Sub txtUSR_NM1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUSR_NM1.KeyUp
    'check user validation
    If e.KeyCode = Keys.Enter And Me.txtUSR_NM1.Text <> "" Then
      Dim l_strUsrNAME As String = Me.txtUSR_NM1.Text
      Dim l_strUsrPWD As String = Me.txtPWD1.Text
      Dim l_intGrp As Integer = Me.cboGRP1.SelectedIndex + 1
      If SystemData.User.Master.IsMatchedUSER(l_strUsrNAME, l_strUsrPWD, CType(l_intGrp, eUsrGROUP)) Then
        My.Computer.Keyboard.SendKeys("{TAB}", True)
      Else
        Me.txtUSR_NM1.SelectionStart = 0 : Me.txtUSR_NM1.SelectionLength = Me.txtUSR_NM1.Text.Length()
      End If
    Else
      Me.txtUSR_NM1.Focus()
    End If

    'check f12 key
    If e.KeyCode = Keys.F12 Then
      ' Ctrl+F12 selects combo index 1. When SystemData.Master.z_user is set, it also fills the
      ' admin credentials and submits through PerformClick. Plain F12 selects index 2, and both
      ' then move to the password box.
      If e.Control Then
        cboGRP1.SelectedIndex = 1
        If SystemData.Master.z_user Then
          txtUSR_NM1.Text = "admin"
          txtPWD1.Text = "<ADMIN_PASSWORD>"
          btnOK1.PerformClick()
        End If
        txtPWD1.Focus() : txtPWD1.SelectAll()
      Else
        cboGRP1.SelectedIndex = 2
        txtPWD1.Focus() : txtPWD1.SelectAll()
      End If
    End If

    If (e.KeyCode = Keys.F1) Then
      ' The popup x is the form's right edge plus the box width minus its left offset: Right 500,
      ' Width 120, Left 80 gives 540. The y is the form top plus the box bottom.
      Help.ShowPopup(txtUSR_NM1, "Enter user name", New Point(Me.Right + Me.txtUSR_NM1.Width - Me.txtUSR_NM1.Left, Me.Top + Me.txtUSR_NM1.Bottom))
    End If
    If e.KeyCode = Keys.Down Then
      My.Computer.Keyboard.SendKeys("{TAB}", True)
      Exit Sub
    End If
  End Sub

  Private Sub txtPWD1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPWD1.Enter
    With CType(sender, TextBox) : .SelectionStart = 0 : .SelectionLength = .Text.Length() : End With
  End Sub

  Private Sub txtPWD1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPWD1.KeyUp
    ' Up steps back with Shift+Tab, and Enter or Down step forward. Exit Sub keeps these keys from
    ' reaching the F1 check.
    If e.KeyCode = Keys.Up Then My.Computer.Keyboard.SendKeys("+{TAB}", True) : Exit Sub
    If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
      My.Computer.Keyboard.SendKeys("{TAB}", True) : Exit Sub
    End If
    If (e.KeyCode = Keys.F1) Then
      Help.ShowPopup(txtPWD1, "Enter your user password", New Point(Me.Right + Me.txtPWD1.Width - Me.txtPWD1.Left, Me.Top + Me.txtPWD1.Bottom))
    End If
  End Sub

  Private Sub frmLOGIN_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' Focus is set on Shown because controls cannot take focus before the form is visible, so
    ' doing this in Load would have no effect.
    txtUSR_NM1.Focus()
  End Sub

#End Region

#End Region

End Class
End Namespace
