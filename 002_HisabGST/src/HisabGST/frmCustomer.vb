' Shows customer accounts and lets the user add, edit and delete them. RecNavigator1 fills and
' moves obs over acclist rows, limited by its filter to primary level 35 with is_ledger below 2.
' After each move, obs1 is reloaded with that account's accDetails row. oAEM1 raises the add,
' edit, save and delete events. The Before handlers check role rights, reserved IDs and required
' fields, and cancel when a check fails. The save handlers copy a newly picked PDF, then call a
' stored procedure whose status parameters decide whether the save stands.
Imports HisabSys
Imports System.ComponentModel
Imports HisabSAP
Namespace HisabGST
Public Class frmCustomer
    ''' <summary>
    ''' Holds the acclist row under the navigator. Its Current("hID") keys the accDetails load, the
    ''' edit procedure and both deletes.
    ''' </summary>
    Dim obs As New BindingSource
    ''' <summary>
    ''' Holds the accDetails row of the current account. Its DataSource is replaced on every
    ''' navigation rather than filtered.
    ''' </summary>
    Dim obs1 As New BindingSource
    ''' <summary>
    ''' Read only in the Shown handler. A value above 0, set before the form is shown, makes the
    ''' form open on that account.
    ''' </summary>
    Private _myAccID As Int32 = 0
    Public Property myAccID() As Integer
        Get
            Return _myAccID
        End Get
        Set(ByVal Value As Integer)
            _myAccID = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills the three lookup combos before binding them. Combos bound to SelectedValue need their
    ''' items to match the bound ID. Columns from acclist bind to obs and columns from accDetails
    ''' bind to obs1.
    ''' </summary>
    Private Sub frmCustomer_DE() Handles Me.DE
        Try

            With cboRoute
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm")
                ' No item stays picked until a bound record sets one.
                .SelectedIndex = -1
            End With
            With cboState
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm")
                .SelectedIndex = -1
            End With
            With cboUnderGroup
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Offers as parent groups only active ledger accounts (is_ledger above 0) at
                ' primary level 35.
                .DataSource = oSQL.openQuery("SELECT nm,hID FROM acclist WHERE PrimaryLavelID=35 AND is_ledger>0 AND is_inactive = 'False' ORDER BY nm")
                .SelectedIndex = -1
            End With
            txtNM.SetBindTrim(obs, "nm")
            txtProprietor.SetBindTrim(obs, "accAlias")
            TxtAddress.SetBindTrim(obs, "identifier")
            txtGSTN.SetBindTrim(obs, "GSTN")
            dtJournalDt.SetBind(obs, "GSTNDT")

            txtContact.SetBindTrim(obs1, "T1")
            txtCrPeriod.SetBindTrim(obs1, "N1")
            txtCreditAmt.SetBindTrim(obs1, "N2")
            ' The route comes from accDetails.id1 through obs1, while underGroupID and StateCode
            ' come from acclist through obs.
            cboRoute.SetBind(obs1, "id1", "SelectedValue")

            cboUnderGroup.SetBind(obs, "underGroupID", "SelectedValue")

            txtBank.SetBindTrim(obs1, "T2")
            txtVAT.SetBindTrim(obs1, "T3")
            txtDistance.SetBindTrim(obs1, "N3")
            txtRegNo.SetBindTrim(obs1, "T4")
            txtPIN.SetBindTrim(obs1, "T5")
            txtTCS.SetBindTrim(obs1, "T6")
            cboState.SetBind(obs, "StateCode", "SelectedValue")
            txtSecurity.SetBindTrim(obs1, "T7")
            txtEmail.SetBindTrim(obs1, "T8")
            txtCountry.SetBindTrim(obs1, "T9")
            txtContactPerson.SetBindTrim(obs1, "T10")
            TxtTransporter.SetBindTrim(obs1, "T11")
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the mode manager and the navigator once. The Shown handler relies on this being done
    ''' before it runs GotoID.
    ''' </summary>
    Private Sub frmCustomer_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.CancelButton = Me.btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setTag(btnOpenFile)
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With RecNavigator1
                .SetConnString()
                ' btnFind builds its lookup query from this same filter text, so the navigator and
                ' the search always agree on which accounts count as customers.
                .TableParent.Filter = "is_ledger<2 AND PrimaryLavelID = 35"
                .SetPARENT(obs, "acclist", "hID")

            End With

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps obs1 in step with obs. Without this reload, the detail fields would keep showing the
    ''' previous account.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,N1,N2,N3,id1 FROM accDetails WHERE accID = " & obs.Current("hID").ToString, -100)
            Else
                ' WHERE 1 = 0 returns no rows but the same columns, so every obs1 binding still
                ' finds its column and the fields show blank.
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,N1,N2,N3,id1 FROM accDetails WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick a customer by name and moves the navigator to it.
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Dim val As String = ""
            With New ZENVAREX.Dialogs.LookList
                .Title2 = "Customer List"
                .CaptionList = "Name,Address"
                ' The third column, hID, has width 0, so it is hidden while the name and address
                ' show.
                .WidthList = "250,200,0"
                .WindowSize = New System.Drawing.Size(450, 500)
                .HighlighterColor = Color.Plum

            End With
            ' The returned value is converted with CInt and passed to GotoID, so it must be the
            ' row's hID.
            val = ZENVAREX.Dialogs.LookList.Show("select nm,identifier,hID FROM acclist WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY nm", 2, "CUSTOMER")
            ' Nothing leaves the navigator where it was.
            If Not val Is Nothing Then
                With RecNavigator1
                    .GotoID(CInt(val))
                End With
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks an add for users without the AddCustomer right before any field is cleared.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeAdd
        If Not LocalUsrRole.AddCustomer Then
            MessageBox.Show("You are not authorised to add customer")
            e.Cancel = True
        End If
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' A PDF picked in an earlier add or edit is not this record's: the saves copy only a new pick.
            OpenFileDialog1.FileName = "OpenFileDialog1"
            ' A new record starts on fixed route, group and state IDs. If an ID is not in its
            ' combo's list, that combo keeps its current selection.
            If oAEM1.addmode Then
                cboRoute.SelectedValue = 77
                cboUnderGroup.SelectedValue = 35
                cboState.SelectedValue = 19
                ' A new record starts without a GSTN date, so the save sends SQL null unless the
                ' user picks one.
                dtJournalDt.Value = Nothing
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the name and the route. aflg ends False on either failure, and e.Cancel stops
    ''' the save.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim aflg As Boolean = False
            If txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
                aflg = False
                txtNM.Focus()
            Else

                If cboRoute.SelectedIndex = -1 Then
                    oLIB.Msg.Show("Select Route", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
                    aflg = False
                    cboRoute.Focus()
                Else

                    aflg = True
                End If
            End If
            e.Cancel = Not aflg
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when an add is saved. The PDF copy sits outside the Try, so a copy failure is not
    ''' caught by this handler's Catch.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        If txtSecurity.Text <> "" Then
            ' "OpenFileDialog1" is the FileName set in the designer and again at each add or edit. Any
            ' other value means a PDF was picked in this add or edit.
            If OpenFileDialog1.FileName <> "OpenFileDialog1" Then
                Dim filepath As String = HisabSys.SystemData.Master.HisabHome & "Documents\"
                Dim pdfFileName As String = ""
                ' A fresh GUID name keeps stored PDFs from overwriting each other. For example, if
                ' the user picked C:\x\deed.pdf, the box showed deed.pdf; it now holds
                ' "<guid>.pdf", which the file is copied to under HisabHome\Documents and which
                ' @T7 saves.
                pdfFileName = Guid.NewGuid.ToString & ".pdf"
                txtSecurity.Text = pdfFileName
                System.IO.File.Copy(OpenFileDialog1.FileName, filepath & pdfFileName, True)
            End If
        End If
        Try
            ' Copies the primary level of the chosen parent group onto the new account.
            Dim pLID As Integer = CInt(oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString))
            ' The collection starts with status parameters. After the call, item 0 is read as a
            ' success flag and item 2 as the message, so the input parameters are appended after
            ' them.
            Dim param As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
            Dim p0 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString)
            Dim p2 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, cboUnderGroup.SelectedValue.ToString)
            Dim p3 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, pLID.ToString)
            Dim p4 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, txtProprietor.Text.Trim.ToString)
            Dim p5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString)
            Dim p19 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@GSTN", SqlDbType.NVarChar, txtGSTN.Text.Trim.ToString)
            Dim p13 As Object
            ' An empty picker sends SQL null. Otherwise the date goes as its long date string into
            ' a Date parameter.
            If dtJournalDt.IsEmpty Then
                p13 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null)
            Else
                p13 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, dtJournalDt.Value.ToLongDateString)
            End If
            Dim p14 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString)
            ' A customer is saved with is_ledger 0, which keeps it inside the navigator's
            ' is_ledger<2 filter.
            Dim p15 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0)
            Dim p16 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, update_by.ToString)
            Dim p17 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString)
            Dim p18 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, txtBank.Text.Trim.ToString)
            Dim p19a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, txtVAT.Text.Trim.ToString)
            Dim p20 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, txtRegNo.Text.Trim.ToString)
            Dim p21 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString)
            Dim p22 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, txtTCS.Text.Trim.ToString)
            Dim p23 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, txtSecurity.Text.Trim.ToString)
            Dim p24 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, txtEmail.Text.Trim.ToString)
            ' N1 to N3 pass the raw box text as Int parameters, so these boxes are expected to
            ' hold whole numbers.
            Dim p25 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, txtCrPeriod.Text.ToString)
            Dim p26 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, txtCreditAmt.Text.ToString)
            Dim p27 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, txtDistance.Text.ToString)
            Dim p28 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, cboRoute.SelectedValue.ToString)
            param.Add(p0)
            param.Add(p2)
            param.Add(p3)
            param.Add(p4)
            param.Add(p5)
            param.Add(p19)
            param.Add(p13)
            param.Add(p14)
            param.Add(p15)
            param.Add(p16)
            param.Add(p17)
            param.Add(p18)
            param.Add(p19a)
            param.Add(p20)
            param.Add(p21)
            param.Add(p22)
            param.Add(p23)
            param.Add(p24)
            param.Add(p25)
            param.Add(p26)
            param.Add(p27)
            param.Add(p28)
            ' Runs the add procedure. Success or failure is read back from the status parameters,
            ' not from an exception.
            oSQL.Paramertic.RunStored("usp_AddCustomerVendor", param)
            '' Check for success.
            If CType(param(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param(2).Value.ToString)
                ' Cancelling tells oAEM1 the save failed, after the procedure's own message has
                ' been shown.
                e.Cancel = True
            Else
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Accounts with hID up to 100 are reserved and cannot be edited. An empty list also blocks the
    ''' edit.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            If obs.Count > 0 Then
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account edit is not possible")
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("No account")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
        ' This check sits outside the Try and runs even after an earlier cancel, so a user can see
        ' two messages.
        If Not LocalUsrRole.EditCustomer Then
            MessageBox.Show("You are not authorised to edit customer")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the role first and exits at once, so an unauthorised user sees only one message.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel
        If Not LocalUsrRole.DeleteCustomer Then
            MessageBox.Show("You are not authorised to delete customer")
            e.Cancel = True
            Exit Sub
        End If
        Try
            If obs.Count > 0 Then
                ' The reserved-ID check and the journal check both run, so one delete attempt can
                ' show two messages.
                If obs.Current("hID") <= 100 Then
                    MessageBox.Show("This is an reserve account delete not possible")
                    e.Cancel = True

                End If
                ' Counts journal rows that debit this account. Any such row blocks the delete.
                Dim k As Integer = oSQL.Run.GetValue("SELECT COUNT(DrAccID) FROM journal WHERE DrAccID = " & obs.Current("hID").ToString)
                If k > 0 Then
                    oLIB.Msg.Show("Transaction present account delete not possible", Me.Text, Msg.eMsgBtns.OK, Msg.eMsgIcon.StopIcon)
                    e.Cancel = True

                End If

            Else
                MessageBox.Show("No account to delete")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation showing the record's name, with the second button (No) as default. On
    ''' Yes it removes the acclist row and then the accDetails rows with the same accID.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim ks As String = ""
            ks = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
            Msg.FontSize = 12.0
            Msg.FillColor = Color.FromArgb(214, 227, 250)
            If oLIB.Msg.Show("Want to delete this record ?" & ks, "Member.", Msg.eMsgBtns.YESNO, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                Dim kr As String = "acclist"
                ' Builds a numeric match expression on hID for DeleteCommand.
                Dim kv0 As String = oLIB.GetExpr("hID", obs.Current("hID"), eDataType.Numeric)
                oSQL.Run.DeleteCommand(kr, kv0, eConnString.BussinessOrData)
                kr = "accDetails"
                kv0 = oLIB.GetExpr("accID", obs.Current("hID"), eDataType.Numeric)
                oSQL.Run.DeleteCommand(kr, kv0, eConnString.BussinessOrData)
            Else
                ' Answering No cancels, so oAEM1 leaves the record in place.
                e.Cancel = True
            End If
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        If txtSecurity.Text <> "" Then
            Dim filepath As String = HisabSys.SystemData.Master.HisabHome & "Documents\"
            If OpenFileDialog1.FileName <> "OpenFileDialog1" Then
                Dim pdfFileName As String = ""
                pdfFileName = Guid.NewGuid.ToString & ".pdf"
                txtSecurity.Text = pdfFileName
                System.IO.File.Copy(OpenFileDialog1.FileName, filepath & pdfFileName, True)
            End If
        End If
        Try
            Dim pLID As Integer = CInt(oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString))
            Dim param As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection
            ' The edited record is the one under obs, so the navigator must not move between the
            ' start of the edit and the save.
            Dim pID As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"))
            Dim p0 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString)
            Dim p2 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, cboUnderGroup.SelectedValue.ToString)
            Dim p3 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, pLID.ToString)
            Dim p4 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, txtProprietor.Text.Trim.ToString)
            Dim p5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString)
            Dim p19 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@GSTN", SqlDbType.NVarChar, txtGSTN.Text.Trim.ToString)
            Dim p13 As Object
            If dtJournalDt.IsEmpty Then
                p13 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null)
            Else
                p13 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, dtJournalDt.Value.ToLongDateString)
            End If

            Dim p14 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString)
            Dim p15 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0)
            Dim p16 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, update_by.ToString)
            Dim p17 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString)
            Dim p18 As System.Data.SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, txtBank.Text.Trim.ToString)
            Dim p19a As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, txtVAT.Text.Trim.ToString)
            Dim p20 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, txtRegNo.Text.Trim.ToString)
            Dim p21 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString)
            Dim p22 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, txtTCS.Text.Trim.ToString)
            Dim p23 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, txtSecurity.Text.Trim.ToString)
            Dim p24 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, txtEmail.Text.Trim.ToString)
            Dim p25 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, txtCrPeriod.Text.ToString)
            Dim p26 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, txtCreditAmt.Text.ToString)
            Dim p27 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, txtDistance.Text.ToString)
            Dim p28 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, cboRoute.SelectedValue.ToString)
            ' @hID is appended first, right after the status parameters, ahead of the same field
            ' parameters that the add sends.
            param.Add(pID)
            param.Add(p0)
            param.Add(p2)
            param.Add(p3)
            param.Add(p4)
            param.Add(p5)
            param.Add(p19)
            param.Add(p13)
            param.Add(p14)
            param.Add(p15)
            param.Add(p16)
            param.Add(p17)
            param.Add(p18)
            param.Add(p19a)
            param.Add(p20)
            param.Add(p21)
            param.Add(p22)
            param.Add(p23)
            param.Add(p24)
            param.Add(p25)
            param.Add(p26)
            param.Add(p27)
            param.Add(p28)
            ' Runs the update procedure. The status is then read back from the same positions as
            ' in the add save.
            oSQL.Paramertic.RunStored("usp_UpdateCustomerVendor", param)
            '' Check for success.
            If CType(param(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(param(2).Value.ToString)
                e.Cancel = True
            Else
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the list editor so the user can change routes, then reloads the route combo. The form
    ''' is dimmed while the editor is open.
    ''' </summary>
    Private Sub lblRoute_DoubleClick(sender As Object, e As EventArgs) Handles lblRoute.DoubleClick
        Try
            Dim xr As Integer = 0
            ' Saved before the reload because replacing the DataSource resets the selection.
            xr = cboRoute.SelectedValue
            Me.Opacity = 0.1
            Dim frm As New ListMaster
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
            cboRoute.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", -100)
            ' Restores the earlier route only when an account is shown. With no account, the combo
            ' is left blank.
            If obs.Count > 0 Then
                cboRoute.SelectedValue = xr
            Else
                cboRoute.SelectedIndex = -1
            End If
            Me.Opacity = 1.0
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shown runs after Load, so the navigator is ready. The lookup confirms the requested account
    ''' exists, and a missing row leaves the navigator where it was.
    ''' </summary>
    Private Sub frmCustomer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _myAccID > 0 Then
            Dim xr = oSQL.Run.GetValue("SELECT hID FROM acclist where hID =" & _myAccID.ToString)
            If xr IsNot Nothing Then
                With RecNavigator1
                    .GotoID(CInt(xr))
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Previews the customer list report with its group tree hidden.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim o As sCrystalAttribs
        o.SetDefault()
        o.WinTitle = "Customer List"
        o.DisplayGroupTree = False
        o.ShowGroupTreeButton = False
        Reports.Preview("CustomerList.rpt", o, "", Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' On Cancel the box is cleared. An empty box skips the PDF copy in both save handlers. On OK
    ''' the box shows only the file name, while FileName keeps the full path that the save handlers
    ''' copy from.
    ''' </summary>
    Private Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click
        OpenFileDialog1.Title = "Select a PDF file"
        OpenFileDialog1.Filter = "PDF Files|*.pdf"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            txtSecurity.Text = ""
        Else
            Dim fileName As String = ""
            fileName = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            txtSecurity.Text = fileName
        End If
    End Sub

    ''' <summary>
    ''' Opens the PDF viewer on whatever name is in txtSecurity, which is either a stored GUID name
    ''' or a name picked but not yet saved.
    ''' </summary>
    Private Sub Label8_DoubleClick(sender As Object, e As EventArgs) Handles Label8.DoubleClick
        Using asu As New frmPDFview
            asu.myFile = txtSecurity.Text
            asu.ShowDialog()
            asu.Dispose()
        End Using

    End Sub
End Class
End Namespace
