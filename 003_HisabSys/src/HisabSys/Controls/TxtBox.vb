Imports Microsoft.VisualBasic.ControlChars
Imports System.ComponentModel
Imports HisabSys
Imports HisabSys.SystemData
Imports System.Drawing.Design
Imports System.Drawing
Imports System.Windows.Forms.Design
Imports System.Drawing.Drawing2D

Namespace HisabSys.Controls
''' <summary>
''' Registers the control in the toolbox with the standard TextBox bitmap. All added behaviour is
''' driven by overriding the base text box's On* methods rather than by handling its events, except
''' for a few Handles MyBase handlers near the end that run inside the matching base calls.
''' </summary>
<ToolboxBitmap(GetType(TextBox)), ToolboxItem(True), ToolboxItemFilter("System.Windows.Forms"), _
    Description("The TextBox control used by Soldalix Systems Pvt.")> _
Public Class TxtBox
    ''' <summary>
    ''' Builds the calculator picture box, loads the icons for the save and required-field error
    ''' providers, and subscribes to the calculator and validity managers' change events. The
    ''' subscriptions are made on the manager instances held at construction time; the Calculator
    ''' and EntryValidity setters replace the instance without moving the handlers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        With pCALC
            .Name = "pCALC"
            ' A square the size of the control's height; for a control 20 pixels high the icon is
            ' 20 by 20. SetCalcPic later shrinks it by 2 pixels on every resize.
            .Size = New Drawing.Size(Me.Height, Me.Height)
            ' pCALC.Width already holds the new size from the line above, so the icon's left edge
            ' is Width minus Height; a 100 by 20 control puts it at X 80.
            .Location = New Drawing.Point(Me.Width - pCALC.Width, 0)
            .SizeMode = PictureBoxSizeMode.Zoom
            .Image = My.Resources.Calc
            ' Stays hidden until SetCalcPic applies Calculator.SupportOn, which first happens on
            ' resize or when the calculator options change.
            .Visible = False
            .Cursor = Cursors.Arrow
        End With
        ' Added as a child so it draws over the text area and its clicks reach pCALC_Click.
        Me.Controls.Add(pCALC)

        saveIcon.Icon = My.Resources.Floppy
        showReqIcon.Icon = My.Resources.Requird
        With showReqIcon
            ' The asterisk sits top-left regardless of where OnPaint puts the save icon;
            ' NeverBlink keeps it steady.
            .SetIconAlignment(Me, ErrorIconAlignment.TopLeft)
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        End With

        ' CalculatorChanged re-sizes and shows or hides the calculator icon whenever the
        ' calculator manager reports a change.
        AddHandler Calculator.CalculatorChanged, AddressOf CalculatorChanged
        ' ValidityOptionsChanged keeps the required asterisk, CausesValidation and EntryRestrict
        ' consistent with the validity options.
        AddHandler EntryValidity.ValidityOptionsChanged, AddressOf ValidityOptionsChanged
    End Sub

#Region "Variable Declarations"
    ''' <summary>
    ''' Not used for errors: OnPaint sets its error text to "Save [key]" so the floppy icon and that
    ''' tooltip appear beside the control while saving by key is allowed.
    ''' </summary>
    Private saveIcon As New ErrorProvider
    ''' <summary>
    ''' Shows the "*" marker set in ValidityOptionsChanged while EntryValidity.Required is on.
    ''' </summary>
    Private showReqIcon As New ErrorProvider
    ''' <summary>
    ''' WithEvents so the Handles clause on pCALC_Click can wire the click to the calculator.
    ''' </summary>
    Private WithEvents pCALC As New System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Only stored and returned here; nothing in this class reads it.
    ''' </summary>
    Private IsChangedByDesigner_v As Boolean
    ''' <summary>
    ''' Snapshot of Text taken by setMode in the Support and AddOnlySupport cases, and restored by
    ''' the parameterless ResetText.
    ''' </summary>
    Private oldValue_v As String = ""
    ''' <summary>
    ''' Only stored and returned by DefaultValue; nothing here copies it into Text.
    ''' </summary>
    Private DefaultValue_v As String = ""
    Private StatusBarText_v As New StatusBarTextManager
    ''' <summary>
    ''' Floating hint shown under or over the control on focus when neither a main nor a local
    ''' status bar exists; AutoSize lets its height follow the font.
    ''' </summary>
    Private tipLabel As New Label() With {.AutoSize = True}
    ''' <summary>
    ''' Key code of the most recent KeyDown, exposed through lastKey.
    ''' </summary>
    Private lastKey_v As Keys
    ''' <summary>
    ''' When False, NextKeyOperation leaves Enter and the arrow keys alone.
    ''' </summary>
    Private NextKeySupport_v As Boolean = True
    ''' <summary>
    ''' Filters single keystrokes in OnKeyPress; it only changes through the EntryRestrict setter's
    ''' compatibility check or through ValidityOptionsChanged.
    ''' </summary>
    Private EntryRestrict_v As eEntryRestrict = eEntryRestrict.None
    ''' <summary>
    ''' Decides whether NextKeyOperation sends one or two Tab keystrokes for Enter and Down.
    ''' </summary>
    Private NextKey_v As eNextByTab = eNextByTab.Auto
    Private Calculator_v As New TxtBoxCalculatorManager

    ''' <summary>
    ''' Read by SetCalcFormLocation to decide where the calculator form's top-left corner lands
    ''' relative to the control's screen rectangle.
    ''' </summary>
    Enum eCalcPosition
        Top = 0
        Bottom = 1
        LeftTop = 2
        LeftBottom = 3
        RightTop = 4
        RightBottom = 5
    End Enum

    ' Variables for Add Edit Save Property
    Private AEM_v As New AemPropertyManager
    ''' <summary>
    ''' Set only through setMode; together with editmode_v it selects the save action in
    ''' SaveKeyOperation and whether OnPaint shows the save icon.
    ''' </summary>
    Private addmode_v As Boolean = False
    Private editmode_v As Boolean = False

    ' Variables for Disabled Options
    Private DisabledOptions_v As New DisabledColorManager

    ' Variables for EmptyTextControl
    Private EmptyText_v As String = "(blank...)"
    ''' <summary>
    ''' Off by default, so the placeholder text drawn in OnPaint is opt-in.
    ''' </summary>
    Private EmptyTextMode_v As Boolean = False
    Private EmptyTextColor_v As Color = Color.LightSlateGray

    ' Variables for showErrorIcon
    Private EntryValidity_v As New ValidityManager

    ' Variables for Value Range Checkup
    Private EntryRange_v As New ValueRangeManagerTxtBoxAdv
    
    ' Variables for EntriesValidation Check
    Private firstTime As Boolean = True
    ''' <summary>
    ''' firstLoad, secondLoad and thirdLoad step through the first three calls of
    ''' EntryValidation_TextChanged: the first arms secondLoad, the second captures lastText before
    ''' filtering, and the third skips the trailing lastText update once.
    ''' </summary>
    Private firstLoad As Boolean = True
    Private secondLoad As Boolean = False
    Private thirdLoad As Boolean = False
    ''' <summary>
    ''' Last text accepted by the character filters; a rejected change is undone by restoring or
    ''' rebuilding from it.
    ''' </summary>
    Private lastText As String = ""
    Private keyType As String
    ''' <summary>
    ''' 0 lets OnValidating run its checks; 1, set by RemoveErrFlag or cancelRequiredFieldsCheck,
    ''' skips them until ResetErrFlag or the form Load handler puts it back to 0.
    ''' </summary>
    Private isRequired As Byte = 0
    ''' <summary>
    ''' When True, the next EntryValidation_TextChanged call only clears it and returns without
    ''' filtering.
    ''' </summary>
    Private vexit As Boolean = False
    'Variables for DateTime Entry Checks
    Private WithEvents miForm As Form = FindForm()

    ' Variables for Text conversion on Entry
    Private TextEntryTimeMask_v As eEntryCaseMask = eEntryCaseMask.Normal
    ''' <summary>
    ''' Whether Text currently holds a '.', refreshed on every text change; the DecimalOrIntOnly
    ''' branch of OnKeyPress uses it to refuse a second decimal point.
    ''' </summary>
    Private period As Boolean

    'Text selection types
    Private TextSelectionType_v As New TextSelectionType
#End Region

#Region "Set Bindings"
    ''' <summary>
    ''' Hidden from the property grid; the value is only held for callers.
    ''' </summary>
    <Browsable(False), DefaultValue(False)> _
    Public Property IsChangedByDesigner() As Boolean
        Get
            Return IsChangedByDesigner_v
        End Get
        Set(ByVal value As Boolean)
            IsChangedByDesigner_v = value
        End Set
    End Property

    Public ReadOnly Property oldValue() As String
        Get
            Return oldValue_v
        End Get
    End Property

    ''' <summary>
    ''' Shown in the designer with an empty-string default so nothing is serialized unless changed.
    ''' </summary>
    <Description("The default text in addmode"), DefaultValue("")> _
    Public Property DefaultValue() As String
        Get
            Return DefaultValue_v
        End Get
        Set(ByVal value As String)
            DefaultValue_v = value
        End Set
    End Property

    ''' <summary>
    ''' Hands the binding to oLIB.DataManage.SetBIND with the named control property; the shorter
    ''' overload passes Nothing for the property and leaves that choice to the same routine.
    ''' </summary>
    <Description("DataBinding")> _
    Public Overridable Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
    End Sub

    <Description("DataBinding")> _
    Public Overridable Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        oLIB.DataManage.SetBIND(Me, oBS, fld, Nothing, bClear)
    End Sub

    ''' <summary>
    ''' One-time copy of a field from the current row into Text, with no binding kept. It does
    ''' nothing when the BindingSource is Nothing, the field name is empty or there is no current
    ''' row. Assigning Text runs the usual text-change filtering and casing.
    ''' </summary>
    Public Sub SetBindDirect(ByRef oBS As BindingSource, ByVal fld As String)
        If oBS IsNot Nothing And (Not ModuleSystem.IsEmpty(fld)) Then
            If oBS.Current IsNot Nothing Then
                ' The field is read through the current row's default indexer; a DBNull value
                ' becomes an empty string through ToString.
                Me.Text = oBS.Current(fld).ToString()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as SetBind but routed through oLIB.DataManage.SetBINDTrim; the shorter overload again
    ''' passes Nothing for the property name.
    ''' </summary>
    <Description("DataBinding with TrimEnd value.")> _
    Public Overridable Sub SetBindTrim(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        oLIB.DataManage.SetBINDTrim(Me, oBS, fld, cBndProp, bClear)
    End Sub

    <Description("DataBinding with TrimEnd value.")> _
    Public Overridable Sub SetBindTrim(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        oLIB.DataManage.SetBINDTrim(Me, oBS, fld, Nothing, bClear)
    End Sub
#End Region

#Region "Statusbar Text Work"
    ''' <summary>
    ''' Content serialization makes the designer write the manager's inner settings into the form
    ''' code rather than the object reference.
    ''' </summary>
    <Category("Soldalix"), _
    Description("Choose options for StatusBar Text to be displayed."), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property StatusBarText() As StatusBarTextManager
        Get
            Return StatusBarText_v
        End Get
        Set(ByVal value As StatusBarTextManager)
            StatusBarText_v = value
        End Set
    End Property

    ''' <summary>
    ''' Focus display runs in a fixed order: default the focus colour, show the hint on the main
    ''' status bar, show it on the local status bar, and only when neither bar exists show the
    ''' floating tipLabel if ShowTipByFocus is on.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)

        ' SetTextColorOnFocus automatically
        If StatusBarText.TextColorOnFocus = Color.Empty Then
            If StatusBarText.LocalStatusBar IsNot Nothing Then
                StatusBarText.TextColorOnFocus = StatusBarText.LocalStatusBar.ForeColor
            Else
                StatusBarText.TextColorOnFocus = Color.Black
            End If
        End If

        ' Handle Main Form Status Bar Label ForeColor
        If HisabStatusBar.LabelHisabStatus IsNot Nothing Then
            HisabStatusBar.LabelHisabStatus.ForeColor = Color.Black
        End If

        If StatusBarText IsNot Nothing Then
            ' Display in Main Form Status Bar Label
            If HisabStatusBar.LabelHisabStatus IsNot Nothing Then
                Dim prevMsg As String = ""
                If StatusBarText.StatusBarText IsNot Nothing Then
                    If Not ModuleSystem.IsEmpty(StatusBarText.StatusBarText.ToString) Then
                        ' Tag receives prevMsg while it is still the empty string; what matters to
                        ' OnMouseLeave is only that Tag is no longer Nothing, which marks that
                        ' focus text is being shown.
                        HisabStatusBar.LabelHisabStatus.Tag = prevMsg
                        prevMsg = StatusBarText.StatusBarText.ToString
                    End If
                End If
                ' Called even when there is no hint text, so the bar is cleared to "" rather than
                ' keeping an older control's message.
                HisabStatusBar.SetMsgText(prevMsg, False)
            End If
        End If

        ' Display in local Form Status Bar Label
        If StatusBarText.LocalStatusBar IsNot Nothing And StatusBarText IsNot Nothing Then
            ' The local bar's Tag keeps this control's hint so OnMouseLeave can put it back after
            ' a hover over another control changed the text.
            StatusBarText.LocalStatusBar.Tag = StatusBarText.StatusBarText

            If Not ModuleSystem.IsEmpty(StatusBarText.StatusBarText.ToString) Then
                StatusBarText.LocalStatusBar.ForeColor = StatusBarText.TextColorOnFocus
                StatusBarText.LocalStatusBar.Text = StatusBarText.StatusBarText
            End If
        End If

        ' The floating tip is the fallback for forms with neither a main nor a local status bar.
        If HisabStatusBar.LabelHisabStatus Is Nothing And StatusBarText.LocalStatusBar Is Nothing Then
            If ModuleSystem.IsEmpty(StatusBarText.StatusBarText) = False And StatusBarText.ShowTipByFocus = True Then
                If Me.Parent IsNot Nothing Then
                    ' The label is added to the parent only once; later focus events only re-show
                    ' it and refresh its text.
                    If Not Me.Parent.Controls.Contains(tipLabel) Then
                        tipLabel.Font = New Font(FontFamily.GenericSerif.Name, 8.5, FontStyle.Italic)

                        Dim pt As New Point(Me.Location.X, Me.Location.Y + Me.Height)

                        ' Free space below the control inside its parent. With a parent 200 high,
                        ' Top 170 and Height 20 there are 10 pixels, so a tip taller than that is
                        ' placed above the control instead.
                        Dim resHT As Integer = (Me.Parent.Height - Me.Top - Me.Height)
                        If tipLabel.Height > resHT Then
                            pt.Y = Me.Location.Y - tipLabel.Height
                        End If

                        tipLabel.Location = pt

                        Me.Parent.Controls.Add(tipLabel)

                        If StatusBarText.TextColorOnMouse <> Color.Empty Then
                        End If
                        ' Keeps the label above sibling controls that overlap the spot under the
                        ' text box.
                        tipLabel.BringToFront()
                    End If
                    tipLabel.Visible = True
                    tipLabel.Text = StatusBarText.StatusBarText
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears what OnGotFocus showed. Resetting both Tags to Nothing tells OnMouseLeave to blank
    ''' the bars instead of restoring focus text.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)

        ' Remove displayed text from Main Form's Status Bar Label
        If HisabStatusBar.LabelHisabStatus IsNot Nothing Then
            HisabStatusBar.LabelHisabStatus.Tag = Nothing
            HisabStatusBar.SetMsgText("", False)
        End If

        ' Remove displayed text from local Form's Status Bar Label
        If StatusBarText.LocalStatusBar IsNot Nothing Then
            StatusBarText.LocalStatusBar.Tag = Nothing
            StatusBarText.LocalStatusBar.Text = ""
        End If

        tipLabel.Visible = False
    End Sub

    ''' <summary>
    ''' A non-Nothing Tag means this control still has focus and its hint was shown, so the bar goes
    ''' back to that hint in the focus colour; otherwise the bar is emptied.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)

        If HisabStatusBar.LabelHisabStatus IsNot Nothing Then
            If HisabStatusBar.LabelHisabStatus.Tag IsNot Nothing Then
                HisabStatusBar.LabelHisabStatus.ForeColor = StatusBarText.TextColorOnFocus
                With HisabStatusBar.LabelHisabStatus
                    HisabStatusBar.SetMsgText(.Tag)
                End With
            Else
                HisabStatusBar.SetMsgText("", False)
            End If
        End If

        If StatusBarText.LocalStatusBar IsNot Nothing Then
            If StatusBarText.LocalStatusBar.Tag IsNot Nothing Then
                StatusBarText.LocalStatusBar.ForeColor = StatusBarText.TextColorOnFocus
                StatusBarText.LocalStatusBar.Text = StatusBarText.LocalStatusBar.Tag
            Else
                StatusBarText.LocalStatusBar.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every mouse move over the control. It shows the hint on the main bar and the local
    ''' bar, in black or the focus colour when the control has focus and in TextColorOnMouse when it
    ''' does not, so hovering shows the hint without taking focus.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        ' SetTextColorOnFocus automatically
        If StatusBarText.TextColorOnFocus = Color.Empty Then
            If StatusBarText.LocalStatusBar IsNot Nothing Then
                StatusBarText.TextColorOnFocus = StatusBarText.LocalStatusBar.ForeColor
            Else
                StatusBarText.TextColorOnFocus = Color.Black
            End If
        End If

        ' Display in Main Form Status Bar Label
        If HisabStatusBar.LabelHisabStatus IsNot Nothing Then

        End If

        If StatusBarText IsNot Nothing Then
            ' Display in Main Form Status Bar Label
            If HisabStatusBar.LabelHisabStatus IsNot Nothing Then
                Dim prevMsg As String = ""
                If StatusBarText.StatusBarText IsNot Nothing Then

                    If Me.Focused = True Then
                        HisabStatusBar.LabelHisabStatus.ForeColor = Color.Black
                    Else
                        HisabStatusBar.LabelHisabStatus.ForeColor = StatusBarText.TextColorOnMouse
                    End If

                    If Not ModuleSystem.IsEmpty(StatusBarText.StatusBarText.ToString) Then
                        prevMsg = StatusBarText.StatusBarText.ToString
                    End If
                End If
                HisabStatusBar.SetMsgText(prevMsg, False)
            End If
        End If

        ' Display in local Form Status Bar Label
        If StatusBarText.LocalStatusBar IsNot Nothing And StatusBarText IsNot Nothing Then
            If Not ModuleSystem.IsEmpty(StatusBarText.StatusBarText.ToString) Then
                If Me.Focused = True Then
                    StatusBarText.LocalStatusBar.ForeColor = StatusBarText.TextColorOnFocus
                Else
                    StatusBarText.LocalStatusBar.ForeColor = StatusBarText.TextColorOnMouse
                End If
                StatusBarText.LocalStatusBar.Text = StatusBarText.StatusBarText
            End If
        End If
    End Sub
#End Region

#Region "erpRequired Entry Work"
    ''' <summary>
    ''' Lets callers see which key was pressed last, for example whether Enter or Escape caused the
    ''' control to lose focus.
    ''' </summary>
    Public ReadOnly Property lastKey() As Keys
        Get
            Return lastKey_v
        End Get
    End Property
#End Region

#Region "NextKeySupport Work"
    <Category("Soldalix"), _
    Description("True - Support to focus next control by pressing ENTER key"), _
    DefaultValue(True)> _
    Public Property NextKeySupport() As Boolean
        Get
            Return NextKeySupport_v
        End Get
        Set(ByVal value As Boolean)
            NextKeySupport_v = value
        End Set
    End Property
#End Region

#Region "Entry Restriction"
    ''' <summary>
    ''' Values that don't suit the current EntryValidity.ValidityTyp are ignored without error. With
    ''' ValidityTyp Letters, setting IntegerOnly leaves the old value in place.
    ''' </summary>
    <Category("Soldalix"), _
    Description("Choose options for entry time restrictions."), _
    DefaultValue(GetType(eEntryRestrict), "None")> _
    Public Property EntryRestrict() As eEntryRestrict
        Get
            Return EntryRestrict_v
        End Get
        Set(ByVal value As eEntryRestrict)
            If IsEntryRestrictPermisible(value) Then EntryRestrict_v = value
        End Set
    End Property

    ''' <summary>
    ''' Compatibility table between keystroke restrictions and validity types. None always fits.
    ''' IntegerOnly fits None or Integers, and DecimalOrIntOnly also fits Numbers. The three letter
    ''' restrictions fit None, Letters, ValidCharacters or InvalidCharacters. For NegativeNos or a
    ''' date type only None passes.
    ''' </summary>
    Private Function IsEntryRestrictPermisible(ByVal entryRestr As eEntryRestrict) As Boolean
        Dim retBool As Boolean = False
        Select Case entryRestr
            Case eEntryRestrict.None
                retBool = True
            Case eEntryRestrict.IntegerOnly
                If EntryValidity.ValidityTyp = eEntryValidity.None Or _
                    EntryValidity.ValidityTyp = eEntryValidity.Integers Then
                    retBool = True
                End If
            Case eEntryRestrict.DecimalOrIntOnly
                If EntryValidity.ValidityTyp = eEntryValidity.None Or _
                    EntryValidity.ValidityTyp = eEntryValidity.Integers Or _
                    EntryValidity.ValidityTyp = eEntryValidity.Numbers Then
                    retBool = True
                End If
            Case eEntryRestrict.CharactersOnly, eEntryRestrict.UppercaseOnly, eEntryRestrict.LowercaseOnly
                If EntryValidity.ValidityTyp = eEntryValidity.None Or _
                    EntryValidity.ValidityTyp = eEntryValidity.Letters Or _
                    EntryValidity.ValidityTyp = eEntryValidity.ValidCharacters Or _
                    EntryValidity.ValidityTyp = eEntryValidity.InvalidCharacters Then
                    retBool = True
                End If
        End Select
        Return retBool
    End Function

    ''' <summary>
    ''' Scans the given boxes in order, focuses the first whose trimmed text is empty and returns
    ''' False. It returns True when all have text or when none are passed.
    ''' </summary>
    Private Function ChkEmpty(ByVal ParamArray tb() As TextBox) As Boolean
        Dim i As Integer
        For i = 0 To tb.Length - 1
            If tb(i).Text.Trim = "" Then
                tb(i).Focus()
                Return False
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Setting Handled swallows the character before it reaches the text. Control characters such
    ''' as Backspace pass under every restriction so editing keys keep working.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        Select Case EntryRestrict
            Case eEntryRestrict.IntegerOnly
                If (Char.IsDigit(e.KeyChar) = False) And (Char.IsControl(e.KeyChar) = False) Then
                    e.Handled = True
                End If
            Case eEntryRestrict.DecimalOrIntOnly
                ' The first '.' is accepted and sets period; a second '.' is refused while period
                ' is True. Any other punctuation is refused outright.
                If Char.IsPunctuation(e.KeyChar) Then
                    If e.KeyChar = "."c Then
                        If period = False Then
                            period = True
                        Else
                            e.Handled = True
                        End If
                    Else
                        e.Handled = True
                    End If
                End If
                ' Catches non-digit symbols that are not punctuation, such as '+' or letters; '.'
                ' is excluded here because the block above already decided it.
                If (Char.IsDigit(e.KeyChar) = False) And (Char.IsControl(e.KeyChar) = False) And (Not e.KeyChar = "."c) Then
                    e.Handled = True
                End If
            Case eEntryRestrict.CharactersOnly
                If (Char.IsLetter(e.KeyChar) = False) And (Char.IsControl(e.KeyChar) = False) Then
                    e.Handled = True
                End If
            Case eEntryRestrict.UppercaseOnly
                ' UppercaseOnly and LowercaseOnly reject characters of the other case rather than
                ' converting them; conversion is EntryTimeCasing's job in OnTextChanged.
                If (Char.IsUpper(e.KeyChar) = False) And (Char.IsControl(e.KeyChar) = False) Then
                    e.Handled = True
                End If
            Case eEntryRestrict.LowercaseOnly
                If (Char.IsLower(e.KeyChar) = False) And (Char.IsControl(e.KeyChar) = False) Then
                    e.Handled = True
                End If
        End Select
    End Sub
#End Region

#Region "Date Entry Datetime Format Checks"
    ''' <summary>
    ''' Checks one character of a dd/mm/yy or dd/mm/yyyy entry at its position, using
    ''' oLIB.VFP.IsInList against the listed characters. Positions 0 and 1 are the day, 2 and 5 the
    ''' slashes, 3 and 4 the month, and the rest the year. Any case that assigns nothing returns the
    ''' default False.
    ''' </summary>
    Private Function IsDateEnterOK(ByVal txt As String, ByVal nPosition As Integer, ByVal bIsDDMMYY As Boolean) As Boolean
        Dim cMonthPeriod$ = "4,6,9,11"
        Select Case nPosition
            ' Only 0 to 3 may start a day, so a day tens digit of 4 is refused at once.
            Case 0
                IsDateEnterOK = oLIB.VFP.IsInList(txt, "0,1,2,3")
            Case 1
                IsDateEnterOK = oLIB.VFP.IsInList(txt, "0,1,2,3,4,5,6,7,8,9")
            Case 2, 5
                IsDateEnterOK = oLIB.VFP.IsInList(txt, "/")
            Case 3
                ' The month tens digit may only be 0 or 1.
                IsDateEnterOK = oLIB.VFP.IsInList(txt, "0,1")
            Case 4
                ' At the month's second digit the day and month are read back from the control's
                ' own Text, so this position checks the whole day and month pair and needs at
                ' least five trimmed characters. "31/04" fails because April is in the 30-day
                ' list, and "30/02" fails the February rule.
                If oLIB.VFP.IsInList(txt, "0,1,2,3,4,5,6,7,8,9") Then
                    ' Date validity check start from here
                    Dim [cDate] As String = Me.Text.Trim.Substring(0, 2) ' Extract date part
                    Dim cMonth$ = Me.Text.Trim.Substring(3, 2) ' extract month part
                    If Val([cDate]) > 29 And Val(cMonth) = 2 Then
                        ' Only month of February has 29 or more days
                        IsDateEnterOK = False
                    ElseIf Val([cDate]) > 30 And oLIB.VFP.IsInList(Val(cMonth).ToString.Trim, cMonthPeriod) Then
                        ' month 4,6,9,11 have only 30 days
                        IsDateEnterOK = False
                    Else
                        ' A month above 12, for example "15", is refused. Day values like 31 in
                        ' January pass here and are left to the full-date check at the last year
                        ' digit.
                        IsDateEnterOK = Val(cMonth) <= 12
                    End If
                End If
            Case Is > 5 ' Date entry must be check 
                If bIsDDMMYY Then ' '31/12/2008
                    If oLIB.VFP.IsInList(txt, "0,1,2,3,4,5,6,7,8,9") Then
                        ' For the two-digit-year form, the last digit triggers a full check with
                        ' "20" put in front of the year: "31/12/08" is tested as "31/12/2008" with
                        ' IsDate, which parses using the current culture.
                        If nPosition = 7 Then
                            Dim str As String = Me.Text.Trim.Substring(0, 6) + "20" + Me.Text.Trim.Substring(6, 2)
                            IsDateEnterOK = IsDate(str)
                        Else
                            IsDateEnterOK = True
                        End If
                    Else
                        IsDateEnterOK = False
                    End If
                Else ' '2008/12/31
                    If oLIB.VFP.IsInList(txt, "0,1,2,3,4,5,6,7,8,9") Then
                        ' For the four-digit-year form, the tenth character triggers IsDate on the
                        ' whole trimmed text; earlier year digits only need to be digits.
                        If nPosition = 9 Then
                            IsDateEnterOK = IsDate(Me.Text.Trim)
                        Else
                            IsDateEnterOK = True
                        End If
                    Else
                        IsDateEnterOK = False
                    End If
                End If
        End Select
    End Function
#End Region

#Region "Entry Validity Works"
    ''' <summary>
    ''' Runs only after validation passed, so any required or range message left on the icon and
    ''' main status bar is cleared.
    ''' </summary>
    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        MyBase.OnValidated(e)
        ' Remove Required Error if no error found
        erpRequired.SetError(Me, "")
        HisabStatusBar.SetMsgText("", False)
    End Sub

    ''' <summary>
    ''' Marks the box so OnValidating skips all of its checks and lets focus leave.
    ''' </summary>
    Friend Sub RemoveErrFlag()
        isRequired = 1
    End Sub

    ''' <summary>
    ''' Puts the box back under OnValidating's checks.
    ''' </summary>
    Friend Sub ResetErrFlag()
        isRequired = 0
    End Sub

    ''' <summary>
    ''' Numeric range checks run only when EntryRange.CheckTyp is not NoCheck. The date range checks
    ''' at the end run whatever CheckTyp is. Every failure selects from the caret to the end,
    ''' cancels so focus stays, shows the message on the icon or in a message box, and echoes it to
    ''' the main status bar.
    ''' </summary>
    Protected Overridable Sub OnValidatingRange(ByVal e As CancelEventArgs)
        Dim ErrStr$ = ""
        If EntryRange.CheckTyp <> eRangeChkTyp.NoCheck Then
            Select Case EntryValidity.ValidityTyp
                Case eEntryValidity.ValidCharacters, eEntryValidity.InvalidCharacters
                    ' Known
                Case eEntryValidity.Letters
                Case eEntryValidity.NegativeNos, eEntryValidity.Numbers
                    ' Val reads the leading numeric part, so "12abc" gives 12 and an empty box
                    ' gives 0.
                    Dim dec As Double = Val(Text.ToString)
                    Select Case EntryRange.CheckTyp
                        ' In both Below modes the chosen limit is a ceiling and in both Above
                        ' modes it is a floor. A limit of 0 switches that check off, so 0 cannot
                        ' serve as a bound. With FloatMax 100 and BelowMaxValue, "150" fails with
                        ' "Valid value: within 100".
                        Case eRangeChkTyp.BelowMinValue
                            If (Not EntryRange.FloatMin = 0) Then
                                If dec > EntryRange.FloatMin Then
                                    ErrStr = "Valid value: within " & EntryRange.FloatMin.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.BelowMaxValue
                            If (Not EntryRange.FloatMax = 0) Then
                                If dec > EntryRange.FloatMax Then
                                    ErrStr = "Valid value: within " & EntryRange.FloatMax.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.AboveMinValue
                            If (Not EntryRange.FloatMin = 0) Then
                                If dec < EntryRange.FloatMin Then
                                    ErrStr = "Valid value: above " & EntryRange.FloatMin.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.AboveMaxValue
                            If (Not EntryRange.FloatMax = 0) Then
                                If dec < EntryRange.FloatMax Then
                                    ErrStr = "Valid value: above " & EntryRange.FloatMax.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.BetweenMinMax
                            ' Both limits must be non-zero and in order, or nothing is checked.
                            ' With 1 to 10, "0" and "11" fail and "10" passes.
                            If EntryRange.FloatMin <> 0 AndAlso EntryRange.FloatMax <> 0 Then
                                If EntryRange.FloatMin <= EntryRange.FloatMax Then
                                    If dec < EntryRange.FloatMin OrElse _
                                        dec > EntryRange.FloatMax Then
                                        ErrStr = "Valid range: " & EntryRange.FloatMin.ToString & _
                                                " to " & EntryRange.FloatMax.ToString
                                        Me.SelectionLength = Text.Length
                                        e.Cancel = True
                                        If EntryRange.ShowErrorIcon Then
                                            erpRequired.SetError(Me, ErrStr)
                                        Else
                                            MessageBox.Show(ErrStr)
                                        End If
                                        HisabStatusBar.SetMsgText(ErrStr, False)
                                    End If
                                End If
                            End If
                    End Select
                Case eEntryValidity.Integers
                    ' The Double from Val is converted to Integer with VB rounding, where halves
                    ' go to the even number: "12.5" gives 12 and "13.5" gives 14. A value beyond
                    ' the Integer range throws during this conversion.
                    Dim IntDec As Integer = Val(Text.ToString)
                    '*********** +++ Begin Condition 1
                    Select Case EntryRange.CheckTyp
                        Case eRangeChkTyp.BelowMinValue
                            If EntryRange.IntMin <> 0 Then
                                If IntDec > EntryRange.IntMin Then
                                    ErrStr = "Valid value: within " & EntryRange.IntMin.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.BelowMaxValue
                            If EntryRange.IntMax <> 0 Then
                                If IntDec > EntryRange.IntMax Then
                                    ErrStr = "Valid value: within " & EntryRange.IntMax.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.AboveMinValue
                            If EntryRange.IntMin <> 0 Then
                                If IntDec < EntryRange.IntMin Then
                                    ErrStr = "Valid value: above " & EntryRange.IntMin.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.AboveMaxValue
                            If EntryRange.IntMax <> 0 Then
                                If IntDec < EntryRange.IntMax Then
                                    ErrStr = "Valid value: above " & EntryRange.IntMax.ToString
                                    Me.SelectionLength = Text.Length
                                    e.Cancel = True
                                    If EntryRange.ShowErrorIcon Then
                                        erpRequired.SetError(Me, ErrStr)
                                    Else
                                        MessageBox.Show(ErrStr)
                                    End If
                                    HisabStatusBar.SetMsgText(ErrStr, False)
                                End If
                            End If
                        Case eRangeChkTyp.BetweenMinMax
                            If EntryRange.IntMin <> 0 AndAlso EntryRange.IntMax <> 0 Then
                                If EntryRange.IntMin <= EntryRange.IntMax Then
                                    If IntDec < EntryRange.IntMin OrElse _
                                        IntDec > EntryRange.IntMax Then
                                        ErrStr = "Valid range: " & EntryRange.IntMin.ToString & _
                                                " to " & EntryRange.IntMax.ToString
                                        Me.SelectionLength = Text.Length
                                        e.Cancel = True
                                        If EntryRange.ShowErrorIcon Then
                                            erpRequired.SetError(Me, ErrStr)
                                        Else
                                            MessageBox.Show(ErrStr)
                                        End If
                                        HisabStatusBar.SetMsgText(ErrStr, False)
                                    End If
                                End If
                            End If
                    End Select

                    ' Independent of the CheckTyp branch above: any non-zero IntMin or IntMax is
                    ' enforced again here. With BetweenMinMax 1 to 10, "20" therefore reports the
                    ' range failure and then "Valid maximum value: 10", and the later message
                    ' replaces the icon text.
                    If EntryRange.IntMin <> 0 Then
                        If IntDec < EntryRange.IntMin Then
                            ErrStr = "Valid minimum value: " & EntryRange.IntMin.ToString
                            Me.SelectionLength = Text.Length
                            e.Cancel = True
                            If EntryRange.ShowErrorIcon Then
                                erpRequired.SetError(Me, ErrStr)
                            Else
                                MessageBox.Show(ErrStr)
                            End If
                            HisabStatusBar.SetMsgText(ErrStr, False)
                        End If
                    End If

                    If EntryRange.IntMax <> 0 Then
                        If IntDec > EntryRange.IntMax Then
                            ErrStr = "Valid maximum value: " & EntryRange.IntMax.ToString
                            e.Cancel = True
                            If EntryRange.ShowErrorIcon Then
                                erpRequired.SetError(Me, ErrStr)
                            Else
                                HisabStatusBar.SetMsgText("Valid maximum value: " & EntryRange.IntMax.ToString, False)
                                MessageBox.Show(ErrStr)
                            End If
                            Me.SelectionLength = Text.Length
                            HisabStatusBar.SetMsgText(ErrStr, False)
                        End If
                    End If
            End Select
        End If

        Select Case EntryValidity.ValidityTyp
            Case eEntryValidity.DateDDMMYYYY, eEntryValidity.DateDDMMYY
                ' The date range is checked whenever the validity type is a date type, even when
                ' CheckTyp is NoCheck.
                Dim inDate As Date = oLIB.Dates.Convert.CTOD(Text.ToString())

                ' Comparing with Nothing compares with the default Date, so a DateMin or DateMax
                ' left unset turns its check off. When both are set, text that converts to
                ' oLIB.Dates.DateNull is reported as outside the range.
                If DateTime.Compare(EntryRange.DateMin, Nothing) <> 0 And _
                    DateTime.Compare(EntryRange.DateMax, Nothing) <> 0 Then
                    If DateTime.Compare(inDate, oLIB.Dates.DateNull) = 0 Then
                        e.Cancel = True
                        ErrStr = "Valid range: " & EntryRange.DateMin.ToString("d") & _
                                " to " & EntryRange.DateMax.ToString("d")
                        If EntryRange.ShowErrorIcon Then
                            erpRequired.SetError(Me, ErrStr)
                        Else
                            MessageBox.Show(ErrStr)
                        End If
                        HisabStatusBar.SetMsgText(ErrStr, False)
                    End If
                End If

                If DateTime.Compare(EntryRange.DateMin, Nothing) <> 0 Then
                    If DateTime.Compare(inDate, EntryRange.DateMin) < 0 Then
                        ErrStr = "Valid minimum date: " & EntryRange.DateMin.ToString("d")
                        Me.SelectionLength = Text.Length
                        e.Cancel = True
                        If EntryRange.ShowErrorIcon Then
                            erpRequired.SetError(Me, ErrStr)
                        Else
                            MessageBox.Show(ErrStr)
                        End If
                        HisabStatusBar.SetMsgText(ErrStr, False)
                    End If
                End If

                If DateTime.Compare(EntryRange.DateMax, Nothing) <> 0 Then
                    If DateTime.Compare(inDate, EntryRange.DateMax) > 0 Then
                        ErrStr = "Valid maximum date: " & EntryRange.DateMax.ToString("d")
                        Me.SelectionLength = Text.Length
                        e.Cancel = True
                        If EntryRange.ShowErrorIcon Then
                            erpRequired.SetError(Me, ErrStr)
                        Else
                            MessageBox.Show(ErrStr)
                        End If
                        HisabStatusBar.SetMsgText(ErrStr, False)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' When the box is required, it checks emptiness or, for date types, every character position,
    ''' and the range check is not run. When it is not required, OnValidatingRange runs.
    ''' DoCopyTextToBS runs last even when validation was cancelled, so the bound field receives
    ''' whatever text is present.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)
        If isRequired = 0 Then
            If EntryValidity.Required Then
                ' IsEmpty trims, so a box holding only spaces counts as empty. The error icon and
                ' message appear only if ShowErrorIcon is on, but the cancel happens either way.
                If IsEmpty Then
                    e.Cancel = True
                    If EntryValidity.ShowErrorIcon Then
                        erpError.SetError(Me, "")
                        erpRequired.SetError(Me, "Field value is required!")
                        HisabStatusBar.SetMsgText("Field value is required!", False)
                    End If
                Else
                    Select Case EntryValidity.ValidityTyp
                        Case eEntryValidity.DateDDMMYYYY, eEntryValidity.DateDDMMYY
                            If Text <> "" Then
                                ' firstTime stays False after this; the character filters in
                                ' EntryValidation_TextChanged only run while it is True.
                                firstTime = False
                                For i As Integer = 0 To Text.Length - 1
                                    ' DateDDMMYY selects the two-digit-year rule in IsDateEnterOK;
                                    ' DateDDMMYYYY expects a four-digit year.
                                    Dim b As Boolean = EntryValidity.ValidityTyp = eEntryValidity.DateDDMMYY
                                    ' Characters are checked from the left, and the first bad one
                                    ' ends the loop. "3x/01/24" fails at position 1.
                                    If IsDateEnterOK(Text(i), i, b) = False Then
                                        e.Cancel = True
                                        If EntryValidity.ShowErrorIcon Then
                                            erpError.SetError(Me, "")
                                            erpRequired.SetError(Me, "Valid date is required!")
                                            HisabStatusBar.SetMsgText("Valid date is required!", False)
                                        End If
                                        Exit For
                                    End If
                                Next
                            End If
                    End Select
                End If
            Else
                OnValidatingRange(e)
            End If
        End If

        ' Writes the text back whether or not the checks above cancelled.
        DoCopyTextToBS()
    End Sub
#End Region

#Region "Text Reset"
    ''' <summary>
    ''' Restores the snapshot taken by setMode and pushes it to the binding through the overload
    ''' below.
    ''' </summary>
    Public Sub ResetText()
        ResetText(oldValue)
    End Sub

    Public Sub ResetText(ByVal NewText As String)
        Me.Text = NewText
        ' Needed because assigning Text alone does not reach the bound row unless AEM.CopyTextToBS
        ' allows the copy.
        DoCopyTextToBS()
    End Sub
#End Region

#Region "Update Binded BindingSource"
    ''' <summary>
    ''' Does nothing unless AEM.CopyTextToBS is on. Only the first data binding is used, and only
    ''' when its data source's type name contains "BindingSource" and there is at least one row.
    ''' </summary>
    Protected Sub DoCopyTextToBS()
        If AEM.CopyTextToBS = True Then

        Else
            Exit Sub
        End If

        If Me.DataBindings.Count > 0 Then
            If Me.DataBindings(0).DataSource.GetType().ToString().Contains("BindingSource") Then
                Dim oBS As BindingSource = Me.DataBindings(0).DataSource
                If oBS.Count > 0 Then
                    Dim fld As String = Me.DataBindings(0).BindingMemberInfo.BindingField.ToString.Trim
                    If Not fld = "" Then
                        Try
                            ' Is compares object references, so an equal but separate string is
                            ' still written. Any failure while writing, such as an unknown column
                            ' or a rejected value, is caught and leaves the row unchanged with no
                            ' message.
                            If Not oBS.Current.Item(fld) Is Me.Text Then
                                oBS.Current.Item(fld) = Me.Text
                            End If
                        Catch ex As Exception
                            ' Let all unhandled exceptions be suppressed 
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverse of DoCopyTextToBS: the current row's field is copied into Text under the same
    ''' first-binding rules, but it is not gated by AEM.CopyTextToBS. Assigning Text runs the
    ''' text-change filters and casing.
    ''' </summary>
    Public Sub CopyBs2Text()
        If Me.DataBindings.Count > 0 Then
            If Me.DataBindings(0).DataSource.GetType().ToString().Contains("BindingSource") Then
                Dim oBS As BindingSource = Me.DataBindings(0).DataSource
                If oBS.Count > 0 Then
                    Dim fld As String = Me.DataBindings(0).BindingMemberInfo.BindingField.ToString.Trim
                    If Not fld = "" Then
                        Try
                            If Not oBS.Current.Item(fld) Is Me.Text Then
                                ' A DBNull field cannot convert to a string here; the exception is
                                ' caught and Text keeps its value.
                                Me.Text = oBS.Current.Item(fld)
                            End If
                        Catch ex As Exception
                            ' Let all unhandled exceptions be suppressed 
                        End Try
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "Handle Next, Calculator, MsgBox, Save"
    ' ================> Start key operations <==============
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Recorded before any handling so lastKey reports every key, including ones that move
        ' focus.
        lastKey_v = e.KeyCode

        ' Handle NextKey operations
        NextKeyOperation(e)

        ' Put key operations
        If e.KeyCode = Keys.Escape Then
            ' Esc key work copy what is their
        End If

        ' F1 operation
        If e.KeyCode = Keys.F1 Then
            ' PointToScreen of Location minus Location gives the screen origin of the client area.
            ' Adding (10, Height + 4) opens the help popup just below the box, 10 pixels in,
            ' showing the status-bar hint text.
            Help.ShowPopup(Me, StatusBarText.StatusBarText, Me.PointToScreen(Me.Location) - Me.Location + New Point(10, Me.Height + 4))
        End If

        ' F4 operation
        If e.KeyCode = Keys.F4 Then
            ' F4 opens the calculator only when calculator support is on; the picture box offers
            ' the same through a click.
            If Calculator.SupportOn Then
                CalculatorDisplay()
            End If
        End If

        ' Process save key-stroke
        SaveKeyOperation(e)
    End Sub
#End Region

#Region "Save Key Operation"
    ''' <summary>
    ''' The save key is compared by KeyValue with AEM.SaveKey and needs AEM.AemRef. Any configured
    ''' range check blocks it with a status message, because range checks only run in Validating and
    ''' the save would skip them. A required box that is empty blocks it too.
    ''' </summary>
    Protected Sub SaveKeyOperation(ByVal e As KeyEventArgs)
        If AEM.SaveKeySupport <> eSaveKey.None Then
            If e.KeyValue = AEM.SaveKey Then
                If EntryRange.CheckTyp <> eRangeChkTyp.NoCheck Then
                    HisabStatusBar.SetMsgText("Save key denied [Entry range applied]", False)
                    Exit Sub
                End If
                If AEM.AemRef IsNot Nothing Then
                    Select Case AEM.SaveKeySupport
                        ' AddEditTime chooses the added or edited save from addmode. AddTime and
                        ' EditTime always call their own save, whatever mode flags are set.
                        Case eSaveKey.AddEditTime
                            If EntryValidity.Required Then
                                If IsEmpty = False Then
                                    If addmode = True Then
                                        AEM.AemRef.PerformAddedSave()
                                    Else
                                        AEM.AemRef.PerformEditedSave()
                                    End If
                                Else
                                    HisabStatusBar.SetMsgText("Save key denied [Value Required]", False)
                                End If
                            Else
                                If addmode = True Then
                                    AEM.AemRef.PerformAddedSave()
                                Else
                                    AEM.AemRef.PerformEditedSave()
                                End If
                            End If
                        Case eSaveKey.AddTime
                            If EntryValidity.Required Then
                                If IsEmpty = False Then
                                    AEM.AemRef.PerformAddedSave()
                                Else
                                    HisabStatusBar.SetMsgText("Save key denied [Value Required]", False)
                                End If
                            Else
                                AEM.AemRef.PerformAddedSave()
                            End If
                        Case eSaveKey.EditTime
                            If EntryValidity.Required Then
                                If IsEmpty = False Then
                                    AEM.AemRef.PerformEditedSave()
                                Else
                                    HisabStatusBar.SetMsgText("Save key denied [Value Required]", False)
                                End If
                            Else
                                AEM.AemRef.PerformEditedSave()
                            End If
                    End Select
                End If
            End If
        End If
    End Sub
#End Region

#Region "NextKeySupport Sub"
    ' Handles NextKey operation
    <Description("Controls the NextKeySupport."), _
        DefaultValue(GetType(eNextByTab), "Auto")> _
    Public Overridable Property NextKey() As eNextByTab
        Get
            ' The setter only stores the value; the designer sets it before the control is sited.
            Return NextKey_v
        End Get
        Set(ByVal value As eNextByTab)
            NextKey_v = value
            ' Do not throw exception - Exception will not be captured. And Site 
            'instance is not created at design time before setting of the value
        End Set
    End Property

    ''' <summary>
    ''' Works only for a single-line box that does not accept Return and has NextKeySupport on.
    ''' Enter and Down are sent on as Tab keystrokes and Up as Shift+Tab. SendKeys queues them to
    ''' the active window, so the original key is not suppressed.
    ''' </summary>
    Protected Friend Sub NextKeyOperation(ByVal e As KeyEventArgs)
        If Not Me.Multiline Then
            If Not Me.AcceptsReturn Then
                If NextKeySupport Then
                    Select Case e.KeyCode
                        Case Keys.Enter, Keys.Down
                            ' Send Tab key code to move focus to next contol
                            ' For NextKey Tab move focus to next control
                            SendKeys.Send(vbTab)

                            Select Case NextKey
                                ' Auto sends a second Tab when the parent's next control in tab
                                ' order has an empty Name. Double always sends two and Single only
                                ' the first.
                                Case eNextByTab.Auto
                                    ' convert to only one tab if last control of current
                                    ' container control
                                    If Parent IsNot Nothing Then
                                        If Not Parent.GetNextControl(Me, True).Name.ToString().Length > 0 Then
                                            SendKeys.Send(vbTab)
                                        End If
                                    End If
                                Case eNextByTab.Double
                                    SendKeys.Send(vbTab)
                                Case eNextByTab.Single
                            End Select
                        Case Keys.Up
                            ' Up key handle operation
                            ' For shift tab move focus at previous control
                            SendKeys.Send("+{TAB}")
                    End Select
                End If
            End If
        End If
    End Sub

#End Region

#Region "Calculator Display Sub"
    <Category("Soldalix"), _
    Description("Choose options for the Calculator."), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property Calculator() As TxtBoxCalculatorManager
        Get
            ' The setter refreshes the control but does not move the CalculatorChanged
            ' subscription to the new manager.
            Return Calculator_v
        End Get
        Set(ByVal value As TxtBoxCalculatorManager)
            Calculator_v = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' The icon is a square 2 pixels smaller than the height. It sits at the right edge, or at X -2
    ''' when the text is right-aligned so it stays on the side away from the text. A 120 by 22 box
    ''' gets a 20 by 20 icon at X 100.
    ''' </summary>
    Private Sub SetCalcPic(ByVal bVisible As Boolean)
        With pCALC
            .Size = New Drawing.Size(Me.Height - 2, Me.Height - 2)
            .Location = New Drawing.Point(Me.Width - pCALC.Width, 0)
            If TextAlign = HorizontalAlignment.Right Then
                .Location = New Drawing.Point(-2, 0)
            End If
            .SizeMode = PictureBoxSizeMode.Zoom
            .Visible = bVisible
        End With
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' Keeps the icon's size and side in step with the control's size.
        SetCalcPic(Calculator.SupportOn)
    End Sub

    Protected Overrides Sub OnTextAlignChanged(ByVal e As EventArgs)
        MyBase.OnTextAlignChanged(e)
        ' Reuses the calculator change handler so the icon moves sides when the alignment changes.
        CalculatorChanged(Me, e)
    End Sub

    Private Sub CalculatorChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetCalcPic(Calculator.SupportOn)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Subscribers may set Cancel to stop the calculator from opening.
    ''' </summary>
    Public Event BeforeCalculatorDisplay(ByVal sender As Object, ByVal e As CancelEventArgs)
    Protected Overridable Sub OnBeforeCalculatorDisplay(ByVal e As System.ComponentModel.CancelEventArgs)
        RaiseEvent BeforeCalculatorDisplay(Me, e)
    End Sub

    ''' <summary>
    ''' Opens the calculator as a modal dialog. It raises BeforeCalculatorDisplay, shows the key
    ''' hint, styles and places the form, seeds it with numeric text and moves the mouse onto it. On
    ''' OK it copies back a non-blank result and raises AfterCloseCalculator; otherwise it restores
    ''' the previous text. It then refocuses with the caret at the end and puts the mouse and the
    ''' hint text back.
    ''' </summary>
    Private Sub CalculatorDisplay()
        Dim cancel As New CancelEventArgs
        OnBeforeCalculatorDisplay(cancel)
        If cancel.Cancel Then
            Exit Sub
        End If

        ' Create a new point in below format ---------------------------->>>>>
        Dim oldP As Point = New Point(Me.Location.X, Me.Location.Y)

        ' StatusBar Text show
        HisabStatusBar.SetMsgText("F4 - Show/Hide | Esc - Cancel.", False)

        ' Get the calculator's object and copy the text from local cls
        Dim calcForm As New oCalculator
        With calcForm
            If Calculator.DisplayOnMe Then
                ' With DisplayOnMe on, this control is handed to the calculator as its second
                ' display.
                .SecondaryDisplay = Me
            End If

            With .Customizer
                .Corners = New CornersProperty(0)
                .BorderColor = Calculator.BorderColor
                .FillColor = Calculator.FillColor
            End With

            SetCalcFormLocation(calcForm)

            ' Set the text box enter point as current number
            If IsNumeric(Me.Text) Then
                ' Only numeric text seeds the calculator: "12.5" is passed in, "abc" leaves the
                ' calculator's own starting value.
                .TextBox1.Text = Me.Text
            End If

            ' Hold old text for loss
            Dim oldText As String = Text

            ' Move cursor on calculator and show it 
            oldP = oLIB.Systems.SetCursorLocation(0, calcForm)
            .ShowDialog()

            If .DialogResult = DialogResult.OK Then
                ' A blank result or one equal to the current text changes nothing, but
                ' AfterCloseCalculator is still raised for any OK close.
                If Text <> .TextBox1.Text And .TextBox1.Text.ToString.Trim.Length > 0 Then
                    Text = .TextBox1.Text
                End If
                OnAfterCloseCalculator(New EventArgs)
            Else
                ' Puts back the text captured before the dialog, undoing any change made to this
                ' control while it was open.
                Text = oldText
            End If
            Me.Focus()
            ' The caret goes to the end of the text, whichever way the dialog closed.
            Me.SelectionStart = Text.ToString().Length
        End With

        ' Reset cursor position to old pos.
        oLIB.Systems.ResetCursorLocation(oldP)

        HisabStatusBar.SetMsgText(StatusBarText.StatusBarText, False)
    End Sub

    ''' <summary>
    ''' Raised only when the calculator closes with OK.
    ''' </summary>
    Protected Overridable Sub OnAfterCloseCalculator(ByVal e As System.EventArgs)
        RaiseEvent AfterCloseCalculator(Me, e)
    End Sub

    Public Event AfterCloseCalculator(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Places the calculator form on screen next to this control according to
    ''' Calculator.DisplayPosition, adding PositionsExtraHt to Y in every case. For a control whose
    ''' top-left is at screen (300, 400), 20 high, and a 180 by 220 form, Bottom gives (300, 420),
    ''' Top gives (300, 180) and LeftTop gives (120, 200), which lines up the two bottoms.
    ''' </summary>
    Private Sub SetCalcFormLocation(ByRef calcForm As Form)
        If calcForm IsNot Nothing Then
            If Me.Parent IsNot Nothing Then
                Dim extraHeight% = Calculator.PositionsExtraHt
                If extraHeight = Nothing Then
                    extraHeight% = 0
                End If
                Dim rect As New Size()
                rect = calcForm.Size

                ' Location is in the parent's coordinates, so the parent converts it to screen
                ' coordinates.
                Dim pt As Point = Me.Parent.PointToScreen(Me.Location)

                Select Case Calculator.DisplayPosition
                    Case eCalcPosition.Bottom
                        pt = New Point(pt.X, pt.Y + Me.Height + extraHeight)
                    Case eCalcPosition.Top
                        pt = New Point(pt.X, (pt.Y - rect.Height + extraHeight))
                    Case eCalcPosition.LeftTop
                        pt = New Point((pt.X - rect.Width), (pt.Y - rect.Height) + Me.Height + extraHeight)
                    Case eCalcPosition.LeftBottom
                        pt = New Point(pt.X - rect.Width, pt.Y + extraHeight)
                    Case eCalcPosition.RightTop
                        pt = New Point(pt.X + Me.Width, pt.Y - rect.Height + Me.Height + extraHeight)
                    Case eCalcPosition.RightBottom
                        pt = New Point(pt.X + Me.Width, pt.Y + extraHeight)
                End Select

                ' Set StartPosition to Manual
                With calcForm
                    ' Manual start position is needed or the form would ignore Location when
                    ' shown.
                    .StartPosition = FormStartPosition.Manual
                    .Location = pt
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on the icon opens the calculator under the same SupportOn condition as F4.
    ''' </summary>
    Private Sub pCALC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pCALC.Click
        If Calculator.SupportOn Then
            CalculatorDisplay()
        End If
    End Sub
#End Region

#Region "OnEnter Cursor Work"
    ''' <summary>
    ''' Gives the caret as (column, line). For "ab" + CRLF + "cd" with the caret at index 5, the
    ''' line is 1, that line starts at index 4, and the column is 1.
    ''' </summary>
    Public Function CurrentCharacterPosition() As Point
        Dim selpos As Integer = SelectionStart
        Dim line As Integer = Me.GetLineFromCharIndex(selpos)
        Dim column As Integer = selpos - Me.GetFirstCharIndexFromLine(line)
        CurrentCharacterPosition = New Point(column, line)
        Return CurrentCharacterPosition
    End Function

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        ' The base call raises Enter, so eventoEnter_TextBox sets its caret first; the selection
        ' rules below then replace it.
        MyBase.OnEnter(e)
        Select Case Me.TextSelectionType.SelectionType
            Case TextSelectionType.eTextSelectTyp.Begenning
                Me.SelectionStart = 0
            Case TextSelectionType.eTextSelectTyp.ExactOrFull
                Me.SelectionStart = 0
                ' Selects from the start for the length of the trimmed text, so trailing spaces
                ' are left out of the selection.
                Me.SelectionLength = Me.Text.Trim().Length
            Case TextSelectionType.eTextSelectTyp.Ending
                Me.SelectionStart = Me.Text.Trim().Length
            Case TextSelectionType.eTextSelectTyp.CharNos
                ' A negative count is clamped to 0 and written back into the manager. With a count
                ' of 3 and text "ABCDEF", the caret goes to 3 and "DEF" is selected.
                Me.TextSelectionType.SelectCharsAfterNos = IIf(Me.TextSelectionType.SelectCharsAfterNos < 0, 0, Me.TextSelectionType.SelectCharsAfterNos)
                Me.SelectionStart = Me.TextSelectionType.SelectCharsAfterNos
                If Me.Text.Length > Me.TextSelectionType.SelectCharsAfterNos Then
                    Me.SelectionLength = Me.Text.Length - Me.TextSelectionType.SelectCharsAfterNos
                End If
            Case Else
                Me.SelectionStart = 0
        End Select
    End Sub
#End Region

#Region "Enabling And Color Work"
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property AEM() As AemPropertyManager
        Get
            ' The setter refreshes the control so the save icon state is redrawn.
            Return AEM_v
        End Get
        Set(ByVal value As AemPropertyManager)
            AEM_v = value
            Me.Refresh()
        End Set
    End Property

    ' Addmode determines user action record addition mode or modifying
    ' existing record. Very important for accept column
    Public ReadOnly Property addmode() As Boolean
        Get
            Return addmode_v
        End Get
    End Property

    Public ReadOnly Property editmode() As Boolean
        Get
            Return editmode_v
        End Get
    End Property

    ''' <summary>
    ''' Applies add and edit mode according to AEM.Support, using ReadOnly when AEM.ApplyReadOnly is
    ''' on and Enabled otherwise. Support makes the box editable in either mode, SupportInverse
    ''' makes it editable only outside them, and AddOnlySupport only in add mode. Any other Support
    ''' value changes nothing, not even the mode flags.
    ''' </summary>
    Public Sub setMode(ByVal edtM As Boolean, ByVal addM As Boolean)
        Select Case Me.AEM.Support
            Case eAEMSupport.Support
                editmode_v = edtM
                addmode_v = addM
                ' Takes the snapshot ResetText restores; SupportInverse takes none, so oldValue
                ' keeps its earlier value there.
                oldValue_v = Me.Text
                If editmode = True Or addmode = True Then
                    If AEM.ApplyReadOnly Then
                        Me.ReadOnly = False
                    Else
                        Me.Enabled = True
                    End If
                Else
                    If AEM.ApplyReadOnly Then
                        Me.ReadOnly = True
                    Else
                        Me.Enabled = False
                    End If
                End If
            Case eAEMSupport.SupportInverse
                editmode_v = edtM
                addmode_v = addM
                If editmode = True Or addmode = True Then
                    If AEM.ApplyReadOnly Then
                        Me.ReadOnly = True
                    Else
                        Me.Enabled = False
                    End If
                Else
                    If AEM.ApplyReadOnly Then
                        Me.ReadOnly = False
                    Else
                        Me.Enabled = True
                    End If
                End If
            Case eAEMSupport.AddOnlySupport
                editmode_v = edtM
                addmode_v = addM
                oldValue_v = Me.Text
                If addmode = True Then
                    If AEM.ApplyReadOnly Then
                        Me.ReadOnly = False
                    Else
                        Me.Enabled = True
                    End If
                Else
                    If AEM.ApplyReadOnly Then
                        Me.ReadOnly = True
                    Else
                        Me.Enabled = False
                    End If
                End If
        End Select
        ' Repaints so OnPaint recomputes the save icon for the new modes.
        Me.Invalidate()
    End Sub

    <Category("Soldalix"), _
    Description("Choose colors when this control become disabled."), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property DisabledColors() As DisabledColorManager
        Get
            ' Colours used by PaintText while the control is disabled.
            Return DisabledOptions_v
        End Get
        Set(ByVal value As DisabledColorManager)
            DisabledOptions_v = value
            Me.Refresh()
        End Set
    End Property
#End Region

#Region "Implement Empty TextBox Mode"
    <Description("The Text to be displayed when no text present for this control."), _
        DefaultValue("(blank...)")> _
    Public Property EmptyText() As String
        Get
            ' Drawn by OnPaint only while EmptyTextMode is on and IsEmpty is True.
            Return EmptyText_v
        End Get
        Set(ByVal value As String)
            EmptyText_v = value
        End Set
    End Property

    <Description("True - Apply the Empty text showing."), _
        DefaultValue(False)> _
    Public Overridable Property EmptyTextMode() As Boolean
        Get
            Return EmptyTextMode_v
        End Get
        Set(ByVal value As Boolean)
            EmptyTextMode_v = value
        End Set
    End Property

    <Description("Color for the Empty text."), _
        DefaultValue(GetType(Color), "LightSlateGray")> _
    Public Property EmptyTextColor() As Color
        Get
            Return EmptyTextColor_v
        End Get
        Set(ByVal value As Color)
            EmptyTextColor_v = value
        End Set
    End Property

#End Region

#Region "Paint Event of TextBox"
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Paints the text itself through PaintText, then the placeholder, then refreshes the save
        ' icon's alignment, blinking, padding and tooltip from the current options and modes.
        MyBase.OnPaint(e)

        ' Set TextBox text and backcolor by Enabled status
        PaintText(e)

        ' Set Empty text and color by Fonts
        If IsEmpty And EmptyTextMode Then
            ' The placeholder fills the whole client rectangle with default string formatting, so
            ' it starts at the top-left.
            Using sf As New StringFormat(), sb As New SolidBrush(EmptyTextColor)
                e.Graphics.DrawString(EmptyText, Font, sb, ClientRectangle, sf)
            End Using
        End If

        ' Set Icons for Autoheight textbox [get based on font]
        saveIcon.SetIconAlignment(Me, AEM.SaveIconAlign)
        If AEM.SaveIconBlink Then
            saveIcon.BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
        Else
            saveIcon.BlinkStyle = ErrorBlinkStyle.NeverBlink
        End If
        ' Show * icon if option is on
        If EntryValidity.ShowErrorIcon Then
            If EntryValidity.ValidityTyp <> eEntryValidity.None Or EntryValidity.Required = True Then
                ' When the required marker applies and the save icon sits on a right-hand
                ' alignment, the icon is padded by the required icon's width.
                Select Case saveIcon.GetIconAlignment(Me)
                    Case ErrorIconAlignment.TopRight, ErrorIconAlignment.MiddleRight, ErrorIconAlignment.BottomRight
                        saveIcon.SetIconPadding(Me, erpRequired.Icon.Width)
                End Select
            End If
        End If
        ' Applied after the padding above, so AEM.SaveIconPadding is the padding in effect when
        ' both run.
        saveIcon.SetIconPadding(Me, AEM.SaveIconPadding)

        ' The save icon is shown only when no range check is configured, matching
        ' SaveKeyOperation's refusal of the save key in that case.
        Dim isValRangeOk As Boolean = EntryRange.CheckTyp = eRangeChkTyp.NoCheck
        Select Case AEM.SaveKeySupport
            Case eSaveKey.AddEditTime
                If (addmode OrElse editmode) AndAlso isValRangeOk Then
                    saveIcon.SetError(Me, "Save [" & AEM.SaveKey.ToString() & "]")
                Else
                    saveIcon.SetError(Me, "")
                End If
            Case eSaveKey.AddTime
                If addmode AndAlso isValRangeOk Then
                    saveIcon.SetError(Me, "Save [" & AEM.SaveKey.ToString() & "]")
                Else
                    saveIcon.SetError(Me, "")
                End If
            Case eSaveKey.EditTime
                ' The icon needs edit mode without add mode here, although SaveKeyOperation's
                ' EditTime branch does not look at the modes.
                If (editmode AndAlso (Not addmode)) AndAlso isValRangeOk Then
                    saveIcon.SetError(Me, "Save [" & AEM.SaveKey.ToString() & "]")
                Else
                    saveIcon.SetError(Me, "")
                End If
        End Select

        e.Graphics.Dispose()
        e.Dispose()
    End Sub

    ' Use this method to set back color and disabled text color
    Private Sub PaintText(ByVal e As PaintEventArgs)
        Dim fColor As Color
        If Me.Enabled = True Then
            fColor = Me.ForeColor
        Else
            fColor = DisabledColors.ForeColor
        End If

        Using sb As New SolidBrush(fColor)
            Dim sf As New StringFormat()
            Select Case TextAlign
                Case HorizontalAlignment.Center
                    sf.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Left
                    sf.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Right
                    sf.Alignment = StringAlignment.Far
            End Select
            Dim rectf As RectangleF = ClientRectangle
            rectf.Inflate(0, 0)
            If Me.Enabled = True Then
            Else
                Using sbback As New SolidBrush(DisabledColors.BackColor)
                    e.Graphics.FillRectangle(sbback, 0, 0, Me.Width, Me.Height)
                End Using
            End If
            e.Graphics.DrawString(Text, Font, sb, rectf, sf)
        End Using
    End Sub

    ''' <summary>
    ''' Switches to user painting while disabled so PaintText can draw the disabled colours, and
    ''' back to native drawing when enabled.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled = False Then
            Me.SetStyle(ControlStyles.UserPaint, True)
        Else
            Me.SetStyle(ControlStyles.UserPaint, False)
        End If
        Me.Invalidate()
    End Sub
#End Region

#Region "Validity Options"
    <Description("Choose options for entry validity."), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Overridable Property EntryValidity() As ValidityManager
        Get
            ' The setter does not move the ValidityOptionsChanged subscription or reapply the
            ' options; those follow only the manager that was present at construction.
            Return EntryValidity_v
        End Get
        Set(ByVal value As ValidityManager)
            EntryValidity_v = value
        End Set
    End Property

    <Category("Soldalix"), _
    Description("Choose options for entry range validity."), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property EntryRange() As ValueRangeManagerTxtBoxAdv
        Get
            Return EntryRange_v
        End Get
        Set(ByVal value As ValueRangeManagerTxtBoxAdv)
            EntryRange_v = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer; ValidityOptionsChanged forces it True for required fields so
    ''' OnValidating runs.
    ''' </summary>
    <Browsable(False)> _
    Shadows Property CausesValidation As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(ByVal value As Boolean)
            MyBase.CausesValidation = value
        End Set
    End Property

    ''' <summary>
    ''' Reacts to a change in the validity manager. It shows or clears the required asterisk and
    ''' resets EntryRestrict to None when the restriction no longer suits the new type, following
    ''' the same table as IsEntryRestrictPermisible. NegativeNos and the date types are not
    ''' reconciled here. It then calls the OnEntryValidityChanged hook and repaints.
    ''' </summary>
    Private Sub ValidityOptionsChanged()
        ' Implemented code to identify required field
        If EntryValidity.Required = True Then
            MyBase.CausesValidation = True
            showReqIcon.SetError(Me, "*")
        Else
            showReqIcon.SetError(Me, "")
        End If

        Select Case EntryValidity.ValidityTyp
            Case eEntryValidity.None
                'Do nothing
            Case eEntryValidity.ValidCharacters, eEntryValidity.InvalidCharacters, eEntryValidity.Letters
                If EntryRestrict = eEntryRestrict.None Or _
                    EntryRestrict = eEntryRestrict.CharactersOnly Or _
                    EntryRestrict = eEntryRestrict.UppercaseOnly Or _
                    EntryRestrict = eEntryRestrict.LowercaseOnly Then
                    'Do nothing
                Else
                    ' None always passes the EntryRestrict setter, so this reset cannot be
                    ' refused.
                    EntryRestrict = eEntryRestrict.None
                End If
            Case eEntryValidity.Integers
                If EntryRestrict = eEntryRestrict.None Or _
                    EntryRestrict = eEntryRestrict.IntegerOnly Then
                    'Do nothing
                Else
                    EntryRestrict = eEntryRestrict.None
                End If
            Case eEntryValidity.Numbers
                If EntryRestrict = eEntryRestrict.None Or _
                    EntryRestrict = eEntryRestrict.IntegerOnly Or _
                    EntryRestrict = eEntryRestrict.DecimalOrIntOnly Then
                    'Do nothing
                Else
                    EntryRestrict = eEntryRestrict.None
                End If
        End Select

        OnEntryValidityChanged()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Empty overridable hook called after validity options change, for subclasses to react.
    ''' </summary>
    Public Overridable Sub OnEntryValidityChanged()
        ' For future types of cancel conditions like dropdown click

    End Sub
#End Region

#Region "EntriesValidation Check"
    ''' <summary>
    ''' Filters every text change against the character set of the validity type. Disallowed
    ''' characters are collected, reported through showError when ShowErrorIcon is on, and undone
    ''' from lastText with the caret moved to the end. firstTime is cleared while the text is being
    ''' rewritten, so the TextChanged raised by that rewrite skips the filter, and it is set back
    ''' afterwards.
    ''' </summary>
    Private Sub EntryValidation_TextChanged(ByVal e As EventArgs)
        ' NOTE: vexit = 'Validation cycle exit'
        If vexit = True Then
            vexit = False
            Exit Sub
        End If

        If secondLoad = True Then
            lastText = Text
            secondLoad = False
            thirdLoad = True
        End If

        If firstLoad = True Then
            secondLoad = True
            firstLoad = False
        End If
        erpRequired.SetError(Me, "")
        HisabStatusBar.SetMsgText("", False)

        If EntryValidity.ValidityTyp = eEntryValidity.None Then
            erpError.SetError(Me, "")
            HisabStatusBar.SetMsgText("", False)
        End If

        Dim i As Integer
        Dim flag As Boolean = False
        Dim showFlag As Boolean = True
        Dim lastChar As String
        Dim invChr As New Collection

        ' NOTE: Handles valid and invalid character option requires case yet
        ' NOTE: Implicit condition in IntegerOnly type of entry
        Select Case EntryValidity.ValidityTyp
            Case eEntryValidity.ValidCharacters
                ' ValidCharacters allows only characters found in EntryValidity.ValidChars; an
                ' empty list means nothing is filtered.
                If firstTime Then
                    ' Assign the collection of valid characters in this object with vchr variablee     
                    Dim vchr As String = EntryValidity.ValidChars

                    flag = False

                    ' If text is not empty and valid chars collection is not empty.
                    If Text <> "" And vchr <> "" Then
                        firstTime = False
                        ' Get last type entered
                        lastChar = Mid(Text, Text.Length, 1)

                        ' Check the all text typed into the object
                        For i = 0 To Text.Length - 1
                            Dim j As Integer
                            For j = 0 To vchr.Length - 1
                                If (Text(i) = vchr(j)) Then
                                    flag = True
                                End If
                            Next j

                            ' If whole collection executes can not get eqal char then
                            ' it is invalid characters entered in text box
                            If j = vchr.Length And Not flag Then
                                ' If condition true then means invalid character entered 
                                showFlag = False
                                invChr.Add(Text(i))
                                ' Each offending character is removed by taking lastText and
                                ' deleting every occurrence of that character, rather than putting
                                ' lastText back unchanged.
                                Text = lastText.Replace(Text(i), "")
                            End If
                            flag = False
                        Next

                        If showFlag = False Then
                            If EntryValidity.ShowErrorIcon Then showError(invChr)
                            Me.SelectionStart = Text.Length()
                        Else
                            erpError.SetError(Me, "")
                        End If

                        firstTime = True
                        HisabStatusBar.SetMsgText("", False)

                    Else
                        ' clear erpError and show details to user
                        erpError.SetError(Me, "")
                        HisabStatusBar.SetMsgText("", False)
                    End If
                    lastText = Text
                End If

            ' Uses the same ValidChars string, but here a character is flagged when it is in the
            ' list, so the list acts as the forbidden set.
            Case eEntryValidity.InvalidCharacters
                If firstTime Then
                    Dim ichr As String = EntryValidity.ValidChars ' Assign the collection of valid characters in this object with vchr variablee     
                    flag = False


                    ' if text is not empty and valid chars collection is not empty.
                    If Text <> "" And ichr <> "" Then
                        firstTime = False

                        Dim lastCh As String = Mid(Text, Text.Length, 1)

                        ' for all text typed into the object 
                        For i = 0 To Text.Length - 1
                            Dim j As Integer
                            For j = 0 To ichr.Length - 1
                                If (Text(i) = ichr(j)) Then
                                    flag = True
                                End If
                            Next j

                            ' if whole collection executed can not get eqal char then
                            ' this is invalid
                            If j = ichr.Length And flag Then
                                showFlag = False
                                invChr.Add(Text(i))
                                Text = lastText.Replace(Text(i), "")
                            End If
                            flag = False
                        Next

                        If showFlag = False Then
                            If EntryValidity.ShowErrorIcon Then showError(invChr)
                            Me.SelectionStart = Text.Length()
                        Else
                            erpError.SetError(Me, "")
                            HisabStatusBar.SetMsgText("", False)
                        End If
                        firstTime = True
                    Else
                        ' clear erpError and show details to user
                        erpError.SetError(Me, "")
                        HisabStatusBar.SetMsgText("", False)
                    End If
                    lastText = Text
                End If

            Case eEntryValidity.Letters
                ' letters validation handled here
                If firstTime Then
                    ' Accepted set: the English letters, accented vowels, Ñ and Ü in both cases,
                    ' plus space, comma, semicolon, period and apostrophe. Digits are rejected, so
                    ' "O'Neil, Ana." passes and "R2" is reverted to the previous text.
                    Dim EngKeys As String = "AÁBCDEÉFGHIÍJ" & _
                            "KLMNÑOÓPQRSTUÚÜVWXYZaábc" & _
                            "deéfghiíjklmnñoópqrstuúüvwxyz ,;.'"

                    flag = False

                    If Text <> "" Then
                        firstTime = False

                        ' Getting last keys for comparing
                        ' the getted last text is stored in lastChar variable
                        lastChar = Mid(Text, Text.Length, 1)

                        ' check text last struck key char if no match found then flag
                        ' is set to show error to user
                        For i = 0 To Text.Length - 1
                            Dim j As Integer
                            For j = 0 To EngKeys.Length - 1
                                If Text(i) = EngKeys(j) Then
                                    flag = True
                                End If
                            Next j

                            ' iterating whole number only keys array
                            ' if not found in ary then breaked and
                            ' flag is set to show error
                            If j = EngKeys.Length And Not flag Then
                                showFlag = False
                                invChr.Add(Text(i))
                            End If
                            flag = False
                        Next

                        ' if not equals show error to user
                        If showFlag = False Then
                            If EntryValidity.ShowErrorIcon Then showError(invChr)
                            Text = lastText
                            Me.SelectionStart = Text.Length()
                        Else
                            erpError.SetError(Me, "")
                            HisabStatusBar.SetMsgText("", False)
                        End If
                        firstTime = True
                    Else
                        ' clear erpError and show details to user
                        erpError.SetError(Me, "")
                        HisabStatusBar.SetMsgText("", False)
                    End If
                    lastText = Text
                End If

            Case eEntryValidity.Numbers
                ' numbers validation [float type] handled here
                If firstTime Then
                    ' Digits and '.' only, checked per character, so "1.2.3" passes this filter
                    ' while "-5" and "1,000" are reverted.
                    Dim NumKeys As String = "1234567890."

                    flag = False

                    If Text <> "" Then
                        firstTime = False

                        ' getting last keys for comparing
                        ' the getted last text is stored in lastChar variable
                        lastChar = Mid(Text, Text.Length, 1)

                        ' check text last struck key char if no match found then flag
                        ' is set to show error to user
                        For i = 0 To Text.Length - 1
                            Dim j As Integer
                            For j = 0 To NumKeys.Length - 1
                                If Text(i) = NumKeys(j) Then
                                    flag = True
                                End If
                            Next j

                            ' iterating whole number only keys array
                            ' if not found in ary then breaked and
                            ' flag is set to show error
                            If j = NumKeys.Length And Not flag Then
                                showFlag = False
                                invChr.Add(Text(i))
                            End If
                            flag = False
                        Next

                        ' if not equals show error to user
                        If showFlag = False Then
                            If EntryValidity.ShowErrorIcon Then showError(invChr)
                            Text = lastText
                            Me.SelectionStart = Text.Length()
                        Else
                            erpError.SetError(Me, "")
                            HisabStatusBar.SetMsgText("", False)
                        End If
                        firstTime = True
                    Else
                        ' clear erpError and show details to user
                        erpError.SetError(Me, "")
                        HisabStatusBar.SetMsgText("", False)
                    End If
                    lastText = Text
                End If

            Case eEntryValidity.NegativeNos
                If firstTime Then
                    ' As Numbers with '-' added, accepted at any position.
                    Dim NumKeys As String = "1234567890.-"

                    flag = False

                    If Text <> "" Then
                        firstTime = False

                        ' getting last keys for comparing
                        ' the getted last text is stored in lastChar variable
                        lastChar = Mid(Text, Text.Length, 1)

                        ' check text last struck key char if no match found then flag
                        ' is set to show error to user
                        For i = 0 To Text.Length - 1
                            Dim j As Integer
                            For j = 0 To NumKeys.Length - 1
                                If Text(i) = NumKeys(j) Then
                                    flag = True
                                End If
                            Next j

                            ' iterating whole number only keys array
                            ' if not found in ary then breaked and
                            ' flag is set to show error
                            If j = NumKeys.Length And Not flag Then
                                showFlag = False
                                invChr.Add(Text(i))
                            End If
                            flag = False
                        Next

                        ' if not equals show error to user
                        If showFlag = False Then
                            If EntryValidity.ShowErrorIcon Then showError(invChr)
                            Text = lastText
                            Me.SelectionStart = Text.Length()
                        Else
                            erpError.SetError(Me, "")
                            HisabStatusBar.SetMsgText("", False)
                        End If
                        firstTime = True
                    Else
                        ' clear erpError and show details to user
                        erpError.SetError(Me, "")
                        HisabStatusBar.SetMsgText("", False)
                    End If
                    lastText = Text
                End If

            Case eEntryValidity.Integers
                ' numbers validation [integer type] handled here
                If firstTime Then
                    ' Digits only; a sign or a decimal point reverts the whole change to lastText.
                    Dim NumKeys As String = "1234567890"

                    flag = False

                    If Text <> "" Then
                        firstTime = False

                        ' getting last keys for comparing
                        ' the getted last text is stored in lastChar variable
                        lastChar = Mid(Text, Text.Length, 1)

                        ' check text last struck key char if no match found then flag
                        ' is set to show error to user
                        For i = 0 To Text.Length - 1
                            Dim j As Integer
                            For j = 0 To NumKeys.Length - 1
                                If Text(i) = NumKeys(j) Then
                                    flag = True
                                End If
                            Next j

                            ' iterating whole number only keys array
                            ' if not found in ary then breaked and
                            ' flag is set to show error
                            If j = NumKeys.Length And Not flag Then
                                showFlag = False
                                invChr.Add(Text(i))
                            End If
                            flag = False
                        Next

                        ' if not equals show error to user
                        If showFlag = False Then
                            If EntryValidity.ShowErrorIcon Then showError(invChr)
                            Text = lastText
                            Me.SelectionStart = Text.Length()
                        Else
                            erpError.SetError(Me, "")
                            HisabStatusBar.SetMsgText("", False)
                        End If
                        firstTime = True
                    Else
                        ' clear erpError and show details to user
                        erpError.SetError(Me, "")
                        HisabStatusBar.SetMsgText("", False)
                    End If
                    lastText = Text
                End If
        End Select
        ' On the third call lastText keeps the value set inside the case above; on every other
        ' call it follows the final Text, including for types without a filter.
        If thirdLoad = True Then
            thirdLoad = False
        Else
            lastText = Text
        End If
    End Sub
#End Region

#Region "Validation Events"
    ''' <summary>
    ''' Runs inside the base Validated raise, alongside OnValidated's own clearing of the same icon.
    ''' </summary>
    Public Sub eventValidated_TextBox(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Validated

        erpRequired.SetError(Me, "")
    End Sub

    ''' <summary>
    ''' Puts the caret on the first underscore, or after the last character when there is none;
    ''' "12/__/____" gives 3. OnEnter's selection rules, applied after this returns, replace it.
    ''' </summary>
    Public Sub eventoEnter_TextBox(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Enter

        Dim i As Integer
        For i = 0 To Text.Length - 1
            If Text(i) = "_" Then
                Exit For
            End If
        Next
        SelectionStart = i
    End Sub

    ''' <summary>
    ''' Builds the message for the error icon and the main status bar from the rejected characters.
    ''' Collection indexes start at 1. For 'a' and 'b', the built list "'a', 'b', " is trimmed and
    ''' its last comma removed, giving "Characters ('a', 'b') are not allowed!"; one character gives
    ''' the singular message.
    ''' </summary>
    Private Sub showError(ByVal pInvalidCharacters As Collection)
        If pInvalidCharacters.Count > 1 Then
            Dim tempVar As String = ""
            Dim chr2 As String

            For Each chr2 In pInvalidCharacters
                tempVar = tempVar + "'" + chr2 + "', "
            Next

            erpError.SetError(Me, "Characters (" & tempVar.Trim.Remove(tempVar.Length - 2, 1) & ") are not allowed!")
            HisabStatusBar.SetMsgText("Characters (" & tempVar.Trim.Remove(tempVar.Length - 2, 1) & ") are not allowed!", False)
        Else
            erpError.SetError(Me, "Character ('" & pInvalidCharacters(1) & "') is not allowed!")
            HisabStatusBar.SetMsgText("Character ('" & pInvalidCharacters(1) & "') is not allowed!", False)
        End If
    End Sub

    ''' <summary>
    ''' Shows the required error on the icon and the main status bar, clearing any character error
    ''' first.
    ''' </summary>
    Private Sub mmsRequired()
        erpError.SetError(Me, "")
        erpRequired.SetError(Me, "Field value is Required!")
        HisabStatusBar.SetMsgText("Field value is Required!", False)
    End Sub

    Public Overridable ReadOnly Property IsEmpty() As Boolean
        Get
            ' Spaces count as empty, so "   " is empty here.
            Return Me.Text.ToString.Trim().Length <= 0
        End Get
    End Property

    ''' <summary>
    ''' Switches off the Validating checks and clears both error icons for every TxtBox, TxtBoxHint,
    ''' TxtBoxNum and TxtBoxMask on the form, down to four levels of nested containers. Types are
    ''' matched by exact runtime type name taken from throwaway instances, so subclasses of these
    ''' types are not matched. The checks return on the form's Load or through ResetErrFlag.
    ''' </summary>
    Shared Sub cancelRequiredFieldsCheck(ByVal pForm As Form)
        Dim tb As New TxtBox
        Dim thb As New TxtBoxHint
        Dim numb As New TxtBoxNum
        Dim mTb As New TxtBoxMask

        Dim i As Integer
        For i = 0 To pForm.Controls.Count - 1
            If pForm.Controls(i).GetType().ToString() = tb.GetType().ToString() Then
                CType(pForm.Controls(i), TxtBox).isRequired = 1
                CType(pForm.Controls(i), TxtBox).erpError.SetError(pForm.Controls(i), "")
                CType(pForm.Controls(i), TxtBox).erpRequired.SetError(pForm.Controls(i), "")
            ElseIf pForm.Controls(i).GetType().ToString() = thb.GetType().ToString() Then
                CType(pForm.Controls(i), TxtBoxHint).isRequired = 1
                CType(pForm.Controls(i), TxtBoxHint).erpError.SetError(pForm.Controls(i), "")
                CType(pForm.Controls(i), TxtBoxHint).erpRequired.SetError(pForm.Controls(i), "")
            ElseIf pForm.Controls(i).GetType().ToString() = numb.GetType().ToString() Then
                CType(pForm.Controls(i), TxtBoxNum).isRequired = 1
                CType(pForm.Controls(i), TxtBoxNum).erpError.SetError(pForm.Controls(i), "")
                CType(pForm.Controls(i), TxtBoxNum).erpRequired.SetError(pForm.Controls(i), "")
            ElseIf pForm.Controls(i).GetType().ToString() = mTb.GetType().ToString() Then
                CType(pForm.Controls(i), TxtBoxMask).isRequired = 1
                CType(pForm.Controls(i), TxtBoxMask).erpError.SetError(pForm.Controls(i), "")
                CType(pForm.Controls(i), TxtBoxMask).erpRequired.SetError(pForm.Controls(i), "")
            End If

            Dim j As Integer
            For j = 0 To pForm.Controls(i).Controls.Count - 1
                If pForm.Controls(i).Controls(j).GetType().ToString() = tb.GetType().ToString() Then
                    CType(pForm.Controls(i).Controls(j), TxtBox).isRequired = 1
                    CType(pForm.Controls(i).Controls(j), TxtBox).erpError.SetError(pForm.Controls(i).Controls(j), "")
                    CType(pForm.Controls(i).Controls(j), TxtBox).erpRequired.SetError(pForm.Controls(i).Controls(j), "")
                ElseIf pForm.Controls(i).Controls(j).GetType().ToString() = thb.GetType().ToString() Then
                    CType(pForm.Controls(i).Controls(j), TxtBoxHint).isRequired = 1
                    CType(pForm.Controls(i).Controls(j), TxtBoxHint).erpError.SetError(pForm.Controls(i).Controls(j), "")
                    CType(pForm.Controls(i).Controls(j), TxtBoxHint).erpRequired.SetError(pForm.Controls(i).Controls(j), "")
                ElseIf pForm.Controls(i).Controls(j).GetType().ToString() = numb.GetType().ToString() Then
                    CType(pForm.Controls(i).Controls(j), TxtBoxNum).isRequired = 1
                    CType(pForm.Controls(i).Controls(j), TxtBoxNum).erpError.SetError(pForm.Controls(i).Controls(j), "")
                    CType(pForm.Controls(i).Controls(j), TxtBoxNum).erpRequired.SetError(pForm.Controls(i).Controls(j), "")
                ElseIf pForm.Controls(i).Controls(j).GetType().ToString() = mTb.GetType().ToString() Then
                    CType(pForm.Controls(i).Controls(j), TxtBoxMask).isRequired = 1
                    CType(pForm.Controls(i).Controls(j), TxtBoxMask).erpError.SetError(pForm.Controls(i).Controls(j), "")
                    CType(pForm.Controls(i).Controls(j), TxtBoxMask).erpRequired.SetError(pForm.Controls(i).Controls(j), "")
                End If

                Dim k As Integer
                For k = 0 To pForm.Controls(i).Controls(j).Controls.Count - 1
                    If pForm.Controls(i).Controls(j).Controls(k).GetType().ToString() = tb.GetType().ToString() Then
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBox).isRequired = 1
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBox).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBox).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                    ElseIf pForm.Controls(i).Controls(j).Controls(k).GetType().ToString() = thb.GetType().ToString() Then
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxHint).isRequired = 1
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxHint).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxHint).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                    ElseIf pForm.Controls(i).Controls(j).Controls(k).GetType().ToString() = numb.GetType().ToString() Then
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxNum).isRequired = 1
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxNum).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxNum).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                    ElseIf pForm.Controls(i).Controls(j).Controls(k).GetType().ToString() = mTb.GetType().ToString() Then
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxMask).isRequired = 1
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxMask).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                        CType(pForm.Controls(i).Controls(j).Controls(k), TxtBoxMask).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k), "")
                    End If

                    Dim l As Integer
                    For l = 0 To pForm.Controls(i).Controls(j).Controls(k).Controls.Count - 1
                        If pForm.Controls(i).Controls(j).Controls(k).Controls(l).GetType().ToString() = tb.GetType().ToString() Then
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBox).isRequired = 1
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBox).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBox).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                        ElseIf pForm.Controls(i).Controls(j).Controls(k).Controls(l).GetType().ToString() = thb.GetType().ToString() Then
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxHint).isRequired = 1
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxHint).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxHint).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                        ElseIf pForm.Controls(i).Controls(j).Controls(k).Controls(l).GetType().ToString() = numb.GetType().ToString() Then
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxNum).isRequired = 1
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxNum).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxNum).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                        ElseIf pForm.Controls(i).Controls(j).Controls(k).Controls(l).GetType().ToString() = mTb.GetType().ToString() Then
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxMask).isRequired = 1
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxMask).erpError.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                            CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBoxMask).erpRequired.SetError(pForm.Controls(i).Controls(j).Controls(k).Controls(l), "")
                        End If
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Marks every empty required TxtBox on the form, down to four container levels, and returns
    ''' False if any was found; all failures are marked, not just the first. Only exact TxtBox
    ''' instances are checked, and emptiness here means Text equals "", so a box holding spaces
    ''' passes even though IsEmpty would call it empty.
    ''' </summary>
    Shared Function requiredFieldsCheck(ByVal pForm As Form) As Boolean
        Dim tb As New TxtBox
        Dim errFlag As Boolean = False
        Dim i As Integer

        For i = 0 To pForm.Controls.Count - 1
            If pForm.Controls(i).GetType().ToString() = tb.GetType().ToString() Then
                If CType(pForm.Controls(i), TxtBox).Text = "" And _
                    CType(pForm.Controls(i), TxtBox).EntryValidity.Required Then
                    CType(pForm.Controls(i), TxtBox).mmsRequired()
                    errFlag = True
                End If
            End If
            Dim j As Integer
            For j = 0 To pForm.Controls(i).Controls.Count - 1
                If pForm.Controls(i).Controls(j).GetType().ToString() = tb.GetType().ToString() Then
                    If CType(pForm.Controls(i).Controls(j), TxtBox).Text = "" And _
                        CType(pForm.Controls(i).Controls(j), TxtBox).EntryValidity.Required Then
                        CType(pForm.Controls(i).Controls(j), TxtBox).mmsRequired()
                        errFlag = True
                    End If
                End If
                Dim k As Integer
                For k = 0 To pForm.Controls(i).Controls(j).Controls.Count - 1
                    If pForm.Controls(i).Controls(j).Controls(k).GetType().ToString() = tb.GetType().ToString() Then
                        If CType(pForm.Controls(i).Controls(j).Controls(k), TxtBox).Text = "" And _
                            CType(pForm.Controls(i).Controls(j).Controls(k), TxtBox).EntryValidity.Required Then
                            CType(pForm.Controls(i).Controls(j).Controls(k), TxtBox).mmsRequired()
                            errFlag = True
                        End If
                    End If
                    Dim l As Integer
                    For l = 0 To pForm.Controls(i).Controls(j).Controls(k).Controls.Count - 1
                        If pForm.Controls(i).Controls(j).Controls(k).Controls(l).GetType().ToString() = tb.GetType().ToString() Then
                            If CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBox).Text = "" And _
                                CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBox).EntryValidity.Required Then
                                CType(pForm.Controls(i).Controls(j).Controls(k).Controls(l), TxtBox).mmsRequired()
                                errFlag = True
                            End If
                        End If
                    Next
                Next
            Next
        Next

        If errFlag = True Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub eventoLeave_TextBox(ByVal sender As Object, ByVal e As EventArgs) _
        Handles MyBase.Leave

        ' Character errors are cleared when focus leaves, while required and range errors stay
        ' until Validated.
        erpError.SetError(Me, "")
    End Sub

    ' Handles the Form Load Of the Head Form
    Private Sub eventLoad_TextBoxForm(ByVal sender As Object, ByVal e As EventArgs) _
        Handles miForm.Load

        ' Loading the form puts the checks back on after cancelRequiredFieldsCheck or
        ' RemoveErrFlag.
        If isRequired = 1 Then isRequired = 0
    End Sub
#End Region

#Region "CharacterCasing Replaced"
    <Category("Soldalix"), _
    Description("Choose for entry time converter of character case."), _
    DefaultValue(GetType(eEntryCaseMask), "Normal")> _
    Public Property EntryTimeCasing() As eEntryCaseMask
        Get
            ' Applied to the whole text after each change in OnTextChanged.
            Return TextEntryTimeMask_v
        End Get
        Set(ByVal value As eEntryCaseMask)
            TextEntryTimeMask_v = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden and inert: the setter discards the value, so case conversion only happens through
    ''' EntryTimeCasing.
    ''' </summary>
    <Browsable(False)> _
    Public Shadows Property CharacterCasing() As CharacterCasing
        Get
            Return MyBase.CharacterCasing
        End Get
        Set(ByVal value As CharacterCasing)
        End Set
    End Property
#End Region

#Region "OnTextChanged So Multiple Casing Selection Applied"
    ''' <summary>
    ''' The order is fixed: refresh period for OnKeyPress, run the character filters, then convert
    ''' the case. Each conversion assigns Text, which raises TextChanged again and runs this method
    ''' once more on the converted text.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        period = Text.Contains(".")
        ' Handle all typo checks
        EntryValidation_TextChanged(e)
        ' The caret is saved because assigning Text moves it to the start; it is put back after
        ' each conversion so typing continues in place.
        Dim SelectionStart As Integer = Me.SelectionStart
        Select Case EntryTimeCasing
            Case eEntryCaseMask.UpperCaseOnly
                Text = Text.ToUpper()
                Text = Text.ToUpper() ' not working properly so again executed
                Me.SelectionStart = SelectionStart

            Case eEntryCaseMask.LowerCaseOnly
                Text = Text.ToLower()
                Me.SelectionStart = SelectionStart
            Case eEntryCaseMask.ProperCaseSentence
                ' Sentence-style and word-style capitalisation come from
                ' oLIB.Strings.ToProperSentence and ToProperWords.
                Text = oLIB.Strings.ToProperSentence(Text.ToString)
                Me.SelectionStart = SelectionStart
            Case eEntryCaseMask.ProperCaseWords
                Text = oLIB.Strings.ToProperWords(Text.ToString())
                Me.SelectionStart = SelectionStart
        End Select

    End Sub

    <Category("Soldalix"), _
    Description("Choose options: How the Text will be selected."), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property TextSelectionType() As TextSelectionType
        Get
            ' Read by OnEnter to choose how the text is selected when the control is entered.
            Return TextSelectionType_v
        End Get
        Set(ByVal value As TextSelectionType)
            TextSelectionType_v = value
        End Set
    End Property
#End Region

End Class
End Namespace
