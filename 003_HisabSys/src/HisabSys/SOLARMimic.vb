' Decides and records whether the product is registered on this machine. doValidation2 first
' checks a key file named after the product under Authentication.Master.KEY_PATH through testKey.
' If that fails, it falls back to the trial state from getTrialRemain and may show the
' registration form via customRegWin, and saveValidation writes any accepted key back to the file.
' The status lives in CurRegStatus_v and is copied to Authentication.Master.SetActivationStatus,
' while an accepted key sits in the shared UnlockKey_v. UnRegister deletes the key file and trial
' data.
Namespace HisabSys

Friend Class SolarMimic

    Friend Sub New(ByVal sf_name As String, ByVal sid As Integer)
        software_name = sf_name
        nSID_v = sid
    End Sub
    Friend ReadOnly Property nSID As Integer
        Get
            Return nSID_v
        End Get
    End Property
    Shared ReadOnly Property UnlockKey As String
        Get
            Return UnlockKey_v
        End Get
    End Property
    Public ReadOnly Property CurRegStatus As HisabSys.eAuthoRegStatus
        Get
            Return CurRegStatus_v
        End Get
    End Property
    ''' <summary>
    ''' The constructor replaces this default with the name passed in, and that name forms the key
    ''' file name.
    ''' </summary>
    Private software_name As String = HisabSys.SystemData.Master.ProductName
    Private nSID_v As Integer
    Private CurRegStatus_v As eAuthoRegStatus
    Private cTrialRemainDays As String = ""
    Private Shared UnlockKey_v As String = ""
    ''' <summary>
    ''' Returns True only when the key file exists and passes testKey; otherwise the trial state is
    ''' read, so CurRegStatus is set either way before returning.
    ''' </summary>
    Private Function doValidationText() As Boolean
        Dim _fPath As String
        _fPath = AddBs(Authentication.Master.KEY_PATH) & software_name.Trim() & ".hspl"
        doValidationText = IO.File.Exists(_fPath)
        If doValidationText Then
            Dim _contents As String = My.Computer.FileSystem.ReadAllText(_fPath).Trim
            doValidationText = testKey(_contents)
            If doValidationText Then
                CurRegStatus_v = eAuthoRegStatus.Registered
                Authentication.Master.SetActivationStatus = eAuthoRegStatus.Registered
            Else
                getTrialRemain()
                Authentication.Master.SetActivationStatus = CurRegStatus
            End If
        Else
            getTrialRemain()
            Authentication.Master.SetActivationStatus = CurRegStatus
        End If
    End Function
    ''' <summary>
    ''' The file holds four leading characters, the id written by doValidation2, followed by the
    ''' key. Those four are skipped, and the rest is compared case-insensitively with the MD5 hex of
    ''' GetSumm over solar_key, the machine Serial and solar_app, so the same file fails on a
    ''' machine whose Serial differs.
    ''' </summary>
    Private Function testKey(ByVal cFileContents As String) As Boolean
        Dim cLeft = Left(cFileContents, 4)
        Dim cEncoded As String
        Dim cRight As String
        Dim sId As Long = SecurityManager.Serial
        Dim _me As New SecurityManager
        Dim _summ As Long = _me.GetSumm(Authentication.Master.solar_key & SecurityManager.Serial.ToString & Authentication.Master.solar_app)
        Dim _strSumm As String = ""
        _strSumm = _me.getMD5Hash(_summ.ToString())
        _me = Nothing
        cEncoded = _strSumm
        cRight = Right(cFileContents, Len(cFileContents) - 4).Trim
        ' Keeping the hash in the shared UnlockKey lets CheckKey(UnlockKey) succeed later in this
        ' process.
        If cRight.ToUpper = cEncoded.ToUpper Then
            UnlockKey_v = _strSumm.ToString.Trim.ToUpper
        End If
        Return cRight.ToUpper = cEncoded.ToUpper
    End Function
    ''' <summary>
    ''' Same hash as testKey but matched against a bare key with no id prefix; trimming and
    ''' uppercasing both sides lets the lowercase getMD5Hash output match typed input.
    ''' </summary>
    Friend Function CheckKey(key As String) As Boolean
        Dim sId As Long = SecurityManager.Serial
        Dim _me As New SecurityManager
        Dim _summ As Long = _me.GetSumm(Authentication.Master.solar_key & SecurityManager.Serial.ToString & Authentication.Master.solar_app)
        Dim _strSumm As String = ""
        _strSumm = _me.getMD5Hash(_summ.ToString())
        _me = Nothing
        Return _strSumm.ToString.Trim.ToUpper = key.ToString.Trim.ToUpper
    End Function
    Friend Function doValidation2() As Boolean
        ' The result is fixed here, so a registration made through the form below changes
        ' CurRegStatus but not this return value.
        doValidation2 = doValidationText()
        If Not doValidation2 Then
            ' A key already accepted earlier in this process skips the form.
            If CheckKey(UnlockKey) Then

            Else
                customRegWin(CurRegStatus = eAuthoRegStatus.TrialExpired)
                If CurRegStatus = eAuthoRegStatus.Registered Then
                    Dim _key As String = UnlockKey
                    Dim _id As String = nSID.ToString()
                    ' testKey skips exactly four leading characters, so an id shorter than four
                    ' gets a prefix from Replicate before the key is appended.
                    _id = IIf(Len(_id) < 4, Replicate("0", 4 - Len(_id)) & _id, _id)
                    Dim _codeContents As String = _id & _key
                    saveValidation(_codeContents)
                    MsgBox("Application Registered successfully.", MsgBoxStyle.Information)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Any previous file is deleted first because FileMode.CreateNew fails when the file exists;
    ''' each character is then written as one byte.
    ''' </summary>
    Private Sub saveValidation(ByVal cInput As String)
        Dim _fpath As String = AddBs(Authentication.Master.KEY_PATH) & software_name.Trim() & ".hspl"
        If IO.File.Exists(_fpath) Then
            IO.File.Delete(_fpath)
        End If
        Dim fs As New IO.FileStream(_fpath, IO.FileMode.CreateNew)
        Dim cLength As Integer = cInput.Length
        If cInput.Length < cLength Then
            cLength = cInput.Length
        End If
        Dim b(0 To cLength) As Byte
        Dim n As Integer
        For n = 0 To cLength - 1
            b(n) = AscW(cInput.Chars(n))
        Next n
        fs.Write(b, 0, cLength)
        fs.Close()
    End Sub
    ''' <summary>
    ''' Shows the form modally. A Yes result means a key was submitted: the boxes t1 to t7 are
    ''' trimmed, uppercased and joined, and only a key passing CheckKey changes the status and the
    ''' shared UnlockKey.
    ''' </summary>
    Friend Sub customRegWin(ByVal closeBtn As Boolean)
        Dim wReg As New frmSOLARMimic
        With wReg
            .Visible = False
            .picLOGO1.SizeMode = PictureBoxSizeMode.StretchImage
            .picLOGO1.Image = My.Resources.Hisab_04
            .Text = HisabSys.SystemData.Master.ProductName & " [Registration]"
            .cmdSecret1.Visible = HisabSys.SystemData.Master.z_user
            .oMyHISRef = Me
            .txtSERIAL_NO1.Text = SecurityManager.Serial.ToString
            .lblAmtRemain.Text = cTrialRemainDays
            If closeBtn Then
                .cmdTrial1.Text = "Close"
            End If
            If CurRegStatus <> eAuthoRegStatus.Trial Then
                .cmdTrial1.Text = "Close"
                .lblAmtRemain.Text = "0"
            End If
            .ShowDialog()
            If .DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim _key As String = .t1.Text.ToString.Trim().ToUpper
                _key = _key & .t2.Text.ToString.Trim().ToUpper
                _key = _key & .t3.Text.ToString.Trim().ToUpper
                _key = _key & .t4.Text.ToString.Trim().ToUpper
                _key = _key & .t5.Text.ToString.Trim().ToUpper
                _key = _key & .t6.Text.ToString.Trim().ToUpper
                _key = _key & .t7.Text.ToString.Trim().ToUpper
                If CheckKey(_key) Then
                    CurRegStatus_v = eAuthoRegStatus.Registered
                    Authentication.Master.SetActivationStatus = eAuthoRegStatus.Registered
                    UnlockKey_v = _key
                End If
            End If
            .Dispose()
        End With
        wReg = Nothing
    End Sub
    ''' <summary>
    ''' Maps the TrialReg state onto the registration status: NA becomes Free, First and TrialRemain
    ''' become Trial, and Error, BlackListed and Expired become TrialExpired; any other value leaves
    ''' the status unchanged.
    ''' </summary>
    Private Sub getTrialRemain()
        Dim appName As String = "Software\" & HisabSys.SystemData.Master.ProductName
        Dim oTrial As New Authentication.TrialReg
        Dim cTrialStatus As String = oTrial.Algorithm2(appName, 30)
        cTrialRemainDays = cTrialStatus
        Select Case oTrial.TrialStatus
            Case eTrialStatus.NA
                CurRegStatus_v = eAuthoRegStatus.Free
            Case eTrialStatus.First
                CurRegStatus_v = eAuthoRegStatus.Trial
            Case eTrialStatus.Error
                CurRegStatus_v = eAuthoRegStatus.TrialExpired
            Case eTrialStatus.BlackListed
                CurRegStatus_v = eAuthoRegStatus.TrialExpired
            Case eTrialStatus.TrialRemain
                CurRegStatus_v = eAuthoRegStatus.Trial
            Case eTrialStatus.Expired
                CurRegStatus_v = eAuthoRegStatus.TrialExpired
        End Select
    End Sub


    ''' <summary>
    ''' Removes the key file, TrialReg's file and the product's TrialReg entry. Success is judged
    ''' only by the key file being gone, and the shared UnlockKey and CurRegStatus keep their
    ''' values.
    ''' </summary>
    Friend Function UnRegister() As Boolean
        Dim _fPath As String
        _fPath = AddBs(Authentication.Master.KEY_PATH) & software_name.Trim() & ".hspl"


        If IO.File.Exists(_fPath) Then
            IO.File.Delete(_fPath)
        End If
        If IO.File.Exists(Authentication.TrialReg.fname) Then
            IO.File.Delete(Authentication.TrialReg.fname)
        End If
        Dim appName As String = "Software\" & HisabSys.SystemData.Master.ProductName

        Dim oTrial As New Authentication.TrialReg
        oTrial.RemoveKey(appName)
        ZENVAREX.Dialog.SplashMsg("Successfully reset to trial.", New Size(250, 50), 1, "")
        Return Not IO.File.Exists(_fPath)
    End Function

    ''' <summary>
    ''' The reset runs only when the string equals SystemData.Master.z_code exactly; otherwise
    ''' nothing is deleted.
    ''' </summary>
    Public Function UnRegister(ByVal security As String) As Boolean
        If HisabSys.SystemData.Master.z_code = security Then
            Return UnRegister()
        End If
        Return False
    End Function
End Class
End Namespace
