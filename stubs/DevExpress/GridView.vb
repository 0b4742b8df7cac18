' Stands in for DevExpress (DevExpress.XtraGrid.Views.Grid): the grid view, which lays its columns, options and rows onto the GridControl's DataGridView.
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum GridMultiSelectMode
        ''' <summary>
        ''' This stub names only two modes. DevExpress also has a cell-select mode, which selects
        ''' single cells rather than rows.
        ''' </summary>
        RowSelect = 0
        CheckBoxRowSelect = 2
    End Enum

    Public Class RowStyleEventArgs
        Inherits EventArgs

        Private ReadOnly _rowHandle As Integer
        Private ReadOnly _appearance As New AppearanceObject

        Friend Sub New(rowHandle As Integer)
            _rowHandle = rowHandle
        End Sub

        Public ReadOnly Property RowHandle As Integer
            Get
                Return _rowHandle
            End Get
        End Property

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property
    End Class

    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    ''' <summary>Base of the option groups: a change makes the view lay itself out again.</summary>
    Public MustInherit Class ViewOptionsBase
        Friend Event Changed As EventHandler

        Protected Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class GridOptionsView
        Inherits ViewOptionsBase
        Private _columnAutoWidth As Boolean = True

        ''' <summary>
        ''' This stub keeps these settings but does not act on them: it shows no group panel and no
        ''' footer, unlike DevExpress, where the group panel is shown by default.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowFooter As Boolean

        Public Property ColumnAutoWidth As Boolean
            Get
                Return _columnAutoWidth
            End Get
            Set(value As Boolean)
                _columnAutoWidth = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class GridOptionsBehavior
        Inherits ViewOptionsBase
        Private _editable As Boolean = True
        Private _readOnly As Boolean
        Private _allowAddRows As DefaultBoolean = DefaultBoolean.Default
        Private _allowDeleteRows As DefaultBoolean = DefaultBoolean.Default

        Public Property AllowIncrementalSearch As Boolean

        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(value As Boolean)
                _editable = value
                OnChanged()
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                OnChanged()
            End Set
        End Property

        Public Property AllowAddRows As DefaultBoolean
            Get
                Return _allowAddRows
            End Get
            Set(value As DefaultBoolean)
                _allowAddRows = value
                OnChanged()
            End Set
        End Property

        Public Property AllowDeleteRows As DefaultBoolean
            Get
                Return _allowDeleteRows
            End Get
            Set(value As DefaultBoolean)
                _allowDeleteRows = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class GridOptionsSelection
        Inherits ViewOptionsBase
        Private _multiSelect As Boolean
        Private _multiSelectMode As GridMultiSelectMode = GridMultiSelectMode.RowSelect

        Public Property MultiSelect As Boolean
            Get
                Return _multiSelect
            End Get
            Set(value As Boolean)
                _multiSelect = value
                OnChanged()
            End Set
        End Property

        Public Property MultiSelectMode As GridMultiSelectMode
            Get
                Return _multiSelectMode
            End Get
            Set(value As GridMultiSelectMode)
                _multiSelectMode = value
                OnChanged()
            End Set
        End Property
    End Class

    ''' <summary>The find panel; this stand-in keeps the setting but shows no find panel.</summary>
    Public Class ColumnViewOptionsFind
        Public Property AlwaysVisible As Boolean
    End Class

    Public Class GridViewAppearances
        Friend Event Changed As EventHandler
        Private WithEvents _row As New AppearanceObject
        Private WithEvents _headerPanel As New AppearanceObject
        Private WithEvents _focusedCell As New AppearanceObject
        Private WithEvents _focusedRow As New AppearanceObject
        Private WithEvents _selectedRow As New AppearanceObject

        Public ReadOnly Property Row As AppearanceObject
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property HeaderPanel As AppearanceObject
            Get
                Return _headerPanel
            End Get
        End Property

        Public ReadOnly Property FocusedCell As AppearanceObject
            Get
                Return _focusedCell
            End Get
        End Property

        Public ReadOnly Property FocusedRow As AppearanceObject
            Get
                Return _focusedRow
            End Get
        End Property

        Public ReadOnly Property SelectedRow As AppearanceObject
            Get
                Return _selectedRow
            End Get
        End Property

        Private Sub OnChanged() Handles _row.Changed, _headerPanel.Changed, _focusedCell.Changed, _focusedRow.Changed, _selectedRow.Changed
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' Rows of the DataSource shown in the GridControl's DataGridView. A row handle is the index of the
    ''' row in the grid, in the order shown.
    ''' </summary>
    Public Class GridView
        Inherits BaseView

        Friend Const SelectColumnName As String = "__select"
        Private Const InvalidRowHandle As Integer = Integer.MinValue

        Private _control As GridControl
        Private WithEvents _grid As GridDataGridView
        Private ReadOnly _columns As GridColumnCollection
        Private WithEvents _appearance As New GridViewAppearances
        Private WithEvents _optionsView As New GridOptionsView
        Private WithEvents _optionsBehavior As New GridOptionsBehavior
        Private WithEvents _optionsSelection As New GridOptionsSelection
        Private ReadOnly _optionsFind As New ColumnViewOptionsFind
        Private _borderStyle As BorderStyles = BorderStyles.Default
        Private ReadOnly _searcher As New IncrementalSearcher
        ' Rows ticked in the check column (CheckBoxRowSelect), by their data row, so that moving the focus keeps them.
        Private ReadOnly _ticked As New HashSet(Of Object)

        Public Event RowStyle As RowStyleEventHandler
        Public Event SelectionChanged As SelectionChangedEventHandler

        Public Sub New()
            _columns = New GridColumnCollection(Me)
        End Sub

        Public Property GridControl As GridControl
            Get
                Return _control
            End Get
            Set(value As GridControl)
                If value Is _control Then Return
                _control = value
                If _grid IsNot Nothing Then _grid.View = Nothing
                _grid = If(value Is Nothing, Nothing, value.Grid)
                If _grid IsNot Nothing Then _grid.View = Me
                If value IsNot Nothing AndAlso value.MainView IsNot Me Then value.MainView = Me
                ColumnsChanged()
            End Set
        End Property

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Appearance As GridViewAppearances
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property OptionsView As GridOptionsView
            Get
                Return _optionsView
            End Get
        End Property

        Public ReadOnly Property OptionsBehavior As GridOptionsBehavior
            Get
                Return _optionsBehavior
            End Get
        End Property

        Public ReadOnly Property OptionsSelection As GridOptionsSelection
            Get
                Return _optionsSelection
            End Get
        End Property

        Public ReadOnly Property OptionsFind As ColumnViewOptionsFind
            Get
                Return _optionsFind
            End Get
        End Property

        Public Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                ColumnsChanged()
            End Set
        End Property

        ''' <summary>Field of the preview text under each row (shown only with a preview section, which this view has not).</summary>
        Public Property PreviewFieldName As String = ""

        ''' <summary>Place of the column chooser window.</summary>
        Public Property CustomizationFormBounds As Rectangle

        Private ReadOnly Property CheckBoxMode As Boolean
            Get
                Return _optionsSelection.MultiSelect AndAlso _optionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
            End Get
        End Property

#Region "Layout"

        Protected Overrides Sub OnEndInit()
            ColumnsChanged()
        End Sub

        Private Sub OptionsChanged(sender As Object, e As EventArgs) Handles _optionsView.Changed, _optionsBehavior.Changed, _optionsSelection.Changed, _appearance.Changed
            ColumnsChanged()
        End Sub

        ''' <summary>Binds the grid to a data source; a view without columns gets one for each field.</summary>
        Friend Sub Bind(dataSource As Object)
            If _columns.Count = 0 AndAlso dataSource IsNot Nothing Then
                Dim cols As New List(Of GridColumn)
                For Each pd As PropertyDescriptor In ListBindingHelper.GetListItemProperties(dataSource)
                    Dim c As New GridColumn With {.FieldName = pd.Name, .Caption = pd.DisplayName, .Name = "col" & pd.Name, .Visible = True, .VisibleIndex = cols.Count}
                    cols.Add(c)
                Next
                _columns.AddRange(cols.ToArray())
            End If
            If _grid Is Nothing Then Return
            _ticked.Clear()
            _grid.DataSource = dataSource
            ColumnsChanged()
        End Sub

        ''' <summary>Lays the options, appearances and columns of the view onto the DataGridView.</summary>
        Friend Sub ColumnsChanged()
            If Initializing OrElse _grid Is Nothing Then Return
            Dim ds As Object = _grid.DataSource
            _grid.DataSource = Nothing

            Dim [readOnly] As Boolean = Not _optionsBehavior.Editable OrElse _optionsBehavior.ReadOnly
            _grid.ReadOnly = [readOnly]
            _grid.AllowUserToAddRows = _optionsBehavior.AllowAddRows = DefaultBoolean.True AndAlso Not [readOnly]
            _grid.AllowUserToDeleteRows = _optionsBehavior.AllowDeleteRows = DefaultBoolean.True AndAlso Not [readOnly]
            _grid.MultiSelect = _optionsSelection.MultiSelect AndAlso Not CheckBoxMode
            _grid.BorderStyle = ToWinForms(_borderStyle)
            _appearance.Row.ApplyTo(_grid.DefaultCellStyle)
            _appearance.FocusedRow.ApplyTo(_grid.DefaultCellStyle, True)
            _appearance.SelectedRow.ApplyTo(_grid.DefaultCellStyle, True)
            _appearance.HeaderPanel.ApplyTo(_grid.ColumnHeadersDefaultCellStyle)

            Dim fields As PropertyDescriptorCollection = If(ds Is Nothing, Nothing, ListBindingHelper.GetListItemProperties(ds))
            _grid.Columns.Clear()
            _grid.AutoSizeColumnsMode = If(_optionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            If CheckBoxMode Then
                _grid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = SelectColumnName, .HeaderText = "", .Width = 30, .ReadOnly = True, .FillWeight = 30})
            End If
            Dim shown As List(Of GridColumn) = _columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
            For Each c As GridColumn In shown
                ' Only Boolean fields get a check box here. Every other type, dates included, is
                ' shown and edited as plain text, where DevExpress picks an editor by the field's
                ' type.
                Dim field As PropertyDescriptor = If(fields Is Nothing, Nothing, fields.Find(c.FieldName, True))
                Dim dc As DataGridViewColumn
                If field IsNot Nothing AndAlso field.PropertyType Is GetType(Boolean) Then
                    dc = New DataGridViewCheckBoxColumn()
                Else
                    dc = New DataGridViewTextBoxColumn()
                End If
                dc.DataPropertyName = c.FieldName
                dc.HeaderText = c.HeaderText
                dc.Width = Math.Max(c.MinWidth, c.Width)
                dc.MinimumWidth = Math.Max(2, c.MinWidth)
                dc.FillWeight = Math.Max(1, c.Width)
                dc.ReadOnly = [readOnly] OrElse Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly
                dc.Tag = c
                ' Only the Numeric format type reaches the cells in this stub, unlike DevExpress,
                ' which formats cells by any FormatType. A DateTime or other DisplayFormat is not
                ' applied in the grid, so the cell text can differ from what GetRowCellDisplayText
                ' returns for the same cell.
                If c.DisplayFormat.FormatType = FormatType.Numeric Then
                    If Not c.DisplayFormat.FormatString.Contains("{") Then dc.DefaultCellStyle.Format = c.DisplayFormat.FormatString
                    dc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
                c.AppearanceCell.ApplyTo(dc.DefaultCellStyle)
                c.AppearanceHeader.ApplyTo(dc.HeaderCell.Style)
                _grid.Columns.Add(dc)
            Next
            ' Rows as high as their tallest font, as the real grid sizes them (a cell lower than its font shows no text under Mono).
            Dim fonts = _grid.Columns.Cast(Of DataGridViewColumn).Select(Function(dc) dc.DefaultCellStyle.Font).Append(If(_grid.DefaultCellStyle.Font, _grid.Font))
            _grid.RowTemplate.Height = fonts.Where(Function(f) f IsNot Nothing).Max(Function(f) f.Height) + 9
            _grid.DataSource = ds
        End Sub

#End Region

#Region "Rows"

        ''' <summary>Number of data rows in the view.</summary>
        Public ReadOnly Property RowCount As Integer
            Get
                If _grid Is Nothing Then Return 0
                Dim n As Integer = _grid.Rows.Count
                If n > 0 AndAlso _grid.Rows(n - 1).IsNewRow Then n -= 1
                Return n
            End Get
        End Property

        Private Function RowOf(rowHandle As Integer) As DataGridViewRow
            If rowHandle < 0 OrElse rowHandle >= RowCount Then Return Nothing
            Return _grid.Rows(rowHandle)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim row As DataGridViewRow = RowOf(rowHandle)
            If row Is Nothing Then Return Nothing
            Dim item As Object = row.DataBoundItem
            If item IsNot Nothing Then
                Dim drv = TryCast(item, DataRowView)
                If drv IsNot Nothing Then
                    If drv.Row.Table.Columns.Contains(fieldName) Then Return drv(fieldName)
                Else
                    Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(fieldName, True)
                    If pd IsNot Nothing Then Return pd.GetValue(item)
                End If
            End If
            For Each cell As DataGridViewCell In row.Cells
                If String.Equals(cell.OwningColumn.DataPropertyName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return cell.Value
            Next
            Return Nothing
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            Return GetRowCellValue(rowHandle, column.FieldName)
        End Function

        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim row As DataGridViewRow = RowOf(rowHandle)
            If row Is Nothing Then Return
            Dim item As Object = row.DataBoundItem
            Dim drv = TryCast(item, DataRowView)
            If drv IsNot Nothing Then
                drv.Row(fieldName) = If(value, DBNull.Value)
            ElseIf item IsNot Nothing Then
                TypeDescriptor.GetProperties(item).Find(fieldName, True).SetValue(item, value)
            Else
                For Each cell As DataGridViewCell In row.Cells
                    If String.Equals(cell.OwningColumn.DataPropertyName, fieldName, StringComparison.OrdinalIgnoreCase) Then cell.Value = value
                Next
            End If
            _grid.InvalidateRow(rowHandle)
        End Sub

        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            If column Is Nothing Then Return ""
            Return column.DisplayFormat.GetDisplayText(GetRowCellValue(rowHandle, column.FieldName))
        End Function

        ''' <summary>The first row from startRowHandle on whose text in the column equals text.</summary>
        Public Function LocateByDisplayText(startRowHandle As Integer, column As GridColumn, text As String) As Integer
            For r As Integer = Math.Max(0, startRowHandle) To RowCount - 1
                If GetRowCellDisplayText(r, column) = text Then Return r
            Next
            Return InvalidRowHandle
        End Function

        ''' <summary>This view does not group rows, so no row is a group row.</summary>
        Public Function IsGroupRow(rowHandle As Integer) As Boolean
            Return False
        End Function

        Public Property FocusedRowHandle As Integer
            Get
                If _grid Is Nothing OrElse _grid.CurrentCell Is Nothing Then Return InvalidRowHandle
                Return _grid.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                Dim row As DataGridViewRow = RowOf(value)
                If row Is Nothing Then Return
                For Each cell As DataGridViewCell In row.Cells
                    If cell.Visible AndAlso cell.OwningColumn.Name <> SelectColumnName Then
                        _grid.CurrentCell = cell
                        Return
                    End If
                Next
            End Set
        End Property

        ''' <summary>What identifies a row's data: its DataRow, its list item, or the grid row itself.</summary>
        Private Shared Function RowKey(row As DataGridViewRow) As Object
            Dim drv = TryCast(row.DataBoundItem, DataRowView)
            If drv IsNot Nothing Then Return drv.Row
            Return If(row.DataBoundItem, row)
        End Function

        Private Function IsRowSelected(row As DataGridViewRow) As Boolean
            If CheckBoxMode Then Return _ticked.Contains(RowKey(row))
            Return row.Selected
        End Function

        Private Sub SetRowSelected(row As DataGridViewRow, selected As Boolean, Optional raise As Boolean = True)
            If Not CheckBoxMode Then
                row.Selected = selected
                Return
            End If
            Dim changed As Boolean = If(selected, _ticked.Add(RowKey(row)), _ticked.Remove(RowKey(row)))
            If changed Then
                _grid.InvalidateRow(row.Index)
                If raise Then RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
            End If
        End Sub

        Public Function GetSelectedRows() As Integer()
            If _grid Is Nothing Then Return New Integer() {}
            Dim rowHandles As New List(Of Integer)
            For r As Integer = 0 To RowCount - 1
                If IsRowSelected(_grid.Rows(r)) Then rowHandles.Add(r)
            Next
            rowHandles.Sort()
            Return rowHandles.ToArray()
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        Public Sub SelectRow(rowHandle As Integer)
            Dim row As DataGridViewRow = RowOf(rowHandle)
            If row IsNot Nothing Then SetRowSelected(row, True)
        End Sub

#End Region

#Region "Grid events"

        Private Sub GridSelectionChanged(sender As Object, e As EventArgs) Handles _grid.SelectionChanged
            ' With the check column, the ticks are the selection; the grid's own selection only follows the focus.
            If Not CheckBoxMode Then RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
        End Sub

        Private Sub GridCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles _grid.CellFormatting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim dc As DataGridViewColumn = _grid.Columns(e.ColumnIndex)
            If dc.Name = SelectColumnName Then
                e.Value = IsRowSelected(_grid.Rows(e.RowIndex))
                Return
            End If
            Dim c = TryCast(dc.Tag, GridColumn)
            If c IsNot Nothing AndAlso c.DisplayFormat.FormatType = FormatType.Numeric AndAlso c.DisplayFormat.FormatString.Contains("{") Then
                e.Value = c.DisplayFormat.GetDisplayText(e.Value)
                e.FormattingApplied = True
            End If
            ' This stub raises RowStyle once for each cell that is formatted, not once per row as
            ' in DevExpress. A handler therefore runs once for every column of a row on each
            ' repaint, and only the cell being formatted takes the resulting appearance.
            If RowStyleEvent IsNot Nothing Then
                Dim args As New RowStyleEventArgs(e.RowIndex)
                RaiseEvent RowStyle(Me, args)
                args.Appearance.ApplyTo(e.CellStyle)
            End If
            Dim focused As Color = _appearance.FocusedCell.BackColor
            If Not focused.IsEmpty AndAlso _grid.CurrentCell IsNot Nothing AndAlso _grid.CurrentCell.RowIndex = e.RowIndex AndAlso _grid.CurrentCell.ColumnIndex = e.ColumnIndex Then
                e.CellStyle.SelectionBackColor = focused
            End If
        End Sub

        Private Sub GridDataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles _grid.DataError
            ' Conversion errors are dropped silently in this stub. Neither the DataGridView's
            ' default error dialog nor an error mark on the cell, as DevExpress shows, appears,
            ' and the value the user typed is lost.
            e.ThrowException = False
        End Sub

        ''' <summary>A click on the check column ticks or unticks its row (its header: all rows) and leaves the other rows as they are.</summary>
        Friend Function OnGridMouseDown(hit As DataGridView.HitTestInfo) As Boolean
            If Not CheckBoxMode OrElse hit.ColumnIndex < 0 OrElse _grid.Columns(hit.ColumnIndex).Name <> SelectColumnName Then Return False
            If hit.Type = DataGridViewHitTestType.Cell Then
                Dim row As DataGridViewRow = _grid.Rows(hit.RowIndex)
                SetRowSelected(row, Not IsRowSelected(row))
                Return True
            End If
            If hit.Type = DataGridViewHitTestType.ColumnHeader Then
                Dim all As Boolean = SelectedRowsCount = RowCount
                For r As Integer = 0 To RowCount - 1
                    SetRowSelected(_grid.Rows(r), Not all, False)
                Next
                RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
                Return True
            End If
            Return False
        End Function

        ''' <summary>Typing finds the first row whose text in the focused column starts with what was typed, where the
        ''' key does not edit the cell (a read-only cell, column or view).</summary>
        Friend Sub OnGridKeyPress(e As KeyPressEventArgs)
            If Not _optionsBehavior.AllowIncrementalSearch Then Return
            If _grid.CurrentCell IsNot Nothing AndAlso Not _grid.CurrentCell.ReadOnly Then Return
            Dim column As GridColumn = Nothing
            If _grid.CurrentCell IsNot Nothing Then column = TryCast(_grid.CurrentCell.OwningColumn.Tag, GridColumn)
            If column Is Nothing Then column = _columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).FirstOrDefault()
            If column Is Nothing OrElse Not column.OptionsColumn.AllowIncrementalSearch Then Return
            Dim text As String = _searcher.Add(e.KeyChar)
            If String.IsNullOrEmpty(text) Then Return
            For r As Integer = 0 To RowCount - 1
                If GetRowCellDisplayText(r, column).StartsWith(text, StringComparison.CurrentCultureIgnoreCase) Then
                    Dim cell As DataGridViewCell = _grid.CurrentCell
                    If cell IsNot Nothing Then
                        _grid.CurrentCell = _grid.Rows(r).Cells(cell.ColumnIndex)
                    Else
                        FocusedRowHandle = r
                    End If
                    Exit For
                End If
            Next
            e.Handled = True
        End Sub

#End Region

    End Class

End Namespace
