' A right-aligned, single-line numeric text box that keeps its text as a fixed-point number with a
' set count of decimals, filtering every keystroke and rebuilding the text itself instead of
' letting the base box edit freely. Typed characters go through OnKeyPress, which moves the caret
' and selection so a digit overwrites a placeholder; Delete and Backspace go through OnKeyDown and
' DeleteText; paste replays characters through SendCharKey so they meet the same filter. Changes
' on EntryNumber raise NumOptionsChanged, which copies decimal length and sign permission into
' private fields and reformats. OnLeave normalises the text, OnValidatingRange checks it against
' EnterRange, and the designer classes expose some options as smart-tag items.
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Resources
Imports System.Globalization
Imports System.Threading

Namespace HisabSys.Controls
    ''' <summary>
    ''' Binds the control to TxtBoxNumDesigner below, which adds the smart-tag panel; EntryNumber is
    ''' the property selected first in the property grid.
    ''' </summary>
    <Designer(GetType(TxtBoxNumDesigner))> _
    <DefaultProperty("EntryNumber")> _
    Public Class TxtBoxNum
        Inherits TxtBox

#Region "Class Declarations"

        Private Const m_MaxDecimalLength As Integer = 10
        ''' <summary>
        ''' Length cap checked in OnKeyPress: once the text has 27 characters, only the negative
        ''' sign, which toggles, is still accepted.
        ''' </summary>
        Private Const m_MaxValueLength As Integer = 27

        ''' <summary>
        ''' Count of decimal places kept; 0 means whole numbers, and the separator key is then
        ''' refused. Set only from EntryNumber.DecimalLength in NumOptionsChanged and turned into
        ''' the format string by SetValueFormatStr.
        ''' </summary>
        Private m_decimalLength As Integer = 0
        ''' <summary>
        ''' Copy of EntryNumber.AllowNegative, refreshed only in NumOptionsChanged; OnKeyPress reads
        ''' this field, not the manager.
        ''' </summary>
        Private m_allowNegative As Boolean = True
        ''' <summary>
        ''' Standard .NET fixed-point format built by SetValueFormatStr, for example "F2", so 12.5
        ''' is shown as "12.50".
        ''' </summary>
        Private m_valueFormatStr As String = [String].Empty
        Private m_decimalSeparator As Char = "."c
        Private m_negativeSign As Char = "-"c
#End Region

        Public Sub New()
            MyBase.New()

            MyBase.Multiline = False
            MyBase.TextAlign = HorizontalAlignment.Right
            ' Goes through MyBase so the Text override, whose format string is still empty at this
            ' point, is not used.
            MyBase.Text = "0"
            If EntryNumber.AllowNegative Then
                MyBase.EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
            Else
                MyBase.EntryValidity.ValidityTyp = eEntryValidity.Numbers
            End If

            Dim _ci As CultureInfo = Thread.CurrentThread.CurrentCulture

            ' Only the first character of the culture's number separators is used, and it is
            ' read once here. A later change of culture is not picked up.
            m_decimalSeparator = _ci.NumberFormat.NumberDecimalSeparator(0)
            m_negativeSign = _ci.NumberFormat.NegativeSign(0)

            ' This handler is what keeps m_decimalLength, m_allowNegative and the validity type in
            ' step with the EntryNumber options.
            AddHandler EntryNumber.NumOptionsChanged, AddressOf NumOptionsChanged

            ' Until NumOptionsChanged first runs, m_decimalLength is 0, so the format is "F0".
            SetValueFormatStr()
        End Sub

        <Category("Hisab")> _
        <Description("Choose options for entry range validity.")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property EnterRange() As ValueRangeManagerTxtBoxNum
            Get
                ' Range rules used only by OnValidatingRange; assigning a new manager repaints the
                ' control.
                Return EnterRange_v
            End Get
            Set(value As ValueRangeManagerTxtBoxNum)
                EnterRange_v = value
                Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Created with a reference back to this control.
        ''' </summary>
        Private EnterRange_v As ValueRangeManagerTxtBoxNum = New ValueRangeManagerTxtBoxNum(Me)

        ''' <summary>
        ''' Hides the base range manager from the designer and from serialization, and ignores
        ''' assignments; the getter still returns the base object, and OnValidatingRange reads
        ''' ShowErrorIcon from it.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows Property EntryRange() As ValueRangeManagerTxtBoxAdv
            Get
                Return MyBase.EntryRange
            End Get
            Set(value As ValueRangeManagerTxtBoxAdv)

            End Set
        End Property

        ''' <summary>
        ''' On validation, a value outside the range cancels the event so focus stays here, and the
        ''' message goes to the error provider or a message box (chosen by EntryRange.ShowErrorIcon)
        ''' and to the status bar in either case. Example: BetweenMinMax, Minimum 1, Maximum 100,
        ''' text "150.00" gives 150 &gt; 100, so "Valid range: 1 to 100" is shown and validation is
        ''' cancelled.
        ''' </summary>
        Protected Overrides Sub OnValidatingRange(e As System.ComponentModel.CancelEventArgs)
            ' The enum is tested as a Boolean, so a CheckTyp whose numeric value is 0 skips every
            ' check.
            If EnterRange.CheckTyp Then
                Dim message As String = ""
                ' Value parses the text with the current culture, and text that will not parse
                ' gives 0. Example: "-12.50" gives -12.5.
                Dim num As Double = CDbl(Value)
                Select Case EnterRange.CheckTyp
                    ' Only the lower bound is tested, and strictly, so a value equal to Minimum
                    ' passes.
                    Case eRangeChkType.IgnoreMaximum
                        If num < EnterRange.Minimum Then
                            message = "Valid value: above " + EnterRange.Minimum.ToString()
                            e.Cancel = True
                            If EntryRange.ShowErrorIcon Then
                                erpRequired.SetError(Me, message)
                            Else
                                MessageBox.Show(message)
                            End If
                            SystemData.HisabStatusBar.SetMsgText(message, False)
                        End If
                        Exit Select
                    Case eRangeChkType.IgnoreMinimum
                        ' Only the upper bound is tested, and strictly, so a value equal to
                        ' Maximum passes.
                        If num > EnterRange.Maximum Then
                            message = "Valid value: below " + EnterRange.Maximum.ToString()
                            e.Cancel = True
                            If EntryRange.ShowErrorIcon Then
                                erpRequired.SetError(Me, message)
                            Else
                                MessageBox.Show(message)
                            End If
                            SystemData.HisabStatusBar.SetMsgText(message, False)
                        End If
                        Exit Select
                    Case eRangeChkType.BetweenMinMax
                        ' Both bounds are inclusive: with Minimum 1 and Maximum 100, both 1 and
                        ' 100 pass.
                        If num < EnterRange.Minimum Or num > EnterRange.Maximum Then
                            message = "Valid range: " + EnterRange.Minimum.ToString() + " to " + EnterRange.Maximum.ToString()
                            e.Cancel = True
                            If EntryRange.ShowErrorIcon Then
                                erpRequired.SetError(Me, message)
                            Else
                                MessageBox.Show(message)
                            End If
                            SystemData.HisabStatusBar.SetMsgText(message, False)
                        End If
                        Exit Select
                    Case Else
                        Exit Select
                End Select
            End If
        End Sub

#Region "Properties Those Disabled"
        ''' <summary>
        ''' The members in this region are shadowed read-only, so code holding a TxtBoxNum reference
        ''' cannot undo what the constructor fixed (right alignment, single line); through a TxtBox
        ''' reference the base members are still reachable.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        <DefaultValue(GetType(HorizontalAlignment), "Right")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Shadows ReadOnly Property TextAlign() As HorizontalAlignment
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
        Public Shadows ReadOnly Property ImeMode() As ImeMode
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
        Public Shadows ReadOnly Property AutoCompleteCustomSource() As AutoCompleteStringCollection
            Get
                Return MyBase.AutoCompleteCustomSource
            End Get
        End Property

        ''' <summary>
        ''' The one shadowed member here that stays writable; values pass straight to the base.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows Property AutoCompleteMode() As AutoCompleteMode
            Get
                Return MyBase.AutoCompleteMode
            End Get
            Set(value As AutoCompleteMode)
                MyBase.AutoCompleteMode = value
            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows ReadOnly Property AutoCompleteSource() As AutoCompleteSource
            Get
                Return MyBase.AutoCompleteSource
            End Get
        End Property


        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows ReadOnly Property CharacterCasing() As CharacterCasing
            Get
                Return MyBase.CharacterCasing
            End Get
        End Property


        ''' <summary>
        ''' Always reports False and ignores assignments, so the base empty-text display cannot be
        ''' turned on.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Overrides Property EmptyTextMode() As Boolean
            Get
                Return False
            End Get
            Set(value As Boolean)

            End Set
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows ReadOnly Property EmptyText() As String
            Get
                Return MyBase.EmptyText
            End Get
        End Property

        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows ReadOnly Property EmptyTextColor() As Color
            Get
                Return MyBase.EmptyTextColor
            End Get
        End Property

        ''' <summary>
        ''' Val reads the leading number with "." as separator, so this is True for "0", "0.00",
        ''' blank or non-numeric text and every negative value, for example "-5.00". The VfpLike
        ''' code and TxtAfterWithDot rely on it.
        ''' </summary>
        Public Overrides ReadOnly Property IsEmpty() As Boolean
            Get
                Return Val(Text.ToString().Trim()) <= 0
            End Get
        End Property


        ''' <summary>
        ''' Puts the validity type back to the one that matches EntryNumber.AllowNegative whenever
        ''' the validity settings change; it assigns only when the value differs.
        ''' </summary>
        Public Overrides Sub OnEntryValidityChanged()
            If EntryNumber.AllowNegative Then
                If EntryValidity.ValidityTyp <> eEntryValidity.NegativeNos Then
                    EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
                End If
            Else
                If EntryValidity.ValidityTyp <> eEntryValidity.Numbers Then
                    EntryValidity.ValidityTyp = eEntryValidity.Numbers
                End If
            End If
        End Sub

        ''' <summary>
        ''' Incoming text is parsed with Decimal.TryParse under the current culture and reformatted,
        ''' so with two decimals "3" becomes "3.00" and "abc" becomes "0.00". Code inside this class
        ''' writes MyBase.Text to skip this step.
        ''' </summary>
        <DefaultValue("0")> _
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                Dim _tempDecimal As Decimal
                If Decimal.TryParse(value, _tempDecimal) Then
                    MyBase.Text = _tempDecimal.ToString(m_valueFormatStr)
                Else
                    MyBase.Text = 0.ToString(m_valueFormatStr)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Assignments are ignored; the length limit that actually applies is m_MaxValueLength in
        ''' OnKeyPress.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Overrides Property MaxLength() As Integer
            Get
                Return MyBase.MaxLength
            End Get
            Set(value As Integer)

            End Set
        End Property

#End Region

#Region "Properties Those Added"
        <Category("Hisab")> _
        <Description("Get decimal value of textbox.")> _
        Public ReadOnly Property Value() As Decimal
            Get
                Dim result As Decimal
                Dim tempDecimal As Decimal
                If Decimal.TryParse(MyBase.Text, tempDecimal) Then
                    result = tempDecimal
                Else
                    result = CDec(Nothing)
                End If
                Return result
            End Get
        End Property

        <Category("Hisab")> _
        <Description("Get integer value of textbox.")> _
        Public ReadOnly Property IntValue() As Integer
            Get
                Dim inVal As Decimal = Value
                ' Truncates toward zero: 7.9 gives 7 and -7.9 gives -7. Convert.ToInt32 throws
                ' OverflowException for values outside the Int32 range, which a 27-character entry
                ' can reach.
                Return Convert.ToInt32([Math].Truncate(inVal))
            End Get
        End Property
#End Region

#Region "TxtBoxNum Overrides : No Changes needed"
        ''' <summary>
        ''' Standard Win32 message codes for a typed character and the edit control's cut, copy,
        ''' paste and clear requests.
        ''' </summary>
        Private Const WM_CHAR As Integer = &H102
        Private Const WM_CUT As Integer = &H300
        Private Const WM_COPY As Integer = &H301
        Private Const WM_PASTE As Integer = &H302
        Private Const WM_CLEAR As Integer = &H303

        ''' <summary>
        ''' Clipboard messages are handled here and never reach the base handler. Paste sends the
        ''' clipboard text as keystrokes, so each character passes the key filter. Each character is
        ''' sent as a character message, so none is read as a key code.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            ' Paste that arrives as a window message; Ctrl+V is taken earlier by ProcessCmdKey and
            ' never gets here.
            If m.Msg = WM_PASTE Then
                ' Clearing first uses the digit-preserving ClearSelection, so pasted characters
                ' replace the selection without breaking the decimal layout.
                ClearSelection()
                Dim pasteText As String = Clipboard.GetText()
                For i As Integer = 0 To pasteText.Length - 1
                    SendCharKey(pasteText.Chars(i))
                Next
                ' The pasted characters are processed before this TextChanged is raised.
                MyBase.OnTextChanged(EventArgs.Empty)
            ElseIf m.Msg = WM_COPY Then
                Clipboard.SetText(SelectedText)
            ElseIf m.Msg = WM_CUT Then
                If SelectedText.Length > 0 Then Clipboard.SetText(SelectedText)
                ClearSelection()
                ' Cut and clear both remove the selection through ClearSelection and then raise
                ' TextChanged themselves, because the base handler is skipped.
                MyBase.OnTextChanged(EventArgs.Empty)
            ElseIf m.Msg = WM_CLEAR Then
                ClearSelection()
                MyBase.OnTextChanged(EventArgs.Empty)
            Else
                MyBase.WndProc(m)
            End If
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
            keyData As System.Windows.Forms.Keys) As Boolean
            ' Ctrl+V and Ctrl+C are consumed here, and returning True stops further processing. In
            ' read-only mode the selection is kept, and the replayed characters reach OnKeyPress,
            ' which returns early when ReadOnly.
            If keyData = (Keys.V Or Keys.Control) Then
                If Not Me.ReadOnly Then
                    ClearSelection()
                End If
                Dim clipText As String = Clipboard.GetText()
                For i As Integer = 0 To clipText.Length - 1
                    SendCharKey(clipText.Chars(i))
                Next
                Return True
            ElseIf keyData = (Keys.C Or Keys.Control) Then
                If SelectedText.Length > 0 Then
                    Clipboard.SetText(SelectedText)
                End If
                Return True
            End If

            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
#End Region

#Region "Properties Those Enabled"
        ''' <summary>
        ''' Default for this control is Double, overriding whatever the base uses.
        ''' </summary>
        Private NextKey_v As eNextByTab = eNextByTab.Double
        <DefaultValue(GetType(eNextByTab), "Double")> _
        Public Overrides Property NextKey() As eNextByTab
            Get
                Return NextKey_v
            End Get
            Set(value As eNextByTab)
                NextKey_v = value
            End Set
        End Property

#End Region

#Region "Events Those Changed"

        ''' <summary>
        ''' Delete and Backspace are done entirely here: a selection goes through ClearSelection, a
        ''' single character through DeleteText, and SuppressKeyPress stops both the base edit and
        ''' the Backspace character reaching OnKeyPress. KeyData must match exactly, so with Shift
        ''' or Ctrl held the key falls through to the base.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If Not Me.ReadOnly Then
                If e.KeyData = Keys.Delete OrElse e.KeyData = Keys.Back Then
                    If SelectionLength > 0 Then
                        ClearSelection()
                    Else
                        DeleteText(e.KeyData)
                    End If
                    e.SuppressKeyPress = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' Filters the character first, then prepares the caret and selection, then toggles the
        ''' sign or lets the base insert the digit. Setting Handled stops the insertion; an
        ''' unhandled digit is inserted by the base at the caret, replacing whatever selection this
        ''' method left, which is how digits overwrite placeholders.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)

            If Me.ReadOnly Then
                Return
            End If
            ' Enter and these control characters pass through unfiltered; without this return the
            ' filter below would swallow them.
            If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(3) OrElse e.KeyChar = ChrW(22) OrElse e.KeyChar = ChrW(24) Then
                Return
            End If

            If m_decimalLength = 0 AndAlso e.KeyChar = m_decimalSeparator Then
                e.Handled = True
                Return
            End If

            ' With negatives disallowed the sign is refused only when the text has none, so an
            ' existing sign can still be toggled off.
            If (Not m_allowNegative) AndAlso (e.KeyChar = m_negativeSign) AndAlso (Text.IndexOf(m_negativeSign) < 0) Then
                e.Handled = True
                Return
            End If

            ' Anything other than a digit, the sign or the separator is refused, including spaces
            ' and group separators.
            If (Not [Char].IsDigit(e.KeyChar)) AndAlso (Not e.KeyChar = m_negativeSign) AndAlso (Not e.KeyChar = m_decimalSeparator) Then
                e.Handled = True
                Return
            End If

            If Text.Length >= m_MaxValueLength AndAlso Not e.KeyChar = m_negativeSign Then
                e.Handled = True
                Return
            End If

            ' The sign and the separator keep the text and only collapse the selection; a digit
            ' first removes the selected text.
            If e.KeyChar = m_decimalSeparator OrElse e.KeyChar = m_negativeSign Then
                SelectionLength = 0
            Else
                ClearSelection()
            End If

            Dim containsNegativeSign As Boolean = Text(0) = m_negativeSign
            ' A caret in front of the sign is moved after it, so a digit never lands before the
            ' sign.
            If containsNegativeSign AndAlso SelectionStart = 0 Then
                SelectionStart = 1
            End If

            ' The sign toggles instead of being inserted. Example: "12.50" with the caret at 2
            ' becomes "-12.50" with the caret at 3; pressing it again gives "12.50" with the caret
            ' back at 2.
            If e.KeyChar = m_negativeSign Then
                Dim index As Integer = SelectionStart
                If Not containsNegativeSign Then
                    MyBase.Text = CStr(m_negativeSign) + Text
                    SelectionStart = index + 1
                Else
                    MyBase.Text = Text.Substring(1, Text.Length - 1)
                    If index >= 1 Then
                        SelectionStart = index - 1
                    Else
                        SelectionStart = 0
                    End If
                End If
                e.Handled = True

            Else
                'VFP like entry
                VfpLikeDotPress()

                ' One past the separator, or 0 when there is none; for "12.50" it is 3.
                Dim decimalIndex As Integer = Text.IndexOf(m_decimalSeparator) + 1

                ' The separator moves the caret past the existing separator instead of adding a
                ' second one. With VfpLike, "123.45", caret 1, becomes "1.45" and the caret jumps
                ' to 2.
                If e.KeyChar = m_decimalSeparator Then
                    If decimalIndex > 0 Then
                        SelectionStart = decimalIndex
                    End If
                    e.Handled = True

                Else
                    ' A lone zero is selected so the digit replaces it: "0" then "7" gives "7";
                    ' for "-0" only the zero is selected.
                    If Text = "0" Then
                        SelectionStart = 0
                        SelectionLength = 1
                    ElseIf Text = CStr(m_negativeSign) & "0" Then
                        SelectionStart = 1
                        SelectionLength = 1
                    ElseIf m_decimalLength > 0 Then
                        ' A leading zero in the integer part is selected so it is replaced: "0.00"
                        ' with the caret at 0 or 1, then "5", gives "5.00". The next branch does
                        ' the same after a sign.
                        If Text(0) = "0"c AndAlso decimalIndex = 2 AndAlso SelectionStart <= 1 Then
                            SelectionStart = 0
                            SelectionLength = 1
                        ElseIf Text.Substring(0, 2) = CStr(m_negativeSign) & "0" AndAlso decimalIndex = 3 AndAlso SelectionStart <= 2 Then
                            SelectionStart = 1
                            SelectionLength = 1
                        ElseIf SelectionStart = (decimalIndex + m_decimalLength) Then
                            e.Handled = True
                        ElseIf SelectionStart >= decimalIndex Then
                            SelectionLength = 1
                        ElseIf SelectionStart < decimalIndex - 1 Then
                            SelectionLength = 0
                        End If
                    End If

                    If bEnter Then

                    End If

                    ' Between OnEnter and OnLeave every accepted digit is recorded; the sign and
                    ' separator return or take other branches first, so only digits get here.
                    If bEnter Then
                        entTxt = entTxt & e.KeyChar
                    End If

                End If
            End If

        End Sub

        ''' <summary>
        ''' Digits typed since the control last gained focus; OnLeave trims the VfpLike integer part
        ''' only when this is not empty.
        ''' </summary>
        Private entTxt As String = ""
        Private VfpLike_v As Boolean = False
        <Description("VFP like number entry support or not.")> _
        <DefaultValue(False)> _
        Public Property VfpLike() As Boolean
            Get
                Return VfpLike_v
            End Get
            Set(value As Boolean)
                VfpLike_v = value
            End Set
        End Property

        Private Function VfpTypEntry(entTxtBefeDot As String, nNewEntryPos As Integer, eKeyChar As String) As String
            Dim _newEntry As String = entTxtBefeDot
            If Not IsEmpty Then
                If nNewEntryPos <= entTxtBefeDot.ToString().Length Then 'Between Entry
                    Dim _partTopOfCurPos_bef As String = "", _partLowCurPos As String = ""

                    _partTopOfCurPos_bef = Text.Substring(0, SelectionStart)
                    _partLowCurPos = TxtBeforeDot().Replace(TxtBeforeDot().Substring(TxtBeforeDot().Length - 1, 1) + m_decimalSeparator, "")
                    _partLowCurPos = _partLowCurPos.Substring(SelectionStart, _partLowCurPos.Length - nNewEntryPos)
                    _newEntry = _partTopOfCurPos_bef & eKeyChar & _partLowCurPos
                    _newEntry = _newEntry.Substring(0, entTxtBefeDot.Length) + TxtAfterWithDot()
                End If
            Else
                _newEntry = _newEntry + TxtAfterWithDot()
            End If
            Return _newEntry
        End Function

        ''' <summary>
        ''' Returns True only when it cut the text; in every other case it falls through and returns
        ''' False. Uses IsEmpty, so zero and negative values are never trimmed.
        ''' </summary>
        Private Function VfpLikeDotPress() As Boolean
            If VfpLike Then
                If Not IsEmpty Then
                    If IsBeforeDot() Then
                        Dim caretPos As Integer = SelectionStart
                        MyBase.Text = Text.Substring(0, caretPos) + TxtAfterWithDot()
                        SelectionStart = caretPos
                        Return True
                    Else

                    End If
                Else
                End If
            End If
        End Function

        Private Function DeleteText3() As String
            Dim _startingPoint As Integer
            Dim _posOfDot As Integer = Text.IndexOf(m_decimalSeparator)
            Dim isNegativeVal As Boolean = (Text.IndexOf(m_negativeSign) >= 0)
            _startingPoint = _posOfDot
            Dim part_top As String = ""
            part_top = Text.Substring(0, _posOfDot - 1)
            Dim part_low As String = Text.Substring(_posOfDot, Text.Length - _posOfDot)
            Return part_top + part_low
        End Function

        Private ReadOnly Property dotPos() As Integer
            Get
                Return Text.IndexOf(m_decimalSeparator)
            End Get
        End Property

        Private ReadOnly Property isNegative() As Boolean
            Get
                Return (Text.IndexOf(m_negativeSign)) >= 0
            End Get
        End Property

        ''' <summary>
        ''' True when there is no separator or the caret is at or left of it: for "12.50", caret 2
        ''' gives True and caret 3 gives False.
        ''' </summary>
        Private Function IsBeforeDot() As Boolean
            Dim result As Boolean = False
            Dim _posOfDot As Integer = Text.IndexOf(m_decimalSeparator)
            Dim isNegativeVal As Boolean = (Text.IndexOf(m_negativeSign)) >= 0

            If SelectionStart > _posOfDot AndAlso Not _posOfDot < 0 Then

            Else
                result = True
            End If
            Return result
        End Function

        Private Function TxtBeforeDot() As String
            If IsEmpty Then Return ""

            Dim _posOfDot As Integer = Text.IndexOf(m_decimalSeparator)
            Dim newTxt As String = ""

            If Not _posOfDot = -1 Then
                newTxt = Text.Substring(0, _posOfDot)
            Else
                newTxt = Text
            End If
            Return newTxt
        End Function

        ''' <summary>
        ''' True from OnEnter until OnLeave; gates the digit recording in OnKeyPress.
        ''' </summary>
        Private bEnter As Boolean = False

        ''' <summary>
        ''' The fraction with its separator, for example ".50" from "12.50"; empty when there is no
        ''' separator or IsEmpty is True.
        ''' </summary>
        Private Function TxtAfterWithDot() As String
            If IsEmpty Then Return ""

            Dim _posOfDot As Integer = Text.IndexOf(m_decimalSeparator)

            Dim newTxt As String = ""

            If Not _posOfDot = -1 Then
                newTxt = Text.Substring(_posOfDot, Text.Length - _posOfDot)
            End If
            Return newTxt
        End Function

        ''' <summary>
        ''' With VfpLike, a positive value and digits typed this visit, integer digits right of the
        ''' caret are dropped; a caret in the decimals keeps the whole integer part, and with no
        ''' separator the text is cut at the caret ("1234", caret 2, gives "12"). Afterwards the
        ''' text is always reformatted from Value, so "12.5" with two decimals becomes "12.50".
        ''' </summary>
        Protected Overrides Sub OnLeave(e As EventArgs)
            If VfpLike Then
                If Not IsEmpty Then
                    If Not entTxt.ToString.Length > 0 Then
                    Else
                        If (dotPos <> -1) Then
                            ' dotPos is turned to text and back to a number only for the
                            ' comparison; this is a plain numeric test of caret against separator
                            ' index.
                            If SelectionStart > CDbl(dotPos.ToString()) Then
                                MyBase.Text = Text.Substring(0, dotPos) + TxtAfterWithDot()
                            Else
                                MyBase.Text = Text.Substring(0, SelectionStart) + TxtAfterWithDot()
                            End If
                        Else
                            MyBase.Text = Text.Substring(0, SelectionStart)
                        End If
                    End If
                End If
            End If

            bEnter = False

            If String.IsNullOrEmpty(Text) Then
                MyBase.Text = 0.ToString(m_valueFormatStr)
            Else
                MyBase.Text = Value.ToString(m_valueFormatStr)
            End If
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>
        ''' Starts a fresh record of typed digits for the VfpLike trim in OnLeave.
        ''' </summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            bEnter = True
            entTxt = ""
            MyBase.OnEnter(e)
        End Sub

#End Region

#Region "Class Procedures"
        Private Sub SetValueFormatStr()
            ' For example, 3 decimals gives "F3".
            m_valueFormatStr = "F" + m_decimalLength.ToString()
        End Sub

        ''' <summary>
        ''' Builds a character message and hands it to the base WndProc directly, skipping this
        ''' class's clipboard handling, so the character follows the normal keystroke path through
        ''' OnKeyPress and the insertion.
        ''' </summary>
        Private Sub SendCharKey(c As Char)
            Dim msg As New Message()
            msg.HWnd = Handle
            msg.Msg = WM_CHAR
            msg.WParam = New IntPtr(AscW(c))
            msg.LParam = IntPtr.Zero
            MyBase.WndProc(msg)
        End Sub

        ''' <summary>
        ''' Removes the character right of the caret for Delete, or left of it for Backspace,
        ''' stepping over the separator and keeping the decimal count fixed. Here index is one past
        ''' the character removed. Examples with two decimals: Backspace in "12.50" at caret 4 gives
        ''' "12.00"; at caret 3 it steps over the separator and gives "1.50"; Backspace in "5.00" at
        ''' caret 1 gives "0.00".
        ''' </summary>
        Private Sub DeleteText(key As Keys)
            Dim index As Integer = SelectionStart
            If key = Keys.Delete Then
                index += 1
                If index > Text.Length Then
                    Return
                End If
                ' Delete on the separator skips to the next digit, so the separator is never
                ' removed: "12.50" with the caret at 2 gives "12.00".
                If IsSeparator(index - 1) Then
                    index += 1
                End If
            Else
                If index = 0 Then
                    Return
                End If
                If IsSeparator(index - 1) Then
                    index -= 1
                End If
            End If

            ' After the separator skips, the index may point before the first character or past
            ' the end; nothing is then removed.
            If index = 0 OrElse index > Text.Length Then
                Return
            End If

            Dim positionOfDecimal As Integer = Text.IndexOf(m_decimalSeparator)
            Dim isNegativeVal As Boolean = (Text.IndexOf(m_negativeSign) >= 0)

            ' In the decimals, removal shifts later digits left and a "0" is appended, so the
            ' decimal count is unchanged.
            If index > positionOfDecimal AndAlso positionOfDecimal >= 0 Then
                MyBase.Text = Text.Substring(0, index - 1) + Text.Substring(index, Text.Length - index) + "0"
                SelectionStart = index - 1
                Return
            End If

            ' Backspace just after the sign removes the sign; "-12" becomes "12", and "-.50"
            ' becomes "0.50" so the integer part is never empty.
            If index = 1 AndAlso isNegativeVal Then
                If Text.Length = 1 Then
                    MyBase.Text = "0"
                Else
                    If positionOfDecimal = 1 Then
                        MyBase.Text = "0" + Text.Substring(1, Text.Length - 1)
                    Else
                        MyBase.Text = Text.Substring(1, Text.Length - 1)
                    End If
                End If
                SelectionStart = 0

            ElseIf index = 1 AndAlso (positionOfDecimal = 1 OrElse Text.Length = 1) Then
                MyBase.Text = "0" + Text.Substring(1, Text.Length - 1)
                SelectionStart = 1

            ElseIf isNegativeVal AndAlso index = 2 AndAlso Text.Length = 2 Then
                MyBase.Text = CStr(m_negativeSign) & "0"
                SelectionStart = 1

            ElseIf isNegativeVal AndAlso index = 2 AndAlso positionOfDecimal = 2 Then
                MyBase.Text = CStr(m_negativeSign) & "0" & Text.Substring(2, Text.Length - 2)
                SelectionStart = 1

            Else
                MyBase.Text = Text.Substring(0, index - 1) + Text.Substring(index, Text.Length - index)
                SelectionStart = index - 1
            End If
        End Sub

        ''' <summary>
        ''' Full selection resets to formatted zero. Otherwise the caret goes to the end of the
        ''' selection and Backspace runs once per selected character, minus one for the separator,
        ''' which Backspace steps over. Example: "123.45" with "3.4" selected (start 2) runs twice
        ''' and gives "12.50".
        ''' </summary>
        Private Sub ClearSelection()
            If SelectionLength = 0 Then
                Return
            End If

            If Me.SelectedText.Length = Text.Length Then
                MyBase.Text = 0.ToString(m_valueFormatStr)
                Return
            End If
            Dim positions As Integer = Me.SelectedText.Length
            If Not Me.SelectedText.IndexOf(m_decimalSeparator) < 0 Then
                positions -= 1
            End If

            SelectionStart = SelectionStart + SelectedText.Length
            SelectionLength = 0
            For index As Integer = 1 To positions
                DeleteText(Keys.Back)
            Next
        End Sub

        ''' <summary>
        ''' Reads Text at that index, so callers check the range first, as DeleteText does.
        ''' </summary>
        Private Function IsSeparator(index As Integer) As Boolean
            Return IsSeparator(Text(index))
        End Function

        Private Function IsSeparator(c As Char) As Boolean
            If (c = m_decimalSeparator) Then
                Return True
            End If
            Return False
        End Function

#End Region

#Region "Number Creating Handeling Manager"
        ''' <summary>
        ''' Options object for decimals and sign; the constructor subscribes to its change event.
        ''' </summary>
        Private NumOptions_v As NumBoxManager = New NumBoxManager()

        <Category("Hisab")> _
        <Description("Number entry options.")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property EntryNumber() As NumBoxManager
            Get
                Return NumOptions_v
            End Get
            Set(value As NumBoxManager)
                NumOptions_v = value
            End Set
        End Property

        ''' <summary>
        ''' The format string is rebuilt before the text is rewritten, so a value of 12.5 becomes
        ''' "12.500" when the decimal length changes to 3. The write goes through MyBase, so the
        ''' Text override is not run again.
        ''' </summary>
        Private Sub NumOptionsChanged()
            If EntryNumber.AllowNegative Then
                MyBase.EntryValidity.ValidityTyp = eEntryValidity.NegativeNos
            Else
                MyBase.EntryValidity.ValidityTyp = eEntryValidity.Numbers
            End If
            m_decimalLength = EntryNumber.DecimalLength
            SetValueFormatStr()
            MyBase.Text = Value.ToString(m_valueFormatStr)
            m_allowNegative = EntryNumber.AllowNegative
            Refresh()
        End Sub
#End Region

#Region "Properties Those Disabled"
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows ReadOnly Property EntryTimeCasing() As eEntryCaseMask
            Get
                Return MyBase.EntryTimeCasing
            End Get
        End Property

        ''' <summary>
        ''' Shadowed so the designer cannot set a restriction; assignments are ignored.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows Property EntryRestrict() As eEntryRestrict
            Get
                Return MyBase.EntryRestrict
            End Get
            Set(value As eEntryRestrict)

            End Set
        End Property

        ''' <summary>
        ''' Hidden from the property grid but still writable in code; NumOptionsChanged and
        ''' OnEntryValidityChanged keep its validity type in line with EntryNumber.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property EntryValidity() As ValidityManager
            Get
                Return MyBase.EntryValidity
            End Get
            Set(value As ValidityManager)
                MyBase.EntryValidity = value
            End Set
        End Property
#End Region

    End Class

#Region "TxtBoxNumDesigner"
    ''' <summary>
    ''' Forms designer for TxtBoxNum whose only addition is the smart-tag action list below.
    ''' </summary>
    Public Class TxtBoxNumDesigner
        Inherits ControlDesigner

        Private _txtBoxNum As TxtBoxNum
        Private _txtBoxNumActionList As TxtBoxNumActionList

        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                Return MyBase.ActionLists
            End Get
        End Property

        ''' <summary>
        ''' After base initialisation, the action list is added to the collection that ActionLists
        ''' returns unchanged from the base, so the designer shows it.
        ''' </summary>
        Public Overrides Sub Initialize(component As IComponent)
            MyBase.Initialize(component)

            _txtBoxNum = DirectCast(Control, TxtBoxNum)
            _txtBoxNumActionList = New TxtBoxNumActionList(component)
            ActionLists.Add(_txtBoxNumActionList)
        End Sub

        Public Overrides Function CanBeParentedTo(parentDesigner As IDesigner) As Boolean
            Return MyBase.CanBeParentedTo(parentDesigner)
        End Function

    End Class

#End Region

    ''' <summary>
    ''' Smart-tag panel for TxtBoxNum. Getters read straight from the control; setters write through
    ''' PropertyDescriptor.SetValue so the designer's change services record the edit and serialize
    ''' it.
    ''' </summary>
    Public Class TxtBoxNumActionList
        Inherits DesignerActionList

        Private _txtBoxNum As TxtBoxNum
        Private _DesignerService As DesignerActionUIService = Nothing

        Public Sub New(component As IComponent)
            MyBase.New(component)

            _txtBoxNum = DirectCast(component, TxtBoxNum)
            _DesignerService = GetService(GetType(DesignerActionUIService))
        End Sub

        ''' <summary>
        ''' Looks the property up on the given object, or on the control when none is given, and
        ''' throws ArgumentException naming the property when it does not exist, so a renamed
        ''' property fails as soon as the panel writes it.
        ''' </summary>
        Private Function GetPropertyByName(propName As String, Optional component As Object = Nothing) As PropertyDescriptor
            Dim prop As PropertyDescriptor
            If component Is Nothing Then
                prop = TypeDescriptor.GetProperties(_txtBoxNum)(propName)
            Else
                prop = TypeDescriptor.GetProperties(component)(propName)
            End If

            If prop Is Nothing Then
                Throw New ArgumentException("Matching property not found! (Contoso Labs)", propName)
            Else
                Return prop
            End If
        End Function


        ''' <summary>
        ''' Each DesignerActionPropertyItem is bound by name to a public property of this list, and
        ''' its third argument puts it under the header with the same text.
        ''' </summary>
        Public Overrides Function GetSortedActionItems() As DesignerActionItemCollection
            Dim items As DesignerActionItemCollection = New DesignerActionItemCollection()

            items.Add(New DesignerActionHeaderItem("Settings:"))
            items.Add(New DesignerActionPropertyItem("SupportOn", "Show Calculator", "Settings:"))

            items.Add(New DesignerActionHeaderItem("EntryNumber:"))
            items.Add(New DesignerActionPropertyItem("AllowNegative", "Allow Negative value", "EntryNumber:"))
            items.Add(New DesignerActionPropertyItem("VfpLike", "VFP like entry", "EntryNumber:"))
            items.Add(New DesignerActionPropertyItem("DecimalLength", "Decimal Length", "EntryNumber:"))
            items.Add(New DesignerActionPropertyItem("DefaultValue", "Default Value", "EntryNumber:"))

            items.Add(New DesignerActionHeaderItem("EntryValidity:"))
            items.Add(New DesignerActionPropertyItem("Required", "Required", "EntryValidity:"))
            items.Add(New DesignerActionPropertyItem("ShowErrorIcon", "Show Error Icon", "EntryValidity:"))
            Return items
        End Function

        '-----------------------------------------------------------------
        ' PROPERTIES
        '-----------------------------------------------------------------
        Public Property SupportOn() As Boolean
            Get
                Return _txtBoxNum.Calculator.SupportOn
            End Get
            Set(value As Boolean)
                Me.GetPropertyByName("SupportOn", _txtBoxNum.Calculator).SetValue(_txtBoxNum.Calculator, value)
                ' Flips the flag after each edit so every change writes a new value through
                ' IsChangedByDesigner's descriptor; the other option setters except VfpLike and
                ' DefaultValue do the same.
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        'Number options
        Public Property AllowNegative() As Boolean
            Get
                Return _txtBoxNum.EntryNumber.AllowNegative
            End Get
            Set(value As Boolean)
                Me.GetPropertyByName("AllowNegative", _txtBoxNum.EntryNumber).SetValue(_txtBoxNum.EntryNumber, value)
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        'Number options
        Public Property DecimalLength() As Integer
            Get
                Return _txtBoxNum.EntryNumber.DecimalLength
            End Get
            Set(value As Integer)
                Me.GetPropertyByName("DecimalLength", _txtBoxNum.EntryNumber).SetValue(_txtBoxNum.EntryNumber, value)
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Public Property Required() As Boolean
            Get
                Return _txtBoxNum.EntryValidity.Required
            End Get
            Set(value As Boolean)
                Me.GetPropertyByName("Required", _txtBoxNum.EntryValidity).SetValue(_txtBoxNum.EntryValidity, value)
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Public Property ShowErrorIcon() As Boolean
            Get
                Return _txtBoxNum.EntryValidity.ShowErrorIcon
            End Get
            Set(value As Boolean)
                Me.GetPropertyByName("ShowErrorIcon", _txtBoxNum.EntryValidity).SetValue(_txtBoxNum.EntryValidity, value)
                IsChangedByDesigner = Not IsChangedByDesigner
            End Set
        End Property

        Public Property VfpLike() As Boolean
            Get
                Return _txtBoxNum.VfpLike
            End Get
            Set(value As Boolean)
                If IsNumeric(value) Then
                    ' Unlike the setters above, this one and DefaultValue do not flip
                    ' IsChangedByDesigner.
                    Me.GetPropertyByName("VfpLike").SetValue(_txtBoxNum, value)
                End If
            End Set
        End Property

        Public Property DefaultValue() As String
            Get
                Return _txtBoxNum.DefaultValue
            End Get
            Set(value As String)
                ' Only text that IsNumeric accepts is written, such as "12.5"; other text such as
                ' "abc" is dropped without a message.
                If IsNumeric(value) Then
                    Me.GetPropertyByName("DefaultValue").SetValue(_txtBoxNum, value)
                End If
            End Set
        End Property

        Public Property IsChangedByDesigner() As Boolean
            Get
                Return _txtBoxNum.IsChangedByDesigner
            End Get
            Set(value As Boolean)
                ' Writes through the control's own property descriptor, so the designer records
                ' the flip as a component change.
                TypeDescriptor.GetProperties(_txtBoxNum)("IsChangedByDesigner").SetValue(_txtBoxNum, value)
            End Set
        End Property

    End Class

End Namespace
