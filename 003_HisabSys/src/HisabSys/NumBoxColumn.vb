' Builds a DataGridView column for decimal numbers whose settings are kept on a NumBoxCell
' template and copied to the matching cell of every existing row. Each of the five settings reads
' its value from the template through EditCellTemplate. Each setter writes the template first and
' then, if the column sits in a grid, walks every row by index and updates that row's NumBoxCell
' in this column. The constructor must install the template before any setting is read.
' DecimalLength also keeps the column's "F" display format in step with the cells.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Drawing

Namespace HisabSys
''' <summary>
''' Numeric text-box column. It is right-aligned, sorts automatically and is shown with fixed-point
''' format "F" plus DecimalLength.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.NumericUpDown))> _
Public Class NumBoxColumn
    Inherits DataGridViewTextBoxColumn

    ''' <summary>
    ''' Upper limit of DecimalLength, so formats range from "F0" to "F6".
    ''' </summary>
    Private Const m_allowMaxDecimalLength As Integer = 6

    Public Sub New()
        ' Must come before DecimalLength is read below. That read goes through EditCellTemplate,
        ' which throws without a NumBoxCell template.
        MyBase.CellTemplate = New NumBoxCell()
        ' Automatic mode lets a header click sort the grid by this column's cell values.
        SortMode = DataGridViewColumnSortMode.Automatic
        ' Right alignment goes on the column's default style, so a cell or row style can still
        ' override it.
        MyBase.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' E.g. DecimalLength 2 gives "F2", so 98.6 shows as 98.60.
        MyBase.DefaultCellStyle.Format = "F" & DecimalLength.ToString
    End Sub

    ''' <summary>
    ''' Hidden from the property grid and left out of designer code, so the template always comes
    ''' from the constructor rather than from serialized settings.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Unlike the date columns, this accepts Nothing, NumBoxCell or any class derived from
            ' it.
            Dim valueSetting = TryCast(value, NumBoxCell)
            ' Nothing passes this check; a plain DataGridViewTextBoxCell fails the TryCast and
            ' throws.
            If value IsNot Nothing AndAlso valueSetting Is Nothing Then
                Throw New InvalidCastException("Value provided for CellTemplate must be of type NumBoxCell or derive from it.")
            End If
            ' After a Nothing is stored here, every later read or write of the five settings
            ' throws through EditCellTemplate.
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Every setting reaches the template only through this property, which throws instead of
    ''' returning Nothing, so callers need no null check.
    ''' </summary>
    Private ReadOnly Property EditCellTemplate() As NumBoxCell
        Get
            Dim cell = TryCast(Me.CellTemplate, NumBoxCell)
            If cell Is Nothing Then
                Throw New InvalidOperationException("NumBoxColumn does not have a NumBoxCell.")
            End If
            Return cell
        End Get
    End Property


    ''' <summary>
    ''' The designer treats 0 as unchanged. Values outside 0 to 6 throw.
    ''' </summary>
    <DefaultValue(0), Category("Appearance"), Description("The decimal length of cell value.")> _
    Public Property DecimalLength() As Integer
        Get
            ' The value comes from the template, not from any cell already in the grid.
            Return EditCellTemplate.DecimalLength
        End Get
        Set(ByVal value As Integer)
            ' E.g. 7 or -1 throws before the format or any cell is changed.
            If value < 0 OrElse value > m_allowMaxDecimalLength Then
                Throw New ArgumentOutOfRangeException("The DecimalLength must be between 0 and " & m_allowMaxDecimalLength.ToString & ".")
            End If
            ' Keeps the column format matched to the new length, so value 3 makes the format "F3".
            MyBase.DefaultCellStyle.Format = "F" & value.ToString
            EditCellTemplate.DecimalLength = value

            ' A column not yet in a grid only updates its template; cells made later are cloned
            ' from it.
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    ' SharedRow gives the row without unsharing it, so the loop doesn't copy
                    ' shared rows. Because a shared cell has no row index of its own, rowIndex is
                    ' passed in.
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    ' Me.Index selects this column's cell; the TryCast skips any row whose cell
                    ' here isn't a NumBoxCell.
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NumBoxCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetDecimalLength(rowIndex, value)
                    End If
                Next
                ' Repaints the column so existing cells show the new format at once.
                DataGridView.InvalidateColumn(Index)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The attribute only tells the designer which value counts as unchanged; the starting value
    ''' itself comes from the NumBoxCell template.
    ''' </summary>
    <DefaultValue(True), Category("Appearance"), Description("Whether negative sign is allowed or not.")> _
    Public Property AllowNegative() As Boolean
        Get
            Return EditCellTemplate.AllowNegative
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.AllowNegative = value
            ' Unlike DecimalLength and ShowNullWhenZero, this setter ends without
            ' InvalidateColumn, so cells already painted are not redrawn by it.
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NumBoxCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.EnableNegative(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ' a=98.6
    ' a.ToString("F1") = 98.6
    ' a.ToString("F2") = 98.60
    ' a.ToString("F3") = 98.600
    <DefaultValue(False), Category("Appearance"), Description("Whether show null when value is zero or not.")> _
    Public Property ShowNullWhenZero() As Boolean
        Get
            Return EditCellTemplate.ShowNullWhenZero
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.ShowNullWhenZero = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NumBoxCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.EnableShowNullWhenZero(rowIndex, value)
                    End If
                Next
                ' Repaints so cells holding zero are redrawn under the new setting.
                DataGridView.InvalidateColumn(Index)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column name CalculatorON maps to CalculatorSupport on the template and on each cell.
    ''' </summary>
    <DefaultValue(False), Category("Appearance"), Description("True - Support the calculator.")> _
    Public Property CalculatorON() As Boolean
        Get
            Return EditCellTemplate.CalculatorSupport
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.CalculatorSupport = value
            ' Same row walk as the other settings, again with no repaint afterward.
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NumBoxCell)
                    If dataGridViewCell IsNot Nothing Then
                        ' Set straight on the cell object from SharedRow, with no row index,
                        ' unlike DecimalLength and AllowNegative.
                        dataGridViewCell.CalculatorSupport = value
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used for new rows. The designer treats 0 as unchanged.
    ''' </summary>
    <DefaultValue(GetType(Decimal), "0"), Category("Appearance"), Description("The default value to be used for add new row.")> _
    Public Property DefaultValue() As Decimal
        Get
            Return EditCellTemplate.DefaultValue
        End Get
        Set(ByVal value As Decimal)
            EditCellTemplate.DefaultValue = value
            ' Existing cells get the new default as well, not only rows added after this call.
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NumBoxCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.DefaultValue = value
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gives text such as "NumBoxColumn { Name=Amount, Index=2 }", with the index written in the
    ''' current culture.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb = New StringBuilder(100)
        sb.Append("NumBoxColumn { Name=")
        sb.Append(Name)
        sb.Append(", Index=")
        sb.Append(Index.ToString(CultureInfo.CurrentCulture))
        sb.Append(" }")
        Return sb.ToString()
    End Function

End Class
End Namespace
