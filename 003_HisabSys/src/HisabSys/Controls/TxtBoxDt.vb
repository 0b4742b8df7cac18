' Provides a single-line date entry box that keeps a fixed day, month, year mask (two- or
' four-digit year, one-character separator) and edits it one keystroke at a time, together with
' its design-time smart tag. OnMaskChanged builds the mask and resets Text to blanks whenever the
' century or separator settings raise MaskChanged. OnKeyPress rewrites Text itself, padding and
' bounding day and month and, unless SkipKeylevelValidity is set, clamping the day to the month.
' Value converts between the text and a Date through GetFormat. Incomplete entries are zero-filled
' on leaving focus when key-level checks are on, or during validation otherwise, and are then
' cleared or flagged if still not a date. The designer adds an action list that sets century,
' separator and required-entry options through property descriptors.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Namespace HisabSys.Controls
''' <summary>
''' The Designer attribute attaches TxtBoxDtDesigner, whose smart tag exposes century, separator and
''' validity settings; the toolbox shows the DateTimePicker icon.
''' </summary>
<Designer(GetType(TxtBoxDtDesigner)), ToolboxBitmap(GetType(DateTimePicker)), ToolboxItem(True), ToolboxItemFilter("System.Windows.Forms"), Description("The DateTimePicker control used by Soldalix Systems Pvt.")> _
Public Class TxtBoxDt
    Inherits TxtBox

    ''' <summary>
    ''' Field initializers run before this body, so RequiredValidity already holds a manager when
    ''' its event is subscribed, and MaskChanged can be raised safely once hooked.
    ''' </summary>
    Public Sub New()
        MyBase.Multiline = False
        MyBase.TextAlign = HorizontalAlignment.Left
        ' An empty ContextMenu replaces the standard TextBox edit menu, so no menu paste can
        ' insert text that bypasses OnKeyPress.
        Dim oMenu As New ContextMenu
        Me.ContextMenu = oMenu
        ' The handler is attached to the manager instance held at this point.
        AddHandler RequiredValidity.ValidityOptionsChanged, AddressOf ValidityOptionsChanged
        ' CenturyOn, CenturyBySystem and Separator raise MaskChanged; routing it here rebuilds the
        ' mask, and the direct call below writes the initial blank mask so the key handlers always
        ' see a full-length layout.
        AddHandler MaskChanged, AddressOf OnMaskChanged
        OnMaskChanged()
    End Sub

    ''' <summary>
    ''' Copies the date box's own Required and ShowErrorIcon settings onto the base EntryValidity,
    ''' which this class hides from users, then lets the base react and repaints.
    ''' </summary>
    Private Sub ValidityOptionsChanged()
        MyBase.EntryValidity.Required = RequiredValidity.Required
        MyBase.EntryValidity.ShowErrorIcon = RequiredValidity.ShowErrorIcon
        OnEntryValidityChanged()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Raw masked text, blanks and separators included, e.g. "12/0_/__"; writing it bypasses every
    ''' key check.
    ''' </summary>
    <Browsable(False)> _
    Public Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    <Description("i.e. Me.Text (use for test view purpose).")> _
    Public ReadOnly Property TextEntry() As String
        Get
            Return MyBase.Text
        End Get
    End Property

    ''' <summary>
    ''' Two-way bridge between the masked text and a Date; the SetBind overload without a property
    ''' name binds here.
    ''' </summary>
    Public Property Value() As Object
        Get
            ' Returns the string "null", not Nothing or DBNull, when nothing is entered or the
            ' text does not parse, and a Date otherwise. Callers and bindings must accept both
            ' types. Parsing follows the day, month, year order of the mask.
            If IsEmpty Then
                Return "null"
            Else
                Dim oDate As Date
                ' Exact parse against GetFormat under the invariant culture, so a zero day such as
                ' "00/03/24" or a month above 12 yields "null" instead of an exception.
                If Date.TryParseExact(Text, GetFormat(), System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, oDate) Then
                    Return oDate
                Else
                    Return "null"
                End If
            End If
        End Get
        Set(ByVal value As Object)
            ' Nothing, DBNull and any value whose type name contains "String" clear the entry to
            ' the blank mask, so a string is never parsed. Other values are formatted day first,
            ' with a two- or four-digit year chosen by CenturyOn and the Separator property.
            If Not (value IsNot Nothing AndAlso value IsNot DBNull.Value AndAlso Not value.GetType.ToString.Contains("System.DBNull")) OrElse value.GetType.ToString.Contains("String") Then
                ' Text is emptied first and OnMaskChanged then writes the blank mask back, so the
                ' box never stays shorter than the mask that UnformatedText indexes into.
                Text = ""
                OnMaskChanged()
            Else
                ' Uses the same pattern as the getter's parser; with a four-digit year the same
                ' Date reads back, with a two-digit year the century comes from the parser's
                ' two-digit-year rule.
                Text = Format(value, GetFormat())
            End If
        End Set
    End Property

    <Description("DataBinding")> _
    Public Overrides Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
    End Sub

    <Description("DataBinding")> _
    Public Overrides Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        ' Binds to Value, so the data source receives a Date or the string "null".
        oLIB.DataManage.SetBIND(Me, oBS, fld, "Value", bClear)
    End Sub

    ''' <summary>
    ''' Forced off; assignments are ignored.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Overrides Property EmptyTextMode() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property EmptyText() As String
        Get
            Return MyBase.EmptyText
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property EmptyTextColor() As System.Drawing.Color
        Get
            Return MyBase.EmptyTextColor
        End Get
    End Property


    ''' <summary>
    ''' Current layout, "##/##/##" or "##/##/####" with "/" swapped for Separator; OnKeyPress relies
    ''' on the day at positions 0-1, the month at 3-4 and the year from 6.
    ''' </summary>
    Private mstrMask As String = ""
    ''' <summary>
    ''' Placeholder characters: a mask position holding one of these is editable, any other position
    ''' is a fixed separator.
    ''' </summary>
    Private mParams() As Char = {"#", "&", "!"}

    ''' <summary>
    ''' Raised by the century and separator setters; the constructor routes it to OnMaskChanged,
    ''' which discards any entry.
    ''' </summary>
    Public Event MaskChanged()

    ''' <summary>
    ''' Unformated Data
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UnformatedText() As String
        Get


            Dim sFind As String = ""
            Dim iIndex As Integer

            ' Collects the typed characters at placeholder positions and skips blanks, e.g.
            ' "12/0_/__" gives "120". Text must be at least as long as the mask, or Chars throws.
            For iIndex = 0 To mstrMask.Length - 1
                If Array.IndexOf(mParams, mstrMask.Chars(iIndex)) > -1 Then
                    If Me.Text.Chars(iIndex) <> "_" Then
                        sFind += CStr(Me.Text.Chars(iIndex))
                    End If
                End If
            Next iIndex
            UnformatedText = sFind
        End Get
    End Property

    <Description("# - Digit only, && - Letter only, ! - Letter or Digit")> _
       Public ReadOnly Property EntryMask() As String
        Get
            ' Only at design time: an empty Text is refilled with the blank mask whenever this
            ' property is read, for example by the property grid.
            If Me.DesignMode Then
                If mstrMask.Length > 0 Then
                    If Me.Text.Length = 0 Then
                        Me.Text = mstrMask.Replace("#", "_").Replace("&", "_").Replace("!", "_")
                    End If
                End If
            End If
            EntryMask = mstrMask
        End Get
    End Property


    ''' <summary>
    ''' Get or Set the Century On/Off
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(False)> _
    Public Property CenturyOn() As Boolean
        Get
            ' While CenturyBySystem is True the application-wide setting wins and the stored
            ' CenturyOn_v is ignored.
            If Me.CenturyBySystem Then
                Return SystemData.Master.CenturyOn
            Else
                Return CenturyOn_v
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Assignments are dropped, without raising MaskChanged, while the system setting is in
            ' charge; turn CenturyBySystem off first.
            If CenturyBySystem Then Exit Property
            CenturyOn_v = value
            ' Rebuilds the mask and resets Text to blanks, losing any entry, even when the value
            ' did not actually change.
            RaiseEvent MaskChanged()
        End Set
    End Property
    <DefaultValue(True), Description("True - CenturyOn is maitained by SystemData.Master.CenturyOn")> _
    Public Property CenturyBySystem() As Boolean
        Get
            CenturyBySystem = CenturyBySystem_v
        End Get
        Set(ByVal value As Boolean)
            CenturyBySystem_v = value
            ' Also rebuilds and clears, since switching this can change which century setting
            ' applies.
            RaiseEvent MaskChanged()
        End Set
    End Property
    Private CenturyOn_v As Boolean = False
    Private CenturyBySystem_v As Boolean = True

    ''' <summary>
    ''' Separator between dd,mm,yyyy e.g. / ,- etc.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue("/")> _
    Public Property Separator() As String
        Get
            Separator = Separator_v
        End Get
        Set(ByVal value As String)
            ' Keeps only the first character and turns an empty string into "/", so the separator
            ' is always exactly one character and positions 2 and 5 stay separators; "-." becomes
            ' "-". A Nothing value throws on Length.
            If value.Length > 0 Then
                value = value.Substring(0, 1).ToString
            Else
                value = "/"
            End If
            Separator_v = value
            RaiseEvent MaskChanged()
        End Set
    End Property
    Private Separator_v As String = "/"

    ''' <summary>
    ''' Current Date Separator
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnMaskChanged()
        ' Eight-character layout without century, ten with.
        If CenturyOn = False Then
            mstrMask = "##/##/##"
        Else
            mstrMask = "##/##/####"
        End If
        'Get Separator
        Dim strSep As String = Me.Separator
        If strSep.Length <= 0 Then
            Dim oCInfo As System.Globalization.CultureInfo
            oCInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            strSep = oCInfo.DateTimeFormat.DateSeparator.Chars(0)
        End If
        ' For example Separator "-" gives "##-##-####".
        mstrMask = mstrMask.Replace("/", strSep)
        ' The mask is written to Text and its placeholders then replaced with "_", so the box
        ' shows "__-__-____" and any previous entry is lost.
        Me.Text = mstrMask 'Initialize the masking'
        Me.Text = Me.Text.Replace("#", "_").Replace("&", "_").Replace("!", "_")
    End Sub

    Private Function GetFormat() As String
        ''' <summary>
        ''' Get format as Century and configuration
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>

        If Me.CenturyOn = False Then
            ' Chooses the two- or four-digit-year pattern so that the format matches the mask
            ' length.
            GetFormat = oLIB.Dates.Formats.ddMMyy
        Else
            GetFormat = oLIB.Dates.Formats.ddMMyyyy
        End If
        ' The box's own Separator, taken literally, so the text reads back under any culture.
        GetFormat = GetFormat.Replace("/", "\" & Separator)
    End Function

    ''' <summary>
    ''' Gets or Sets the Default Value of Mask TextBox
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("The default value in addmode")> _
          <DefaultValue(GetType(Date), "Nothing")> _
    Public Property DefaultValue() As Date
        ''' <summary>
        ''' Default Value When Add Mode
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Get
            Return DefaultValue_v
        End Get
        Set(ByVal value As Date)
            ' Only the date part is stored; any time of day is dropped.
            DefaultValue_v = value.Date
        End Set
    End Property

    <DefaultValue(GetType(eDefaDateValueBy), "Default")> _
    Public Property DefaultValueBy() As eDefaDateValueBy
        Get
            Return DefaultValueBy_v
        End Get
        Set(ByVal value As eDefaDateValueBy)
            DefaultValueBy_v = value
        End Set
    End Property
    ''' <summary>
    ''' Initialised from the application-wide default date when the box is created.
    ''' </summary>
    Private DefaultValue_v As Date = SystemData.Master.Default_dt.Date
    Private DefaultValueBy_v As eDefaDateValueBy = eDefaDateValueBy.[Default]


    ''' <summary>
    ''' Range of the value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
<Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
      Public Shadows ReadOnly Property EntryRange() As ValueRangeManagerTxtBoxAdv
        Get
            Return MyBase.EntryRange
        End Get
    End Property

    Public Overrides ReadOnly Property IsEmpty() As Boolean
        Get
            ' Empty means no character has been typed into any placeholder; a box showing only
            ' separators and "_" counts as empty.
            Return Me.UnformatedText.ToString.Trim.Length <= 0
        End Get
    End Property

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Delete is marked handled so it does not remove characters and shift the fixed layout;
        ' Backspace is handled in OnKeyPress instead.
        If e.KeyCode = Keys.Delete Then e.Handled = True

        ' The base key helpers still receive every key, Delete included.
        NextKeyOperation(e)
        SaveKeyOperation(e)
    End Sub

    ''' <summary>
    ''' Chooses where checking happens: False clamps days while typing and zero-fills or clears on
    ''' leaving; True skips both and checks in OnValidating instead, tinting the box and holding
    ''' focus.
    ''' </summary>
    <DefaultValue(False), Description("True - Skip KeyPress level validating and apply OnValidating.")> _
Public Property SkipKeylevelValidity() As Boolean
        Get
            Return SkipKeylevelValidity_v
        End Get
        Set(ByVal value As Boolean)
            If SkipKeylevelValidity_v = value Then Exit Property
            SkipKeylevelValidity_v = value
        End Set
    End Property
    Private SkipKeylevelValidity_v As Boolean = False

    ''' <summary>
    ''' Day, month and year decoded from the text after each accepted digit; dd and mm have no
    ''' declared type, so they are Object holding the Double that Val returns.
    ''' </summary>
    Private dd = 0
    Private mm = 0
    Private yy As Integer = 0

    ''' <summary>
    ''' Replaces the TextBox's own typing: every key is marked handled, the new text is assembled in
    ''' strOrg and assigned in one step, and the caret is placed explicitly.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Valid entries
        Dim KeyValue As Char = e.KeyChar
        Dim iSelStart As Integer = Me.SelectionStart
        ' With no selection iSelEnd is one less than iSelStart, so the blanking loop at the end
        ' does nothing unless Backspace moves the start back.
        Dim iSelEnd As Integer = Me.SelectionStart + Me.SelectionLength - 1
        Dim strOrg As String = Me.Text
        Dim bFound As Boolean = False
        e.Handled = True

        ' Backspace with no selection steps back one position, so the final loop blanks the
        ' character before the caret: caret 4 in "12/03/24" gives "12/_3/24" with the caret at 3.
        ' Before a separator only the caret moves. A selection is simply blanked.
        If KeyValue = (Chr(Keys.Back)) Then
            bFound = True
            If iSelStart > 0 And iSelEnd < iSelStart Then
                iSelStart = iSelStart - 1
            End If
        End If

        Dim iIndex As Integer
        ' Scans from the caret to the first editable position, passing over separators, so a digit
        ' typed just before a separator lands in the next field.
        For iIndex = Me.SelectionStart To mstrMask.Length - 1
            ' Accepts the key only if it fits that position's class; the mask here holds only "#",
            ' so only digits get through.
            If (mstrMask.Chars(iIndex) = "#" AndAlso Char.IsDigit(KeyValue)) OrElse (mstrMask.Chars(iIndex) = "&" AndAlso Char.IsLetter(KeyValue)) OrElse (mstrMask.Chars(iIndex) = "!" AndAlso Char.IsLetterOrDigit(KeyValue)) Then
                Dim bNext As Boolean = False
                Dim iSkip As Integer = 0
                If iIndex = 0 Then
                    'First Character
                    ' Check that they are not typing 13/32 etc, stop them putting the second digit
                    Dim iTest As Integer = Val(KeyValue)
                    ' A first day digit above 3 cannot start a valid day, so it becomes the second
                    ' digit behind a zero: typing 5 gives "05", and iSkip moves the caret past the
                    ' separator to position 3.
                    If iTest > 3 Then
                        'Wait for day, as day 30-31 is possible,otherwise dont allow
                        strOrg = strOrg.Remove(0, 1).Insert(0, "0").Remove(1, 1).Insert(1, KeyValue)
                        KeyValue = "0"
                        iSkip = 2
                    End If
                ElseIf iIndex = 1 Then
                    'If overflow then next entry must be '0' or zero added
                    Dim iTest As Integer = Val(strOrg.Substring(0, 1))
                    ' If the first day digit is already above 3, e.g. "5_/__/__" written through
                    ' Text, it moves to position 1 behind a zero and the new key starts the month:
                    ' typing 1 gives "05/1_/__" with the caret at 4.
                    If iTest > 3 Then
                        'Skip to next ,try entering '0'
                        strOrg = strOrg.Remove(0, 1).Insert(0, "0").Remove(3, 1).Insert(3, KeyValue)
                        KeyValue = iTest.ToString
                        bNext = True
                        iSkip = 2
                    Else
                        'Max days for a month 31
                        '  Natural span for day is from 01-31
                        Dim iDayNo As Integer = 0
                        ' Rejects a day above 31 and leaves the text unchanged, e.g. 3 then 5. A
                        ' blank first digit reads as 0 through Val, so "_" followed by 5 passes as
                        ' 05.
                        iDayNo = Val(strOrg.Substring(0, 1) & KeyValue)
                        If iDayNo > 31 Then
                            'Too much day
                            e.Handled = True
                            Exit Sub
                        End If
                    End If
                ElseIf iIndex = 3 Then
                    Dim iTest As Integer = Val(KeyValue)
                    ' A first month digit above 1 becomes "0" plus the digit, e.g. 7 gives "07"
                    ' and the caret jumps to the year at position 6.
                    If iTest > 1 Then
                        'Wait for 10 or 11
                        '  Natural span for month is 00 - 12
                        strOrg = strOrg.Remove(3, 1).Insert(3, "0").Remove(4, 1).Insert(4, KeyValue)
                        KeyValue = "0"
                        iSkip = 2
                    ElseIf iTest = 1 AndAlso Val(KeyValue & strOrg.Substring(4, 1)) > 12 Then
                        strOrg = strOrg.Remove(4, 1).Insert(4, "_")
                    End If
                ElseIf iIndex = 4 Then
                    Dim iTest As Integer = Val(strOrg.Substring(3, 1))
                    ' Same as the day case: an existing first month digit above 1 moves behind a
                    ' zero and the key starts the year; otherwise a month above 12, such as 1 then
                    ' 3, is rejected.
                    If iTest > 1 Then
                        'Skip to next
                        strOrg = strOrg.Remove(3, 1).Insert(3, "0").Remove(6, 1).Insert(6, KeyValue)
                        KeyValue = iTest.ToString
                        bNext = True
                        iSkip = 2
                    Else
                        'Max months for a year 12
                        Dim iMonNo As Integer = 0
                        iMonNo = Val(strOrg.Substring(3, 1) & KeyValue)
                        If iMonNo > 12 Then
                            'Too much month
                            e.Handled = True
                            Exit Sub
                        End If
                    End If
                End If
                ' Writes the accepted or substituted digit and advances the caret one position
                ' plus any skip.
                strOrg = strOrg.Remove(iIndex, 1).Insert(iIndex, KeyValue)
                iSelStart = iIndex + 1
                If bNext Then
                End If
                iSelStart = iSelStart + iSkip
                bFound = True


                ' Separators are removed and blanks read as zero: "29/0_/24" becomes "290024",
                ' giving dd 29, mm 0 and yy 24.
                Dim sDate As String = strOrg.Replace(Me.Separator, "").Replace("_", "0")
                dd = Val(sDate.Substring(0, 2))
                mm = Val(sDate.Substring(2, 2))
                yy = Val(sDate.Substring(4))

                If Not Me.SkipKeylevelValidity Then '-bValidate
                    ' The invariant culture's calendar is Gregorian, so month lengths do not
                    ' depend on the user's culture.
                    Dim IndianCalendar As System.Globalization.Calendar = _
                       System.Globalization.CultureInfo.InvariantCulture.Calendar
                    Try

                        '   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        '   Determine and enforce the maximum # of days for the month  '
                        '   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        Dim DayMax As Integer
                        ' While any year position is blank, month length is taken from 2000, a
                        ' leap year, so 29 February stays enterable until the year is complete. A
                        ' two-digit year is used literally, so "24" is year 24 (leap) and "23"
                        ' gives a 28-day February.
                        If yy > 0 AndAlso mm > 0 Then DayMax = IndianCalendar.GetDaysInMonth(IIf(strOrg.Substring(6).Contains("_"), 2000, yy), mm) _
                        Else DayMax = mm

                        If dd > DayMax Then dd = DayMax
                        ' Once day, month and year are all non-zero the text is rebuilt from a
                        ' real Date, so "30/02/24" becomes "29/02/24". Because blanks were read as
                        ' zero, a partly typed four-digit year such as "2___" comes back as
                        ' "2000".
                        If yy > 0 AndAlso mm > 0 AndAlso dd > 0 Then
                            Dim oDt As Date = New Date(yy, mm, dd)
                            strOrg = oDt.Day.ToString.PadLeft(2, "0") & Me.Separator & oDt.Month.ToString.PadLeft(2, "0") & Me.Separator & oDt.Year.ToString.PadLeft(IIf(CenturyOn, 4, 2), "0")
                        End If
                    Catch ex As Exception
                        ' Any exception from the calendar or the Date constructor ends here and is
                        ' not rethrown, so strOrg keeps the text the keystroke built.
                        If SystemData.Master.z_user Then

                        End If
                    Finally

                    End Try
                End If
                Select Case iIndex
                    Case 0, 1
                        Dim iValYear As Integer = Val(strOrg.Substring(0, 2))
                    Case 3, 4

                    Case 6

                    Case 7

                    Case 8
                    Case 9
                End Select
            End If


            ' Stops at the first editable position whether or not the key fitted it, so a rejected
            ' key changes nothing.
            If Array.IndexOf(mParams, mstrMask.Chars(iIndex)) > -1 Then
                Exit For
            End If

        Next

        If bFound Then
            ' Blanks the remaining selected placeholders from the new caret through the old
            ' selection end, then writes once: with all of "12/03/24" selected, typing 5 leaves
            ' "05/__/__" with the caret at 3.
            For iIndex = iSelStart To iSelEnd
                If Array.IndexOf(mParams, mstrMask.Chars(iIndex)) > -1 Then
                    strOrg = strOrg.Remove(iIndex, 1).Insert(iIndex, "_")
                End If
            Next
            Me.Text = strOrg
            Me.SelectionStart = iSelStart
            Me.SelectionLength = 0
        End If
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ''''''''''''''''''''''''''''''''''''''''''''
        'Remove mask if date is incomplete'
        '
        ''''''''''''''''''''''''''''''''''''''''''''

        If Me.SkipKeylevelValidity = False Then '-bValidate
            If Not Me.IsEmpty Then
                If Me.SkipKeylevelValidity = False Then

                    ' An incomplete entry is zero-filled and kept only if that parses exactly,
                    ' e.g. "2_/03/24" becomes "20/03/24", while "0_/03/24" gives day 00 and is
                    ' cleared to the blank mask.
                    If (Me.Text.Contains("_")) Then
                        Dim strDate As Object = Me.Text
                        strDate = strDate.ToString.Replace("_", "0") '-Validating'
                        If Date.TryParseExact(CStr(strDate), GetFormat(), System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, Nothing) Then 'Try to carry gobbled entry on userInterface'
                            Me.Text = CStr(strDate)

                        Else
                            Me.Text = ""
                            OnMaskChanged()
                        End If
                    Else
                        ' Value returns a Date or "null", and IsDate is True only for the Date, so
                        ' a complete but impossible text is cleared.
                        If IsDate(Me.Value) = False Then
                            Me.Text = ""
                            OnMaskChanged()
                        End If

                    End If
                End If
            End If
        End If
        ' Runs after the correction, so Leave handlers see the zero-filled or cleared text.
        MyBase.OnLeave(e)
    End Sub

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
      Public Shadows ReadOnly Property EntryValidity() As ValidityManager
        Get
            Return MyBase.EntryValidity
        End Get
    End Property

    <Description("Choose options for entry validity."), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
     Public Property RequiredValidity() As ValidityManagerTxtDt
        Get
            Return RequiredValidity_v
        End Get
        Set(ByVal value As ValidityManagerTxtDt)
            RequiredValidity_v = value
        End Set
    End Property
    Private RequiredValidity_v As New ValidityManagerTxtDt


#Region "NOT USED"
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property MaxLength() As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property Calculator() As TxtBoxCalculatorManager
        Get
            Return MyBase.Calculator
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property WordWrap() As Boolean
        Get
            Return MyBase.WordWrap
        End Get
    End Property

    <DefaultValue(False)> _
    Public Shadows Property TextSelectFull() As Boolean
        Get
            Return MyBase.TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.ExactOrFull
        End Get
        Set(ByVal value As Boolean)
            If value Then
                MyBase.TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.ExactOrFull
            Else
                MyBase.TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.Begenning
            End If
        End Set
    End Property
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
       Public Shadows ReadOnly Property TextSelectionType() As TextSelectionType
        Get
            Return MyBase.TextSelectionType
        End Get
    End Property




    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property EntryRestrict() As eEntryRestrict
        Get
            Return MyBase.EntryRestrict
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
Public Shadows ReadOnly Property EntryTimeCasing() As eEntryCaseMask
        Get
            Return MyBase.EntryTimeCasing
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
      Public Shadows ReadOnly Property ScrollBars() As System.Windows.Forms.ScrollBars
        Get
            Return MyBase.ScrollBars
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
      Public Shadows ReadOnly Property TextAlign() As System.Windows.Forms.HorizontalAlignment

        Get
            Return MyBase.TextAlign
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property Lines() As String()
        Get
            Return MyBase.Lines
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property ImeMode() As System.Windows.Forms.ImeMode
        Get
            Return MyBase.ImeMode
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
   Public Shadows ReadOnly Property PasswordChar() As Char
        Get
            Return MyBase.PasswordChar
        End Get
    End Property
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
   Public Shadows ReadOnly Property UseSystemPasswordChar() As Boolean
        Get
            Return MyBase.UseSystemPasswordChar
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property Multiline() As Boolean
        Get
            Return MyBase.Multiline
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property AutoCompleteCustomSource() As System.Windows.Forms.AutoCompleteStringCollection
        Get
            Return MyBase.AutoCompleteCustomSource
        End Get
    End Property
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property AutoCompleteMode() As System.Windows.Forms.AutoCompleteMode

        Get
            Return MyBase.AutoCompleteMode
        End Get
    End Property
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property AutoCompleteSource() As System.Windows.Forms.AutoCompleteSource
        Get
            Return MyBase.AutoCompleteSource
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows ReadOnly Property CharacterCasing() As System.Windows.Forms.CharacterCasing
        Get
            Return MyBase.CharacterCasing
        End Get
    End Property



#End Region

    ''' <summary>
    ''' Background restored once an entry passes OnValidating; always the system window colour,
    ''' whatever BackColor was set at design time.
    ''' </summary>
    Private ReadOnly DefaInvalidDateEntryColor As System.Drawing.Color = System.Drawing.SystemColors.Window
    <Description("BackColor of the invalid date entry."), DefaultValueAttribute(GetType(System.Drawing.Color), "255, 225, 200")> _
Public Property InvalidDateEntryColor() As System.Drawing.Color
        Get
            Return InvalidDateEntryColor_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            InvalidDateEntryColor_v = value
        End Set
    End Property
    Private InvalidDateEntryColor_v As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 225, 200)

    ''' <summary>
    ''' LeFocus Date and Time Validation
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base runs first, so Validating handlers have already run and may have set Cancel.
        MyBase.OnValidating(e)
        ' Only when key-level checks are skipped; otherwise OnLeave, which runs before validation,
        ' has already corrected the text.
        If Me.SkipKeylevelValidity Then

            If Not Me.IsEmpty Then
                If (Me.Text.Contains("_")) Then
                    Dim strDate As Object = Me.Text
                    strDate = strDate.ToString.Replace("_", "0") '-Validating'
                    ' IsDate parses under the current culture, unlike the exact parse in OnLeave,
                    ' so whether "2_/03/24" passes as "20/03/24" depends on that culture's date
                    ' order.
                    If IsDate(strDate) Then 'Try to carry gobbled entry on userInterface'
                        Me.Text = CStr(strDate)
                    Else
                        ' The entry is tinted and Cancel keeps focus in the box until it is
                        ' corrected.
                        Me.BackColor = InvalidDateEntryColor
                        e.Cancel = True

                    End If
                Else
                    If IsDate(Me.Value) = False Then
                        Me.BackColor = InvalidDateEntryColor
                        e.Cancel = True

                    End If

                End If
            End If
            ' Reset only on success; a cancel set by a Validating handler also leaves the colour
            ' as it is.
            If e.Cancel = False Then
                Me.BackColor = DefaInvalidDateEntryColor
            End If
        End If
    End Sub

End Class

'Designer'
Public Class TxtBoxDtDesigner
    Inherits ControlDesigner

    Private _txtBox As TxtBoxDt
    Private _txtBoxActionList As TxtBoxDtActionList
    Public Overrides ReadOnly Property ActionLists() As System.ComponentModel.Design.DesignerActionListCollection
        Get
            Return MyBase.ActionLists
        End Get
    End Property
    ''' <summary>
    ''' Adds the action list to the collection the base property returns; the ActionLists override
    ''' returns that same collection, so the smart tag shows these items.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
        MyBase.Initialize(component)
        _txtBox = DirectCast(Control, TxtBoxDt)
        _txtBoxActionList = New TxtBoxDtActionList(component)
        ActionLists.Add(_txtBoxActionList)
    End Sub

    Public Overrides Function CanBeParentedTo(ByVal parentDesigner As System.ComponentModel.Design.IDesigner) As Boolean
        Return MyBase.CanBeParentedTo(parentDesigner)
    End Function

End Class
'Custom Settings that generate design-time code.
Public Class TxtBoxDtActionList
    Inherits DesignerActionList

    Private _txtBox As TxtBoxDt
    Private _DesignerService As DesignerActionUIService = Nothing

    Public Sub New(ByVal component As IComponent)
        MyBase.New(component)
        _txtBox = DirectCast(component, TxtBoxDt)
        _DesignerService = DirectCast(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
    End Sub

    ''' <summary>
    ''' Finds a property descriptor on the box, or on component when one is given, and throws
    ''' ArgumentException naming the property when none exists. Setting values through a descriptor
    ''' lets the designer record the change.
    ''' </summary>
    Private Function GetPropertyByName(ByVal propName As String, Optional ByVal component As Object = Nothing) As PropertyDescriptor
        Dim prop As PropertyDescriptor = Nothing
        If component Is Nothing Then
            prop = TypeDescriptor.GetProperties(_txtBox)(propName)
        Else
            prop = TypeDescriptor.GetProperties(component)(propName)
        End If

        If prop Is Nothing Then
            Throw New ArgumentException("Matching property not found! (Fabrikam Labs)", propName)
        Else
            Return prop
        End If
    End Function

    ''' <summary>
    ''' Each DesignerActionPropertyItem names a property of this action list, not of the box;
    ''' Required and ShowErrorIcon below forward to RequiredValidity.
    ''' </summary>
    Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
        Dim items As New DesignerActionItemCollection()
        'Notice that you use a header item to separate/group the action items.
        items.Add(New DesignerActionHeaderItem("Settings:"))
        items.Add(New DesignerActionPropertyItem( _
                                            "CenturyBySystem", _
                                    "Century On by System", _
                                          "Settings:"))
        items.Add(New DesignerActionPropertyItem( _
                                                    "CenturyOn", _
                                            "Century On", _
                                                  "Settings:"))
        items.Add(New DesignerActionPropertyItem( _
                                                    "Separator", _
                                            "Separator", _
                                                  "Settings:"))
        'Group by settings'
        items.Add(New DesignerActionHeaderItem("EntryValidity:"))

        items.Add(New DesignerActionPropertyItem( _
                                                          "Required", _
                                                  "Required", _
                                                        "EntryValidity:"))
        items.Add(New DesignerActionPropertyItem( _
                                                          "ShowErrorIcon", _
                                                  "Show Error Icon", _
                                                        "EntryValidity:"))
        Return items
    End Function

#Region "Primitive PROPERTIES"

    ''' <summary>
    ''' Flipped after CenturyBySystem, Required and ShowErrorIcon change; writing it through the
    ''' box's descriptor records a change on the box itself, even when the edited property lives on
    ''' the validity manager.
    ''' </summary>
    Public Property IsChangedByDesigner() As Boolean
        Set(ByVal value As Boolean)
            TypeDescriptor.GetProperties(_txtBox)("IsChangedByDesigner").SetValue(_txtBox, value)
        End Set
        Get
            Return _txtBox.IsChangedByDesigner
        End Get
    End Property

#End Region
    Public Property CenturyBySystem() As Boolean
        Get
            Return _txtBox.CenturyBySystem
        End Get
        Set(ByVal value As Boolean)
            GetPropertyByName("CenturyBySystem").SetValue(_txtBox, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set

    End Property

    Public Property CenturyOn() As Boolean
        Get
            Return _txtBox.CenturyOn
        End Get
        Set(ByVal value As Boolean)
            ' The box ignores this while CenturyBySystem is True, so the change has no effect
            ' then.
            GetPropertyByName("CenturyOn").SetValue(_txtBox, value)
        End Set

    End Property

    Public Property Separator() As String
        Get
            Return _txtBox.Separator
        End Get

        Set(ByVal value As String)
            ' The box keeps only the first character, or "/" for an empty string.
            GetPropertyByName("Separator").SetValue(_txtBox, value)
        End Set
    End Property

    Public Property Required() As Boolean
        Get
            Return _txtBox.RequiredValidity.Required
        End Get
        Set(ByVal value As Boolean)
            ' Looked up on the validity manager, because Required belongs to RequiredValidity, not
            ' to the box.
            GetPropertyByName("Required", _txtBox.RequiredValidity).SetValue(_txtBox.RequiredValidity, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property

    Public Property ShowErrorIcon() As Boolean
        Get
            Return _txtBox.RequiredValidity.ShowErrorIcon
        End Get
        Set(ByVal value As Boolean)
            GetPropertyByName("ShowErrorIcon", _txtBox.RequiredValidity).SetValue(_txtBox.RequiredValidity, value)
            IsChangedByDesigner = Not IsChangedByDesigner
        End Set
    End Property

End Class
End Namespace
