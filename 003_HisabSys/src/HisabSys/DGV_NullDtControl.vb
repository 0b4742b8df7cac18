' Hosts the null-capable date picker as a DataGridView editing control. The grid assigns
' EditingControlDataGridView and the row index. It pushes cell text in through
' EditingControlFormattedValue and reads it back through GetEditingControlFormattedValue, where an
' empty picker gives an empty string. The first value change after the grid is attached sets
' valueChanged and tells the grid that the cell is dirty. Later changes stay silent until the grid
' clears EditingControlValueChanged through its setter.
Namespace HisabSys
''' <summary>
''' Editing control hosted by the grid while a NullDtPickerCell is in edit mode: the null-date
''' picker. It marks the cell dirty when its value changes while focused.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Friend Class DGV_NullDtControl
    Inherits Controls.DateTimePicker
    Implements IDataGridViewEditingControl

    Private dataGridViewControl As DataGridView
    Private valueChanged As Boolean
    Private rowIndex As Integer

    Public Sub New()
        ' Tab moves between cells through the grid, so the hosted control is kept out of the tab
        ' order.
        Me.TabStop = False
    End Sub

    Public Overridable Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Overridable Property EditingControlFormattedValue() As Object _
        Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting)
        End Get
        Set(ByVal value As Object)
            Dim s As String = TryCast(value, String)
            ' Only a String that IsDate accepts sets a date. Nothing, blank or whitespace text,
            ' unparsable text and any non-String value all empty the picker.
            If s Is Nothing OrElse s.Trim.Length = 0 OrElse Not IsDate(s) Then
                Me.Value = Nothing
            Else
                Me.Value = CDate(s)
            End If
        End Set
    End Property

    Public Overridable Property EditingControlRowIndex() As Integer _
        Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndex
        End Get
        Set(ByVal value As Integer)
            rowIndex = value
        End Set
    End Property

    Public Overridable Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueChanged
        End Get
        Set(ByVal value As Boolean)
            valueChanged = value
        End Set
    End Property

    Public Overridable ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return Cursors.Default
        End Get
    End Property

    Public Overridable ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Overridable Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        ' Alpha is forced to 255, so the calendar gets an opaque colour even when the cell style's
        ' back colour is transparent or translucent.
        Me.CalendarMonthBackground = Color.FromArgb(255, dataGridViewCellStyle.BackColor)
    End Sub

    Public Overridable Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Masking with Keys.KeyCode drops the modifiers, so Shift+Left also stays with the picker.
        ' Arrow, Home, End, Page and Delete keys are always kept by the picker. Any other key goes
        ' to the picker only when the grid does not claim it.
        Select Case keyData And Keys.KeyCode
            Case Keys.Right, Keys.Left, Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.Delete, Keys.PageUp, Keys.PageDown
                Return True
            Case Else
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    ''' <summary>
    ''' The date in the column's format, or "" while the picker is empty.
    ''' </summary>
    Public Overridable Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        ' bIsNullCur, from the base picker, marks the empty state. Otherwise the date comes out in
        ' the current culture's short date format, which the setter above accepts again through
        ' IsDate.
        If Me.bIsNullCur Then Return ""
        Return Me.Value.ToShortDateString()
    End Function

    ''' <summary>
    ''' No preparation is done, and selectAll is ignored.
    ''' </summary>
    Public Overridable Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        MyBase.OnValueChanged(eventargs)
        ' The null check skips changes made before the grid attaches the control. The flag limits
        ' NotifyCurrentCellDirty to one call per edit until the grid resets
        ' EditingControlValueChanged.
        If Not valueChanged AndAlso dataGridViewControl IsNot Nothing Then
            valueChanged = True
            dataGridViewControl.NotifyCurrentCellDirty(True)
        End If
    End Sub
End Class
End Namespace
