' Holds the discharge-certificate form's setup, record finding, opening and printing. The DE
' handler fills the patient and doctor lookups and the fixed choice lists, then binds each input
' control to a field of the obs source. Load configures the oAEM1 button manager and attaches
' RecNavigator1 to the discharge table keyed by hID. Find and Shown both move the navigator to a
' chosen record with GotoID, and Print previews a report filtered to the hID of obs's current row.
' The myAccID value is read by both DE and Shown, so it only takes effect if it is set before they
' run.
Imports System.ComponentModel
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys

Namespace HisabGST
Partial Public Class frmDischarge
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Zero means no particular patient, so DE lists every active patient. A nonzero value narrows
    ''' the patient combo to the single account whose hID matches.
    ''' </summary>
    Public Property myAccID() As Integer
        Get
            Return _myAccID
        End Get
        Set(value As Integer)
            _myAccID = value
        End Set
    End Property
    Private Sub frmDischarge_DE() Handles Me.DE
        Try
            With cboPatient
                .DisplayMember = "nm" : .ValueMember = "hID"
                If ModuleMain1.oOPTION1.SundryListType = True Then
                    If _myAccID = 0 Then .DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND PrimaryLavelID=35 ORDER BY nm", -100)
                    ' _myAccID is an Integer, so the concatenated text is only a number. For
                    ' example, 42 gives "and hID = 42", which leaves at most one row in the list.
                    If _myAccID <> 0 Then .DataSource = DataMaster.oSQL.openQuery("Select nm, hID from accList WHERE is_ledger<2 And is_inactive = 'False' AND PrimaryLavelID=35 and hID = " & _myAccID.ToString & " ORDER BY nm", -100)
                Else
                    If _myAccID = 0 Then .DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND PrimaryLavelID=35 ORDER BY nm", -100)
                    If _myAccID <> 0 Then .DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND PrimaryLavelID=35 and hID = " & _myAccID.ToString & " ORDER BY nm", -100)
                End If
                ' Setting DataSource selects the first row automatically, so the index is reset to
                ' show no patient until the binding supplies one.
                .SelectedIndex = -1
            End With
            With cboDr
                ' Doctors are ListMaster rows in group 7. Unlike the patient query, this one
                ' passes an explicit eConnString argument.
                .DisplayMember = "nm" : .ValueMember = "hID" : .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=7 AND is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
                .SelectedIndex = -1
            End With
            With cboSex
                ' The fixed lists are plain strings rather than data-bound rows, so their bindings
                ' below use Text and the stored field holds the displayed string itself.
                .Items.Add("Male") : .Items.Add("Female")
            End With
            With cboTreatment
                .Items.Add("Surgery")
                .Items.Add("CONSERVATIVE")
                .Items.Add("DAY CASE PROCEDURE")
            End With
            With cboReview
                .Items.Add(".")
                .Items.Add("BIOPSY")
                .Items.Add("BLOOD")
                .Items.Add("X-RAY")
            End With

            With cboWeeks
                .Items.Add("1")
                .Items.Add("2")
                .Items.Add("3")
                .Items.Add("4")
            End With

            With cboDiet
                .Items.Add("NORMAL")
                .Items.Add("FAT RESTRICTED")
                .Items.Add("DIABETIC")
                .Items.Add("LIQUIED")
            End With

            ' Lookup combos bind SelectedValue, so the field stores the row's hID rather than the
            ' name the user sees.
            cboPatient.SetBind(obs, "accID", "SelectedValue")
            txtAge.SetBind(obs, "age")
            cboSex.SetBind(obs, "sex", "Text")
            TxtAddress.SetBindTrim(obs, "Address")
            cboDr.SetBind(obs, "DoctorId", "SelectedValue")
            txtBedNo.SetBind(obs, "BedNo")
            txtRegNo.SetBindTrim(obs, "RegNo")
            txtCertificateNo.SetBindTrim(obs, "CertificateNo")
            TxtBoxDt1.SetBind(obs, "DateOfAdmission")
            TxtBoxDt2.SetBind(obs, "DateOfDischarge")
            TxtDiognosis.SetBindTrim(obs, "FinalDiagnosis")
            cboTreatment.SetBind(obs, "Treatment", "Text")
            TxtBoxDt3.SetBind(obs, "TreatmentDate")
            TxtAdvice.SetBind(obs, "Advice")
            TxtLiqu.SetBind(obs, "Liqu")
            cboDiet.SetBind(obs, "Diet", "Text")
            cboWeeks.SetBind(obs, "Weeks", "Text")
            cboReview.SetBind(obs, "Review", "Text")
            TxtRestFor.SetBind(obs, "RestFor")
            TxtOperation.SetBind(obs, "Operation", "Text")
            TxtCourse.SetBindTrim(obs, "CourseInHospital")
            TxtMedi1.SetBindTrim(obs, "med1")
            TxtDose1.SetBindTrim(obs, "dose1")
            TxtAdmi1.SetBindTrim(obs, "adm1")
            TxtMedi2.SetBindTrim(obs, "med2")
            TxtDose2.SetBindTrim(obs, "dose2")
            TxtAdmi2.SetBindTrim(obs, "adm2")
            TxtMedi3.SetBindTrim(obs, "med3")
            TxtDose3.SetBindTrim(obs, "dose3")
            TxtAdmi3.SetBindTrim(obs, "adm3")
            TxtMedi4.SetBindTrim(obs, "med4")
            TxtDose4.SetBindTrim(obs, "dose4")
            TxtAdmi4.SetBindTrim(obs, "adm4")
            TxtMedi5.SetBindTrim(obs, "med5")
            TxtDose5.SetBindTrim(obs, "dose5")
            TxtAdmi5.SetBindTrim(obs, "adm5")
            TxtMedi6.SetBindTrim(obs, "med6")
            TxtDose6.SetBindTrim(obs, "dose6")
            TxtAdmi6.SetBindTrim(obs, "adm6")
            TxtMedi7.SetBindTrim(obs, "med7")
            TxtDose7.SetBindTrim(obs, "dose7")
            TxtAdmi7.SetBindTrim(obs, "adm7")
            TxtMedi8.SetBindTrim(obs, "med8")
            TxtDose8.SetBindTrim(obs, "dose8")
            TxtAdmi8.SetBindTrim(obs, "adm8")
            TxtMedi9.SetBindTrim(obs, "med9")
            TxtDose9.SetBindTrim(obs, "dose9")
            TxtAdmi9.SetBindTrim(obs, "adm9")
            TxtMedi10.SetBindTrim(obs, "med10")
            TxtDose10.SetBindTrim(obs, "dose10")
            TxtAdmi10.SetBindTrim(obs, "adm10")
            TxtDays1.SetBindTrim(obs, "days1")
            TxtDays2.SetBindTrim(obs, "days2")
            TxtDays3.SetBindTrim(obs, "days3")
            TxtDays4.SetBindTrim(obs, "days4")
            TxtDays5.SetBindTrim(obs, "days5")
            TxtDays6.SetBindTrim(obs, "days6")
            TxtDays7.SetBindTrim(obs, "days7")
            TxtDays8.SetBindTrim(obs, "days8")
            TxtDays9.SetBindTrim(obs, "days9")
            TxtDays10.SetBindTrim(obs, "days10")

        Catch ex As Exception
            ' If any step throws, the bindings after it are never made, and the error is reported
            ' through MyError.Show.
            MyError.Show(ex, True)
        End Try
    End Sub
    Private Sub frmDischarge_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.CancelButton = btnExit
            With oAEM1
                .setTagInvert(btnFind)
                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                ' btnAdd, btnEdit, btnDelete and btnExit are handed to setNutralMode, while Find
                ' and Print are registered separately above through setTagInvert.
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
            With RecNavigator1
                .SetConnString()
                ' Links obs to the discharge table with hID as its key. The GotoID calls in Find
                ' and Shown pass hID values and rely on this key.
                .SetPARENT(obs, "discharge", "hID")
            End With
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    Private Sub btnFind_Click(sender As Object, e As System.EventArgs) Handles btnFind.Click
        Try

            Dim Hid As Integer = 0
            ListBrow.WindowSize = New Size(850, 600)
            ListBrow.CaptionList = "CertificateNo,Date,Name,Address"
            ' There are five widths for four captions. The final 0 belongs to hID, the fifth
            ' selected column, so it stays hidden but can still be returned as the key.
            ListBrow.WidthList = "150,100,250,300,0"
            ListBrow.CloseSupportForFilteredBlank = True
            ListBrow.BinarySearch() = True : ListBrow.HighlighterColor() = Color.Plum
            ' Show returns the hID of the chosen row. Only a positive value counts as a selection,
            ' so 0 or a negative result leaves the current record in place.
            Hid = ListBrow.Show("select LTRIM(RTRIM(CertificateNo)) AS CertificateNo,DateOfDischarge,LTRIM(RTRIM(PatientName)) AS PatientName,LTRIM(RTRIM(Address)),hID FROM discharge ORDER BY CertificateNo", "hID", "CertificateNo", "DISCHARGE", Nothing, 3)
            If Hid > 0 Then
                With RecNavigator1
                    .GotoID(Hid)
                End With
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        If LocalUsrRole.AddCustomer = False Then
            ' Setting e.Cancel stops the add before it starts. Permission is taken from the
            ' AddCustomer role flag.
            MessageBox.Show("You are not authorised to add customer") : e.Cancel = True : Exit Sub
        End If

    End Sub
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Sub frmDischarge_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The form only looks for an existing record when the patient combo holds a positive
        ' value. When myAccID is set, that combo contains only that one account.
        If cboPatient.SelectedValue > 0 Then
            Dim R_ID As Object
            ' The lookup is by accID, not by the form's own hID. GetValue returning Nothing means
            ' this patient has no discharge row yet, so the navigator is not moved.
            R_ID = DataMaster.oSQL.Run.GetValue("SELECT hID FROM discharge where accID =" + _myAccID.ToString)
            If R_ID IsNot Nothing Then
                With RecNavigator1
                    .GotoID(R_ID)
                End With
            End If
        End If

    End Sub
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        Dim _cta As sCrystalAttribs

        _cta = New sCrystalAttribs
        _cta.SetDefault()
        _cta.WinTitle = "Customer List"
        _cta.DisplayGroupTree = False
        _cta.ShowGroupTreeButton = False

        ' The Crystal selection formula restricts the report to the current record. For example,
        ' hID 17 gives "{discharge.hID} = 17".
        HisabSAP.Reports.Preview("RepoDischarge.rpt", _cta, "{discharge.hID} = " & obs.Current("hID").ToString())
    End Sub
End Class
End Namespace
