' A DataGridView cell holds a Decimal value that is edited through a DGV_NumBoxControl. Its
' settings live in private fields. The DecimalLength and AllowNegative setters also pass a new
' value to the editing control, but only when that control is editing this cell's row.
' InitializeEditingControl copies all the settings into the control each time editing begins.
' GetFormattedValue applies blank-for-zero when the value is displayed, and Clone copies every
' field, so a template cell hands its settings to the cells made from it.
Imports System.ComponentModel
Imports System.Globalization

Namespace HisabSys
''' <summary>
''' Cell of a NumBoxColumn: a decimal value edited in a DGV_NumBoxControl, shown with
''' DecimalLength decimals, blank for zero when ShowNullWhenZero.
''' </summary>
Public Class NumBoxCell
    Inherits DataGridViewTextBoxCell

    Private DecimalLength_v As Integer = 2
    Private AllowNegative_v As Boolean = True
    Private ShowNullWhenZero_v As Boolean = False
    Private CalculatorSupport_v As Boolean = False
    Private DefaultValue_v As Decimal = 0D

    Public Sub New()
    End Sub

    <DefaultValue(2)> _
    Public Property DecimalLength() As Integer
        Get
            Return DecimalLength_v
        End Get
        Set(ByVal value As Integer)
            SetDecimalLength(Me.RowIndex, value)
        End Set
    End Property

    ''' <summary>
    ''' Friend so the caller can name the row: a cell in a shared row reports RowIndex -1, and then
    ''' only the stored field changes.
    ''' </summary>
    Friend Sub SetDecimalLength(ByVal rowIndex As Integer, ByVal value As Integer)
        DecimalLength_v = value
        If OwnsEditingControl(rowIndex) Then EditingNumBox.EntryNumber.DecimalLength = value
    End Sub

    <DefaultValue(True)> _
    Public Property AllowNegative() As Boolean
        Get
            Return AllowNegative_v
        End Get
        Set(ByVal value As Boolean)
            EnableNegative(Me.RowIndex, value)
        End Set
    End Property

    Friend Sub EnableNegative(ByVal rowIndex As Integer, ByVal value As Boolean)
        AllowNegative_v = value
        If OwnsEditingControl(rowIndex) Then EditingNumBox.EntryNumber.AllowNegative = value
    End Sub

    <DefaultValue(False)> _
    Public Property ShowNullWhenZero() As Boolean
        Get
            Return ShowNullWhenZero_v
        End Get
        Set(ByVal value As Boolean)
            EnableShowNullWhenZero(Me.RowIndex, value)
        End Set
    End Property

    ''' <summary>
    ''' This setter does not touch the editing control; the flag only takes effect in
    ''' GetFormattedValue when the cell is redrawn.
    ''' </summary>
    Friend Sub EnableShowNullWhenZero(ByVal rowIndex As Integer, ByVal value As Boolean)
        ShowNullWhenZero_v = value
    End Sub

    <DefaultValue(False)> _
    Public Property CalculatorSupport() As Boolean
        Get
            Return CalculatorSupport_v
        End Get
        Set(ByVal value As Boolean)
            ' The flag is read only in InitializeEditingControl, so a change shows the next time
            ' editing begins.
            CalculatorSupport_v = value
        End Set
    End Property

    Public Property DefaultValue() As Decimal
        Get
            Return DefaultValue_v
        End Get
        Set(ByVal value As Decimal)
            ' This is also what DefaultNewRowValue returns, so the grid gives it to this cell in
            ' the new row.
            DefaultValue_v = value
        End Set
    End Property

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(DGV_NumBoxControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Decimal)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return DefaultValue_v
        End Get
    End Property

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The base call runs first, then the control gets this cell's settings; a formatted value
        ' that is Nothing or not a String leaves the text empty.
        Dim ctl As DGV_NumBoxControl = TryCast(DataGridView.EditingControl, DGV_NumBoxControl)
        If ctl IsNot Nothing Then
            ctl.EntryNumber.DecimalLength = DecimalLength_v
            ctl.EntryNumber.AllowNegative = AllowNegative_v
            ctl.Calculator.SupportOn = CalculatorSupport_v
            Dim s As String = TryCast(initialFormattedValue, String)
            ctl.Text = If(s, "")
        End If
    End Sub

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        ' The cell shows blank only when the flag is on and the value is numeric and equal to
        ' zero. For example, 0.00 gives "", while 0.5 or DBNull fall through to the base
        ' formatting.
        If ShowNullWhenZero_v AndAlso value IsNot Nothing AndAlso value IsNot DBNull.Value AndAlso IsNumeric(value) AndAlso CDec(value) = 0D Then
            Return ""
        End If
        Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    Public Overrides Function Clone() As Object
        ' The base clone does not know these private fields, so each one is copied here; without
        ' this, cloned cells would revert to the defaults.
        Dim cell As NumBoxCell = TryCast(MyBase.Clone(), NumBoxCell)
        If cell IsNot Nothing Then
            cell.DecimalLength_v = DecimalLength_v
            cell.AllowNegative_v = AllowNegative_v
            cell.ShowNullWhenZero_v = ShowNullWhenZero_v
            cell.CalculatorSupport_v = CalculatorSupport_v
            cell.DefaultValue_v = DefaultValue_v
        End If
        Return cell
    End Function

    Public Overrides Function ToString() As String
        Return "NumBoxCell { ColIndex=" + Me.ColumnIndex.ToString(CultureInfo.CurrentCulture) + ", RowIndex=" + Me.RowIndex.ToString(CultureInfo.CurrentCulture) + " }"
    End Function

    Private ReadOnly Property EditingNumBox() As DGV_NumBoxControl
        Get
            ' This can be Nothing, so it is only used after OwnsEditingControl returns True.
            Return TryCast(DataGridView.EditingControl, DGV_NumBoxControl)
        End Get
    End Property

    Private Function OwnsEditingControl(ByVal rowIndex As Integer) As Boolean
        ' A row index of -1 or a cell not yet in a grid cannot own the control, and the check
        ' returns before DataGridView is dereferenced.
        If rowIndex = -1 OrElse DataGridView Is Nothing Then Return False
        Dim editingCtl As DGV_NumBoxControl = TryCast(DataGridView.EditingControl, DGV_NumBoxControl)
        ' Ownership is decided by row alone, read through
        ' IDataGridViewEditingControl.EditingControlRowIndex.
        Return editingCtl IsNot Nothing AndAlso rowIndex = DirectCast(editingCtl, IDataGridViewEditingControl).EditingControlRowIndex
    End Function
End Class
End Namespace
