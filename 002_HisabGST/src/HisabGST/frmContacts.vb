' Maintains contact records in a form whose controls are bound to the BindingSource obs, which
' RecNavigator1 fills from the Contacts table keyed by hID. The DE handler loads the state list
' and binds the inputs to obs columns, and Load hooks the navigator and the add/edit manager oAEM1
' to the form. oAEM1 raises the events that carry the add/edit/delete cycle. BeforeAdd and
' BeforeDel check the user's role, OnAddEdit presets a new entry, and BeforeSave demands a name.
' OnAddSave and OnEditSave send the trimmed control values to a stored procedure and cancel when
' it reports failure, while OnDel deletes the current row by hID after a confirmation. Find jumps
' the navigator to a contact picked from a lookup list, and the notes box can hold a PDF file name
' for viewing.
Option Explicit On
Imports HisabSys
Imports HisabSys.AEM

Namespace HisabGST
Public Class frmContacts
    Inherits oFormBase


    Private obs As New BindingSource

    ''' <summary>
    ''' Wires the form to its data. Controls bound here show whichever row obs currently holds, so
    ''' each column name passed must exist in the rows the navigator loads into obs.
    ''' </summary>
    Private Sub frmContacts_DE() Handles Me.DE
        Try


            ' The state list is read from ListMaster rows in group 9. Each item displays nm and
            ' carries hID as its value, and that value is what StateCode is matched against.
            With cboState
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm", -100)
                ' Setting DataSource selects the first item by itself, so the selection is cleared
                ' here. A state then shows only once a bound record or OnAddEdit supplies one.
                .SelectedIndex = -1
            End With

            txtNM.SetBindTrim(obs, "nm", False)
            dtDOB.SetBind(obs, "DOB", False)
            txtEmail.SetBindTrim(obs, "Email", False)
            txtMobile.SetBindTrim(obs, "Mobile", False)
            txtDesignation.SetBindTrim(obs, "Designation", False)
            txtOrganization.SetBindTrim(obs, "organization", False)
            txtEmailOffice.SetBindTrim(obs, "OrgEmail", False)
            txtMobileOffice.SetBindTrim(obs, "OrgMobile", False)
            TxtAddress.SetBindTrim(obs, "OrgAddress1", False)
            txtCity.SetBindTrim(obs, "City", False)
            txtPIN.SetBindTrim(obs, "PIN", False)
            ' Binds SelectedValue rather than text, so StateCode must hold a ListMaster hID from
            ' the list loaded above. A code that is not in the list leaves the box with no match.
            cboState.SetBind(obs, "StateCode", "SelectedValue", False)
            'Distance
            txtDistance.SetBindTrim(obs, "Distance", False)
            txtNotes.SetBindTrim(obs, "Notes", False)
            txtContactSource.SetBindTrim(obs, "ContactSource", False)
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub frmContacts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Escape is routed two ways: to btnExit through CancelButton, and to oAEM1 through
            ' CancelByEsc.
            Me.CancelButton = btnExit

            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With

            With RecNavigator1
                .SetConnString()
                ' Ties the navigator to obs with table Contacts and key hID. GotoID in btnFind and
                ' obs.Current("hID") in the update and delete handlers rely on this key.
                .SetPARENT(obs, "Contacts", "hID")
            End With

            ' The form opens with focus on Add.
            btnAdd.Select()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then

            Else


            End If

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim rID As String = ""

            ZENVAREX.Dialogs.LookList.Title2 = "Contact List"
            ZENVAREX.Dialogs.LookList.CaptionList = "Name,Organization"
            ZENVAREX.Dialogs.LookList.WidthList = "250,340,0"
            ZENVAREX.Dialogs.LookList.WindowSize = New Size(600, 500)
            ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            ' The lookup query returns hID as its third column, and the width list "250,340,0"
            ' gives that column zero width. When the user picks a row, the returned id is handed
            ' to GotoID, which finds the record by the hID key set in Load.
            rID = ZENVAREX.Dialogs.LookList.Show("select nm,organization,hID FROM Contacts ORDER BY nm", _
                                            2, "CONTACTS", Nothing, 3)
            ' When Show returns Nothing, the navigator stays on the current record.
            If Not rID Is Nothing Then
                RecNavigator1.GotoID(rID)
            End If


        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' Adding is blocked before any field changes when the role lacks AddCustomer. Cancelling e
    ''' stops oAEM1 from entering add mode.
    ''' </summary>
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddCustomer = False Then
            MessageBox.Show("You are not authorised to add customer")
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            ' Only a new entry is preset. State hID 19 is preselected and the DOB picker is
            ' emptied, so OnAddSave sends SQL null unless a date is chosen. In edit mode the bound
            ' values stay.
            If oAEM1.addmode = True Then
                cboState.SelectedValue = 19
                dtDOB.Value = Nothing
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim ret As Boolean = False
            ' A name that is empty or made only of spaces is rejected.
            If txtNM.Text.Trim = "" Then
                HisabSys.oLIB.Msg.Show("Name Blank", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                ret = False
                txtNM.Focus()
            Else
                ret = True
            End If
            ' Setting e.Cancel to True stops oAEM1 from going on to the save handlers, and the
            ' user is left in the name box.
            e.Cancel = Not ret
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' The list starts with the entries MkParam3Collection creates. The inputs below are
            ' appended behind them with Add, so the outcome read at index 0 and the message read
            ' at index 2 keep their positions however many inputs are added.
            Dim plist As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim parmN As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmDOB As SqlClient.SqlParameter
            ' An empty picker sends SqlDateTime.Null. Otherwise the chosen date is passed as its
            ' long-date text for the Date parameter.
            If dtDOB.IsEmpty = True Then
                parmDOB = DataMaster.oSQL.Paramertic.MkParam("@DOB", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                parmDOB = DataMaster.oSQL.Paramertic.MkParam("@DOB", SqlDbType.Date, dtDOB.Value.ToLongDateString, ParameterDirection.Input)
            End If
            Dim parmEmail As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Email", SqlDbType.NVarChar, txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmMob As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Mobile", SqlDbType.NVarChar, txtMobile.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmDesg As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Designation", SqlDbType.NVarChar, txtDesignation.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrg As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@organization", SqlDbType.NVarChar, txtOrganization.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrgEmail As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@OrgEmail", SqlDbType.NVarChar, txtEmailOffice.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrgMob As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@OrgMobile", SqlDbType.NVarChar, txtMobileOffice.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrgAdd As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@OrgAddress1", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOCity As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@City", SqlDbType.NVarChar, txtCity.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmPIN As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PIN", SqlDbType.NVarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            ' StateCode is the ListMaster hID picked in cboState. With no state selected,
            ' SelectedValue is Nothing, so ToString throws and the catch reports it and cancels the
            ' save before the procedure runs.
            Dim parmState As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            ' Distance goes to an Int parameter as the trimmed text of txtDistance.
            Dim parmDis As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Distance", SqlDbType.Int, txtDistance.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmNt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Notes", SqlDbType.NVarChar, txtNotes.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmConSou As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ContactSource", SqlDbType.NVarChar, txtContactSource.Text.Trim.ToString, ParameterDirection.Input)
            plist.Add(parmN)
            plist.Add(parmDOB)
            plist.Add(parmEmail)
            plist.Add(parmMob)
            plist.Add(parmDesg)
            plist.Add(parmOrg)
            plist.Add(parmOrgEmail)
            plist.Add(parmOrgMob)
            plist.Add(parmOrgAdd)
            plist.Add(parmOCity)
            plist.Add(parmPIN)
            plist.Add(parmState)
            plist.Add(parmDis)
            plist.Add(parmNt)
            plist.Add(parmConSou)
            ' All fifteen inputs are sent to usp_AddContacts over the business-data connection.
            ' The outcome and message are read back from the same list after the call.
            DataMaster.oSQL.Paramertic.RunStored("usp_AddContacts", eConnString.BussinessOrData, plist, -100)
            ' A False outcome shows the procedure's message and cancels the save, so the entry
            ' stays. Success shows nothing.
            If CType(plist.Item(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(plist.Item(2).Value.ToString())
                e.Cancel = True
            Else
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' The role check runs before the Try block, so a user without DeleteCustomer is refused even
    ''' when no record is loaded.
    ''' </summary>
    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        If LocalUsrRole.DeleteCustomer = False Then
            MessageBox.Show("You are not authorised to delete contact")
            e.Cancel = True
            Exit Sub
        End If
        Try
            ' Count 0 means the navigator holds no contact, so the delete is cancelled with a
            ' message.
            If obs.Count > 0 Then
            Else
                MessageBox.Show("No account to delete")
                e.Cancel = True
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim s As String = ""
            ' The confirmation text adds two line breaks and the current name, so the user can see
            ' which record will go.
            s = vbCrLf & vbCrLf & "Name: " & txtNM.Text.ToString
            With New HisabSys.oLIB.Msg
                .FontSize = 12
                .FillColor = Color.FromArgb(214, 227, 250)
                ' Button2 makes the second button, No, the default, so pressing Enter does not
                ' delete. Any answer other than Yes cancels through e.
                If .Show("Want to delete this record ?" & s, "Member.", HisabSys.oLIB.Msg.eMsgBtns.YesNo, HisabSys.oLIB.Msg.eMsgIcon.Question, HisabSys.oLIB.Msg.eMsgBtnDefault.Button2) = eYesNoANS.Yes Then
                    Dim TblChildName As String = "Contacts"
                    ' The filter is built from the hID of the row obs currently shows, treated as
                    ' numeric. Only that row of Contacts is deleted.
                    Dim where As String = oLIB.GetExpr("hID", obs.Current("hID"), eDataType.Numeric)
                    HisabSys.DataMaster.oSQL.Run.DeleteCommand(TblChildName, where, eConnString.BussinessOrData)
                Else
                    e.Cancel = True
                End If
            End With
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors OnAddSave with the same trimmed inputs and the same outcome check. It runs
    ''' usp_UpdateContacts and adds the current record's hID so the procedure knows which row to
    ''' change.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim plist As List(Of SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim parmN As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@nm", SqlDbType.NVarChar, txtNM.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmDOB As SqlClient.SqlParameter
            If dtDOB.IsEmpty = True Then
                parmDOB = DataMaster.oSQL.Paramertic.MkParam("@DOB", SqlDbType.Date, System.Data.SqlTypes.SqlDateTime.Null, ParameterDirection.Input)
            Else
                parmDOB = DataMaster.oSQL.Paramertic.MkParam("@DOB", SqlDbType.Date, dtDOB.Value.ToLongDateString, ParameterDirection.Input)
            End If

            Dim parmEmail As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Email", SqlDbType.NVarChar, txtEmail.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmMob As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Mobile", SqlDbType.NVarChar, txtMobile.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmDesg As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Designation", SqlDbType.NVarChar, txtDesignation.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrg As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@organization", SqlDbType.NVarChar, txtOrganization.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrgEmail As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@OrgEmail", SqlDbType.NVarChar, txtEmailOffice.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrgMob As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@OrgMobile", SqlDbType.NVarChar, txtMobileOffice.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOrgAdd As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@OrgAddress1", SqlDbType.NVarChar, TxtAddress.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmOCity As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@City", SqlDbType.NVarChar, txtCity.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmPIN As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@PIN", SqlDbType.NVarChar, txtPIN.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmState As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@StateCode", SqlDbType.Int, cboState.SelectedValue.ToString, ParameterDirection.Input)
            Dim parmDis As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Distance", SqlDbType.Int, txtDistance.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmNt As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Notes", SqlDbType.NVarChar, txtNotes.Text.Trim.ToString, ParameterDirection.Input)
            Dim parmConSou As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ContactSource", SqlDbType.NVarChar, txtContactSource.Text.Trim.ToString, ParameterDirection.Input)
            ' obs.Current is the row the navigator shows. Moving the navigator during an edit
            ' would change which hID is updated.
            Dim parh As SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)
            plist.Add(parmN)
            plist.Add(parmDOB)
            plist.Add(parmEmail)
            plist.Add(parmMob)
            plist.Add(parmDesg)
            plist.Add(parmOrg)
            plist.Add(parmOrgEmail)
            plist.Add(parmOrgMob)
            plist.Add(parmOrgAdd)
            plist.Add(parmOCity)
            plist.Add(parmPIN)
            plist.Add(parmState)
            plist.Add(parmDis)
            plist.Add(parmNt)
            plist.Add(parmConSou)
            plist.Add(parh)
            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateContacts", eConnString.BussinessOrData, plist, -100)
            ' As with adding, a False outcome at index 0 shows the message at index 2 and cancels,
            ' keeping the form in edit mode.
            If CType(plist.Item(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(plist.Item(2).Value.ToString())
                e.Cancel = True
            Else
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim ca As HisabSys.sCrystalAttribs = Nothing
        ' SetDefault runs first, so the title and group-tree settings below are applied on top of
        ' the defaults and are not overwritten by them.
        ca.SetDefault()
        ca.WinTitle = "Contact List"
        ca.DisplayGroupTree = False
        ca.ShowGroupTreeButton = False
        ' Previews ContactList.rpt with the attributes set above and no extra selection or
        ' parameters.
        HisabSAP.Reports.Preview("ContactList.rpt", ca, "", Nothing, Nothing)
        Me.Select()
    End Sub

    'Open a PDF file and set it into the textbox
    Private Sub btnOpenFile_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Only PDF files can be picked from this dialog.
        OpenFileDialog1.Title = "Select a PDF file"
        OpenFileDialog1.Filter = "PDF Files|*.pdf"

        If OpenFileDialog1.ShowDialog() <> DialogResult.Cancel Then
            Dim sFileName As String = ""
            ' Only the file name is kept, without its folder, and it is written into txtNotes.
            ' That is the box Label8 later passes to the PDF viewer. Cancelling the dialog clears
            ' the box.
            sFileName = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            txtNotes.Text = sFileName
        Else
            txtNotes.Text = ""
        End If
    End Sub

    'View PDF file
    Private Sub Label8_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Label8.DoubleClick
        ' The viewer is modal and receives the text of txtNotes as its file. Using disposes the
        ' viewer when the block ends.
        Using f As New frmPDFview
            f.myFile = txtNotes.Text
            f.ShowDialog()
            f.Dispose()
        End Using
    End Sub

    Private Sub txtMobile_LostFocus(sender As Object, e As EventArgs) Handles txtMobile.LostFocus
        ' Leaving the mobile box always moves focus to the designation box, regardless of tab
        ' order.
        Me.txtDesignation.Select()
    End Sub
End Class
End Namespace
