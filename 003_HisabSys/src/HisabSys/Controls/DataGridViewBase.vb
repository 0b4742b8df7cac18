' Extends the Windows Forms grid with configurable Enter-key navigation, a row-change event that
' fires only when a different row is entered, and designer properties for borders, selection
' highlighting, gridlines, row numbering and alternating row colours. Shadowed base properties
' ignore assignment, so the Border, Highlighter, GridDisplay and alternating-row properties drive
' those base values. Keys pass through ProcessDialogKey and ProcessDataGridViewKey into
' EnterKeyProc, which turns Enter into Right, Home and Down keystrokes on the base handler.
' Painting clears to the background colour, adds a cached transparency bitmap and a stretched
' BackImage, then the custom border.
Imports System.ComponentModel

Namespace HisabSys.Controls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DataGridView)), _
ToolboxItem(True), _
ToolboxItemFilterAttribute("System.Windows.Forms"), _
Description("The DataGridView control used by Soldalix Systems Pvt.")> _
Public Class DataGridViewBase
    Inherits DataGridView
    ''' <summary>
    ''' Raised from OnRowEnter before PrevSelectedRowIndex is updated, so handlers still read the
    ''' row that was last left.
    ''' </summary>
    Public Event RowIndexChanged(ByVal e As DataGridViewCellEventArgs)
    'Sets/Retrieves the selected row index
    Private PrevSelectedRowIndex_v As Integer = -1
    Public ReadOnly Property PrevSelectedRowIndex() As Integer
        Get
            Return Me.PrevSelectedRowIndex_v
        End Get
    End Property

    ''' <summary>
    ''' OnRowLeave stores the row being left, so this comparison asks whether the entered row is a
    ''' different one. Example: leave row 2 (prev = 2), enter row 5, the event fires and prev
    ''' becomes 5. Leaving row 2 and re-entering row 2 fires nothing.
    ''' </summary>
    Protected Overrides Sub OnRowEnter(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        MyBase.OnRowEnter(e)
        If e.RowIndex <> Me.PrevSelectedRowIndex Then
            RaiseEvent RowIndexChanged(e)
            Me.PrevSelectedRowIndex_v = e.RowIndex
        End If
    End Sub
    Protected Overrides Sub OnRowLeave(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        MyBase.OnRowLeave(e)
        Me.PrevSelectedRowIndex_v = e.RowIndex
    End Sub

#Region " Move & KeyDown "
    ''' <summary>
    ''' With the default, Enter steps right, and on the last visible column it goes to the first
    ''' column of the next row.
    ''' </summary>
    Private MoveByENTER_v As eGridMoveByENTER = eGridMoveByENTER.NextColToNexRowHome
    <Category("Soldalix"), _
   Description("How moves the focus to the next cell by pressing ENTER key."), _
   DefaultValue(GetType(eGridMoveByENTER), "NextColToNexRowHome")> _
    Public Property MoveByENTER() As eGridMoveByENTER
        Get
            Return Me.MoveByENTER_v
        End Get
        Set(ByVal value As eGridMoveByENTER)
            Me.MoveByENTER_v = value
        End Set
    End Property
    'obsolete
    <Browsable(False)> Public Shadows Property SelectionMode() As DataGridViewSelectionMode
        Get
            ' Assignments to this shadowed property are discarded. Within this class only
            ' HighlighterChanged sets the base SelectionMode, which SelectionModeNow also reads.
            Return MyBase.SelectionMode
        End Get
        Set(ByVal value As DataGridViewSelectionMode)
        End Set
    End Property
    Public ReadOnly Property SelectionModeNow() As DataGridViewSelectionMode
        Get
            Return MyBase.SelectionMode 'use this
        End Get
    End Property
    ''' <summary>
    ''' Returns True when the key counts as handled. Keys other than Enter go to the base
    ''' ProcessDataGridViewKey. On an editable grid without a CurrentCell, Enter moves nothing.
    ''' </summary>
    Private Function EnterKeyProc(ByVal e As Keys) As Boolean
        ' Non-Enter keys skip the navigation logic and go straight to the base grid key handler.
        ' Because that call targets MyBase, this class's override is not re-entered.
        If (e = Keys.Enter) Then
            ' On an editable grid Enter is always reported handled, even in modes where it causes
            ' no movement.
            If Not (Me.ReadOnly) Then
                ' Only visible columns count, so the wrap happens at the last visible column
                ' even if hidden columns follow it, and columns scrolled out of view are reached.
                Dim oCol1 As DataGridViewColumn = Me.Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.None)
                If Me.CurrentCell Is Nothing Then Return True
                Dim o As DataGridViewColumn = Me.Columns(Me.CurrentCell.ColumnIndex)
                ' Wrap case, where the current cell is in the last visible column.
                ' NextColToNoNextRow stays put and NextColToHome sends Home. NextColToNexRowHome
                ' sends Home then Down, so from the last column of row 3 focus lands on the first
                ' column of row 4.
                If oCol1 Is o Then
                    Select Case Me.MoveByENTER
                        Case eGridMoveByENTER.NextColToNoNextRow
                        Case eGridMoveByENTER.NextColToHome
                            MyBase.ProcessDataGridViewKey(New KeyEventArgs(Keys.Home))
                        Case eGridMoveByENTER.NextColToNexRowHome
                            MyBase.ProcessDataGridViewKey(New KeyEventArgs(Keys.Home))
                            MyBase.ProcessDataGridViewKey(New KeyEventArgs(Keys.Down))
                    End Select
                Else
                    ' Any other column: NextRow sends Down, NoNextRow does nothing, and the three
                    ' NextCol modes send Right.
                    Select Case Me.MoveByENTER
                        Case eGridMoveByENTER.NextRow
                            MyBase.ProcessDataGridViewKey(New KeyEventArgs(Keys.Down))
                        Case eGridMoveByENTER.NoNextRow
                        Case eGridMoveByENTER.NextColToNoNextRow, eGridMoveByENTER.NextColToHome, eGridMoveByENTER.NextColToNexRowHome
                            MyBase.ProcessDataGridViewKey(New KeyEventArgs(Keys.Right))
                    End Select
                End If
                Return True
            Else
                ' On a read-only grid NextColToNexRowHome swallows Enter without moving. The other
                ' listed modes return False, so the key counts as unhandled and, coming from
                ' ProcessDialogKey, falls to the base dialog-key handler. A value matched by
                ' neither Case ends the function with the default False.
                Select Case Me.MoveByENTER
                    Case eGridMoveByENTER.NextColToNexRowHome
                        Return True
                    Case eGridMoveByENTER.NextColToNoNextRow, eGridMoveByENTER.NextColToHome, eGridMoveByENTER.NextRow, eGridMoveByENTER.NoNextRow
                        Return False
                End Select
            End If
        Else
            Return MyBase.ProcessDataGridViewKey(New KeyEventArgs(e))
        End If
    End Function
    ''' <summary>
    ''' With NoNextRow every dialog key is reported unhandled and base dialog-key processing is
    ''' skipped. Otherwise EnterKeyProc runs first; for non-Enter keys it already calls the base
    ''' grid key handler, and the base dialog-key handler gets the key only if that declines.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If (Me.MoveByENTER = eGridMoveByENTER.NoNextRow) Then
            Return False
        Else
            Return Me.EnterKeyProc(keyData) OrElse MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Shift+Enter or Ctrl+Enter is handled like Enter, and other keys keep their modifiers.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Escape and the NextRow mode bypass EnterKeyProc and go to the base dialog-key handler.
        ' On a read-only grid Escape does so in every mode.
        If (Me.ReadOnly) Then
            If (e.KeyData = Keys.Escape) Then
                Return MyBase.ProcessDialogKey(e.KeyData)
            ElseIf (Me.MoveByENTER = eGridMoveByENTER.NextRow) Then
                Return MyBase.ProcessDialogKey(e.KeyData)
            Else
                Return Me.EnterKeyProc(If(e.KeyCode = Keys.Enter, Keys.Enter, e.KeyData))
            End If
        Else
            ' On an editable grid NextRow is checked before Escape. Escape reaches the base
            ' dialog-key handler only when no cell is being edited; while editing, it passes
            ' through EnterKeyProc to the base grid key handler.
            If (Me.MoveByENTER = eGridMoveByENTER.NextRow) Then
                Return MyBase.ProcessDialogKey(e.KeyData)
            ElseIf (e.KeyData = Keys.Escape AndAlso Me.EditingControl Is Nothing) Then
                Return MyBase.ProcessDialogKey(e.KeyData)
            Else
                Return Me.EnterKeyProc(If(e.KeyCode = Keys.Enter, Keys.Enter, e.KeyData))
            End If
        End If
    End Function
#End Region

#Region " BackColor & BackImage "
    ''' <summary>
    ''' With AllPaintingInWmPaint set in the constructor, background-erase messages are skipped, so
    ''' this clear to BackgroundColor provides the base fill before the grid paints.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.Clear(MyBase.BackgroundColor)
        MyBase.OnPaint(e)
        e.Dispose()
    End Sub

    Private m_Image As System.Drawing.Image
    <Description("Set Background Image"), _
    Category("Background"), _
    DefaultValue(GetType(Drawing.Image), "Nothing")> _
    Public Property BackImage() As System.Drawing.Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            ' A new image repaints at once; PaintBackground draws it stretched over gridBounds.
            m_Image = value
            Me.Invalidate()
        End Set
    End Property
    'for Transparent background
    Private BackColorStyle_v As eBackColorStyle = eBackColorStyle.BackColor
    <DefaultValue(GetType(eBackColorStyle), "BackColor")> _
    Public Property BackColorStyle() As eBackColorStyle
        Get
            Return BackColorStyle_v
        End Get
        Set(ByVal Value As eBackColorStyle)
            ' A style change discards the cached transparency bitmap so PaintBackground rebuilds
            ' it for the new style.
            If Me.BackColorStyle_v <> Value Then
                Me.BackColorStyle_v = Value
                If Me._BackImage IsNot Nothing Then
                    Me._BackImage.Dispose()
                    Me._BackImage = Nothing
                End If
                Me.Invalidate()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cached background for the transparent styles. It is created at Width by Height on first
    ''' paint and reused until released by OnResize, a BackColorStyle change or Dispose.
    ''' </summary>
    Private _BackImage As Bitmap
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The cached bitmap no longer matches a resized control, so it is released here and
        ' rebuilt on the next PaintBackground.
        If Me._BackImage IsNot Nothing Then
            Me._BackImage.Dispose()
            Me._BackImage = Nothing
        End If
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Draws nothing without a Parent or in BackColor style. Both transparent styles call the
    ''' Images helper DrawJustMyParent; FullTransparent then also draws the image from
    ''' GetMyParentAll at the origin on top.
    ''' </summary>
    Protected Sub PaintTransparentBackground(ByVal graphics As Graphics, ByVal clipRect As Rectangle)
        If Me.Parent Is Nothing Then
        Else
            Select Case Me.BackColorStyle
                Case eBackColorStyle.BackColor
                Case eBackColorStyle.FullTransparent, eBackColorStyle.Transparent
                    Dim e As New PaintEventArgs(graphics, clipRect)
                    ZENVAREX.Images.DrawJustMyParent(Me, e.Graphics)
                    If Me.BackColorStyle = eBackColorStyle.FullTransparent Then
                        e.Graphics.DrawImageUnscaled(ZENVAREX.Images.GetMyParentAll(Me), 0, 0)
                    End If
                    e.Dispose()
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Layers are drawn in order: base background, cached transparency bitmap, BackImage stretched
    ''' to gridBounds, then the border last so nothing covers it.
    ''' </summary>
    Protected Overrides Sub PaintBackground(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal gridBounds As Rectangle)
        MyBase.PaintBackground(graphics, clipBounds, gridBounds)
        If Me.BackColorStyle <> eBackColorStyle.BackColor Then
            ' Built once into a transparent bitmap using the full client rectangle. Later paints
            ' reuse it regardless of clipBounds.
            If Me._BackImage Is Nothing Then
                Me._BackImage = New Bitmap(Me.Width, Me.Height)
                Using gx As Graphics = Graphics.FromImage(Me._BackImage)
                    gx.Clear(Color.Transparent)
                    Me.PaintTransparentBackground(gx, Me.ClientRectangle)
                End Using
            End If

            graphics.DrawImageUnscaled(_BackImage, 0, 0)
        End If
        If Me.BackImage IsNot Nothing Then
            graphics.DrawImage(Me.BackImage, gridBounds)
        Else
        End If
        If Me.RowCount > 0 Then
            If Me.Rows(0).Index > 0 Then
            End If
        End If

        PaintBorder(graphics)
    End Sub
#End Region
#Region " Border "
    ''' <summary>
    ''' Content serialization makes the designer write the Border object's own properties rather
    ''' than assign a new object.
    ''' </summary>
    Private Border_v As New BorderManagerNoClipBy
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property Border() As BorderManagerNoClipBy
        Get
            Return Border_v
        End Get
        Set(ByVal Value As BorderManagerNoClipBy)
            Border_v = Value
        End Set
    End Property
    Private Sub BorderChanged()
        ' Maps the custom style onto the base BorderStyle, assigning only on change. Custom maps
        ' to None because PaintBorder draws that border itself.
        Select Case Border.BorderStyle
            Case eBorderStyle.FixedSingle
                If MyBase.BorderStyle <> System.Windows.Forms.BorderStyle.FixedSingle Then
                    MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                End If
            Case eBorderStyle.Fixed3D
                If MyBase.BorderStyle <> System.Windows.Forms.BorderStyle.Fixed3D Then
                    MyBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                End If
            Case eBorderStyle.None, eBorderStyle.Custom
                If MyBase.BorderStyle <> System.Windows.Forms.BorderStyle.None Then
                    MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                End If
        End Select
        Me.Refresh()
        Me.Invalidate()
    End Sub
    'hide
    <Browsable(False)> Public Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            ' The shadowed setter discards assignments, so the base BorderStyle follows only
            ' Border.BorderStyle through BorderChanged.
            Return MyBase.BorderStyle
        End Get
        Set(ByVal value As System.Windows.Forms.BorderStyle)
        End Set
    End Property
    ''' <summary>
    ''' With style None, a dashed outline is drawn only at design time so the borderless grid stays
    ''' visible in the designer. Custom passes the rectangle and the Enabled state to the Border
    ''' object's own OnPaint. Fixed styles are left to the base control.
    ''' </summary>
    Private Sub PaintBorder(ByVal g As Graphics)
        If Me.Border.BorderStyle = eBorderStyle.None Then
            If Me.DesignMode Then
                Dim r As Rectangle = Me.ClientRectangle
                ' DrawRectangle with a 1-pixel pen covers Width+1 pixels, so a 100x50 client
                ' becomes a 99x49 rectangle whose right and bottom lines fall on pixels 99 and 49.
                r.Width -= 1 : r.Height -= 1
                Using myPen As New Pen(Brushes.BlueViolet, 1)
                    myPen.DashStyle = Drawing2D.DashStyle.Dash
                    g.DrawRectangle(myPen, r)
                End Using
            End If
        ElseIf Me.Border.BorderStyle = eBorderStyle.Custom Then
            Dim r As Rectangle = Me.ClientRectangle
            r.Width -= 1 : r.Height -= 1
            Me.Border_v.OnPaint(g, r, New CornersProperty(0), Me.Enabled)
        End If
    End Sub
#End Region

#Region " Highlighter "
    Private Highlighter_v As New Highlighter
    ''' <summary>
    ''' Content serialization makes the designer write the Highlighter's own properties rather than
    ''' assign a new object.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property Highlighter() As Highlighter
        Get
            Return Me.Highlighter_v
        End Get
        Set(ByVal Value As Highlighter)
            Me.Highlighter_v = Value
        End Set
    End Property
    Private Sub HighlighterChanged()
        ' ModeOn selects whole rows and off returns to RowHeaderSelect. Custom colour mode copies
        ' the highlighter's colours into the selection colours of the default cell style;
        ' otherwise the system highlight colours are restored.
        If Me.Highlighter.ModeOn Then
            MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Else
            MyBase.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        End If
        With Me.DefaultCellStyle
            If Me.Highlighter.ColorMode = eColorSourceMode.Custom Then
                .SelectionForeColor = Me.Highlighter.ForeColor
                .SelectionBackColor = Me.Highlighter.HighlightColor
            Else
                .SelectionForeColor = System.Drawing.SystemColors.HighlightText
                .SelectionBackColor = System.Drawing.SystemColors.Highlight
            End If
        End With

        Me.Refresh()
        Me.Invalidate()
    End Sub
#End Region
    Private RayDefaultState_v As Boolean
    ''' <summary>
    ''' Reading this while it is True reapplies RayDefault, which also reselects the first row.
    ''' Setting it True applies RayDefault once; setting it False leaves the current settings
    ''' unchanged.
    ''' </summary>
    Public Property _RayDefaultState() As Boolean
        Get
            If RayDefaultState_v Then Me.RayDefault()
            Return RayDefaultState_v
        End Get
        Set(ByVal Value As Boolean)
            RayDefaultState_v = Value
            If Value Then Me.RayDefault()
        End Set
    End Property
    ''' <summary>
    ''' Makes the grid a read-only, single-selection list with no row headers and no row or column
    ''' resizing, then selects row 0 when rows exist.
    ''' </summary>
    Private Sub RayDefault()
        With Me
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .MultiSelect = False
            .RowHeadersVisible = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            SelectFirstRow()
        End With
    End Sub
    ''' <summary>
    ''' Opposite of RayDefault, except that column resizing is left as it is and no row is selected.
    ''' </summary>
    Private Sub RayDefaultInvert()
        With Me
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .ReadOnly = False
            .MultiSelect = True
            .AllowUserToResizeRows = True
            .RowHeadersVisible = True
        End With
    End Sub
    Sub SelectFirstRow()
        If Me.Rows.Count > 0 Then
            Me.Rows(0).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Only the template changes, so the new height applies to rows created afterwards and existing
    ''' rows keep theirs.
    ''' </summary>
    Sub SetRowHeight(ByVal nHeight As Integer)
        With Me.RowTemplate
            .Height = nHeight
        End With
    End Sub

#Region " Gridline "
    '' obsolete
    <Browsable(False)> Public Shadows Property CellBorderStyle() As System.Windows.Forms.DataGridViewCellBorderStyle
        Get
            ' Assignments are discarded; GridDisplay sets the base CellBorderStyle through
            ' SetGridline.
            Return MyBase.CellBorderStyle
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewCellBorderStyle)
        End Set
    End Property

    ' use this
    Private GridDisplay_v As eGridDisplay = eGridDisplay.Both
    Private Sub SetGridline(ByVal dislTyp As eGridDisplay)
        ' Maps None, Vertical, Horizontal and Both to None, SingleVertical, SingleHorizontal and
        ' Single.
        Select Case dislTyp
            Case eGridDisplay.None
                MyBase.CellBorderStyle = DataGridViewCellBorderStyle.None
            Case eGridDisplay.Vertical
                MyBase.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
            Case eGridDisplay.Horizontal
                MyBase.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            Case eGridDisplay.Both
                MyBase.CellBorderStyle = DataGridViewCellBorderStyle.Single
        End Select
    End Sub
    <Description("The CellBorderStyle"), _
    DefaultValue(GetType(eGridDisplay), "Both")> _
    Public Property GridDisplay() As eGridDisplay
        Get
            Return Me.GridDisplay_v
        End Get
        Set(ByVal value As eGridDisplay)
            ' An unchanged value returns early. The default Both therefore never calls
            ' SetGridline, and the base CellBorderStyle keeps its own value until a different
            ' option is chosen.
            If Me.GridDisplay_v = value Then Exit Property
            Me.GridDisplay_v = value
            SetGridline(value)
            Me.Invalidate()
        End Set
    End Property
#End Region
    Private RowNumbering_v As Boolean = False
    <DefaultValue(False)> _
    Public Property RowNumbering() As Boolean
        Get
            Return Me.RowNumbering_v
        End Get
        Set(ByVal Value As Boolean)
            Me.RowNumbering_v = Value
        End Set
    End Property
    Protected Overrides Sub OnRowPostPaint(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        MyBase.OnRowPostPaint(e)
        Me.PaintRowNo(e)
    End Sub
    ''' <summary>
    ''' Draws a 1-based row number over the row header after the base post-paint. It runs only when
    ''' RowNumbering and RowHeadersVisible are both on.
    ''' </summary>
    Private Sub PaintRowNo(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        If Me.RowNumbering And Me.RowHeadersVisible Then
            ' The number is zero-padded to the digit count of RowCount; with 120 rows, row index 4
            ' prints as 005.
            Dim str As String = (e.RowIndex + 1).ToString()
            While str.Length < Me.RowCount.ToString().Length
                str = "0" & str
            End While
            Dim size As SizeF = e.Graphics.MeasureString(str, Me.Font)
            If (Me.RowHeadersWidth < CInt(size.Width + 20)) Then
            End If

            Using b As Brush = New SolidBrush(Me.ForeColor)
                ' The text starts 15 pixels right of the row's left edge and is centred
                ' vertically; a 22-pixel row with 13-pixel text is drawn at Y + 4.5.
                e.Graphics.DrawString(str, Me.Font, b, e.RowBounds.Location.X + 15, e.RowBounds.Location.Y + ((e.RowBounds.Height - size.Height) / 2))
            End Using
        End If
    End Sub

#Region " Alternating Row "
    Private AlternatingRowOn_v As Boolean = False
    <DefaultValue(False)> _
    Public Property AlternatingRowOn() As Boolean
        Get
            Return Me.AlternatingRowOn_v
        End Get
        Set(ByVal Value As Boolean)
            ' Each alternating-row setter returns early on an unchanged value and otherwise
            ' reapplies the style.
            If Me.AlternatingRowOn_v = Value Then Exit Property
            Me.AlternatingRowOn_v = Value
            Me.OnAlternatingRowOnChanged()
        End Set
    End Property
    Private AlternateBackColor_v As Color = Color.FromArgb(190, 240, 185)
    <DefaultValue(GetType(Color), "190, 240, 185")> _
    Public Property AlternateBackColor() As Color
        Get
            Return Me.AlternateBackColor_v
        End Get
        Set(ByVal Value As Color)
            If Me.AlternateBackColor_v = Value Then Exit Property
            Me.AlternateBackColor_v = Value
            Me.OnAlternatingRowOnChanged()
        End Set
    End Property
    Private AlternateForeColor_v As Color = Color.Empty
    <DefaultValue(GetType(Color), "Empty")> _
    Public Property AlternateForeColor() As Color
        Get
            Return Me.AlternateForeColor_v
        End Get
        Set(ByVal Value As Color)
            If Me.AlternateForeColor_v = Value Then Exit Property
            Me.AlternateForeColor_v = Value
            Me.OnAlternatingRowOnChanged()
        End Set
    End Property
    ''' <summary>
    ''' Writes through the shadowed property's getter, which returns the base style object, so
    ''' changes to its members take effect even though assigning the property is ignored. Turning it
    ''' off resets both colours to Color.Empty, so alternating rows inherit the ordinary row colours
    ''' again.
    ''' </summary>
    Private Sub OnAlternatingRowOnChanged()
        If Me.AlternatingRowOn Then
            With Me.RowsDefaultCellStyle
            End With
            With Me.AlternatingRowsDefaultCellStyle
                .BackColor = Me.AlternateBackColor
                .ForeColor = Me.AlternateForeColor
            End With
        Else
            With Me.RowsDefaultCellStyle
            End With
            With Me.AlternatingRowsDefaultCellStyle
                .BackColor = Color.Empty
                .ForeColor = Color.Empty
            End With
        End If
    End Sub

    ' obsolete
    <Browsable(False)> Public Shadows Property AlternatingRowsDefaultCellStyle() As DataGridViewCellStyle
        Get
            ' Assignments are discarded; use AlternatingRowOn, AlternateBackColor and
            ' AlternateForeColor instead.
            Return MyBase.AlternatingRowsDefaultCellStyle
        End Get
        Set(ByVal value As DataGridViewCellStyle)
        End Set
    End Property
#End Region

    'obsolete
    <DefaultValue(GetType(DataGridViewEditMode), "EditOnEnter")> _
    Public Shadows Property EditMode() As DataGridViewEditMode
        Get
            Return MyBase.EditMode
        End Get
        Set(ByVal value As DataGridViewEditMode)
            ' Assigning the current value still raises the base EditModeChanged; a different value
            ' goes to the base property.
            If MyBase.EditMode = value Then
                MyBase.OnEditModeChanged(New System.EventArgs)
            Else
                MyBase.EditMode = value
            End If
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        ' EditOnEnter differs from the base default EditOnKeystrokeOrF2, so this takes the
        ' base-property branch.
        Me.EditMode = DataGridViewEditMode.EditOnEnter
        ' UserPaint with AllPaintingInWmPaint routes all painting through OnPaint. Double
        ' buffering avoids flicker from its clear-then-paint sequence.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                  ControlStyles.ResizeRedraw Or _
                  ControlStyles.UserPaint Or _
                  ControlStyles.DoubleBuffer Or _
                  ControlStyles.OptimizedDoubleBuffer, True)

        ' Applies the highlighter's selection settings only when ModeOn is set and the grid is not
        ' already in full-row selection. This runs before the change handlers below are attached.
        If Me.Highlighter.ModeOn And Not (Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect) Then Me.HighlighterChanged()

        AddHandler Me.Border.BorderChanged, AddressOf Me.BorderChanged
        AddHandler Me.Highlighter.HighlighterChanged, AddressOf Me.HighlighterChanged
        ' Called once so the base BorderStyle matches the Border object's initial style before any
        ' change event fires.
        Me.BorderChanged()
    End Sub
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The cached bitmap is disposed only on explicit disposal, but the reference is
            ' cleared in both cases.
            If Me._BackImage IsNot Nothing Then Me._BackImage.Dispose()
        End If
        Me._BackImage = Nothing
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
