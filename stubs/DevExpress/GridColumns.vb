' Stands in for DevExpress (DevExpress.XtraGrid.Columns): the columns of a GridView.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Friend Event Changed As EventHandler
        Private _allowEdit As Boolean = True
        Private _readOnly As Boolean

        Public Property AllowEdit As Boolean
            Get
                Return _allowEdit
            End Get
            Set(value As Boolean)
                _allowEdit = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property AllowIncrementalSearch As Boolean = True
    End Class

    ''' <summary>A column of a GridView: the field it shows, its caption, width, place and format.</summary>
    Public Class GridColumn
        Inherits Component

        Private _caption As String = ""
        Private _fieldName As String = ""
        Private _width As Integer = 75
        Private _minWidth As Integer = 20
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1
        Private WithEvents _appearanceCell As New AppearanceObject
        Private WithEvents _appearanceHeader As New AppearanceObject
        Private WithEvents _optionsColumn As New OptionsColumn
        Private WithEvents _displayFormat As New FormatInfo

        Friend View As GridView

        Public Property Name As String = ""

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                OnChanged()
            End Set
        End Property

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = If(value, "")
                OnChanged()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                OnChanged()
            End Set
        End Property

        Public Property MinWidth As Integer
            Get
                Return _minWidth
            End Get
            Set(value As Integer)
                _minWidth = value
                OnChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                OnChanged()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                ' In this stub Visible and VisibleIndex are independent. A column with an index of
                ' 0 or more stays hidden until Visible is True, and setting Visible does not give
                ' the column an index. In DevExpress the two move together: an index of -1 hides
                ' the column, and showing the column gives it an index.
                _visibleIndex = value
                OnChanged()
            End Set
        End Property

        Public ReadOnly Property AppearanceCell As AppearanceObject
            Get
                Return _appearanceCell
            End Get
        End Property

        Public ReadOnly Property AppearanceHeader As AppearanceObject
            Get
                Return _appearanceHeader
            End Get
        End Property

        Public ReadOnly Property OptionsColumn As OptionsColumn
            Get
                Return _optionsColumn
            End Get
        End Property

        Public ReadOnly Property DisplayFormat As FormatInfo
            Get
                Return _displayFormat
            End Get
        End Property

        ''' <summary>The caption shown in the header: the field name where no caption is set.</summary>
        Friend ReadOnly Property HeaderText As String
            Get
                Return If(_caption.Length > 0, _caption, _fieldName)
            End Get
        End Property

        Private Sub OnChanged() Handles _appearanceCell.Changed, _appearanceHeader.Changed, _optionsColumn.Changed, _displayFormat.Changed
            If View IsNot Nothing Then View.ColumnsChanged()
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Private ReadOnly _view As GridView

        Friend Sub New(view As GridView)
            _view = view
        End Sub

        ''' <summary>The column that shows the field, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                For Each c As GridColumn In Me
                    If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Public Sub AddRange(columns As GridColumn())
            For Each c As GridColumn In columns
                Items.Add(c)
                c.View = _view
            Next
            _view.ColumnsChanged()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.View = _view
            _view.ColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).View = Nothing
            MyBase.RemoveItem(index)
            _view.ColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c As GridColumn In Me
                c.View = Nothing
            Next
            MyBase.ClearItems()
            _view.ColumnsChanged()
        End Sub
    End Class

End Namespace
