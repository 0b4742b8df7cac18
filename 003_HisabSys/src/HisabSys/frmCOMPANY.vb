' Shows one company record and lets the user edit it, loading the row chosen by OpenCoCode from
' the master company table into a BindingSource that every field control binds to. A save runs in
' two stages, in this order: save writes the name, address and registration fields, then
' SaveOpenCloseDt writes the opening and closing dates. Each stage branches on the system database
' type (MDB or SQL Server) and also copies the data into the business-side company table and the
' company's [system] table. The opening-date picker derives the closing date through the company
' period service. The password buttons follow the state of the protection checkbox.
Namespace HisabSys
Partial Friend Class frmCOMPANY
    Inherits HisabSys.oFormBase
    ''' <summary>
    ''' Data source for every bound control on the form; DE fills it with the single row whose id
    ''' matches OpenCoCode.
    ''' </summary>
    Private WithEvents oBS As New BindingSource

#Region "<<properties>>"
    ''' <summary>
    ''' Takes the current company code when the form is constructed, so the form shows the active
    ''' company unless a caller sets OpenCoCode first.
    ''' </summary>
    Private OpenCoCode_v As String = SystemData.Company.Master.CurCode
    ''' <summary>
    ''' When True, DE clicks Edit straight after loading and hides the button that unlocks the
    ''' opening date.
    ''' </summary>
    Private OpenWithEditMode_v As Boolean = False
    Public Property OpenCoCode() As String
        Get
            Return OpenCoCode_v
        End Get
        Set(ByVal value As String)
            ' An empty code falls back to the current company code, so the load query never
            ' filters on an empty code.
            If Not value.Length > 0 Then value = SystemData.Company.Master.CurCode
            OpenCoCode_v = value
        End Set
    End Property
    Public Property OpenWithEditMode() As Boolean
        Get
            Return OpenWithEditMode_v
        End Get
        Set(ByVal value As Boolean)
            OpenWithEditMode_v = value
        End Set
    End Property
    ''' <summary>
    ''' Name pre-filled into the name box; used only when the form opens in edit mode.
    ''' </summary>
    Private NewCoNameForBlank As String = ""
    ''' <summary>
    ''' Calling with no argument clears the pending name.
    ''' </summary>
    Friend Sub SetNewCoNameForBlank(Optional coName As String = "")
        NewCoNameForBlank = coName
    End Sub
#End Region

    ''' <summary>
    ''' Caption for this form's message boxes.
    ''' </summary>
    Private Const myTITLE As String = "COMPANY"
#Region "<<Form LOAD and UNLOAD EVENTs>>"

    ''' <summary>
    ''' Runs the load sequence: hand the buttons to the add/edit manager, query and bind the row,
    ''' set date options, then enter edit mode if requested. Binding must come before the Edit click
    ''' so that a pre-filled name replaces the bound name and is not itself replaced.
    ''' </summary>
    Private Sub frmCOMPANY_DE() Handles Me.DE
        With oAEM1
            .setNutralMode(Me, Nothing, btnEdit, btnDelete, btnExit)
            .setTagInvert(pnlCO_PWD1)
            .setTagInvert(btnEditOpenDt1)
        End With

        '-----------------------------
        If OpenCoCode.Length < 0 Then OpenCoCode = SystemData.Company.Master.CurCode
        ' Both supported paths select only the row whose id field equals OpenCoCode, formatted as
        ' a literal by ToSave; the MDB path reads from the company-data connection and the SQL
        ' Server path from the master connection.
        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                oBS.DataSource = DataMaster.oMDB.openQuery("SELECT * FROM " & SystemData.Master.CompanyData.TableName & " WHERE " & _
                                      SystemData.Company.Master.IdField & "=" & OpenCoCode.ToSave, _
                                                        SystemData.Master.CompanyData.ConnString)
            Case eDataBaseTyp.SQLServer
                oBS.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM " & SystemData.Master.CompanyData.TableName & " WHERE " & _
                    SystemData.Company.Master.IdField & "=" & OpenCoCode.ToSave, DataMaster.oSQL.MasterConnString)
            Case eDataBaseTyp.MySQL
        End Select

        ' The code label is bound without trimming; text boxes use SetBindTrim.
        lblCO_CODE1.SetBind(oBS, "co_code")
        txtCO_NM1.SetBindTrim(oBS, "co_nm")
        txtADD1.SetBindTrim(oBS, "add1")
        txtADD2.SetBindTrim(oBS, "add2")
        txtADD3.SetBindTrim(oBS, "add3")
        txtADD4.SetBindTrim(oBS, "add4")

        txtTIN1.SetBindTrim(oBS, "tin")
        txtDLNO1.SetBindTrim(oBS, "dl_no")
        txtREG_NO1.SetBindTrim(oBS, "reg_no")

        ' Registration, licence and tax dates, plus the opening and closing dates that
        ' SaveOpenCloseDt saves on its own.
        DtPickerTINDT1.SetBIND(oBS, "tin_dt")
        DtPickerDLDT1.SetBIND(oBS, "dl_dt")
        DtPickerREGDT1.SetBIND(oBS, "reg_dt")
        dtOpening1.SetBIND(oBS, "open_dt")
        dtClosing1.SetBIND(oBS, "close_dt")
        '-------------------------------------------------------

        DtPickerTINDT1.Options.CenturyOn = SystemData.Master.CenturyOn
        DtPickerDLDT1.Options.CenturyOn = SystemData.Master.CenturyOn
        DtPickerREGDT1.Options.CenturyOn = SystemData.Master.CenturyOn
        dtOpening1.Options.CenturyOn = SystemData.Master.CenturyOn
        dtClosing1.Options.CenturyOn = SystemData.Master.CenturyOn
        '--------------------------------------------------------------------

        btnEditOpenDt1.Visible = (Not OpenWithEditMode) And SystemData.User.Role.IsSysUSR

        ' The Edit click runs the add/edit manager's edit path, including OnAddEdit, before the
        ' name is pre-filled.
        If OpenWithEditMode Then
            btnEdit.PerformClick()
            If NewCoNameForBlank.Length > 0 Then
                txtCO_NM1.Text = NewCoNameForBlank
                txtCO_NM1.Refresh()
            End If
        End If

        ' The opening date is editable only when both edit mode and IsEditableOpeningDt are on;
        ' OnAddEdit and the IsEditableOpeningDt setter apply the same rule.
        dtOpening1.Enabled = oAEM1.editmode And Me.IsEditableOpeningDt

        ' setMyPwdSTATUS is called explicitly because a CheckBox raises CheckedChanged only when
        ' the value actually changes, so an unprotected company would otherwise keep the
        ' designer's caption and button states.
        chkPwdStatus.Checked = SystemData.Company.Pwd.IsPwdProtected(OpenCoCode)
        setMyPwdSTATUS()
    End Sub

    Private Sub frmCOMPANY_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Re-applies the global current company code through SetCurCode, whatever company this
        ' form showed.
        SystemData.Company.Master.SetCurCode(SystemData.Master.z_code, SystemData.Company.Master.CurCode)
    End Sub

    Private Sub frmCOMPANY_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no theme the designer colours stay; with a theme the button panels and buttons take
        ' the theme colours.
        Select Case ThemeApply
            Case eThemeApply.None

            Case eThemeApply.Theme
                With XPanel1
                End With

                With XPanel2
                    .Background.FillColor = SystemData.Skins.Themes.GetTheme.ButtonsBack
                    .Invalidate()
                End With

                With XPanel3
                    .Background.FillColor = SystemData.Skins.Themes.GetTheme.ButtonsBack
                    .Invalidate()
                End With

                btnEdit.FillColor = SystemData.Skins.Themes.GetTheme.FormBack
                btnExit.FillColor = SystemData.Skins.Themes.GetTheme.FormBack
        End Select

        ' Applied on every load, whatever the theme setting.
        btnEditOpenDt1.FillColor.FillType = eFillType.Solid
    End Sub

#End Region


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' The form closes only when the code, the name and both dates are set. Otherwise the
        ' click does nothing and shows no message.
        If lblCO_CODE1.Text.Length > 0 Then
            If txtCO_NM1.Text.Length > 0 Then
                Dim frdt As Date = dtOpening1.Value
                Dim todt As Date = dtClosing1.Value
                If Not frdt.IsNullDate Then
                    If Not todt.IsNullDate Then
                        Me.Close()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised by the add/edit manager when edit mode toggles. Entering edit puts the cursor on the
    ''' name, and the opening-date lock is recomputed on every toggle.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        If oAEM1.editmode Then
            txtCO_NM1.Focus()
        End If
        dtOpening1.Enabled = oAEM1.editmode And Me.IsEditableOpeningDt
    End Sub

    ''' <summary>
    ''' Saves in two stages and sets e.Cancel to tell the manager the result. An empty return from
    ''' save means the field save failed, and the date save is then skipped. If the date save fails,
    ''' the fields already written stay written. For example, a user who is not a system user can
    ''' change the name, but SaveOpenCloseDt returns False for them, so the event is cancelled and
    ''' the failure message is shown.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Dim tmpStr As String = ""
        tmpStr = save(lblCO_CODE1.Text, txtCO_NM1.Text, txtADD1.Text, txtADD2.Text, txtADD3.Text, txtADD4.Text, txtDLNO1.Text,
                       DtPickerDLDT1.Value, txtREG_NO1.Text, DtPickerREGDT1.Value, txtTIN1.Text, DtPickerTINDT1.Value)
        e.Cancel = (tmpStr = "")
        If e.Cancel = False Then
            e.Cancel = (Not SaveOpenCloseDt(lblCO_CODE1.Text, dtOpening1.Value, dtClosing1.Value))
            If e.Cancel Then
                SystemData.HisabStatusBar.SetMsgText("Open and Close date save fail!")
            Else
                ' The in-memory company name is refreshed only when the edited company is the
                ' active one and its trimmed name actually changed.
                If SystemData.Company.Master.CurCode = lblCO_CODE1.Text AndAlso txtCO_NM1.Text.Trim <> SystemData.Company.Master.Info.Name.Trim Then
                    SystemData.Company.Master.Info.SetName(txtCO_NM1.Text.Trim)
                    SystemData.HisabStatusBar.AllREFRESH()
                End If
            End If
        Else
            ' The save routines set this error code before returning. Focus goes to the control
            ' matching the error; ClosingDateBlank has no case, so focus does not move for it.
            Select Case SystemData.Company.Master.SaveTimeErr
                Case SystemData.Company.Master.eSaveTimeErr.CoNameBlank
                    txtCO_NM1.Focus()
                Case SystemData.Company.Master.eSaveTimeErr.OpeningDateBlank
                    dtOpening1.Focus()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the company code when the save succeeds and an empty string otherwise; OnEditSave
    ''' treats the empty string as failure.
    ''' </summary>
    Private Function save(ByVal co_code As String, ByVal co_nm As String, ByVal add1 As String,
                          ByVal add2 As String, ByVal add3 As String, ByVal add4 As String,
                          ByVal dl_no As String, ByVal dl_dt As Date,
                          ByVal reg_no As String, ByVal reg_dt As Date,
                          ByVal tin As String, ByVal tin_dt As Date) As String
        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                Return save_MDB(co_code, co_nm, add1, add2, add3, add4, dl_no, dl_dt, reg_no, reg_dt, tin, tin_dt)
            Case eDataBaseTyp.SQLServer
                Return save_SqlServer(co_code, co_nm, add1, add2, add3, add4, dl_no, dl_dt, reg_no, reg_dt, tin, tin_dt)
            Case eDataBaseTyp.MySQL
                Return ""
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Writes the fields in Access date format. It first updates the master row for the code, then
    ''' the business database's company table, then the [system] table inside the company's own data
    ''' file. It returns the code on success; a blank name or any exception returns an empty string.
    ''' </summary>
    Private Function save_MDB(ByVal co_code As String, ByVal co_nm As String, ByVal add1 As String,
                              ByVal add2 As String, ByVal add3 As String, ByVal add4 As String,
                              ByVal dl_no As String, ByVal dl_dt As Date,
                              ByVal reg_no As String, ByVal reg_dt As Date,
                              ByVal tin As String, ByVal tin_dt As Date) As String
        Dim sRETN As String = ""
        ' Only an empty name is rejected; nothing is written, and OnEditSave uses the error code
        ' to focus the name box.
        If co_nm = "" Then
            MessageBox.Show("Company Name Blank", myTITLE)
            SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.CoNameBlank
        Else
            Try
                Dim set_str As String
                ' One SET list reused for every table written below; it gets co_code appended only
                ' for the [system] table update.
                set_str = " co_nm=" & co_nm.ToSave _
                                & ",add1 = " & add1.ToSave _
                                & ",add2 = " & add2.ToSave _
                                & ",add3 = " & add3.ToSave _
                                & ",add4 = " & add4.ToSave _
                                & ",dl_no = " & dl_no.ToSave _
                                & ",dl_dt = " & dl_dt.ToSave(eDataBaseTyp.MDB) _
                                & ",reg_no = " & reg_no.ToSave _
                                & ",reg_dt = " & reg_dt.ToSave(eDataBaseTyp.MDB) _
                                & ",tin = " & tin.ToSave _
                                & ",tin_dt = " & tin_dt.ToSave(eDataBaseTyp.MDB)

                Dim tmpSTR2 As String
                ' Where clause that limits the master update to this company's row.
                tmpSTR2 = " co_code=" & co_code.ToSave
                DataMaster.oMDB.Run.UpdateCommand(SystemData.Master.CompanyData.TableName,
                                                                set_str, tmpSTR2, SystemData.Master.CompanyData.ConnString)

                ' The business database may use a different engine from the system database, so
                ' its copy of the company table is written with that engine's helpers.
                Select Case BusinessData.Master.DataBaseType
                    Case eDataBaseTyp.MDB
                        Dim tblNM As String = ""
                        tblNM = SystemData.Master.CompanyData.TableName
                        Dim connSTR As String = BusinessData.Master.ConnString
                        If DataMaster.oMDB.IsTableExist(tblNM, connSTR) Then
                            ' An empty business-side table is first seeded with one row (the code,
                            ' the name, and the current time for both dates), so the update below
                            ' has a row to change.
                            If DataMaster.oMDB.RecCountTotal(tblNM, connSTR) <= 0 Then
                                Dim insrt1 As String = ""
                                Dim values1 As String = ""
                                values1 = co_code.ToSave & ", " _
                                            & co_nm.ToSave & ", " _
                                            & Now.ToSave(eDataBaseTyp.MDB) & ", " _
                                            & Now.ToSave(eDataBaseTyp.MDB)

                                insrt1 = DataMaster.ScriptsAll.InsertCommand(tblNM, " co_code,co_nm, open_dt, close_dt ", values1)
                                DataMaster.oMDB.Run.InsertCommand(insrt1, connSTR)
                            End If
                            ' With an empty where clause every row of the business-side table
                            ' receives the new field values.
                            DataMaster.oMDB.Run.UpdateCommand(tblNM, set_str, "", connSTR)
                        End If
                    Case eDataBaseTyp.SQLServer
                        Dim tblNM As String = ""
                        tblNM = SystemData.Master.CompanyData.TableName
                        Dim connSTR As String = BusinessData.Master.ConnString

                        If Not DataMaster.oSQL.IsTableExist5(tblNM, connSTR) Then
                            Dim z As String = ""
                            ' Builds a create script from the business data file name; the script
                            ' runs only when it is not empty.
                            z = DataMaster.oSQL.Scripts.CreateCompanyTableInMasterDb(BusinessData.Master.DataFile)
                            If z.Length > 0 Then
                                DataMaster.oSQL.DDL.Run(z, connSTR)
                            End If
                        End If

                        ' Checked again because the create step above may or may not have produced
                        ' the table.
                        If DataMaster.oSQL.IsTableExist5(tblNM, connSTR) Then
                            If DataMaster.oSQL.RecCountTotal(tblNM, connSTR) <= 0 Then
                                Dim insrt1 As String = ""
                                Dim values1 As String = ""
                                values1 = co_code.ToSave & ", " _
                                            & co_nm.ToSave & ", " _
                                            & Now.ToSaveSql & ", " _
                                            & Now.ToSaveSql

                                insrt1 = DataMaster.ScriptsAll.InsertCommand(tblNM, " co_code,co_nm, open_dt, close_dt ", values1)
                                DataMaster.oSQL.Run.InsertCommand(insrt1, connSTR)
                            End If
                            DataMaster.oSQL.Run.UpdateCommand(tblNM, set_str, "", connSTR)
                        End If
                    Case eDataBaseTyp.MySQL


                End Select

                'UPDATE SYSTEM TABLE ALSO
                set_str = set_str & ", co_code=" & co_code.ToSave

                ' An empty where clause makes the [system] update apply to every row of that
                ' table.
                tmpSTR2 = ""
                If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                    ' The company's data file sits in a folder named after the company code, under
                    ' the server path and data root folder.
                    Dim mdbLoc As String = oLIB.AddBs(SystemData.Master.MyServer) _
                    & oLIB.AddBs(SystemData.Master.FolderRootData) & co_code & "\" & BusinessData.Master.DataFile
                    Dim conStr As String = DataMaster.oMDB.mkConnString(mdbLoc, BusinessData.Master.DataFilePwd)
                    DataMaster.oMDB.Run.UpdateCommand("[system]", set_str, tmpSTR2, conStr)
                End If
                ' Success returns the code and resets the error code to NoError.
                sRETN = co_code.ToString()
                SystemData.HisabStatusBar.SetMsgText("Edited data saved successfully")
                SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.NoError
            Catch ex As Exception
                ' The exception text goes to the status bar and an empty string is returned, so
                ' OnEditSave cancels; the error code is left as it was.
                SystemData.HisabStatusBar.SetMsgText(ex.Message)
            End Try
        End If
        Return sRETN
    End Function
    ''' <summary>
    ''' SQL Server counterpart of save_MDB, using SQL date formatting. After the master row is
    ''' updated, the company table in the company's own server database is rebuilt as a copy of just
    ''' this row. The [system] table is updated only when the business database is MDB.
    ''' </summary>
    Private Function save_SqlServer(ByVal co_code As String, ByVal co_nm As String, ByVal add1 As String,
                              ByVal add2 As String, ByVal add3 As String, ByVal add4 As String,
                              ByVal dl_no As String, ByVal dl_dt As Date,
                              ByVal reg_no As String, ByVal reg_dt As Date,
                              ByVal tin As String, ByVal tin_dt As Date) As String
        Dim sRETN As String = ""
        If co_nm = "" Then
            MessageBox.Show("Company Name Blank", myTITLE)
            SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.CoNameBlank
        Else
            Try
                Dim set_str As String
                set_str = " co_nm=" & co_nm.ToSave _
                                & ",add1 = " & add1.ToSave _
                                & ",add2 = " & add2.ToSave _
                                & ",add3 = " & add3.ToSave _
                                & ",add4 = " & add4.ToSave _
                                & ",dl_no = " & dl_no.ToSave _
                                & ",dl_dt = " & dl_dt.ToSaveSql _
                                & ",reg_no = " & reg_no.ToSave _
                                & ",reg_dt = " & reg_dt.ToSaveSql _
                                & ",tin = " & tin.ToSave _
                                & ",tin_dt = " & tin_dt.ToSaveSql

                Dim tmpSTR2 As String
                tmpSTR2 = " co_code=" & co_code.ToSave
                DataMaster.oSQL.Run.UpdateCommand(SystemData.Master.CompanyData.TableName,
                                                                set_str, tmpSTR2, DataMaster.oSQL.MasterConnString)

                'COPY FROM MASTER DB TO CO DB**
                Dim newDbNM As String = ""
                ' Name of the company's own server database, from which its connection string is
                ' built.
                newDbNM = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(co_code)
                Dim newConnStr As String = DataMaster.oSQL.ConnStringOfAnyBusiness(newDbNM)

                If DataMaster.oSQL.IsTableExist5(SystemData.Master.CompanyData.TableName, newConnStr) Then
                    ' An existing copy is dropped first so that the copy below recreates the table
                    ' with the current master row.
                    DataMaster.oSQL.DDL.RemoveTable(SystemData.Master.CompanyData.TableName, newDbNM, True)
                End If
                ' Copies the company table from "master" into the company database, filtered by
                ' the co_code where clause.
                DataMaster.oSQL.DDL.CreateCopyDbToDb(SystemData.Master.CompanyData.TableName, "master", newDbNM, "", "", tmpSTR2, False, True)

                'UPDATE SYSTEM TABLE ALSO
                set_str = set_str & ", co_code=" & co_code.ToSave

                ' Empty where clause, so every row of the [system] table is updated, as in
                ' save_MDB.
                tmpSTR2 = ""
                If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                    Dim mdbLoc As String = oLIB.AddBs(SystemData.Master.MyServer) _
                    & oLIB.AddBs(SystemData.Master.FolderRootData) & co_code & "\" & BusinessData.Master.DataFile
                    Dim conStr As String = DataMaster.oMDB.mkConnString(mdbLoc, BusinessData.Master.DataFilePwd)
                    DataMaster.oMDB.Run.UpdateCommand("[system]", set_str, tmpSTR2, conStr)
                End If
                sRETN = co_code.ToString()
                SystemData.HisabStatusBar.SetMsgText("Edited data saved successfully")
                SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.NoError
            Catch ex As Exception
                SystemData.HisabStatusBar.SetMsgText(ex.Message)
            End Try
        End If
        Return sRETN
    End Function

#Region "<<<EDITABLE OPENING DATE>>>"
    ''' <summary>
    ''' Picks the date-saving path by system database type; the Boolean result drives e.Cancel in
    ''' OnEditSave.
    ''' </summary>
    Private Function SaveOpenCloseDt(ByVal co_code As String,
                                     ByVal open_dt As Date,
                                     ByVal close_dt As Date) As Boolean
        Select Case SystemData.Master.SystemDatabaseType
            Case eDataBaseTyp.MDB
                Return SaveOpenCloseDt_MDB(co_code, open_dt, close_dt)
            Case eDataBaseTyp.SQLServer
                Return SaveOpenCloseDt_SqlServer(co_code, open_dt, close_dt)
            Case eDataBaseTyp.MySQL
        End Select
    End Function
    ''' <summary>
    ''' Saves the opening and closing dates in Access format. Only a system user may do this, and
    ''' only while the company is open for system use or being created; otherwise it returns False
    ''' without a message. When a date is blank it shows a message, sets the error code and returns
    ''' False.
    ''' </summary>
    Private Function SaveOpenCloseDt_MDB(ByVal co_code As String,
                                     ByVal open_dt As Date,
                                     ByVal close_dt As Date) As Boolean
        Dim sRETN As Boolean = False
        If SystemData.User.Role.IsSysUSR Then
            If SystemData.User.Role.IsSysUsrCoOpen OrElse SystemData.Company.Dialogs.CompanyOpenStatus = eCoOpenSTATUS.NewCreating Then
                Dim oflg As Boolean = open_dt.IsNullDate
                Dim cflg As Boolean = close_dt.IsNullDate
                ' The opening date is checked first, so when both dates are blank only the
                ' opening-date message is shown.
                If oflg OrElse cflg Then
                    If oflg Then
                        MessageBox.Show("Opening Date Blank", myTITLE)
                        SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.OpeningDateBlank
                    ElseIf cflg Then
                        MessageBox.Show("Closing Date Blank", myTITLE)
                        SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.ClosingDateBlank
                    End If
                Else
                    Try
                        Dim set_str As String
                        set_str = " open_dt = " & open_dt.ToSave(eDataBaseTyp.MDB) & _
                                    ",close_dt=" & close_dt.ToSave(eDataBaseTyp.MDB)
                        Dim tmpSTR2 As String
                        tmpSTR2 = " co_code=" & co_code.ToSave

                        ' Updates only this company's row in the master table.
                        DataMaster.oMDB.Run.UpdateCommand(SystemData.Master.CompanyData.TableName,
                                                          set_str, tmpSTR2, SystemData.Master.CompanyData.ConnString)

                        Select Case BusinessData.Master.DataBaseType
                            Case eDataBaseTyp.SQLServer
                                Dim tblNM As String = ""
                                tblNM = SystemData.Master.CompanyData.TableName
                                Dim connSTR As String = BusinessData.Master.ConnString
                                If DataMaster.oSQL.IsTableExist5(tblNM, connSTR) Then
                                    ' The SET list is rebuilt in SQL Server date format for a SQL
                                    ' Server business table. The [system] update below runs only
                                    ' for an MDB business database, in which case this rebuild has
                                    ' not happened and the Access-format list is still used.
                                    set_str = " open_dt = " & open_dt.ToSaveSql & _
                                   ",close_dt=" & close_dt.ToSaveSql
                                    DataMaster.oSQL.Run.UpdateCommand(tblNM, set_str, "", connSTR)
                                End If
                            Case eDataBaseTyp.MySQL

                        End Select


                        If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                            Dim connSTR As String = BusinessData.Master.ConnString
                            If DataMaster.oMDB.IsTableExist("[system]", connSTR) Then
                                ' Unlike save_MDB, this update is limited to this company's row by
                                ' the co_code where clause.
                                DataMaster.oMDB.Run.UpdateCommand("[system]", set_str, tmpSTR2, connSTR)
                            End If
                        End If

                        ' When the edited company is the active one, its code is applied again so
                        ' the new period takes effect, and the status bar is refreshed.
                        If SystemData.Company.Master.CurCode = co_code Then
                            SystemData.Company.Master.SetCurCode(SystemData.Master.z_code, co_code)
                            SystemData.HisabStatusBar.AllREFRESH()
                        End If
                        ' True only when every step above completed; an exception leaves the
                        ' result False.
                        sRETN = True
                    Catch ex As Exception

                    Finally

                    End Try
                End If
            End If
        End If
        Return sRETN
    End Function
    ''' <summary>
    ''' SQL Server counterpart of SaveOpenCloseDt_MDB, with the same role and blank-date checks.
    ''' After the master update it rebuilds the company database's copy of the company table from
    ''' this row, as save_SqlServer does.
    ''' </summary>
    Private Function SaveOpenCloseDt_SqlServer(ByVal co_code As String,
                                     ByVal open_dt As Date,
                                     ByVal close_dt As Date) As Boolean
        Dim sRETN As Boolean = False
        If SystemData.User.Role.IsSysUSR Then
            If SystemData.User.Role.IsSysUsrCoOpen OrElse SystemData.Company.Dialogs.CompanyOpenStatus = eCoOpenSTATUS.NewCreating Then
                Dim oflg As Boolean = open_dt.IsNullDate
                Dim cflg As Boolean = close_dt.IsNullDate
                If oflg OrElse cflg Then
                    If oflg Then
                        MessageBox.Show("Opening Date Blank", myTITLE)
                        SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.OpeningDateBlank
                    ElseIf cflg Then
                        MessageBox.Show("Closing Date Blank", myTITLE)
                        SystemData.Company.Master.SaveTimeErr_v = SystemData.Company.Master.eSaveTimeErr.ClosingDateBlank
                    End If
                Else
                    Try
                        Dim set_str As String
                        set_str = " open_dt = " & open_dt.ToSaveSql & _
                        ",close_dt=" & close_dt.ToSaveSql
                        Dim tmpSTR2 As String
                        tmpSTR2 = " co_code=" & co_code.ToSave

                        DataMaster.oSQL.Run.UpdateCommand(SystemData.Master.CompanyData.TableName,
                                                          set_str, tmpSTR2, DataMaster.oSQL.MasterConnString)

                        'COPY FROM MASTER DB TO CO DB**
                        Dim newDbNM As String = ""
                        newDbNM = SystemData.Company.Server.GetNewServerDatabaseNameForNewCo(co_code)
                        Dim newConnStr As String = DataMaster.oSQL.ConnStringOfAnyBusiness(newDbNM)

                        ' The copy is dropped and recreated from master so that it carries the new
                        ' dates.
                        If DataMaster.oSQL.IsTableExist5(SystemData.Master.CompanyData.TableName, newConnStr) Then
                            DataMaster.oSQL.DDL.RemoveTable(SystemData.Master.CompanyData.TableName, newDbNM, True)
                        End If
                        DataMaster.oSQL.DDL.CreateCopyDbToDb(SystemData.Master.CompanyData.TableName, "master", newDbNM, "", "", tmpSTR2, False, True)


                        If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
                            Dim connSTR As String = BusinessData.Master.ConnString
                            If DataMaster.oMDB.IsTableExist("[system]", connSTR) Then
                                DataMaster.oMDB.Run.UpdateCommand("[system]", set_str, tmpSTR2, connSTR)
                            End If
                        End If

                        If SystemData.Company.Master.CurCode = co_code Then
                            SystemData.Company.Master.SetCurCode(SystemData.Master.z_code, co_code)
                            SystemData.HisabStatusBar.AllREFRESH()
                        End If
                        sRETN = True
                    Catch ex As Exception

                    Finally

                    End Try
                End If
            End If
        End If
        Return sRETN
    End Function

#End Region

    'SAVE OF PWD ------------------------------
    Private Sub setMyPwdSTATUS()
        ' The caption and colour show the protection state. Set is enabled only for an unprotected
        ' company; Edit and Remove are enabled only for a protected one.
        With chkPwdStatus
            If .Checked Then
                .Text = "Password Protected"
                .ForeColor = Color.Red
            Else
                .Text = "No Password Protected"
                .ForeColor = Color.Navy
            End If
        End With

        btnSetPWD.Enabled = Not chkPwdStatus.Checked
        btnEditPWD.Enabled = chkPwdStatus.Checked
        btnRemovePWD.Enabled = chkPwdStatus.Checked
    End Sub
    Private Sub chkPwdStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPwdStatus.CheckedChanged
        setMyPwdSTATUS()
    End Sub
    Private Sub btnSetPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetPWD.Click
        ' The box is checked only when a new password was actually set.
        chkPwdStatus.Checked = SystemData.Company.Pwd.SetNew(OpenCoCode)
    End Sub
    Private Sub btnEditPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditPWD.Click
        ' Changing the password does not alter the protection state, so the checkbox is left
        ' alone.
        SystemData.Company.Pwd.ChangeIt(OpenCoCode)
    End Sub
    Private Sub btnRemovePWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePWD.Click
        ' The box is cleared only when the removal succeeds; a failed removal leaves it checked.
        chkPwdStatus.Checked = Not SystemData.Company.Pwd.RemoveIt(OpenCoCode)
    End Sub

#Region "<<user>>"
    ''' <summary>
    ''' Off by default; btnEditOpenDt1 turns it on, and that button is visible only to system users
    ''' when the form was not opened in edit mode.
    ''' </summary>
    Private IsEditableOpeningDt_v As Boolean = False
    Public Property IsEditableOpeningDt As Boolean
        Get
            Return IsEditableOpeningDt_v
        End Get
        Set(value As Boolean)
            IsEditableOpeningDt_v = value
            ' Applies the lock at once, using the same rule as DE and OnAddEdit.
            dtOpening1.Enabled = oAEM1.editmode And value
        End Set
    End Property

    ''' <summary>
    ''' On leaving the opening date, the closing date is derived from it by GenClosingDt. Except
    ''' while a company is being created, the new period is compared with the business period. A
    ''' mismatch restores the previous opening date, derives the closing date again and shows the
    ''' company, edited and business periods.
    ''' </summary>
    Private Sub dtOpening1_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles dtOpening1.Validating
        ' Comparing with Nothing tests for the default Date value, meaning no date has been
        ' picked.
        If dtOpening1.Value = Nothing Then Exit Sub
        dtClosing1.Value = SystemData.Company.Period.GenClosingDt(dtOpening1.Value).Date

        If dtOpening1.Value = Nothing Then Exit Sub
        ' A company being created has no business period to check against yet.
        If SystemData.Company.Dialogs.CompanyOpenStatus <> eCoOpenSTATUS.NewCreating Then
            If Not SystemData.Company.Period.Business.IsCompareValid(dtOpening1.Value2, dtClosing1.Value2) Then
                Dim pMsg As String = ""
                pMsg = "Company period: " & SystemData.Company.Period.Current & vbCrLf
                pMsg &= "Edited:".PadRight("Company period: ".Length) & Space(6) & SystemData.Company.Period.mkPERIOD(dtOpening1.Value2, dtClosing1.Value2) & vbCrLf & vbCrLf
                pMsg &= "Business period:  " & SystemData.Company.Period.mkPERIOD(SystemData.Company.Period.Business.Open_dt, SystemData.Company.Period.Business.Close_dt)

                ' oldValue holds the opening date as it was before this edit.
                dtOpening1.Value = dtOpening1.oldValue
                dtClosing1.Value = SystemData.Company.Period.GenClosingDt(dtOpening1.Value).Date
                oLIB.Msg.Show("Restore previous period due to mismatched business period." & vbCrLf & vbCrLf & pMsg,
                              "Opening Date Change", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                Exit Sub
            End If
        End If


    End Sub

    ''' <summary>
    ''' The closing date follows the opening date only in edit mode, so loading the bound row
    ''' outside edit mode keeps the stored closing date.
    ''' </summary>
    Private Sub dtOpening1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtOpening1.ValueChanged
        If Not oAEM1.editmode Then Exit Sub
        If dtOpening1.Value = Nothing Then Exit Sub
        dtClosing1.Value = SystemData.Company.Period.GenClosingDt(dtOpening1.Value).Date
        dtClosing1.Refresh()
    End Sub

    ''' <summary>
    ''' Enters edit mode through the Edit button, then unlocks the opening date. Focus moves only if
    ''' edit mode was actually entered.
    ''' </summary>
    Private Sub btnEditOpenDt1_Click(sender As System.Object, e As System.EventArgs) Handles btnEditOpenDt1.Click
        btnEdit.PerformClick()
        Me.IsEditableOpeningDt = True
        If oAEM1.editmode Then dtOpening1.Focus()
    End Sub

#End Region

End Class
End Namespace
