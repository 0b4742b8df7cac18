' A Windows Forms date picker that can show "no date" and take part in add, edit and view modes of
' a data-entry form. A flag (bIsNull) plus a blank custom format and an overlay label carry the
' empty state, because the base control always holds a real date. Value, Value2, setDate and
' setDateNull are the ways in, and they all route an empty date through the Value or Value2
' setters that switch that state. setMyBS and the PositionChanged handler keep oldValue in step
' with the bound row, and Escape restores it. OnValidating enforces required and range rules and
' then may copy the value back into the binding's current row.
Option Explicit On

Imports System.ComponentModel
Imports System.Windows.Forms
Imports HisabSys

Namespace HisabSys.Controls
    ''' <summary>
    ''' Extends the standard DateTimePicker with a null state and AEM mode switching. It also adds
    ''' required and range validation, and its own painting while disabled.
    ''' </summary>
    <System.ComponentModel.Designer(GetType(DatePickerDesigner))> _
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DateTimePicker))> _
    <System.ComponentModel.ToolboxItem(True)> _
    <System.ComponentModel.ToolboxItemFilter("System.Windows.Forms")> _
    <System.ComponentModel.Description("The DateTimePicker control used by Soldalix Systems Pvt.")> _
    Public Class DateTimePicker
        Inherits System.Windows.Forms.DateTimePicker
        Implements IAEMSupport

#Region "Variable declaration"

        Private oldDt As Date = oLIB.Dates.DateNull
        Private tTip As New ToolTip
        ''' <summary>
        ''' Saved when the control enters the null state and restored when it leaves it. They are
        ''' captured only on that transition, so a second empty assignment cannot overwrite them
        ''' with the blank " " format.
        ''' </summary>
        Private oldFormat As Windows.Forms.DateTimePickerFormat = DateTimePickerFormat.Long
        Private oldCustomFormat As String = Nothing

        ''' <summary>
        ''' True while the control shows no date. The base Value still holds some real date then, so
        ''' callers must read through Value or Value2, which report empty, rather than MyBase.Value.
        ''' </summary>
        Private bIsNull As Boolean = False

        ''' <summary>
        ''' An overlay label placed at (1,1) that shows Options.NullValue. Its visibility is reset
        ''' from bIsNull in many places (the Value getter and setter, key handlers, OnPaint). It is
        ''' declared WithEvents so that clicking it can focus the picker.
        ''' </summary>
        Private WithEvents lblNul As New LabelSp

        ''' <summary>
        ''' Two separate providers: showReqIcon only shows the "*" required sign, while erpRequired
        ''' carries validation messages. Clearing one on text change or validation therefore leaves
        ''' the other in place.
        ''' </summary>
        Private showReqIcon As New ErrorProvider
        Friend erpRequired As New ErrorProvider

        Private IsChangedByDesigner_v As Boolean


        Private EntryValidity_v As New ValidityManages
        Private DefaultValue_v As Date = SystemData.Master.Default_dt.Date
        Private DefaultValueBy_v As eDefaDateValueBy = eDefaDateValueBy.Default
        ''' <summary>
        ''' The date that Escape restores. It is loaded from the bound row by setMyBS and
        ''' PositionChanged, and from the current Value by setMode. An empty Value is read as
        ''' Nothing, which is Date.MinValue, so restoring it puts the control back into the null
        ''' state.
        ''' </summary>
        Private oldValue_v As Date = oLIB.Dates.DateNull
        Private curToolTipMsg_v As String = ""
        ''' <summary>
        ''' Defaults to True, so no tooltip is attached until the SupressToolTip setter is given
        ''' False at run time.
        ''' </summary>
        Private SupressToolTip_v As Boolean = True
        Private NextKeySupport_v As Boolean = True
        ''' <summary>
        ''' True between OnDropDown and OnCloseUp. While it is set, OnKeyDown lets Up, Down, Home
        ''' and End through to the open calendar.
        ''' </summary>
        Private m_CalenderDroppedDown As Boolean = False
        Private oBS_Field_v As String

        ''' <summary>
        ''' Declared WithEvents, so assigning a new source in setMyBS moves the PositionChanged
        ''' handler from the old source to the new one.
        ''' </summary>
        Private WithEvents oBS_v As New BindingSource

        Private DisabledOptions_v As New DisabledColorManager
        ''' <summary>
        ''' Held here and not passed to the base. It is used only when WndProc fills the background
        ''' for message 20.
        ''' </summary>
        Private BackColor_v As Color = System.Drawing.SystemColors.Window
        Private AEM_v As New AemPropertyManagerNosaveKey
        Private AutoDropDown_v As Boolean = True
        ''' <summary>
        ''' 0 means OnValidating applies its rules; 1, set by RemoveErrFlag, skips every rule but
        ''' still copies the value to the binding source.
        ''' </summary>
        Private isRequired As Byte = 0

        ''' <summary>
        ''' Range rules checked by OnValidating when the control is not Required. A bound left at
        ''' Date.MinValue counts as unset.
        ''' </summary>
        Private EntryRange_v As New ValueRangeManagerDtPicker


        Private Calendar_v As New CalendarOptions
        Private Options_v As New dtPickerOptions
    
#End Region

#Region "Cleaning memory. Dispose function"

        ''' <summary>
        ''' Disposes the components this control created itself. The fields are cleared whether or
        ''' not disposing is True, and only then is the base disposed.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If tTip IsNot Nothing Then tTip.Dispose()
                If showReqIcon IsNot Nothing Then showReqIcon.Dispose()
                If erpRequired IsNot Nothing Then erpRequired.Dispose()
                If Calendar_v IsNot Nothing Then Calendar_v.Dispose()

            End If
            tTip = Nothing
            showReqIcon = Nothing
            erpRequired = Nothing
            Calendar_v = Nothing

            MyBase.Dispose(disposing)
        End Sub


#End Region
        Public Sub New()
            MyBase.New()

            ' Setting Format raises OnFormatChanged, which calls SetCustomFormat, so the initial
            ' custom format already follows Options.CenturyOn.
            Me.Format = DateTimePickerFormat.Custom
            Me.Size = New Size(100, Me.Height)
            With tTip
                .AutomaticDelay = 500
                .AutoPopDelay = 5000
                .InitialDelay = 500
                .ReshowDelay = 100
                .IsBalloon = True
                .BackColor = Color.LightBlue
            End With
            ' The DEL hint is offered only when Delete is allowed to clear the date. OnKeyDown
            ' later recomputes it from the current text.
            curToolTipMsg_v = CStr(IIf(Options.NoDelKeySupport = True, "", "Remove - press DEL"))
            ' The label starts hidden because bIsNull is False. It uses the picker's font, which
            ' OnFontChanged keeps in step afterwards.
            With lblNul
                .Text = Options.NullValue
                .Visible = bIsNull
                .Font = Me.Font
                .AutoSize = True
                .Location = New Point(1, 1)
                .BorderStyle = BorderStyle.None
                .BringToFront()
                .TabIndex = 0
                .BackColor = Color.Transparent
            End With
            Me.Controls.Add(lblNul)

            showReqIcon.Icon = My.Resources.Requird
            With showReqIcon
                ' The "*" sign sits at the top-left of the control and never blinks.
                ' ValidityOptionsChanged shows or clears it.
                .SetIconAlignment(Me, ErrorIconAlignment.TopLeft)
                .BlinkStyle = ErrorBlinkStyle.NeverBlink
            End With


            ' Only the option objects present at construction are hooked. Assigning a new object
            ' through the Calendar, Options or EntryValidity setters attaches no handler to it.
            AddHandler Calendar.CalenderOptChanged, AddressOf CalenderOptChanged
            AddHandler Options.OptionsChanged, AddressOf OptionsChanged
            AddHandler EntryValidity.ValidityOptionsChanged, AddressOf ValidityOptionsChanged

        End Sub


#Region "Custom properties"
        '-------Designer related-----------
        <Browsable(False)> _
        <DefaultValue(False)> _
        Public Property IsChangedByDesigner() As Boolean
            Get
                Return IsChangedByDesigner_v
            End Get
            Set(ByVal value As Boolean)
                IsChangedByDesigner_v = value
            End Set
        End Property

        '-------binding related-----------
        <Description("DataBinding")> _
        Public Overloads Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
            ' Delegates to the shared binding helper. The overload below passes Nothing as the
            ' bound property name.
            oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
        End Sub
        <Description("DataBinding")> _
        Public Overloads Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
            oLIB.DataManage.SetBIND(Me, oBS, fld, Nothing, bClear)
        End Sub

        '-------Validation related-----------
        <Browsable(False)> _
        Public Overloads Property CausesValidation() As Boolean
            Get
                Return MyBase.CausesValidation
            End Get
            Set(ByVal value As Boolean)
                MyBase.CausesValidation = value
            End Set
        End Property
        <Description("Choose options for entry validity.")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property EntryValidity() As ValidityManages
            Get
                Return EntryValidity_v
            End Get
            Set(ByVal value As ValidityManages)
                EntryValidity_v = value
            End Set
        End Property
        ''' <summary>
        ''' Runs when the validity options change. Required forces CausesValidation on so
        ''' OnValidating will fire, and RequiredSignShow decides whether the "*" sign is shown. An
        ''' empty error string removes the icon.
        ''' </summary>
        Private Sub ValidityOptionsChanged()
            If EntryValidity.Required Then
                MyBase.CausesValidation = True
                If EntryValidity.RequiredSignShow Then
                    showReqIcon.SetError(Me, "*")
                Else
                    showReqIcon.SetError(Me, "")
                End If
            Else
                showReqIcon.SetError(Me, "")
            End If
            Me.Refresh()
        End Sub
        <Description("The default value in addmode")> _
        <DefaultValue(GetType(Date), "Nothing")> _
        Public Property DefaultValue() As Date
            Get
                Return DefaultValue_v
            End Get
            Set(ByVal value As Date)
                ' Only the day part is stored; for example, 5 March 14:30 is kept as 5 March
                ' 00:00.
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
        Public ReadOnly Property oldValue() As Date
            Get
                Return oldValue_v
            End Get
        End Property
        Public ReadOnly Property bIsNullCur() As Boolean
            Get
                Return bIsNull
            End Get
        End Property
        Public ReadOnly Property curToolTipMsg() As String
            Get
                Return curToolTipMsg_v
            End Get
        End Property
        <DefaultValue(True)> _
        Public Property SupressToolTip() As Boolean
            Get
                Return SupressToolTip_v
            End Get
            Set(ByVal value As Boolean)
                SupressToolTip_v = value
                ' The tooltip text is copied at the moment of setting. Later changes to
                ' curToolTipMsg_v in OnKeyDown reach the tooltip only if this property is set
                ' again.
                If Me.DesignMode = False Then
                    If SupressToolTip_v = False Then
                        tTip.SetToolTip(Me, curToolTipMsg)
                    Else
                        tTip.SetToolTip(Me, "")
                    End If
                End If
            End Set
        End Property

        Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
            MyBase.OnFontChanged(e)
            ' The label font is reassigned only when it is not already the same Font object.
            If lblNul.Font Is Me.Font Then
            Else
                lblNul.Font = Me.Font
            End If
        End Sub
        <Category("Soldalix")> _
        <Description("False - No support to focus next control by pressing ENTER key")> _
        <DefaultValue(True)> _
        Public Property NextKeySupport() As Boolean
            Get
                Return NextKeySupport_v
            End Get
            Set(ByVal value As Boolean)
                NextKeySupport_v = value
            End Set
        End Property
        Protected Overrides Sub OnCloseUp(ByVal e As System.EventArgs)
            ' Clears the dropped-down flag first, so CalenderShown reads False for anything that
            ' runs during the close-up.
            m_CalenderDroppedDown = False
            ' With no mouse button held and the control empty, closing the calendar counts as
            ' choosing its date. The saved format is restored, the null flag is cleared and
            ' ValueChanged is raised, because the base date itself did not change.
            If MouseButtons = Windows.Forms.MouseButtons.None Then
                If bIsNull Then
                    Me.Format = oldFormat
                    Me.CustomFormat = oldCustomFormat
                    bIsNull = False
                    MyBase.OnValueChanged(New EventArgs)
                End If
            End If

            MyBase.OnCloseUp(e)
            ' Focus is forced back to the picker after the calendar closes.
            Me.FocusForced()
        End Sub

        ''' <summary>
        ''' Focuses the picker if needed, then, only if it actually holds focus, queues Left and
        ''' Right keystrokes to it through SendKeys.
        ''' </summary>
        Friend Sub FocusForced()
            If Me.Focused = False Then Me.Focus()
            If Me.Focused Then System.Windows.Forms.SendKeys.Send("{LEFT}{RIGHT}")
        End Sub
        Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
            ' When Delete support is off, neither Delete nor Escape is handled here.
            If Options.NoDelKeySupport Then
            Else
                Select Case e.KeyCode
                    Case Windows.Forms.Keys.Delete
                        ' Empties the control through Value2 and then raises ValueChanged
                        ' explicitly, so listeners hear of the clear even if no date changed.
                        Me.Value2 = Nothing
                        Me.OnValueChanged(System.EventArgs.Empty)

                    Case Windows.Forms.Keys.Escape
                        ' Restores oldValue. If oldValue is Date.MinValue, this passes through the
                        ' Value setter and leaves the control empty.
                        Me.Value = oldValue

                        With Me

                            ' If the bound field in the current row is Nothing or DBNull, the
                            ' control is emptied through Value2 as well, so that Escape matches a
                            ' null in the row.
                            If .oBS_v IsNot Nothing AndAlso .oBS_Field IsNot Nothing AndAlso .oBS_v.Current IsNot Nothing Then
                                Dim oVal = .oBS_v.Current.Item(oBS_Field)

                                If oVal Is Nothing OrElse oVal Is DBNull.Value OrElse oVal.GetType.ToString.Contains("System.DBNull") Then
                                    Me.Value2 = oVal
                                End If
                            End If

                        End With
                End Select
                lblNul.Visible = bIsNull

            End If
            MyBase.OnKeyUp(e)

        End Sub


        ''' <summary>
        ''' Runs before the base key handling, so setting e.Handled here keeps the base from acting
        ''' on the suppressed keys.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            If lblNul.Visible Then
                Select Case e.KeyValue
                    ' Typing a digit while the empty label shows opens the calendar instead of
                    ' editing the blank text.
                    Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9
                        showCalendar()
                    Case Else

                End Select

            End If
            If NextKeySupport = True Then
                If e.KeyCode = Keys.Enter Then
                    ' When NextKeySupport is on, Enter sends a Tab character, moving focus to the
                    ' next control in tab order.
                    SendKeys.Send(ChrW(Keys.Tab))
                End If
            End If
            ' While the calendar is closed and UpDnKeySupport is off, Up, Down, Home and End are
            ' swallowed. This keeps a stray key from changing the date part under the caret.
            If m_CalenderDroppedDown = True Then ' To educate user for editing the date of his desire

            Else
                If Options.UpDnKeySupport = True Then

                Else
                    Select Case e.KeyCode
                        Case Keys.Up, Keys.Down, Keys.Home, Keys.End
                            e.Handled = True
                    End Select
                End If
            End If

            If Options.NoDelKeySupport = False Then
                If e.KeyCode = Keys.Delete Then
                    ' Assigning Date.MinValue through Value puts the control into the null state.
                    ' OnKeyUp then clears it again through Value2 for the same key.
                    Me.Value = System.DateTime.MinValue
                End If
                lblNul.Visible = bIsNull

                If e.KeyCode = Keys.Escape Then
                Else
                End If
            End If

            ' The DEL hint is offered only when deletion is allowed and the text is not blank.
            curToolTipMsg_v = CStr(IIf(Options.NoDelKeySupport = True, "", IIf(Me.Text.ToString.Trim <> "", "Remove - press DEL", "")))

            MyBase.OnKeyDown(e)
        End Sub
        <Browsable(False)> _
        Public Overloads Property CustomFormat() As String

            Get
                Return MyBase.CustomFormat
            End Get
            Set(ByVal Value As String)
                MyBase.CustomFormat = Value

            End Set
        End Property

        <Description("The CustomFormat used.")> _
        Public ReadOnly Property FormatUsed() As String
            Get
                Return MyBase.CustomFormat
            End Get
        End Property

        ''' <summary>
        ''' Returns the same choice SetCustomFormat would make, without applying it. An empty
        ''' control (Value = Date.MinValue) gives " ".
        ''' </summary>
        <Description("The CustomFormat proposed.")> _
        Public ReadOnly Property FormatProposed() As String
            Get
                If Options.CenturyOn Then
                    If Me.Value = Date.MinValue Then
                        Return " "
                    Else

                        Return oLIB.Dates.Formats.ddMMyyyy

                    End If
                Else
                    If Me.Value = Date.MinValue Then
                        Return " "
                    Else

                        Return oLIB.Dates.Formats.ddMMyy
                    End If

                End If

            End Get
        End Property

        ''' <summary>
        ''' Applies only in Custom mode. An empty control gets " ", which blanks the displayed text,
        ''' and a real date gets the four- or two-digit-year pattern per Options.CenturyOn. Any
        ''' other Format clears the custom format.
        ''' </summary>
        Protected Overridable Sub SetCustomFormat()
            If Me.Format = DateTimePickerFormat.Custom Then
                If Options.CenturyOn Then
                    If Me.Value = Date.MinValue Then
                        MyBase.CustomFormat = " "
                    Else

                        MyBase.CustomFormat = oLIB.Dates.Formats.ddMMyyyy

                    End If
                Else
                    If Me.Value = Date.MinValue Then
                        MyBase.CustomFormat = " "
                    Else

                        MyBase.CustomFormat = oLIB.Dates.Formats.ddMMyy
                    End If

                End If
            Else
                MyBase.CustomFormat = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Every Format change re-derives the custom format, including the changes made by the
        ''' null-state transitions.
        ''' </summary>
        Protected Overrides Sub OnFormatChanged(ByVal e As EventArgs)
            SetCustomFormat()

            MyBase.OnFormatChanged(e)

        End Sub

        Protected Overrides Sub OnDropDown(ByVal eventargs As System.EventArgs)

            MyBase.OnDropDown(eventargs)

            m_CalenderDroppedDown = True

        End Sub

        ''' <summary>
        ''' Shadows the base Value so that an empty control reads as Nothing, which for Date is
        ''' Date.MinValue. Date.MinValue is also what the setter treats as "make empty".
        ''' </summary>
        Public Shadows Property Value() As Date
            Get
                ' Reading the value also refreshes the empty label's visibility.
                lblNul.Visible = bIsNull
                If bIsNull Then
                    Return Nothing

                Else
                    Return MyBase.Value
                End If
            End Get
            Set(ByVal Value As Date)
                ' Any date equal to Date.MinValue, time included, switches to the null state
                ' instead of being stored in the base.
                If DateTime.Compare(Value, DateTime.MinValue) = 0 Then
                    If bIsNull Then

                    Else
                        ' The current format is saved only when the control was not already empty.
                        oldFormat = Me.Format
                        oldCustomFormat = Me.CustomFormat
                        bIsNull = True
                    End If
                    ' Setting Format triggers SetCustomFormat. The explicit " " that follows makes
                    ' the display blank whatever that call chose.
                    Me.Format = System.Windows.Forms.DateTimePickerFormat.Custom
                    Me.CustomFormat = " "

                Else
                    ' Leaving the null state restores the saved format before the new date is
                    ' stored in the base.
                    If bIsNull Then
                        Me.Format = oldFormat
                        Me.CustomFormat = oldCustomFormat
                        bIsNull = False
                    End If
                    MyBase.Value = Value
                End If
                lblNul.Visible = bIsNull
               
            End Set

        End Property
        <Description("Dummy property of Value. Using it you can set DataBind to access the null date.")> _
        Public Property Value2() As Object
            Get
                If bIsNull Then
                    Return Nothing

                Else
                    Return MyBase.Value
                End If
            End Get
            Set(ByVal value As Object)

                ' Nothing and DBNull both mean empty here. This lets a data binding on Value2
                ' carry a database null, which the Date-typed Value cannot hold.
                If value Is Nothing OrElse value Is DBNull.Value OrElse value.GetType.ToString.Contains("System.DBNull") Then

                    If bIsNull Then

                    Else
                        oldFormat = Me.Format
                        oldCustomFormat = Me.CustomFormat
                        bIsNull = True
                    End If
                    Me.Format = System.Windows.Forms.DateTimePickerFormat.Custom
                    MyBase.CustomFormat = " "
                Else
                    If bIsNull Then
                        Me.Format = oldFormat
                        Me.CustomFormat = oldCustomFormat
                        bIsNull = False
                    End If
                    ' The base Value is assigned first, so handlers see the new date. The base
                    ' raises the event if the assigned date differs; otherwise it is raised here.
                    Dim prevDt As Date = MyBase.Value
                    MyBase.Value = CDate(value)
                    If prevDt = MyBase.Value Then MyBase.OnValueChanged(New EventArgs)

                End If
            End Set
        End Property
        ReadOnly Property oBS_Field() As String
            Get
                Return oBS_Field_v
            End Get
        End Property
        Public ReadOnly Property oBS() As BindingSource
            Get
                Return oBS_v
            End Get
        End Property
        ''' <summary>
        ''' Acts only when security is "AEM". It records the source and field used by Escape and by
        ''' PositionChanged, and loads oldValue from the current row.
        ''' </summary>
        Public Sub setMyBS(ByVal security As String, ByRef oB As BindingSource, ByVal fld As String)
            Select Case security
                Case "AEM"
                    oBS_v = oB
                    oBS_Field_v = fld
                    ' With rows present, oldValue comes from the current row, and a null field
                    ' maps to oLIB.Dates.DateNull. With no rows, oldValue becomes Date.MinValue
                    ' and the control is emptied.
                    If oBS_v.Count > 0 Then
                        If oBS_v.Current.Item(oBS_Field) Is Nothing OrElse oBS_v.Current.Item(oBS_Field) Is DBNull.Value Then
                            oldValue_v = oLIB.Dates.DateNull
                        Else
                            oldValue_v = CDate(oBS_v.Current.Item(oBS_Field))
                        End If
                    Else
                        oldValue_v = Nothing
                        Value2 = Nothing
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Keeps oldValue, the Escape target, in step with navigation. With no current row (no rows,
        ''' or a new source's rows before its position is set, as Mono reports them), oldValue is
        ''' left unchanged.
        ''' </summary>
        Private Sub oBS_v_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oBS_v.PositionChanged
            If oBS_v IsNot Nothing And oBS_Field IsNot Nothing Then

                If oBS_v.Position >= 0 Then
                    If oBS_v.Current.Item(oBS_Field) Is Nothing OrElse oBS_v.Current.Item(oBS_Field) Is DBNull.Value Then
                        oldValue_v = oLIB.Dates.DateNull
                    Else
                        oldValue_v = CDate(oBS_v.Current.Item(oBS_Field))
                    End If
                End If
            End If
        End Sub
        <Description("Sets date to display in the control")> _
        Public Sub setDate(ByVal dt As Object, ByVal isCenturyOff As Boolean, ByVal noDelKey As Boolean)
            Options.NoDelKeySupport = noDelKey
            Options.CenturyOn = Not isCenturyOff
            ' Forces Custom mode. If Custom mode is already on, the custom format is corrected to
            ' the pattern isCenturyOff asks for, unless it is Nothing.
            If Me.Format <> DateTimePickerFormat.Custom Then
                Me.CustomFormat = Nothing
                Me.Format = DateTimePickerFormat.Custom
            Else
                If Me.CustomFormat IsNot Nothing Then
                    If CustomFormat <> IIf(isCenturyOff, oLIB.Dates.Formats.ddMMyy, oLIB.Dates.Formats.ddMMyyyy) Then
                        Me.CustomFormat = CStr(IIf(isCenturyOff, oLIB.Dates.Formats.ddMMyy, oLIB.Dates.Formats.ddMMyyyy))
                    End If
                End If
            End If

            ' IsDate accepts dates and parseable strings. A DateTime equal to DateNull becomes
            ' Nothing, a string goes through TTOD (a failure there becomes Nothing), and any other
            ' type becomes Nothing.
            If IsDate(dt) Then ':- Date and Time Functions (Visual Basic)
                Select Case dt.GetType.ToString
                    Case "System.DateTime", "System.Date"
                        If dt = oLIB.Dates.DateNull Then
                            dt = Nothing
                        End If
                    Case "System.String"
                        Try
                            dt = oLIB.Dates.Convert.TTOD(dt)
                        Catch ex As Exception

                            dt = Nothing
                        End Try
                    Case Else
                        dt = Nothing

                End Select
            Else
                dt = Nothing
            End If
            ' dt is never DBNull at this point, so the Else branch runs. CDate(Nothing) gives
            ' Date.MinValue, which the Value setter turns into the null state.
            If IsDBNull(dt) Then
                Me.Value = System.DateTime.MinValue

            Else
                Me.Value = CDate(dt)

            End If
            ' Records the last date given to setDate, with Date.MinValue recorded for an empty
            ' one.
            oldDt = CDate(dt)
            SetCustomFormat()

        End Sub
        Public Sub setDate(ByVal dt As Object)
            setDate(dt, Not Options.CenturyOn, Options.NoDelKeySupport)
        End Sub
        ''' <summary>
        ''' The year must have exactly four characters as text. For example, 99 shows a message and
        ''' does nothing. A day or month the Date constructor rejects, such as day 31 with month 2,
        ''' throws, and the exception is caught, leaving the control unchanged.
        ''' </summary>
        Public Sub setDate(ByVal dd As Integer, ByVal mm As Integer, ByVal yyyy As Integer)
            If yyyy.ToString.Length <> 4 Then
                MessageBox.Show("Year should be 4 digits.")
            Else
                Try
                    Dim fDate As New Date(yyyy, mm, dd)
                    setDate(fDate, Not Options.CenturyOn, Options.NoDelKeySupport)
                Catch ex As Exception

                End Try
            End If
        End Sub
        <Description("Sets null date to display in the control")> _
        Public Sub setDateNull()
            Me.Value = System.DateTime.MinValue

            SetCustomFormat()
        End Sub

        ''' <summary>
        ''' Focus is forced again after the base handling, so the picker ends up focused and
        ''' receives the queued Left and Right keys.
        ''' </summary>
        Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
            MyBase.OnGotFocus(e)
            Me.FocusForced()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
            MyBase.OnLostFocus(e)

            ' Leaving the control returns painting to the native picker.
            Me.SetStyle(ControlStyles.UserPaint, False)
            Me.Invalidate()

        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property DisabledColors() As DisabledColorManager
            Get
                Return DisabledOptions_v
            End Get
            Set(ByVal value As DisabledColorManager)
                DisabledOptions_v = value
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' While disabled, UserPaint makes Windows Forms send painting through OnPaint, so
        ''' DisabledColors apply. Enabling hands painting back to the native control.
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

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            ' After the base paint, PaintText draws the text again, so the colours chosen there
            ' show on top.
            MyBase.OnPaint(e)
            PaintText(e.Graphics)


            lblNul.Visible = bIsNull
            If (Me.Focused = True OrElse Me.Enabled = False) Then
                With Me.DisplayRectangle
                    ' Draws a flat 18-pixel drop-down button at the right edge while the control
                    ' is focused or disabled.
                    ControlPaint.DrawComboButton(e.Graphics, .Width - 18, 0, 18, .Height, ButtonState.Flat)

                End With
            End If
        End Sub
        ''' <summary>
        ''' Draws the control's text in ForeColor when enabled and in DisabledColors.ForeColor when
        ''' disabled.
        ''' </summary>
        Private Sub PaintText(ByVal g As Graphics)

            Dim fColor As Color
            If Me.Enabled Then
                fColor = ForeColor
            Else
                fColor = DisabledColors.ForeColor
            End If

            Using sbr As SolidBrush = New SolidBrush(fColor)

                If Me.Enabled Then

                Else

                    ' When disabled, the whole client area is first filled with
                    ' DisabledColors.BackColor.
                    Using sbrNull As SolidBrush = New SolidBrush(DisabledColors.BackColor)

                        g.FillRectangle(sbrNull, Me.ClientRectangle)


                    End Using

                End If
               
                Using sbrPaint2 As New SolidBrush(fColor)
                    ' Text is drawn at a fixed small offset from the top-left corner.
                    g.DrawString(Me.Text, Me.Font, sbrPaint2, 0.0F, 1.5F)

                End Using
            End Using

        End Sub


        <DefaultValue(GetType(System.Drawing.Color), "Window")> _
        <Browsable(True)> _
        Public Overrides Property BackColor() As System.Drawing.Color
            Get
                Return BackColor_v
            End Get
            Set(ByVal value As System.Drawing.Color)
                BackColor_v = value
                Me.Invalidate()
            End Set
        End Property

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

            ' For message number 20, the device context in WParam is filled with this control's
            ' BackColor, and the base procedure is not called. All other messages go to the base.
            If m.Msg = 20 Then
                Dim g As Graphics = Graphics.FromHdc(m.WParam)
                Using bgBrush As New SolidBrush(BackColor)
                    g.FillRectangle(bgBrush, Me.ClientRectangle)
                End Using
                g.Dispose()
            Else
                MyBase.WndProc(m)
            End If
        End Sub


        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property AEM() As AemPropertyManagerNosaveKey Implements IAEMSupport.AEM
            Get
                Return AEM_v
            End Get
            Set(ByVal value As AemPropertyManagerNosaveKey)
                AEM_v = value
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Switches Enabled according to the AEM support kind. With Support, the control is enabled
        ''' in add or edit mode; with SupportInverse, it is enabled only outside those modes; with
        ''' AddOnlySupport, it is enabled only in add mode. Any other support value leaves Enabled
        ''' unchanged.
        ''' </summary>
        Public Sub setMode(ByVal edtM As Boolean, ByVal addM As Boolean) Implements IAEMSupport.setMode
            Select Case Me.AEM.Support
                Case eAEMSupport.Support
                    Dim IsEditMode As Boolean = edtM
                    Dim IsAddMode As Boolean = addM
                    ' Snapshots the current value as the Escape target when editing begins. For
                    ' example, an empty control stores Date.MinValue.
                    oldValue_v = Me.Value
                    If IsEditMode Or IsAddMode Then
                        Me.Enabled = True
                    Else
                        Me.Enabled = False

                    End If
                Case eAEMSupport.SupportInverse
                    Dim IsEditMode As Boolean = edtM
                    Dim IsAddMode As Boolean = addM

                    If IsEditMode Or IsAddMode Then
                        Me.Enabled = False

                    Else
                        Me.Enabled = True

                    End If
                   
                Case eAEMSupport.AddOnlySupport
                    Dim IsEditMode As Boolean = edtM
                    Dim IsAddMode As Boolean = addM
                    oldValue_v = Me.Value
                    If IsAddMode Then
                        Me.Enabled = True
                    Else
                        Me.Enabled = False
                    End If
            End Select

           
        End Sub

        <Description("True - Automatically shows the Calender for empty selection.")> _
        <DefaultValue(True)> _
        Public Property AutoDropDown() As Boolean
            Get
                Return AutoDropDown_v
            End Get
            Set(ByVal value As Boolean)
                AutoDropDown_v = value
            End Set
        End Property

        ''' <summary>
        ''' Friend switches for OnValidating. RemoveErrFlag turns every rule off, and ResetErrFlag
        ''' turns them back on.
        ''' </summary>
        Friend Sub RemoveErrFlag()
            isRequired = 1

        End Sub
        Friend Sub ResetErrFlag()
            isRequired = 0

        End Sub
        ''' <summary>
        ''' Only Required or range rules apply, never both. A Required control is checked only for
        ''' emptiness, and ranges are checked only when Required is off. A failed rule sets
        ''' e.Cancel, which keeps focus in the control.
        ''' </summary>
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            MyBase.OnValidating(e)
           
            If isRequired = 0 Then
                If EntryValidity.Required Then
                    ' An empty control may first open the calendar, then cancels. The message and
                    ' icon appear only when ShowErrorIcon is set.
                    If IsEmpty Then
                        If AutoDropDown Then
                            If CalenderShown = False Then
                                showCalendar()
                            End If
                        End If
                        e.Cancel = True
                        If EntryValidity.ShowErrorIcon Then
                            erpRequired.SetError(Me, "Field value is required!")
                            SystemData.HisabStatusBar.SetMsgText("Field value is required!", False)
                        End If
                    End If
                Else
                    Dim msg As String = ""
                    ' An empty value passes every range rule.
                    If DateTime.Compare(Value, DateTime.MinValue) = 0 Then

                    Else
                        Select Case EntryRange.CheckTyp
                            Case eRangeChkTyp.BelowMinValue
                                ' A bound equal to Date.MinValue counts as unset, so its check is
                                ' skipped. The same holds for each case below.
                                If DateTime.Compare(EntryRange.MinValue, DateTime.MinValue) = 0 Then

                                Else
                                    ' Compares day parts only and cancels when the value falls
                                    ' after MinValue.
                                    If DateTime.Compare(Value.Date, EntryRange.MinValue.Date) > 0 Then
                                        msg = "Valid date: within " & EntryRange.MinValue.ToString("d")
                                        e.Cancel = True
                                        If EntryRange.ShowErrorIcon Then
                                            erpRequired.SetError(Me, msg)
                                        Else
                                            MessageBox.Show(msg)
                                        End If
                                        SystemData.HisabStatusBar.SetMsgText(msg, False)
                                    End If
                                End If
                            Case eRangeChkTyp.BelowMaxValue
                                If DateTime.Compare(EntryRange.MaxValue, DateTime.MinValue) = 0 Then

                                Else
                                    If DateTime.Compare(Value.Date, EntryRange.MaxValue.Date) > 0 Then
                                        msg = "Valid date: within " & EntryRange.MaxValue.ToString("d")
                                        e.Cancel = True
                                        If EntryRange.ShowErrorIcon Then
                                            erpRequired.SetError(Me, msg)
                                        Else
                                            MessageBox.Show(msg)
                                        End If
                                        SystemData.HisabStatusBar.SetMsgText(msg, False)
                                    End If
                                End If
                            ' Cancels when the value's day is before MinValue's day. The message
                            ' goes to erpRequired or a message box per EntryRange.ShowErrorIcon,
                            ' and to the status bar in both cases.
                            Case eRangeChkTyp.AboveMinValue
                                If DateTime.Compare(EntryRange.MinValue, DateTime.MinValue) = 0 Then

                                Else
                                    If DateTime.Compare(Value.Date, EntryRange.MinValue.Date) < 0 Then
                                        msg = "Valid date: above " & EntryRange.MinValue.ToString("d")
                                        e.Cancel = True
                                        If EntryRange.ShowErrorIcon Then
                                            erpRequired.SetError(Me, msg)
                                        Else
                                            MessageBox.Show(msg)
                                        End If
                                        SystemData.HisabStatusBar.SetMsgText(msg, False)
                                    End If
                                End If

                            Case eRangeChkTyp.AboveMaxValue
                                If DateTime.Compare(EntryRange.MaxValue, DateTime.MinValue) = 0 Then

                                Else
                                    If DateTime.Compare(Value.Date, EntryRange.MaxValue.Date) < 0 Then
                                        msg = "Valid date: above " & EntryRange.MaxValue.ToString("d")

                                        e.Cancel = True
                                        If EntryRange.ShowErrorIcon Then
                                            erpRequired.SetError(Me, msg)
                                        Else
                                            MessageBox.Show(msg)
                                        End If
                                        SystemData.HisabStatusBar.SetMsgText(msg, False)
                                    End If
                                End If

                            ' Both bounds must be set and MinValue must not be after MaxValue, or
                            ' no check is made. For example, with a range of 1 Jan to 31 Jan, the
                            ' date 5 Feb cancels with "Valid range: 1 Jan … to 31 Jan …" in
                            ' short-date format.
                            Case eRangeChkTyp.BetweenMinMax
                                If DateTime.Compare(EntryRange.MinValue, DateTime.MinValue) = 0 Or DateTime.Compare(EntryRange.MaxValue, DateTime.MinValue) = 0 Then

                                Else
                                    If DateTime.Compare(EntryRange.MinValue.Date, EntryRange.MaxValue.Date) > 0 Then

                                    Else
                                        If DateTime.Compare(Value.Date, EntryRange.MinValue.Date) < 0 Or DateTime.Compare(Value.Date, EntryRange.MaxValue.Date) > 0 Then
                                            msg = "Valid range: " & EntryRange.MinValue.ToString("d") & " to " & EntryRange.MaxValue.ToString("d")
                                            e.Cancel = True
                                            If EntryRange.ShowErrorIcon Then
                                                erpRequired.SetError(Me, msg)
                                            Else
                                                MessageBox.Show(msg)
                                            End If
                                            SystemData.HisabStatusBar.SetMsgText(msg, False)
                                        End If
                                    End If
                                End If
                        End Select
                    End If

                End If

            End If
            ' Runs whether or not validation cancelled, so a rejected date may still be written to
            ' the row.
            DoCopyTextToBS()
           
        End Sub

        ''' <summary>
        ''' Writes Value2 into the current row of the first binding when that binding's source is a
        ''' BindingSource with rows and a non-blank field. This happens only when AEM.CopyTextToBS
        ''' is set.
        ''' </summary>
        Private Sub DoCopyTextToBS()
            If Me.AEM.CopyTextToBS Then
                If Me.DataBindings.Count > 0 Then
                    If Me.DataBindings.Item(0).DataSource.GetType.ToString.Contains("BindingSource") Then
                        Dim oBS As BindingSource = CType(Me.DataBindings.Item(0).DataSource, BindingSource)
                        If oBS.Count > 0 Then
                            Dim bdgFld As String = Me.DataBindings.Item(0).BindingMemberInfo.BindingField.ToString.Trim
                            If bdgFld = "" Then

                            Else
                                Try
                                    Dim oVal = oBS.Current.Item(bdgFld)

                                    ' The Is test compares object references, so the write is
                                    ' skipped only when both values are Nothing. Any exception
                                    ' from reading or writing the row is ignored.
                                    If oVal Is Value2 Then
                                    Else

                                        oBS.Current.Item(bdgFld) = Value2

                                    End If

                                Catch ex As Exception

                                End Try

                            End If

                        End If

                    End If

                End If

            End If
        End Sub

        <Category("Soldalix")> _
        <Description("Choose options for entry range validity.")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property EntryRange() As ValueRangeManagerDtPicker
            Get
                Return EntryRange_v
            End Get
            Set(ByVal value As ValueRangeManagerDtPicker)
                EntryRange_v = value
                Me.Refresh()
            End Set
        End Property



        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property Calendar() As CalendarOptions
            Get
                Return Calendar_v
            End Get
            Set(ByVal value As CalendarOptions)
                Calendar_v = value
                Me.Refresh()
            End Set
        End Property
        ''' <summary>
        ''' Copies each calendar option to the base picker's calendar properties. This is the only
        ''' path by which these settings reach the base control.
        ''' </summary>
        Private Sub CalenderOptChanged()

            With Calendar
                MyBase.CalendarFont = .Font
                MyBase.CalendarForeColor = .ForeColor
                MyBase.CalendarMonthBackground = .MonthBackground
                MyBase.CalendarTitleBackColor = .TitleBackColor
                MyBase.CalendarTitleForeColor = .TitleForeColor
                MyBase.CalendarTrailingForeColor = .TrailingForeColor

            End With
            Me.Invalidate()
        End Sub
        ''' <summary>
        ''' The shadowed calendar setters below ignore the assigned value. Calendar appearance is
        ''' changed only through the Calendar options object.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property CalendarFont() As System.Drawing.Font
            Get
                Return MyBase.CalendarFont
            End Get
            Set(ByVal value As System.Drawing.Font)

            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property CalendarForeColor() As System.Drawing.Color
            Get
                Return MyBase.CalendarForeColor
            End Get
            Set(ByVal value As System.Drawing.Color)

            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property CalendarMonthBackground() As System.Drawing.Color
            Get
                Return MyBase.CalendarMonthBackground
            End Get
            Set(ByVal value As System.Drawing.Color)

            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property CalendarTitleBackColor() As System.Drawing.Color
            Get
                Return MyBase.CalendarTitleBackColor
            End Get
            Set(ByVal value As System.Drawing.Color)

            End Set
        End Property
        <Browsable(False)> _
        Public Shadows Property CalendarTitleForeColor() As System.Drawing.Color
            Get
                Return MyBase.CalendarTitleForeColor
            End Get
            Set(ByVal value As System.Drawing.Color)

            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property CalendarTrailingForeColor() As System.Drawing.Color
            Get
                Return MyBase.CalendarTrailingForeColor
            End Get
            Set(ByVal value As System.Drawing.Color)

            End Set
        End Property
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property Options() As dtPickerOptions
            Get
                Return Options_v
            End Get
            Set(ByVal value As dtPickerOptions)
                Options_v = value
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Reapplies options: the label text, Custom mode (which itself reruns SetCustomFormat
        ''' through OnFormatChanged) and the format pattern.
        ''' </summary>
        Private Sub OptionsChanged()
            With lblNul
                .Text = Options.NullValue
            End With

            If Me.Format <> DateTimePickerFormat.Custom Then
                Me.Format = DateTimePickerFormat.Custom
            End If
            SetCustomFormat()
            Me.Refresh()

        End Sub

        ''' <summary>
        ''' Focuses the picker and queues F4 through SendKeys so that the native picker opens its
        ''' calendar. This relies on the picker holding focus when the key arrives.
        ''' </summary>
        Public Shadows Sub showCalendar()
            Me.Focus()
            System.Windows.Forms.SendKeys.Send("{F4}")
        End Sub
        Public ReadOnly Property CalenderShown() As Boolean
            Get
                Return m_CalenderDroppedDown
            End Get
        End Property

        ''' <summary>
        ''' Blank text counts as empty, and the " " format used in the null state trims to nothing.
        ''' The check therefore reads the displayed text, not the date.
        ''' </summary>
        Public Overridable ReadOnly Property IsEmpty() As Boolean

            Get
                Return (Me.Text.ToString.Trim.Length <= 0)
            End Get
        End Property


        ''' <summary>
        ''' Any text change clears the validation message from the icon and the status bar.
        ''' </summary>
        Private Sub DateTimePicker_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged

            erpRequired.SetError(Me, "")
            SystemData.HisabStatusBar.SetMsgText("", False)
        End Sub

        Private Sub DateTimePicker_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
            erpRequired.SetError(Me, "")
            SystemData.HisabStatusBar.SetMsgText("", False)

        End Sub
        Private Sub dtPicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ValueChanged
            ' The label is hidden once the text shows anything other than oLIB.Dates.DateNull as a
            ' string.
            If Me.Text.ToString = oLIB.Dates.DateNull.ToString Then
            Else
                lblNul.Visible = False
            End If

        End Sub
        Private Sub dtPicker_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
            With lblNul
                ' Highlight colours show that the empty label belongs to the focused control.
                .BackColor = System.Drawing.SystemColors.Highlight
                .ForeColor = System.Drawing.SystemColors.HighlightText

            End With
        End Sub

        Private Sub dtPicker_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
            With lblNul
                .BackColor = Color.Transparent
                ' On leaving, the label returns to a transparent background and takes its text
                ' colour from the calendar options.
                .ForeColor = Calendar.ForeColor

            End With
        End Sub

        ''' <summary>
        ''' Clicking the empty label highlights it and passes focus to the picker, because the label
        ''' sits on top of the picker's own surface.
        ''' </summary>
        Private Sub lblNul_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNul.Click
            With lblNul
                .BackColor = System.Drawing.SystemColors.Highlight
                .ForeColor = System.Drawing.SystemColors.HighlightText

            End With
            Me.Focus()
        End Sub
#End Region
    End Class
End Namespace
