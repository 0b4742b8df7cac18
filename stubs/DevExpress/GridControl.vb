' Stands in for DevExpress (DevExpress.XtraGrid): the grid control, a DataGridView host that its GridView drives.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Friend ReadOnly Grid As New GridDataGridView
        Private _mainView As BaseView
        Private _dataSource As Object
        Private ReadOnly _viewCollection As New ViewRepositoryCollection
        Private ReadOnly _repositoryItems As New RepositoryItemCollection
        Private ReadOnly _levelTree As New GridLevelTree

        Public Sub New()
            Grid.Dock = DockStyle.Fill
            Controls.Add(Grid)
            AddHandler Grid.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler Grid.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler Grid.KeyDown, Sub(s, e) OnKeyDown(e)
        End Sub

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                _mainView = value
                Dim view = TryCast(value, GridView)
                If view IsNot Nothing Then view.GridControl = Me
            End Set
        End Property

        Public ReadOnly Property ViewCollection As ViewRepositoryCollection
            Get
                Return _viewCollection
            End Get
        End Property

        Public ReadOnly Property RepositoryItems As RepositoryItemCollection
            Get
                Return _repositoryItems
            End Get
        End Property

        Public ReadOnly Property LevelTree As GridLevelTree
            Get
                Return _levelTree
            End Get
        End Property

        ''' <summary>The rows to show: a BindingSource, DataTable, DataView or list.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Dim view = TryCast(_mainView, GridView)
                If view IsNot Nothing Then view.Bind(value) Else Grid.DataSource = value
            End Set
        End Property

        ''' <summary>The grid prints through the WinForms print path, which is always there.</summary>
        Public ReadOnly Property IsPrintingAvailable As Boolean
            Get
                ' This stub always returns True. DevExpress returns false when its printing
                ' library cannot be loaded, so a check on this property never fails here.
                Return True
            End Get
        End Property

        Public Sub ShowPrintPreview()
            Using doc As PrintDocument = CreatePrintDocument(), dlg As New PrintPreviewDialog()
                dlg.Document = doc
                dlg.WindowState = FormWindowState.Maximized
                dlg.ShowDialog(FindForm())
            End Using
        End Sub

        Public Sub ShowRibbonPrintPreview()
            ' This stub opens the same plain WinForms preview dialog as ShowPrintPreview, where
            ' DevExpress shows a ribbon-styled preview form.
            ShowPrintPreview()
        End Sub

        Public Sub Print()
            Using doc As PrintDocument = CreatePrintDocument()
                doc.Print()
            End Using
        End Sub

        Private Function CreatePrintDocument() As PrintDocument
            Return New GridPrintDocument(Grid, If(FindForm()?.Text, Name))
        End Function

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Grid.Focus()
        End Sub

        ''' <summary>
        ''' The body is empty in this stub, unlike DevExpress, which holds back layout until
        ''' EndInit. A change made during setup still lays the grid out again, unless the view's own
        ''' BeginInit has set Initializing.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim view = TryCast(_mainView, GridView)
            If view IsNot Nothing Then view.ColumnsChanged()
        End Sub
    End Class

    Public Class ViewRepositoryCollection
        Inherits Collection(Of BaseView)

        Public Sub AddRange(views As BaseView())
            For Each v As BaseView In views
                Add(v)
            Next
        End Sub
    End Class

    ''' <summary>A detail level of the grid: the relation whose rows it shows.</summary>
    Public Class GridLevelNode
        ''' <summary>
        ''' This stub only stores the relation and shows no detail rows for it, unlike DevExpress,
        ''' where a level node lets master rows expand into their related rows.
        ''' </summary>
        Public Property RelationName As String = ""
    End Class

    Public Class GridLevelNodeCollection
        Inherits Collection(Of GridLevelNode)

        Public Sub AddRange(nodes As GridLevelNode())
            For Each n As GridLevelNode In nodes
                Add(n)
            Next
        End Sub
    End Class

    Public Class GridLevelTree
        Private ReadOnly _nodes As New GridLevelNodeCollection

        Public ReadOnly Property Nodes As GridLevelNodeCollection
            Get
                Return _nodes
            End Get
        End Property
    End Class

    ''' <summary>The DataGridView inside a GridControl; its view decides what Enter, typing and the check column do.</summary>
    Friend Class GridDataGridView
        Inherits DataGridView

        Friend View As GridView

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AutoGenerateColumns = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            RowHeadersWidth = 24
            BackgroundColor = SystemColors.Window
        End Sub

        ' Enter is left to the form (it picks the row); the grid does not move down a row.
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            If (keyData And Keys.KeyCode) = Keys.Enter AndAlso Not IsCurrentCellInEditMode Then Return False
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
            If e.KeyCode = Keys.Enter AndAlso Not IsCurrentCellInEditMode Then Return False
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Not e.Handled AndAlso View IsNot Nothing Then View.OnGridKeyPress(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If View IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso View.OnGridMouseDown(HitTest(e.X, e.Y)) Then Return
            MyBase.OnMouseDown(e)
        End Sub
    End Class

    ''' <summary>Prints the visible columns and rows of a grid as a table, page after page.</summary>
    Friend Class GridPrintDocument
        Inherits PrintDocument

        Private ReadOnly _grid As DataGridView
        Private ReadOnly _title As String
        Private _nextRow As Integer

        Friend Sub New(grid As DataGridView, title As String)
            _grid = grid
            _title = title
            DocumentName = title
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _nextRow = 0
        End Sub

        ''' <summary>
        ''' Printing is done here by hand, unlike DevExpress, which prints through its own printing
        ''' system. The check column is left out, and where the columns are wider than the page,
        ''' every width and the font size are scaled down. For example, two 400-wide columns on a
        ''' 600-wide margin give a scale of 0.75, with the font kept at 6 points or more.
        ''' </summary>
        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim cols As New List(Of DataGridViewColumn)
            For Each c As DataGridViewColumn In _grid.Columns
                If c.Visible AndAlso c.Name <> GridView.SelectColumnName Then cols.Add(c)
            Next
            cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Dim bounds As Rectangle = e.MarginBounds
            Dim total As Integer = Math.Max(1, cols.Sum(Function(c) c.Width))
            Dim scale As Single = CSng(Math.Min(1.0, bounds.Width / total))
            Dim g As Graphics = e.Graphics
            Using font As New Font(_grid.Font.FontFamily, Math.Max(6.0F, _grid.Font.Size * scale)),
                  bold As New Font(font, FontStyle.Bold)
                Dim lineHeight As Single = font.GetHeight(g) + 4
                Dim y As Single = bounds.Top
                g.DrawString(_title, bold, Brushes.Black, bounds.Left, y)
                y += lineHeight * 1.5F
                Dim x As Single = bounds.Left
                For Each c As DataGridViewColumn In cols
                    Dim w As Single = c.Width * scale
                    g.DrawString(c.HeaderText, bold, Brushes.Black, New RectangleF(x, y, w, lineHeight))
                    x += w
                Next
                y += lineHeight
                g.DrawLine(Pens.Black, bounds.Left, y, bounds.Left + total * scale, y)
                While _nextRow < _grid.Rows.Count AndAlso y + lineHeight <= bounds.Bottom
                    Dim row As DataGridViewRow = _grid.Rows(_nextRow)
                    _nextRow += 1
                    If row.IsNewRow OrElse Not row.Visible Then Continue While
                    x = bounds.Left
                    For Each c As DataGridViewColumn In cols
                        Dim w As Single = c.Width * scale
                        Dim text As String = Convert.ToString(row.Cells(c.Index).FormattedValue)
                        Using sf As New StringFormat(StringFormatFlags.NoWrap)
                            sf.Trimming = StringTrimming.EllipsisCharacter
                            sf.Alignment = If(row.Cells(c.Index).InheritedStyle.Alignment.ToString().EndsWith("Right"), StringAlignment.Far, StringAlignment.Near)
                            g.DrawString(text, font, Brushes.Black, New RectangleF(x, y, w, lineHeight), sf)
                        End Using
                        x += w
                    Next
                    y += lineHeight
                End While
            End Using
            e.HasMorePages = _nextRow < _grid.Rows.Count
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    ''' <summary>A view of a GridControl's data.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Protected Initializing As Boolean

        Public Property Name As String = ""

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Initializing = False
            OnEndInit()
        End Sub

        Protected Overridable Sub OnEndInit()
        End Sub
    End Class

End Namespace
