' A picker cut down to choosing a month and year. The constructor fixes it to a custom format with
' an up-down spinner, and OnValueChanged moves every value to the first of its month. A
' twelve-item context menu of month names, also opened with F4, changes the month while keeping
' the year, or uses the current year when the value is empty. The display format depends on
' Options.CenturyOn and FormatMonthName. A MinValue date shows as blank.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports HisabSys.ZENVAREX

Namespace HisabSys.Controls

    <Designer(GetType(DatePickerDesigner)), _
    ToolboxBitmap(GetType(MonthCalendar)), _
    ToolboxItem(True), _
    ToolboxItemFilter("System.Windows.Forms"), _
    Description("The MonthYearPicker control used by Soldalix Systems Pvt.")> _
    Public Class MonthYrPicker
        Inherits DateTimePicker

        ''' <summary>
        ''' The menu is created with the control, serves as its ContextMenuStrip, and is disposed in
        ''' Dispose.
        ''' </summary>
        Friend mnu As New ContextMenuStrip
        ''' <summary>
        ''' These are the four display formats: a two- or four-digit year with either a numeric
        ''' month (MM) or the culture's abbreviated month name (MMM).
        ''' </summary>
        Private Const MMyy As String = "MM/yy"
        Private Const MMyyyy As String = "MM/yyyy"
        Private Const MMMyy As String = "MMM/yy"
        Private Const MMMyyyy As String = "MMM/yyyy"
        ''' <summary>
        ''' These names are both the menu item texts and the keys that mnu_ItemClicked matches to
        ''' map a click back to a month number.
        ''' </summary>
        Private Const M1_JAN As String = "January"
        Private Const M2_FEB As String = "February"
        Private Const M3_MAR As String = "March"
        Private Const M4_APR As String = "April"
        Private Const M5_MAY As String = "May"
        Private Const M6_JUN As String = "June"
        Private Const M7_JLY As String = "July"
        Private Const M8_AUG As String = "August"
        Private Const M9_SPT As String = "September"
        Private Const M10_OCT As String = "October"
        Private Const M11_NOV As String = "November"
        Private Const M12_DEC As String = "December"

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not mnu Is Nothing Then
                    mnu.Dispose()
                End If
            End If
            ' The reference is cleared whether or not managed disposal ran.
            mnu = Nothing
            MyBase.Dispose(disposing)
        End Sub

        Public Sub New()
            MyBase.New()
            ' Items are added January through December, so mnu_Opening can find a month's item at
            ' index Month-1.
            Menus.setNewMenuStripText(mnu, M1_JAN)
            Menus.setNewMenuStripText(mnu, M2_FEB)
            Menus.setNewMenuStripText(mnu, M3_MAR)
            Menus.setNewMenuStripText(mnu, M4_APR)
            Menus.setNewMenuStripText(mnu, M5_MAY)
            Menus.setNewMenuStripText(mnu, M6_JUN)
            Menus.setNewMenuStripText(mnu, M7_JLY)
            Menus.setNewMenuStripText(mnu, M8_AUG)
            Menus.setNewMenuStripText(mnu, M9_SPT)
            Menus.setNewMenuStripText(mnu, M10_OCT)
            Menus.setNewMenuStripText(mnu, M11_NOV)
            Menus.setNewMenuStripText(mnu, M12_DEC)
            With mnu
                .ShowImageMargin = False
            End With
            ContextMenuStrip = mnu
            AddHandler ContextMenuStrip.ItemClicked, AddressOf mnu_ItemClicked
            AddHandler ContextMenuStrip.Opening, AddressOf mnu_Opening
            ' These are written through MyBase because this class's own Format and ShowUpDown
            ' setters discard values.
            MyBase.Format = DateTimePickerFormat.Custom
            MyBase.ShowUpDown = True
        End Sub

        'Pub 'Props
        Private FormatMonthName_v As Boolean = False
        <Description("True - Shows month name in place of month digit."),
       DefaultValue(False)>
        Public Property FormatMonthName() As Boolean
            Get
                Return FormatMonthName_v
            End Get
            Set(Value As Boolean)
                FormatMonthName_v = Value
                ' Changing the flag rebuilds CustomFormat right away so the display switches
                ' between numeric month and month name.
                SetCustomFormat()
            End Set
        End Property
        'Hiding properties
        <Browsable(False)> Overloads Property Calendar() As CalendarOptions
            Get
                Return MyBase.Calendar
            End Get
            Set(Value As CalendarOptions)
                ' Do nothing
            End Set
        End Property
        <Browsable(False)> Overloads Property Checked() As Boolean
            Get
                Return MyBase.Checked
            End Get
            Set(Value As Boolean)
                ' Do nothing
            End Set
        End Property
        <Browsable(False)> Overloads Property AutoDropDown() As Boolean
            Get
                Return MyBase.AutoDropDown
            End Get
            Set(Value As Boolean)
                ' Do nothing
            End Set
        End Property
        ''' <summary>
        ''' Like the other hidden properties, the setter ignores writes, so the designer or code
        ''' cannot turn off the spinner or custom format set in the constructor.
        ''' </summary>
        <Browsable(False)> Overloads Property ShowUpDown() As Boolean
            Get
                Return MyBase.ShowUpDown
            End Get
            Set(Value As Boolean)
                ' Do nothing
            End Set
        End Property
        <Browsable(False)> Overloads Property ShowCheckBox() As Boolean
            Get
                Return MyBase.ShowCheckBox
            End Get
            Set(Value As Boolean)
                ' Do nothing
            End Set
        End Property
        <Browsable(False)> Overloads Property Format() As DateTimePickerFormat
            Get
                Return MyBase.Format
            End Get
            Set(Value As DateTimePickerFormat)
                ' Do nothing
            End Set
        End Property

        ''' <summary>
        ''' The clicked text is mapped to a month; text that matches no name leaves 0 and nothing
        ''' changes. Day 1 exists in every month, so building the new date cannot fail for any year
        ''' and month.
        ''' </summary>
        Private Sub mnu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
            Dim iMonth As Integer = 0
            Select Case e.ClickedItem.Text
                Case M1_JAN : iMonth = 1
                Case M2_FEB : iMonth = 2
                Case M3_MAR : iMonth = 3
                Case M4_APR : iMonth = 4
                Case M5_MAY : iMonth = 5
                Case M6_JUN : iMonth = 6
                Case M7_JLY : iMonth = 7
                Case M8_AUG : iMonth = 8
                Case M9_SPT : iMonth = 9
                Case M10_OCT : iMonth = 10
                Case M11_NOV : iMonth = 11
                Case M12_DEC : iMonth = 12
            End Select
            If iMonth > 0 Then
                If Not IsEmpty Then
                    Value = New DateTime(Value.Year, iMonth, 1)
                Else
                    Value = New DateTime(Now.Date.Year, iMonth, 1)
                End If
                ' Focus is forced back to the picker after the menu closes, so keyboard input
                ' continues in the control.
                Me.FocusForced()
            End If
        End Sub

        ''' <summary>
        ''' When a value exists, the current month's item is highlighted as the menu opens.
        ''' </summary>
        Private Sub mnu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
            If Not IsEmpty Then
                mnu.Items(Value.Month - 1).Select()
            End If
        End Sub

        ''' <summary>
        ''' A MinValue date gets a single-space format so the field looks empty. Otherwise the
        ''' format is chosen from CenturyOn and FormatMonthName. A non-Custom format clears
        ''' CustomFormat.
        ''' </summary>
        Protected Overrides Sub SetCustomFormat()
            If Format = DateTimePickerFormat.Custom Then
                If Options.CenturyOn Then
                    If Value = DateTime.MinValue Then
                        CustomFormat = " "
                    Else
                        If FormatMonthName Then
                            CustomFormat = MMMyyyy
                        Else
                            CustomFormat = MMyyyy
                        End If
                    End If
                Else
                    If Value = DateTime.MinValue Then
                        CustomFormat = " "
                    Else
                        If FormatMonthName Then
                            CustomFormat = MMMyy
                        Else
                            CustomFormat = MMyy
                        End If
                    End If
                End If
            Else
                CustomFormat = Nothing
            End If
        End Sub

        ''' <summary>
        ''' This makes the same four-way choice as SetCustomFormat but never returns the blank
        ''' format used for MinValue.
        ''' </summary>
        Friend Function GetFormat() As String
            If Options.CenturyOn Then
                If FormatMonthName Then
                    Return MMMyyyy
                Else
                    Return MMyyyy
                End If
            Else
                If FormatMonthName Then
                    Return MMMyy
                Else
                    Return MMyy
                End If
            End If
        End Function

        Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
            MyBase.OnValueChanged(eventargs)
            If Not IsEmpty Then
                ' After listeners have seen the change, the day is reset to 1. This assignment may
                ' run this method again, but that pass produces the same date.
                Value = New DateTime(Value.Year, Value.Month, 1)
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyDown(e)
            Select Case e.KeyCode
                ' After base key handling, F4 opens the month menu and is marked handled so it
                ' goes no further.
                Case Keys.F4
                    ShowMonthDropdown()
                    e.Handled = True
            End Select
        End Sub

        ''' <summary>
        ''' The control's location is converted to screen coordinates through its parent. The point
        ''' is then shifted right by the control width for left alignment, or left by the menu width
        ''' otherwise, and converted back to client coordinates for Show. Example: left alignment
        ''' with a 120-wide control puts the menu at the control's right edge.
        ''' </summary>
        Protected Overridable Sub ShowMonthDropdown()
            Dim screenLoc As Point
            screenLoc = Me.Location
            If Not Me.FindForm Is Nothing Then
                Dim fForm As Form = Me.FindForm()
                screenLoc = Me.Parent.PointToScreen(Me.Location)
            End If

            If DropDownAlign = LeftRightAlignment.Left Then
                screenLoc.X += Width
            Else
                screenLoc.X -= mnu.Width
            End If
            mnu.Show(Me, Me.PointToClient(screenLoc))
            Me.Focus()
        End Sub


    End Class

End Namespace
