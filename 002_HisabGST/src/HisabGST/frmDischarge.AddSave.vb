' Runs the discharge form's add cycle and keeps its doctor list current. When add mode starts, the
' patient choice is cleared and focused. When the add is saved, a certificate number is filled in
' if it is blank, each form field becomes a named SQL parameter, and the set goes through the
' usp_AddDischarge procedure. The outcome flag and message that come back decide whether the save
' is cancelled. Double-clicking the doctor label opens the ListMaster dialog and then reloads the
' doctor combo, whose selected value later feeds @DoctorID.
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class frmDischarge
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Fires when oAEM1 saves a new record. Clearing e.Cancel is the only signal of success, and
    ''' any refusal or error sets it to True.
    ''' </summary>
    Private Sub oAEM1_OnAddSave(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddSave

        ' A number is generated only when the box is blank. A number the user typed is sent
        ' unchanged.
        If txtCertificateNo.Text = "" Then

            ' Takes the certificate number of the most recently inserted row (highest hID) and
            ' adds one. If the last row holds 57, this one gets 58. Int drops any fraction before
            ' the addition.
            ' With no rows yet, counting starts from 0.
            Dim _lastNo As Object = oSQL.Run.GetValue("SELECT TOP 1 CertificateNo FROM discharge ORDER BY hID DESC")
            If _lastNo Is Nothing OrElse IsDBNull(_lastNo) Then _lastNo = 0
            txtCertificateNo.Text = Int(_lastNo) + 1

        End If

        Try
            ' The list starts from oSQL.Paramertic's collection builder. After the procedure runs,
            ' the first entry is read as a success flag and the third as message text, so the
            ' inputs appended below are not the entries inspected.
            Dim _Params As List(Of SqlClient.SqlParameter) = oSQL.Paramertic.MkParam3Collection(100)
            Dim _CertificateNo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CertificateNo", SqlDbType.NChar, txtCertificateNo.Text, ParameterDirection.Input)
            ' @accID takes the patient combo's SelectedValue, the bound key. @PatientName below
            ' takes its displayed Text, so both the link and the name as shown are sent.
            Dim _accID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@accID", SqlDbType.Int, cboPatient.SelectedValue, ParameterDirection.Input)


            Dim _PatientName As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@PatientName", SqlDbType.NVarChar, cboPatient.Text.ToString, ParameterDirection.Input)

            Dim _age As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@age", SqlDbType.NVarChar, txtAge.Text, ParameterDirection.Input)

            Dim _sex As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@sex", SqlDbType.NChar, cboSex.Text.ToString, ParameterDirection.Input)
            Dim _Address As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Address", SqlDbType.NChar, TxtAddress.Text.ToString, ParameterDirection.Input)

            Dim _RegNo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RegNo", SqlDbType.VarChar, txtRegNo.Text, ParameterDirection.Input)

            Dim _BedNo As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@BedNo", SqlDbType.VarChar, txtBedNo.Text, ParameterDirection.Input)
            ' The picker dates are passed as long date text, so only the calendar day of
            ' admission, discharge and treatment reaches the procedure and the time of day is
            ' dropped.
            Dim _DateOfAdmission As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DateOfAdmission", SqlDbType.Date, TxtBoxDt1.Value.ToLongDateString, ParameterDirection.Input)
            Dim _DateOfDischarge As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DateOfDischarge", SqlDbType.Date, TxtBoxDt2.Value.ToLongDateString, ParameterDirection.Input)
            ' With no doctor selected, SelectedValue is Nothing and ToString raises. The Catch
            ' below then shows the error and cancels the save.
            Dim _DoctorID As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@DoctorID", SqlDbType.NChar, cboDr.SelectedValue.ToString, ParameterDirection.Input)

            Dim _FinalDiagnosis As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@FinalDiagnosis", SqlDbType.NVarChar, TxtDiognosis.Text.ToString, ParameterDirection.Input)

            Dim _Treatment As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Treatment", SqlDbType.NVarChar, cboTreatment.Text.ToString, ParameterDirection.Input)
            Dim _TreatmentDate As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@TreatmentDate", SqlDbType.Date, TxtBoxDt3.Value.ToLongDateString, ParameterDirection.Input)
            Dim _Operation As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Operation", SqlDbType.NVarChar, TxtOperation.Text.ToString, ParameterDirection.Input)
            Dim _CourseInHospital As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@CourseInHospital", SqlDbType.VarChar, TxtCourse.Text.ToString, ParameterDirection.Input)
            Dim _RestFor As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@RestFor", SqlDbType.VarChar, TxtRestFor.Text.ToString, ParameterDirection.Input)
            Dim _Advice As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Advice", SqlDbType.NVarChar, TxtAdvice.Text.ToString, ParameterDirection.Input)

            ' Ten medicine rows follow. Each row has four boxes, medicine, dose, administration
            ' and days, mapped in that order to @medN, @doseN, @admN and @daysN. Empty boxes pass
            ' empty text, and days stays text rather than a number.
            Dim _med1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med1", SqlDbType.VarChar, TxtMedi1.Text.ToString, ParameterDirection.Input)
            Dim _dose1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose1", SqlDbType.VarChar, TxtDose1.Text.ToString, ParameterDirection.Input)
            Dim _adm1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm1", SqlDbType.NVarChar, TxtAdmi1.Text.ToString, ParameterDirection.Input)
            Dim _days1 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days1", SqlDbType.NVarChar, TxtDays1.Text.ToString, ParameterDirection.Input)

            Dim _med2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med2", SqlDbType.NVarChar, TxtMedi2.Text.ToString, ParameterDirection.Input)
            Dim _dose2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose2", SqlDbType.NVarChar, TxtDose2.Text.ToString, ParameterDirection.Input)
            Dim _adm2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm2", SqlDbType.NVarChar, TxtAdmi2.Text.ToString, ParameterDirection.Input)
            Dim _days2 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days2", SqlDbType.VarChar, TxtDays2.Text.ToString, ParameterDirection.Input)

            Dim _med3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med3", SqlDbType.VarChar, TxtMedi3.Text.ToString, ParameterDirection.Input)
            Dim _dose3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose3", SqlDbType.VarChar, TxtDose3.Text.ToString, ParameterDirection.Input)
            Dim _adm3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm3", SqlDbType.VarChar, TxtAdmi3.Text.ToString, ParameterDirection.Input)
            Dim _days3 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days3", SqlDbType.NVarChar, TxtDays3.Text.ToString, ParameterDirection.Input)

            Dim _med4 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med4", SqlDbType.NVarChar, TxtMedi4.Text.ToString, ParameterDirection.Input)
            Dim _dose4 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose4", SqlDbType.NVarChar, TxtDose4.Text.ToString, ParameterDirection.Input)
            Dim _adm4 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm4", SqlDbType.NVarChar, TxtAdmi4.Text.ToString, ParameterDirection.Input)
            Dim _days4 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days4", SqlDbType.VarChar, TxtDays4.Text.ToString, ParameterDirection.Input)

            Dim _med5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med5", SqlDbType.VarChar, TxtMedi5.Text.ToString, ParameterDirection.Input)
            Dim _dose5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose5", SqlDbType.NVarChar, TxtDose5.Text.ToString, ParameterDirection.Input)
            Dim _adm5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm5", SqlDbType.NVarChar, TxtAdmi5.Text.ToString, ParameterDirection.Input)
            Dim _days5 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days5", SqlDbType.NVarChar, TxtDays5.Text.ToString, ParameterDirection.Input)

            Dim _med6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med6", SqlDbType.NVarChar, TxtMedi6.Text.ToString, ParameterDirection.Input)
            Dim _dose6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose6", SqlDbType.VarChar, TxtDose6.Text.ToString, ParameterDirection.Input)
            Dim _adm6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm6", SqlDbType.VarChar, TxtAdmi6.Text.ToString, ParameterDirection.Input)
            Dim _days6 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days6", SqlDbType.NVarChar, TxtDays6.Text.ToString, ParameterDirection.Input)

            Dim _med7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med7", SqlDbType.NVarChar, TxtMedi7.Text.ToString, ParameterDirection.Input)
            Dim _dose7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose7", SqlDbType.NVarChar, TxtDose7.Text.ToString, ParameterDirection.Input)
            Dim _adm7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm7", SqlDbType.NVarChar, TxtAdmi7.Text.ToString, ParameterDirection.Input)
            Dim _days7 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days7", SqlDbType.VarChar, TxtDays7.Text.ToString, ParameterDirection.Input)

            Dim _med8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med8", SqlDbType.VarChar, TxtMedi8.Text.ToString, ParameterDirection.Input)
            Dim _dose8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose8", SqlDbType.NVarChar, TxtDose8.Text.ToString, ParameterDirection.Input)
            Dim _adm8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm8", SqlDbType.NVarChar, TxtAdmi8.Text.ToString, ParameterDirection.Input)
            Dim _days8 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days8", SqlDbType.NVarChar, TxtDays8.Text.ToString, ParameterDirection.Input)

            Dim _med9 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med9", SqlDbType.NVarChar, TxtMedi9.Text.ToString, ParameterDirection.Input)
            Dim _dose9 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose9", SqlDbType.NVarChar, TxtDose9.Text.ToString, ParameterDirection.Input)
            Dim _adm9 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm9", SqlDbType.NVarChar, TxtAdmi9.Text.ToString, ParameterDirection.Input)
            Dim _days9 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days9", SqlDbType.VarChar, TxtDays9.Text.ToString, ParameterDirection.Input)

            Dim _med10 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@med10", SqlDbType.VarChar, TxtMedi10.Text.ToString, ParameterDirection.Input)
            Dim _dose10 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@dose10", SqlDbType.NVarChar, TxtDose10.Text.ToString, ParameterDirection.Input)
            Dim _adm10 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@adm10", SqlDbType.NVarChar, TxtAdmi10.Text.ToString, ParameterDirection.Input)
            Dim _days10 As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@days10", SqlDbType.NVarChar, TxtDays10.Text.ToString, ParameterDirection.Input)

            ' Liquid and diet are read as text, and diet comes from the combo's Text rather than a
            ' selected key.
            Dim _Liqu As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Liqu", SqlDbType.NVarChar, TxtLiqu.Text.ToString, ParameterDirection.Input)
            Dim _Diet As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Diet", SqlDbType.VarChar, cboDiet.Text.ToString, ParameterDirection.Input)

            ' @Weeks is an Int built from the combo's text as a whole number, or NULL when the text
            ' is empty or not a whole number.
            Dim weeksValue As Integer
            Dim _Weeks As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Weeks", SqlDbType.Int, If(Integer.TryParse(cboWeeks.Text, weeksValue), CObj(weeksValue), DBNull.Value), ParameterDirection.Input)
            ' Unlike @Weeks, @Review is passed as the combo's raw text with no number check.
            Dim _Review As SqlClient.SqlParameter = oSQL.Paramertic.MkParam("@Review", SqlDbType.VarChar, cboReview.Text.ToString, ParameterDirection.Input)


            ' Each parameter built above is appended to the collection here. A parameter that is
            ' built but not added would never reach the procedure.
            _Params.Add(_CertificateNo)
            _Params.Add(_accID)
            _Params.Add(_PatientName)
            _Params.Add(_age)
            _Params.Add(_sex)
            _Params.Add(_Address)
            _Params.Add(_RegNo)
            _Params.Add(_BedNo)
            _Params.Add(_DateOfAdmission)
            _Params.Add(_DateOfDischarge)
            _Params.Add(_DoctorID)
            _Params.Add(_FinalDiagnosis)
            _Params.Add(_Treatment)
            _Params.Add(_TreatmentDate)
            _Params.Add(_Operation)
            _Params.Add(_CourseInHospital)
            _Params.Add(_RestFor)
            _Params.Add(_Advice)
            _Params.Add(_med1)
            _Params.Add(_dose1)
            _Params.Add(_adm1)
            _Params.Add(_days1)
            _Params.Add(_med2)
            _Params.Add(_dose2)
            _Params.Add(_adm2)
            _Params.Add(_days2)
            _Params.Add(_med3)
            _Params.Add(_dose3)
            _Params.Add(_adm3)
            _Params.Add(_days3)
            _Params.Add(_med4)
            _Params.Add(_dose4)
            _Params.Add(_adm4)
            _Params.Add(_days4)
            _Params.Add(_med5)
            _Params.Add(_dose5)
            _Params.Add(_adm5)
            _Params.Add(_days5)
            _Params.Add(_med6)
            _Params.Add(_dose6)
            _Params.Add(_adm6)
            _Params.Add(_days6)
            _Params.Add(_med7)
            _Params.Add(_dose7)
            _Params.Add(_adm7)
            _Params.Add(_days7)
            _Params.Add(_med8)
            _Params.Add(_dose8)
            _Params.Add(_adm8)
            _Params.Add(_days8)
            _Params.Add(_med9)
            _Params.Add(_dose9)
            _Params.Add(_adm9)
            _Params.Add(_days9)
            _Params.Add(_med10)
            _Params.Add(_dose10)
            _Params.Add(_adm10)
            _Params.Add(_days10)
            _Params.Add(_Liqu)
            _Params.Add(_Diet)
            _Params.Add(_Weeks)
            _Params.Add(_Review)


            ' Runs the procedure on the business data connection with the full list. The outcome
            ' is read afterwards from the collection's entries, not from anything this call
            ' returns here.
            oSQL.Paramertic.RunStored("usp_AddDischarge", eConnString.BussinessOrData, _Params, -100)
            ' A false flag means the procedure refused the add. Its message is shown and e.Cancel
            ' is set so the raiser treats the save as not done, while any other flag value lets
            ' the save stand.
            If CType(_Params(0).SqlValue, SqlTypes.SqlBoolean) = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(_Params(2).Value.ToString)
                e.Cancel = True
            Else

            End If
        Catch ex As Exception
            ' Any failure, from building a parameter through running the procedure, is reported
            ' here rather than left to reach the caller, and the save is cancelled.
            MyError.Show(ex, True)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' On entering add mode, the patient combo is emptied with SelectedIndex -1 and given focus, so
    ''' a new record does not start with the previous patient. In edit mode nothing changes and e is
    ''' never cancelled.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As CancelEventArgs) Handles oAEM1.OnAddEdit
        If oAEM1.addmode = True Then
            cboPatient.SelectedIndex = -1
            cboPatient.Select()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Lets the user maintain list entries from the discharge form and see them in the doctor combo
    ''' straight away.
    ''' </summary>
    Private Sub lblDoctor_DoubleClick(sender As Object, e As EventArgs) Handles lblDoctor.DoubleClick
        Try
            ' The form is nearly hidden at 0.1 opacity while the modal ListMaster dialog is open.
            ' It is restored to full once ShowDialog returns.
            MyBase.Opacity = 0.1
            Dim _lm As New ListMaster
            _lm.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            _lm.Dispose()
            _lm = Nothing
            MyBase.Opacity = 1
            ' The doctor combo is requeried after the dialog so that entries added or deactivated
            ' there are reflected. Only active rows with underGroupID 7 are listed, sorted by nm,
            ' and the query returns nm and hID.
            cboDr.DataSource = oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=7 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
            Refresh()
        Catch ex As Exception
            ' An error from the dialog or the requery is reported here, and the steps after the
            ' failing one are skipped.
            clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
