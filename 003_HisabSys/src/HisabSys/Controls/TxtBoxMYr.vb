' Provides a masked month/year text box. Its text is a fixed pattern of digit slots and one
' separator, such as __/__ or __/____, and underscores mark empty slots. OnMaskChanged builds the
' pattern from CenturyOn and Separator and resets the text to it. The constructor and each
' accepted change to CenturyOn, CenturyBySystem or Separator run it, so such a change discards
' what was typed. OnKeyPress swallows each key and writes digits into slots itself, checking the
' month as it goes, and OnLeave completes or clears a partial entry. Value turns the text into a
' Date by putting day 01 in front, and its setter formats a date back into the pattern.
Imports System.ComponentModel
Imports System.Drawing
Imports HisabSys.SystemData
Imports System.Windows.Forms

Namespace HisabSys.Controls

    <Designer(GetType(TxtBoxMYrDesigner))>
    <ToolboxBitmap(GetType(MonthCalendar))>
    <ToolboxItem(True)>
    <ToolboxItemFilter("System.Windows.Forms")>
    <Description("The MonthYearPicker control used by Soldalix Systems Pvt.")>
    Public Class TxtBoxMYr
        Inherits TxtBox
        ''' <summary>
        ''' The active pattern, rebuilt by OnMaskChanged. UnformatedText, OnKeyPress and the other
        ''' readers index Text by the same positions, so Text must be at least as long as this
        ''' string when they run.
        ''' </summary>
        Dim mstrMask As String = ""
        ''' <summary>
        ''' Placeholder characters a mask may use: digit, letter, and letter-or-digit. Any mask
        ''' character not in this array is a literal and is skipped when reading or typing.
        ''' </summary>
        Dim mParams() As Char = {"#", "&", "!"}
        Dim CenturyOn_v As Boolean = False
        Dim CenturyBySystem_v As Boolean = True
        ''' <summary>
        ''' The Separator setter keeps this to a single character, and OnLeave's Substring(3) relies
        ''' on that length.
        ''' </summary>
        Dim Separator_v As String = "/"
        Dim RequiredValidity_v As New ValidityManagerTxtDt

        Friend mnu As New ContextMenuStrip

        ''' <summary>
        ''' Scratch fields that OnKeyPress fills to test the typed month and year as a date. The day
        ''' is always 1.
        ''' </summary>
        Dim dd = 0, mm = 0, yy As Integer = 0
        Sub New()
            MyBase.Multiline = False
            MyBase.TextAlign = HorizontalAlignment.Left

            ' Assigning an empty ContextMenu replaces the text box's built-in edit menu, so a
            ' right-click shows no cut/paste menu.
            Dim cxmenu As New ContextMenu
            Me.ContextMenu = cxmenu
            AddHandler RequiredValidity.ValidityOptionsChanged, AddressOf ValidityOptionsChanged
            AddHandler MaskChanged, AddressOf OnMaskChanged
            ' Builds the initial pattern, so a new control starts with text like __/__ rather than
            ' an empty string.
            OnMaskChanged()
        End Sub
        ''' <summary>
        ''' Copies the two options from RequiredValidity into the base EntryValidity, which the
        ''' shadowed EntryValidity property hides from the designer. It then calls
        ''' OnEntryValidityChanged and repaints so the change shows at once.
        ''' </summary>
        Private Sub ValidityOptionsChanged()
            MyBase.EntryValidity.Required = Me.RequiredValidity.Required
            MyBase.EntryValidity.ShowErrorIcon = Me.RequiredValidity.ShowErrorIcon
            OnEntryValidityChanged()
            Me.Refresh()
        End Sub

        ''' <summary>
        ''' EmptyTextMode property shall always be False in TxtBoxMYr.
        ''' </summary>
        ''' <value>EmptyTextMode property shall always be False in TxtBoxMYr.</value>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Overrides Property EmptyTextMode() As Boolean
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)

            End Set
        End Property

        ''' <summary>
        ''' This and the other shadowed read-only members hide base options that do not apply to a
        ''' month/year entry from the property grid and editor. Because they use Shadows, they apply
        ''' only when the control is reached through a TxtBoxMYr reference.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property EmptyText() As String
            Get
                Return MyBase.EmptyText
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property EmptyTextColor() As Color
            Get
                Return MyBase.EmptyTextColor
            End Get
        End Property
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                ' The strip menu is disposed only on an explicit dispose, but the reference is
                ' cleared on both paths before the base cleanup.
                If mnu IsNot Nothing Then mnu.Dispose()
            End If
            mnu = Nothing
            MyBase.Dispose(disposing)
        End Sub
        Public Event MaskChanged()
        ''' <summary>
        ''' Collects only the characters in placeholder slots that hold something other than _, so
        ''' literals are dropped. For example, __/__ gives an empty string and 05/2_ gives 052.
        ''' </summary>
        Public ReadOnly Property UnformatedText() As String
            Get
                Dim resultstr As String = ""
                For I = 0 To Me.mstrMask.Length - 1
                    If Array.IndexOf(mParams, mstrMask.Chars(I)) > -1 Then
                        If Me.Text.Chars(I) <> "_" Then
                            resultstr &= Me.Text.Chars(I)
                        End If
                    End If
                Next

                Return resultstr
            End Get
        End Property
        <Description("# - Digit only, && - Letter only, ! - Letter or Digit")>
        Public ReadOnly Property Mask() As String
            Get
                ' At design time, reading this getter refills an empty Text with the blank
                ' pattern, so the designer surface keeps showing the slots.
                If Me.DesignMode Then
                    If Me.mstrMask.Length > 0 AndAlso Me.Text.Length = 0 Then
                        Me.Text = Me.mstrMask.Replace("#", "_").Replace("&", "_").Replace("!", "_")
                    End If
                End If
                Return Me.mstrMask
            End Get

        End Property

        <DefaultValue(False)>
        Public Property CenturyOn() As Boolean
            Get
                ' When CenturyBySystem is True, the value comes from Master.CenturyOn and the
                ' stored field is ignored.
                If CenturyBySystem Then
                    Return Master.CenturyOn
                Else
                    Return CenturyOn_v
                End If
            End Get
            Set(ByVal value As Boolean)
                ' Writes are dropped while CenturyBySystem is True. An accepted write rebuilds the
                ' pattern and clears the entry.
                If CenturyBySystem Then Exit Property
                CenturyOn_v = value
                RaiseEvent MaskChanged()
            End Set
        End Property

        <DefaultValue(True)>
        <Description("True - CenturyOn is maitained by SystemData.Master.CenturyOn")>
        Public Property CenturyBySystem As Boolean
            Get
                Return CenturyBySystem_v
            End Get
            Set(value As Boolean)
                ' The event is raised even when the value is unchanged, which resets Text to the
                ' blank pattern.
                CenturyBySystem_v = value
                RaiseEvent MaskChanged()
            End Set
        End Property

        <DefaultValue("/")>
        Public Property Separator As String
            Get
                Return Separator_v
            End Get
            Set(value As String)
                ' An empty value falls back to / and a longer one keeps only its first character.
                ' For example, .- stores a single dot.
                If value.Length <= 0 Then value = "/" Else value = value.Substring(0, 1).ToString
                Separator_v = value
                RaiseEvent MaskChanged()
            End Set
        End Property

        ''' <summary>
        ''' Hidden because RequiredValidity is the editable source, and ValidityOptionsChanged
        ''' copies it into this object.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property EntryValidity As ValidityManager
            Get
                Return MyBase.EntryValidity
            End Get
        End Property


        ''' <summary>
        ''' Content serialization makes the designer write Required and ShowErrorIcon into the
        ''' existing object instead of assigning a new one.
        ''' </summary>
        <Description("Choose options for entry validity.")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Property RequiredValidity As ValidityManagerTxtDt
            Get
                Return RequiredValidity_v
            End Get
            Set(value As ValidityManagerTxtDt)
                RequiredValidity_v = value
            End Set
        End Property

        Private Sub OnMaskChanged()

            ' Two year digits without the century and four with it, giving ##/## or ##/####.
            If CenturyOn = False Then
                mstrMask = "##/##"
            Else
                mstrMask = "##/####"
            End If

            Dim lSep As String = Separator
            If lSep.Length <= 0 Then
                Dim culture_info As Globalization.CultureInfo
                culture_info = Threading.Thread.CurrentThread.CurrentCulture
                lSep = culture_info.DateTimeFormat.DateSeparator.Chars(0)
            End If

            ' The / in the pattern is swapped for the chosen separator before the slots are
            ' blanked. With - as separator, the text becomes __-__.
            mstrMask = mstrMask.Replace("/", lSep)
            ' Text gets the raw pattern first, and then each placeholder is turned into _. This
            ' also discards any entry the user had made.
            Me.Text = mstrMask
            Text = Text.Replace("#", "_").Replace("&", "_").Replace("!", "_")
        End Sub

        ''' <summary>
        ''' Returns the format string for the current century setting. The Value setter escapes its
        ''' / so the configured separator is used literally.
        ''' </summary>
        Friend Function GetFormat() As String
            If Me.CenturyOn = True Then Return Me.MMyyyy Else Return Me.MMyy
        End Function

        Const MMyy As String = "MM/yy"
        Const MMyyyy As String = "MM/yyyy"
        ''' <summary>
        ''' Defines whether the control is empty or not. A control is empty
        ''' when the text consists of only mask literals (non mask characters).
        ''' </summary>
        ''' <value>If the text consists of only mask literals (non mask characters), true;otherwise, false.</value>
        Public Overrides ReadOnly Property IsEmpty() As Boolean
            Get
                ' Counts what UnformatedText keeps, so 05/__ is not empty while __/__ is.
                Return Me.UnformatedText.ToString.Trim.Length <= 0
            End Get
        End Property

        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            ' Delete is marked handled so the base control cannot remove characters and shorten
            ' the pattern. NextKeyOperation still receives the key.
            If e.KeyCode = Keys.Delete Then e.Handled = True


            Me.NextKeyOperation(e)
        End Sub

        ''' <summary>
        ''' Replaces normal typing. The key is always marked handled, and an accepted character is
        ''' written into the first placeholder slot at or after the caret, skipping literals. Text
        ''' is then rebuilt and the caret moved. A key that fits no slot leaves the text unchanged.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)


            Dim keyChar = e.KeyChar
            Dim SelStart = Me.SelectionStart
            ' With no selection, SelEnd is one less than SelStart, so the clearing loop below does
            ' not run. With a selection, it is the last selected index.
            Dim SelEnd = Me.SelectionStart + Me.SelectionLength - 1
            Dim s As String = Me.Text
            Dim found As Boolean = False
            e.Handled = True
            If keyChar = ControlChars.Back Then
                found = True
                ' Backspace without a selection only steps the caret back one place, and the
                ' clearing loop then blanks that position if it is a slot. At caret 3 in 05/20 the
                ' caret lands on the separator and nothing is cleared. At caret 2, the result is
                ' 0_/20.
                If SelStart > 0 And SelEnd < SelStart Then
                    SelStart -= 1
                End If
            End If
            ' The scan starts at the real caret, not the backspace-adjusted SelStart.
            For I = Me.SelectionStart To Me.mstrMask.Length - 1
                If (Me.mstrMask.Chars(I) = "#" AndAlso Char.IsDigit(keyChar)) OrElse _
                    (Me.mstrMask.Chars(I) = "&" AndAlso Char.IsLetter(keyChar)) OrElse _
                        (Me.mstrMask.Chars(I) = "!" AndAlso Char.IsLetterOrDigit(keyChar)) Then
                    Dim _10_more As Boolean = False
                    Dim inCrease As Integer = 0
                    ' First month digit. A digit from 2 to 9 cannot start a month, so it is stored
                    ' as 0 followed by the digit, and the caret jumps past the separator. Typing 5
                    ' into __/__ gives 05/__ with the caret at 3.
                    If I = 0 Then
                        Dim lpar = Val(keyChar)

                        If lpar > 1 Then
                            s = s.Remove(0, 1).Insert(0, "0").Remove(I + 1, 1).Insert(I + 1, keyChar)
                            keyChar = "0"
                            inCrease = 2
                        ElseIf lpar = 1 AndAlso Val(keyChar & s.Substring(1, 1)) > 12 Then
                            s = s.Remove(1, 1).Insert(1, "_")
                        End If

                    ElseIf I = 1 Then
                        Dim s1 = CInt(Val(s.Substring(I - 1, 1)))
                        If s1 > 1 Then
                            s = s.Remove(0, 1).Insert(0, "0").Remove(I + 1, 1).Insert(I + 1, keyChar)
                            keyChar = s1.ToString
                            _10_more = True
                            inCrease = 2
                        Else
                            ' The two digits together must form a month of 12 or less. Typing 1
                            ' then 5 gives 15, so the key is rejected and the text stays as it
                            ' was.
                            Dim s2 = CInt(Val(s.Substring(I - 1, 1) + keyChar))
                            If s2 > 12 Then
                                e.Handled = True : Exit Sub
                            End If


                        End If

                    End If
                    ' Writes the accepted character into its slot. The caret goes to the next
                    ' position plus any jump set above.
                    s = s.Remove(I, 1).Insert(I, keyChar)
                    SelStart = I + 1
                    If _10_more Then

                    End If
                    SelStart += inCrease
                    found = True 'replaced by current number by pressing numeric key on current Section.
                    ' The separator is removed and empty slots read as 0, so 05/2_ gives 0520:
                    ' month 05 and year 20.
                    Dim lDate_Str As String = s.Replace(Separator, "").Replace("_", "0")

                    dd = 1
                    mm = Val(lDate_Str.Substring(0, 2))
                    yy = CInt(Val(lDate_Str.Substring(2)))
                    Try
                        ' Only a month and year above 0 are tried. A valid date rewrites s in
                        ' canonical form, padding the year to the slot width; with the century on,
                        ' 05/2___ becomes 05/2000. A failed construction, such as month 13, leaves
                        ' s as typed.
                        If yy > 0 AndAlso mm > 0 AndAlso dd > 0 Then
                            Dim lDt As Date = New Date(yy, mm, dd)
                            s = lDt.Month.ToString.PadLeft(2, "0"c) & Me.Separator & lDt.Year.ToString.PadLeft(CInt(IIf(CenturyOn, 4, 2)), "0"c)
                        End If
                    Catch ex As Exception
                        If SystemData.Master.z_user Then ' Developer mode user
                        End If
                    Finally

                    End Try
                End If
                ' Any placeholder ends the scan, so a key that does not fit the slot under the
                ' caret is dropped rather than tried further along.
                If Array.IndexOf(Me.mParams, Me.mstrMask.Chars(I)) > -1 Then
                    Exit For
                End If
            Next

            If found Then

                ' Blanks every slot from the new caret to the end of the original selection.
                ' Typing over a selection fills its first slot and clears the rest, and backspace
                ' over a selection clears all of it.
                For I = SelStart To SelEnd
                    If Array.IndexOf(Me.mParams, Me.mstrMask.Chars(I)) > -1 Then
                        s = s.Remove(I, 1).Insert(I, "_")
                    End If
                Next
                Me.Text = s
                Me.SelectionStart = SelStart
                Me.SelectionLength = 0
            End If
        End Sub


        Public Function GetDescription() As String
            ' Returns the text null when nothing is typed and (None) when the text is not a full
            ' month and year. Otherwise it returns the short month name, the separator and the
            ' four-digit year.
            If Me.IsEmpty Then Return "null"
            Dim lDesc = "(None)"
            If IsDate(Me.Value) Then
                lDesc = CDate(Me.Value).ToString("MMM") & Me.Separator & CDate(Me.Value).Year.ToString
            End If
            Return lDesc
        End Function
        Public Function GetMonth() As Integer
            If IsDate(Me.Value) Then
                Return CDate(Me.Value).Month
            Else
                ' Nothing becomes 0 for an Integer result, so 0 means no valid month. The same
                ' holds in GetYear.
                Return Nothing
            End If

        End Function
        Public Function GetMonthName() As String
            If IsDate(Me.Value) Then
                ' MonthName gives the full name in the current culture.
                Return MonthName(CDate(Me.Value).Month)
            Else
                Return "(None)"
            End If

        End Function
        Public Function GetYear() As Integer
            If IsDate(Me.Value) Then
                Return CDate(Me.Value).Year
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' On leaving, a partly filled entry is completed by reading its empty slots as 0. It is
        ''' kept only if IsDate, using the current culture, accepts it with day 01 in front. For
        ''' example, 1_/__ becomes 10/00 where 01/10/00 is accepted. Substring(3) drops the 01 and
        ''' the separator again. A rejected entry, and any full entry whose Value is not a date, is
        ''' reset to the blank pattern.
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            If Me.IsEmpty Then
            Else
                If Me.Text.Contains("_") Then
                    Dim lVal As Object = GetTextToDtString()
                    lVal = lVal.ToString.Replace("_", "0")
                    If IsDate(lVal) Then
                        Me.Text = lVal.ToString.Substring(3)
                    Else
                        Me.Text = ""
                        Me.OnMaskChanged()
                    End If
                Else
                    If IsDate(Me.Value) = False Then
                        Me.Text = ""
                        Me.OnMaskChanged()
                    End If
                End If
            End If
            MyBase.OnLeave(e)
        End Sub
        <Browsable(False)>
        Public Shadows Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property
        <Description("i.e. Me.Text (use for test view purpose).")>
        Public ReadOnly Property TextEntry() As String
            Get
                Return MyBase.Text
            End Get
        End Property

        Private Function GetTextToDtString() As String
            If IsEmpty Then Return ""

            ' Puts day 01 in front so month and year text can be parsed as a full date; for
            ' example, 05/20 becomes 01/05/20.
            Return "01" & Me.Separator & Me.Text
        End Function


        ''' <summary>
        ''' Returns either a Date or the text null, never Nothing.
        ''' </summary>
        Public Shadows Property Value As Object
            Get
                If IsEmpty Then Return "null"
                Dim s = GetTextToDtString()
                Dim parsedDate As Date

                ' The "01"-prefixed string is read as day, month and year in that order, with the
                ' Separator property as the separator.
                Dim lSepFmt As String = "\" & Me.Separator
                ' Invariant culture and the escaped separator keep parsing independent of the
                ' user's date settings. A two-digit year follows the invariant calendar's century
                ' rule. Partly filled text such as 05/2_ fails and gives null.
                If Date.TryParseExact(s, {"dd" & lSepFmt & "MM" & lSepFmt & "yyyy", "dd" & lSepFmt & "MM" & lSepFmt & "yy"},
                                      Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsedDate) Then
                    Return parsedDate
                Else
                    Return "null"
                End If
            End Get
            Set(ByVal value As Object)
                ' Nothing, DBNull and every string, including the null text the getter returns,
                ' clear the control back to the blank pattern, so strings are never parsed here.
                If value Is Nothing OrElse value Is DBNull.Value OrElse value.GetType().ToString.Contains("System.DBNull") _
                   OrElse value.GetType().ToString.Contains("String") Then
                    Me.Text = ""
                    Me.OnMaskChanged()
                Else
                    ' Other values go through VB Format with the separator escaped. A date in
                    ' month 5 of year 2020 gives 05/20, or 05/2020 with the century on.
                    Me.Text = Format(value, Me.GetFormat.Replace("/", "\" & Me.Separator))
                End If
            End Set
        End Property

        <Description("DataBinding")>
        Public Overrides Sub SetBind(ByRef oBS As BindingSource, fld As String, cBndProp As String, Optional bClear As Boolean = False)
            oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
        End Sub

        <Description("DataBinding")>
        Public Overrides Sub SetBind(ByRef oBS As BindingSource, fld As String, Optional bClear As Boolean = False)
            ' Binds to Value by default, so bound data passes through the Value getter and setter.
            oLIB.DataManage.SetBIND(Me, oBS, fld, "Value", bClear)
        End Sub


        ''' <summary>
        ''' Only the date part is kept, both here and in the setter.
        ''' </summary>
        Dim DefaultValue_v As Date = Master.Default_dt.Date

        <Description("The default value in addmode")>
        <DefaultValue(GetType(Date), "Nothing")>
        Public Property DefaultValue() As Date
            Get
                Return Me.DefaultValue_v
            End Get
            Set(ByVal value As Date)
                Me.DefaultValue_v = value.Date
            End Set
        End Property

        Dim DefaultValueBy_v As eDefaDateValueBy = eDefaDateValueBy.Null
        <DefaultValue(GetType(eDefaDateValueBy), "Null")>
        Public Property DefaultValueBy() As eDefaDateValueBy
            Get
                Return Me.DefaultValueBy_v
            End Get
            Set(ByVal value As eDefaDateValueBy)
                Me.DefaultValueBy_v = value
            End Set
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property EntryRange() As ValueRangeManagerTxtBoxAdv
            Get
                Return MyBase.EntryRange
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property MaxLength() As Integer
            Get
                Return MyBase.MaxLength
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property Calculator() As TxtBoxCalculatorManager
            Get
                Return MyBase.Calculator
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property WordWrap() As Boolean
            Get
                Return MyBase.WordWrap
            End Get
        End Property

        <DefaultValue(False)>
        Public Shadows Property TextSelectFull() As Boolean
            Get
                ' True selects ExactOrFull and False selects Begenning on the base
                ' TextSelectionType. Reading maps back, so any other base setting reads as False.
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

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property TextSelectionType() As TextSelectionType
            Get
                Return MyBase.TextSelectionType
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property EntryRestrict() As eEntryRestrict
            Get
                Return MyBase.EntryRestrict
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property EntryTimeCasing() As eEntryCaseMask
            Get
                Return MyBase.EntryTimeCasing
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property ScrollBars() As ScrollBars
            Get
                Return MyBase.ScrollBars
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property TextAlign() As HorizontalAlignment
            Get
                Return MyBase.TextAlign
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property Lines() As String()
            Get
                Return MyBase.Lines
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property ImeMode() As ImeMode
            Get
                Return MyBase.ImeMode
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property PasswordChar() As Char
            Get
                Return MyBase.PasswordChar
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property UseSystemPasswordChar() As Boolean
            Get
                Return MyBase.UseSystemPasswordChar
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property Multiline() As Boolean
            Get
                Return MyBase.Multiline
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property AutoCompleteCustomSource() As AutoCompleteStringCollection
            Get
                Return MyBase.AutoCompleteCustomSource
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property AutoCompleteMode() As AutoCompleteMode
            Get
                Return MyBase.AutoCompleteMode
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property AutoCompleteSource() As AutoCompleteSource
            Get
                Return MyBase.AutoCompleteSource
            End Get
        End Property

        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        Public Shadows ReadOnly Property CharacterCasing() As CharacterCasing
            Get
                Return MyBase.CharacterCasing
            End Get
        End Property

    End Class
End Namespace
