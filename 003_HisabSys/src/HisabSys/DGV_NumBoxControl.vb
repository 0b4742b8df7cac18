' Adapts the numeric text box TxtBoxNum into a DataGridView editing control. Before editing, the
' grid assigns EditingControlDataGridView, the row index and the cell style. It reads the result
' through the formatted value, which is simply Text. Key presses of numeric characters, text
' changes while focused and the closing of the calculator all funnel into
' NotifyDataGridViewOfValueChange. That method marks the current cell dirty once per edit and
' relies on the grid to clear valueChanged afterwards. Navigation keys are claimed by the control
' so the caret moves inside the text instead of leaving the cell.
Namespace HisabSys
<System.ComponentModel.ToolboxItem(False)> _
Friend Class DGV_NumBoxControl
  Inherits Controls.TxtBoxNum
  Implements IDataGridViewEditingControl

  Private dataGridViewControl As DataGridView
  Private valueChanged As Boolean
  Private rowIndex As Integer

  Public Sub New()
    ' The grid moves focus between cells itself, so the hosted box is kept out of the tab order.
    Me.TabStop = False
  End Sub


  Public Overridable Property EditingControlDataGridView() As DataGridView _
    Implements IDataGridViewEditingControl.EditingControlDataGridView
    Set(ByVal value As DataGridView)
      Me.dataGridViewControl = value
    End Set
    Get
      Return dataGridViewControl
    End Get
  End Property

  Public Overridable Property EditingControlFormattedValue() As Object _
      Implements IDataGridViewEditingControl.EditingControlFormattedValue
    Get
      Return Me.GetEditingControlFormattedValue(
          DataGridViewDataErrorContexts.Formatting)
    End Get

    Set(ByVal value As Object)
      ' DirectCast accepts only a String, so a boxed number or any other non-String value throws
      ' InvalidCastException here.
      Me.Text = DirectCast(value, String)
    End Set
  End Property

  Public Overridable Property EditingControlRowIndex() As Integer _
      Implements IDataGridViewEditingControl.EditingControlRowIndex
    Get
      Return Me.rowIndex
    End Get
    Set(ByVal value As Integer)
      Me.rowIndex = value
    End Set
  End Property

  Public Overridable Property EditingControlValueChanged() As Boolean _
      Implements IDataGridViewEditingControl.EditingControlValueChanged
    Get
      Return Me.valueChanged
    End Get
    Set(ByVal value As Boolean)
      Me.valueChanged = value
    End Set
  End Property

  Public Overridable ReadOnly Property EditingPanelCursor() As Cursor _
      Implements IDataGridViewEditingControl.EditingPanelCursor
    Get
      Return Cursors.Default
    End Get
  End Property

  Public Overridable ReadOnly Property RepositionEditingControlOnValueChange() _
      As Boolean Implements _
      IDataGridViewEditingControl.RepositionEditingControlOnValueChange
    Get
      Return False
    End Get
  End Property

  Public Overridable Sub ApplyCellStyleToEditingControl(
      ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
      Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl

    Me.Font = dataGridViewCellStyle.Font
    ' Besides forcing full opacity, the editing panel behind the box gets the same colour so its
    ' edges match. This line needs EditingControlDataGridView to be set already.
    If dataGridViewCellStyle.BackColor.A < 255 Then
      ' The DataGridView does not support transparent cell backgrounds, so for
      ' performance reasons, it treats them as opaque.
      Dim c As Color = Color.FromArgb(255, dataGridViewCellStyle.BackColor)
      Me.BackColor = c
      dataGridViewControl.EditingPanel.BackColor = c
    Else
      Me.BackColor = dataGridViewCellStyle.BackColor
    End If
    Me.ForeColor = dataGridViewCellStyle.ForeColor
  End Sub

  Public Overridable Function EditingControlWantsInputKey(
      ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) _
      As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey

    ' Masking with KeyCode strips modifiers, so Shift+Left is also kept by the box. Arrows, Home,
    ' End and Delete always stay with the control for caret movement. Any other key goes to the
    ' control only when the grid does not want it.
    Select Case keyData And Keys.KeyCode
      Case Keys.Right, Keys.Left, Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.Delete
        Return True
      Case Else
        Return Not dataGridViewWantsInputKey
    End Select
  End Function

  Public Overridable Function GetEditingControlFormattedValue(
      ByVal context As DataGridViewDataErrorContexts) As Object _
      Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
    ' The context argument is ignored, so formatting, parsing and error contexts all receive the
    ' unconverted Text.
    Return Me.Text
  End Function

  Public Overridable Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
      Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

    If selectAll Then
      Me.SelectAll()
    Else
      ' Without select-all, the caret is placed after the last character so that typing appends.
      Me.SelectionStart = Me.Text.Length
    End If
  End Sub

  Private Sub NotifyDataGridViewOfValueChange()
    ' Only the first change of an edit calls NotifyCurrentCellDirty; later ones are skipped until
    ' the grid sets EditingControlValueChanged back to False. EditingControlDataGridView must be
    ' set or this dereferences Nothing.
    If Not valueChanged Then
      valueChanged = True
      Me.dataGridViewControl.NotifyCurrentCellDirty(True)
    End If
  End Sub

  Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
    MyBase.OnKeyPress(e)
    Dim entryOK As Boolean = False
    ' This handler only flags a change and never sets e.Handled, so other characters are not
    ' rejected here. Separators and the sign come from the current culture and count only when
    ' they are a single character. With '.' decimal, ',' group and '-' sign, typing '7', '.', ','
    ' or '-' marks the cell dirty, while a letter does not.
    If Char.IsDigit(e.KeyChar) Then
      entryOK = True
    Else
      Dim nfi As Globalization.NumberFormatInfo = _
         Globalization.CultureInfo.CurrentCulture.NumberFormat
      Dim decimalSeparator As String = nfi.NumberDecimalSeparator
      Dim groupSeparator As String = nfi.NumberGroupSeparator
      Dim negativeSign As String = nfi.NegativeSign

      If Not String.IsNullOrEmpty(decimalSeparator) AndAlso
          decimalSeparator.Length = 1 Then
        entryOK = decimalSeparator(0) = e.KeyChar
      End If

      If Not entryOK AndAlso
          Not String.IsNullOrEmpty(groupSeparator) AndAlso
          groupSeparator.Length = 1 Then
        entryOK = groupSeparator(0) = e.KeyChar
      End If

      If Not entryOK AndAlso
          Not String.IsNullOrEmpty(negativeSign) AndAlso
          negativeSign.Length = 1 Then
        entryOK = negativeSign(0) = e.KeyChar
      End If
    End If

    If entryOK Then
      NotifyDataGridViewOfValueChange()
    End If
  End Sub

  Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
    MyBase.OnTextChanged(e)

    ' Notify the DataGridView that the contents of the cell have changed.
    If Me.Focused Then
      NotifyDataGridViewOfValueChange()
    End If
  End Sub

  Protected Overrides Sub OnAfterCloseCalculator(ByVal e As EventArgs)
    MyBase.OnAfterCloseCalculator(e)
    ' A value chosen with the calculator may arrive without a key press or focused text change, so
    ' the cell is marked dirty unconditionally here.
    NotifyDataGridViewOfValueChange()
  End Sub

End Class
End Namespace
