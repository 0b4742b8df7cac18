' Defines two value types for company data. sCompany holds one company's code, name, financial
' period, password, four address lines and three numbered registrations with dates; each is
' readable publicly but settable only inside the assembly through its Set methods. sPeriods holds
' an opening and a closing date and checks them against each other and against a requested range.
' Because both are structures, a copy keeps its own field values, so a Set call changes only the
' instance it is made on.
Namespace HisabSys
Public Structure sCompany
  Private CoCode_v As String
  ''' <summary>Pos: 0</summary>
  Public ReadOnly Property Code() As String
    Get
      Return CoCode_v
    End Get
  End Property
  Friend Sub SetCode(ByVal cCoCode As String)
    CoCode_v = cCoCode
  End Sub
  Private Name_v As String
  ''' <summary>Pos: 1</summary> 
  Public ReadOnly Property Name() As String
    Get
      Return Name_v
    End Get
  End Property
  Friend Sub SetName(ByVal cCoName As String)
    Name_v = cCoName
  End Sub
  ''' <summary>31-Dec-0000 12:00:00 AM</summary> 
  Private OpeningDt_v As Date
  Public ReadOnly Property OpeningDt() As Date
    Get
      Return OpeningDt_v
    End Get
  End Property
  Friend Sub SetOpeningDt(ByVal dOpenDt As Date)
    OpeningDt_v = dOpenDt
  End Sub
  ''' <summary>31-Dec-0000 12:00:00 AM</summary> 
  Private ClosingDt_v As Date
  Public ReadOnly Property ClosingDt() As Date
    Get
      Return ClosingDt_v
    End Get
  End Property
  Friend Sub SetClosingDt(ByVal dCloseDt As Date)
    ClosingDt_v = dCloseDt
  End Sub
  ''' <summary>Pos: 2, 3 : wef: 31-Dec-0000 12:00:00 AM</summary> 
  Public ReadOnly Property Period() As String
    Get
      Dim o As String = ""
      ' Dates left at their default count as unset. Text is produced only when both are set: each
      ' date in the current culture's short date form, joined by " To ".
      If OpeningDt <> Nothing AndAlso ClosingDt <> Nothing Then
        o = OpeningDt.ToString("d")
        o = IIf(o.Length > 0, o & " To ", "")
        o += IIf(ClosingDt.ToString("d").Length > 0, ClosingDt.ToString("d"), "")
      End If
      Return o
    End Get
  End Property
  ''' <summary>Pos: 4</summary> 
  Private Pwd_v As String
  Public ReadOnly Property Pwd() As String
    Get
      Return Pwd_v
    End Get
  End Property
  Friend Sub SetPwd(ByVal pwd As String)
    Pwd_v = pwd
  End Sub
  ''' <summary>Pos: [5 - 8 => 4] address</summary> 
  Private Address1_v, Address2_v, Address3_v, Address4_v As String
  Public ReadOnly Property Address1() As String
    Get
      Return Address1_v
    End Get
  End Property
  Public ReadOnly Property Address2() As String
    Get
      Return Address2_v
    End Get
  End Property
  Public ReadOnly Property Address3() As String
    Get
      Return Address3_v
    End Get
  End Property
  Public ReadOnly Property Address4() As String
    Get
      Return Address4_v
    End Get
  End Property
  Friend Sub SetAddress(ByVal add1 As String, ByVal add2 As String, ByVal add3 As String, ByVal add4 As String)
    Address1_v = add1 : Address2_v = add2 : Address3_v = add3 : Address4_v = add4
  End Sub
  ''' <summary>Pos: 9, 10</summary> 
  Private dl_no_v As String
  Public ReadOnly Property dl_no() As String
    Get
      Return dl_no_v
    End Get
  End Property
  ''' <summary>31-Dec-0000 12:00:00 AM</summary> 
  Private dl_dt_v As Date
  Public ReadOnly Property dl_dt() As Date
    Get
      Return dl_dt_v
    End Get
  End Property
  Friend Sub SetDlnoDt(ByVal dlno As String, ByVal dlDt As Date)
    ' The number must not be Nothing, because ToString is called on it. The same holds for
    ' SetRegnoDt and SetTinnoDt.
    dl_no_v = dlno.ToString : dl_dt_v = dlDt
  End Sub
  ''' <summary>Pos: 11, 12</summary> 
  Private reg_no_v As String
  Public ReadOnly Property reg_no() As String
    Get
      Return reg_no_v
    End Get
  End Property
  ''' <summary>31-Dec-0000 12:00:00 AM</summary> 
  Private reg_dt_v As Date
  Public ReadOnly Property reg_dt() As Date
    Get
      Return reg_dt_v
    End Get
  End Property
  Friend Sub SetRegnoDt(ByVal regno As String, ByVal regDt As Date)
    reg_no_v = regno.ToString : reg_dt_v = regDt
  End Sub
  ''' <summary>Pos: 13, 14</summary> 
  Private tin_v As String
  Public ReadOnly Property tin() As String
    Get
      Return tin_v
    End Get
  End Property
  Private tin_dt_v As Date
  ''' <summary>31-Dec-0000 12:00:00 AM</summary> 
  Public ReadOnly Property tin_dt() As Date
    Get
      Return tin_dt_v
    End Get
  End Property
  Friend Sub SetTinnoDt(ByVal tinno As String, ByVal tinDt As Date)
    tin_v = tinno.ToString : tin_dt_v = tinDt
  End Sub
  ''' <summary>Empty 0th(w/o, 4th & 5th T3 table data)</summary>
  Friend Sub Empty()
    ' Strings become empty and dates return to their default, so Period reports "" afterwards.
    CoCode_v = "" : Name_v = "" : OpeningDt_v = Nothing : ClosingDt_v = Nothing : Pwd_v = ""
    Address1_v = "" : Address2_v = "" : Address3_v = "" : Address4_v = ""
    dl_no_v = "" : dl_dt_v = Nothing : reg_no_v = "" : reg_dt_v = Nothing : tin_v = "" : tin_dt_v = Nothing
  End Sub
End Structure

''' <summary>Attached CoCode, Open_dt & Close_dt.</summary>
Public Structure sPeriods
  ''' <summary>0th just order-by-field</summary>
  Public Open_dt, Close_dt As Date
  ''' <summary>
  ''' Uses only shared company state and none of this instance's dates, so every sPeriods value
  ''' gives the same answer.
  ''' </summary>
  Public ReadOnly Property IsCurrentCompany As Boolean
    Get
      Return SystemData.Company.Master.CurCode = SystemData.Company.Master.Info.Code
    End Get
  End Property
  ''' <summary>
  ''' Compares date parts only, so two equal dates, including two unset ones, are valid. The British
  ''' culture is set for the check and SetDefaultCulture is called afterwards.
  ''' </summary>
  Public Function IsThisValid() As Boolean
    oLIB.CULTURE.SetBritish()
    IsThisValid = False
    If Close_dt.Date >= Open_dt.Date Then
      IsThisValid = True
    End If
    oLIB.CULTURE.SetDefaultCulture()
  End Function
  ''' <summary>
  ''' Fails whenever the own period is invalid. If both own dates are unset (default or DateNull),
  ''' any range is accepted. Otherwise d1 and d2 must both be set and in order, and they must cover
  ''' the whole period: a range starting a month before Open_dt and ending on Close_dt passes, while
  ''' one starting a day after Open_dt fails.
  ''' </summary>
  Public Function IsCompareValid(ByVal d1 As Date, ByVal d2 As Date) As Boolean
    oLIB.CULTURE.SetBritish()
    IsCompareValid = False
    ' The nested IsThisValid call resets the culture to default before the remaining checks here
    ' run.
    If IsThisValid() Then
      If (Me.Open_dt.Date = Nothing OrElse Me.Open_dt.Date = oLIB.Dates.DateNull) AndAlso (Me.Close_dt.Date = Nothing OrElse Me.Close_dt.Date = oLIB.Dates.DateNull) Then
        IsCompareValid = True
      Else
        If Not d1.Date = Nothing AndAlso Not d1.Date = oLIB.Dates.DateNull Then
          If Not d2.Date = Nothing AndAlso Not d2.Date = oLIB.Dates.DateNull Then
            If d2.Date >= d1.Date Then
              If d1.Date <= Me.Open_dt.Date AndAlso d2.Date >= Me.Close_dt.Date Then
                IsCompareValid = True
              End If
            End If
          End If
        End If
      End If
    End If
    oLIB.CULTURE.SetDefaultCulture()
  End Function
  ''' <summary>
  ''' Formatting is left to the shared period helper, with both dates passed as stored.
  ''' </summary>
  Public Function Period() As String
    Return SystemData.Company.Period.mkPERIOD(Open_dt, Close_dt)
  End Function
End Structure
End Namespace
