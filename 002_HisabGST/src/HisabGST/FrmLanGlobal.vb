' Lets the user view and edit the shared printer settings kept in the LanGlobal table. The DE
' handler loads the table's first row into obsLpt and binds the printer and printer-type combos to
' it. oAEM1 drives the edit mode, and its OnEditSave event writes the bound values back. After a
' successful update, LanGlobal.ReadLanGlobal reloads the settings.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmLanGlobal
    ''' <summary>
    ''' Holds the single settings row: both combos bind to its current item, and OnEditSave reads it
    ''' back to build the SET clause.
    ''' </summary>
    Dim obsLpt As New BindingSource
    Private Sub frmLanGlobal_DE() Handles Me.DE
        Try
            ' Only the first row is read, and the save then updates every row of the table with
            ' the same values.
            Me.obsLpt.DataSource = oMDB.openQuery("SELECT TOP 1 * FROM " & LanGlobal.TableNm, LanGlobal.ConnString, Nothing)


            With cboPrinter
                .DataSource = Reports.Printer.GetPrinterList
                .DisplayMember = "PrinterNm"
                .ValueMember = "PrinterNm"
            End With


            ' SelectedValue stores the printer name, because both DisplayMember and ValueMember
            ' are PrinterNm.
            cboPrinter.SetBind(Me.obsLpt, "lpt_printer", "SelectedValue", False)

            cboPrinterType.SetBind(Me.obsLpt, "PrinterType", "SelectedItem", False)
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmLanGlobal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CancelButton = btnExit

            With oAEM1
                .setTag(btnLptRemover)
                .setNutralMode(Me, Nothing, btnEdit, btnDelete, btnExit)
            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            ' Delete is usable only while oAEM1 is in edit mode.
            Me.btnDelete.Enabled = Me.oAEM1.editmode
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim pChkAllOK As Boolean = False

            tabPgDefaultValue.Show()
            tabGeneralOptions.Show()

            pChkAllOK = True

            ' pChkAllOK is already True here, so this handler never cancels the save.
            e.Cancel = Not pChkAllOK
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            Dim oUS As New sUpdateSQL

            ' A cleared combo (index -1, as after btnLptRemover) saves an empty printer name
            ' instead of keeping the old one.
            If Me.cboPrinter.SelectedIndex = -1 Then
                Me.obsLpt.Current("lpt_printer") = ""
            End If
            ' PrinterType is stored by list position: index 0 becomes DMP80, 1 Laser and 2 Roll.
            ' Any other index leaves the bound value unchanged.
            If Me.cboPrinterType.SelectedIndex = -1 Then
                Me.obsLpt.Current("PrinterType") = ""
            ElseIf Me.cboPrinterType.SelectedIndex = 0 Then
                Me.obsLpt.Current("PrinterType") = "DMP80"
            ElseIf Me.cboPrinterType.SelectedIndex = 1 Then
                Me.obsLpt.Current("PrinterType") = "Laser"
            ElseIf Me.cboPrinterType.SelectedIndex = 2 Then
                Me.obsLpt.Current("PrinterType") = "Roll"
            End If
            oUS.SETc = oMDB.CommaSeparatedList.SetValesUsingBS(Me.obsLpt)

            oUS.TABLEc = LanGlobal.TableNm
            ' 1=1 applies the update to every row, matching the single row read in the DE handler.
            oUS.WHEREc = "1=1"
            ' Zero affected rows is reported as a failed save.
            If (oMDB.Run.UpdateCommand(oUS.GetSql, LanGlobal.ConnString) > 0) Then
                SystemData.HisabStatusBar.SetMsgText("Saved", False)
                LanGlobal.ReadLanGlobal()
            Else
                MessageBox.Show("Save fail")
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnLptRemover_Click(sender As Object, e As EventArgs) Handles btnLptRemover.Click
        Try
            Me.cboPrinter.SelectedIndex = -1
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
