' Records whether the product is registered. A key file named after the product in the key folder
' holds a four-character number followed by an unlock key. The key is accepted when it matches the
' first 25 characters of an MD5 hash that SecurityManager computes from a product value and the
' machine serial. doValidation2 is the entry point: it reads the file through doValidationText,
' then falls back to the key held by Authentication.Master, and otherwise shows the registration
' window, saving a key accepted there back to the file. Without a valid key, trial data from the
' registry sets the status, and each outcome is pushed to Authentication.Master.
Imports System.IO

''This classes are internal
Namespace HisabSys
Friend Class oHis_Lock
  Private software_name As String = SystemData.Master.ProductName
  Friend Sub New(ByVal sf_name As String)
    software_name = sf_name
  End Sub
  ''' <summary>
  ''' Returns True only when the key file exists and its content passes testKey. In every branch the
  ''' resulting status is pushed to Authentication.Master.
  ''' </summary>
  Private Function doValidationText() As Boolean
    Dim KeyFileName As String = ModuleSystem.AddBs(Authentication.Master.KEY_PATH) & software_name.Trim & ".hspl"
    Dim rtnFound As Boolean = File.Exists(KeyFileName)
    If rtnFound Then
      Dim cInput As String = My.Computer.FileSystem.ReadAllText(KeyFileName).Trim
      rtnFound = testKey(cInput)
      If rtnFound Then
        CurRegStatus_v = eAuthoRegStatus.Registered
        Authentication.Master.SetActivationStatus = CurRegStatus_v
      Else
        getTrialRemain()
        Authentication.Master.SetActivationStatus = CurRegStatus_v
      End If

    Else
      getTrialRemain()
      Authentication.Master.SetActivationStatus = CurRegStatus_v
    End If
    Return rtnFound
  End Function
  ''' <summary>
  ''' Shared across instances. It is set to the upper-cased key when testKey or the registration
  ''' window accepts one.
  ''' </summary>
  Private Shared UnlockKey_v As String = ""
  Public Shared ReadOnly Property UnlockKey() As String
    Get
      Return UnlockKey_v
    End Get
  End Property
  Private nSID_v As Integer
  Friend Property nSID() As Integer
    Get
      Return nSID_v
    End Get
    Set(ByVal value As Integer)
      nSID_v = value
    End Set
  End Property
  ''' <summary>
  ''' The return value reflects only the key file check. A key accepted later in this call through
  ''' Authentication.Master or the window does not change it.
  ''' </summary>
  Friend Function doValidation2() As Boolean
    Dim returned As Boolean = doValidationText()
    If Not returned Then
      Dim cKEY As String = Authentication.Master.UnlockKey
      ' A matching key from Authentication.Master is accepted here without writing the file or
      ' changing CurRegStatus_v.
      If CheckKey(cKEY) = True Then
      Else
        Dim CURRENT As eAuthoRegStatus = CurRegStatus
        ' The window's trial button reads "Close" when the trial has expired.
        customRegWin((CurRegStatus = eAuthoRegStatus.TrialExpired))
        If CurRegStatus = eAuthoRegStatus.Registered Then
          Dim cArg0 = UnlockKey
          Dim sNum As String = nSID.ToString
          ' Pads nSID with leading zeros to four characters, e.g. 7 becomes "0007". The saved text
          ' then has the four-character prefix that testKey strips before comparing.
          sNum = IIf(Len(sNum) < 4, Replicate("0", (4 - Len(sNum))) & sNum, sNum)
          Dim cResult As String = sNum & cArg0
          saveValidation(cResult)
          MsgBox("Application Registered successfully.", MsgBoxStyle.Information)
        ElseIf CURRENT = eAuthoRegStatus.TrialExpired Then
        End If
      End If
    End If
    Return returned
  End Function
  ''' <summary>
  ''' Any existing key file is deleted first so that CreateNew can succeed. Each character is
  ''' written as a single byte.
  ''' </summary>
  Private Sub saveValidation(ByVal cInput As String)
    Dim KeyFileName As String = ModuleSystem.AddBs(Authentication.Master.KEY_PATH) & software_name.Trim & ".hspl"
    If File.Exists(KeyFileName) Then
      System.IO.File.Delete(KeyFileName)
    End If
    Dim fs As New System.IO.FileStream(KeyFileName, IO.FileMode.CreateNew)
    Dim nLen As Integer = cInput.Length
    If cInput.Length < nLen Then nLen = cInput.Length
    Dim cWriteArr As Byte() = New Byte((nLen)) {}
    For cntr As Integer = 0 To nLen - 1
      cWriteArr(cntr) = CByte(AscW(cInput(cntr)))
    Next cntr
    fs.Write(cWriteArr, 0, nLen)
    fs.Close()
  End Sub
  ''' <summary>
  ''' Ignores the first four characters. The rest, trimmed, is compared case-insensitively with the
  ''' computed key, and a match also records the key in UnlockKey_v.
  ''' </summary>
  Private Function testKey(ByVal cInput As String) As Boolean
    Dim keyNumber As String = ModuleSystem.Left(cInput, 4)
    Dim SERIAL1 As Long = SecurityManager.Serial
    Dim eSerial As New SecurityManager
    Dim lSum As Long = eSerial.GetSumm(Authentication.Master.solar_app & SecurityManager.Serial.ToString)
    Dim cKey As String = ""
    cKey = eSerial.getMD5Hash(lSum.ToString).Substring(0, 25)
    eSerial = Nothing

    Dim AppKey As String = cKey
    Dim InputKey As String = ModuleSystem.Right(cInput, Len(cInput) - 4).Trim
    If InputKey.ToUpper = AppKey.ToUpper Then UnlockKey_v = cKey.ToString.Trim.ToUpper
    Return InputKey.ToUpper = AppKey.ToUpper
  End Function
  ''' <summary>
  ''' Removes the key file, the trial file and the product's registry key, then returns whether the
  ''' key file is gone.
  ''' </summary>
  Friend Function UnRegister() As Boolean
    Dim KeyFileName As String = ModuleSystem.AddBs(Authentication.Master.KEY_PATH) & software_name.Trim & ".hspl"
    If File.Exists(KeyFileName) Then File.Delete(KeyFileName)
    If File.Exists(Authentication.TrialReg.fname) Then File.Delete(Authentication.TrialReg.fname)
    Dim REG_KEY As String = "Software\" & SystemData.Master.ProductName
    Dim Reg As New Authentication.TrialReg
    Reg.RemoveKey(REG_KEY)
    ZENVAREX.Dialog.SplashMsg("Successfully reset to trial.", New Size(200, 50), 1.0F, "")
    Return Not File.Exists(KeyFileName)
  End Function
  ''' <summary>
  ''' The public overload does nothing and returns False without the security code.
  ''' </summary>
  Public Function UnRegister(ByVal security As String) As Boolean
    If security = SystemData.Master.z_code Then
      Return UnRegister()
    Else
      Return False
    End If
  End Function
  ''' <summary>
  ''' Uses the same derivation as testKey but expects the bare key with no prefix, and changes no
  ''' state.
  ''' </summary>
  Friend Function CheckKey(ByVal key As String) As Boolean
    Dim SERIAL1 As Long = SecurityManager.Serial
    Dim eSerial As New SecurityManager
    Dim lSum As Long = eSerial.GetSumm(Authentication.Master.solar_app & SecurityManager.Serial.ToString)
    Dim cKey As String = ""
    cKey = eSerial.getMD5Hash(lSum.ToString).Substring(0, 25)
    eSerial = Nothing
    Return (cKey.ToString.Trim.ToUpper = key.ToString.Trim.ToUpper)
  End Function
  ''' <summary>
  ''' Inserts the text nTimes at the start, e.g. ("0", 3) gives "000"; zero times gives "".
  ''' </summary>
  Private Shared Function Replicate(ByVal cExpression As String, ByVal nTimes As Integer) As String
    Dim sb As New System.Text.StringBuilder
    sb.Insert(0, cExpression, nTimes)
    Return sb.ToString
  End Function

#Region "RegistrationWindow"
  ''' <summary>
  ''' Per instance. It keeps its default value until getTrialRemain or an accepted key sets it.
  ''' </summary>
  Private CurRegStatus_v As eAuthoRegStatus
  ''' <summary>default = Free :: It can be Free/Trial/TrialExpired [onward its activated] </summary>
  Public ReadOnly Property CurRegStatus() As eAuthoRegStatus
    Get
      Return CurRegStatus_v
    End Get
  End Property
  Private ApplicationTitle_v As String = "Application"
  Friend Property ApplicationTitle() As String
    Get
      Return ApplicationTitle_v
    End Get
    Set(ByVal cAppTitle As String)
      ApplicationTitle_v = cAppTitle
    End Set
  End Property
  Private ApplicationHome_v As String = My.Application.Info.DirectoryPath
  Friend Property ApplicationHome() As String
    Get
      Return ApplicationHome_v
    End Get
    Set(ByVal cAppPath As String)
      ApplicationHome_v = cAppPath
    End Set
  End Property
  Private picLogo_v As Image = Nothing
  Friend Property picLogo() As Image
    Get
      Return picLogo_v
    End Get
    Set(ByVal value As Image)
      picLogo_v = value
    End Set
  End Property
  ''' <summary>
  ''' Shows the registration form modally. On a Yes result the five key boxes are trimmed,
  ''' upper-cased and joined, then checked. Only a matching key marks the product Registered, both
  ''' here and in Authentication.Master. The form is disposed whatever the result.
  ''' </summary>
  Friend Sub customRegWin(ByVal closeBtn As Boolean)
    Dim SolarWin As New frmHISLOCK
    With SolarWin
      .Visible = False
      .picLOGO1.SizeMode = PictureBoxSizeMode.StretchImage
      .picLOGO1.Image = picLogo
      .ApplicationHome = ApplicationHome
      .Text = ApplicationTitle & " [Registration]"
      .cmdSecret1.Visible = HisabSys.SystemData.Master.z_user
      .oMyHISRef = Me
      .txtSERIAL_NO1.Text = SecurityManager.Serial.ToString
      .lblAmtRemain.Text = cTrialRemainDays
      If closeBtn Then .cmdTrial1.Text = "Close"
      ' Any status other than Free turns the trial button into "Close" and shows zero days
      ' remaining.
      If CurRegStatus <> eAuthoRegStatus.Free Then
        .cmdTrial1.Text = "Close"
        .lblAmtRemain.Text = "0"
      End If
      .ShowDialog()
      If .DialogResult = DialogResult.Yes Then
        Dim s1 As String = .t1.Text.ToString.Trim.ToUpper
        s1 += .t2.Text.ToString.Trim.ToUpper
        s1 += .t3.Text.ToString.Trim.ToUpper
        s1 += .t4.Text.ToString.Trim.ToUpper
        s1 += .t5.Text.ToString.Trim.ToUpper
        If CheckKey(s1) Then
          CurRegStatus_v = eAuthoRegStatus.Registered
          Authentication.Master.SetActivationStatus = eAuthoRegStatus.Registered
          UnlockKey_v = s1
        End If
      End If
      .Dispose()
    End With
  End Sub
  Private cTrialRemainDays As String = ""
  ''' <summary>
  ''' Asks the trial registry data for a 30-day allowance and keeps the returned remaining-days text
  ''' for the window. A trial status not listed below leaves CurRegStatus_v unchanged.
  ''' </summary>
  Private Sub getTrialRemain()
    Dim REG_KEY As String
    Dim Reg As Authentication.TrialReg
    REG_KEY = "Software\" & SystemData.Master.ProductName
    Reg = New Authentication.TrialReg
    Dim cDays As String = Reg.Algorithm2(REG_KEY, 30)
    cTrialRemainDays = cDays
    Select Case Reg.TrialStatus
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
#End Region


End Class
End Namespace
