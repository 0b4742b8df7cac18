' Loads, saves and deletes one discharge record for the current row of obs. OnEditSave reads every
' field of the form into SQL parameters and passes them to usp_UpdateDischarge. It then cancels
' the save when the procedure reports failure. OnDel asks for confirmation and deletes the
' "discharge" row whose hID matches the current record. When the patient combo is validated, age,
' address and sex are filled in from CustomerList. Both the save and the delete take their key
' from obs.Current("hID"), and each signals a rejected operation by setting e.Cancel on its
' CancelEventArgs.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.oLIB
Imports HisabSys.eValid
Imports HisabSys.Controls
Imports HisabSys.eColor
Namespace HisabGST
Partial Public Class frmDischarge
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Handles oAEM1.OnEditSave. It makes one parameter per form field, named as
    ''' usp_UpdateDischarge expects, then runs the procedure and reads its outcome back out of the
    ''' same list. Any exception along the way, from reading a control or from the database, lands
    ''' in the catch below.
    ''' </summary>
    Private Sub oAEM1_OnEditSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnEditSave
        Try

            ' The result check after RunStored reads the entries at positions 0 and 2 of this
            ' list. Whatever MkParam3Collection places at the start of the list therefore decides
            ' what that check sees, and the form parameters must stay after it.
            Dim oParam As List(Of SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)

            ' Text fields pass the control text as it stands, so an empty box goes out as an empty
            ' string. This method turns only @Weeks into NULL.
            Dim txtCertificateNo_param As SqlParameter = oSQL.Paramertic.MkParam("@CertificateNo", SqlDbType.NChar, txtCertificateNo.Text, ParameterDirection.Input)
            ' SelectedValue is passed here without ToString, so an empty patient selection is
            ' handed on unchanged. The doctor combo below calls ToString on its SelectedValue,
            ' which throws when no doctor is selected, and the catch then cancels the save.
            Dim cboPatient_param As SqlParameter = oSQL.Paramertic.MkParam("@accID", SqlDbType.Int, cboPatient.SelectedValue, ParameterDirection.Input)
            Dim cboPatient_param1 As SqlParameter = oSQL.Paramertic.MkParam("@PatientName", SqlDbType.NVarChar, cboPatient.Text.ToString, ParameterDirection.Input)
            Dim txtage_param As SqlParameter = oSQL.Paramertic.MkParam("@age", SqlDbType.NVarChar, txtAge.Text, ParameterDirection.Input)
            Dim cboSex_param As SqlParameter = oSQL.Paramertic.MkParam("@sex", SqlDbType.NChar, cboSex.Text.ToString, ParameterDirection.Input)
            Dim TxtAddress_param As SqlParameter = oSQL.Paramertic.MkParam("@Address", SqlDbType.NChar, TxtAddress.Text.ToString, ParameterDirection.Input)

            Dim txtRegNo_param As SqlParameter = oSQL.Paramertic.MkParam("@RegNo", SqlDbType.VarChar, txtRegNo.Text, ParameterDirection.Input)
            Dim txtBedNo_param As SqlParameter = oSQL.Paramertic.MkParam("@BedNo", SqlDbType.VarChar, txtBedNo.Text, ParameterDirection.Input)
            ' The date goes out as its long-date text, not as a DateTime. The time of day is
            ' dropped, and the text is left to be converted back to a date for the Date parameter
            ' when the command runs.
            Dim TxtBoxDt1_param As SqlParameter = oSQL.Paramertic.MkParam("@DateOfAdmission", SqlDbType.Date, TxtBoxDt1.Value.ToLongDateString, ParameterDirection.Input)
            Dim TxtBoxDt2_param As SqlParameter = oSQL.Paramertic.MkParam("@DateOfDischarge", SqlDbType.Date, TxtBoxDt2.Value.ToLongDateString, ParameterDirection.Input)
            Dim cboDr_param As SqlParameter = oSQL.Paramertic.MkParam("@DoctorID", SqlDbType.NChar, cboDr.SelectedValue.ToString, ParameterDirection.Input)
            Dim TxtDiognosis_param As SqlParameter = oSQL.Paramertic.MkParam("@FinalDiagnosis", SqlDbType.NVarChar, TxtDiognosis.Text.ToString, ParameterDirection.Input)

            Dim cboTreatment_param As SqlParameter = oSQL.Paramertic.MkParam("@Treatment", SqlDbType.NVarChar, cboTreatment.Text.ToString, ParameterDirection.Input)
            Dim TxtBoxDt3_param As SqlParameter = oSQL.Paramertic.MkParam("@TreatmentDate", SqlDbType.Date, TxtBoxDt3.Value.ToLongDateString, ParameterDirection.Input)
            Dim TxtOperation_param As SqlParameter = oSQL.Paramertic.MkParam("@Operation", SqlDbType.NVarChar, TxtOperation.Text.ToString, ParameterDirection.Input)
            Dim TxtCourse_param As SqlParameter = oSQL.Paramertic.MkParam("@CourseInHospital", SqlDbType.VarChar, TxtCourse.Text.ToString, ParameterDirection.Input)
            Dim TxtRestFor_param As SqlParameter = oSQL.Paramertic.MkParam("@RestFor", SqlDbType.VarChar, TxtRestFor.Text.ToString, ParameterDirection.Input)
            Dim TxtAdvice_param As SqlParameter = oSQL.Paramertic.MkParam("@Advice", SqlDbType.NVarChar, TxtAdvice.Text.ToString, ParameterDirection.Input)


            ' Ten medicine slots follow, each made of med, dose, adm and days parameters numbered
            ' 1 to 10. A slot the user leaves blank still sends four empty strings, so the
            ' procedure always receives all forty.
            Dim TxtMedi1_param As SqlParameter = oSQL.Paramertic.MkParam("@med1", SqlDbType.VarChar, TxtMedi1.Text.ToString, ParameterDirection.Input)
            Dim TxtDose1_param As SqlParameter = oSQL.Paramertic.MkParam("@dose1", SqlDbType.VarChar, TxtDose1.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi1_param As SqlParameter = oSQL.Paramertic.MkParam("@adm1", SqlDbType.NVarChar, TxtAdmi1.Text.ToString, ParameterDirection.Input)
            Dim TxtDays1_param As SqlParameter = oSQL.Paramertic.MkParam("@days1", SqlDbType.NVarChar, TxtDays1.Text.ToString, ParameterDirection.Input)

            Dim TxtMedi2_param As SqlParameter = oSQL.Paramertic.MkParam("@med2", SqlDbType.NVarChar, TxtMedi2.Text.ToString, ParameterDirection.Input)
            Dim TxtDose2_param As SqlParameter = oSQL.Paramertic.MkParam("@dose2", SqlDbType.NVarChar, TxtDose2.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi2_param As SqlParameter = oSQL.Paramertic.MkParam("@adm2", SqlDbType.NVarChar, TxtAdmi2.Text.ToString, ParameterDirection.Input)
            Dim TxtDays2_param As SqlParameter = oSQL.Paramertic.MkParam("@days2", SqlDbType.VarChar, TxtDays2.Text.ToString, ParameterDirection.Input)


            Dim TxtMedi3_param As SqlParameter = oSQL.Paramertic.MkParam("@med3", SqlDbType.VarChar, TxtMedi3.Text.ToString, ParameterDirection.Input)
            Dim TxtDose3_param As SqlParameter = oSQL.Paramertic.MkParam("@dose3", SqlDbType.VarChar, TxtDose3.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi3_param As SqlParameter = oSQL.Paramertic.MkParam("@adm3", SqlDbType.VarChar, TxtAdmi3.Text.ToString, ParameterDirection.Input)
            Dim TxtDays3_param As SqlParameter = oSQL.Paramertic.MkParam("@days3", SqlDbType.NVarChar, TxtDays3.Text.ToString, ParameterDirection.Input)

            Dim TxtMedi4_param As SqlParameter = oSQL.Paramertic.MkParam("@med4", SqlDbType.NVarChar, TxtMedi4.Text.ToString, ParameterDirection.Input)
            Dim TxtDose4_param As SqlParameter = oSQL.Paramertic.MkParam("@dose4", SqlDbType.NVarChar, TxtDose4.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi4_param As SqlParameter = oSQL.Paramertic.MkParam("@adm4", SqlDbType.NVarChar, TxtAdmi4.Text.ToString, ParameterDirection.Input)
            Dim TxtDays4_param As SqlParameter = oSQL.Paramertic.MkParam("@days4", SqlDbType.VarChar, TxtDays4.Text.ToString, ParameterDirection.Input)

            Dim TxtMedi5_param As SqlParameter = oSQL.Paramertic.MkParam("@med5", SqlDbType.VarChar, TxtMedi5.Text.ToString, ParameterDirection.Input)
            Dim TxtDose5_param As SqlParameter = oSQL.Paramertic.MkParam("@dose5", SqlDbType.NVarChar, TxtDose5.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi5_param As SqlParameter = oSQL.Paramertic.MkParam("@adm5", SqlDbType.NVarChar, TxtAdmi5.Text.ToString, ParameterDirection.Input)
            Dim TxtDays5_param As SqlParameter = oSQL.Paramertic.MkParam("@days5", SqlDbType.NVarChar, TxtDays5.Text.ToString, ParameterDirection.Input)

            Dim TxtMedi6_param As SqlParameter = oSQL.Paramertic.MkParam("@med6", SqlDbType.NVarChar, TxtMedi6.Text.ToString, ParameterDirection.Input)
            Dim TxtDose6_param As SqlParameter = oSQL.Paramertic.MkParam("@dose6", SqlDbType.VarChar, TxtDose6.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi6_param As SqlParameter = oSQL.Paramertic.MkParam("@adm6", SqlDbType.VarChar, TxtAdmi6.Text.ToString, ParameterDirection.Input)
            Dim TxtDays6_param As SqlParameter = oSQL.Paramertic.MkParam("@days6", SqlDbType.NVarChar, TxtDays6.Text.ToString, ParameterDirection.Input)

            Dim TxtMedi7_param As SqlParameter = oSQL.Paramertic.MkParam("@med7", SqlDbType.NVarChar, TxtMedi7.Text.ToString, ParameterDirection.Input)
            Dim TxtDose7_param As SqlParameter = oSQL.Paramertic.MkParam("@dose7", SqlDbType.NVarChar, TxtDose7.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi7_param As SqlParameter = oSQL.Paramertic.MkParam("@adm7", SqlDbType.NVarChar, TxtAdmi7.Text.ToString, ParameterDirection.Input)
            Dim TxtDays7_param As SqlParameter = oSQL.Paramertic.MkParam("@days7", SqlDbType.VarChar, TxtDays7.Text.ToString, ParameterDirection.Input)

            Dim TxtMedi8_param As SqlParameter = oSQL.Paramertic.MkParam("@med8", SqlDbType.VarChar, TxtMedi8.Text.ToString, ParameterDirection.Input)
            Dim TxtDose8_param As SqlParameter = oSQL.Paramertic.MkParam("@dose8", SqlDbType.NVarChar, TxtDose8.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi8_param As SqlParameter = oSQL.Paramertic.MkParam("@adm8", SqlDbType.NVarChar, TxtAdmi8.Text.ToString, ParameterDirection.Input)
            Dim TxtDays8_param As SqlParameter = oSQL.Paramertic.MkParam("@days8", SqlDbType.NVarChar, TxtDays8.Text.ToString, ParameterDirection.Input)
            ' The record's key comes from the current row of obs, not from any control, so the
            ' update always targets the record being shown. It is declared between slots 8 and 9,
            ' and it is added to the list at that same point.
            Dim hID_param As SqlParameter = oSQL.Paramertic.MkParam("@hID", SqlDbType.Int, obs.Current("hID"), ParameterDirection.Input)

            Dim TxtMedi9_param As SqlParameter = oSQL.Paramertic.MkParam("@med9", SqlDbType.NVarChar, TxtMedi9.Text.ToString, ParameterDirection.Input)
            Dim TxtDose9_param As SqlParameter = oSQL.Paramertic.MkParam("@dose9", SqlDbType.NVarChar, TxtDose9.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi9_param As SqlParameter = oSQL.Paramertic.MkParam("@adm9", SqlDbType.NVarChar, TxtAdmi9.Text.ToString, ParameterDirection.Input)
            Dim TxtDays9_param As SqlParameter = oSQL.Paramertic.MkParam("@days9", SqlDbType.VarChar, TxtDays9.Text.ToString, ParameterDirection.Input)

            Dim TxtMedi10_param As SqlParameter = oSQL.Paramertic.MkParam("@med10", SqlDbType.VarChar, TxtMedi10.Text.ToString, ParameterDirection.Input)
            Dim TxtDose10_param As SqlParameter = oSQL.Paramertic.MkParam("@dose10", SqlDbType.NVarChar, TxtDose10.Text.ToString, ParameterDirection.Input)
            Dim TxtAdmi10_param As SqlParameter = oSQL.Paramertic.MkParam("@adm10", SqlDbType.NVarChar, TxtAdmi10.Text.ToString, ParameterDirection.Input)
            Dim TxtDays10_param As SqlParameter = oSQL.Paramertic.MkParam("@days10", SqlDbType.NVarChar, TxtDays10.Text.ToString, ParameterDirection.Input)

            Dim TxtLiqu_param As SqlParameter = oSQL.Paramertic.MkParam("@Liqu", SqlDbType.NVarChar, TxtLiqu.Text.ToString, ParameterDirection.Input)
            Dim cboDiet_param As SqlParameter = oSQL.Paramertic.MkParam("@Diet", SqlDbType.VarChar, cboDiet.Text.ToString, ParameterDirection.Input)

            ' The weeks text goes to an Int parameter as a whole number, or as NULL when it is
            ' empty or not a whole number.
            Dim weeksValue As Integer
            Dim cboWeeks_param As SqlParameter = oSQL.Paramertic.MkParam("@Weeks", SqlDbType.Int, If(Integer.TryParse(cboWeeks.Text, weeksValue), CObj(weeksValue), DBNull.Value), ParameterDirection.Input)
            Dim cboReview_param As SqlParameter = oSQL.Paramertic.MkParam("@Review", SqlDbType.VarChar, cboReview.Text.ToString, ParameterDirection.Input)

            ' The Add calls follow the declaration order above. All parameters come after whatever
            ' MkParam3Collection put in the list, which keeps positions 0 and 2 for the result
            ' check.
            oParam.Add(txtCertificateNo_param)
            oParam.Add(cboPatient_param)
            oParam.Add(cboPatient_param1)
            oParam.Add(txtage_param)
            oParam.Add(cboSex_param)
            oParam.Add(TxtAddress_param)
            oParam.Add(txtRegNo_param)
            oParam.Add(txtBedNo_param)
            oParam.Add(TxtBoxDt1_param)
            oParam.Add(TxtBoxDt2_param)
            oParam.Add(cboDr_param)
            oParam.Add(TxtDiognosis_param)
            oParam.Add(cboTreatment_param)
            oParam.Add(TxtBoxDt3_param)
            oParam.Add(TxtOperation_param)
            oParam.Add(TxtCourse_param)
            oParam.Add(TxtRestFor_param)
            oParam.Add(TxtAdvice_param)
            oParam.Add(TxtMedi1_param)
            oParam.Add(TxtDose1_param)
            oParam.Add(TxtAdmi1_param)
            oParam.Add(TxtDays1_param)
            oParam.Add(TxtMedi2_param)
            oParam.Add(TxtDose2_param)
            oParam.Add(TxtAdmi2_param)
            oParam.Add(TxtDays2_param)
            oParam.Add(TxtMedi3_param)
            oParam.Add(TxtDose3_param)
            oParam.Add(TxtAdmi3_param)
            oParam.Add(TxtDays3_param)
            oParam.Add(TxtMedi4_param)
            oParam.Add(TxtDose4_param)
            oParam.Add(TxtAdmi4_param)
            oParam.Add(TxtDays4_param)
            oParam.Add(TxtMedi5_param)
            oParam.Add(TxtDose5_param)
            oParam.Add(TxtAdmi5_param)
            oParam.Add(TxtDays5_param)
            oParam.Add(TxtMedi6_param)
            oParam.Add(TxtDose6_param)
            oParam.Add(TxtAdmi6_param)
            oParam.Add(TxtDays6_param)
            oParam.Add(TxtMedi7_param)
            oParam.Add(TxtDose7_param)
            oParam.Add(TxtAdmi7_param)
            oParam.Add(TxtDays7_param)
            oParam.Add(TxtMedi8_param)
            oParam.Add(TxtDose8_param)
            oParam.Add(TxtAdmi8_param)
            oParam.Add(TxtDays8_param)
            oParam.Add(hID_param)
            oParam.Add(TxtMedi9_param)
            oParam.Add(TxtDose9_param)
            oParam.Add(TxtAdmi9_param)
            oParam.Add(TxtDays9_param)
            oParam.Add(TxtMedi10_param)
            oParam.Add(TxtDose10_param)
            oParam.Add(TxtAdmi10_param)
            oParam.Add(TxtDays10_param)
            oParam.Add(TxtLiqu_param)
            oParam.Add(cboDiet_param)
            oParam.Add(cboWeeks_param)
            oParam.Add(cboReview_param)


            ' Runs the update against the BussinessOrData connection with every parameter
            ' collected above, including those already in the list.
            oSQL.Paramertic.RunStored("usp_UpdateDischarge", eConnString.BussinessOrData, oParam, -100)

            ' Position 0 is read as a SqlBoolean success flag. When it is False, the value at
            ' position 2 is shown as the message and the edit is cancelled. Any other flag lets
            ' the save stand. If position 0 does not hold a SqlBoolean, the CType throws and the
            ' catch cancels instead.
            If CType(oParam(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(oParam(2).Value.ToString)
                e.Cancel = True
            Else
            End If

        Catch ex As Exception
            ' Failures are reported here, and e.Cancel is set, like the No branch in
            ' OnDel.
            MyError.Show(ex, True)
            e.Cancel = True
        End Try

    End Sub
    ''' <summary>
    ''' Handles oAEM1.OnDel. It deletes only after the user answers Yes. Answering No sets e.Cancel
    ''' so the record stays.
    ''' </summary>
    Private Sub oAEM1_OnDel(sender As Object, e As CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim oMsg As String = ""
            ' The two line breaks put the patient name on its own line, below the question.
            oMsg = vbCrLf & vbCrLf & "Name: " & cboPatient.Text.ToString
            ' The font size and fill colour are set on the shared oLIB.Msg object before Show, so
            ' this box is drawn with them.
            oLIB.Msg.FontSize = 12
            oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ' Button1 is the default button. Only an explicit Yes answer reaches the delete.
            If oLIB.Msg.Show("Want to delete this record ?" & oMsg, "Member.", Msg.eMsgBtns.YesNo, Msg.eMsgIcon.Question, Msg.eMsgBtnDefault.Button1) = eYesNoANS.Yes Then
                Dim tbl As String = "discharge"
                ' The filter is built from the hID of the current obs row, passed as numeric. For
                ' example, with hID 42 the delete matches only the discharge row whose hID is 42.
                Dim oFilter As String = GetExpr("hID", obs.Current("hID"), eDataType.Numeric)
                oSQL.Run.DeleteCommand(tbl, oFilter, eConnString.BussinessOrData)
            Else
                ' Setting Cancel on the No path tells the caller the delete did not happen.
                e.Cancel = True
            End If

            ' Repaints the form after either answer.
            Me.Refresh()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Runs after the patient combo passes validation and copies that patient's details from
    ''' CustomerList into the age, address and sex boxes.
    ''' </summary>
    Private Sub cboPatient_Validated(sender As Object, e As EventArgs) Handles cboPatient.Validated
        ' Nothing is looked up while obs holds no records.
        If obs.Count > 0 Then
            ' tmpMyAccID takes the combo's selection even when _myAccID decides which row is
            ' queried.
            tmpMyAccID = cboPatient.SelectedValue
            ' Empties the rows of the table dt currently refers to, before dt is pointed at the
            ' new query result.
            dt.Clear()
            ' When _myAccID is zero, the lookup uses the patient just selected. Any nonzero
            ' _myAccID takes precedence, so changing the combo then still loads that fixed
            ' account's details.
            If _myAccID = 0 Then
                dt = oSQL.openQuery("SELECT * from CustomerList where hID = " & tmpMyAccID.ToString, eConnString.BussinessOrData, -100)
            Else
                dt = oSQL.openQuery("SELECT * from CustomerList where hID = " & _myAccID.ToString, eConnString.BussinessOrData, -100)
            End If

            ' When no CustomerList row matches, the age, address and sex boxes keep what they
            ' already show.
            If dt.Rows.Count > 0 Then
                ' Int rounds N1 down to a whole number before it is shown. For example, 34.9
                ' becomes "34", and -0.5 becomes "-1".
                txtAge.Text = Int(dt.Rows(0)("N1")).ToString
                TxtAddress.Text = dt.Rows(0)("identifier")
                cboSex.Text = dt.Rows(0)("T3")
            End If
            ' Focus moves to the age box whether or not a row was found, so the user can check or
            ' correct the filled-in values.
            txtAge.Focus()

        End If
    End Sub

End Class
End Namespace
