' Runs a Windows Forms maintenance screen for acclist accounts at primary level 38, with extra
' fields for each account kept in accDetails. The DE handler fills three lookup combo boxes and
' binds the account fields to obs and the detail fields to obs1. RecNavigator1 moves obs through
' the filtered acclist rows, and every move reloads obs1 with the matching accDetails row. Add,
' edit and delete pass through oAEM1 events: the Before handlers check user rights, reserved ids
' and required fields. OnAddSave and OnEditSave copy a newly picked PDF into the Documents folder
' and call a stored procedure, while OnDel deletes the acclist and accDetails rows.
Imports System.IO
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.Controls
Imports HisabSys.ZENVAREX.Dialogs
Namespace HisabGST
Public Class frmStudent
    ''' <summary>
    ''' Holds the acclist rows that RecNavigator1 supplies (SetPARENT on acclist keyed by hID). Its
    ''' current row's hID drives the detail query, the edit and delete checks, the update parameters
    ''' and the documents dialog.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' Holds the accDetails row for obs.Current. AfterNavigation replaces its whole DataSource on
    ''' every move, so the contact, route, bank, VAT, distance, reg, PIN, security and email
    ''' controls always show the current account's details.
    ''' </summary>
    Private obs1 As New BindingSource
    ''' <summary>
    ''' A caller sets this through myAccID before the form is shown. The Shown handler acts only on
    ''' values above zero, so the default 0 leaves the navigator on its first position.
    ''' </summary>
    Private _myAccID As Integer = 0

#Region "ON FORM LOAD"
    ''' <summary>
    ''' For each combo, DisplayMember and ValueMember are set before DataSource, so the list shows
    ''' nm and SelectedValue returns hID. SelectedIndex -1 leaves the combo blank until a bound
    ''' record or an add default picks a value.
    ''' </summary>
    Private Sub frmCustomer_DE() Handles MyBase.DE
        Try

            With cboRoute
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Route list is the ListMaster rows in group 2. lblRoute_DoubleClick reloads the
                ' combo with this same query, so both queries must be changed together.
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", -100)
                .SelectedIndex = -1
            End With
            With cboState
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' State list is the ListMaster rows in group 9. The add default of 19 only selects
                ' a row if hID 19 is present in this list.
                .DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm", -100)
                .SelectedIndex = -1
            End With

            With cboUnderGroup
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Group list is the active ledger accounts under primary level 38. The chosen hID
                ' becomes @underGroupID on save and is also used to look up the new account's
                ' PrimaryLavelID.
                .DataSource = oSQL.openQuery("SELECT nm,hID FROM acclist WHERE PrimaryLavelID=38 AND is_ledger>0 AND is_inactive = 'False' ORDER BY nm", -100)
                .SelectedIndex = -1
            End With
            ' Name, alias, address, group and state bind to obs (acclist columns), while the
            ' remaining fields bind to obs1 (accDetails columns). The save handlers read these
            ' same controls' Text or SelectedValue rather than the binding sources.
            txtNM.SetBindTrim(obs, "nm", False)
            txtProprietor.SetBindTrim(obs, "accAlias", False)
            TxtAddress.SetBindTrim(obs, "identifier", False)
            txtContact.SetBindTrim(obs1, "T1", False)
            cboRoute.SetBind(obs1, "id1", "SelectedValue", False)
            cboUnderGroup.SetBind(obs, "underGroupID", "SelectedValue", False)


            txtBank.SetBindTrim(obs1, "T2", False)
            txtVAT.SetBindTrim(obs1, "T3", False)
            txtDistance.SetBindTrim(obs1, "N3", False)
            txtRegNo.SetBindTrim(obs1, "T4", False)
            txtPIN.SetBindTrim(obs1, "T5", False)

            ' StateCode binds to obs, the acclist side, unlike the detail fields around it.
            cboState.SetBind(obs, "StateCode", "SelectedValue", False)
            ' T7 holds a PDF file name. btnOpenFile puts the picked file's name here, and the save
            ' handlers replace it with the GUID name of the copied file.
            txtSecurity.SetBindTrim(obs1, "T7", False)
            txtEmail.SetBindTrim(obs1, "T8", False)

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the add/edit/delete buttons through oAEM1 and points RecNavigator1 at acclist keyed
    ''' by hID, restricted by a filter.
    ''' </summary>
    Private Sub frmCustomer_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try

            Me.CancelButton = btnExit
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
                ' Navigation covers primary level 38 with is_ledger below 2. btnFind builds its
                ' lookup query from this same Filter string, so editing it changes both. New and
                ' edited accounts are saved with is_ledger 0, which passes this filter.
                .TableParent.Filter = "is_ledger<2 AND PrimaryLavelID = 38"
                .SetPARENT(obs, "acclist", "hID")
            End With
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' After every move obs1 is reloaded for the current account's hID. With no current row, the
    ''' WHERE 1 = 0 query still returns the same columns with no rows, so the obs1 bindings keep
    ''' their fields while showing nothing.
    ''' </summary>
    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE accID = " & obs.Current!hID.ToString, -100)
            Else
                obs1.DataSource = oSQL.openQuery("SELECT T1,T2,T3,T4,T5,T6,T7,T8,N1,N2,N3,id1 FROM accDetails WHERE 1 = 0", -100)
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
#End Region
#Region "FIND"
    ''' <summary>
    ''' Shows a pick list over the same filtered acclist rows and moves the navigator to the chosen
    ''' account.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim FKNAME As String = ""
            LookList.Title2 = "Customer List"
            LookList.CaptionList = "Name,Address"
            ' Three widths match the three selected columns nm, identifier and hID. The 0 width
            ' for hID keeps it out of sight, which is why CaptionList names only two columns.
            LookList.WidthList = "250,200,0"
            LookList.WindowSize = New Size(450, 500)
            LookList.HighlighterColor = Color.Plum
            ' FKNAME is Nothing when no row is picked, and then the navigator is not moved.
            FKNAME = LookList.Show("select nm,identifier,hID FROM acclist WHERE " & RecNavigator1.TableParent.Filter & " ORDER BY nm", 2, "CUSTOMER", Nothing, 3)
            If FKNAME IsNot Nothing Then ' returns the ID of Main T
                With RecNavigator1
                    .GotoID(FKNAME)
                End With
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
#End Region
#Region "ON ADD"

    ''' <summary>
    ''' Cancels the add before it starts when the user's role lacks AddCustomer.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddCustomer = False Then
            MessageBox.Show("You are not authorised to add customer")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' In add mode only, the combos are preset to route hID 77, group hID 38 and state hID 19. Each
    ''' preset takes effect only if that hID is in the loaded list; otherwise the combo keeps its
    ''' current selection.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try 'here on add
            If oAEM1.addmode = True Then
                Me.cboRoute.SelectedValue = 77
                Me.cboUnderGroup.SelectedValue = 38
                Me.cboState.SelectedValue = 19

            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: blank (after trim) name, then no route
    ''' selected. That failure shows a message and focuses the control. If an exception is raised
    ''' here, the error is shown and e.Cancel is left as it was.
    ''' </summary>
    Private Sub oAEM1_BeforeSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim NoError As Boolean = False

            If Me.txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                NoError = False
                Me.txtNM.Focus()
            ElseIf Me.cboRoute.SelectedIndex = -1 Then
                oLIB.Msg.Show("Select Route", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                NoError = False
                Me.cboRoute.Focus()
            Else
                NoError = True
            End If
            ' Only the Else branch sets NoError True, so any failed check cancels the save.
            e.Cancel = Not NoError
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''NEED FOR SQL
    Private Sub oAEM1_OnAddSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        ' A copy happens only when the security field is not empty and the dialog's FileName
        ' differs from the literal "OpenFileDialog1", meaning a file was picked since the last
        ' save. The file is copied as a new GUID-named .pdf with overwrite, and the field takes
        ' that name so T7 stores it. FileName is then reset, so the next save does not copy again.
        ' This block sits outside the Try, so its exceptions are not caught by this handler.
        If txtSecurity.Text <> "" Then
            If OpenFileDialog1.FileName <> "OpenFileDialog1" Then
                ' The folder path is built by plain concatenation, so HisabHome has to end with a
                ' path separator for Documents to fall inside it.
                Dim DOC_FOLDER As String = SystemData.Master.HisabHome & "Documents\"
                Dim temp As String = ""
                temp = Guid.NewGuid().ToString + ".pdf"
                txtSecurity.Text = temp
                File.Copy(OpenFileDialog1.FileName, DOC_FOLDER & temp, True)
                OpenFileDialog1.FileName = "OpenFileDialog1"
            End If

        End If


        Try


            Dim PRIMGID As Integer
            ' Reads the selected group's own PrimaryLavelID so the new account inherits it.
            ' Example: a group row with PrimaryLavelID 38 gives the new account 38, which keeps it
            ' inside the navigator's filter.
            PRIMGID = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString)
            Dim VLU As List(Of SqlClient.SqlParameter)
            ' After the call, the outcome is read from VLU(0) and VLU(2). The input parameters
            ' below are appended after whatever this call put in the list, so anything inserted
            ' ahead of those positions would change what is read.
            VLU = oSQL.Paramertic.MkParam3Collection(100)


            Dim PM3 As SqlClient.SqlParameter
            Dim PM2 As SqlClient.SqlParameter
            Dim PM4 As SqlClient.SqlParameter
            Dim PM5 As SqlClient.SqlParameter
            Dim PM6 As SqlClient.SqlParameter

            Dim PM7 As SqlClient.SqlParameter
            Dim PM8 As SqlClient.SqlParameter
            Dim PM9 As SqlClient.SqlParameter
            Dim PM10 As SqlClient.SqlParameter

            Dim PM13 As SqlClient.SqlParameter
            Dim PM14 As SqlClient.SqlParameter
            Dim PM15 As SqlClient.SqlParameter
            Dim PM16 As SqlClient.SqlParameter
            Dim PM17 As SqlClient.SqlParameter
            Dim PM18 As SqlClient.SqlParameter
            Dim PM19 As SqlClient.SqlParameter
            Dim PM20 As SqlClient.SqlParameter
            Dim PM21 As SqlClient.SqlParameter
            Dim PM22 As SqlClient.SqlParameter
            Dim PM23 As SqlClient.SqlParameter
            Dim PM24 As SqlClient.SqlParameter
            Dim PM26 As SqlClient.SqlParameter


            ' Parameter names must match usp_AddCustomerVendor. @GSTN is always sent empty,
            ' @GSTNDT as SQL null, @is_ledger as 0, @T6 empty, and @N1 and @N2 as the fixed values
            ' 365 and 5000, whatever the form shows.
            PM3 = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, Me.txtNM.Text.Trim.ToString, ParameterDirection.Input)
            PM2 = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, Me.cboUnderGroup.SelectedValue.ToString, ParameterDirection.Input)
            PM4 = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, PRIMGID.ToString, ParameterDirection.Input)
            PM5 = oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, Me.txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            PM6 = oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, Me.TxtAddress.Text.Trim.ToString, ParameterDirection.Input)

            PM7 = oSQL.Paramertic.MkParam("@GSTN", SqlDbType.NVarChar, "", ParameterDirection.Input)
            PM8 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            PM9 = oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            PM10 = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)

            ' The add passes the current user as @create_user, while the update handler passes the
            ' same value as @edit_user.
            PM13 = oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            PM14 = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString, ParameterDirection.Input)
            PM15 = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, txtBank.Text.Trim.ToString, ParameterDirection.Input)
            PM16 = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, txtVAT.Text.Trim.ToString, ParameterDirection.Input)
            PM17 = oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, txtRegNo.Text.Trim.ToString, ParameterDirection.Input)
            PM18 = oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            PM19 = oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            PM20 = oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, txtSecurity.Text.Trim.ToString, ParameterDirection.Input)
            PM21 = oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            PM22 = oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, 365, ParameterDirection.Input)
            PM23 = oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, 5000, ParameterDirection.Input)
            ' Distance text is handed over as an Int parameter, so it has to hold a whole number
            ' for the call to go through.
            PM24 = oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, txtDistance.Text.ToString, ParameterDirection.Input)
            PM26 = oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, cboRoute.SelectedValue.ToString, ParameterDirection.Input)


            VLU.Add(PM3)
            VLU.Add(PM2)
            VLU.Add(PM4)
            VLU.Add(PM5)
            VLU.Add(PM6)
            VLU.Add(PM7)
            VLU.Add(PM8)
            VLU.Add(PM9)
            VLU.Add(PM10)

            VLU.Add(PM13)
            VLU.Add(PM14)
            VLU.Add(PM15)
            VLU.Add(PM16)
            VLU.Add(PM17)
            VLU.Add(PM18)
            VLU.Add(PM19)
            VLU.Add(PM20)
            VLU.Add(PM21)
            VLU.Add(PM22)
            VLU.Add(PM23)
            VLU.Add(PM24)
            VLU.Add(PM26)
            ' The procedure runs on the BussinessOrData connection, and its result is read back
            ' from the shared parameter list.
            oSQL.Paramertic.RunStored("usp_AddCustomerVendor", eConnString.BussinessOrData, VLU, -100)

            ' A False status means the procedure refused the add. The text at VLU(2) is shown as
            ' its message and the save is cancelled, as it also is on any exception below.
            If VLU(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(VLU.Item(2).Value.ToString)
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
            e.Cancel = True
        End Try
    End Sub

#End Region
#Region "ON EDIT"

    ''' <summary>
    ''' An edit is refused when obs is empty or the current hID is 100 or less, which the message
    ''' calls a reserved account. For example, hID 100 is blocked and 101 passes. The rights check
    ''' runs after the Try whatever happened inside it, so a reserved account opened by an
    ''' unauthorised user shows both messages.
    ''' </summary>
    Private Sub oAEM1_BeforeEdit(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        Try
            If obs.Count > 0 Then
                If obs.Current!hID <= 100 Then
                    'CANCEL EDIT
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

        If LocalUsrRole.EditCustomer = False Then
            MessageBox.Show("You are not authorised to edit customer")
            e.Cancel = True
        End If
    End Sub
#End Region
#Region "ON DELETE"
    ''' <summary>
    ''' Without DeleteCustomer rights, nothing else is checked. Otherwise the reserved-hID check and
    ''' the journal check both run without stopping at the first, so one attempt can show two
    ''' messages while still cancelling once.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteCustomer = False Then
            MessageBox.Show("You are not authorised to delete customer")
            e.Cancel = True
        Else
            Try
                If obs.Count > 0 Then
                    If obs.Current!hID <= 100 Then
                        MessageBox.Show("This is an reserve account delete not possible")
                        e.Cancel = True
                    End If
                    Dim IsTrans As Integer
                    ' Counts journal rows that use this account as DrAccID. Any count above zero
                    ' blocks the delete.
                    IsTrans = oSQL.Run.GetValue("SELECT COUNT(DrAccID) FROM journal WHERE DrAccID = " & obs.Current!hID.ToString)
                    If IsTrans > 0 Then
                        oLIB.Msg.Show("Transaction present account delete not possible", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                        e.Cancel = True
                    End If
                Else
                    MessageBox.Show("No account to delete")
                    e.Cancel = True
                End If
            Catch ex As Exception
                MyError.Show(ex, True)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, the acclist row is deleted first and then its accDetails rows, as
    ''' two separate commands on the BussinessOrData connection. Answering No cancels the delete.
    ''' </summary>
    Private Sub oAEM1_OnDel(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try

            Dim SS As String = ""

            ' The two line breaks put the name on its own line after a blank line, below the
            ' question.
            SS = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
            oLIB.Msg.FontSize = 12
            ' The double CType only passes the numbers through unchanged, giving a fill colour of
            ' RGB 214, 227, 250.
            oLIB.Msg.FillColor = Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(250, Byte), Integer))

            If oLIB.Msg.Show("Want to delete this record ?" & SS, "Member.", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button1) = eYesNoANS.YES Then

                Dim vitem As String, vName As String
                vitem = "acclist"
                ' Builds the numeric condition on hID for the acclist delete. The accDetails
                ' delete below uses accID with the same value.
                vName = oLIB.GetExpr("hID", obs.Current!hID, eDataType.Numeric)
                oSQL.Run.DeleteCommand(vitem, vName, eConnString.BussinessOrData)
                vitem = "accDetails"
                vName = oLIB.GetExpr("accID", obs.Current!hID, eDataType.Numeric)
                oSQL.Run.DeleteCommand(vitem, vName, eConnString.BussinessOrData)

            Else
                e.Cancel = True
            End If


            ' The form is refreshed whether or not the delete was confirmed.
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
#End Region
#Region "ON EDIT SAVE"
    Private Sub oAEM1_OnEditSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        If txtSecurity.Text <> "" Then
            Dim DOC_FOLDER As String = SystemData.Master.HisabHome & "Documents\"
            If OpenFileDialog1.FileName <> "OpenFileDialog1" Then
                Dim temp As String = ""
                temp = Guid.NewGuid().ToString + ".pdf"
                txtSecurity.Text = temp
                File.Copy(OpenFileDialog1.FileName, DOC_FOLDER & temp, True)
                OpenFileDialog1.FileName = "OpenFileDialog1"
            End If

        End If


        Try


            Dim PRIMGID As Integer
            PRIMGID = oSQL.Run.GetValue("SELECT PrimaryLavelID FROM acclist WHERE hID = " & cboUnderGroup.SelectedValue.ToString)
            Dim VLU As List(Of SqlClient.SqlParameter)
            VLU = oSQL.Paramertic.MkParam3Collection(100)

            Dim PM0 As SqlClient.SqlParameter
            Dim PM3 As SqlClient.SqlParameter
            Dim PM2 As SqlClient.SqlParameter
            Dim PM4 As SqlClient.SqlParameter
            Dim PM5 As SqlClient.SqlParameter
            Dim PM6 As SqlClient.SqlParameter

            Dim PM7 As SqlClient.SqlParameter
            Dim PM8 As SqlClient.SqlParameter
            Dim PM9 As SqlClient.SqlParameter
            Dim PM10 As SqlClient.SqlParameter

            Dim PM13 As SqlClient.SqlParameter
            Dim PM14 As SqlClient.SqlParameter
            Dim PM15 As SqlClient.SqlParameter
            Dim PM16 As SqlClient.SqlParameter
            Dim PM17 As SqlClient.SqlParameter
            Dim PM18 As SqlClient.SqlParameter
            Dim PM19 As SqlClient.SqlParameter
            Dim PM20 As SqlClient.SqlParameter
            Dim PM21 As SqlClient.SqlParameter
            Dim PM22 As SqlClient.SqlParameter
            Dim PM23 As SqlClient.SqlParameter
            Dim PM24 As SqlClient.SqlParameter
            Dim PM26 As SqlClient.SqlParameter

            ' Reads hID from obs.Current, so this needs a current row. BeforeEdit cancels editing
            ' when obs has no rows.
            PM0 = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current!hID, ParameterDirection.Input)

            PM3 = oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, Me.txtNM.Text.Trim.ToString, ParameterDirection.Input)
            PM2 = oSQL.Paramertic.MkParam("@underGroupID", SqlDbType.Int, Me.cboUnderGroup.SelectedValue.ToString, ParameterDirection.Input)
            PM4 = oSQL.Paramertic.MkParam("@PrimaryLavelID", SqlDbType.Int, PRIMGID.ToString, ParameterDirection.Input)
            PM5 = oSQL.Paramertic.MkParam("@accAlias", SqlDbType.NVarChar, Me.txtProprietor.Text.Trim.ToString, ParameterDirection.Input)
            PM6 = oSQL.Paramertic.MkParam("@identifier", SqlDbType.NVarChar, Me.TxtAddress.Text.Trim.ToString, ParameterDirection.Input)

            PM7 = oSQL.Paramertic.MkParam("@GSTN", SqlDbType.NVarChar, "", ParameterDirection.Input)
            PM8 = oSQL.Paramertic.MkParam("@GSTNDT", SqlDbType.Date, SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            PM9 = oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            PM10 = oSQL.Paramertic.MkParam("@is_ledger", SqlDbType.Int, 0, ParameterDirection.Input)

            PM13 = oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString, ParameterDirection.Input)
            PM14 = oSQL.Paramertic.MkParam("@T1", SqlDbType.VarChar, txtContact.Text.Trim.ToString, ParameterDirection.Input)
            PM15 = oSQL.Paramertic.MkParam("@T2", SqlDbType.VarChar, txtBank.Text.Trim.ToString, ParameterDirection.Input)
            PM16 = oSQL.Paramertic.MkParam("@T3", SqlDbType.VarChar, txtVAT.Text.Trim.ToString, ParameterDirection.Input)
            PM17 = oSQL.Paramertic.MkParam("@T4", SqlDbType.VarChar, txtRegNo.Text.Trim.ToString, ParameterDirection.Input)
            PM18 = oSQL.Paramertic.MkParam("@T5", SqlDbType.VarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            PM19 = oSQL.Paramertic.MkParam("@T6", SqlDbType.VarChar, "", ParameterDirection.Input)
            PM20 = oSQL.Paramertic.MkParam("@T7", SqlDbType.VarChar, txtSecurity.Text.Trim.ToString, ParameterDirection.Input)
            PM21 = oSQL.Paramertic.MkParam("@T8", SqlDbType.VarChar, txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            PM22 = oSQL.Paramertic.MkParam("@N1", SqlDbType.Int, 365, ParameterDirection.Input)
            PM23 = oSQL.Paramertic.MkParam("@N2", SqlDbType.Int, 5000, ParameterDirection.Input)
            PM24 = oSQL.Paramertic.MkParam("@N3", SqlDbType.Int, txtDistance.Text.ToString, ParameterDirection.Input)
            PM26 = oSQL.Paramertic.MkParam("@id1", SqlDbType.Int, cboRoute.SelectedValue.ToString, ParameterDirection.Input)


            VLU.Add(PM0)
            VLU.Add(PM3)
            VLU.Add(PM2)
            VLU.Add(PM4)
            VLU.Add(PM5)
            VLU.Add(PM6)
            VLU.Add(PM7)
            VLU.Add(PM8)
            VLU.Add(PM9)
            VLU.Add(PM10)

            VLU.Add(PM13)
            VLU.Add(PM14)
            VLU.Add(PM15)
            VLU.Add(PM16)
            VLU.Add(PM17)
            VLU.Add(PM18)
            VLU.Add(PM19)
            VLU.Add(PM20)
            VLU.Add(PM21)
            VLU.Add(PM22)
            VLU.Add(PM23)
            VLU.Add(PM24)
            VLU.Add(PM26)
            oSQL.Paramertic.RunStored("usp_UpdateCustomerVendor", eConnString.BussinessOrData, VLU, -100)
            ' Same check as on add: a False status shows the message at VLU(2) and cancels the
            ' save.
            If VLU(0).SqlValue = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(VLU.Item(2).Value.ToString)
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
            e.Cancel = True
        End Try
    End Sub

#End Region
#Region "OTHER EVENT"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Opens the ListMaster form modally while this form is dimmed to 0.1 opacity. It then reloads
    ''' the route list so new entries appear and restores the earlier route. Example: route 77
    ''' selected before the dialog is selected again afterwards if it still exists. With no route
    ''' selected, vl becomes 0 from Nothing.
    ''' </summary>
    Private Sub lblRoute_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRoute.DoubleClick
        Try
            Dim vl As Integer = 0


            vl = cboRoute.SelectedValue
            Me.Opacity = 0.1
            Dim Valuationfrm As New ListMaster
            Valuationfrm.ShowDialog()
            Valuationfrm.Dispose()
            Valuationfrm = Nothing
            Me.cboRoute.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", -100)
            ' With no account in obs there is nothing to restore, so the combo is left blank
            ' instead.
            If Me.obs.Count > 0 Then
                Me.cboRoute.SelectedValue = vl
            Else
                Me.cboRoute.SelectedIndex = -1
            End If
            Me.Opacity = 1
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Sets the account the form opens on. It must be set before the form is shown, because Shown
    ''' reads it only once.
    ''' </summary>
    Public Property myAccID() As Integer
        Get
            Return _myAccID
        End Get
        Set(ByVal value As Integer)
            _myAccID = value
        End Set
    End Property
    ''' <summary>
    ''' When myAccID is above zero, the form first confirms that the hID exists in acclist and only
    ''' then moves the navigator to it. A missing id leaves the navigator where it was.
    ''' </summary>
    Private Sub frmCustomer_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If _myAccID > 0 Then
            Dim cell As Object = oSQL.Run.GetValue("SELECT hID FROM acclist where hID =" & _myAccID.ToString)
            If cell IsNot Nothing Then
                With RecNavigator1
                    .GotoID(cell)
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens a preview of CustomerList.rpt titled "Customer List", with the group tree and its
    ''' button hidden.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As System.EventArgs) Handles btnPrint.Click
        Dim M As sCrystalAttribs
        M = Nothing
        M.SetDefault()
        M.WinTitle = "Customer List"
        M.DisplayGroupTree = False
        M.ShowGroupTreeButton = False
        HisabSAP.Reports.Preview("CustomerList.rpt", M, "", Nothing, Nothing)


    End Sub

    ''' <summary>
    ''' Cancel clears the security field. OK puts only the file's name in the field, while
    ''' OpenFileDialog1.FileName keeps the full path that the save handlers copy from. Example:
    ''' picking C:\scan\id.pdf shows id.pdf, and saving copies the file to
    ''' Documents\&lt;guid&gt;.pdf and stores that name.
    ''' </summary>
    Private Sub btnOpenFile_Click(sender As Object, e As System.EventArgs) Handles btnOpenFile.Click
        OpenFileDialog1.Title = "Select a PDF file"
        OpenFileDialog1.Filter = "PDF Files|*.pdf"
        Dim DialogResult As DialogResult = OpenFileDialog1.ShowDialog()
        If DialogResult = DialogResult.Cancel Then
            txtSecurity.Text = ""
        Else
            Dim SelectedFileName As String = ""
            SelectedFileName = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            txtSecurity.Text = SelectedFileName

        End If
    End Sub

    ''' <summary>
    ''' Opens the PDF viewer with whatever name the security field holds, either a stored GUID name
    ''' or a just-picked file name.
    ''' </summary>
    Private Sub Label8_DoubleClick(sender As Object, e As System.EventArgs) Handles Label8.DoubleClick
        Using myfrm As New frmPDFview
            myfrm.myFile = txtSecurity.Text
            myfrm.ShowDialog()
            myfrm.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the documents form modally for the current acclist row, keyed by hID with myRef_GUID
    ''' "-". Afterwards the navigator is moved back to the same hID. Errors here go to
    ''' HisabError.clsCommon.ShowError rather than MyError.Show.
    ''' </summary>
    Private Sub cmdDocuments_Click(sender As Object, e As System.EventArgs) Handles cmdDocuments.Click
        Try
            If obs.Count > 0 Then
                ' G keeps the hID from before the dialog so GotoID can return to this account once
                ' the dialog closes.
                Dim G As Integer = obs.Current!hID
                Me.Opacity = 0.1
                Dim Valuationfrm As New frmDocuments
                Valuationfrm.myRef_Table = "acclist"
                Valuationfrm.myRef_HID = obs.Current!hID
                Valuationfrm.myRef_GUID = "-"
                Valuationfrm.myRef_Field = "hID"
                Valuationfrm.ShowDialog()
                Valuationfrm.Dispose()

                Me.Opacity = 1
                With RecNavigator1
                    .GotoID(G)
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
