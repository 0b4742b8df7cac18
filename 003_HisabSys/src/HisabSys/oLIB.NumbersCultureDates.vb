' Gathers helpers that a WinForms accounting program calls directly: month-name lists, the local
' IPv4 address, file timestamps, opening Explorer on a file, printer-helper factories, DBNull and
' list tests, Indian-style number formatting, thread-culture switching, bulk enabling of controls
' inside containers, and date-to-string and date-to-SQL conversion. Much of it reads or changes
' the culture of the current thread (Thread.CurrentThread.CurrentCulture), so parsing and
' formatting results depend on which culture setter ran last. STOD itself switches the thread to
' the master culture after parsing. The local IP address is cached in IPAddress_v after the first
' successful lookup.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Devices
Imports HisabSys.oLIB.TSQL
Imports System.Threading
Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Net.Sockets


Namespace HisabSys
Partial Public Class oLIB

    ''' <summary>
    ''' Builds a 14-slot array in which slot 0 holds "None", slots 1 to 12 hold the current
    ''' culture's month names in order, and slot 13 stays Nothing. Filtering out empty names drops
    ''' the blank 13th entry that twelve-month calendars return. If fewer than 12 non-empty names
    ''' remain, monthNames(T - 1) throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function MonthListEx() As String()
        Dim monthNames() As String
        monthNames = New String() {}
        Dim allNames() As String
        allNames = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames

        'this method is useful in case you use arabic month names and want to remove 13th month name.
        'In the month names you need to filter empty ones only
        monthNames = allNames.Where(Function(M) Not String.IsNullOrEmpty(M)).ToArray()

        Dim list As String()
        ' ReDim takes an upper bound, so list(13) gives indexes 0 to 13.
        ReDim list(13)
        list(0) = "None"

        Dim T As Integer
        ' Each name shifts up by one slot, so list(1) = monthNames(0) and list(12) =
        ' monthNames(11).
        For T = 1 To 12
            list(T) = monthNames(T - 1)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Returns the filtered month names widened to indexes 0 to 13. Months fill slots 0 to 11,
    ''' "None" goes in slot 12 and slot 13 stays Nothing. If the culture yields 13 non-empty names,
    ''' the 13th is overwritten by "None".
    ''' </summary>
    Public Shared Function MonthList13() As String()
        Dim monthNames() As String
        monthNames = New String() {}
        Dim allNames() As String
        allNames = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames

        'this method is useful in case you use arabic month names and want to remove 13th month name.
        'In the month names you need to filter empty ones only
        monthNames = allNames.Where(Function(M) Not String.IsNullOrEmpty(M)).ToArray()
        ReDim Preserve monthNames(13)
        monthNames(12) = "None"
        Return monthNames
    End Function

    ''' <summary>
    ''' Resolves the machine's own host name through DNS and scans every returned address. Each IPv4
    ''' (InterNetwork) match overwrites the previous one, so the last IPv4 address in the list wins.
    ''' The result is Nothing when there is none. DNS failures propagate as exceptions.
    ''' </summary>
    Public Shared Function GetIPAddress() As IPAddress
        Dim address As IPAddress
        address = Nothing

        Dim hostName As String
        hostName = Dns.GetHostName()

        Dim ipAdds As IPHostEntry
        ipAdds = Dns.GetHostEntry(hostName)

        For Each ip As IPAddress In ipAdds.AddressList
            If ip.AddressFamily = AddressFamily.InterNetwork Then
                address = ip
            End If
        Next
        Return address
    End Function

    ''' <summary>
    ''' The lookup runs on the first read and is stored in IPAddress_v. A Nothing result is not
    ''' remembered, so a host without IPv4 repeats the DNS lookup on every read.
    ''' </summary>
    Public Shared ReadOnly Property IPAddress() As IPAddress
        Get
            If IPAddress_v Is Nothing Then
                IPAddress_v = GetIPAddress()
            End If
            Return IPAddress_v
        End Get
    End Property


    ''' <summary>
    ''' Returns Date.MinValue when the name is empty or the file cannot be found. Otherwise it
    ''' returns the timestamp that FileDateTime reports.
    ''' </summary>
    Public Shared Function GetFileDateTime(fileNm As String) As DateTime
        Dim dt As Date
        dt = Date.MinValue

        If Not IsEmpty(fileNm) Then
            Dim bExists As Boolean
            bExists = System.IO.File.Exists(fileNm)
            If Not bExists Then
                ' The name is rewritten so that a relative name is tried again under the
                ' application's startup folder. The second existence check and FileDateTime both
                ' use this joined path.
                fileNm = AddBs(Application.StartupPath) & fileNm
                bExists = System.IO.File.Exists(fileNm)
            End If

            If bExists Then
                dt = FileDateTime(fileNm)
            End If

        End If

        Return dt

    End Function


    ''' <summary>
    ''' Runs explorer with the /select switch so the folder opens with the file highlighted. The
    ''' whole path is quoted so that spaces survive. Returns Shell's process ID, or -1 when either
    ''' part is empty, without starting anything.
    ''' </summary>
    Public Shared Function OpenExplorer(path As String, file As String, Optional winStyle As AppWinStyle = AppWinStyle.NormalFocus) As Integer
        If Not IsEmpty(path) And Not IsEmpty(file) Then
            Return Shell("explorer /select,""" & AddBs(path) & file & """", winStyle)
        Else
            Return -1
        End If

    End Function


    ''' <summary>
    ''' Splits the full path with Files.JustPath and Files.JustFName and forwards the parts to the
    ''' two-argument overload.
    ''' </summary>
    Public Shared Function OpenExplorer(fileWithPath As String, Optional winStyle As AppWinStyle = AppWinStyle.NormalFocus) As Integer
        Dim path As String = ""
        Dim file As String = ""
        path = Files.JustPath(fileWithPath)
        file = Files.JustFName(fileWithPath)

        Return OpenExplorer(AddBs(path), file, winStyle)

    End Function

    Public Class Print

        ''' <summary>
        ''' Each read creates a new DGVPrinter, so settings made on one read are lost on the next.
        ''' Callers must keep the instance in a variable before configuring it.
        ''' </summary>
        Public Shared ReadOnly Property DGV As DGVPrinterHelper.DGVPrinter

            Get
                Return New DGVPrinterHelper.DGVPrinter()
            End Get


        End Property

        Public Shared ReadOnly Property DGV2 As DGVPrinterHelper.DGVPrinter

            Get
                Return New DGVPrinterHelper.DGVPrinter()
            End Get
        End Property

        Public Shared Sub SetHisabBillPaperToDefaultPrinter()
            Reports.PaperToPrinter.SetHisabBillPaperSizeToDefaultPrinter()
        End Sub

    End Class


    Public Class VFP

        ''' <summary>
        ''' Only DBNull triggers the substitute. Nothing and every other value are returned
        ''' unchanged.
        ''' </summary>
        Public Shared Function NVL(exp1 As Object, exp2 As Object) As Object
            If IsDBNull(exp1) Then
                Return exp2
            Else
                Return exp1
            End If
        End Function

        ''' <summary>
        ''' Splits fldList on commas and compares each item with the test text after trimming and
        ''' lower-casing both. For example, " Qty " matches "rate, qty ,amt" at the second item. An
        ''' empty list yields one empty item, so only a blank test value matches it.
        ''' </summary>
        Public Shared Function IsInList(cTestExpr As String, fldList As String) As Boolean
            Dim r As Boolean
            r = False
            Dim s() As String
            s = fldList.Split(","c)
            Dim i As Integer
            For i = 0 To UBound(s)
                If cTestExpr.ToString.ToLower.Trim = s(i).ToString.ToLower.Trim Then
                    r = True
                    Exit For
                End If
            Next i
            Return r
        End Function

        Public Shared Function InList(cTestExpr As String, fldList As String) As Boolean
            Return IsInList(cTestExpr, fldList)
        End Function

    End Class


    Public Class Numbers
        Public Sub New()
        End Sub

        '1234567.12
        '12,34,567.12
        Public Shared Function FormatToIndianNotation(amount As Decimal) As String
            Dim strAmount As String = amount.ToString()
            Dim str1 As String = ""
            Dim str2 As String = ""
            If strAmount.Contains(".") Then
                Dim tempstr() As String = Split(strAmount, ".")
                str2 = tempstr(1)
                strAmount = tempstr(0)
            End If
            Dim strSign As String = ""
            If strAmount.StartsWith("-") Then
                strSign = "-"
                strAmount = strAmount.Substring(1)
            End If
            ' Whole parts shorter than three digits skip this step. The loop then copies them
            ' unchanged, so -12 becomes "-12".
            If strAmount.Length >= 3 Then
                str1 = strAmount.Substring(strAmount.Length - 3)
                strAmount = strAmount.Remove(strAmount.Length - 3)
            End If
            While (strAmount.Length <> 0)
                If strAmount.Length <= 2 Then

                    If str1.Length <> 0 Then
                        str1 = strAmount + "," + str1
                    Else
                        str1 = strAmount
                    End If
                    strAmount = ""
                Else
                    str1 = strAmount.Substring(strAmount.Length - 2) + "," + str1
                    strAmount = strAmount.Remove(strAmount.Length - 2)
                End If
            End While
            ' The point and fraction are added back only when a fraction was split off.
            Return strSign + str1 + IIf((str2 <> ""), ".", "") + str2
        End Function
        ''' <summary>
        ''' To check value whether it is a Number or not. 
        ''' </summary>
        ''' <param name="o">Value for checking</param>
        ''' <returns>ByVal as boolean</returns>
        Public Shared Function IsInteger(o As Object) As Boolean
            ' Tests the boxed runtime type only. Numeric strings, Byte and Decimal values all
            ' return False.
            If TypeOf o Is Long Then Return True
            If TypeOf o Is Integer Then Return True
            If TypeOf o Is Short Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Checks the boxed runtime type, as IsInteger does. Numeric text returns False.
        ''' </summary>
        Public Shared Function IsDecimal(o As Object) As Boolean
            If TypeOf o Is Decimal Then Return True
            If TypeOf o Is [Single] Then Return True
            If TypeOf o Is [Double] Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Function for Converting Null Data to Zero Or 
        ''' Specific Null Replace Value
        ''' </summary>
        ''' <param name="n">Object</param>
        ''' <param name="nulVal">Null  Value</param>
        Public Shared Function NulRpl(n As Object, nulVal As Integer) As Integer
            ' DBNull or non-numeric input gives nulVal. Numeric input is converted to Integer on
            ' return, so text "12.6" becomes 13, and values beyond the Integer range throw
            ' OverflowException.
            Return IIf(IsDBNull(n), nulVal, IIf(IsNumeric(n), n, nulVal))
        End Function

        Public Shared Function NulRpl(n As Object) As Integer
            ' Same rule as the overload above, with 0 as the replacement.
            Return IIf(IsDBNull(n), 0, IIf(IsNumeric(n), n, 0))
        End Function

        Public Class Formats
            Public Const PERCENT As String = "#0.00"
            Public Const AMOUNT As String = "########0.00"
            ''' <summary>
            ''' In .NET custom formats, commas only switch grouping on, and group widths come from
            ''' the formatting culture's NumberGroupSizes. This pattern therefore yields
            ''' 12,34,567.00 only under a culture grouped as 3 then 2.
            ''' </summary>
            Public Const AMOUNT_WITH_COMMA As String = "##,##,##0.00"
            Public Const N0 As String = "N0"
            Public Const N2 As String = "N2"
            Public Const N3 As String = "N3"
            Public Const N4 As String = "N4"

            Friend Shared Function India() As CultureInfo
                Return Indian()
            End Function

            ''' <summary>
            ''' Creates a fresh, writable en-IN culture and sets its NumberDecimalDigits to
            ''' deciPlace. That setting affects "N" or "F" formats that give no explicit precision.
            ''' Clearing the local variable afterwards does not undo the change on the returned
            ''' culture.
            ''' </summary>
            Public Shared Function Indian(Optional deciPlace As Integer = 2) As CultureInfo
                Dim indNumberGroup As Integer()
                indNumberGroup = New Integer() {3, 2}
                Dim cultureSetting As CultureInfo
                cultureSetting = New CultureInfo("en-IN")
                Dim InNumberFormat = cultureSetting.NumberFormat
                InNumberFormat.NumberDecimalDigits = deciPlace
                InNumberFormat = Nothing
                Return cultureSetting
            End Function

            Public Shared Function IndianFormated(no As Integer, Optional deciPlace As Integer = 2) As String
                Return ModuleSystem.Indian(no, deciPlace)
            End Function
            Public Shared Function IndianFormated(no As Double, Optional deciPlace As Integer = 2) As String
                Return ModuleSystem.Indian(no, deciPlace)
            End Function
            Public Shared Function IndianFormated(no As Decimal, Optional deciPlace As Integer = 2) As String
                Return ModuleSystem.Indian(no, deciPlace)
            End Function

            ''' <summary>
            ''' The "P" specifier multiplies by 100 and uses en-IN's percent pattern, so 1 gives
            ''' 100.00 followed by the percent sign, with deciPlace 2.
            ''' </summary>
            Public Shared Function PercentFormated(no As Integer, Optional deciPlace As Integer = 2) As String
                ' convert the value to a string
                Return no.ToString("P" & deciPlace.ToString, Formats.India)

            End Function

            Public Shared Function PercentFormated(no As Double, Optional deciPlace As Integer = 2) As String
                Return no.ToString("P" & deciPlace.ToString, Formats.India)
            End Function

            Public Shared Function PercentFormated(no As Decimal, Optional deciPlace As Integer = 2) As String
                Return no.ToString("P" & deciPlace.ToString, Formats.India)
            End Function

            ''' <summary>
            ''' "C" plus the digit count formats with en-IN's currency symbol and grouping, so
            ''' 1234567 shows as 12,34,567.00 after the symbol.
            ''' </summary>
            Public Shared Function CurrencyFormated(no As Integer, Optional deciPlace As Integer = 2) As String
                Return no.ToString("C" & deciPlace.ToString, Formats.India)
            End Function

            Public Shared Function CurrencyFormated(no As Double, Optional deciPlace As Integer = 2) As String
                Return no.ToString("C" & deciPlace.ToString, Formats.India)
            End Function

            Public Shared Function CurrencyFormated(no As Decimal, Optional deciPlace As Integer = 2) As String
                Return no.ToString("C" & deciPlace.ToString, Formats.India)
            End Function

        End Class

    End Class

    'http://support.microsoft.com/kb/306022
    Public Class CULTURE

        'see also CULTUREINFO class


        Public Shared ReadOnly Property GetBritish As System.Globalization.CultureInfo
            Get
                Return New System.Globalization.CultureInfo("en-GB")
            End Get

        End Property

        ''' <summary>
        ''' Changes only the formatting culture of the calling thread. The UI culture and other
        ''' threads are not touched.
        ''' </summary>
        Friend Shared Sub SetBritish()
            With System.Threading.Thread.CurrentThread
                .CurrentCulture = New System.Globalization.CultureInfo("en-GB")
            End With
        End Sub

        Friend Shared Sub SetAmerica()
            With System.Threading.Thread.CurrentThread
                .CurrentCulture = New System.Globalization.CultureInfo("en-US")
            End With
        End Sub

        Public Shared ReadOnly Property GetAmerica As System.Globalization.CultureInfo
            Get
                Return New System.Globalization.CultureInfo("en-US")
            End Get
        End Property


        ''' <summary>
        ''' Assigns the master culture object to the thread and then rewrites that same object's
        ''' short date pattern. The new pattern is therefore visible to thread formatting. If that
        ''' culture is read-only, setting the pattern throws InvalidOperationException.
        ''' </summary>
        Friend Shared Sub SetDefaultCulture()
            SetCulture(SystemData.Master.CurrentCulture)
            SET_DATE_CULTURE(SystemData.Master.CurrentCulture)
        End Sub

        Friend Shared Sub SetSystemCulture()
            SetCulture(SystemData.Master.SystemCulture)
        End Sub

        ''' <summary>
        ''' Stores a new en-IN culture in SystemData.Master. The thread is switched, with the date
        ''' pattern applied, only when it is not already en-IN. An existing en-IN thread culture
        ''' keeps its current date pattern.
        ''' </summary>
        Public Shared Sub SetHisabCulture()
            Dim hisabCulture = oLIB.CULTURE.GetIndia
            SystemData.Master.SetCulture(hisabCulture)
            If Not oLIB.CULTURE.IsIndian Then SetIndiaCulture()
        End Sub

        ''' <summary>
        ''' Mutates the given culture in place and picks a four-digit-year or two-digit-year short
        ''' pattern from SystemData.Master.CenturyOn.
        ''' </summary>
        Private Shared Sub SET_DATE_CULTURE(culture As System.Globalization.CultureInfo)
            With culture
                With .DateTimeFormat
                    If SystemData.Master.CenturyOn Then
                        .ShortDatePattern = oLIB.Dates.Formats.ddMMyyyy
                    Else
                        .ShortDatePattern = oLIB.Dates.Formats.ddMMyy
                    End If
                End With
            End With
        End Sub

        ''' <summary>
        ''' The thread culture getter returns the instance just assigned, so SET_DATE_CULTURE edits
        ''' the culture that the thread now uses.
        ''' </summary>
        Friend Shared Sub SetIndiaCulture()
            With System.Threading.Thread.CurrentThread
                .CurrentCulture = New System.Globalization.CultureInfo("en-IN")
                SET_DATE_CULTURE(.CurrentCulture)
            End With
        End Sub

        Public Shared Function GetIndia() As System.Globalization.CultureInfo
            Return New System.Globalization.CultureInfo("en-IN")
        End Function

        Public Shared Function IsIndian(culture As System.Globalization.CultureInfo) As Boolean
            ' CultureInfo.ToString returns the culture name, so this is a text match on "en-IN".
            Return culture.ToString.Contains("en-IN")
        End Function

        Public Shared Function IsIndian() As Boolean
            Return System.Threading.Thread.CurrentThread.CurrentCulture.ToString.Contains("en-IN")
        End Function
        Public Shared ReadOnly Property IndianCurrencySymbol As String
            Get
                Return oLIB.CULTURE.GetIndia.NumberFormat.CurrencySymbol
            End Get
        End Property

        ''' <summary>
        ''' Applies 3-then-2 digit grouping only to cultures not named en-IN, by mutating their
        ''' NumberFormat. For example, N0 on 1234567 then gives 12,34,567. A read-only culture
        ''' throws when this runs.
        ''' </summary>
        Private Shared Sub SetIndiaNumberGroupSizes(ByVal culture As System.Globalization.CultureInfo)
            If oLIB.CULTURE.IsIndian(culture) = False Then
                With culture.NumberFormat
                    .NumberGroupSizes = New Integer() {3, 2}
                End With
            End If
        End Sub

        Public Shared Sub SetIndiaNumberSizes(ByVal culture As System.Globalization.CultureInfo)
            SetIndiaNumberGroupSizes(culture)
        End Sub

        Public Shared Sub SetIndiaNumberSizes()
            ' Passes the thread's live culture, so later formatting on this thread uses the new
            ' grouping.
            SetIndiaNumberGroupSizes(CurrentCulture)
        End Sub


        Public Shared ReadOnly Property CurrentCulture() As System.Globalization.CultureInfo
            Get
                Return System.Threading.Thread.CurrentThread.CurrentCulture
            End Get
        End Property

        Friend Shared Sub SetCulture(ByVal culture As System.Globalization.CultureInfo)
            With System.Threading.Thread.CurrentThread
                .CurrentCulture = culture
            End With
        End Sub


        ''' <summary>
        ''' Populate a view with all available cultures.
        ''' </summary>
        ''' <param name="lv">The view to populate.</param> 
        Public Shared Sub CultureNameList(ByRef lv As ListView)
            lv.View = View.Details
            lv.Columns.Add("Name")
            lv.Columns.Add("EnglishName")
            lv.Columns.Add("LCID")
            lv.Columns.Add("ID")
            lv.Columns(1).Width = 150
            lv.Columns(2).Width = 50
            Dim cult As CultureInfo
            For Each cult In CultureInfo.GetCultures(CultureTypes.SpecificCultures)
                Dim newitem As New ListViewItem(cult.Name)
                newitem.SubItems.Add(cult.EnglishName)
                newitem.SubItems.Add(CStr(cult.LCID))
                newitem.SubItems.Add("H" + cult.LCID.ToString("X4"))
                lv.Items.Add(newitem)
            Next
        End Sub

        ''' <summary>
        ''' Populate a view with all available cultures.
        ''' </summary>
        ''' <param name="lv">The view to populate.</param> 
        Public Shared Sub CurrencySymbolList(ByRef lv As ListView)
            lv.View = View.Details
            lv.Columns.Add("DisplayName")
            lv.Columns.Add("CurrencySymbol")
            lv.Columns(0).Width = 200
            lv.Columns(1).Width = 120
            Dim cult As CultureInfo
            For Each cult In CultureInfo.GetCultures(CultureTypes.SpecificCultures)
                Dim numinfo As NumberFormatInfo = cult.NumberFormat
                Dim newitem As New ListViewItem(cult.DisplayName)
                newitem.SubItems.Add(numinfo.CurrencySymbol)
                lv.Items.Add(newitem)
            Next
        End Sub

        ''' <summary>
        ''' Every property reads the thread culture at call time, so values change after any of the
        ''' culture setters above runs.
        ''' </summary>
        Public Class [Current]
            Public Shared ReadOnly Property ShortDatePattern() As String
                Get
                    Return Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
                End Get
            End Property

            Public Shared ReadOnly Property DateSeparator() As String
                Get
                    Return Culture.DateTimeFormat.DateSeparator
                End Get
            End Property

            Public Shared ReadOnly Property CurrencySymbol() As String
                Get
                    Return Culture.NumberFormat.CurrencySymbol
                End Get
            End Property

            Public Shared ReadOnly Property Culture() As CultureInfo
                Get
                    Return Thread.CurrentThread.CurrentCulture
                End Get
            End Property
        End Class

    End Class

    ''' <summary>
    ''' Container helper.
    ''' GroupBox, Panel, SplitContainer, TabControl, TableLayoutPanel, FlowLayoutPanel.
    ''' </summary>
    Public Class ContainerC
        ''' <summary>
        ''' Compares exact runtime types, so subclasses do not count. TabPage, for example, derives
        ''' from Panel but is not treated as a container. Six throwaway controls are created on each
        ''' call, and passing Nothing throws NullReferenceException.
        ''' </summary>
        Public Shared Function isContainer(ByRef o As Object) As Boolean
            Dim groupBox As New GroupBox
            Dim panel As New Panel
            Dim splitContainer As New SplitContainer
            Dim tabControl As New TabControl
            Dim tableLayoutPanel As New TableLayoutPanel
            Dim flowLayoutPanel As New FlowLayoutPanel

            If o.GetType() Is groupBox.GetType() Then Return True
            If o.GetType() Is panel.GetType() Then Return True
            If o.GetType() Is splitContainer.GetType() Then Return True
            If o.GetType() Is tabControl.GetType() Then Return True
            If o.GetType() Is tableLayoutPanel.GetType() Then Return True
            If o.GetType() Is flowLayoutPanel.GetType() Then Return True

            Return False
        End Function

        ''' <summary>
        ''' A non-container returns 0 untouched. A container whose BorderStyle is None has only its
        ''' own Enabled flag set and counts as 1. Any other container has each direct child set:
        ''' nested containers go through EnableAllSubControls and add its count, and plain controls
        ''' add 1 each.
        ''' </summary>
        Public Shared Function EnableAll(ByRef o As Object, bEnable As Boolean) As Integer
            Dim t As Integer = 0
            If isContainer(o) Then
                Dim bDisableWhichIsNone As Boolean = False


                ' BorderStyle is read late-bound. Types without it, such as GroupBox and
                ' TabControl, throw here, and the exception is swallowed, so their children are
                ' processed one by one.
                Try
                    If o.BorderStyle = BorderStyle.None Then
                        bDisableWhichIsNone = True
                    End If
                Catch ex As Exception
                End Try

                Dim i As Integer

                If Not bDisableWhichIsNone Then
                    For i = 0 To o.Controls.Count - 1
                        If isContainer(o.Controls(i)) Then
                            t += EnableAllSubControls(o.Controls(i), bEnable)
                        Else
                            o.Controls(i).Enabled = bEnable
                            t += 1
                        End If
                    Next
                Else
                    o.Enabled = bEnable
                    t += 1
                End If


            End If
            Return t
        End Function

        Public Shared Function EnableAll(ByRef o As Object) As Integer
            Return EnableAll(o, True)
        End Function

        Public Shared Function DisableAll(ByRef o As Object) As Integer
            Return EnableAll(o, False)
        End Function


        ''' <summary>
        ''' Containers are forced to Enabled = True so that their children can respond. Only leaf
        ''' controls receive bEnable, and nested containers are walked through the child variant.
        ''' </summary>
        Private Shared Sub CallRecursiveSetEnabDisab(ByVal aForm As Control, ByVal bEnable As Boolean)
            Dim ctl As Control

            For Each ctl In aForm.Controls
                If isContainer(ctl) Then
                    ctl.Enabled = True
                    CallRecursiveSetEnabDisab_Child(ctl, bEnable)
                Else
                    ctl.Enabled = bEnable
                End If
            Next
        End Sub

        Private Shared Sub CallRecursiveSetEnabDisab_Child(ByVal n As Control, ByVal bEnable As Boolean)
            Dim ctl As Control
            For Each ctl In n.Controls

                If isContainer(ctl) Then
                    ctl.Enabled = True
                    CallRecursiveSetEnabDisab_Child(ctl, bEnable)
                Else
                    ctl.Enabled = bEnable
                End If
            Next

        End Sub

    End Class


    Partial Public Class Dates

        ''' <summary>
        ''' Returns the local time including the time of day, not just the date.
        ''' </summary>
        Public Shared ReadOnly Property SysDate() As Date
            Get
                Return DateTime.Now
            End Get
        End Property

        'ToDate
        ''' <summary>
        ''' Date datatype to date datatype
        ''' </summary>
        ''' <param name="cDATE1">Date</param>
        ''' <returns>A Date</returns>
        Public Shared Function TTOD(cDATE1 As DateTime) As Date
            Return CDate(cDATE1.ToShortDateString)
        End Function
        Public Shared Function TTOD(cDATE1 As String) As Date
            ' A null-date string becomes Nothing, which CDate turns into the default Date,
            ' 01/01/0001. Any other text is parsed under the current culture.
            Return TTOD(CDate(IIf(IsNullDate(cDATE1), Nothing, cDATE1)))
        End Function
        ''' <summary>
        ''' Date datatype to date string.
        ''' The string contain notation of date with the current culture date separator but the month, date and year 
        ''' not necessarily in msdayy,sdmy sequence.
        ''' </summary>
        ''' <param name="cDATE1">A date.</param>
        ''' <returns>Date string with current culture.</returns>
        Public Shared Function DTOC(cDATE1 As DateTime) As String
            Return cDATE1.ToShortDateString
        End Function
        Public Shared Function DTOC(cDATE1 As String) As String
            ' Empty input returns an empty string. Other text must parse as a date under the
            ' current culture, or CDate throws.
            If cDATE1.ToString = "" Then Return ""
            Return DTOC(CDate(cDATE1.ToString))
        End Function

        ''' <summary>
        ''' Date datatype to year-sort-day string.
        ''' Works even if edit master date format is changed by user (eg dd/mm/yyyy).
        ''' (This func result independent from computer clock date.)
        ''' </summary>
        ''' <param name="dt">A date.</param>
        ''' <returns>Date string.</returns>
        Public Shared Function DTOS(dt As Date) As String
            Return dt.Year.ToString & _
            IIf(dt.Month < 10, "0", "") & dt.Month.ToString & _
            IIf(dt.Day < 10, "0", "") & dt.Day.ToString
        End Function

        'Date in any string form to date datatype
        ''' <summary>
        ''' Convert user's system format to date data type (eg dd/mm/yyyy to yyyy/mm/dd).
        ''' use of this function is obsolate.
        ''' </summary>
        ''' <param name="cDATE1">A date string.</param>
        ''' <returns>A date.</returns>
        Public Shared Function STOD(cDATE1 As String) As Date
            Dim CurFormat As String
            CurFormat = oLIB.CULTURE.Current.ShortDatePattern
            Dim FldsPos As Integer

            Dim DatSep As String
            DatSep = oLIB.CULTURE.Current.DateSeparator

            Dim dateText As String
            dateText = ""

            If CurFormat.Contains(DatSep) Then

                Dim delArgts() As String
                ' Only the first character of the separator is used for splitting the pattern.
                delArgts = CurFormat.Split(CChar(DatSep))

                Dim Fld As String
                For FldsPos = 0 To delArgts.Length - 1
                    Fld = delArgts(FldsPos)


                    Select Case Fld.ToLower
                        ' Only d/dd day, m-style month and yy/yyyy year fields match,
                        ' case-insensitively. The year always takes
                        ' four characters, even for yy.
                        Case "dd", "d" 'dd,d
                            ' Each matched pattern field appends its slice of the input, joined
                            ' with the culture separator. The output thus follows the pattern's
                            ' order, such as day, month, year for a dd/MM/yyyy pattern.
                            dateText = dateText + IIf(dateText <> "", DatSep, "") + cDATE1.Substring(6, 2)
                        Case "mm", "mmm", "mmmm", "m"
                            dateText = dateText + IIf(dateText <> "", DatSep, "") + cDATE1.Substring(4, 2)
                        Case "yy", "yyyy"
                            dateText = dateText + IIf(dateText <> "", DatSep, "") + cDATE1.Substring(0, 4)
                    End Select
                Next

            End If

            If dateText <> "" Then
                ' The text follows the current short date pattern, so it is parsed under the
                ' current culture. Afterwards the thread is set to Master's culture with its date
                ' pattern, not back to whatever it was before.
                Dim sdate As Date
                sdate = CDate(dateText)
                CULTURE.SetDefaultCulture()
                Return sdate
            End If

            ' Reached when the pattern lacks the separator or no field matched. It builds
            ' day/month/year text with slashes, and the thread culture is not reset on this path.
            Return CDate(cDATE1.Substring(6, 2) & "/" & cDATE1.Substring(4, 2) & "/" & cDATE1.Substring(0, 4))
        End Function

        Public Shared ReadOnly Property ToSave(cDt As String, Optional ByVal dbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            Get
                ' Text that IsDate rejects is stored as SQL null. Valid text is parsed under the
                ' current culture before it is formatted.
                If IsDate(cDt) Then
                    Return ToSave(CDate(cDt), dbTyp)
                End If
                Return "null"
            End Get
        End Property

        ''' <param name="dt">dt need not be DbNull.</param>
        Public Shared ReadOnly Property ToSave(dt As Date, Optional ByVal dbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            Get
                ' Returns the unquoted word null for SQL. MDB and any other type get #…#, while
                ' SQLServer gets single quotes.
                Dim b As Boolean = IsNullDate(dt)

                ' Both the DateNull sentinel and IsNullDate map to null.
                If IsDBNull(dt) OrElse dt = DateNull Then b = True

                If b Then Return "null"

                Dim sStr As String = ""
                sStr = "#" & Format(dt.ToString(Formats.yyyyMMdd), "") & "#"

                Select Case dbTyp
                    ' SQL Server replaces the hash-delimited text with a single-quoted literal.
                    ' Every other database type keeps the hash form.
                    Case eDataBaseTyp.SQLServer
                        sStr = "'" & Format(dt, Formats.yyyyMMdd) & "'"
                End Select

                Return sStr
            End Get
        End Property

        Public Shared ReadOnly Property ToSave(dt As Date, bWithTime As Boolean, Optional ByVal dbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            Get
                ' Routes to ToSaveTime when the time must be kept. Otherwise only the date part is
                ' written.
                If bWithTime Then Return ToSaveTime(dt, dbTyp)
                Return ToSave(dt, dbTyp)
            End Get
        End Property

        ''' <summary>
        ''' Same null rules as ToSave, but always produces the single-quoted SQL Server form of the
        ''' date.
        ''' </summary>
        Public Shared ReadOnly Property ToSaveSql(dt As Date) As String
            Get
                Dim b As Boolean = IsNullDate(dt)

                If IsDBNull(dt) OrElse dt = DateNull Then b = True
                If b Then Return "null"

                Dim sStr As String = ""
                sStr = "'" & Format(dt, Formats.yyyyMMdd).ToString & "'"

                Return sStr
            End Get
        End Property

        ''' <param name="bWithTime">bWithTime need not be DbNull.</param>
        Public Shared ReadOnly Property ToSaveSql(dt As Date, bWithTime As Boolean) As String
            Get
                If bWithTime Then Return ToSaveTime(dt, eDataBaseTyp.SQLServer)

                Return ToSaveSql(dt)
            End Get
        End Property

        ''' <param name="dt">dt need not be DbNull.</param>
        Public Shared ReadOnly Property ToSaveTime(dt As Date, Optional ByVal dbTyp As eDataBaseTyp = eDataBaseTyp.MDB) As String
            Get
                ' The format uses a 12-hour clock with the current culture's AM/PM designator. In
                ' .NET custom formats the colon also takes that culture's time separator, so
                ' 13:05:09 prints as "1:05:09 PM" under en-US. Only SQL Server gets quotes; MDB
                ' and any other type get hashes.
                If IsDBNull(dt) OrElse dt = DateNull OrElse IsNullDate(dt) Then Return "null"

                Select Case dbTyp
                    Case eDataBaseTyp.MDB
                        Return "#" & Format(dt.ToString("yyyy-MM-dd h:mm:ss tt"), "") & "#"
                    Case eDataBaseTyp.SQLServer
                        Return "'" & Format(dt.ToString("yyyy-MM-dd h:mm:ss tt"), "") & "'"
                    Case Else
                        Return "#" & Format(dt.ToString("yyyy-MM-dd h:mm:ss tt"), "") & "#"
                End Select


            End Get
        End Property

        Public Shared ReadOnly Property ToStringAuto(dt As Date) As String
            Get
                ' Formats with the Formats.Auto pattern under the current culture.
                Return Format(dt, Formats.Auto)
            End Get
        End Property

        Public Shared ReadOnly Property ToDateAuto(dt As Date, centuryOff As Boolean) As Date
            Get
                ' Formats with Formats.Auto and parses the text back under the current culture.
                ' Any part that Formats.Auto omits, such as the time of day, is lost.
                Return CDate(Format(dt, Formats.Auto))
            End Get
        End Property

    End Class


End Class
End Namespace
