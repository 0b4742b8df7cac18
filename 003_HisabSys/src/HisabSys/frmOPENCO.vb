' Shows the companies in the company table and lets the user pick one to open. On load it applies
' the theme, fills the list through mkListViewData and preselects the current company or, with
' none open, the first row. OK runs its checks in a fixed order and closes only when all pass.
' After the form closes, the caller reads nBtnClicked and curCoCODE. Double-clicking a row goes
' through the same OK path.
Namespace HisabSys
Friend Class frmOPENCO : Inherits oFormBase
#Region "Properties"
    ''' <summary>
    ''' Starts at 0. OK sets it to 1 and Cancel sets it to 2, so it stays 0 if the form is closed
    ''' any other way.
    ''' </summary>
    Private nBtnClicked_v As Int16 = 0
    Public ReadOnly Property nBtnClicked() As Int16
        Get
            Return nBtnClicked_v
        End Get
    End Property
    Private curCoCODE_v As String = ""
    Public ReadOnly Property curCoCODE() As String
        Get
            ' Recomputed on every read from column 1 of the selected row, which holds the code
            ' because column 0 holds the name. It is an empty string when no row is selected.
            curCoCODE_v = ""
            If lstViewCO1.SelectedItems.Count > 0 Then curCoCODE_v = lstViewCO1.SelectedItems.Item(0).SubItems(1).Text.ToString.Trim
            Return curCoCODE_v
        End Get
    End Property
#End Region
#Region ""
    Private Sub frmOPENCO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case ThemeApply
            Case eThemeApply.None
                '... Do Nothig.
            Case eThemeApply.Theme
                With LblAdv1
                    .FillColor = SystemData.Skins.Themes.GetTheme.ButtonsBack
                    .Invalidate()
                End With
                With btnOK1
                    .BackColor = SystemData.Skins.Themes.GetTheme(Theme).FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme(Theme).FlatButtonBorder
                End With
                With btnCANCEL1
                    .BackColor = SystemData.Skins.Themes.GetTheme(Theme).FlatButtonBack
                    .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme(Theme).FlatButtonBorder
                End With
        End Select

        Me.AcceptButton = btnOK1
        Me.CancelButton = btnCANCEL1
        ' The product-name prefix is added only when the MDI parent is not shown, giving for
        ' example "<ProductName> : COMPANY OPEN".
        Me.Text = IIf(SystemData.Master.IsMdiParentSHOWN = False, SystemData.Master.ProductName & " : ", "") + "COMPANY OPEN"
        With lstViewCO1
            ' Suspends redrawing while rows are added, so the list repaints once at EndUpdate.
            .BeginUpdate()
            mkListViewData()
            .EndUpdate()
        End With

        With lstViewCO1
            .MultiSelect = False
            If SystemData.Company.Master.EmptyCo = False Then '  we are not using Me. as current class does not contain .CurCode function
                ' Looks up the open company's code by text. If no row matches, nothing is
                ' preselected.
                Dim fndLvi As ListViewItem = lstViewCO1.FindItemWithText(SystemData.Company.Master.CurCode)
                If fndLvi IsNot Nothing Then
                    .Items(fndLvi.Index).Selected = True
                    .Items(fndLvi.Index).Focused = True
                End If
            Else
                ' With no company open, the first row is selected so that OK has a target straight
                ' away.
                If .Items.Count > 0 Then
                    .Items(0).Selected = True
                    .Items(0).Focused = True
                End If
            End If
            .Focus()
        End With
    End Sub
    Private Sub mkListViewData()
        lstViewCO1.Items.Clear()
        lstViewCO1.Columns.Item(2).TextAlign = HorizontalAlignment.Center

        Dim szQuery As String = "SELECT co_code,co_nm,open_dt,close_dt,pwd FROM " & SystemData.Master.CompanyData.TableName
        ' ORDER BY uses positions in the select list: 1 sorts by co_code and 2 by co_nm.
        If SystemData.Company.Master.Sort = eSortCompany.Code Then
            szQuery = szQuery & " ORDER BY 1"
        Else
            szQuery = szQuery & " ORDER BY 2"
        End If

        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                Dim oReadM As System.Data.OleDb.OleDbDataReader = DataMaster.oMDB.Reader(szQuery, SystemData.Master.CompanyData.ConnString)
                If oReadM.HasRows() = True Then
                    While oReadM.Read
                        ' Row layout: the text is the name, subitem 1 is the code that curCoCODE
                        ' reads, and subitem 2 is the period built from the open and close dates,
                        ' shown in the centred column 2.
                        Dim lvi As New ListViewItem
                        lvi.Text = oReadM.Item("co_nm")
                        lvi.SubItems.Add(oReadM.Item("co_code"))
                        lvi.SubItems.Add(SystemData.Company.Period.mkPERIOD(CDate(oReadM.Item("open_dt")), CDate(oReadM.Item("close_dt"))))
                        lstViewCO1.Items.Add(lvi)
                    End While
                End If
                oReadM.Close()
            Case eDataBaseTyp.SQLServer
                ' The SQL Server branch reads with the master connection string, while the MDB
                ' branch uses the company data's own connection string.
                Dim oRead As System.Data.SqlClient.SqlDataReader = DataMaster.oSQL.Reader(szQuery, DataMaster.oSQL.MasterConnString)
                If oRead.HasRows() = True Then
                    While oRead.Read
                        Dim lvi As New ListViewItem
                        lvi.Text = oRead.Item("co_nm")
                        lvi.SubItems.Add(oRead.Item("co_code"))
                        lvi.SubItems.Add(SystemData.Company.Period.mkPERIOD(CDate(oRead.Item("open_dt")), CDate(oRead.Item("close_dt"))))
                        lstViewCO1.Items.Add(lvi)
                    End While
                End If
                oRead.Close()

            Case eDataBaseTyp.MySQL
        End Select
        lstViewCO1.AutoFitLastColumn()
    End Sub

    Private Sub btnCANCEL1_Click(sender As Object, e As EventArgs) Handles btnCANCEL1.Click
        nBtnClicked_v = 2
        If SystemData.Company.Master.EmptyCo = True Then

        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Derives a file name from the code, forces the DelCoTxtExtn extension, and calls SetLock on
    ''' it. The result is what IsLocked reports for the returned handle. When that is True and the
    ''' unlock succeeds, the file is deleted. An empty code skips all of this and returns False.
    ''' </summary>
    Private Function IsLockForDel(ByVal CoCode As String) As Boolean
        Dim rtnTrueIfLock As Boolean = False
        If CoCode.Length > 0 Then
            Dim nFilHdl As Int32 = -1
            Dim szDBF As String = "" ' this data file name like abc1.mdb or abc1.dbf
            szDBF = ZENVAREX.MyLock.GetCompanyDbNameTxtEquivalent(CoCode, True)
            szDBF = oLIB.Files.ForceExt(szDBF, SystemData.Company.Master.DelCoTxtExtn)
            nFilHdl = ZENVAREX.MyLock.SetLock(szDBF, "Please wait! This company is preparing for detele.")
            rtnTrueIfLock = ZENVAREX.MyLock.IsLocked(nFilHdl)
            If rtnTrueIfLock = True Then
                If ZENVAREX.MyLock.SetUnLock(nFilHdl) = True Then
                    ZENVAREX.MyLock.Delete(szDBF)
                End If
            End If
        End If
        Return rtnTrueIfLock
    End Function
    Private Sub btnOK1_Click(sender As Object, e As EventArgs) Handles btnOK1.Click
        nBtnClicked_v = 1
        ' The checks run in order: data file present, password dialog, then period validity. Each
        ' later check runs only if the earlier one passed. Only the first check shows a message
        ' when it fails; a failure after it just leaves the form open.
        If SystemData.Company.Status.chkCoDataFilePresent(curCoCODE) = True Then
            If SystemData.Company.Pwd.IsMatchedDialog(curCoCODE, "") = True Then
                If SystemData.Company.Period.chkPeriodValidity(curCoCODE) = True Then
                    ' With the lock supported, the dialog closes only when IsLockForDel returns
                    ' True. Otherwise it stays open with nBtnClicked already set to 1.
                    If SystemData.Company.Master.SupportDelCoLOCK = False OrElse IsLockForDel(curCoCODE) = True Then
                        If SystemData.Company.Master.EmptyCo = False Then
                            ' The open company is closed only when a different code is chosen
                            ' and the dialog is about to close.
                            If SystemData.Company.Master.CurCode <> curCoCODE Then SystemEvents.OnBeforeCloseCompany()
                        End If
                        Me.Close()
                    End If
                End If
            End If

        Else
            Call oLIB.Msg.Show("Not a valid company you select.", "Company Code: [" & curCoCODE & "]", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
        End If
    End Sub


    Private Sub lstViewCO1_DoubleClick(sender As Object, e As EventArgs) Handles lstViewCO1.DoubleClick
        ' Routes a double-click through the same checks as the OK button instead of duplicating
        ' them.
        btnOK1.PerformClick()
    End Sub


    Private Sub lstViewCO1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstViewCO1.SelectedIndexChanged
        If lstViewCO1.SelectedItems.Count > 0 Then
            ' Copies the selected company's name into the text box. When the selection is cleared,
            ' the box keeps the last name.
            txtSELECTED1.Text = lstViewCO1.SelectedItems.Item(0).SubItems(0).Text.ToString.Trim
        End If
    End Sub
#End Region

End Class
End Namespace
