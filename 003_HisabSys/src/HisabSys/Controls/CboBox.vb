' Turns the standard WinForms ComboBox into a data-entry control with a selection-required check,
' a hint shown when nothing is selected, its own colour sets, flat border painting, a read-only
' mode, typing-driven search, Enter-to-next-field navigation, status text and list filling from
' SQL. Selection changes pass through OnSelectedIndexChanged, which refreshes the cached
' SelectedIndex and then updates the hint, the status label or bar, and the tooltip. Edit and add
' modes enter through setMode, which records oldValue and oldText and enables or disables the
' control. Values go back to the first data binding's BindingSource in DoCopyTextToBS, which is
' called from validation, from RestoreOldValue and from selection changes while the control is
' hidden. Painting works by letting the base WndProc run and then drawing the border and arrow box
' straight onto the window. The Highlighted flag and currentColor field keep track of which look,
' focused or normal, is on screen at the moment.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Threading

Namespace HisabSys.Controls
    ''' <summary>
    ''' A controlled and customized ComboBox
    ''' </summary>
    <Designer(GetType(CboBoxDesigner)), _
    ToolboxBitmap(GetType(System.Windows.Forms.ComboBox)), _
    ToolboxItem(True), ToolboxItemFilter("System.Windows.Forms"), _
    Description("The ComboBox control used by Soldalix Systems Pvt.")> _
    Public Class CboBox
        Inherits ComboBox
        Implements IAEMSupport

#Region "Dispose"

        ''' <summary>
        ''' This empty menu is assigned as the ContextMenu when a DropDownList-style box is enabled
        ''' again.
        ''' </summary>
        Private mmnuEmpty As New ContextMenu
        ''' <summary>
        ''' Holds -1 until setMode copies the shadowed SelectedIndex into it at the start of an edit
        ''' or add session.
        ''' </summary>
        Private oldValue_v As Integer = -1
        Private tt As ToolTip
        ''' <summary>
        ''' Shows only the "*" required marker at the top-left corner. erpRequired below carries the
        ''' validation error text instead, so each of the two can be cleared without touching the
        ''' other.
        ''' </summary>
        Private showReqIcon As New ErrorProvider
        Friend erpRequired As New ErrorProvider

        ''' <summary>
        ''' Disposes every component this control created, plus the Label given through StatusLabel.
        ''' The fields are then set to Nothing on both paths so that no later handler touches a
        ''' disposed object, and the base Dispose runs last.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If mmnuEmpty IsNot Nothing Then mmnuEmpty.Dispose()
                If tt IsNot Nothing Then tt.Dispose()
                If showReqIcon IsNot Nothing Then showReqIcon.Dispose()
                If erpRequired IsNot Nothing Then erpRequired.Dispose()
                If wLabel IsNot Nothing Then wLabel.Dispose()
            End If
            mmnuEmpty = Nothing
            tt = Nothing
            showReqIcon = Nothing
            erpRequired = Nothing
            wLabel = Nothing
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Value of SelectedIndex as it was before entering in edit/add mode
        ''' </summary>
        Public ReadOnly Property oldValue() As Integer
            Get
                Return oldValue_v
            End Get
        End Property

#End Region

#Region "Procedures - Add new"

        ''' <summary>
        ''' NEW - Construct a new instance
        ''' </summary>
        Public Sub New()
            ' Owner drawing is needed for OnDrawItem to be called, so the focused and normal
            ' colour sets can paint the list items.
            MyBase.New()

            ' Set default DrawMode
            MyBase.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed

            ' Sets up the required-marker icon once. ValidityOptionsChanged later turns it on or
            ' off by setting or clearing its error text.
            showReqIcon.Icon = My.Resources.Requird
            With showReqIcon
                .SetIconAlignment(Me, ErrorIconAlignment.TopLeft)
                .BlinkStyle = ErrorBlinkStyle.NeverBlink
            End With
            tt = New ToolTip With {.UseAnimation = False}

            ' A change to any of the three colour sets calls ColorChanged, which invalidates the
            ' control so the next paint cycle uses the new colours. Changes to the validity
            ' options call ValidityOptionsChanged.
            AddHandler ColorsNormal.ColorChanged, AddressOf ColorChanged
            AddHandler ColorsDisabled.ColorChanged, AddressOf ColorChanged
            AddHandler ColorsFocused.ColorChanged, AddressOf ColorChanged
            AddHandler EntryValidity.ValidityOptionsChanged, AddressOf ValidityOptionsChanged
        End Sub

        ''' <summary>
        ''' Convert SelectedIndex into bindable values
        ''' </summary>
        Public Function TextToSave() As String
            ' Returns the displayed text only while an item is selected. With SelectedIndex at -1
            ' it returns an empty string, so hint text such as "Choose any item..." is never
            ' handed on as a value to save.
            If SelectedIndex > -1 Then
                Return Text.ToString
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Hands the binding to oLIB.DataManage.SetBIND and names the control property to bind
        ''' through cBndProp.
        ''' </summary>
        <Description("DataBinding")> _
        Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
            oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
        End Sub

        ''' <summary>
        ''' Same as the overload above, but passes Nothing as the property name and leaves the
        ''' choice of bound property to SetBIND.
        ''' </summary>
        <Description("DataBinding")> _
        Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
            oLIB.DataManage.SetBIND(Me, oBS, fld, Nothing, bClear)
        End Sub

        ''' <summary>
        ''' Hide the CausesValidation
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property CausesValidation() As Boolean
            Get
                ' Passes straight through to the base property. The shadow only hides it from the
                ' property grid, and ValidityOptionsChanged still sets the base value itself.
                Return MyBase.CausesValidation
            End Get
            Set(ByVal value As Boolean)
                MyBase.CausesValidation = value
            End Set
        End Property

        ''' <summary>
        ''' The handler for ValidityOptionsChanged is attached to this instance in the constructor.
        ''' </summary>
        Private EntryValidity_v As New ValidityManages

        <Description("Choose options for entry validity."), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property EntryValidity() As ValidityManages
            Get
                Return EntryValidity_v
            End Get
            Set(ByVal value As ValidityManages)
                EntryValidity_v = value
            End Set
        End Property

        ''' <summary>
        ''' Forces CausesValidation on only when the list has items and entry is required; it never
        ''' switches it back off. The "*" marker appears only when both Required and
        ''' RequiredSignShow are set, and is cleared in every other case.
        ''' </summary>
        Private Sub ValidityOptionsChanged()
            If Items.Count > 0 Then
                If EntryValidity.Required Then
                    MyBase.CausesValidation = True
                End If
            End If
            If EntryValidity.Required Then
                If EntryValidity.RequiredSignShow Then showReqIcon.SetError(Me, "*") Else showReqIcon.SetError(Me, "")
            Else
                showReqIcon.SetError(Me, "")
            End If
            Me.Refresh()
        End Sub

        ''' <summary>
        ''' Reads the shadowed SelectedIndex, which is the value cached in _SelectedIndex and not
        ''' the native control's index.
        ''' </summary>
        <Description("True - When no item is selected. i.e., SelectedIndex = -1")> _
        Public Overridable ReadOnly Property IsEmpty() As Boolean
            Get
                Return (SelectedIndex = -1)
            End Get
        End Property

        <Description("True - When list has no item.")> _
        Public Overridable ReadOnly Property IsEmptyList() As Boolean
            Get
                ' An empty list counts as a state of its own: the hint, the required check and the
                ' hint colour all skip a box whose list is empty.
                Return (Items.Count <= 0)
            End Get
        End Property

        ''' <summary>
        ''' Brings up the status label if one is set. When the hint is being shown it is put in the
        ''' tooltip; otherwise SetTooltip shows the current text, and SetTooltip only works while
        ''' the control is focused and visible.
        ''' </summary>
        Private Sub CboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
            If StatusLabel IsNot Nothing Then wLabel.Visible = True
            If IsShownHint Then
                If ShowToolTips AndAlso Me.Visible Then
                    RemoveTooltip()
                    tt.Show(HintText, Me)
                End If
            Else
                SetTooltip()
            End If
        End Sub

        Private Sub CboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
            RemoveTooltip()
        End Sub

        ''' <summary>
        ''' When the hint or a DropDownList text is clicked, the whole text is selected so the next
        ''' key replaces it. Trailing spaces are left out in DropDownList style, so "Apple   " gets
        ''' SelectionLength 5.
        ''' </summary>
        Private Sub CboBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
            If Text = HintText Then
                SelectionStart = 0
                If SelectionLength <> Text.Length Then SelectionLength = Text.Length
            End If
            If DropDownStyle = eCustomDropDownStyle.DropDownList Then
                SelectionStart = 0
                If SelectionLength <> Text.TrimEnd.Length Then SelectionLength = Text.TrimEnd.Length
            End If
        End Sub

        ''' <summary>
        ''' Any text change clears the "selection required" error and the shared status bar message
        ''' left by a failed validation.
        ''' </summary>
        Private Sub CboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
            erpRequired.SetError(Me, "")
            SystemData.HisabStatusBar.SetMsgText("", False)
        End Sub

        Private Sub CboBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
            erpRequired.SetError(Me, "")
            SystemData.HisabStatusBar.SetMsgText("", False)
        End Sub

        Private DefaultValue_v As Integer = 0
        <Description("The default value in addmode")> _
        <DefaultValue(0)> _
        Public Property DefaultValue() As Integer
            Get
                Return DefaultValue_v
            End Get
            Set(ByVal value As Integer)
                ' Values below -1 are clamped, so -5 is stored as -1 and means "no item selected"
                ' in add mode.
                If value < -1 Then value = -1
                DefaultValue_v = value
            End Set
        End Property

        ''' <summary>
        ''' Compared with Text in IsShownHint, NeedFind and the mouse and focus handlers. An item
        ''' whose text equals the hint therefore counts as the hint.
        ''' </summary>
        Private HintText_v As String = "Choose any item..."
        <Description("The Text is to be displayed when list present but no item is selected.")> _
        <DefaultValue("Choose any item...")> _
        Public Property HintText() As String
            Get
                Return HintText_v
            End Get
            Set(ByVal value As String)
                HintText_v = value
            End Set
        End Property

        Private HintHide_v As Boolean = False
        <Description("True - Not apply the Hint text.")> _
        <DefaultValue(False)> _
        Public Property HintHide() As Boolean
            Get
                Return HintHide_v
            End Get
            Set(ByVal value As Boolean)
                HintHide_v = value
            End Set
        End Property

        Private HintColor_v As Color = Color.LightSlateGray
        <Description("Color for the Hint text."), _
        DefaultValue(GetType(System.Drawing.Color), "LightSlateGray")> _
        Public Property HintColor() As Color
            Get
                Return HintColor_v
            End Get
            Set(ByVal value As Color)
                HintColor_v = value
            End Set
        End Property

        ''' <summary>
        ''' Acts only when nothing is selected and the list is not empty. bShow=True writes the hint
        ''' into Text and clears the status label; False empties Text. HintChanged is raised even
        ''' when the text does not change, but not at all when HintHide is set, because HintHide
        ''' exits before the event is reached.
        ''' </summary>
        Private Sub SetHintText(ByVal bShow As Boolean)
            If HintHide Then Exit Sub

            If SelectedIndex = -1 AndAlso IsEmptyList = False Then
                If bShow Then
                    Text = HintText
                    If StatusLabel IsNot Nothing Then wLabel.Text = ""
                Else
                    Text = ""
                End If
            End If
            OnHintChanged()
        End Sub

        ''' <summary>
        ''' Raised from SetHintText each time the hint is applied or removed.
        ''' </summary>
        Public Event HintChanged(ByVal e As System.EventArgs)

        Protected Overridable Sub OnHintChanged()
            RaiseEvent HintChanged(New System.EventArgs)
        End Sub

#End Region

#Region "NextKeySupport"

        ''' <summary>
        ''' OnKeyDown reads this to decide whether Enter moves focus with a sent Tab key.
        ''' </summary>
        Private NextKeySupport_v As Boolean = True
        <Category("Soldalix"), Description("False - No support to focus next control by pressing ENTER key"), _
        DefaultValue(True)> _
        Public Property NextKeySupport() As Boolean
            Get
                Return NextKeySupport_v
            End Get
            Set(ByVal value As Boolean)
                NextKeySupport_v = value
            End Set
        End Property

#Region "Dummy for designer"

        Private IsChangedByDesigner_v As Boolean
        ''' <summary>
        ''' This dummy property will be used by the change watcher of form to deicde if any design changed made throuh designer.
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

#End Region

#End Region

#Region "eBorderLines + BorderStyle"

        ''' <summary>
        ''' Set True by DrawHighlightedArrow and False by DrawNormalArrow. The handler for message
        ''' 512 in WndProc checks it so the highlight is drawn only once per entry instead of on
        ''' every such message.
        ''' </summary>
        Private Highlighted As Boolean = True
        Private m_BorderStyle As TipiBordi = TipiBordi.FlatXP
        Public Enum TipiBordi
            Fixed3D
            FlatXP
        End Enum

        <Description("Style of the Combobox Border"), _
        DefaultValue(GetType(TipiBordi), "FlatXP")> _
        Public Property BorderStyle() As TipiBordi
            Get
                Return m_BorderStyle
            End Get
            Set(ByVal value As TipiBordi)
                m_BorderStyle = value
                ' Choosing FlatXP also turns on highlighting for mouse and focus. Choosing Fixed3D
                ' leaves that setting alone, and all of the custom painting methods then exit
                ' without drawing.
                If value = TipiBordi.FlatXP Then HighlightBorderOnMouseEvents = True
                Invalidate()

                ' Makes the property grid re-read this component's properties so the change shows
                ' at design time.
                TypeDescriptor.Refresh(Me)
            End Set
        End Property

#End Region

#Region "DropDownStyle"

        ''' <summary>
        ''' Each member holds the same number as its ComboBoxStyle counterpart, so one can be
        ''' converted to the other directly.
        ''' </summary>
        Public Enum eCustomDropDownStyle
            DropDown = ComboBoxStyle.DropDown
            DropDownList = ComboBoxStyle.DropDownList
        End Enum

        ''' <summary>
        ''' Only this field changes when the property is set; the base ComboBox style is not
        ''' touched. The key, mouse and NeedFind logic read this value, while the ReadOnly setter
        ''' switches MyBase.DropDownStyle separately.
        ''' </summary>
        Private m_DropDownStyle As eCustomDropDownStyle = eCustomDropDownStyle.DropDownList
        <Description("When DropDownList, you can only select items in the combo"), _
        DefaultValue(GetType(eCustomDropDownStyle), "DropDownList")> _
        Public Shadows Property DropDownStyle() As eCustomDropDownStyle
            Get
                Return m_DropDownStyle
            End Get
            Set(ByVal value As eCustomDropDownStyle)
                m_DropDownStyle = value
                TypeDescriptor.Refresh(Me)
            End Set
        End Property

        Private m_ManagingFastMouseMoving As Boolean = True
        <Description("Set this property to 'True' if you want to manage the fast mouse moving over the combo while Highlighted"), _
        DefaultValue(True)> _
        Public Property ManagingFastMouseMoving() As Boolean
            Get
                Return m_ManagingFastMouseMoving
            End Get
            Set(ByVal value As Boolean)
                m_ManagingFastMouseMoving = value
                TypeDescriptor.Refresh(Me)
            End Set
        End Property

        Private m_HighlightBorderOnMouseEvents As Boolean = True
        <Description("True - Highlight the combobox on GotFocus and MouseEnter (when Highlight on)"), _
        DefaultValue(True)> _
        Public Property HighlightBorderOnMouseEvents() As Boolean
            Get
                Return m_HighlightBorderOnMouseEvents
            End Get
            Set(ByVal value As Boolean)
                m_HighlightBorderOnMouseEvents = value
                TypeDescriptor.Refresh(Me)
            End Set
        End Property

#End Region

#Region "Enabled Color"

        ''' <summary>
        ''' currentColor is the border colour last chosen by OnEnabledChanged or by the handler for
        ''' message 512. WndProc compares it with the focused border colour to decide whether
        ''' leaving the control should redraw the normal look.
        ''' </summary>
        Private currentColor As Color
        Private enabledBackColor As Color
        Private enabledForeColor As Color
        Private enabledFont As Font
        Private enabledFontHandle As IntPtr

        ''' <summary>
        ''' When the control is enabled, a message carrying a font handle, made from Font.ToHfont once
        ''' for each font, goes through WndProc before the base handler runs.
        ''' </summary>
        Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
            Dim DebugMsg As Message
            If Enabled Then
                ' The handle is rebuilt only when the control has a different Font object than
                ' last time, so enabling and disabling repeatedly reuses a single handle.
                If enabledFont IsNot Font Then enabledFont = Font : enabledFontHandle = Font.ToHfont
                WndProc(Message.Create(Handle, 48, enabledFontHandle, IntPtr.Zero))
            End If
            'Fix a bug handled by combobox.
            SelectionLength = 0
            ' The base handler runs after the font message and after SelectionLength is reset, but
            ' before the colours are swapped below.
            MyBase.OnEnabledChanged(e)

            ' Builds message 15 for this window here; it is passed through WndProc at the end,
            ' after the colours are set, so the custom border is drawn over the new state.
            DebugMsg.Msg = 15 : DebugMsg.HWnd = Handle

            If Enabled Then currentColor = ColorsNormal.Border Else currentColor = ColorsDisabled.Border
            If Enabled = False Then
                ' Saves the base colours before disabling and overwrites them with the disabled
                ' set; the Else branch writes the saved values back. This swap goes through MyBase
                ' because the overridden BackColor and ForeColor setters do nothing.
                enabledBackColor = MyBase.BackColor
                enabledForeColor = MyBase.ForeColor

                MyBase.BackColor = ColorsDisabled.BackColor
                MyBase.ForeColor = ColorsDisabled.ForeColor

                ' Gets the first child window of the combo box with GW_CHILD and sends it message
                ' 10 with wParam 1.
                Dim MyHandle As Integer = SafeNativeMethods.GetWindow(New IntPtr(Handle.ToInt32), GW_CHILD).ToInt32
                SafeNativeMethods.SendMessage(New IntPtr(MyHandle), 10, New IntPtr(1), IntPtr.Zero)
            Else
                ' On enabling, a DropDownList box gets the empty context menu in place of its
                ' current one.
                If Me.DropDownStyle = eCustomDropDownStyle.DropDownList Then ContextMenu = mmnuEmpty
                MyBase.BackColor = enabledBackColor
                MyBase.ForeColor = enabledForeColor
            End If
            WndProc(DebugMsg)
        End Sub

#End Region

#Region "AutoComplete"

        ''' <summary>
        ''' The three AutoComplete properties pass straight to the base. They are hidden from the
        ''' designer, serialization and IntelliSense because typing-driven search is handled by the
        ''' private AutoComplete method.
        ''' </summary>
        <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows Property AutoCompleteSource() As AutoCompleteSource
            Get
                Return MyBase.AutoCompleteSource
            End Get
            Set(ByVal value As AutoCompleteSource)
                MyBase.AutoCompleteSource = value
            End Set
        End Property

        <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows Property AutoCompleteCustomSource() As System.Windows.Forms.AutoCompleteStringCollection
            Get
                Return MyBase.AutoCompleteCustomSource
            End Get
            Set(ByVal value As System.Windows.Forms.AutoCompleteStringCollection)
                MyBase.AutoCompleteCustomSource = value
            End Set
        End Property

        <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        EditorBrowsable(EditorBrowsableState.Never)> _
        Public Shadows Property AutoCompleteMode() As AutoCompleteMode
            Get
                Return MyBase.AutoCompleteMode
            End Get
            Set(ByVal value As AutoCompleteMode)
                MyBase.AutoCompleteMode = value
            End Set
        End Property

#End Region

#Region "Status Bar Text"

        ''' <summary>
        ''' Chooses what StatusBarTxt builds for the selected item. Fields joins the columns listed
        ''' in StatusFields, and None leaves the text empty.
        ''' </summary>
        Public Enum eCboStatusBarText
            None
            Text
            Value
            Fields
            TextValue
            ValueText
        End Enum

        Private StatusBarShow_v As eCboStatusBarText = eCboStatusBarText.Text
        <DefaultValue(GetType(eCboStatusBarText), "Text"), _
        Description("Which entry will be shown at StatusBar at the time of item selection.")> _
        Public Property StatusBarShow() As eCboStatusBarText
            Get
                Return StatusBarShow_v
            End Get
            Set(ByVal value As eCboStatusBarText)
                StatusBarShow_v = value
            End Set
        End Property

        Private StatusFields_v As String = ""
        <DefaultValue(""), _
        Description("Comma separated list of fields to be used for StatusBar description.")> _
        Public Property StatusFields() As String
            Get
                Return StatusFields_v
            End Get
            Set(ByVal value As String)
                StatusFields_v = value
            End Set
        End Property

        Private StatusSeparator_v As String = " | "
        <DefaultValue(" | ")> _
        Public Property StatusSeparator() As String
            Get
                Return StatusSeparator_v
            End Get
            Set(ByVal value As String)
                StatusSeparator_v = value
            End Set
        End Property

        ''' <summary>
        ''' Works only while the control has focus; without focus it just clears the status label.
        ''' With value 7 and text "Apple", TextValue gives "Apple [7]" and ValueText gives "[7]
        ''' Apple". When no item is selected, S stays empty, so the label or status bar is cleared.
        ''' </summary>
        Private Sub StatusBarTxt()
            If Not Focused Then
                If StatusLabel IsNot Nothing Then wLabel.Text = ""
                Exit Sub
            End If
            Dim S As String = ""
            If SelectedIndex > -1 Then
                Select Case StatusBarShow
                    Case eCboStatusBarText.Text
                        S = Text.ToString.Trim
                    Case eCboStatusBarText.Value
                        If Me.SelectedValue IsNot Nothing Then S = Me.SelectedValue.ToString.Trim
                    Case eCboStatusBarText.Fields
                        S = GetFieldValues()
                    Case eCboStatusBarText.TextValue
                        S = Text.ToString.Trim
                        If Me.SelectedValue IsNot Nothing Then
                            S &= " [" & Me.SelectedValue.ToString.Trim & "]"
                        End If
                    Case eCboStatusBarText.ValueText
                        If Me.SelectedValue IsNot Nothing Then
                            S &= "[" & Me.SelectedValue.ToString.Trim & "] "
                        End If
                        S &= Text.ToString.Trim
                End Select
            End If
            If StatusLabel IsNot Nothing Then
                ' When StatusLabelIntact is set, the label sits directly above the box. A control
                ' at (10, 50) with a 15-pixel-high label puts the label at (10, 35), in the
                ' parent's coordinates.
                Dim pnt As Point = Me.Location
                pnt.Y -= wLabel.Height

                With wLabel
                    ' The label takes on the normal colour set only when its back colour differs,
                    ' so repeated selections do not restyle it. UseMnemonic is turned off so an
                    ' "&" in item text is shown as typed.
                    If .BackColor <> ColorsNormal.BackColor Then
                        .BackColor = ColorsNormal.BackColor
                        .ForeColor = ColorsNormal.ForeColor
                        .UseMnemonic = False
                    End If
                    If StatusLabelIntact Then
                        If .Location <> pnt Then .Location = pnt
                    End If
                    .Visible = True
                    .Text = S
                End With
            Else
                ' Without a StatusLabel, the text goes to the application-wide HisabStatusBar.
                SystemData.HisabStatusBar.SetMsgText(S, False)
            End If
        End Sub

        ''' <summary>
        ''' Reads the comma-separated columns from the bound data and joins them with
        ''' StatusSeparator. With StatusFields "Code, Name" and the default separator, the result is
        ''' "C01 | Alpha". Each name is trimmed before lookup, and it returns an empty string when
        ''' nothing is selected, no fields are listed, or there is no DataSource.
        ''' </summary>
        Private Function GetFieldValues() As String
            Dim s As String = ""
            If SelectedIndex < 0 Then Return s
            If StatusFields.Trim.Length <= 0 Then Return s
            If DataSource Is Nothing Then Return s
            ' The kind of DataSource is found by checking its type name for a substring, so
            ' subclasses and wrappers whose names contain "BindingSource" or "DataTable" also
            ' match.
            If DataSource.GetType.ToString.Contains("BindingSource") Then
                Dim oBS As BindingSource
                Dim sArray() As String
                Dim i, ii As Integer

                ' A BindingSource is read at its Current position and not at SelectedIndex, so the
                ' two have to stay in step for the text to describe the selected item.
                oBS = DataSource
                sArray = StatusFields.Split(",")
                ii = UBound(sArray)
                For i = 0 To ii
                    s &= IIf(s.Length > 0, StatusSeparator, "") & oBS.Current.Item(sArray(i).ToString.Trim).ToString.Trim
                Next
            ElseIf DataSource.GetType.ToString.Contains("DataTable") Then
                Dim oDT As DataTable
                Dim oRow As DataRow
                Dim oC As DataColumn
                Dim sArray() As String
                Dim i, ii As Integer
                oDT = DataSource
                ' A DataTable is read by SelectedIndex, which assumes the list order matches the
                ' table's row order.
                oRow = oDT.Rows(SelectedIndex)
                oC = oDT.Columns(StatusFields)
                sArray = StatusFields.Split(",")
                ii = UBound(sArray)
                For i = 0 To ii
                    oC = oDT.Columns(sArray(i).ToString.Trim)
                    s &= IIf(s.Length > 0, StatusSeparator, "") & oRow.Item(oC).ToString.Trim
                Next
            End If
            Return s
        End Function

        Private wLabel As Label = Nothing
        <Description("At the time of item selection, entry will be shown in this Label. If Label remains empty, the Soldalix Status Bar will be used."), _
        DefaultValue(GetType(Label), "Nothing")> _
        Public Property StatusLabel() As Label
            Get
                Return wLabel
            End Get
            Set(ByVal value As Label)
                ' The label belongs to the form, but this control changes its text, visibility,
                ' colours and position, and disposes it in Dispose.
                wLabel = value
                TypeDescriptor.Refresh(Me)
            End Set
        End Property

        Private StatusLabelIntact_v As Boolean = True
        <Description("True - The StatusLabel will be shown just above this CboBox."), _
        DefaultValue(True)> _
        Public Property StatusLabelIntact() As Boolean
            Get
                Return StatusLabelIntact_v
            End Get
            Set(ByVal value As Boolean)
                StatusLabelIntact_v = value
            End Set
        End Property

#End Region

#Region "BackSpace"

        ''' <summary>
        ''' RemoveAll makes Backspace in DropDownList style clear the selection (see OnKeyDown).
        ''' RemoveLeftOne leaves Backspace to AutoComplete, which drops one character from the
        ''' search text.
        ''' </summary>
        Public Enum eCboBackspace
            RemoveLeftOne
            RemoveAll
        End Enum

        Private BackSpace_v As eCboBackspace = eCboBackspace.RemoveLeftOne

        <Description("RemoveAll - Empty all text by pressing BACK Space."), _
        DefaultValue(GetType(eCboBackspace), "RemoveLeftOne")> _
        Public Property BackSpace() As eCboBackspace
            Get
                Return BackSpace_v
            End Get
            Set(ByVal value As eCboBackspace)
                BackSpace_v = value
            End Set
        End Property

#End Region

#Region "Type Mode"

#Region "Keep Mouse Below Me"

        ''' <summary>
        ''' When set, a successful AutoComplete match moves the mouse pointer to 5 pixels inside the
        ''' left edge and 5 pixels below the bottom of the control, so it sits over the opened list.
        ''' </summary>
        Private KeepMouseBelowMe_v As Boolean = False
        <Description("True - Place mouse automatically just below edit region."), _
        DefaultValue(False)> _
        Public Property KeepMouseBelowMe() As Boolean
            Get
                Return KeepMouseBelowMe_v
            End Get
            Set(ByVal value As Boolean)
                KeepMouseBelowMe_v = value
            End Set
        End Property

#End Region

#Region "Typing Drop List"

        Private TypingTimeDropList_v As Boolean = True
        <Description("True - Automatically drop the list when the user trys to type."), _
        DefaultValue(True)> _
        Public Property TypingTimeDropList() As Boolean
            Get
                Return TypingTimeDropList_v
            End Get
            Set(ByVal value As Boolean)
                TypingTimeDropList_v = value
            End Set
        End Property

#End Region

        Private PressedKey As Boolean = False
        ''' <summary>
        ''' Read-only boxes pass every key straight to the base. In DropDownList style, any key
        ''' except Enter (13) and Backspace (8) opens the list when TypingTimeDropList is set, and
        ''' then AutoComplete takes over. In DropDown style, Backspace over a fully selected text
        ''' clears the selection, and Enter is marked handled so it is not passed on as a character.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            If [ReadOnly] Then
                MyBase.OnKeyPress(e)
                Exit Sub
            End If
            Select Case DropDownStyle
                Case eCustomDropDownStyle.DropDownList
                    If DroppedDown = False Then
                        If Asc(e.KeyChar) <> 13 Then
                            If TypingTimeDropList Then
                                If Asc(e.KeyChar) <> 8 Then DroppedDown = True
                            End If
                        End If
                    End If
                    ' AutoComplete always marks the key handled, so in DropDownList style the base
                    ' ComboBox never adds the typed character itself.
                    AutoComplete(e)
                Case eCustomDropDownStyle.DropDown
                    PressedKey = True
                    If Asc(e.KeyChar) = 8 Then
                        If SelectedText = Text Then SelectedIndex = -1
                    End If

                    If Asc(e.KeyChar) = 13 Then
                        e.Handled = True
                    End If
            End Select
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>
        ''' Builds the search prefix from the text in front of the caret plus the new key, then
        ''' selects the first item found by FindString. After "a" matched "Apple", SelectionStart is
        ''' 1 and all 5 characters are selected; typing "p" searches "ap", finds "Apple" again and
        ''' moves SelectionStart to 2. A key that matches nothing is simply dropped.
        ''' </summary>
        Private Sub AutoComplete(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            Dim sChar As String = ""

            If Asc(e.KeyChar) = 8 Then
                ' Backspace at position 0 or 1 clears the text and closes the list. Otherwise it
                ' removes one character: the last one when nothing is selected, or the one before
                ' the caret when text is selected, so SelectionStart 3 on "Apple" searches "Ap".
                If SelectionStart <= 1 Then
                    Text = ""
                    If DroppedDown Then DroppedDown = False
                    Exit Sub
                ElseIf SelectionLength = 0 Then
                    sChar = Text.Substring(0, Text.Length - 1)
                Else
                    sChar = Text.Substring(0, SelectionStart - 1)
                End If
            Else
                If SelectionLength = 0 Then
                    sChar = Text & e.KeyChar
                Else
                    sChar = Text.Substring(0, SelectionStart) & e.KeyChar
                End If
            End If
            Dim i As Integer = -1
            i = FindString(sChar)
            If i <> -1 Then
                ' The selected text is emptied before changing SelectedIndex. The part after the
                ' typed prefix is then selected, so the next key replaces the auto-filled tail.
                SelectedText = ""
                SelectedIndex = i
                SelectionStart = sChar.Length
                SelectionLength = Text.Length
                If KeepMouseBelowMe Then System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(5, Me.Height + 5))
                e.Handled = True
            Else
                e.Handled = True
            End If
        End Sub

        Private NextKey_v As eNextByTab = eNextByTab.Auto
        <Description("Controls the NextKeySupport."), _
        DefaultValue(GetType(eNextByTab), "Auto")> _
        Public Property NextKey() As eNextByTab
            Get
                Return NextKey_v
            End Get
            Set(ByVal value As eNextByTab)
                NextKey_v = value
            End Set
        End Property

        ''' <summary>
        ''' The key rules below apply only when the box is not read-only. In DropDownList style,
        ''' Delete clears the selection only if the whole text is selected and is swallowed
        ''' otherwise. Backspace clears the selection only in RemoveAll mode. Escape with the list
        ''' open sends F4, which toggles a Windows combo box list.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            If Not [ReadOnly] Then
                Select Case DropDownStyle
                    Case eCustomDropDownStyle.DropDownList
                        Select Case e.KeyCode
                            Case Keys.Delete
                                If Text <> SelectedText Then
                                    e.Handled = True
                                Else
                                    SelectedIndex = -1
                                End If
                            Case Keys.Back
                                If BackSpace = eCboBackspace.RemoveAll Then
                                    SelectedIndex = -1
                                End If
                            Case Keys.Escape
                                If DroppedDown Then System.Windows.Forms.SendKeys.Send("{F4}")
                        End Select
                    Case eCustomDropDownStyle.DropDown
                        Select Case e.KeyCode
                            Case Keys.Delete
                                If Text = SelectedText Then SelectedIndex = -1
                        End Select
                End Select
                ' Enter always sends one Tab. With an item selected, NextKey decides on a second
                ' Tab: Double always sends it, Single never does, and Auto sends it only when the
                ' next control in tab order has an empty Name. An empty or unselected box gets
                ' just the single Tab.
                If NextKeySupport Then
                    If IsEmptyList Then
                        If e.KeyCode = Keys.Enter Then System.Windows.Forms.SendKeys.Send(vbTab)
                    ElseIf IsEmpty = True Then
                        If e.KeyCode = Keys.Enter Then System.Windows.Forms.SendKeys.Send(vbTab)
                    Else
                        If e.KeyCode = Keys.Enter AndAlso SelectedIndex <> -1 Then
                            System.Windows.Forms.SendKeys.Send(vbTab)
                            Select Case NextKey
                                Case eNextByTab.Auto
                                    If Parent IsNot Nothing Then
                                        Dim nextCtl As Control = Parent.GetNextControl(Me, True)
                                        If nextCtl IsNot Nothing AndAlso nextCtl.Name.ToString.Length <= 0 Then System.Windows.Forms.SendKeys.Send(vbTab)
                                    End If
                                Case eNextByTab.Double
                                    System.Windows.Forms.SendKeys.Send(vbTab)
                                Case eNextByTab.Single
                            End Select
                        End If
                    End If
                End If
            End If ' Not ReadOnly

            If [ReadOnly] Then
                ' In read-only mode, Up, PageUp and PageDown are swallowed, and so is Down unless
                ' Alt is held, so these keys cannot change the selection. Alt+Down still reaches
                ' the base and opens the list.
                If Not (e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Prior AndAlso e.KeyCode <> Keys.Next) OrElse (e.KeyCode = Keys.Down And (Control.ModifierKeys And Keys.Alt) <> Keys.Alt) Then
                    e.Handled = True
                End If
            End If
            MyBase.OnKeyDown(e)
        End Sub

#End Region

#Region "Leave Event"

        ''' <summary>
        ''' When focus leaves, the control finds the item whose text exactly matches what is shown
        ''' and selects it, or clears the selection when there is none. This keeps a typed or partly
        ''' auto-filled text from standing without a matching SelectedIndex.
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            ' Mono's ComboBox gives no accessible value; its text stands for it there.
            Dim OldText As String = If(String.IsNullOrEmpty(Me.AccessibilityObject.Value), Text, Me.AccessibilityObject.Value)
            Dim InsertionPosition As Long, lCurrentText As String
            ' This local variable hides the SelectedIndex property within this method, so the
            ' property is reached below through Me.
            Dim SelectedIndex As Integer

            ' Removes the first "&" before comparing; for "A&B", InStr gives 2, and Left plus
            ' Right produce "AB". If the result equals the accessible value, ignoring case, the
            ' raw Text is searched instead.
            InsertionPosition = InStr(Text, "&")
            If InsertionPosition > 0 Then
                lCurrentText = Microsoft.VisualBasic.Strings.Left(Text, InsertionPosition - 1) & Microsoft.VisualBasic.Strings.Right(Text, Len(Text) - InsertionPosition)
            Else
                lCurrentText = Text
            End If

            If UCase$(lCurrentText) = UCase$(Me.AccessibilityObject.Value) Then
                OldText = Text
            End If


            SelectedIndex = FindStringExact(OldText)
            Me.SelectedIndex = SelectedIndex
            ' With no exact match, SelectedItem is also cleared, and setting index -1 through the
            ' shadowed property puts the hint back.
            If SelectedIndex = -1 Then Me.SelectedItem = Nothing


            MyBase.OnLeave(e)

            ' The status label is only shown while this control has focus; GotFocus shows it
            ' again.
            If StatusLabel IsNot Nothing Then wLabel.Visible = False
        End Sub

#End Region

#Region "Paint Events"

        Private customBorderColor As Color = Color.Empty

        ''' <summary>
        ''' Draws only in FlatXP style. An inner rectangle in the back colour first covers the
        ''' native 3D edge. The outer border goes around the whole client area, and a second
        ''' rectangle that ends before the button area draws the line between the edit part and the
        ''' arrow box. A disabled control always uses the disabled border colour.
        ''' </summary>
        Private Sub DrawBorder(ByVal g As Graphics, ByVal DrawColor As Color)
            If Not (BorderStyle = TipiBordi.FlatXP) Then Exit Sub

            Using bp As New Pen(BackColor, 1)
                g.DrawRectangle(bp, Me.ClientRectangle.Left + 1, Me.ClientRectangle.Top + 1, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 3)
            End Using

            If Not Enabled Then DrawColor = ColorsDisabled.Border
            Using p As New Pen(DrawColor, 1)

                g.DrawRectangle(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)

                g.DrawRectangle(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Width - SystemInformation.VerticalScrollBarWidth - 3, Me.ClientRectangle.Height - 1)
            End Using
        End Sub

        ''' <summary>
        ''' Draws the focused or hovered arrow box. With Delete=True it only fills the box with the
        ''' back colour. When the list is open, it paints on a new Graphics of its own with the
        ''' focused arrow-box colour and a border, then returns without setting Highlighted.
        ''' </summary>
        Private Sub DrawHighlightedArrow(ByRef g As Graphics, ByVal Delete As Boolean)
            If Not (BorderStyle = TipiBordi.FlatXP) Then Exit Sub

            Dim boxLeft As Integer, boxTop As Integer
            Dim boxWidth As Integer, boxHeight As Integer

            ArrowBoxPosition(boxLeft, boxTop, boxWidth, boxHeight)

            If Enabled Then
                ' Gap is the width of the native button minus the width of the custom arrow box.
                ' If the scroll bar width is 17, it is 5, so fills start 5 pixels left of boxLeft
                ' to cover the whole native button.
                Dim Gap As Integer = SystemInformation.VerticalScrollBarWidth - boxWidth
                If Gap < 0 Then Gap = 1
                Dim brusher As Brush = New SolidBrush(ColorsFocused.Border)

            End If
            If Not Delete = True Then
                If DroppedDown Then
                    Dim g2 As Graphics = CreateGraphics()
                    Dim brusher2 As New SolidBrush(ColorsFocused.ArrowBox)
                    Dim Gap As Integer = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth - boxWidth
                    g2.FillRectangle(brusher2, New Rectangle(boxLeft - Gap, boxTop - 1, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth + 1, boxHeight + 2))
                    Dim p As New Pen(ColorsFocused.Border)
                    g2.DrawRectangle(p, boxLeft - Gap - 1, boxTop - 2, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth + 2, boxHeight + 4)
                    DrawArrow(g2, False)
                    p.Dispose()
                    g2.Dispose()
                    Exit Sub
                End If
                If Enabled Then
                    Dim brusher3 As New SolidBrush(ColorsFocused.BackColor)
                    Dim Gap As Integer = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth - boxWidth
                    Dim rect As New Rectangle(boxLeft - Gap, boxTop - 1, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth + 1, boxHeight + 2)
                    g.FillRectangle(brusher3, rect)
                    Dim CBC As Color = customBorderColor
                    If CBC.Equals(Color.Empty) Then CBC = BackColor
                End If
            Else
                Dim brusher3 As New SolidBrush(BackColor)
                g.FillRectangle(brusher3, boxLeft - 1, boxTop - 1, boxWidth + 2, boxHeight + 2)
            End If
            ' Highlighted is set here even when the control is disabled and no arrow was drawn.
            If Enabled Then DrawArrow(g, False)
            Highlighted = True
        End Sub

        ''' <summary>
        ''' Only read by DrawArrow, where True widens the arrow by one pixel on each side. It is
        ''' never set in this file.
        ''' </summary>
        Private bUsingLargeFont As Boolean = False   'When it's False, the arrow has normal width

        ''' <summary>
        ''' Draws a three-point downward arrow in the middle of the arrow box. For a 121×21 client
        ''' area, the box is at 107,2 with size 12×17, which gives points of about (108,10),
        ''' (116,10) and (112,14), an arrow 8 pixels wide. Half-pixel values are rounded when they
        ''' become Point coordinates.
        ''' </summary>
        Private Sub DrawArrow(ByVal g As Graphics, ByVal Disable As Boolean)
            If Not (BorderStyle = TipiBordi.FlatXP) Then Exit Sub

            Dim boxLeft As Integer, boxTop As Integer
            Dim boxWidth As Integer, boxHeight As Integer

            ArrowBoxPosition(boxLeft, boxTop, boxWidth, boxHeight)

            Dim val As Integer = 1
            If bUsingLargeFont Then val = 2
            Dim arrowPoint(2) As Point
            arrowPoint(0) = New Point(boxLeft + boxWidth / 2 - 2 - val - 2, boxTop + boxHeight / 2 - 1)
            arrowPoint(1) = New Point(boxLeft + boxWidth / 2 + 3 + val - 1, boxTop + boxHeight / 2 - 1)
            arrowPoint(2) = New Point(boxLeft + boxWidth / 2 - 1, boxTop + boxHeight / 2 - 1 + 3 + val)
            If Disable Then
                Dim b As Brush = New SolidBrush(ColorsDisabled.Arrow)
                g.FillPolygon(b, arrowPoint)
            Else
                Dim b As Brush = New SolidBrush(ColorsNormal.Arrow)
                g.FillPolygon(b, arrowPoint)
            End If
        End Sub

        Private arrowWidth As Integer = 12

        ''' <summary>
        ''' Computes the arrow box from the client rectangle: a box arrowWidth wide, 2 pixels in
        ''' from the right, top and bottom. The values come back through the ByRef parameters.
        ''' </summary>
        Private Sub ArrowBoxPosition(ByRef boxLeft As Integer, ByRef boxTop As Integer, ByRef boxWidth As Integer, ByRef boxHeight As Integer)
            Dim rect As Rectangle = Me.ClientRectangle
            boxWidth = arrowWidth
            boxLeft = rect.Right - boxWidth - 2
            boxTop = rect.Top + 2
            boxHeight = rect.Height - 4
        End Sub

        ''' <summary>
        ''' Draws the normal, not highlighted, arrow box. Enabled: fills the native button area,
        ''' draws its top and bottom border lines, and draws the arrow in the normal colours.
        ''' Disabled: uses the disabled colours and a wider fill, so no native button edge shows.
        ''' Clearing Highlighted afterwards lets the next message 512 draw the highlight again.
        ''' </summary>
        Private Sub DrawNormalArrow(ByRef g As Graphics, ByVal disable As Boolean)
            If Not (BorderStyle = TipiBordi.FlatXP) Then Exit Sub

            Dim boxLeft As Integer, boxTop As Integer
            Dim boxWidth As Integer, boxHeight As Integer

            ArrowBoxPosition(boxLeft, boxTop, boxWidth, boxHeight)
            Dim brusher As Brush

            If Enabled Then
                brusher = New SolidBrush(ColorsNormal.ArrowBox)
            Else
                brusher = New SolidBrush(ColorsDisabled.ArrowBox)
            End If
            Dim Gap As Integer = SystemInformation.VerticalScrollBarWidth - boxWidth
            If Enabled Then
                Dim brusher2 As New SolidBrush(ColorsNormal.ArrowBox)
                g.FillRectangle(brusher2, New Rectangle(boxLeft - Gap, boxTop - 2, SystemInformation.VerticalScrollBarWidth, boxHeight + 4))
            End If

            If Enabled Then
                Dim p As New Pen(ColorsNormal.Border)
                g.DrawLine(p, New Point(Me.ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, Me.ClientRectangle.Top), New Point(Me.ClientRectangle.Right, Me.ClientRectangle.Top))
                g.DrawLine(p, New Point(Me.ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, Me.ClientRectangle.Bottom - 1), New Point(Me.ClientRectangle.Right, Me.ClientRectangle.Bottom - 1))
                p.Dispose()
                ' WndProc always passes disable=True, which takes the wider fill; only the False
                ' path calls DrawHighlightedArrow in its clearing mode first.
                If Not (disable) Then
                    DrawHighlightedArrow(g, True)
                    g.FillRectangle(brusher, boxLeft, boxTop - 1, boxWidth + 1, boxHeight + 2)
                Else
                    g.FillRectangle(brusher, boxLeft - 4, boxTop - 1, boxWidth + 5, boxHeight + 2)
                End If
                DrawArrow(g, False)
            Else
                Dim p As New Pen(ColorsDisabled.Border)
                g.DrawLine(p, New Point(Me.ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, Me.ClientRectangle.Top), New Point(Me.ClientRectangle.Right, Me.ClientRectangle.Top))
                g.DrawLine(p, New Point(Me.ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, Me.ClientRectangle.Bottom - 1), New Point(Me.ClientRectangle.Right, Me.ClientRectangle.Bottom - 1))
                p.Dispose()
                g.FillRectangle(brusher, boxLeft - 5, boxTop - 1, boxWidth + 6, boxHeight + 2)
                DrawArrow(g, True)
            End If
            Highlighted = False
        End Sub

        ''' <summary>
        ''' Except for the read-only case, every message goes to the base first, and the custom
        ''' border and arrow are then painted over whatever the base drew. For this reason, each
        ''' drawing method here creates and disposes its own Graphics from the window handle.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            ' When the list is open on a read-only box, message 273 closes the list with
            ' CB_SHOWDROPDOWN and is not passed to the base ComboBox.
            If _ReadOnly AndAlso _DroppedDown Then
                If m.Msg = 273 Then
                    _DroppedDown = False
                    SafeNativeMethods.SendMessage(Me.Handle, CB_SHOWDROPDOWN, CType(Convert.ToInt32(False), IntPtr), IntPtr.Zero)
                    Exit Sub
                End If
            End If
            MyBase.WndProc(m)
            If BorderStyle = TipiBordi.FlatXP Then
                Select Case m.Msg
                    ' After messages 15 and 307, the look is chosen again from where the mouse is
                    ' and whether the control has focus: highlighted if
                    ' HighlightBorderOnMouseEvents is on and the pointer is over the control or it
                    ' is focused, normal otherwise.
                    Case 15, 307
                        Dim bOver As Boolean
                        Dim pnt As Point = Control.MousePosition
                        pnt = Me.PointToClient(pnt)
                        bOver = Me.ClientRectangle.Contains(pnt)
                        If HighlightBorderOnMouseEvents AndAlso (bOver OrElse Focused) Then
                            Dim gFocus As Graphics = Graphics.FromHwnd(Me.Handle)
                            DrawBorder(gFocus, ColorsFocused.Border)
                            DrawHighlightedArrow(gFocus, False)
                            gFocus.Dispose()
                        Else
                            Dim gNormal As Graphics = Graphics.FromHwnd(Me.Handle)
                            DrawBorder(gNormal, ColorsNormal.Border)
                            DrawNormalArrow(gNormal, True)
                            gNormal.Dispose()
                        End If
                    ' Message 675 returns to the normal look only when the control is unfocused,
                    ' the last border colour was the focused one, and the pointer is really
                    ' outside the client area.
                    Case 675
                        If Focused Then Exit Sub
                        If currentColor.Equals(ColorsFocused.Border) Then
                            Dim bInside As Boolean
                            Dim pntLeave As Point = Control.MousePosition
                            pntLeave = Me.PointToClient(pntLeave)
                            bInside = Me.ClientRectangle.Contains(pntLeave)
                            If Not bInside Then
                                Dim gLeave As Graphics = Graphics.FromHwnd(Me.Handle)
                                DrawBorder(gLeave, ColorsNormal.Border)
                                DrawNormalArrow(gLeave, True)
                                gLeave.Dispose()
                            End If
                        End If
                    ' Message 512 draws the highlight only when it is not already on screen, using
                    ' the Highlighted flag, and records the focused border as currentColor so
                    ' message 675 can undo it.
                    Case 512
                        If HighlightBorderOnMouseEvents AndAlso Not Highlighted Then
                            currentColor = ColorsFocused.Border
                            Dim gMove As Graphics = Graphics.FromHwnd(Me.Handle)
                            DrawBorder(gMove, currentColor)
                            DrawHighlightedArrow(gMove, False)
                            gMove.Dispose()
                        End If
                    ' Message 70 fills and outlines an area worked out from Left, Top and Height,
                    ' draws the arrow, and then invalidates so a full repaint follows.
                    Case 70
                        If BorderStyle = TipiBordi.FlatXP Then
                            If HighlightBorderOnMouseEvents Then
                                Dim gPos As Graphics = Graphics.FromHwnd(Me.Handle)
                                Dim brusher As Brush = New SolidBrush(ColorsFocused.BackColor)
                                Dim Gap As Integer = SystemInformation.VerticalScrollBarWidth - arrowWidth
                                gPos.FillRectangle(brusher, New Rectangle(Me.Left - Gap, Me.Top - 1, SystemInformation.VerticalScrollBarWidth + 1, Me.Height + 2))
                                Dim p As New Pen(ColorsFocused.Border)
                                gPos.DrawRectangle(p, Me.Left - Gap - 1, Me.Top - 2, SystemInformation.VerticalScrollBarWidth + 2, Me.Height + 4)
                                DrawArrow(gPos, False)
                                gPos.Dispose()
                                Me.Invalidate()
                            End If
                        End If
                End Select
            End If
        End Sub

#End Region

#Region "CLS_IsShownHint"

        ''' <summary>
        ''' True - Shown the Hint Text.
        ''' </summary>
        <Description("True - Shown the Hint Text.")> _
        Public ReadOnly Property IsShownHint() As Boolean
            Get
                ' Compares strings only, so an item whose text equals HintText also reads as the
                ' hint being shown.
                Return Text = HintText
            End Get
        End Property

#End Region

#Region "ReadOnly"

        <Browsable(True), DefaultValue(False)> _
        Public Property [ReadOnly]() As Boolean
            Get
                Return _ReadOnly
            End Get
            Set(ByVal e As Boolean)
                ' Outside the designer, turning read-only on saves the base style and switches to
                ' DropDown, because the EM_SETREADONLY message below goes to the edit child window
                ' found with GW_CHILD. Turning it off restores the saved style.
                If Me.DesignMode = False Then
                    If e Then
                        If _ReadOnly <> e Then
                            ' The style is saved only on a real change from False to True, so
                            ' setting True twice does not overwrite the saved style with DropDown.
                            _oldDropDownStyle = MyBase.DropDownStyle
                            MyBase.DropDownStyle = ComboBoxStyle.DropDown
                        End If
                    Else
                        MyBase.DropDownStyle = _oldDropDownStyle
                    End If
                End If
                _ReadOnly = e
                ' A read-only box is taken out of the tab order and any text selection is dropped.
                Me.TabStop = Not e
                SelectionLength = 0

                SafeNativeMethods.SendMessage(SafeNativeMethods.GetWindow(MyBase.Handle, GW_CHILD), EM_SETREADONLY, CType(e, IntPtr), IntPtr.Zero)
                SafeNativeMethods.SendMessage(SafeNativeMethods.GetWindow(MyBase.Handle, GW_CHILD), EM_EMPTYUNDOBUFFER, CType(e, IntPtr), IntPtr.Zero)
                ' Clears the list-open flag that WndProc checks, so a list opened before the
                ' switch cannot trigger the read-only message handling.
                _DroppedDown = False
                Me.Refresh()
            End Set
        End Property

        Private _DroppedDown As Boolean
        Private _SelectedIndex As Integer = -1

        ''' <summary>
        ''' Keeps its own copy of the index. The getter returns this copy, and
        ''' OnSelectedIndexChanged updates it from the base, so code inside the class sees the index
        ''' that was last committed.
        ''' </summary>
        Public Shadows Property SelectedIndex() As Integer
            Get
                Return _SelectedIndex
            End Get
            Set(ByVal value As Integer)
                _SelectedIndex = value
                MyBase.SelectedIndex = value
                ' Clearing the selection also puts the hint back through SetHintText.
                If value = -1 Then
                    _SelectedIndex = value
                    MyBase.SelectedIndex = value
                    SetHintText(True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the base style that was active before ReadOnly forced DropDown, and is restored
        ''' when ReadOnly is turned off.
        ''' </summary>
        Private _oldDropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDown
        Const EM_SETREADONLY = &HCF
        Const EM_EMPTYUNDOBUFFER = &HCD
        Const CB_SHOWDROPDOWN = &H14F
        Const GW_CHILD As Integer = &H5
        Private _ReadOnly As Boolean

#End Region

#Region "OnSelectedIndexChanged"

        ''' <summary>
        ''' This is new event for the ComboBox control to capture.
        ''' </summary>
        ''' <param name="e">EventArgs Empty object</param>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
            ' The cached index is updated before the base raises SelectedIndexChanged, so handlers
            ' that read the shadowed SelectedIndex already see the new value.
            _SelectedIndex = MyBase.SelectedIndex
            MyBase.OnSelectedIndexChanged(e)
            ' While hidden, the value is written to the binding source right away instead of
            ' waiting for OnValidating.
            If Not Visible Then DoCopyTextToBS()
            ' The hint is re-applied only when no AemRef is set.
            If AEM.AemRef Is Nothing Then SetHintText(True)
            StatusBarTxt()
            SetTooltip()
        End Sub

#End Region

#Region "ShowToolTips"

        Private ShowToolTips_v As Boolean = True
        <Description("True - Shows trimmed Text in ToolTip."), _
        DefaultValue(True)> _
        Public Property ShowToolTips() As Boolean
            Get
                Return ShowToolTips_v
            End Get
            Set(ByVal value As Boolean)
                ShowToolTips_v = value
            End Set
        End Property

        Private ShowToolTipAdjust_v As Integer = 0
        <Description("Adjust the vertical location of ToolTip."), _
        DefaultValue(0)> _
        Public Property ShowToolTipAdjust() As Integer
            Get
                Return ShowToolTipAdjust_v
            End Get
            Set(ByVal value As Integer)
                ShowToolTipAdjust_v = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the trimmed text in a tooltip above the control. With a text height of 15 pixels
        ''' and ShowToolTipAdjust 0, it sits at Y = DisplayRectangle.Y - 15, one line above the edit
        ''' area. Empty text shows an empty tooltip instead. Nothing happens unless tooltips are on
        ''' and the control is visible and focused.
        ''' </summary>
        Private Sub SetTooltip()
            If Not ShowToolTips OrElse Not Me.Visible OrElse Not Focused Then Exit Sub
            Dim biz As ToolTip = tt
            If Text.Length <= 0 Then biz.Show("", Me) : Exit Sub
            If Not biz.ShowAlways Then biz.ShowAlways = True
            Dim tH As Integer = 0
            Using g As Graphics = Me.CreateGraphics
                tH = CInt(Math.Truncate(g.MeasureString(Text, Me.Font).Height))
            End Using
            biz.Show(Text.TrimEnd, Me, Me.DisplayRectangle.X, Me.DisplayRectangle.Y - tH + ShowToolTipAdjust)
        End Sub

        ''' <summary>
        ''' Undoes SetTooltip: clears ShowAlways and the Tag, hides the tip for this control, and
        ''' removes all tips registered on the shared ToolTip.
        ''' </summary>
        Friend Sub RemoveTooltip()
            With tt
                .Tag = Nothing

                If .ShowAlways Then .ShowAlways = False

                .Hide(Me)
                .RemoveAll()
            End With
        End Sub

#End Region

#Region "OnDropDown"

        ''' <summary>
        ''' On Windows 7 or later, IntegralHeight is switched off before the list opens, and any
        ''' exception from that change is ignored.
        ''' </summary>
        Protected Overrides Sub OnDropDown(ByVal e As System.EventArgs)
            If oLIB.Systems.IsWin7OrLater Then
                If Me.IntegralHeight Then
                    Try : Me.IntegralHeight = False : Catch ex As Exception : End Try
                End If
            End If
            ' Records that the list is open so that WndProc can catch message 273 while the box is
            ' read-only.
            _DroppedDown = True
            MyBase.OnDropDown(e)
        End Sub

#End Region

#Region "OnSelectionChangeCommitted"

        Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As System.EventArgs)
            ' A change is committed only when the box is not both read-only and enabled; a
            ' disabled read-only box still passes the event on.
            If Not (_ReadOnly And Enabled) Then
                MyBase.OnSelectionChangeCommitted(e)
            End If
        End Sub

#End Region

#Region "Control AEM"

        Private AEM_v As New AemPropertyManagerNosaveKey
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property AEM() As AemPropertyManagerNosaveKey Implements IAEMSupport.AEM
            Get
                Return AEM_v
            End Get
            Set(ByVal value As AemPropertyManagerNosaveKey)
                AEM_v = value
                Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Support: enabled in edit or add mode, disabled otherwise, with the hint following that
        ''' state. SupportInverse: the reverse, and no old value is recorded. AddOnlySupport:
        ''' enabled only in add mode. In the two supported modes, the selection is first recovered
        ''' from the text, then recorded as oldValue and oldText for RestoreOldValue.
        ''' </summary>
        Public Sub setMode(ByVal edtM As Boolean, ByVal addM As Boolean) Implements IAEMSupport.setMode
            Select Case AEM.Support
                Case eAEMSupport.Support
                    PutValidSelectedIndex()
                    Dim edit As Boolean = edtM
                    Dim addNew As Boolean = addM

                    Me.oldValue_v = Me.SelectedIndex
                    oldText_v = Me.Text

                    If edit = True Or addNew = True Then
                        Me.Enabled = True
                        ' Entering an edit session turns the required check back on after
                        ' RemoveErrFlag had turned it off.
                        If isRequired = &H1 Then
                            isRequired = &H0
                        End If
                    Else
                        Me.Enabled = False
                    End If
                    SetHintText(edit Or addNew)
                Case eAEMSupport.SupportInverse
                    Dim edit As Boolean = edtM
                    Dim addNew As Boolean = addM

                    If edit = True Or addNew = True Then
                        Me.Enabled = False
                    Else
                        Me.Enabled = True
                    End If
                Case eAEMSupport.AddOnlySupport
                    PutValidSelectedIndex()
                    Dim addNew As Boolean = addM

                    Me.oldValue_v = Me.SelectedIndex
                    oldText_v = Me.Text

                    If addNew = True Then
                        Me.Enabled = True
                        If isRequired = &H1 Then
                            isRequired = &H0
                        End If
                    Else
                        Me.Enabled = False
                    End If
                    SetHintText(addNew)
            End Select
        End Sub

#End Region

#Region "Custom High Lighter"

        ''' <summary>
        ''' Hidden from the property grid; CustomHighLighter is the setting used to switch between
        ''' owner drawing and normal drawing.
        ''' </summary>
        <Browsable(False)> _
        Public Overloads Property DrawMode() As System.Windows.Forms.DrawMode
            Get
                Return MyBase.DrawMode
            End Get
            Set(ByVal value As System.Windows.Forms.DrawMode)
                MyBase.DrawMode = value
            End Set
        End Property

        Private CustomHighLighter_v As Boolean = True
        <Description("True - For custom color Highlighter"), _
        DefaultValue(True)> _
        Public Overloads Property CustomHighLighter() As Boolean
            Get
                ' Even the getter re-applies DrawMode, so any read of the property brings the
                ' drawing mode back in line with the stored flag.
                Dim bR As Boolean = CustomHighLighter_v
                If bR Then
                    MyBase.DrawMode = DrawMode.OwnerDrawFixed
                Else
                    MyBase.DrawMode = DrawMode.Normal
                End If
                Return bR
            End Get
            Set(ByVal value As Boolean)
                CustomHighLighter_v = value
                If CustomHighLighter_v Then
                    MyBase.DrawMode = DrawMode.OwnerDrawFixed
                Else
                    MyBase.DrawMode = DrawMode.Normal
                End If
            End Set
        End Property

        ''' <summary>
        ''' Draws each list item in the focused colours when it is selected, and in the normal
        ''' colours otherwise. Indexes outside the list are skipped, which includes -1 when nothing
        ''' is selected.
        ''' </summary>
        Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
            Dim backGBrush As Graphics
            backGBrush = e.Graphics
            Dim aRect As Rectangle
            aRect = e.Bounds

            If e.Index < 0 Then Return
            If e.Index >= Items.Count Then Return

            Dim mRect As Rectangle = aRect
            mRect.Width = mRect.Left + 100
            Using fillBrush As New SolidBrush(ForeColor)
                backGBrush.FillRectangle(fillBrush, mRect)
            End Using


            Dim StringFormat As New StringFormat
            StringFormat.Alignment = StringAlignment.Near
            Dim TextExists As Boolean = (Items.Count > 0 And DataSource Is Nothing)

            ' Only three exact state combinations count as selected: Selected alone, or Selected
            ' together with NoAccelerator, or with NoAccelerator and NoFocusRect. A Selected state
            ' carrying any other flag is drawn in the normal colours.
            If e.State = DrawItemState.Selected Or e.State = (DrawItemState.NoAccelerator Or DrawItemState.Selected) Or e.State = (DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect Or DrawItemState.Selected) Then
                Using backBrush As New SolidBrush(ColorsFocused.BackColor), textBrush As New SolidBrush(ColorsFocused.ForeColor)
                    e.Graphics.FillRectangle(backBrush, aRect)
                    e.Graphics.DrawString(GetItemText(Items(e.Index)), e.Font, textBrush, CType(mRect.X, Single), CType(mRect.Y, Single), StringFormat)
                End Using
                e.DrawFocusRectangle()
            Else
                Using backBrush As New SolidBrush(BackColor), textBrush As New SolidBrush(ForeColor)
                    e.Graphics.FillRectangle(backBrush, aRect)
                    e.Graphics.DrawString(GetItemText(Items(e.Index)), e.Font, textBrush, CType(mRect.X, Single), CType(mRect.Y, Single), StringFormat)
                End Using
                e.DrawFocusRectangle()
            End If
        End Sub

#End Region

#Region "AutoDropDown"

        ''' <summary>
        ''' OnValidating reads this: when a required selection is missing, the list is opened so the
        ''' user can pick an item at once.
        ''' </summary>
        Private AutoDropDown_v As Boolean = True
        <Description("True - Automatically shows the DropDown for empty selection."), _
        DefaultValue(True)> _
        Public Property AutoDropDown() As Boolean
            Get
                Return AutoDropDown_v
            End Get
            Set(ByVal value As Boolean)
                AutoDropDown_v = value
            End Set
        End Property

#End Region

#Region "Validating"

        Const C_FLDVALREQUIRED As String = "Item selection is required!"
        ''' <summary>
        ''' 0 means the required check runs; 1, set by RemoveErrFlag, skips it until setMode sets it
        ''' back to 0 when an edit or add session starts.
        ''' </summary>
        Private isRequired As Byte = 0
        Friend Sub RemoveErrFlag()
            isRequired = 1
        End Sub

        ''' <summary>
        ''' The base validation runs first. A read-only box then skips both the required check and
        ''' the write to the binding source. A required, unselected box with a non-empty list opens
        ''' the list if AutoDropDown is set, shows the error if ShowErrorIcon is set, selects the
        ''' text and cancels, which keeps the focus here. The value is still copied to the binding
        ''' source even after a cancel.
        ''' </summary>
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            MyBase.OnValidating(e)
            If [ReadOnly] Then Exit Sub

            If (isRequired = 0) Then
                If EntryValidity.Required Then
                    If (Me.IsEmpty OrElse Me.SelectedIndex = -1) AndAlso Not Me.IsEmptyList Then
                        If AutoDropDown Then If Not DroppedDown Then DroppedDown = True
                        If EntryValidity.ShowErrorIcon Then
                            erpRequired.SetError(Me, C_FLDVALREQUIRED)
                            SystemData.HisabStatusBar.SetMsgText(C_FLDVALREQUIRED, False)
                        End If
                        SelectionLength = Text.Length
                        e.Cancel = True
                    End If
                End If
            End If

            DoCopyTextToBS()
        End Sub

        ''' <summary>
        ''' Writes the current value into the current row of the first data binding's BindingSource,
        ''' and only when AEM.CopyTextToBS is set and that source has rows. The value is picked by
        ''' the bound property's name: Text, SelectedIndex or SelectedValue, and an empty string
        ''' otherwise. Only the first binding is used.
        ''' </summary>
        Private Sub DoCopyTextToBS()
            If AEM.CopyTextToBS = False Then Exit Sub
            If DataBindings.Count <= 0 Then Exit Sub
            If DataBindings.Item(0).DataSource.GetType.ToString.Contains("BindingSource") = False Then Exit Sub
            Dim blocker As BindingSource = DataBindings.Item(0).DataSource
            If blocker.Count <= 0 Then Exit Sub
            Dim fld As String = DataBindings.Item(0).BindingMemberInfo.BindingField.ToString.Trim

            Dim PrpName As String = DataBindings.Item(0).PropertyName.ToString
            Dim oVal As Object = IIf(PrpName.Contains("Text"), Text, IIf(PrpName.Contains("SelectedIndex"), SelectedIndex, IIf(PrpName.Contains("SelectedValue"), SelectedValue, "")))
            If Not String.IsNullOrEmpty(fld) And Not String.IsNullOrEmpty(PrpName) And Not String.IsNullOrEmpty(oVal) Then
                Try
                    ' Assigns only when the stored object is a different reference, and ignores
                    ' any exception from the row lookup or the assignment.
                    If blocker.Current.Item(fld) IsNot oVal Then blocker.Current.Item(fld) = oVal
                Catch ex As Exception
                End Try
            End If
        End Sub

#End Region

#Region "oldText"

        Private oldText_v As String = ""
        Protected ReadOnly Property oldText() As String
            Get
                Return oldText_v
            End Get
        End Property

        ''' <summary>
        ''' Puts back the text recorded by setMode and pushes it to the binding source at once.
        ''' </summary>
        Friend Sub RestoreOldValue()
            Text = oldText
            DoCopyTextToBS()
        End Sub

#End Region

#Region "Validate SelectedIndex & Text"

        ''' <summary>
        ''' A search is needed only in DropDownList style, when the list has items, and when the
        ''' text is non-empty and is not the hint, with no item selected.
        ''' </summary>
        Private ReadOnly Property NeedFind() As Boolean
            Get
                Dim bR As Boolean = False
                If DropDownStyle = eCustomDropDownStyle.DropDownList Then
                    If Items.Count > 0 Then
                        If Not Text = HintText Then
                            bR = (Text.ToString.Length > 0 AndAlso SelectedIndex = -1)
                        End If
                    End If
                End If
                Return bR
            End Get
        End Property

        ''' <summary>
        ''' Once a search has run, this stays False for the life of the control, so later setMode
        ''' calls do not search again.
        ''' </summary>
        Dim bDoOnce As Boolean = True
        Private Sub PutValidSelectedIndex()
            If Not bDoOnce Then Exit Sub

            If NeedFind Then
                Dim i As Integer = -1
                ' Searches for the text without its trailing spaces. If nothing matches, -1 is
                ' assigned, which brings up the hint through the SelectedIndex setter.
                i = FindString(Text.TrimEnd)
                SelectedIndex = i
                bDoOnce = False
            End If
        End Sub

#End Region

#Region "Colors"

#Region "ColorsNormal"

        ''' <summary>
        ''' The colour manager's ColorChanged is handled in the constructor, so changing a colour in
        ''' this set redraws the control.
        ''' </summary>
        Private ColorsNormal_v As New ComboColorManager

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property ColorsNormal() As ComboColorManager
            Get
                Return ColorsNormal_v
            End Get
            Set(ByVal value As ComboColorManager)
                ColorsNormal_v = value
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores its value, so the back colour always comes from ColorsNormal;
        ''' OnEnabledChanged changes MyBase.BackColor directly.
        ''' </summary>
        <Browsable(False)> _
        Public Overrides Property BackColor() As System.Drawing.Color
            Get
                Return ColorsNormal.BackColor
            End Get
            Set(ByVal value As System.Drawing.Color)
            End Set
        End Property

        <Browsable(False)> _
        Public Overrides Property ForeColor() As System.Drawing.Color
            Get
                ' The hint colour is used only while no item is selected, the list is not empty,
                ' the hint is not hidden, and the list is closed; every other case uses the normal
                ' text colour. The setter ignores its value here as well.
                If SelectedIndex = -1 AndAlso Not IsEmptyList Then
                    If Not HintHide Then
                        If DroppedDown Then Return ColorsNormal.ForeColor Else Return HintColor
                    Else
                        Return ColorsNormal.ForeColor
                    End If
                Else
                    Return ColorsNormal.ForeColor
                End If
            End Get
            Set(ByVal value As System.Drawing.Color)
            End Set
        End Property

#End Region

#Region "ColorsDisabled"

        Private ColorsDisabled_v As New ColorsDisabled

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property ColorsDisabled() As ColorsDisabled
            Get
                Return ColorsDisabled_v
            End Get
            Set(ByVal value As ColorsDisabled)
                ColorsDisabled_v = value
                Me.Refresh()
            End Set
        End Property

#End Region

#Region "ColorsFocused"

        Private ColorsFocused_v As New ColorsFocusedManager

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property ColorsFocused() As ColorsFocusedManager
            Get
                Return ColorsFocused_v
            End Get
            Set(ByVal value As ColorsFocusedManager)
                ColorsFocused_v = value
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Shared handler for all three colour sets; it just schedules a repaint.
        ''' </summary>
        Private Sub ColorChanged()
            Invalidate()
        End Sub

#End Region

#End Region

#Region "DataSource & DataBind"

        ''' <summary>
        ''' Async call to fill combobox
        ''' </summary>
        ''' <param name="e">DTO to keep all information</param>
        Private Sub doFillList(ByVal e As CboDataFillAndBindArgs)
            ' Does the fill inside Invoke, so the DataSource and binding changes happen on the
            ' thread that owns the control. The checks are the same as in the non-threaded path of
            ' FillList.
            If InvokeRequired Then
                Invoke(New Action(Sub()
                                      If String.IsNullOrEmpty(e.DisplayMember) Or String.IsNullOrEmpty(e.ValueMember) Or String.IsNullOrEmpty(e.Sql) Then Exit Sub
                                      DisplayMember = e.DisplayMember
                                      ValueMember = e.ValueMember
                                      ' Runs the query through DataMaster.oSQL.openQuery and makes
                                      ' the result the DataSource.
                                      DataSource = DataMaster.oSQL.openQuery(e.Sql, -100)
                                      ' Binding happens only when both a target field and a
                                      ' BindingSource are given. Without a BindProperty, the
                                      ' binding uses SelectedValue.
                                      If String.IsNullOrEmpty(e.FieldBoundTo) Or e.BsBoundTo Is Nothing Then Exit Sub
                                      If Not String.IsNullOrEmpty(DataFillProperty.BindProperty) Then
                                          oLIB.DataManage.SetBIND(Me, e.BsBoundTo, e.FieldBoundTo, DataFillProperty.BindProperty, False)
                                      Else
                                          oLIB.DataManage.SetBIND(Me, e.BsBoundTo, e.FieldBoundTo, "SelectedValue", False)
                                      End If
                                  End Sub))
            End If
        End Sub

        Private DataFillProperty_v As New CboDataFillAndBindManager
        <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property DataFillProperty() As CboDataFillAndBindManager
            Get
                Return DataFillProperty_v
            End Get
            Set(ByVal value As CboDataFillAndBindManager)
                DataFillProperty_v = value
                Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Builds the argument object from DataFillProperty and then fills either on a ThreadPool
        ''' thread, which goes through doFillList, or inline. Either way, the fill needs
        ''' DisplayMember, ValueMember and Sql to be set.
        ''' </summary>
        Public Sub FillList()
            Dim erg As CboDataFillAndBindArgs = New CboDataFillAndBindArgs(DataFillProperty.DisplayMember, DataFillProperty.ValueMember, _
                                                                           DataFillProperty.Sql, DataFillProperty.BsBoundTo, DataFillProperty.FieldBoundTo)
            If DataFillProperty.ThreadApply Then
                ThreadPool.QueueUserWorkItem(AddressOf doFillList, erg)
            Else
                ' Uses the same rules as doFillList: no fill without display, value and query, and
                ' no binding without a field and a BindingSource.
                If Not String.IsNullOrEmpty(erg.DisplayMember) And Not String.IsNullOrEmpty(erg.ValueMember) And Not String.IsNullOrEmpty(erg.Sql) Then
                    DisplayMember = erg.DisplayMember
                    ValueMember = erg.ValueMember
                    DataSource = DataMaster.oSQL.openQuery(erg.Sql, -100)
                    If Not String.IsNullOrEmpty(erg.FieldBoundTo) And erg.BsBoundTo IsNot Nothing Then
                        If Not String.IsNullOrEmpty(DataFillProperty.BindProperty) Then
                            oLIB.DataManage.SetBIND(Me, erg.BsBoundTo, erg.FieldBoundTo, DataFillProperty.BindProperty, False)
                        Else
                            oLIB.DataManage.SetBIND(Me, erg.BsBoundTo, erg.FieldBoundTo, "SelectedValue", False)
                        End If
                    End If
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace
