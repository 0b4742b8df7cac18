Imports HisabSys.SystemData

Namespace HisabSys
Namespace Authentication
''' <summary>
''' Shared licensing state for the whole application: authorization mode, activation status, permit
''' date, key value and lock data. Outside code changes it only through Init, SetAppLockData and
''' SpZPermitDt.
''' </summary>
Public Class Master

    Friend Const KEY_EXT As String = "hspl"

    Public Shared ReadOnly Property KEY_PATH() As String
        Get
            ' Application.UserAppDataPath is per Windows user and includes company, product and
            ' version. Data kept under it is therefore separate for each user and each version.
            Return Global.System.Windows.Forms.Application.UserAppDataPath()
        End Get
    End Property

    <Global.System.ComponentModel.Description("AuthoringMode, PermitDt as yyyymmdd, KeyValue.")> _
    Public Shared Sub Init(ByVal security As String, _
                           ByVal AuthoringMode As eAuthoringMode, _
                           ByVal PermitDt As String, _
                           ByVal KeyValue As String)

        ' A security value that differs from SystemData.Master.z_code is ignored without any
        ' error, and all previous values stay.
        If SystemData.Master.z_code <> security Then Exit Sub

        AuthoringMode_v = AuthoringMode
        PermitDt_v = PermitDt
        KeyValue_v = KeyValue
    End Sub

    Public Shared ReadOnly Property AuthoringMode() As eAuthoringMode
        Get
            Return AuthoringMode_v
        End Get
    End Property
    ''' <summary>
    ''' Until Init runs, the mode is SkipAuthorization, so ActivationStatus reports Free and
    ''' solar_serial returns "".
    ''' </summary>
    Private Shared AuthoringMode_v As eAuthoringMode = eAuthoringMode.SkipAuthorization

    Public Shared ReadOnly Property IsCompleteFree() As Boolean
        Get
            Return AuthoringMode_v = eAuthoringMode.CompleteFree
        End Get
    End Property

    Public Shared ReadOnly Property ActivationStatus() As eAuthoRegStatus
        Get
            ' In SkipAuthorization the getter also overwrites the stored status with Free. Any
            ' earlier status is lost, even if the mode later changes.
            If AuthoringMode = eAuthoringMode.SkipAuthorization Then
                ActivationStatus_v = eAuthoRegStatus.Free
            End If
            Return ActivationStatus_v
        End Get
    End Property
    Private Shared ActivationStatus_v As eAuthoRegStatus = eAuthoRegStatus.Free

    Friend Shared WriteOnly Property SetActivationStatus() As eAuthoRegStatus
        Set(ByVal value As eAuthoRegStatus)
            ' Writes are dropped while the mode is SkipAuthorization, matching the getter, which
            ' always reports Free then.
            If AuthoringMode = eAuthoringMode.SkipAuthorization Then Exit Property
            ActivationStatus_v = value
        End Set
    End Property

    <Global.System.ComponentModel.Description("This is for supreme Developer who want to change forcefully the PermitDate.")> _
    Public Shared Sub SpZPermitDt(ByVal PermitDt As String)
        ' Applies only when SystemData.Master.z_user is True. A later Init replaces the date but
        ' leaves IsSpZPermitDt True.
        If SystemData.Master.z_user Then
            PermitDt_v = PermitDt
            bIsSpZPermitDt = True
        End If
    End Sub

    Friend Shared ReadOnly Property IsSpZPermitDt() As Boolean
        Get
            Return bIsSpZPermitDt
        End Get
    End Property
    Private Shared bIsSpZPermitDt As Boolean = False

    ''' <summary>
    ''' Returns the same value as Permit_Dt.
    ''' </summary>
    Friend Shared Function GetPermitDt() As String
        Return PermitDt_v
    End Function

    Friend Shared ReadOnly Property Permit_Dt() As String
        Get
            Return PermitDt_v
        End Get
    End Property
    Private Shared PermitDt_v As String = "20140131"

    Friend Shared ReadOnly Property cKeyValue() As String
        Get
            Return KeyValue_v
        End Get
    End Property
    Private Shared KeyValue_v As String = "<KEY_VALUE>"

    Friend Shared Property solar_app() As String
        Get
            Return solar_app_v
        End Get
        Set(ByVal value As String)
            solar_app_v = value
        End Set
    End Property
    Private Shared solar_app_v As String

    Friend Shared Property solar_key() As String
        Get
            Return solar_key_v
        End Get
        Set(ByVal value As String)
            solar_key_v = value
        End Set
    End Property
    Private Shared solar_key_v As String

    Private Shared isSoftReged_v As Boolean

    Public Shared ReadOnly Property solar_serial() As String
        Get
            ' SkipAuthorization and CompleteFree never query SecurityManager and return "".
            If AuthoringMode = eAuthoringMode.SkipAuthorization Or _
                AuthoringMode = eAuthoringMode.CompleteFree Then
                Return ""
            End If
            Return SecurityManager.Serial.ToString
        End Get
    End Property

    Friend Shared Property hislock_sid() As Integer
        Get
            Return hislock_sid_v
        End Get
        Set(ByVal value As Integer)
            hislock_sid_v = value
        End Set
    End Property
    Private Shared hislock_sid_v As Integer = 1

    Public Shared Sub SetAppLockData(ByVal security As String, _
                                     ByVal cAppNm As String, _
                                     ByVal cAppKey As String, _
                                     ByVal nSid As Integer)

        If SystemData.Master.z_code <> security Then Exit Sub

        ' Only SolarMimic and HisabKeyGen store nSid. Other modes keep the current hislock_sid,
        ' which is 1 by default.
        Select Case AuthoringMode
            Case eAuthoringMode.SolarMimic
                solar_app_v = cAppNm
                solar_key_v = cAppKey
                hislock_sid_v = nSid
            Case eAuthoringMode.HisabKeyGen
                solar_app_v = cAppNm
                solar_key_v = cAppKey
                hislock_sid_v = nSid
            Case Else
                solar_app_v = cAppNm
                solar_key_v = cAppKey
        End Select
    End Sub

    Friend Shared ReadOnly Property Info() As System
        Get
            Return Info_v
        End Get
    End Property
    Private Shared Info_v As System = New System

    Public Shared ReadOnly Property IsRegistered() As Boolean
        Get
            Return ActivationStatus = eAuthoRegStatus.Registered
        End Get
    End Property

    ''' <summary>
    ''' Returns "" unless registered. Registered keys are split into dash-separated groups by mode.
    ''' Other modes return "", and keys shorter than the required length come back unchanged.
    ''' </summary>
    Public Shared ReadOnly Property UnlockKey() As String
        Get
            If IsRegistered = False Then
                Return ""
            End If
            ''''''
            '' dd-mm-mm-mm-dd-mm-dd    (6-4-4-4-4-4-6)-(total 32)
            '' dd-mm-mm-mm-dd          (5-5-5-5-5)-(total 25)
            ''''''
            Dim chk_code As String = ""

            Select Case AuthoringMode
                Case eAuthoringMode.SolarMimic
                    ' The first 32 characters split 6-4-4-4-4-4-6, giving 7 groups and 38
                    ' characters with dashes. Anything past 32 is dropped.
                    If SolarMimic.UnlockKey.Length >= 32 Then
                        chk_code = SolarMimic.UnlockKey.Substring(0, 6)
                        chk_code &= "-" & SolarMimic.UnlockKey.Substring(6, 4)
                        chk_code &= "-" & SolarMimic.UnlockKey.Substring(10, 4)
                        chk_code &= "-" & SolarMimic.UnlockKey.Substring(14, 4)
                        chk_code &= "-" & SolarMimic.UnlockKey.Substring(18, 4)
                        chk_code &= "-" & SolarMimic.UnlockKey.Substring(22, 4)
                        chk_code &= "-" & SolarMimic.UnlockKey.Substring(26, 6)
                    Else : chk_code = SolarMimic.UnlockKey
                    End If
                Case eAuthoringMode.HisabKeyGen
                    ' The first 25 characters split into five groups of five, 29 characters with
                    ' dashes. Anything past 25 is dropped.
                    If oHis_Lock.UnlockKey.Length >= 25 Then
                        chk_code = oHis_Lock.UnlockKey.Substring(0, 5)
                        chk_code &= "-" & oHis_Lock.UnlockKey.Substring(5, 5)
                        chk_code &= "-" & oHis_Lock.UnlockKey.Substring(10, 5)
                        chk_code &= "-" & oHis_Lock.UnlockKey.Substring(15, 5)
                        chk_code &= "-" & oHis_Lock.UnlockKey.Substring(20, 5)
                    Else : chk_code = oHis_Lock.UnlockKey
                    End If
            End Select

            Return chk_code
        End Get
    End Property
End Class
End Namespace
End Namespace
