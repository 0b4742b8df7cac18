' Edits the single settings row of the GSTinfo table. On load, the table is queried into a
' BindingSource, and each text box and the state combo are bound to one of its columns. Save
' inserts a row when none was loaded and otherwise updates the existing one, then re-queries. A
' folder picker fills the export path.
Imports HisabSys

Namespace HisabGST
Public Class frmGstInfo
    Inherits HisabSys.oFormBase
    ''' <summary>
    ''' obs holds the last GSTinfo query. Its Count decides insert or update in btnSave_Click, so it
    ''' must be re-queried after each save.
    ''' </summary>
    Dim obs As New BindingSource
    Private Sub frmGstInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Pressing Escape clicks btnExit, which closes the form.
            Me.CancelButton = btnExit
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM GSTinfo", -100)
            With CboStateCode
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' The combo's display text comes from ListMaster's nm, while its value is hID.
                ' Binding it later through SelectedValue therefore stores hID in Stcd.
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=9 ORDER BY nm", -100)
                ' With no selection, the combo stays blank when no stored Stcd selects an item.
                ' AddData tests for this -1.
                .SelectedIndex = -1
            End With
            TxtGstNo.SetBind(obs, "Gstin", False)
            TxtLoginName.SetBind(obs, "LglNm", False)
            TxtTradeName.SetBind(obs, "TrdNm", False)
            TxtAddr1.SetBind(obs, "Addr1", False)
            TxtAddress2.SetBind(obs, "Addr2", False)
            TxtLocation.SetBind(obs, "Loc", False)
            TxtPIN.SetBind(obs, "Pin", False)
            CboStateCode.SetBind(obs, "Stcd", "SelectedValue", False)
            TxtPhone.SetBind(obs, "Ph", False)
            TxtEmail.SetBind(obs, "Em", False)
            TxtPath.SetBind(obs, "ExportPath", False)

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' A Count of zero means GSTinfo was empty at the last query.
        If obs.Count = 0 Then
            AddData()
        Else
            EditData()
        End If
        ' Re-querying makes Count 1 after the first insert, so the next save updates instead of
        ' inserting a second row.
        obs.DataSource = DataMaster.oSQL.openQuery("SELECT * FROM GSTinfo", -100)
    End Sub

    Private Sub AddData()

        Try


            If TxtPIN.Text.Trim = "" Then
                TxtPIN.Text = 0
            End If
            ' Without a selected state, SelectedValue would be Nothing and its ToString below
            ' would throw. The code defaults it to 19.
            If CboStateCode.SelectedIndex = -1 Then
                CboStateCode.SelectedValue = 19
            End If
            Dim Table As String = "GSTinfo"
            Dim Fields As String = "Gstin,LglNm,TrdNm,Addr1,Addr2,Loc,Pin,Stcd,Ph,Em,ExportPath"
            ' Values must follow the column order in Fields. Pin goes in unquoted through Val, so
            ' "56 001" becomes 56001 and "12ab" becomes 12. The other fields pass through ToSave.
            Dim Values As String = oLIB.Strings.ToSave(TxtGstNo.Text.ToString.Trim) + "," +
                            oLIB.Strings.ToSave(TxtLoginName.Text.Trim) + "," +
                            oLIB.Strings.ToSave(TxtTradeName.Text.Trim) + "," +
                            oLIB.Strings.ToSave(TxtAddr1.Text.Trim) + "," +
                            oLIB.Strings.ToSave(TxtAddress2.Text.Trim) + "," +
                            oLIB.Strings.ToSave(TxtLocation.Text.Trim) + "," +
                            Val(TxtPIN.Text.Trim).ToString() + "," +
                            oLIB.Strings.ToSave(CboStateCode.SelectedValue.ToString) + "," +
                            oLIB.Strings.ToSave(TxtPhone.Text.Trim) + "," +
                            oLIB.Strings.ToSave(TxtEmail.Text.Trim) + "," +
                            oLIB.Strings.ToSave(TxtPath.Text.Trim)

            Try
                ' A failed insert shows its own error and returns -100, so only a stored row says saved.
                If DataMaster.oSQL.Run.InsertCommand(Table, Fields, Values, eConnString.BussinessOrData) > 0 Then MessageBox.Show("Data Saved")
            Catch ex As Exception
                ' An exception from the insert is shown here as its message plus stack trace, not
                ' through ShowError.
                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
            End Try


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub EditData()

        Try

            If obs.Count > 0 Then
                Dim oUpdate As New sUpdateSQL()
                With oUpdate
                    .TABLEc = "GSTinfo"
                    ' Unlike AddData, this applies no PIN or state defaults. An empty PIN still
                    ' becomes 0 through Val. With no state selected, SelectedValue.ToString
                    ' throws, and ShowError reports it. Only Pin is passed as numeric.
                    .SETc = oLIB.GetExpr("Gstin", TxtGstNo.Text.ToString.Trim) +
                        "," + oLIB.GetExpr("LglNm", TxtLoginName.Text.Trim) +
                        "," + oLIB.GetExpr("TrdNm", TxtTradeName.Text.Trim) +
                        "," + oLIB.GetExpr("Addr1", TxtAddr1.Text.Trim) +
                        "," + oLIB.GetExpr("Addr2", TxtAddress2.Text.Trim) +
                    "," + oLIB.GetExpr("Loc", TxtLocation.Text.Trim) +
                    "," + oLIB.GetExpr("Pin", Val(TxtPIN.Text.Trim).ToString(), eDataType.Numeric) +
                    "," + oLIB.GetExpr("Stcd", CboStateCode.SelectedValue.ToString) +
                    "," + oLIB.GetExpr("Ph", TxtPhone.Text.Trim) +
                    "," + oLIB.GetExpr("Em", TxtEmail.Text.Trim) +
                    "," + oLIB.GetExpr("ExportPath", TxtPath.Text.Trim)
                    ' GSTinfo holds one row, which the first save inserts; it is updated whatever its
                    ' stored Gstin, so one saved with an empty Gstin takes the edit too.
                    .WHEREc = ""
                End With
                ' "Data Saved" appears only when the update reports at least one affected row.
                If DataMaster.oSQL.Run.UpdateCommand(oUpdate.GetSql, eConnString.BussinessOrData) > 0 Then MessageBox.Show("Data Saved")

            End If


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try



    End Sub

    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles CButton1.Click
        ChooseFolder()
    End Sub
    Sub ChooseFolder()
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            ' A backslash is appended to the chosen folder before AddBs, and the result goes into
            ' TxtPath, which is bound to ExportPath.
            TxtPath.Text = oLIB.AddBs(FolderBrowserDialog1.SelectedPath.ToString & "\")
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
