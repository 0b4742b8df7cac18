' Provides a month-and-year column cell for a DataGridView, together with the editing control the
' grid hosts while such a cell is edited. The cell keeps its display options and default-value
' rule in its own fields and turns them into a Style.Format pattern. It copies these settings onto
' the editing control in InitializeEditingControl, and again whenever a setter runs for the row
' that owns the editor. The editing control holds either a date moved to the first of its month or
' a null state shown as blank text, and it marks the grid's current cell dirty when its value
' changes.
Imports HisabSys.SystemData
Imports System.Windows.Forms

Namespace HisabSys
#Region "DGV MonthYrControl"

''' <summary>
''' Editing control returned by MonthYrCell.EditType. The grid sets EditingControlDataGridView and
''' EditingControlRowIndex before use, and the realDate flag decides whether Value reports the
''' picker's date or DBNull.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class DGV_MonthYrControl
    Inherits HisabSys.Controls.MonthYrPicker
    Implements System.Windows.Forms.IDataGridViewEditingControl

    Dim dataGridView As DataGridView
    Private _valueChanged As Boolean = False
    Dim rowIndex As Integer
    ''' <summary>
    ''' Back colour saved before the null highlight is applied, so OnValueChanged can restore it.
    ''' The guards in ApplyCellStyleToEditingControl keep it from ever holding the highlight colour
    ''' itself.
    ''' </summary>
    Dim oldBackColo As Color = Me.BackColor
    ''' <summary>
    ''' False while the control shows no date. Value then returns DBNull and ToShortDateString
    ''' returns an empty string.
    ''' </summary>
    Dim realDate As Boolean = True
    Dim oldFormat As DateTimePickerFormat

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property EditingControlFormattedValue() As _
        Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' Gives empty text when no date is held; otherwise gives the picker's date as a short
            ' date string in the current culture.
            Return Me.ToShortDateString()
        End Get
        Set(ByVal value As Object)
            ' Only string input is handled. Text that IsDate accepts is parsed and stored, any
            ' other text clears the value to DBNull, and non-string values leave the control
            ' unchanged.
            If TypeOf value Is String Then
                If IsDate(value) Then
                    Me.Value = Date.Parse(DirectCast(value, String))
                Else
                    Me.Value = DBNull.Value
                End If
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.EditingControlFormattedValue
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As  _
        System.Windows.Forms.DataGridViewCellStyle) Implements  _
        System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl

        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor

        ' Under the Null rule the control is tinted with a fixed pink colour to mark an empty
        ' entry. The comparison against that colour stops a repeated call from saving the tint as
        ' the colour to restore.
        If Me.DefaultValueBy = eDefaDateValueBy.Null Then
            If Me.oldBackColo <> Color.FromArgb(250, 150, 150) Then
                Me.oldBackColo = Me.BackColor
            End If
            Me.BackColor = Color.FromArgb(250, 150, 150)
        Else
            If Me.oldBackColo <> Color.FromArgb(250, 150, 150) Then
                Me.oldBackColo = Me.BackColor
            End If
        End If

    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndex
        End Get
        Set(ByVal value As Integer)
            rowIndex = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Modifier bits are masked off, so Shift+Left is treated like Left. Navigation keys stay
        ' with the picker, and every other key goes back to the grid.
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridView
        End Get

        Set(ByVal value As DataGridView)
            dataGridView = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged

        Get
            Return _valueChanged
        End Get

        Set(ByVal value As Boolean)
            _valueChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

#Region "Override control functions"
    ''' <summary>
    ''' Runs on every base value change. The first change after EditingControlValueChanged is
    ''' cleared marks the cell dirty and, under the Null rule, removes the highlight by restoring
    ''' the saved back colour.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell  
        ' have changed. 
        If Not _valueChanged Then
            _valueChanged = True
            dataGridView.NotifyCurrentCellDirty(True)
            If Me.DefaultValueBy = eDefaDateValueBy.Null Then
                If MyBase.BackColor <> oldBackColo Then MyBase.BackColor = oldBackColo
            End If
        End If
        EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

    ''' <summary>
    ''' Shadows the base Value so DBNull can be stored and read. Setting DBNull hides the text,
    ''' while setting a date keeps only its year and month; for example, 15 March 2024 is stored as
    ''' 1 March 2024.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Value() As Object
        Get
            If Me.realDate Then
                Return MyBase.Value
            Else
                Return DBNull.Value
            End If
        End Get

        Set(ByVal value As Object)
            If Convert.IsDBNull(value) Then
                Me.realDate = False
                Me.oldFormat = Me.Format
                ' A single-space custom format makes the picker display blank text while the base
                ' date stays as it was.
                Me.Format = DateTimePickerFormat.Custom
                Me.CustomFormat = " "
            Else
                ' Leaving the null state puts back the display pattern from GetFormat before the
                ' date is assigned.
                If Not Me.realDate Then Me.CustomFormat = GetFormat()
                Me.realDate = True
                ' The converted date is assigned first so its year and month can be read back to
                ' build the first-of-month value.
                MyBase.Value = Convert.ToDateTime(value)
                MyBase.Value = New Date(MyBase.Value.Year, MyBase.Value.Month, 1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing below runs when bIsNullCur is True. Delete clears the control unless NoDelKeySupport
    ''' is set, and any other key pressed while the control is blank brings the date text back. Both
    ''' paths still pass the key on to the base handler.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If Not bIsNullCur Then
            If e.KeyCode = Keys.Delete Then
                If Not Options.NoDelKeySupport Then
                    ' The value moves through MinDate and then a real month before DBNull, so the
                    ' base date is changed before the text is blanked. That middle month is the
                    ' current one under the Null rule; otherwise it is the current cell's
                    ' DefaultNewRowValue.
                    Me.Value = MinDate
                    If Me.DefaultValueBy = eDefaDateValueBy.Null Then
                        Me.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, 1)
                    Else
                        Me.Value = Me.dataGridView.CurrentCell.DefaultNewRowValue
                    End If
                    Me.Value = DBNull.Value
                End If

            Else
                If Not realDate Then
                    Me.CustomFormat = GetFormat()
                    Me.realDate = True
                End If
            End If
        End If
        MyBase.OnKeyDown(e)
    End Sub

    '''Don't Remove this function
    Public Overloads Function ToShortDateString() As String
        If Not realDate Then
            Return String.Empty
        Else
            Return CDate(Me.Value).ToShortDateString
        End If
    End Function

    ''' <summary>
    ''' Opens the month menu just below the current cell, 15 pixels right of its left edge. The
    ''' point is taken in grid coordinates, converted to screen coordinates and then to this
    ''' control's client coordinates. Without a grid no menu is shown, and focus returns to the
    ''' control either way.
    ''' </summary>
    Protected Overrides Sub ShowMonthDropdown()
        Dim calbasePt As Point = MyBase.Location
        If dataGridView IsNot Nothing Then
            Dim cellRect As Rectangle = dataGridView.GetCellDisplayRectangle(dataGridView.CurrentCellAddress.X, dataGridView.CurrentCellAddress.Y, False)
            calbasePt = cellRect.Location
            calbasePt.X = calbasePt.X + 15
            calbasePt.Y = cellRect.Bottom
        End If

        If DropDownAlign = LeftRightAlignment.Left Then
        End If

        If dataGridView IsNot Nothing Then
            Me.mnu.Show(Me, Me.PointToClient(Me.dataGridView.PointToScreen(calbasePt)))
        End If
        If Options.NoDelKeySupport Then
        End If
        Me.Focus()
    End Sub
#End Region
End Class
#End Region

#Region "DGV MonthYrCell"

''' <summary>
''' Text box cell typed as Date whose display pattern is rebuilt from CenturyOn and FormatMonthName
''' before formatting; its options are pushed to the shared editing control.
''' </summary>
Friend Class MonthYrCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        SetCenturyFormat()
    End Sub
    Const MMyy As String = "MM/yy"
    Const MMyyyy As String = "MM/yyyy"
    Const MMMyy As String = "MMM/yy"
    Const MMMyyyy As String = "MMM/yyyy"

    ''' <summary>
    ''' CenturyOn picks a four-digit year and FormatMonthName an abbreviated month name. March 2024
    ''' shows as "03/24" with both off and "Mar/2024" with both on.
    ''' </summary>
    Friend Sub SetCenturyFormat()
        If Me.CenturyOn Then
            If Me.FormatMonthName Then
                Style.Format = MMMyyyy
            Else
                Style.Format = MMyyyy
            End If
        Else
            If Me.FormatMonthName Then
                Style.Format = MMMyy
            Else
                Style.Format = MMyy
            End If
        End If
    End Sub

#Region "inherited_properties"
    ''' <summary>
    ''' Called by the grid when editing starts. The editor may last have served another cell, so
    ''' every option is copied from this cell before the value is loaded.
    ''' </summary>
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)

        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)

        Dim ctl As DGV_MonthYrControl = TryCast(Me.DataGridView.EditingControl, DGV_MonthYrControl)

        If Not ctl Is Nothing Then
            With ctl.Options
                .CenturyOn = CenturyOn
                .NoDelKeySupport = NoDelKeySupport
                .NullValue = NullValue
                .UpDnKeySupport = UpDnKeySupport
            End With
            With ctl
                .DefaultValue = DefaultValue
                .DefaultValueBy = DefaultValueBy
                .FormatMonthName = FormatMonthName
            End With
        End If

        SetCenturyFormat()

        Dim tstr As Object = Nothing
        ' If reading the cell value throws, the editor keeps its current value, with the options
        ' already copied.
        Try
            tstr = Me.Value
        Catch ex As Exception
            Return
        End Try

        ' A DBNull or empty cell clears the editor's value.
        If Not tstr Is DBNull.Value AndAlso tstr IsNot Nothing Then
            ctl.Value = CDate(tstr)
        Else
            ctl.Value = DBNull.Value
        End If
    End Sub

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        ' Rebuilds the pattern before base formatting, so a flag changed without SetCenturyFormat,
        ' such as FormatMonthName, still takes effect.
        SetCenturyFormat()
        Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    Public Overrides Function ToString() As String
        Return "MonthYrCell { ColIndex=" & ColumnIndex.ToString(Globalization.CultureInfo.CurrentCulture) & ", RowIndex=" & RowIndex.ToString(Globalization.CultureInfo.CurrentCulture) & " }"
    End Function

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(DGV_MonthYrControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Date)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return GetDefaultNewRowValue()
        End Get
    End Property

    ''' <summary>
    ''' Under the Null rule the result is DBNull; otherwise it is a date moved to the first of its
    ''' month, so Now on 17 August gives 1 August. Because vdefault is an Object, its Year and Month
    ''' reads are late bound.
    ''' </summary>
    Friend Function GetDefaultNewRowValue() As Object
        SetCenturyFormat()

        Dim vdefault As Object = Nothing

        Select Case DefaultValueBy
            Case eDefaDateValueBy.Now
                vdefault = Date.Now.Date
            Case eDefaDateValueBy.Default
                vdefault = SystemData.Master.Default_dt.Date
            Case eDefaDateValueBy.Any
                vdefault = DefaultValue.Date
            Case eDefaDateValueBy.Null
                vdefault = DBNull.Value
        End Select

        If Not DefaultValueBy = eDefaDateValueBy.Null Then vdefault = New Date(vdefault.Year, vdefault.Month, 1)
        Return vdefault
    End Function

    Public Overrides Function Clone() As Object
        ' Base Clone copies only base-cell state, so each custom option is copied here. The clone
        ' belongs to no row, so its setters leave any editing control alone.
        Dim dataGridViewCell As MonthYrCell = TryCast(MyBase.Clone, MonthYrCell)

        If Not dataGridViewCell Is Nothing Then
            With dataGridViewCell
                .CenturyOn = CenturyOn
                .NoDelKeySupport = NoDelKeySupport
                .NullValue = NullValue
                .UpDnKeySupport = UpDnKeySupport
                .DefaultValue = DefaultValue
                .DefaultValueBy = DefaultValueBy
                .FormatMonthName = FormatMonthName
            End With
        End If

        Return dataGridViewCell
    End Function

#End Region
#Region "addons"

    '' Return the cells DataGridView's EditingControl as a DGV_MonthYrControl.  
    Private ReadOnly Property EditingTNumEditBox() As DGV_MonthYrControl
        Get
            ' Returns Nothing when the grid has no editing control or has one of another type.
            Return TryCast(DataGridView.EditingControl, DGV_MonthYrControl)
        End Get
    End Property

    '' Returns true if this cell owns the DataGridView's EditingControl.  
    Private Function OwnsEditingControl(ByVal rowIndex As Integer) As Boolean
        ' A row index of -1 covers shared rows and cells outside a row. Ownership is matched on
        ' row index alone; the column is not compared.
        If rowIndex = -1 OrElse DataGridView Is Nothing Then
            Return False
        End If

        Dim editingControl As DGV_MonthYrControl = TryCast(DataGridView.EditingControl, DGV_MonthYrControl)
        Return Not editingControl Is Nothing AndAlso rowIndex = (CType(editingControl, IDataGridViewEditingControl)).EditingControlRowIndex
    End Function

#End Region

#Region "Properties Of Custom Cell"

#Region "Century On/Off=False"
    ''' <summary>
    ''' Each option setter returns early when the value is unchanged and otherwise calls its Set
    ''' method with this cell's RowIndex. Those Set methods also accept an explicit row and push the
    ''' value to the editor only when this row owns it.
    ''' </summary>
    Private CenturyOn_v As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Property CenturyOn() As Boolean
        Get
            Return CenturyOn_v
        End Get
        Set(ByVal Value As Boolean)
            If CenturyOn_v = Value Then Return
            SetCenturyOn(RowIndex, Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other Set methods, this one also rebuilds the display pattern.
    ''' </summary>
    Friend Sub SetCenturyOn(ByVal rowIndex As Integer, ByVal value As Boolean)
        CenturyOn_v = value
        If OwnsEditingControl(rowIndex) Then
            EditingTNumEditBox.Options.CenturyOn = value
        End If
        SetCenturyFormat()
    End Sub
#End Region

#Region "NoDelKeySupport=False"
    Private noDelKeySupport_v As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Property NoDelKeySupport() As Boolean
        Get
            Return noDelKeySupport_v
        End Get
        Set(ByVal Value As Boolean)
            If noDelKeySupport_v = Value Then Return
            SetNoDelKeySupport(RowIndex, Value)
        End Set
    End Property

    ''' <summary>
    ''' Goes to the editor's Options, which OnKeyDown reads to decide whether Delete clears the
    ''' value.
    ''' </summary>
    Friend Sub SetNoDelKeySupport(ByVal rowIndex As Integer, ByVal value As Boolean)
        noDelKeySupport_v = value
        If OwnsEditingControl(rowIndex) Then
            EditingTNumEditBox.Options.NoDelKeySupport = value
        End If
    End Sub
#End Region

#Region "UpDnKeySupport=True"

    Private UpDnKeySupport_v As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
    Property UpDnKeySupport() As Boolean
        Get
            Return UpDnKeySupport_v
        End Get
        Set(ByVal Value As Boolean)
            If UpDnKeySupport_v = Value Then Return
            SetUpDnKeySupport(RowIndex, Value)
        End Set
    End Property

    Friend Sub SetUpDnKeySupport(ByVal rowIndex As Integer, ByVal value As Boolean)
        UpDnKeySupport_v = value
        If OwnsEditingControl(rowIndex) Then
            EditingTNumEditBox.Options.UpDnKeySupport = value
        End If
    End Sub
#End Region

#Region "NullValue=null"
    ''' <summary>
    ''' Stored and forwarded to the editor's Options.NullValue; the cell itself does not read it
    ''' elsewhere.
    ''' </summary>
    Private NullValue_v As String = "null"
    <System.ComponentModel.DefaultValue("null")> _
    Property NullValue() As String
        Get
            Return NullValue_v
        End Get
        Set(ByVal Value As String)
            If NullValue_v = Value Then Return
            SetNullValue(RowIndex, Value)
        End Set
    End Property

    Friend Sub SetNullValue(ByVal rowIndex As Integer, ByVal value As String)
        NullValue_v = value
        If OwnsEditingControl(rowIndex) Then
            EditingTNumEditBox.Options.NullValue = value
        End If
    End Sub
#End Region

#Region "DefaultNewRowValue By Date"

    ''' <summary>
    ''' Seeded from Master.Default_dt when the cell is created. GetDefaultNewRowValue uses it only
    ''' under the Any rule.
    ''' </summary>
    Private DefaultValue_v As Date = Master.Default_dt.Date
    <System.ComponentModel.DefaultValue(GetType(Date), "Nothing")> _
    Property DefaultValue() As Date
        Get
            Return DefaultValue_v
        End Get
        Set(ByVal Value As Date)
            If Date.Compare(DefaultValue_v, Value) = 0 Then Return
            SetDefaultValue(RowIndex, Value)
        End Set
    End Property

    Friend Sub SetDefaultValue(ByVal rowIndex As Integer, ByVal value As Date)
        DefaultValue_v = value
        If OwnsEditingControl(rowIndex) Then
            EditingTNumEditBox.DefaultValue = value
        End If
    End Sub

    ''' <summary>
    ''' Null is the starting rule, so new rows begin as DBNull and the editor shows the pink
    ''' highlight.
    ''' </summary>
    Private DefaultValueBy_v As eDefaDateValueBy = eDefaDateValueBy.Null

    <System.ComponentModel.DefaultValue(GetType(eDefaDateValueBy), "Null")> _
    Property DefaultValueBy() As eDefaDateValueBy
        Get
            Return DefaultValueBy_v
        End Get
        Set(ByVal Value As eDefaDateValueBy)
            If DefaultValueBy_v = Value Then Return
            SetDefaultValueBy(RowIndex, Value)
        End Set
    End Property

    ''' <summary>
    ''' The editor reads this in ApplyCellStyleToEditingControl, OnValueChanged and OnKeyDown.
    ''' </summary>
    Friend Sub SetDefaultValueBy(ByVal rowIndex As Integer, ByVal value As eDefaDateValueBy)
        DefaultValueBy_v = value
        If OwnsEditingControl(rowIndex) Then
            EditingTNumEditBox.DefaultValueBy = value
        End If
    End Sub
#End Region

#Region "Show Month Name"
    Private FormatMonthName_v As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Property FormatMonthName() As Boolean
        Get
            Return FormatMonthName_v
        End Get
        Set(ByVal Value As Boolean)
            If FormatMonthName_v = Value Then Return
            SetFormatMonthName(RowIndex, Value)
        End Set
    End Property

    ''' <summary>
    ''' The pattern is not rebuilt here; GetFormattedValue rebuilds it the next time the cell is
    ''' formatted.
    ''' </summary>
    Friend Sub SetFormatMonthName(ByVal rowIndex As Integer, ByVal value As Boolean)
        FormatMonthName_v = value
        If OwnsEditingControl(rowIndex) Then
            EditingTNumEditBox.FormatMonthName = value
        End If
    End Sub
#End Region

#End Region

End Class

#End Region

End Namespace
