' Defines a DataGridView column whose cells are MonthYrCell. It exposes cell options as designer
' properties under the Hisab category: century display, DEL and up/down keys, default value and
' its source, null text, and month names. Every property reads from the column's cell template.
' Each setter first writes the template, which rows added later are cloned from, then walks the
' existing rows and pushes the same value into each row's MonthYrCell. The template must remain a
' MonthYrCell, or every property access throws.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Drawing

Namespace HisabSys
<ToolboxBitmap(GetType(System.Windows.Forms.MonthCalendar))> _
Public Class MonthYrColumn
    Inherits DataGridViewColumn

    ''' <summary>
    ''' Hands a new MonthYrCell to the base as the template, so a freshly created column already
    ''' satisfies EditCellTemplate.
    ''' </summary>
    Public Sub New()
        MyBase.New(New MonthYrCell())
    End Sub

    ''' <summary>
    ''' Browsable(False) and Hidden keep the template out of the property grid and out of
    ''' designer-generated code.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get

        Set(ByVal value As DataGridViewCell)
            ' Passes Nothing, MonthYrCell or a class derived from MonthYrCell. A base type of
            ' MonthYrCell is rejected.
            If (value IsNot Nothing) AndAlso Not GetType(MonthYrCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a MonthYrCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Every Hisab property goes through here. If CellTemplate was set to Nothing, each get and set
    ''' throws InvalidOperationException rather than a null reference error.
    ''' </summary>
    Private ReadOnly Property EditCellTemplate() As MonthYrCell
        Get
            Dim cell = TryCast(Me.CellTemplate, MonthYrCell)
            If cell Is Nothing Then
                Throw New InvalidOperationException("CellTemplate does not have a MonthYrCell.")
            End If
            Return cell
        End Get
    End Property

    ''' <summary>
    ''' Produces text such as "MonthYrColumn { Name=colMonth, Index=2 }". Index reads -1 while the
    ''' column is not in a grid.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb = New StringBuilder(100)
        sb.Append("MonthYrColumn { Name=")
        sb.Append(Name)
        sb.Append(", Index=")
        sb.Append(Index.ToString(CultureInfo.CurrentCulture))
        sb.Append(" }")
        Return sb.ToString()
    End Function

    <DefaultValue(False), Category("Hisab")> _
    Public Property CenturyOn() As Boolean
        Get
            Return EditCellTemplate.CenturyOn
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.CenturyOn = value
            ' Existing cells were cloned from the template earlier, so changing the template alone
            ' would not reach them, and this loop updates each row. Without a grid, only the
            ' template changes.
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    ' SharedRow fetches the row without unsharing it, so the loop does not turn
                    ' shared rows into separate copies. The row index is passed along because a
                    ' shared row has no fixed index of its own.
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    ' Cells(Me.Index) is this column's cell. TryCast skips a cell of another type
                    ' instead of throwing.
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), MonthYrCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetCenturyOn(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    <DefaultValue(False), Category("Hisab"), Description("True - No support make blank/null by pressing DEL key")> _
    Public Property NoDelKeySupport() As Boolean
        Get
            Return EditCellTemplate.NoDelKeySupport
        End Get
        Set(ByVal value As Boolean)
            ' Same template-then-rows update as CenturyOn, carried to each cell through
            ' SetNoDelKeySupport.
            EditCellTemplate.NoDelKeySupport = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), MonthYrCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetNoDelKeySupport(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' The designer default is True here, so only False is written to designer code.
    ''' NullDtPickerColumn's matching property declares False instead.
    ''' </summary>
    <DefaultValue(True), Category("Hisab"), Description("False - No support Dp,Dn key at TextBox region.")> _
    Public Property UpDnKeySupport() As Boolean
        Get
            Return EditCellTemplate.UpDnKeySupport
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.UpDnKeySupport = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), MonthYrCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetUpDnKeySupport(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so assigning Nothing stores DateTime.MinValue, and that value is
    ''' what gets copied to every cell.
    ''' </summary>
    <DefaultValue(GetType(DateTime), "Nothing"), Category("Hisab"), Description("The default value in addmode")> _
    Public Property DefaultValue() As DateTime
        Get
            Return EditCellTemplate.DefaultValue
        End Get
        Set(ByVal value As DateTime)
            EditCellTemplate.DefaultValue = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), MonthYrCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetDefaultValue(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' The designer default here is eDefaDateValueBy.Null, while the same property on
    ''' NullDtPickerColumn declares Default.
    ''' </summary>
    <DefaultValue(GetType(eDefaDateValueBy), "Null"), _
     Category("Hisab")> _
    Public Property DefaultValueBy() As eDefaDateValueBy
        Get
            Return EditCellTemplate.DefaultValueBy
        End Get
        Set(ByVal value As eDefaDateValueBy)
            EditCellTemplate.DefaultValueBy = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), MonthYrCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetDefaultValueBy(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    <Category("Hisab"), Description("How the null date value will be displayed."), DefaultValue("null")> _
    Public Property NullValue() As String
        Get
            Return EditCellTemplate.NullValue
        End Get
        Set(ByVal value As String)
            EditCellTemplate.NullValue = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), MonthYrCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetNullValue(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    <Category("Hisab"), Description("True - Shows month name in place of month digit."), DefaultValue(False)> _
    Public Property ShowMonthName() As Boolean
        Get
            ' Maps to the cell's FormatMonthName, so the column-level name differs from the
            ' cell-level one.
            Return EditCellTemplate.FormatMonthName
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.FormatMonthName = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), MonthYrCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetFormatMonthName(rowIndex, value)
                        ' SetCenturyFormat runs after SetFormatMonthName on each cell, so it sees
                        ' the new month-name flag. No other property in this column makes this
                        ' second call.
                        dataGridViewCell.SetCenturyFormat()
                    End If
                Next
            End If
        End Set
    End Property

End Class
End Namespace
