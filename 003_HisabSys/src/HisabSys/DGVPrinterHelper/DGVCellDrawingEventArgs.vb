Namespace HisabSys.DGVPrinterHelper
''' <summary>
''' Event data of DGVPrinter.OwnerDraw: the cell about to be printed, where, and with what style.
''' A handler that draws the cell itself sets Handled.
''' </summary>
Public Class DGVCellDrawingEventArgs
    Inherits EventArgs

    Public Sub New(ByVal g As Graphics, ByVal bounds As RectangleF, ByVal style As DataGridViewCellStyle, ByVal row As Integer, ByVal column As Integer)
        Me.Graphics = g
        Me.DrawingBounds = bounds
        Me.CellStyle = style
        Me.RowIndex = row
        Me.ColumnIndex = column
    End Sub

    Public ReadOnly Property Graphics As Graphics
    Public ReadOnly Property DrawingBounds As RectangleF
    Public ReadOnly Property CellStyle As DataGridViewCellStyle
    Public ReadOnly Property RowIndex As Integer
    Public ReadOnly Property ColumnIndex As Integer
    Public Property Handled As Boolean
End Class
End Namespace
