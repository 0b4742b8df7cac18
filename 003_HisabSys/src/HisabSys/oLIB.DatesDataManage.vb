' Shared helpers inside oLIB. Dates handles formatting, parsing and comparison, and Delem holds
' the date delimiter characters for the two SQL dialects. Controls checks form types, and
' DataManage binds BindingSource fields to controls, counts matching rows in a table and shows
' query results in a modal grid window. The date helpers treat Date.MinValue as the empty date:
' the string parsers return it when the text is not a date, and IsNullDate tests for it. Each
' Browse overload here ends in the BindingSource version, which builds its window through
' genBrowForm.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports HisabSys.DataMaster
Imports System.ComponentModel

Namespace HisabSys
Partial Public Class oLIB

    Partial Public Class Dates

        Public Shared ReadOnly Property ToDisplayString(ByVal dt As Date, ByVal centuryOff As Boolean) As String
            Get
                ' centuryOff chooses the two-digit-year pattern. In the .NET format, "/" becomes
                ' the current culture's date separator.
                Return Format(dt, CStr(IIf(centuryOff, Formats.ddMMyy, Formats.ddMMyyyy)))
            End Get
        End Property

        Public Shared ReadOnly Property ToDisplayDate(ByVal dt As Date, ByVal centuryOff As Boolean) As Date
            Get
                ' The date is formatted and parsed back with the same pattern, which drops the
                ' time of day. With centuryOff the year passes through two digits, so the century
                ' comes from the culture's two-digit-year rule, not from dt.
                Return Date.ParseExact(Format(dt, CStr(IIf(centuryOff, Formats.ddMMyy, Formats.ddMMyyyy))), CStr(IIf(centuryOff, Formats.ddMMyy, Formats.ddMMyyyy)), Global.System.Globalization.CultureInfo.CurrentCulture)
            End Get
        End Property

        ''' <summary>
        ''' DateNull and DtMinValue both return Date.MinValue, the value these helpers use for an
        ''' empty date.
        ''' </summary>
        Public Shared ReadOnly Property DateNull() As Date
            Get
                Return Date.MinValue
            End Get
        End Property

        Public Shared Function IsNullDate(ByVal dt1 As Date) As Boolean
            ' Both tests compare against the same value, since DateNull is Date.MinValue.
            Return dt1 = Date.MinValue Or dt1 = DateNull
        End Function

        Public Shared Function IsNullDate(ByVal dt1 As String) As Boolean
            ' Any text that StringToDate cannot read as a date becomes Date.MinValue and so counts
            ' as empty.
            Return Convert.StringToDate(dt1) = DateNull
        End Function

        Public Shared ReadOnly Property DtMinValue() As Date
            Get
                Return Date.MinValue
            End Get
        End Property

        Public Shared Function IsValidYear(ByVal yr As Integer) As Boolean
            ' Only the digit count is checked. 7 and 123 fail, while 25 and any four-digit
            ' positive number pass. Zero and negative years fail.
            If yr > 0 Then
                Dim cYr As String = yr.ToString.Trim
                Return cYr.Length = 2 Or cYr.Length = 4
            Else
                Return False
            End If
        End Function

        Public Shared Function ToMMYear(ByVal mm As Integer, ByVal yy As Integer) As Date
            Dim dtRet As Date
            If Between(mm, 1, 12) And IsValidYear(yy) Then
                ' ToFourDigitYear keeps a four-digit year and expands a two-digit one by the
                ' invariant calendar's rule. The result is always day 1 of the month. A bad month
                ' or year gives Date.MinValue instead of throwing.
                dtRet = New Date(Global.System.Globalization.CultureInfo.InvariantCulture.Calendar.ToFourDigitYear(yy), mm, 1)
            Else
                dtRet = Date.MinValue
            End If
            Return dtRet
        End Function

        Public Shared Function IsSameDate(ByVal dt1 As Date, ByVal dt2 As Date) As Boolean
            ' Only the calendar day is compared, so two times on the same day are equal here,
            ' unlike in IsSameDateTime.
            Return dt1.Date = dt2.Date
        End Function

        Public Shared Function IsSameDate(ByVal dt1 As Date, ByVal dt2 As String) As Boolean
            ' The string goes through CTOD, so text that is not a date compares as Date.MinValue
            ' rather than throwing.
            Return dt1.Date = Convert.CTOD(dt2).Date
        End Function

        Public Shared Function IsSameDate(ByVal dt1 As String, ByVal dt2 As Date) As Boolean
            Return Convert.CTOD(dt1).Date = dt2.Date
        End Function

        Public Shared Function IsSameDateTime(ByVal dt1 As Date, ByVal dt2 As Date) As Boolean
            Return dt1 = dt2
        End Function

#Region " ---------------| CLASSES |-------------------- "

        Class Formats

            Public Shared ReadOnly Property yyyyMMdd() As String
                Get
                    Return "yyyy/MM/dd"
                End Get
            End Property

            Public Shared ReadOnly Property ddMMyyyy() As String
                Get
                    Return "dd/MM/yyyy"
                End Get
            End Property

            Public Shared ReadOnly Property ddMMyy() As String
                Get
                    Return "dd/MM/yy"
                End Get
            End Property

            Public Shared ReadOnly Property Auto() As String
                Get
                    ' CenturyOn is read at each call, and a four-digit year is chosen when it is
                    ' set.
                    Return If(SystemData.Master.CenturyOn, ddMMyyyy, ddMMyy)
                End Get
            End Property

        End Class

#End Region

#Region " =========================== | -----  ModuleM1055 ------ | =========================== "

        Class Convert

            ' from Date Type to short textual date
            Public Shared Function DTOC(ByVal cDATE1 As Date) As String
                ' ToShortDateString uses the current culture, so the order and separator follow
                ' the machine settings.
                Return cDATE1.ToShortDateString()
            End Function

            Public Shared Function DTOC(ByVal cDATE1 As String) As String
                ' An empty string returns empty. Any other text goes through CDate, which throws
                ' when the text is not a date.
                If cDATE1.ToString() = "" Then
                    Return ""
                Else
                    Return DTOC(CDate(cDATE1.ToString))
                End If
            End Function

            ''' <summary>
            ''' Get YYYYMMDD format string for passed date.
            ''' </summary>
            Public Shared ReadOnly Property DTOS(ByVal dt As Date) As String
                Get
                    ' Month and day below 10 get a leading zero, so month 3 gives "03". The year
                    ' is not padded, so the result has eight characters only for years 1000 and
                    ' above.
                    Return CStr(dt.Year.ToString + IIf(dt.Month < 10, "0", "") + dt.Month.ToString + _
                                      IIf(dt.Day < 10, "0", "") + dt.Day.ToString)
                End Get

            End Property

            Public Shared ReadOnly Property Date2yyyyMmDdString(ByVal dt As Date) As String
                Get
                    Return DTOS(dt)
                End Get
            End Property


            ''' <summary>
            ''' Convert YYYYMMDD String into Date
            ''' </summary>
            Public Shared Function STOD(ByVal cDATE1 As String) As Date
                Dim lcDateStr As String
                ' The output follows the order of the culture's short date pattern, split at its
                ' date separator.
                Dim lcDelim As String = CULTURE.Current.ShortDatePattern
                Dim lcSystemDateSeparator As String = CULTURE.Current.DateSeparator
                Dim lcDate As String = ""
                Dim liPos As Integer
                If lcDelim.Contains(lcSystemDateSeparator) Then
                    Dim f() As String = lcDelim.Split(lcSystemDateSeparator)
                    For liPos = 0 To f.Length - 1
                        ' ToLower lets "MM", "M" and "d" match. Each part takes a fixed slice of
                        ' the input: day from index 6, month from 4, year from 0. So "dd/MM/yyyy"
                        ' builds DD/MM/YYYY. A "yy" part still takes all four year digits, and
                        ' input under eight characters makes Substring throw.
                        Select Case f(liPos).ToLower
                            Case "dd", "d"
                                lcDate += CStr(IIf(lcDate <> "", lcSystemDateSeparator, "")) + cDATE1.Substring(6, 2)
                            Case "mm", "m", "mmm", "mmmm"
                                lcDate += CStr(IIf(lcDate <> "", lcSystemDateSeparator, "")) + cDATE1.Substring(4, 2)

                            Case "yy", "yyyy"
                                lcDate += CStr(IIf(lcDate <> "", lcSystemDateSeparator, "")) + cDATE1.Substring(0, 4)
                        End Select
                    Next
                End If
                If lcDate <> "" Then
                    ' The string is returned as a Date, so VB converts it with the current
                    ' culture. This is why the pieces follow the culture's order.
                    Return lcDate
                End If
                ' This is reached when the pattern has no date separator or none of its parts
                ' matched. The fixed day/month/year text is then converted the same way.
                lcDateStr = cDATE1.Substring(6, 2) + "/" + _
                                 cDATE1.Substring(4, 2) + "/" + _
                                 cDATE1.Substring(0, 4)

                Return lcDateStr
            End Function

            ''' <summary>
            ''' Convert YYYYMMDD Format String to Date
            ''' </summary>
            Public Shared Function YyyyMmDdStringToDate(ByVal YYYYMMDD As String) As Date
                Return STOD(YYYYMMDD)
            End Function

            Public Shared Function CTOD(ByVal cDATE1 As String) As Date
                Return StringToDate(cDATE1)
            End Function

            Public Shared Function StringToDate(ByVal cDATE1 As String) As Date
                Dim retDt As Date = Date.MinValue
                ' IsDate guards CDate, so text that is not a date gives Date.MinValue. The short
                ' date string round trip drops the time of day.
                If IsDate(cDATE1) Then
                    retDt = CDate(cDATE1).ToShortDateString
                    Return retDt
                Else
                    Return retDt
                End If
            End Function

            ''' <summary>
            ''' Truncate Time element from Date.
            ''' </summary>
            Public Shared Function TTOD(ByVal cDATE1 As Date) As Date
                ' Formatting to the short date string and parsing it back keeps the date and sets
                ' the time to midnight.
                Return CDate(cDATE1.ToShortDateString)
            End Function

            Public Shared Function TTOD(ByVal cDATE1 As String) As Date
                ' An empty or unreadable string sends Nothing to CDate instead of the text, which
                ' gives the default Date.
                Return TTOD(CDate(IIf(IsNullDate(cDATE1), Nothing, cDATE1)))
            End Function

        End Class

        Class Delem ' Date Delimiters
            Public Const DT_MDB As String = "#"
            Public Const DT_SQL As String = "'"

            Public Shared ReadOnly Property dtDelim(ByVal isMDB As Boolean) As String
                Get
                    ' "#" is chosen for MDB and a single quote otherwise. These are the characters
                    ' that wrap date literals in each dialect.
                    Return If(isMDB, DT_MDB, DT_SQL)
                End Get

            End Property

            Public Shared ReadOnly Property Mdb() As String
                Get
                    Return DT_MDB
                End Get

            End Property

            Public Shared ReadOnly Property SqlServer() As String
                Get
                    Return DT_SQL
                End Get

            End Property


        End Class
#End Region
    End Class

#Region " =========================== | ----- Common Types  | =========================== "

    Public NotInheritable Class CommonTypes

        Public Shared ReadOnly TypeOfDgv As Type = GetType(HisabSys.Controls.DataGridView)
        Public Shared ReadOnly TypeOfDgvSp As Type = GetType(HisabSys.Controls.DataGridViewSp)

    End Class

#End Region

#Region " =========================== | ----- Controls "

    Public NotInheritable Class Controls


        ''' <summary>
        ''' To identify HisabForm or not.
        ''' </summary>
        Public Shared Function IsHisabForm(ByVal frm As Form) As Boolean
            ' Only the direct base type's full name is checked, by substring. A form that derives
            ' from a subclass of oFormBase does not match.
            Return frm.GetType().BaseType.ToString.Contains("oFormBase")
        End Function

        Public Shared Function IsHisabForm(ByVal frm As Control) As Boolean
            Return frm.GetType().BaseType.ToString.Contains("oFormBase")
        End Function

    End Class

#End Region

#Region " =========================== | ----- Data Manager --- | =========================== "

    Partial Public Class DataManage

        ''' <summary>
        ''' The current row's field value is copied into Text once, and no binding is made. Later
        ''' row moves or edits do not reach the control. Nothing happens when oBS is Nothing, fld is
        ''' empty or there is no current row.
        ''' </summary>
        Public Sub SetBindDirect(ByRef oControl As Control, ByRef oBS As BindingSource, fld As String)

            If (oBS IsNot Nothing) And (Not IsEmpty(fld)) Then
                If oBS.Current IsNot Nothing Then
                    oControl.Text = oBS.Current(fld).ToString
                End If
            End If
        End Sub

        ''' <summary>
        ''' Bind BindingSource to Control on equal Property If CBNDPROP Is NULL
        ''' </summary>
        Public Shared Sub SetBIND(ByRef oControl As Control, ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
            ' Passing Nothing makes the five-argument overload bind to "Text".
            SetBIND(oControl, oBS, fld, Nothing, bClear)
        End Sub

        <Description("DataBinding")> _
        Public Shared Sub SetBIND(ByRef oControl As Object, ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
            ' A Nothing or empty property name falls back to "Text". VB treats Nothing as equal to
            ' "", so the second test alone would catch both.
            cBndProp = CStr(IIf(cBndProp Is Nothing Or cBndProp = "", "Text", cBndProp))
            ' The type test is exact. Only the two picker types from Libs.GetTypeOfAEM take this
            ' path, and their subclasses go to the plain branch.
            If oControl.GetType Is Libs.GetTypeOfAEM(eAEMControl.dtPicker) OrElse oControl.GetType Is Libs.GetTypeOfAEM(eAEMControl.mYrPicker) Then
                If bClear Then oControl.DataBindings.Clear()
                Try

                    ' The picker gets the source and field through setMyBS before Value2 is bound.
                    ' Both calls are late-bound, since oControl is Object.
                    oControl.setMyBS("AEM", oBS, fld)
                    oControl.DataBindings.Add("Value2", oBS, fld)

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "oLIB.DataManager.SetBind()")
                End Try
            Else
                ' bClear removes every binding on the control, not just the one for cBndProp.
                ' Without it, binding an already bound property throws, and the message box shows
                ' the error instead of passing it to the caller.
                If bClear Then oControl.DataBindings.Clear()
                Try
                    oControl.DataBindings.Add(cBndProp, oBS, fld)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "oLIB.DataManager.SetBind()")
                End Try
            End If
        End Sub

        <Description("DataBinding with TrimEnd value.")> _
        Public Shared Sub SetBINDTrim(ByRef oControl As Control, ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
            SetBINDTrim(oControl, oBS, fld, Nothing, bClear)
        End Sub
        ''' <summary>
        ''' Bind String value with Trim End after substring 1st.
        ''' </summary>
        <Description("DataBinding with TrimEnd value.")> _
        Public Shared Sub SetBINDTrim(ByRef oControl As Object, ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
            cBndProp = CStr(IIf(cBndProp Is Nothing Or cBndProp = "", "Text", cBndProp))
            If oControl.GetType Is Libs.GetTypeOfAEM(eAEMControl.dtPicker) OrElse oControl.GetType Is Libs.GetTypeOfAEM(eAEMControl.mYrPicker) Then
                If bClear Then oControl.DataBindings.Clear()
                Try

                    oControl.setMyBS("AEM", oBS, fld)
                    ' The pickers get no trim handler; only the plain branch trims.
                    Dim Bnd As New Binding("Value2", oBS, fld)
                    oControl.DataBindings.Add(Bnd)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "oLIB.DataManager.SetBindTrim()")
                End Try

            Else
                If bClear Then oControl.DataBindings.Clear()
                Try
                    Dim Bnd As New Binding(cBndProp, oBS, fld)
                    ' Format runs when a value moves from the source to the control, so trailing
                    ' spaces are hidden on display. With no Parse handler, the control's text is
                    ' written back as it stands.
                    AddHandler Bnd.Format, AddressOf StringToTrimEnd
                    oControl.DataBindings.Add(Bnd)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "oLIB.DataManager.SetBindTrim()")
                End Try
            End If
        End Sub

        Private Shared Sub StringToTrimEnd(ByVal sender As Object, ByVal cevent As ConvertEventArgs)
            ' Values bound for a property that is not a string are left alone. DBNull becomes an
            ' empty string through ToString.
            If cevent.DesiredType IsNot GetType(String) Then
                Exit Sub
            End If
            cevent.Value = cevent.Value.ToString.TrimEnd
        End Sub

        ''' <summary>
        ''' Checks Field value in Table for edit mode Only.
        ''' </summary>
        Private Shared Function IsFieldValuePresent(ByVal pVal As Object, ByVal cFld As String, ByVal cTbl As String, ByVal connString As String, _
                                                    ByVal DataTyp As eDataType, ByVal dataBaseTyp As eDataBaseTyp) As Boolean
            ' The result is True when the count is above zero. A Nothing value returns False
            ' without running a query.
            Dim bRet As Boolean = False
            Dim iret As Integer = -1
            If (pVal IsNot Nothing) Then
                ' The value is appended as text, formatted for its type. Strings go through
                ' Strings.ToSave, dates through Dates.ToSave or Dates.ToSaveSql, and numbers and
                ' booleans through ToString.
                Dim cQuery As String = "SELECT COUNT(" & cFld & ") FROM " & cTbl & " WHERE " & cFld & "="
                Select Case DataTyp
                    Case eDataType.Strings
                        cQuery += Strings.ToSave(pVal.ToString)
                    Case eDataType.Numeric, eDataType.TrueFalse
                        cQuery += pVal.ToString
                    Case eDataType.DateMDB
                        cQuery += Dates.ToSave(pVal)
                    Case eDataType.DateSQL
                        cQuery += Dates.ToSaveSql(CDate(pVal))
                End Select
                Select Case dataBaseTyp
                    Case eDataBaseTyp.MDB
                        iret = CInt(oMDB.Run.GetValue(cQuery, connString))

                    Case eDataBaseTyp.SQLServer
                        iret = CInt(oSQL.Run.GetValue(cQuery, connString))

                    Case eDataBaseTyp.MySQL
                        iret = CInt(oMySQL.Run.GetValue(cQuery, connString))

                    ' A database type not listed runs against the MDB runner.
                    Case Else
                        iret = CInt(oMDB.Run.GetValue(cQuery, connString))
                End Select
                If iret > 0 Then
                    bRet = True
                Else
                End If
            End If
            Return bRet

        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As String, ByVal cIdFld As String, ByVal cTbl As String, _
                ByVal connString As String, ByVal dataBaseTyp As eDataBaseTyp) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Strings, dataBaseTyp)

        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Integer, ByVal cIdFld As String, ByVal cTbl As String, _
        ByVal connString As String, ByVal dataBaseTyp As eDataBaseTyp) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Numeric, dataBaseTyp)
        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Decimal, ByVal cIdFld As String, ByVal cTbl As String, _
                ByVal connString As String, ByVal dataBaseTyp As eDataBaseTyp) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Numeric, dataBaseTyp)
        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Double, ByVal cIdFld As String, ByVal cTbl As String, _
                         ByVal connString As String, ByVal dataBaseTyp As eDataBaseTyp) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Numeric, dataBaseTyp)
        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Date, ByVal cIdFld As String, ByVal cTbl As String, _
                         ByVal connString As String, ByVal dataBaseTyp As eDataBaseTyp) As Boolean
            ' When a database type is given, a Date is formatted with the DateSQL case even if MDB
            ' is passed. The overload without one uses DateMDB.
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.DateSQL, dataBaseTyp)
        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As String, ByVal cIdFld As String, ByVal cTbl As String, _
                         ByVal connString As String) As Boolean
            ' Each overload without a database type queries through the MDB runner.
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Strings, eDataBaseTyp.MDB)

        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Integer, ByVal cIdFld As String, ByVal cTbl As String, _
        ByVal connString As String) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Numeric, eDataBaseTyp.MDB)
        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Decimal, ByVal cIdFld As String, ByVal cTbl As String, _
                ByVal connString As String) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Numeric, eDataBaseTyp.MDB)
        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Double, ByVal cIdFld As String, ByVal cTbl As String, _
                         ByVal connString As String) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.Numeric, eDataBaseTyp.MDB)
        End Function

        Public Shared Function IsFieldValuePresent(ByVal cID As Date, ByVal cIdFld As String, ByVal cTbl As String, _
                         ByVal connString As String) As Boolean
            Return IsFieldValuePresent(cID, cIdFld, cTbl, connString, eDataType.DateMDB, eDataBaseTyp.MDB)
        End Function

        Public Overloads Shared Sub Browse(ByVal bs As BindingSource, Optional ByVal cTitle As String = "", Optional ByVal nWidth As Integer = 0, _
                                 Optional ByVal nHeight As Integer = 0, _
                                 Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells)
            ' The grid fills the window and is bound to bs itself, so moving between rows in the
            ' grid moves the caller's BindingSource position.
            Dim DGV As New HisabSys.Controls.DataGridView
            With DGV
                ._RayDefaultState = True
                .Dock = DockStyle.Fill
                .DataSource = bs
                .AutoSizeColumnsMode = WidthResizable
            End With
            With genBrowForm(cTitle, nWidth, nHeight, DGV)
                ' The row count is added to the title only when there are rows.
                If bs.Count > 0 Then
                    .Text += " [Rows: " + bs.Count.ToString + "]"
                End If
                ' ShowDialog blocks until the window is closed, and the form and its grid are then
                ' disposed.
                .ShowDialog()
                .Dispose()
            End With
        End Sub

        Private Shared Function genBrowForm(ByVal cTitle As String, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal DGV As Global.System.Windows.Forms.DataGridView) As oFormBase
            Dim frm As New oFormBase
            With frm
                .Width = 800
                .Height = 600
                If (IsEmpty(cTitle)) Then
                    .Text = "Browse"
                Else
                    .Text = cTitle
                End If
                ' A width from 1 to 99 becomes 150, not 100, and zero or less keeps 800. So 50
                ' gives 150, and 120 stays 120.
                If nWidth > 0 Then
                    If nWidth < 100 Then
                        nWidth = 150
                    End If
                    .Width = nWidth
                End If
                ' A height from 1 to 84 is raised to 85, and zero or less keeps 600.
                If (nHeight > 0) Then
                    If nHeight < 85 Then
                        nHeight = 85
                    End If
                    .Height = nHeight
                End If
                With .HisabForm
                    .EscCloseSupport = True
                    .MaximizeBox = True
                    .MinimizeBox = True
                    .StartPosition = eFormPosition.Center
                End With
                .Controls.Add(DGV)
            End With
            Return frm
        End Function

        Public Overloads Shared Sub Browse(ByVal dt As DataTable, Optional ByVal cTitle As String = "", Optional ByVal nWidth As Integer = 0, _
                                 Optional ByVal nHeight As Integer = 0, _
                                 Optional ByVal WidthResizable As DataGridViewAutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
            ' A new BindingSource wraps the table. Its default sizing, AllCellsExceptHeader,
            ' differs from the DisplayedCells default of the BindingSource overload.
            Dim bs As New BindingSource
            bs.DataSource = dt
            Browse(bs, cTitle, nWidth, nHeight, WidthResizable)

        End Sub

        Public Shared Sub BrowseSql(ByVal sql As String, Optional ByVal cTitle As String = "", Optional ByVal nWidth As Integer = 0, Optional ByVal nHeight As Integer = 0, Optional ByVal dbtyp As eDataBaseTyp = eDataBaseTyp.MDB, Optional ByVal connTyp As eConnString = eConnString.Bussiness, Optional ByVal bAutoResize As Boolean = False)
            Dim bs As New BindingSource

            ' A dbtyp value not listed leaves the source unset, and the grid opens empty.
            Select Case dbtyp
                Case eDataBaseTyp.MDB
                    bs.DataSource = oMDB.openQuery(sql, connTyp)

                Case eDataBaseTyp.SQLServer
                    bs.DataSource = oSQL.openQuery(sql, connTyp, -100)

                Case eDataBaseTyp.MySQL
                    bs.DataSource = oMySQL.openQuery(sql, connTyp)

            End Select

            ' bAutoResize chooses between Fill and None. IIf returns Object, which VB converts
            ' back to the enum.
            Browse(bs, cTitle, nWidth, nHeight, IIf(bAutoResize, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None))

        End Sub

    End Class

#End Region

End Class
End Namespace
