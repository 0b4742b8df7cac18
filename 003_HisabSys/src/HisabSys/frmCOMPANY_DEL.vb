' Lists the companies in the company master table and removes the one the user picks. On load it
' applies the active skin, fills the list through mkListViewData and selects the first row. OK,
' double-click and the Delete key all lead to DelCo. DelCo reads the code and period back out of
' the selected row through GetSelectedCoInfo, asks for confirmation, optionally takes a file lock,
' checks the company password, deletes the company and refreshes the list. The list's column order
' (name, code, period) is shared between mkListViewData and GetSelectedCoInfo, so both must change
' together.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports HisabSys.oLIB
Namespace HisabSys
Friend Class frmCOMPANY_DEL
#Region "FORM EVENTS"
    Private Sub frmCOMPANY_DEL_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Default keeps the designer colours, and Separate recolours only the form and label; only
        ' Theme also styles the two buttons.
        Select Case SystemData.Master.SkinType
            Case eSkin.Default
            Case eSkin.Theme
                Me.FillColor = SystemData.Skins.Themes.GetTheme(Me.Theme).FormBack

                With LblAdv1
                    .FillColor = SystemData.Skins.Themes.GetTheme(Me.Theme).ButtonsBack
                End With

                With Me.btnOK1
                    .BackColor = SystemData.Skins.Themes.GetTheme(Me.Theme).FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme(Me.Theme).FlatButtonBorder
                End With

                With Me.btnCANCEL1
                    .BackColor = SystemData.Skins.Themes.GetTheme(Me.Theme).FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme(Me.Theme).FlatButtonBorder
                End With
            Case eSkin.Separate
                Me.FillColor = SystemData.Skins.Login.FormBack

                With LblAdv1
                    .FillColor = SystemData.Skins.Login.ButtonsBack
                End With
        End Select

        Me.AcceptButton = Me.btnOK1
        Me.CancelButton = Me.btnCANCEL1

        Me.Text = "COMPANY REMOVE : " & SystemData.Master.ProductName

        Me.btnCANCEL1.Text = "Close"

        With Me.lstViewCO1
            .BeginUpdate()
            Call mkListViewData()
            .EndUpdate()
        End With

        With Me.lstViewCO1
            .MultiSelect = False

            ' The MDB and SQL Server branches add a "(None)" placeholder row when the query finds
            ' nothing, so index 0 exists on those paths.
            .Items(0).Selected = True
            .Focus()
        End With
    End Sub

    Private Sub mkListViewData()
        lstViewCO1.Items.Clear()
        Dim sSQL As String = ""

        ' When a company is open, it is left out of the query so the active company is never
        ' offered for removal.
        If SystemData.Company.Master.EmptyCo Then
            sSQL = "SELECT co_code,co_nm,open_dt,close_dt,pwd FROM " & SystemData.Master.CompanyData.TableName
        Else
            sSQL = "SELECT co_code,co_nm,open_dt,close_dt,pwd FROM " & SystemData.Master.CompanyData.TableName & " WHERE co_code <> " & oLIB.Strings.ToSave(SystemData.Company.Master.CurCode)
        End If

        ' ORDER BY uses select-list positions: 1 sorts by co_code, 2 by co_nm.
        If SystemData.Company.Master.Sort = eSortCompany.Code Then
            sSQL = sSQL & " ORDER BY 1"
        Else
            sSQL = sSQL & " ORDER BY 2"
        End If

        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                Dim oRs As OleDbDataReader = DataMaster.oMDB.Reader(sSQL, SystemData.Master.CompanyData.ConnString)

                If oRs.HasRows Then
                    While oRs.Read
                        Dim lstVIT As New ListViewItem

                        ' Row layout: the item text (SubItems(0)) is the name, SubItems(1) the
                        ' code and SubItems(2) the period text. GetSelectedCoInfo reads these
                        ' indexes.
                        lstVIT.Text = oRs("co_nm")
                        lstVIT.SubItems.Add(oRs("co_code"))
                        lstVIT.SubItems.Add(SystemData.Company.Period.mkPERIOD(oRs("open_dt"), oRs("close_dt")))

                        lstViewCO1.Items.Add(lstVIT)
                    End While
                Else
                    ' The placeholder has an empty code column, so GetSelectedCoInfo(CodeOnly)
                    ' returns "" for it and DelCo then does nothing.
                    Dim lstVIT As New ListViewItem
                    With lstVIT
                        .Text = "(None)"

                        .SubItems.Add("")
                        .SubItems.Add("")

                        lstViewCO1.Items.Add(lstVIT)
                    End With
                End If
                oRs.Close()
            Case eDataBaseTyp.SQLServer
                ' SQL Server reads through the master connection string rather than
                ' CompanyData.ConnString.
                Dim oRs As SqlDataReader = DataMaster.oSQL.Reader(sSQL, DataMaster.oSQL.MasterConnString)

                If oRs.HasRows Then
                    While oRs.Read
                        Dim lstVIT As New ListViewItem

                        lstVIT.Text = oRs("co_nm")
                        lstVIT.SubItems.Add(oRs("co_code"))
                        lstVIT.SubItems.Add(SystemData.Company.Period.mkPERIOD(oRs("open_dt"), oRs("close_dt")))

                        lstViewCO1.Items.Add(lstVIT)
                    End While
                Else
                    Dim lstVIT As New ListViewItem
                    With lstVIT
                        .Text = "(None)"

                        .SubItems.Add("")
                        .SubItems.Add("")

                        lstViewCO1.Items.Add(lstVIT)
                    End With
                End If
                oRs.Close()
            Case eDataBaseTyp.MySQL
        End Select

        ' Widens the last column to fill the remaining list width after rows are added.
        lstViewCO1.AutoFitLastColumn()
    End Sub

    Private Sub btnCANCEL1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCEL1.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK1.Click
        Call DelCo()
    End Sub

    Private Sub lstViewCO1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstViewCO1.DoubleClick
        ' Routes through the OK button so a double-click behaves exactly like pressing OK.
        btnOK1.PerformClick()
    End Sub

    Private Sub lstViewCO1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstViewCO1.KeyUp
        ' The Delete key starts the same removal path as OK.
        If e.KeyValue = Keys.Delete Then
            Call DelCo()
        End If
    End Sub

    Private Sub DelCo()
        Dim sCurCode As String = ""
        sCurCode = GetSelectedCoInfo(eGetCoInfo.CodeOnly)

        ' The code is empty when there is no single selection or the "(None)" row is selected, so
        ' nothing is asked or deleted.
        If sCurCode.Length > 0 Then
            ' The same details text is shown in both the confirmation and the success message. For
            ' example, "Code:".PadRight(13) yields "Code:" followed by 8 spaces before the value.
            Dim sDeatils As String = ControlChars.NewLine & _
                "Company:".PadRight(10) & Me.txtSELECTED1.Text & ControlChars.NewLine & _
                "Code:".PadRight(13) & sCurCode & ControlChars.NewLine & _
                "Period:".PadRight(13) & GetSelectedCoInfo(eGetCoInfo.PeriodOnly)

            If Msg.Show("Do you want to remove ?" & ControlChars.NewLine & _
                        sDeatils, "REMOVE COMPANY", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then

                ' Starts as True so that, without lock support, deletion proceeds with no lock
                ' taken and LockNumber stays -1.
                Dim LockSetStatus As Boolean = True
                Dim sFullFilePathDeleteLock As String = ""
                Dim LockNumber As Integer = -1

                If Not SystemData.Company.Master.SupportDelCoLOCK Then
                    LockSetStatus = True
                Else
                    ' The lock file path comes from the company's database name, with its
                    ' extension forced to DelCoTxtExtn.
                    sFullFilePathDeleteLock = ZENVAREX.MyLock.GetCompanyDbNameTxtEquivalent(sCurCode, True)
                    sFullFilePathDeleteLock = Files.ForceExt(sFullFilePathDeleteLock, SystemData.Company.Master.DelCoTxtExtn)
                    LockNumber = ZENVAREX.MyLock.SetLock(sFullFilePathDeleteLock, "Please wait! This company is preparing for delete.")

                    ' If the lock could not be taken, LockSetStatus is False and the whole removal
                    ' is skipped.
                    LockSetStatus = ZENVAREX.MyLock.IsLocked(LockNumber)
                End If

                If LockSetStatus Then
                    ' The user must pass the company's password dialog before the delete call
                    ' runs.
                    If SystemData.Company.Pwd.IsMatchedDialog(sCurCode, "") Then
                        ' On success the list is rebuilt so the removed company disappears and the
                        ' selection text is replaced by the result message.
                        If SystemData.Company.Master.del(sCurCode, True) Then
                            Call mkListViewData()

                            Dim MsgString As String = ""
                            MsgString = "Company delete successfully"

                            SystemData.HisabStatusBar.SetMsgText(MsgString, False)
                            Me.txtSELECTED1.Text = MsgString

                            Msg.Show(MsgString & ControlChars.NewLine & sDeatils, "REMOVE COMPANY", Msg.eMsgBtns.OK, Msg.eMsgIcon.Information)
                        End If
                    End If

                    ' Release runs whether the password check or delete succeeded or not. The lock
                    ' file is removed only after a successful unlock and only if a path was built.
                    If ZENVAREX.MyLock.IsLocked(LockNumber) Then
                        If ZENVAREX.MyLock.SetUnLock(LockNumber) Then
                            If sFullFilePathDeleteLock.Length > 0 Then
                                ZENVAREX.MyLock.Delete(sFullFilePathDeleteLock)
                            End If
                        End If
                    End If

                End If
            End If
        End If
    End Sub
#End Region

#Region "lstViewCO CONTROL EVENTS"
    Private Sub lstViewCO1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstViewCO1.SelectedIndexChanged
        ' Keeps the selected-name box in step with the list; DelCo also puts this text into its
        ' messages.
        Me.txtSELECTED1.Text = GetSelectedCoInfo(eGetCoInfo.NameOnly)
    End Sub

    Private Enum eGetCoInfo
        NameOnly
        CodeOnly
        PeriodOnly
    End Enum

    ''' <summary>
    ''' Returns "" unless exactly one row is selected; Load turns MultiSelect off, so one row is the
    ''' normal case.
    ''' </summary>
    Private Function GetSelectedCoInfo(ByVal InfoTyp As eGetCoInfo) As String
        Dim sCurCode As String = ""

        If lstViewCO1.SelectedItems.Count = 1 Then
            With lstViewCO1.SelectedItems(0)
                Select Case InfoTyp
                    Case eGetCoInfo.NameOnly
                        ' SubItems(0) is the item's own Text, which holds the company name.
                        sCurCode = .SubItems(0).Text.ToString.Trim()
                    Case eGetCoInfo.CodeOnly
                        sCurCode = .SubItems(1).Text.ToString.Trim()
                    Case eGetCoInfo.PeriodOnly
                        sCurCode = .SubItems(2).Text.ToString.Trim()
                End Select
            End With
        End If

        Return sCurCode
    End Function
#End Region

End Class
End Namespace
