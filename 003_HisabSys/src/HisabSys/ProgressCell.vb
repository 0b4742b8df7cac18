' Draws an integer percentage as a filled bar with a text label in a DataGridView image cell.
' GetFormattedValue hands the base class a blank 1x1 bitmap, so the image machinery has an Image
' while the stored value stays an Integer. Paint lets the base draw everything except the content
' foreground. It then measures the label, positions it by the cell alignment and draws the bar and
' text. The bar colour lives in a Shared field, so setting it through any cell, Clone or
' SetProgressBarColor changes it for every ProgressCell.
Namespace HisabSys

#Region "ProgressCell"

    Friend Class ProgressCell : Inherits DataGridViewImageCell

      ' Used to make custom cell consistent with a DataGridViewImageCell
      Shared emptyImage As Image
      Shared Sub New()
        ' The bitmap is created once for the type, and every cell returns this same bitmap as its
        ' formatted value.
        emptyImage = New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
      End Sub
      Public Sub New()
        MyBase.New()
        ' Declaring the value type as Integer means the grid treats the value as a number rather
        ' than expecting an Image.
        Me.ValueType = GetType(Integer)
      End Sub

      ' Method required to make the Progress Cell consistent with the default Image Cell. 
      ' The default Image Cell assumes an Image as a value, although the value of the ProgressCell is an int.
      Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As System.ComponentModel.TypeConverter, formattedValueTypeConverter As System.ComponentModel.TypeConverter, context As DataGridViewDataErrorContexts) As Object
        Return emptyImage
      End Function


      ''' <summary>
      ''' This is Shared storage, so the instance property below reads and writes one colour for all
      ''' cells.
      ''' </summary>
      Private Shared _ProgressBarColor As Color
      Public Property ProgressBarColor As Color
        Get
          Return _ProgressBarColor
        End Get
        Set(value As Color)
          _ProgressBarColor = value
        End Set
      End Property

      Protected Overrides Sub Paint(g As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        ' Nothing and DBNull become 0.
        If value Is Nothing OrElse IsDBNull(value) OrElse Convert.ToInt32(value) = 0 Then value = 0
        Dim progressVal As Integer = Convert.ToInt32(value)
        ' For example, a value of 50 gives 0.5 and 250 gives 2.5; nothing clamps the fraction to
        ' the range 0 to 1.
        Dim percentage As Single = CSng((progressVal / 100.0F))

        Dim backColorBrush As Brush = New SolidBrush(cellStyle.BackColor)
        Dim foreColorBrush As Brush = New SolidBrush(cellStyle.ForeColor)

        ' Paints the background only of the ProgressBarCell 
        MyBase.Paint(g, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, (paintParts And Not DataGridViewPaintParts.ContentForeground))

        ' Calculate the width and height of the text to print
        Dim posX As Single = cellBounds.X, posY As Single = cellBounds.Y
        ' The label text is measured twice in the same way, and the width and height feed the
        ' alignment cases below.
        Dim textWidth As Single = TextRenderer.MeasureText(progressVal.ToString() & "%", cellStyle.Font).Width
        Dim textHeight As Single = TextRenderer.MeasureText(progressVal.ToString() & "%", cellStyle.Font).Height

        ' For example, MiddleCenter with a cell at X 10 and width 100 and a label 30 wide gives
        ' posX 10 + 50 - 15 = 45. Alignments not listed, such as NotSet, keep the cell's top-left
        ' corner from the initial values.
        Select Case cellStyle.Alignment
          Case DataGridViewContentAlignment.BottomCenter
            posX = CSng((cellBounds.X + (cellBounds.Width / 2)) - (textWidth / 2))
            posY = (cellBounds.Y + cellBounds.Height) - textHeight
            Exit Select
          Case DataGridViewContentAlignment.BottomLeft
            posX = cellBounds.X
            posY = (cellBounds.Y + cellBounds.Height) - textHeight
            Exit Select
          Case DataGridViewContentAlignment.BottomRight
            posX = (cellBounds.X + cellBounds.Width) - textWidth
            posY = (cellBounds.Y + cellBounds.Height) - textHeight
            Exit Select
          Case DataGridViewContentAlignment.MiddleCenter
            posX = CSng((cellBounds.X + (cellBounds.Width / 2)) - (textWidth / 2))
            posY = CSng((cellBounds.Y + (cellBounds.Height / 2)) - (textHeight / 2))
            Exit Select
          Case DataGridViewContentAlignment.MiddleLeft
            posX = cellBounds.X
            posY = CSng((cellBounds.Y + (cellBounds.Height / 2)) - (textHeight / 2))
            Exit Select
          Case DataGridViewContentAlignment.MiddleRight
            posX = (cellBounds.X + cellBounds.Width) - textWidth
            posY = CSng((cellBounds.Y + (cellBounds.Height / 2)) - (textHeight / 2))
            Exit Select
          Case DataGridViewContentAlignment.TopCenter
            posX = CSng((cellBounds.X + (cellBounds.Width / 2)) - (textWidth / 2))
            posY = cellBounds.Y
            Exit Select
          Case DataGridViewContentAlignment.TopLeft
            posX = cellBounds.X
            posY = cellBounds.Y
            Exit Select
          Case DataGridViewContentAlignment.TopRight
            posX = (cellBounds.X + cellBounds.Width) - textWidth
            posY = cellBounds.Y
            Exit Select
        End Select

        ' Draw the ProgressBarCell
        If percentage >= 0.0 Then

          ' The bar starts 2 pixels in and spans 80% of the cell width times the fraction, with a
          ' height of the cell height minus 5. At 50 in a 100 by 22 cell, it is 40 by 17. Values
          ' above 125 make the bar run past the cell's right edge.
          Using barBrush As New SolidBrush(_ProgressBarColor)
            g.FillRectangle(barBrush, New Rectangle(cellBounds.X + 2, cellBounds.Y + 2, Convert.ToInt32((percentage * cellBounds.Width * 0.8)), CInt((cellBounds.Height / 1.0 - 5))))
          End Using

          ' Draw Text in cell in desired row index.
          g.DrawString(progressVal.ToString() & "%", cellStyle.Font, foreColorBrush, posX, posY)
        Else
          ' Draw Text in cell if not other rows
          If DataGridView.CurrentRow IsNot Nothing AndAlso DataGridView.CurrentRow.Index = rowIndex Then
            ' Only negative values reach this branch, which draws the label without a bar. In the
            ' current row the label uses SelectionForeColor, and elsewhere it uses the normal
            ' ForeColor.
            Using selBrush As New SolidBrush(cellStyle.SelectionForeColor)
              g.DrawString(progressVal.ToString() & "%", cellStyle.Font, selBrush, posX, posY)
            End Using
          Else : g.DrawString(progressVal.ToString() & "%", cellStyle.Font, foreColorBrush, posX, posY)
          End If
        End If
        backColorBrush.Dispose()
        foreColorBrush.Dispose()
      End Sub


      Public Overrides Function Clone() As Object
        Dim cellClone As ProgressCell = TryCast(MyBase.Clone(), ProgressCell)
        If cellClone IsNot Nothing Then
          ' Because the colour is Shared, this assignment writes back the same value the clone
          ' already sees.
          cellClone.ProgressBarColor = ProgressBarColor
        End If
        Return cellClone
      End Function

      Friend Sub SetProgressBarColor(rowIndex As Integer, value As Color)
        ' The rowIndex argument is not used, so the colour is set for every ProgressCell at once
        ' rather than for one row.
        ProgressBarColor = value
      End Sub
    End Class

#End Region

End Namespace
