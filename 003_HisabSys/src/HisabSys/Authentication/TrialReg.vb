' Tracks a per-user trial period by pairing an encrypted install-date file with values under a
' current-user registry subkey. Algorithm2 is the entry point: it stores the subkey path and
' permitted days, checks a blacklist flag, and on first run creates the date file and seeds the
' Install and Use values. Later runs go through dayDifPutPresent, which compares today with the
' stored install and last-use dates to get the days left. A missing file or failed date checks set
' the Black flag, and TrialStatus reports the outcome of the last Algorithm2 call.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports HisabSys.SystemData
Imports System.Security.Cryptography

Namespace HisabSys.Authentication
Friend Class TrialReg
    ''' <summary>
    ''' Shared full path of the date file; every read, write and delete of that file here goes
    ''' through it.
    ''' </summary>
    Friend Shared ReadOnly fname As String = ModuleSystem.AddBs(Master.KEY_PATH) & SystemData.Master.ProductName & ".hspl"
    Private ReadOnly InstallDtFile As String = SystemData.Master.ProductName & ".hspl"
    ''' <summary>
    ''' Subkey path under HKEY_CURRENT_USER; the private registry helpers all use it, so RemoveKey
    ''' or Algorithm2 must set it first.
    ''' </summary>
    Private globalPath As String
    Private DaysPermit_v As Int32 = 30
    Private TrialStatus_v As eTrialStatus = eTrialStatus.NA

    ''' <summary>
    ''' Tests for the subkey by trying to open it; when it is absent the passed key is closed before
    ''' returning False.
    ''' </summary>
    Private Function IsExist(ByVal regkey As RegistryKey, ByVal subKeyNm As String) As Boolean
        If regkey.OpenSubKey(subKeyNm) Is Nothing Then
            regkey.Close()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True whether or not the subkey existed; DeleteSubKey raises an exception if the
    ''' subkey has child subkeys.
    ''' </summary>
    Friend Function RemoveKey(ByVal regPath As String) As Boolean
        globalPath = regPath

        Dim RegKey As RegistryKey
        Dim blnExist As Boolean

        RegKey = Registry.CurrentUser
        blnExist = IsExist(RegKey, regPath)

        If blnExist Then
            RegKey.DeleteSubKey(globalPath)
            Return True
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns remaining days as a string, or Nothing when blacklisted or on error; with 30
    ''' permitted days and an install date 10 days back it returns "20" and sets TrialRemain.
    ''' </summary>
    Public Function Algorithm2(ByVal regPath As String, Optional ByVal dysPermit As Int32 = 30) As String
        DaysPermit_v = dysPermit
        Dim msg As Boolean = False
        TrialStatus_v = eTrialStatus.NA
        Dim daydif As String = ""

        globalPath = regPath
        Dim chkBlackList As Boolean = blackListCheck()

        If chkBlackList = False Then
            Dim ChkDate As String = checkfirstDate() : Dim use As String
            If ChkDate = "First" Then
                ' Writes the date file, or reads it if it already exists, before firstTime copies
                ' that date into the registry.
                saveInstallDateText()
                firstTime()
                ' On the first day the difference is 0, so the result is the full permit, e.g.
                ' "30".
                use = dayDifPutPresent()
                If IsNumeric(use) Then
                    daydif = use
                End If
                TrialStatus_v = eTrialStatus.First
            Else
                use = dayDifPutPresent()
                If use = "Error" Then
                    blackList()
                    daydif = Nothing
                    TrialStatus_v = eTrialStatus.Error
                ElseIf use = "Expired" Then
                    If IsNumeric(use) Then
                        daydif = use
                    End If
                    TrialStatus_v = eTrialStatus.Expired
                Else
                    Dim usedays As Int32 = 0
                    If IsNumeric(use) Then
                        daydif = use : usedays = CInt(Val(daydif))
                    End If
                    ' Zero means the last allowed day was reached, e.g. 30 days used of 30 gives
                    ' "0"; the "0" from bad stored dates also lands here.
                    If usedays = 0 Then
                        TrialStatus_v = eTrialStatus.Expired
                    Else
                        TrialStatus_v = eTrialStatus.TrialRemain
                    End If
                End If
            End If
        Else
            daydif = Nothing
            TrialStatus_v = eTrialStatus.BlackListed
        End If

        Return daydif
    End Function

    Private Function checkfirstDate() As String
        Dim RegKey As RegistryKey
        Dim key As String

        RegKey = Registry.CurrentUser
        ' CreateSubKey opens or creates the path, so a missing subkey reads as no Install value
        ' and yields "First".
        RegKey = RegKey.CreateSubKey(globalPath)

        key = CStr(RegKey.GetValue("Install"))
        If RegKey.GetValue("Install") Is Nothing Then
            Return "First"
        Else
            Return key
        End If

    End Function

    ''' <summary>
    ''' Seeds Install and Use with the same date so the first difference is zero; without the file
    ''' it blacklists and leaves both values unset.
    ''' </summary>
    Private Sub firstTime()
        Dim datestring As String = ""

        If File.Exists(fname) Then
            datestring = saveInstallDateText()
        Else
            blackList()
            Exit Sub
        End If

        Dim RegKey As RegistryKey
        RegKey = Registry.CurrentUser
        RegKey = RegKey.CreateSubKey(globalPath)
        RegKey.SetValue("Install", datestring)
        RegKey.SetValue("Use", datestring)
    End Sub

    Private Function dayDifPutPresent() As String
        Dim datestring As String = ""
        If File.Exists(fname) Then
            datestring = saveInstallDateText()
        Else
            blackList()
            Return "Error"
        End If

        Dim curDate As Date = Date.Now
        Dim today As String = curDate.ToString(oLIB.Dates.Formats.ddMMyyyy)
        ' Formatting and reparsing drops the time of day, so differences count whole calendar
        ' days; parsing follows the current culture.
        Dim seecurDate As Date = Convert.ToDateTime(today)

        Dim RegKey As RegistryKey = Registry.CurrentUser
        RegKey = RegKey.CreateSubKey(globalPath)
        Dim reInstall As String = CStr(RegKey.GetValue("Install"))

        If IsEmpty(datestring) And IsEmpty(reInstall) Then
            blackList()
            Return "0"
        Else
            ' The file's date wins over an edited registry Install value and is written back.
            If Not IsEmpty(datestring) And Not IsEmpty(reInstall) Then
                If datestring <> reInstall Then
                    RegKey.SetValue("Install", datestring)
                    reInstall = datestring
                End If
            End If
        End If
        If Not IsDate(reInstall) Then
            blackList()
            Return "0"
        End If

        Dim firstDate As Date = Convert.ToDateTime(reInstall)

        Dim usePeriod As TimeSpan = seecurDate.Subtract(firstDate)
        ' Fix truncates toward zero, so a partial day is not counted.
        Dim iDayDif As Int32 = CInt(Fix(usePeriod.TotalDays))

        ' Use holds the last run's date; today earlier than it means the clock went backwards.
        Dim reUse As String = CStr(RegKey.GetValue("Use"))
        Dim secondDate As Date = Convert.ToDateTime(reUse)
        Dim diffTime As TimeSpan = seecurDate.Subtract(secondDate)

        Dim diffDay As Int32 = CInt(Fix(diffTime.TotalDays))

        ' Use is updated before the checks, so Error and Expired runs also record today.
        RegKey.SetValue("Use", today)

        ' If the last run was 5 days after today, diffDay is -5 and the result is "Error", which
        ' Algorithm2 turns into a blacklist.
        If diffDay >= 0 Then
            If iDayDif < 0 Then
                Return "Error"
            Else
                If iDayDif >= 0 Then
                    ' For example 12 days used of 30 returns "18"; 31 days returns "Expired".
                    If iDayDif <= DaysPermit Then
                        Return Convert.ToString(DaysPermit - iDayDif)
                    Else
                        Return "Expired"
                    End If
                Else
                    Return "Expired"
                End If
            End If
        Else
            Return "Error"
        End If
    End Function

    ''' <summary>
    ''' Returns the plain date string: decrypted from the file if present, otherwise today's date,
    ''' which is encrypted and written to a new file.
    ''' </summary>
    Private Function saveInstallDateText() As String
        Dim dateString As String = ""

        If File.Exists(fname) Then
            Dim fromfile As String = oLIB.Files.FileToStr(fname)
            Dim deCrypt2 = New SystemData.Crypto(Crypto.KeyForCrypt)
            dateString = deCrypt2.DecryptData(fromfile.ToString)
        Else
            Dim fstream As New FileStream(fname, FileMode.CreateNew)
            Dim today As String = Date.Now.ToString(oLIB.Dates.Formats.ddMMyyyy)
            dateString = today

            Dim enCrypt = New SystemData.Crypto(Crypto.KeyForCrypt)

            Dim str23 As String = enCrypt.EncryptData(today)
            Dim length As Integer = str23.Length
            If str23.Length < length Then
                length = str23.Length
            End If
            Dim Vals(length) As Byte
            Dim i As Integer
            For i = 0 To length - 1
                ' Each ciphertext character is stored as one byte; CByte raises an error for a
                ' code above 255.
                Vals(i) = CByte(AscW(str23(i)))
            Next
            fstream.Write(Vals, 0, length)
            fstream.Close()
        End If

        Return dateString
    End Function

    Friend Function removeInstallDateText() As Boolean
        ' Returns True when the file is gone afterwards, including when it never existed.
        If File.Exists(fname) Then File.Delete(fname)
        Return Not File.Exists(fname)
    End Function

    Private ReadOnly Property DaysPermit() As Int32
        Get
            Return DaysPermit_v
        End Get
    End Property

    Private Sub blackList()
        Dim RegKey As RegistryKey = Registry.CurrentUser
        RegKey = RegKey.CreateSubKey(globalPath)
        ' blackListCheck tests only that Black exists, so any stored value blacklists.
        RegKey.SetValue("Black", "True")
    End Sub

    Private Function blackListCheck() As Boolean
        Dim RegKey As RegistryKey = Registry.CurrentUser
        RegKey = RegKey.CreateSubKey(globalPath)
        Dim black As String = CStr(RegKey.GetValue("Black"))
        If RegKey.GetValue("Black") Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Holds the result of the latest Algorithm2 call; NA before the first call.
    ''' </summary>
    Friend ReadOnly Property TrialStatus() As eTrialStatus
        Get
            Return TrialStatus_v
        End Get
    End Property


End Class
End Namespace
