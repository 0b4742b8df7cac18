' Keeps a strip of read-only text boxes in a panel under a DataGridView, one per visible column,
' and shows running totals for the columns listed in SumColumns. SetViewManager attaches the grid,
' its BindingSource and the panel, then reCreateSumBoxes builds the boxes keyed by column in
' sumBoxHash. It then calls calcSummaries to total the rows and resizeSumBoxes to line the boxes
' up with the scrolled columns. Grid events later trigger only a recalculation or a relayout,
' while a BindingSource list change rebuilds everything. SummaryRowConverter and SummaryRowEditor
' give the object a short text and a painted "Sum" swatch in a property grid.
Imports System.ComponentModel
Imports HisabSys
Namespace HisabSys
<Editor(GetType(SummaryRowEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.TypeConverter(GetType(SummaryRowConverter))> _
Public Class SummaryRow
    ''' <summary>
    ''' Both fields are WithEvents, so assigning a new grid or BindingSource in SetViewManager moves
    ''' every Handles subscription below onto that new object.
    ''' </summary>
    Private WithEvents dgv As New DataGridView
    Private WithEvents oBS As New BindingSource
    Public Event SummaryModeChanged()
    Private SummaryRowMode_v As Boolean = False
    ''' <summary>
    ''' Maps each visible DataGridViewColumn to its ReadOnlyTextBox; a lookup for a column without a
    ''' box yields Nothing, and the event handlers rely on that.
    ''' </summary>
    Private sumBoxHash As Hashtable
    Private SummaryPanel_v As Panel = Nothing
    Public SummaryColumns As String = Nothing
    Private _SumColumns As New List(Of DGV.SumColumn)
    Protected Overridable Sub OnSummaryModeChanged()
        RaiseEvent SummaryModeChanged()
    End Sub
    Public Sub New()
        sumBoxHash = New Hashtable
    End Sub

    <System.ComponentModel.DefaultValue(False)>
    Public Property _SummaryMode As Boolean
        Get
            Return SummaryRowMode_v
        End Get
        Set(ByVal value As Boolean)
            SummaryRowMode_v = value
            OnSummaryModeChanged()
        End Set
    End Property
    ''' <summary>
    ''' A Nothing panel keeps the previously assigned panel, and without any panel no boxes are
    ''' built; the grid's BindingSource is only picked up when DataSource is one.
    ''' </summary>
    Friend Sub SetViewManager(ByVal dgv As DataGridView, ByVal pnl As Panel)
        If dgv Is Nothing Then Throw New Exception("DataGridView is null!")
        Me.dgv = dgv

        If TypeOf dgv.DataSource Is BindingSource Then Me.oBS = CType(dgv.DataSource, BindingSource)

        If pnl IsNot Nothing Then Me.SummaryPanel_v = pnl

        If _SummaryPanel IsNot Nothing Then
            With _SummaryPanel
                reCreateSumBoxes()
            End With
        End If
    End Sub
    Public Sub Refresh()
        reCreateSumBoxes()
    End Sub
    Private Function getFontStyle(c As DGV.SumColumn) As FontStyle
        Dim fs As FontStyle = FontStyle.Regular
        If c.Bold Then fs = IIf(fs = FontStyle.Regular, FontStyle.Bold, fs Or FontStyle.Bold)
        If c.Italic Then fs = IIf(fs = FontStyle.Regular, FontStyle.Italic, fs Or FontStyle.Italic)
        If fs = FontStyle.Regular Then
            fs = FontStyle.Regular
        End If
        Return fs
    End Function
    ''' <summary>
    ''' Rebuilds the whole strip, so call it after columns are added, shown or reconfigured; the
    ''' handlers for width, order and state changes only move existing boxes.
    ''' </summary>
    Private Sub reCreateSumBoxes()
        If _SummaryPanel IsNot Nothing Then
            With _SummaryPanel
                ' The controls are copied out before Clear so each old box can still be disposed
                ' after it leaves the panel.
                Dim oldBoxes(.Controls.Count - 1) As Control
                .Controls.CopyTo(oldBoxes, 0)
                .Controls.Clear()
                For Each oldCtl As Control In oldBoxes
                    ' Only summary boxes had a Font created for them below, so only those fonts
                    ' are disposed here.
                    Dim oldFont As Font = If(TypeOf oldCtl Is ReadOnlyTextBox AndAlso CType(oldCtl, ReadOnlyTextBox).IsSummary, oldCtl.Font, Nothing)
                    oldCtl.Dispose()
                    If oldFont IsNot Nothing Then oldFont.Dispose()
                Next
                sumBoxHash.Clear()
                Dim tb As ReadOnlyTextBox
                'Add row header
                If dgv.RowHeadersVisible Then
                    ' The row header box sits over the grid's row headers and takes one pixel less
                    ' than their width, matching the left edge used in resizeSumBoxes.
                    tb = New ReadOnlyTextBox() With {.Top = 0, .Height = dgv.RowTemplate.Height, .BorderColor = dgv.GridColor}
                    With tb
                        .Width = dgv.RowHeadersWidth
                        .Width -= 1
                        Dim clr As Color = dgv.RowHeadersDefaultCellStyle.BackColor
                        If TypeOf dgv Is Controls.DataGridView Then
                            With CType(dgv, Controls.DataGridView).ColHeades
                                If .ApplyCustom Then clr = .BackColor
                            End With
                        Else
                            If clr = Color.Empty Then
                                If dgv.ColumnHeadersDefaultCellStyle.BackColor <> Color.Empty Then clr = dgv.ColumnHeadersDefaultCellStyle.BackColor
                            End If
                        End If
                        .BackColor = DarkerColor(clr, 90)
                        .BringToFront()
                        .Invalidate()
                    End With
                    .Controls.Add(tb)
                End If
                'Add Columns
                Dim i As Integer = 0
                ' SortedColumns is in display order, so boxes are added in the same left-to-right
                ' order the user sees.
                For Each col As DataGridViewColumn In SortedColumns
                    If col.Visible Then
                        tb = New ReadOnlyTextBox() With {.Name = col.Name}
                        sumBoxHash.Add(col, tb)
                        With tb
                            .Top = 0
                            .Height = dgv.RowTemplate.Height
                            .BorderColor = dgv.GridColor
                            ' An unset Color compares equal to Nothing here, so without
                            ' SummaryRowBackColor the boxes take the grid's default cell back
                            ' color.
                            If m_summaryRowBackColor = Nothing Then
                                .BackColor = dgv.DefaultCellStyle.BackColor
                            Else
                                .BackColor = m_summaryRowBackColor
                            End If
                            .BringToFront()
                            ' i counts visible columns already boxed; with 3 visible columns the
                            ' third has i = 2 and 3 - 2 = 1, so only it is flagged as last.
                            If dgv.Columns.GetColumnCount(DataGridViewElementStates.Visible) - i = 1 Then .IsLastColumn = True
                            If SumColumns IsNot Nothing AndAlso SumColumns.Count > 0 Then
                                For Each cc As DGV.SumColumn In SumColumns
                                    ' Matching is case-insensitive against either the data
                                    ' property name or the column name, and a match also
                                    ' right-aligns the grid column itself and applies the sum
                                    ' format to its cell template.
                                    If cc.FieldName.ToLower = col.DataPropertyName.ToLower OrElse cc.FieldName.ToLower = col.Name.ToLower Then
                                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                        col.CellTemplate.Style.Format = cc.Format
                                        .Font = New Font(dgv.Font.FontFamily, dgv.Font.Size, getFontStyle(cc))
                                        .TextAlign = TextHelper.TranslateGridColumnAligment(col.DefaultCellStyle.Alignment)
                                        .IsSummary = True
                                        .FormatString = col.CellTemplate.Style.Format
                                        If Not IsEmpty(cc.MultiplyBy) Then
                                            ' MultiplyBy is only kept when the grid really has a
                                            ' column with that name.
                                            If dgv.Columns.Contains(cc.MultiplyBy) AndAlso Not IsEmpty(dgv.Columns.Item(cc.MultiplyBy).Name) Then
                                                .MultiplyBy = cc.MultiplyBy
                                            End If
                                        End If
                                        ' Only numeric column types seed Tag with a zero of that
                                        ' type and link the SumColumn; other matched columns still
                                        ' show as summary boxes but are never linked for results.
                                        If col.ValueType Is GetType(Integer) OrElse col.ValueType Is GetType(Short) OrElse col.ValueType Is GetType(Long) OrElse col.ValueType Is GetType(Single) OrElse col.ValueType Is GetType(Double) OrElse col.ValueType Is GetType(Decimal) Then
                                            .Tag = Activator.CreateInstance(col.ValueType)
                                            .SumColumnLink = cc
                                        End If
                                    End If
                                Next
                            End If
                            .BringToFront()
                        End With
                        .Controls.Add(tb)
                        i = i + 1
                    End If
                Next
                ' Totals are computed before layout; both need sumBoxHash filled by the loop
                ' above.
                calcSummaries()
                resizeSumBoxes()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Places each box at its column's on-screen x position, with the layout of the grid suspended
    ''' and always resumed in Finally.
    ''' </summary>
    Private Sub resizeSumBoxes()
        dgv.SuspendLayout()
        Try
            If sumBoxHash.Count > 0 Then
                ' min is the left edge just after the row header box; boxes are clipped so they
                ' never slide under it when scrolled.
                Dim min As Integer = If(dgv.RowHeadersVisible, dgv.RowHeadersWidth - 1, 0)
                Dim rhwidth As Integer = If(dgv.RowHeadersVisible, dgv.RowHeadersWidth - 1, 0)
                Dim nextLeft As Integer = min
                Dim cnt As Integer = 0
                Dim r As Rectangle
                For Each col As DataGridViewColumn In SortedColumns
                    Dim tb As ReadOnlyTextBox = CType(sumBoxHash.Item(col), ReadOnlyTextBox)
                    If tb IsNot Nothing Then
                        r = tb.Bounds
                        If Not col.Visible Then
                            tb.Visible = False
                            Continue For
                        End If

                        ' Example: row headers 41 wide give min 40; with columns 100 and 80 wide
                        ' and a scroll offset of 30, the first box gets left 10, clipped to left
                        ' 40 and width 70, and the second gets left 110 and width 80.
                        Dim fix_left = nextLeft - dgv.HorizontalScrollingOffset
                        Dim fix_width = col.Width + (If(cnt = 0, 0, 0))
                        If fix_left < min Then
                            fix_width = fix_width - (min - fix_left)
                            fix_left = min
                        End If
                        ' Boxes are also cut at the grid's right edge, and any box narrower than 4
                        ' pixels is hidden instead of drawn.
                        If fix_left + fix_width > dgv.Width Then
                            fix_width = dgv.Width - fix_left
                        End If

                        If fix_width < 4 Then
                            If tb.Visible Then tb.Visible = False
                        Else
                            ' Bounds are only set on a change, and only X and Width, so top and
                            ' height stay as built.
                            If Not tb.Left = fix_left OrElse Not tb.Width = fix_width Then
                                tb.SetBounds(fix_left, 0, fix_width, 0, BoundsSpecified.X Or BoundsSpecified.Width)
                            End If

                            If Not tb.Visible Then tb.Visible = True
                        End If
                        nextLeft = nextLeft + (col.Width + If(cnt = 0, 0, 0))
                        If r <> tb.Bounds Then tb.Invalidate()
                    ElseIf col.Visible Then
                        nextLeft = nextLeft + col.Width
                    End If
                    cnt = cnt + 1
                Next
            End If
        Finally
            dgv.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes every total from scratch over all rows, so it runs on each relevant cell edit,
    ''' row add or row removal.
    ''' </summary>
    Private Sub calcSummaries()
        'Clear old values
        For Each rtb As ReadOnlyTextBox In sumBoxHash.Values
            If rtb.IsSummary Then
                ' Reset to an Integer 0, so the first addition below turns Tag into Int64 or
                ' Decimal depending on the cell type.
                rtb.Tag = 0
                rtb.Text = "0"
                rtb.Invalidate()
            End If
        Next
        If SumColumns IsNot Nothing AndAlso SumColumns.Count > 0 AndAlso sumBoxHash.Count > 0 Then
            'Invoke SummaryClear for all
            For Each sumColumn As DGV.SumColumn In SumColumns
                With sumColumn
                    .RowSumClear()
                End With
            Next
            'Calculate
            For Each row As DataGridViewRow In dgv.Rows
                For Each cell As DataGridViewCell In row.Cells
                    ' Scans the keys to find the box for the cell's column; cells of columns
                    ' without a box or without IsSummary are skipped.
                    For Each colk As DataGridViewColumn In sumBoxHash.Keys
                        If cell.OwningColumn.Equals(colk) Then
                            Dim rtb As ReadOnlyTextBox = CType(sumBoxHash.Item(colk), ReadOnlyTextBox)
                            If rtb IsNot Nothing Then
                                If rtb.IsSummary Then
                                    If cell.Value IsNot Nothing AndAlso Not TypeOf (cell.Value) Is DBNull Then
                                        If rtb.Tag2 IsNot Nothing Then 'MultiplyBy' config
                                            ' The factor cell is read from the same row; DBNull
                                            ' counts as 0, so such a row adds nothing.
                                            Dim ty As Object = row.Cells.Item(rtb.Tag2).Value
                                            If IsDBNull(ty) Then
                                                ty = 0
                                            Else
                                                If IsInteger(ty) Then
                                                    ty = Convert.ToInt64(ty)
                                                ElseIf IsDecimal(ty) Then
                                                    ty = Convert.ToDecimal(ty)
                                                End If
                                            End If
                                            If IsInteger(cell.Value) Then
                                                ' Example: a quantity 3 times a factor 2.5 (Double,
                                                ' made Decimal) adds 7.5, and once Tag is Decimal it
                                                ' stays Decimal for later rows.
                                                rtb.Tag = If(TypeOf rtb.Tag Is Decimal, rtb.Tag, Convert.ToInt64(rtb.Tag)) + Convert.ToInt64(cell.Value) * ty
                                            ElseIf IsDecimal(cell.Value) Then
                                                rtb.Tag = Convert.ToDecimal(rtb.Tag) + Convert.ToDecimal(cell.Value) * ty
                                            End If
                                        Else
                                            ' Only Short, Integer and Long cells add as Int64, and
                                            ' Single, Double and Decimal cells add as Decimal;
                                            ' cells of any other type leave the total unchanged.
                                            If IsInteger(cell.Value) Then
                                                rtb.Tag = Convert.ToInt64(rtb.Tag) + Convert.ToInt64(cell.Value)
                                            ElseIf IsDecimal(cell.Value) Then
                                                rtb.Tag = Convert.ToDecimal(rtb.Tag) + Convert.ToDecimal(cell.Value)
                                            End If
                                        End If
                                        ' The text is the raw total with no format string applied
                                        ' here.
                                        rtb.Text = String.Format("{0}", rtb.Tag)
                                        rtb.Invalidate()
                                    End If
                                    Dim it As Integer = -1
                                    ' For each summary cell the linked SumColumn gets the total so
                                    ' far as its result and as the value for that row index, so
                                    ' after the loop the result is the grand total and each row
                                    ' entry is the running total up to that row.
                                    If rtb.SumColumnLink IsNot Nothing Then
                                        it = SumColumns.IndexOf(rtb.SumColumnLink)
                                        If it <> -1 Then
                                            SumColumns(it).Result_v = rtb.Tag
                                            SumColumns(it)(row.Index) = rtb.Tag
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        End If
    End Sub
    Protected Function IsInteger(ByVal o As Object) As Boolean
        If TypeOf (o) Is Long Then Return True
        If TypeOf (o) Is Integer Then Return True
        If TypeOf (o) Is Short Then Return True
        Return False
    End Function
    Protected Function IsDecimal(ByVal o As Object) As Boolean
        If TypeOf (o) Is Decimal Then Return True
        If TypeOf (o) Is Single Then Return True
        If TypeOf (o) Is Double Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Walks all columns in display order, hidden ones included; an empty grid gives an empty list.
    ''' </summary>
    Private ReadOnly Property SortedColumns As List(Of DataGridViewColumn)
        Get
            Dim return_list As New List(Of DataGridViewColumn)
            Dim column As DataGridViewColumn = dgv.Columns.GetFirstColumn(DataGridViewElementStates.None)

            If column Is Nothing Then
                Return return_list
            End If

            return_list.Add(column)

            While ((InlineAssignHelper(column, dgv.Columns.GetNextColumn(column, DataGridViewElementStates.None, DataGridViewElementStates.None))) IsNot Nothing)
                return_list.Add(column)
            End While

            Return return_list
        End Get
    End Property
    ''' <summary>
    ''' Assigns and returns the value so the While condition above can both advance and test the
    ''' column.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    <Browsable(False)>
    <System.ComponentModel.DefaultValue(GetType(Panel), "Nothing")>
    Public Property _SummaryPanel As System.Windows.Forms.Panel
        Get
            Return SummaryPanel_v
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            SummaryPanel_v = value
            OnSummaryModeChanged()
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content), ComponentModel.Description("The collection of fields with styles to be used for column summation.")>
    Public ReadOnly Property SumColumns As List(Of DGV.SumColumn)
        Get
            Return _SumColumns
        End Get
    End Property
    ''' <summary>
    ''' Designer convention: the list is only written to the form's code when it has entries, and a
    ''' reset clears it.
    ''' </summary>
    Private Function ShouldSerializeSumColumns() As Boolean
        Return _SumColumns.Count > 0
    End Function
    Private Sub ResetSumColumns()
        _SumColumns.Clear()
    End Sub
    Private m_summaryRowBackColor As Color
    <DefaultValue(GetType(Color), "Empty")>
    Public Property SummaryRowBackColor As Color
        Get
            Return m_summaryRowBackColor
        End Get
        Set(ByVal value As Color)
            m_summaryRowBackColor = value
        End Set
    End Property
    Private Sub dgv_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv.CellValueChanged
        ' Column index -1 is the row header, which has no box.
        If e.ColumnIndex = -1 Then Exit Sub

        Dim rtb As ReadOnlyTextBox = CType(sumBoxHash.Item(dgv.Columns.Item(e.ColumnIndex)), ReadOnlyTextBox)
        If rtb IsNot Nothing Then If rtb.IsSummary Then calcSummaries()
    End Sub
    Private Sub dgv_ColumnStateChanged(sender As Object, e As DataGridViewColumnStateChangedEventArgs) Handles dgv.ColumnStateChanged
        resizeSumBoxes()
    End Sub
    Private Sub dgv_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles dgv.ColumnWidthChanged
        resizeSumBoxes()
    End Sub
    Private Sub dgv_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgv.RowsAdded
        calcSummaries()
    End Sub
    Private Sub dgv_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgv.RowsRemoved
        calcSummaries()
    End Sub
    Private Sub dgv_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles dgv.ColumnDisplayIndexChanged
        resizeSumBoxes()
    End Sub
    Private Sub oBS_ListChanged(ByVal sender As Object, ByVal e As ComponentModel.ListChangedEventArgs) Handles oBS.ListChanged
        reCreateSumBoxes()
    End Sub
End Class
''' <summary>
''' Gives the property grid a summary text such as "Show, Panel" when a panel is set, or "Hide"
''' without one.
''' </summary>
Friend Class SummaryRowConverter
    Inherits System.ComponentModel.ExpandableObjectConverter
    Private _myClassEG As SummaryRow
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
        If destType Is GetType(String) AndAlso TypeOf value Is SummaryRow Then
            _myClassEG = CType(value, SummaryRow)
            Return IIf(_myClassEG._SummaryMode, "Show", "Hide") & IIf(_myClassEG._SummaryPanel IsNot Nothing, ", Panel", "")
        End If
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class
''' <summary>
''' Because GetPaintValueSupported returns True, the property grid calls PaintValue to draw a
''' swatch: filled with SummaryRowBackColor when it is set, otherwise left as is, with the word
''' "Sum" on it.
''' </summary>
Public Class SummaryRowEditor
    Inherits System.Drawing.Design.UITypeEditor

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Dim sr As SummaryRow
        sr = CType(e.Value, SummaryRow)
        If sr.SummaryRowBackColor <> Color.Empty Then
            Using brush As New SolidBrush(sr.SummaryRowBackColor)
                e.Graphics.FillRectangle(brush, e.Bounds)
            End Using
        End If

        Using sf As New StringFormat
            With sf
                .Alignment = StringAlignment.Near
                .LineAlignment = StringAlignment.Center
                .FormatFlags = StringFormatFlags.NoWrap
            End With

            Dim fn As New FontStyle

            fn = FontStyle.Regular
            Using fnt As New Font("Arial", 6, fn)
                e.Graphics.DrawString("Sum", fnt, Brushes.Black, e.Bounds, sf)
            End Using
        End Using
    End Sub
End Class
End Namespace
