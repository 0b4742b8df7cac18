' Runs the licence check and wraps SystemData.Crypto for encrypting and decrypting text. ChkLegal
' first returns early for free modes and compares today's date text with Master.Permit_Dt. Then,
' depending on AuthoringMode, it builds a SolarMimic or an oHis_Lock through GetSolOBJ or
' GetHisOBJ, validates it and stores its registration status in Master. Both builders derive a
' name from the serial through MKserialAsChar and store it in the shared LicenseName_v, so
' LicenseName reports the name of the last object built. DoCrypt and DoDecrypt use
' Master.cKeyValue whenever the key given is empty.
Namespace HisabSys.Authentication

Class System

    Private Shared LicenseName_v As String = ""

    Friend Function GetSolOBJ() As SolarMimic
        Dim t_SCRLC_s As String = Master.solar_serial
        Dim t_scrlc_z As String = Master.solar_app
        ' The name joins the mapped serial, a reversed literal and the trimmed, upper-cased
        ' product name. The earlier value taken from solar_app is overwritten here.
        t_scrlc_z = MKserialAsChar(t_SCRLC_s) & oLIB.Strings.Reverse("solarMimic") & global.System.Windows.Forms.Application.ProductName.ToString.Trim.ToUpper
        Dim oSOL As SolarMimic = Nothing
        oSOL = New SolarMimic(t_scrlc_z, Master.hislock_sid)
        With oSOL
            LicenseName_v = t_scrlc_z
        End With
        Return oSOL
    End Function

    Friend Shared ReadOnly Property LicenseName As String
        Get
            Return LicenseName_v
        End Get
    End Property

    ''' <summary>
    ''' Maps each character of the trimmed serial, read as a digit, to Chr(100 + digit). The serial
    ''' "205" becomes "fdi" (102, 100, 105). A non-digit character makes CDbl throw. An empty serial
    ''' falls back to SecurityManager.Serial.
    ''' </summary>
    Private Function MKserialAsChar(ByVal cSL As String) As String
        cSL = IIf(cSL <> "", cSL, SecurityManager.Serial)
        Dim t_SL As String = cSL
        Dim cRet As String = ""
        For I As Int32 = 0 To t_SL.ToString.Trim.Length - 1
            cRet = cRet & Chr(100 + CDbl(t_SL.ToString.Trim.Substring(I, 1)))
        Next
        Return cRet
    End Function

    Friend Function GetHisOBJ() As oHis_Lock
        Dim t_SCRLC_s As String = Master.solar_serial
        Dim t_scrlc_z As String = Master.solar_app
        ' Unlike GetSolOBJ, this name leaves out the reversed literal.
        t_scrlc_z = MKserialAsChar(t_SCRLC_s) & global.System.Windows.Forms.Application.ProductName.ToString.Trim.ToUpper
        Dim oHisLock As oHis_Lock = Nothing
        oHisLock = New oHis_Lock(t_scrlc_z)
        With oHisLock
            LicenseName_v = t_scrlc_z
            .nSID = Master.hislock_sid
            .picLogo = My.Resources.Hisab_04
            .ApplicationTitle = SystemData.Master.ProductName
            .ApplicationHome = SystemData.Master.MyServer
        End With
        Return oHisLock
    End Function

    ''' <summary>
    ''' The steps run in this order: the CompleteFree mode result, the Free activation shortcut, the
    ''' date-text check, the early exit for SkipAuthorization, and finally the validation object for
    ''' the current mode. A failed date check returns False before any licence object is built.
    ''' </summary>
    Friend Function ChkLegal() As Boolean

        If Master.AuthoringMode = eAuthoringMode.CompleteFree Then
            Return Master.IsCompleteFree
        End If

        If Master.ActivationStatus = eAuthoRegStatus.Free Then
            If Master.IsCompleteFree Then
                Return Master.IsCompleteFree
            End If
        End If

        '/*
        'chk dates before asking for license key and authentication
        '*/

        '/*
        'Date(s) stored values must be only operated in BRITISH lang format
        '*/
        Dim lStatus As Boolean = False
        Dim dCurr_text As String = oLIB.Dates.DTOS(Now)
        ' Only a text comparison is made here. Unlike Permit.ChkLegalDate, the encrypted permit
        ' table is not consulted.
        If dCurr_text <= Master.Permit_Dt Then   '/*  OK, System date is lower or equals to Build date*/
            lStatus = True
        Else
            Dim cMsgText As String = SystemData.Master.ProductName & vbCrLf
            cMsgText = cMsgText & "Sorry, Improper installation !" & vbCrLf & vbCrLf
            cMsgText = cMsgText & "Install again." & vbCrLf
            cMsgText = cMsgText & "Contact Ph. " & SystemData.Master.PhoneLand & Space(20)
            If SystemData.Master.IsDelopingMode Then
                cMsgText = cMsgText & vbCrLf & vbCrLf
            End If

            Msg.Show(cMsgText, SystemData.Master.ProductName, Msg.eMsgBtns.OK, Msg.eMsgIcon.Exclamation)

        End If

        If lStatus Then
            If Master.AuthoringMode = eAuthoringMode.SkipAuthorization Then
                Return lStatus
            End If
        Else
            Return lStatus
        End If

        Dim cFy_Ltxt As String = ""
        Select Case Master.AuthoringMode

            Case eAuthoringMode.SolarMimic
                Dim o_SOL As SolarMimic = Nothing
                o_SOL = GetSolOBJ()
                Dim o_LSId As Integer = Master.hislock_sid
                With o_SOL
                    ' For TrialExpired, Trial and Registered, CurRegStatus overrides the
                    ' validation result. For any other status, the value from doValidation2
                    ' stands.
                    lStatus = .doValidation2()

                    Master.SetActivationStatus = o_SOL.CurRegStatus
                    Select Case o_SOL.CurRegStatus

                        Case eAuthoRegStatus.TrialExpired
                            lStatus = False

                        Case eAuthoRegStatus.Trial
                            cFy_Ltxt = "The software is in trial." & vbCrLf & vbCrLf
                            lStatus = True

                        Case eAuthoRegStatus.Registered
                            lStatus = True

                    End Select

                End With

            Case eAuthoringMode.HisabKeyGen

                Dim o_HisLk As oHis_Lock = Nothing
                o_HisLk = GetHisOBJ()
                Dim o_LSId As Integer = Master.hislock_sid
                With o_HisLk
                    lStatus = .doValidation2()

                    Master.SetActivationStatus = o_HisLk.CurRegStatus
                    Select Case o_HisLk.CurRegStatus

                        Case eAuthoRegStatus.TrialExpired
                            lStatus = False

                        Case eAuthoRegStatus.Trial
                            cFy_Ltxt = "The software is in trial." & vbCrLf & vbCrLf
                            lStatus = True

                        Case eAuthoRegStatus.Registered
                            lStatus = True

                    End Select

                End With

        End Select

        ' The splash message appears only in the Trial case, after validation has succeeded.
        If Not (ModuleSystem.IsEmpty(cFy_Ltxt)) Then
            ZENVAREX.Dialog.SplashMsg(cFy_Ltxt, New Size(200, 50), 1.0F, "")
        End If

        Return lStatus

    End Function

    Friend Shared Function DoCrypt( _
       ByVal cWORD As String, _
       ByVal cKeyValue As String _
   ) As String

        Dim t_WORD As String = cWORD
        Dim cKEY As String = cKeyValue

        ' A new Crypto instance is built with the chosen key on every call.
        cKEY = IIf(cKEY.Length > 0, cKEY, Master.cKeyValue)
        Dim oCrypto As New SystemData.Crypto(cKEY)
        Dim cRet As String = oCrypto.EncryptData(t_WORD)
        Return cRet

    End Function

    Friend Shared Function DoDecrypt( _
      ByVal cWORD As String, _
      ByVal cKeyValue As String _
  ) As String

        Dim t_WORD As String = cWORD
        Dim cKEY As String = cKeyValue

        cKEY = IIf(cKEY.Length > 0, cKEY, Master.cKeyValue)
        Dim oCrypto As New SystemData.Crypto(cKEY)
        Dim cRet As String = ""
        ' Only a CryptographicException is caught. The user sees a message, and the result is "",
        ' which Permit's callers treat as a missing value.
        Try
            cRet = oCrypto.DecryptData(t_WORD)
        Catch ex As Global.System.Security.Cryptography.CryptographicException
            MsgBox(IIf(SystemData.Master.z_user, ex.Message & vbCrLf, "") + _
                   "The data could not be decrypted with the password.")
            cRet = ""
        End Try
        Return cRet

    End Function

End Class

End Namespace
