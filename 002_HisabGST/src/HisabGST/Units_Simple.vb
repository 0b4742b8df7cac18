' Maintains units that are not compound (IsCompound null or 0), showing them in a list sorted by
' symbol and letting the oAEM1 controller drive add, edit and delete. One BindingSource feeds the
' list box and the name and symbol text boxes. BeforeSave validates the fields, OnAddSave and
' OnEditSave call stored procedures, and OnDel confirms before deleting by hID and reloading
' through RefreshList. Each handler reports failure or refusal by setting e.Cancel.
Imports System.Windows.Forms
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.Controls
Imports HisabGST.HisabError
Imports System.Data.SqlClient
Imports System.ComponentModel
Namespace HisabGST
Public Class Units_Simple
    ''' <summary>
    ''' Shared by the list box, both text boxes and the edit and delete handlers, which read hID
    ''' from its current row, so the list selection decides which unit is edited or deleted.
    ''' </summary>
    Dim obs As BindingSource = New BindingSource
    Private tmpID As Integer
    Private Sub Units_Simple_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.CancelButton = btnExit



            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(ListBox1)
            End With

            Dim tsBusy As New ToolStripStatusLabel
            ' This query must match the one in RefreshList so that a reload shows the same set of
            ' units in the same order.
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM Units WHERE IsCompound IS NULL OR IsCompound = 0 ORDER BY UnitSymbol")
            If obs.Count > 0 Then : obs.MoveFirst()
            End If

            ' Because these text boxes are bound to obs, picking an item in the list moves Current
            ' and refills both boxes.
            txtNM.SetBindTrim(obs, "UnitName")
            txtSymbol.SetBindTrim(obs, "UnitSymbol")

            With ListBox1
                .DataSource = obs
                .DisplayMember = "UnitSymbol"
            End With

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            If oAEM1.addmode = True Then

            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then

            End If
            ' Focus moves to the symbol box in both add and edit mode.
            txtSymbol.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim tmpValid As Boolean = False

            ' The checks run in order, so only the first blank field is reported and focused, and
            ' e.Cancel stays true on either message path.
            If txtNM.Text.Trim = "" Then
                oLIB.Msg.Show("Name Blank", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                tmpValid = False
                txtNM.Focus()
            ElseIf txtSymbol.Text.ToString = "" Then
                oLIB.Msg.Show("'Symbol Blank", Me.Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                tmpValid = False
                txtSymbol.Focus()
            Else
                tmpValid = True

            End If
            e.Cancel = Not tmpValid
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave
        Try

            ' The prebuilt collection is later read at index 0 as a SqlBoolean success flag and at
            ' index 2 as a message, so those entries must sit at indexes 0 and 2, ahead of the
            ' four inputs added below.
            Dim pc As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection

            Dim pName As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitName", SqlDbType.NVarChar, txtNM.Text.Trim.ToString)
            Dim pSymbol As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitSymbol", SqlDbType.NVarChar, txtSymbol.Text.Trim.ToString)
            ' Every unit saved from this form gets the type "Inventory".
            Dim pType As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitType", SqlDbType.NVarChar, "Inventory")
            Dim pCreate_user As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@create_user", SqlDbType.Int, oLIB.update_by.ToString)
            pc.Add(pName)
            pc.Add(pSymbol)
            pc.Add(pType)
            pc.Add(pCreate_user)

            DataMaster.oSQL.Paramertic.RunStored("usp_AddSimpleUnit", eConnString.Bussiness, pc)

            ' Comparing a Null SqlBoolean with False gives Null, which the If treats as not true,
            ' so only an explicit False shows the message and cancels.
            Dim tmpSuccess As SqlTypes.SqlBoolean = pc(0).SqlValue
            If tmpSuccess = False Then
                MessageBox.Show(pc(2).Value.ToString())
                e.Cancel = True
            Else

            End If

        Catch ex As Exception
            clsCommon.ShowError(ex)
            ' Any exception also cancels, so a failed call is never reported as a saved add.
            e.Cancel = True
        End Try
    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeEdit

    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeDel

    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            Dim pc As List(Of SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection
            ' The hID comes from the row currently selected in the list, not from the text boxes.
            Dim pID As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"))
            Dim pName As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitName", SqlDbType.NVarChar, txtNM.Text.Trim.ToString)
            Dim pSymbol As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitSymbol", SqlDbType.NVarChar, txtSymbol.Text.Trim.ToString)
            Dim pType As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@UnitType", SqlDbType.NVarChar, "Inventory")
            Dim pedit_user As SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@edit_user", SqlDbType.Int, oLIB.update_by.ToString)
            pc.Add(pID)
            pc.Add(pName)
            pc.Add(pSymbol)
            pc.Add(pType)
            pc.Add(pedit_user)

            DataMaster.oSQL.Paramertic.RunStored("usp_UpdateSimpleUnit", eConnString.Bussiness, pc)

            ' This uses the same flag-and-message convention as the add handler: index 0 decides
            ' success and index 2 holds the text shown on failure.
            Dim tmpSuccess As SqlTypes.SqlBoolean = pc(0).SqlValue
            If tmpSuccess = False Then
                MessageBox.Show(pc(2).Value.ToString())
                e.Cancel = True
            Else

            End If


        Catch ex As Exception
            clsCommon.ShowError(ex)
            e.Cancel = True
        End Try
    End Sub

    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim tmpExtMsg As String = ""

            Dim tmpDecide As eYesNoANS
            tmpExtMsg = vbCrLf + vbCrLf + "Name: " + txtNM.Text.ToString
            ' These style settings are applied to the shared oLIB.Msg before the prompt and are
            ' not reset afterwards.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            tmpDecide = HisabSys.oLIB.Msg.Show("Want to delete this record ?" & tmpExtMsg, "Units", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2)
            If tmpDecide = eYesNoANS.Yes Then
                ' The id is captured from the current row before the delete, because the reload
                ' below changes which row is current.
                tmpID = obs.Current("hID")
                DataMaster.oSQL.Run.DeleteCommand("Units", oLIB.GetExpr("hID", tmpID))
            Else
                ' Answering No cancels and leaves before the reload, so the list and the selection
                ' stay as they were.
                e.Cancel = True
                Exit Sub
            End If
            ' This runs only after a Yes, reloading the list and moving the selection
            ' to the last unit. tmpID is reset to 0 here.
            tmpID = Nothing
            RefreshList()
            obs.MoveLast()
            Me.Refresh()

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Close current Form
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Errors are shown rather than rethrown, so OnDel still runs MoveLast and Refresh even if the
    ''' reload fails.
    ''' </summary>
    Private Sub RefreshList()
        Try
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM Units WHERE IsCompound IS NULL OR IsCompound = 0 ORDER BY UnitSymbol")

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
