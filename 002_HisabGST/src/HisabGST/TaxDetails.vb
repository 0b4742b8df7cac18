' Loads one accDetails row, looked up by the GUID in myHguid, and binds its N1 column to TxtValue
' for editing. btnAdd writes the typed value back, stamped with the editing user and time, then
' closes. myHguid must be set before the form loads.
Imports HisabGST.HisabError
Imports HisabSys
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Strings

Namespace HisabGST
Public Class TaxDetails
    Dim obs As New BindingSource
    Public Property myHguid() As String
    Public Property myNM() As String

    Private Sub TaxDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.CancelButton = btnExit

            txtNM.Text = _myNM

            ' The filter is on accGUID alone, so the binding source holds at most that account's
            ' row.
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT accGUID,N1 FROM accDetails WHERE accGUID = " & ToSave(_myHguid), eConnString.BussinessOrData, -100)

            TxtValue.SetBind(obs, "N1", False)

            TxtValue.Focus()

            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try

            Dim myS As New sUpdateSQL

            myS.TABLEc = "accDetails"
            ' N1 is taken from the textbox text rather than the bound row.
            myS.SETc = oLIB.GetExpr("N1", TxtValue.Text.ToString, eDataType.Numeric) & "," & oLIB.GetExpr("edit_user", update_by, eDataType.Strings) & "," & oLIB.GetExpr("editTime", update_time, eDataType.DateSQL)
            myS.WHEREc = "accGUID=" & ToSave(_myHguid)

            DataMaster.oSQL.Run.UpdateCommand(myS.GetSql, eConnString.BussinessOrData)

            Me.Refresh()

            ' This is reached only if the update succeeded; otherwise the error is shown and the
            ' form stays open.
            Me.Close()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

End Class
End Namespace
