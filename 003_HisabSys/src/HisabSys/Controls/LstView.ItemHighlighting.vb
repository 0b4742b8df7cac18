' Decides how an owner-drawn ListView paints each item: its background and text colours, the
' selection highlight, alternate-row stripes, item images, check boxes, the column sort arrow, and
' the flags used to draw label text. Whether an item counts as selected depends on Selected
' together with HideSelection and Focused. That decision chooses between HighlighterColor and the
' row colour from GetItemBackColor. The highlight routines fill the icon box first, then the
' state-image box, then the label box, moving a working rectangle right past each one, so this
' order sets where the boxes land. Every outline goes through DrawHighlightBorder, whose pen
' colour is derived from HighlighterColor and HighlighterBoderDimmer, and some setters call
' Invalidate to repaint at once.
Option Explicit On
Imports System.ComponentModel, System.IO, System.Math
Imports System.Text.RegularExpressions, System.Runtime.InteropServices
Imports HisabSys.ModuleSystem

Namespace HisabSys.Controls
Partial Public Class LstView : Inherits ListView

    ''' <summary>
    ''' Get the background color for item.
    ''' </summary>
    Overridable Function GetBackgroundColor(e As DrawListViewItemEventArgs) _
        As Color
        ' A disabled control ignores both selection and item colours and returns a gray-scaled
        ' copy of its own BackColor from ModuleSystem.ToGrayScale.
        If Not Enabled Then Return ModuleSystem.ToGrayScale(BackColor)
        Dim itm As ListViewItem = e.Item
        ' For a selected item: if the control is focused it gets HighlighterColor, if unfocused
        ' with HideSelection off it gets the control's BackColor, and if unfocused with
        ' HideSelection on it falls through to the first subitem's colour below.
        If SelectedIndices.Contains(e.ItemIndex) Then
            If Focused Then Return HighlighterColor
            If Not HideSelection Then Return BackColor
        Else
            ' An unselected item uses its own BackColor, or SystemColors.Control when that colour
            ' was never set and is Color.Empty.
            Return If(itm.BackColor.IsEmpty, SystemColors.Control, itm.BackColor)
        End If
        ' Only a selected item in an unfocused control with HideSelection on gets this far.
        If itm.SubItems Is Nothing Then Return BackColor
        Return itm.SubItems(0).BackColor
    End Function

    ''' <summary>
    ''' Get the fore-color for item.
    ''' </summary>
    Overridable Function GetForeColor(e As DrawListViewItemEventArgs) As Color
        If Not Enabled Then Return ModuleSystem.ToGrayScale(ForeColor)
        Dim itm As ListViewItem = e.Item
        ' Uses the same three-way choice as GetBackgroundColor, with HighlightedForeColor taking
        ' the place of HighlighterColor.
        If SelectedIndices.Contains(e.ItemIndex) Then
            If Focused Then Return HighlightedForeColor
            If Not HideSelection Then Return ForeColor
        Else
            ' An unselected item whose ForeColor is unset falls back to SystemColors.ControlText
            ' instead of the control's ForeColor.
            Return If(itm.ForeColor.IsEmpty, System.Drawing.SystemColors.ControlText,
                      itm.ForeColor)
        End If
        If itm.SubItems Is Nothing Then Return ForeColor
        Return itm.SubItems(0).ForeColor
    End Function

    ''' <summary>
    ''' Sets and gets the smoothing mode of this control (anti-aliasing and such).
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Drawing2D.SmoothingMode), "HighQuality")>
    Public Property SmoothingMode As System.Drawing.Drawing2D.SmoothingMode
        Get
            ' The setter only stores the value and does not call Invalidate, so a new mode shows
            ' up only at the next repaint.
            Return SmoothingMode_v
        End Get
        Set(value As System.Drawing.Drawing2D.SmoothingMode)
            SmoothingMode_v = value
        End Set
    End Property

    ''' <summary>
    ''' Sets and gets the TextRenderingStyle.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Text.TextRenderingHint), "SystemDefault")>
    Public Property TextRenderingHint As System.Drawing.Text.TextRenderingHint
        Get
            Return TextRenderingHint_v
        End Get
        Set(value As System.Drawing.Text.TextRenderingHint)
            ' Like SmoothingMode, changing this does not force a repaint.
            TextRenderingHint_v = value
        End Set
    End Property

    ''' <summary>
    ''' Sets and gets the alternate row's background color i.e. if Alternate Row Backcolors specified then what
    '''color does the other rows have?
    ''' </summary>
    <Description("If using alternate colors, what color should the background of alterate rows be?"),
     DefaultValue(GetType(System.Drawing.Color), "")>
    Public Property AlternateRowBackColor As System.Drawing.Color
        Get
            Return AlternateRowBackColor_v
        End Get
        Set(value As System.Drawing.Color)
            ' Color.Empty, the designer default, turns striping off in GetItemBackColor and
            ' PaintAlternateRowColor; any other colour turns it on.
            AlternateRowBackColor_v = value
            ' Repaints at once so the stripes appear or disappear without waiting for another
            ' redraw.
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Sets and gets the Alpha/Opacity of alternate row's background color i.e. if Alternate Row Backcolors
    '''specified then what alpha does the other rows' color have?
    ''' </summary>
    <Description("Alpha of alternate row colors (0 lightest)."),
    DefaultValue(GetType(Byte), "100")>
    Public Property AlternateRowBackAlpha As Byte
        Get
            Return AlternateRowBackAlpha_v
        End Get
        Set(value As Byte)
            ' The full Byte range 0 to 255 is used directly as the alpha in Color.FromArgb, so 0
            ' gives a fully transparent stripe; the setter does not repaint.
            AlternateRowBackAlpha_v = value
        End Set
    End Property

    '''<summary>
    ''' Gets the back color for the given item.
    ''' </summary>
    ''' <param name="rowIndex">Index of the item to be painted.</param>
    Private Function GetItemBackColor(rowIndex As Integer) As Color
        ' Stripes exist only in Details view; every other view always gets the control's
        ' BackColor.
        If View = View.Details Then

            If AlternateRowBackColor <> Color.Empty AndAlso View = View.Details Then
                Dim value As Integer = rowIndex
                ' Parity comes from GetDisplayOrderOfItemIndex, and this replaces the raw index
                ' stored on the line before. A value of 3 gives 3 Mod 2 = 1, so the row is
                ' striped; 4 gives BackColor; -1 gives -1 Mod 2 = -1 in VB, so it is not striped.
                value = GetDisplayOrderOfItemIndex(rowIndex)
                ' The stripe keeps the R, G and B of AlternateRowBackColor but swaps its alpha for
                ' AlternateRowBackAlpha.
                Return If(value Mod 2 = 1, Color.FromArgb(AlternateRowBackAlpha, AlternateRowBackColor.R, AlternateRowBackColor.G, AlternateRowBackColor.B), BackColor)
            Else
                Return BackColor
            End If
        Else
            Return BackColor
        End If
    End Function

    ''' <summary>
    ''' Setting the message repaints the control so the new text shows at once; Localizable lets the
    ''' designer keep one message per culture.
    ''' </summary>
    <Description("When the list has no items, show this message in the control"),
     DefaultValue("No item present to show."), Localizable(True)>
    Overridable Property EmptyListMsg As String
        Get
            Return EmptyListMsg_v
        End Get
        Set(value As String)
            EmptyListMsg_v = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Kept out of the property grid and out of designer-generated code, because it only mirrors
    ''' SelectedIndices at run time.
    ''' </summary>
    <Browsable(False),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Overridable Property SelectedIndex As Integer
        Get
            ' Gives an index only when exactly one item is selected; no selection and multiple
            ' selections both return -1.
            If SelectedIndices.Count = 1 Then Return SelectedIndices.Item(0)
            Return -1
        End Get
        Set(value As Integer)
            ' The selection is always cleared first, so setting -1 or any index at or past
            ' Items.Count leaves nothing selected.
            SelectedIndices.Clear()
            If value >= 0 AndAlso value < Items.Count Then SelectedIndices.Add(value)
        End Set
    End Property

    ''' <summary>
    ''' Takes the same arguments as DrawHighlighter but branches on HighlightTo first. In each mode
    ''' it paints an unselected item with GetItemBackColor, covering only the area that mode would
    ''' highlight.
    ''' </summary>
    Private Sub DrawHighlighter_81(e As DrawListViewItemEventArgs,
                                ByVal rectBound As Rectangle,
                                ByVal rectBmp As Rectangle,
                                ByVal rectBmpSta As Rectangle,
                                ByVal bmp As Bitmap,
                                ByVal bmpSta As Bitmap)

        ' And does not short-circuit and IIf evaluates both branches, but the result is the same:
        ' with HideSelection on, a selected item counts only while the control has focus.
        Dim ir_itmSelectedInThisView As Boolean =
            e.Item.Selected And IIf(HideSelection, Me.Focused, True)

        ' Entire mode fills and outlines the whole rectBound passed in by the caller.
        If HighlightTo = eHighlightTo.Entire Then
            If ir_itmSelectedInThisView Then
                'select one ...
                Using br As SolidBrush = New SolidBrush(HighlighterColor)
                    Dim rect As Rectangle = rectBound
                    e.Graphics.FillRectangle(br, rect)

                    DrawHighlightBorder(e.Graphics, rect)
                End Using
            Else
                'normal item
                Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.ItemIndex))
                    Dim rect As Rectangle = rectBound
                    e.Graphics.FillRectangle(br, rect)
                End Using
            End If
        End If
        ' In AllSeparated mode each subitem after the first gets its own box. totalWidth starts at
        ' subitem 0's width and drops by each later width: widths 300, 100 and 80 leave 120 for
        ' the first block.
        If HighlightTo = eHighlightTo.AllSeparated Then
            If ir_itmSelectedInThisView Then
                'select one ...
                Dim totalWidth As Integer = 0
                Dim rectLastSub As Rectangle = Rectangle.Empty
                'get last sub width
                For Each sub_ As ListViewItem.ListViewSubItem In e.Item.SubItems
                    Dim bound As Rectangle = sub_.Bounds
                    If e.Item.SubItems.IndexOf(sub_) = 0 Then
                        rectLastSub = sub_.Bounds
                        totalWidth = sub_.Bounds.Width
                    Else
                        totalWidth -= sub_.Bounds.Width
                    End If

                    If e.Item.SubItems.IndexOf(sub_) = 0 Then
                    Else
                        ' Narrowing by 2 and shifting right by 1 leaves one pixel free on each
                        ' side, so neighbouring cell boxes are two pixels apart.
                        bound.Width -= 2
                        bound.X += 1
                    End If
                    ' Only subitems from index 1 on are filled inside the loop; subitem 0's area
                    ' is painted after the loop as rectLastSub.
                    If bound <> Rectangle.Empty Then
                        If e.Item.SubItems.IndexOf(sub_) > 0 Then
                            Using br As SolidBrush = New SolidBrush(HighlighterColor)
                                e.Graphics.FillRectangle(br, bound)

                                DrawHighlightBorder(e.Graphics, bound)
                            End Using
                        End If
                    End If

                    ' Rebuilt on every pass with the running totalWidth, so after the loop it
                    ' keeps subitem 0's origin and the leftover width.
                    rectLastSub = New Rectangle(rectLastSub.X,
                                                rectLastSub.Y,
                                                totalWidth,
                                                rectLastSub.Height)
                Next

                If rectLastSub <> Rectangle.Empty Then
                    ' The first block is trimmed by 2 to match the gap left between the other
                    ' cells.
                    rectLastSub.Width -= 2
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                    End Using

                    ' When there is an icon, the caller's rectBmp is replaced by the item's icon
                    ' bounds moved to the block's left edge. The block then starts after it.
                    If bmp IsNot Nothing Then
                        rectBmp = e.Item.GetBounds(ItemBoundsPortion.Icon)
                        rectBmp.X = rectLastSub.X

                        Using br As SolidBrush = New SolidBrush(HighlighterColor)
                            e.Graphics.FillRectangle(br, rectBmp)
                            DrawHighlightBorder(e.Graphics, rectBmp)
                        End Using
                        rectLastSub.Width -= rectBmp.Width
                        rectLastSub.X += rectBmp.Width
                    End If
                    ' The state-image box is filled as the caller passed it, and the block is
                    ' shifted past its width.
                    If bmpSta IsNot Nothing Then
                        Using br As SolidBrush = New SolidBrush(HighlighterColor)
                            e.Graphics.FillRectangle(br, rectBmpSta)

                            DrawHighlightBorder(e.Graphics, rectBmpSta)
                        End Using
                        rectLastSub.Width -= rectBmpSta.Width
                        rectLastSub.X += rectBmpSta.Width
                    End If
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rectLastSub)

                        DrawHighlightBorder(e.Graphics, rectLastSub)
                    End Using
                End If
            Else
                'normal item
                Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.ItemIndex))
                    ' An unselected item here fills only the ItemOnly bounds, not the caller's
                    ' rectBound.
                    Dim rect As Rectangle = e.Item.GetBounds(ItemBoundsPortion.ItemOnly)
                    e.Graphics.FillRectangle(br, rect)
                End Using
            End If
        End If
        ' LabelOnly mode highlights the label, and in Details view also the subitem cells.
        If HighlightTo = eHighlightTo.LabelOnly Then
            'draw label ...
            Dim rect As Rectangle = e.Item.GetBounds(ItemBoundsPortion.Label)
            If ir_itmSelectedInThisView Then
                If Me.View = Windows.Forms.View.Details Then
                    'loop thru each sub ...
                    Dim totalWidth As Integer = 0
                    Dim rectLastSub As Rectangle = Rectangle.Empty

                    For Each sub_ As ListViewItem.ListViewSubItem In e.Item.SubItems
                        Dim bound As Rectangle = sub_.Bounds

                        If e.Item.SubItems.IndexOf(sub_) = 0 Then
                            rectLastSub = sub_.Bounds
                            totalWidth = sub_.Bounds.Width
                        Else
                            totalWidth -= sub_.Bounds.Width
                        End If

                        If e.Item.SubItems.IndexOf(sub_) = 0 Then
                        Else
                            bound.Width -= 2
                            bound.X += 1
                        End If
                        If bound <> Rectangle.Empty Then
                            ' Cells whose text ModuleSystem.IsEmpty accepts are skipped, so blank
                            ' cells keep the row background.
                            If e.Item.SubItems.IndexOf(sub_) > 0 And Not ModuleSystem.IsEmpty(sub_.Text.ToString) Then
                                Using br As SolidBrush = New SolidBrush(HighlighterColor)
                                    e.Graphics.FillRectangle(br, bound)

                                    DrawHighlightBorder(e.Graphics, bound)
                                End Using
                            End If
                        End If

                        rectLastSub = New Rectangle(rectLastSub.X,
                                                    rectLastSub.Y,
                                                    totalWidth,
                                                    rectLastSub.Height)
                    Next

                    'select one ...
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        ' The item's label box is filled after the cells, so it sits on top of
                        ' anything drawn there.
                        e.Graphics.FillRectangle(br, rect)

                        DrawHighlightBorder(e.Graphics, rect)
                    End Using
                Else
                    'select one ...
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rect)

                        DrawHighlightBorder(e.Graphics, rect)
                    End Using
                End If
            Else
                'normal item
                Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.ItemIndex))
                    Dim rect2 As Rectangle = rect
                    e.Graphics.FillRectangle(br, rect2)
                End Using
            End If
        End If
        ' In IconOnly mode only the icon and state-image boxes are painted, for selected and
        ' unselected items alike.
        If HighlightTo = eHighlightTo.IconOnly Then
            If bmp IsNot Nothing Then
                rectBmp = e.Item.GetBounds(ItemBoundsPortion.Icon)
                ' GDI+ DrawRectangle draws one pixel past Width and Height, so shrinking by 1
                ' keeps the outline inside the icon bounds.
                rectBmp.Width -= 1
                rectBmp.Height -= 1
                If ir_itmSelectedInThisView Then
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rectBmp)

                        DrawHighlightBorder(e.Graphics, rectBmp)
                    End Using
                Else
                    Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.ItemIndex))
                        Dim rect2 As Rectangle = rectBmp
                        e.Graphics.FillRectangle(br, rect2)
                    End Using
                End If
            End If
            ' The state-image box is used exactly as passed in, with no size change.
            If bmpSta IsNot Nothing Then
                If ir_itmSelectedInThisView Then
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rectBmpSta)
                        DrawHighlightBorder(e.Graphics, rectBmpSta)
                    End Using
                Else
                    Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.ItemIndex))
                        Dim rect2 As Rectangle = rectBmpSta
                        e.Graphics.FillRectangle(br, rect2)
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Main highlight painter. It checks selection once; unselected items get the whole item bounds
    ''' in the row colour, and selected items are painted according to HighlightTo.
    ''' </summary>
    Private Sub DrawHighlighter(e As DrawListViewItemEventArgs,
                                ByVal rectBound As Rectangle,
                                ByVal rectBmp As Rectangle,
                                ByVal rectBmpSta As Rectangle,
                                ByVal bmp As Bitmap,
                                ByVal bmpSta As Bitmap)
        Dim itmSelectedInThisView As Boolean = e.Item.Selected And IIf(HideSelection, Me.Focused, True)
        ' b starts as the full item bounds and each mode below narrows or replaces it.
        Dim b As Rectangle = e.Item.Bounds
        ' With HideSelection on, a selected item is highlighted only while the control has
        ' focus.
        If itmSelectedInThisView Then
            If HighlightTo = eHighlightTo.Entire Then
                'select one ...
                Using br As SolidBrush = New SolidBrush(HighlighterColor)
                    e.Graphics.FillRectangle(br, b)
                End Using

                ' Dropping one pixel of height keeps the outline's bottom edge inside this row,
                ' since DrawRectangle draws one pixel past Height.
                b.Height -= 1

                DrawHighlightBorder(e.Graphics, b)
            ElseIf HighlightTo = eHighlightTo.AllSeparated Then
                'select one separated
                If View = View.Details Then
                    'select the first item -> gap -> sub items
                    For Each sub_ As ListViewItem.ListViewSubItem In e.Item.SubItems
                        ' Each cell's box comes from its subitem. Subitem 0 is cut to the first
                        ' column's width, or to the label width when there are no columns.
                        b = sub_.Bounds
                        If e.Item.SubItems.IndexOf(sub_) = 0 Then
                            If Me.Columns.Count > 0 Then
                                b.Width = Me.Columns.Item(0).Width
                            Else
                                b.Width = e.Item.GetBounds(ItemBoundsPortion.Label).Width
                            End If
                        End If

                        If e.Item.SubItems.IndexOf(sub_) = 0 Then
                            ' The icon box goes at the left of the first cell, and then b and
                            ' rectBmpSta move right by its width. With b.X 0, width 120 and a
                            ' 16-pixel icon, b becomes X 16, width 104; a 16-pixel state image
                            ' then makes it X 32, width 88.
                            If bmp IsNot Nothing Then
                                rectBmp = e.Item.GetBounds(ItemBoundsPortion.Icon)
                                rectBmp.X = b.X
                                Using br As SolidBrush = New SolidBrush(HighlighterColor)
                                    e.Graphics.FillRectangle(br, rectBmp)
                                    rectBmp.Height -= 1
                                    DrawHighlightBorder(e.Graphics, rectBmp)
                                End Using
                                b.Width -= rectBmp.Width
                                b.X += rectBmp.Width
                                rectBmpSta.X += rectBmp.Width
                            Else
                                ' With no icon, the state image's box is taken from the icon
                                ' bounds, so it sits where the icon would have been.
                                rectBmpSta = e.Item.GetBounds(ItemBoundsPortion.Icon)
                            End If
                            If bmpSta IsNot Nothing Then
                                Using br As SolidBrush = New SolidBrush(HighlighterColor)
                                    e.Graphics.FillRectangle(br, rectBmpSta)
                                    rectBmpSta.Height -= 1
                                    DrawHighlightBorder(e.Graphics, rectBmpSta)
                                End Using
                                b.Width -= rectBmpSta.Width
                                b.X += rectBmpSta.Width
                            End If
                        Else
                        End If

                        ' Every cell, the first one included, loses two pixels on the right,
                        ' leaving a gap before the next cell.
                        b.Width -= 2
                        Using br As SolidBrush = New SolidBrush(HighlighterColor)
                            e.Graphics.FillRectangle(br, b)
                        End Using

                        b.Height -= 1

                        DrawHighlightBorder(e.Graphics, b)
                    Next
                Else
                    ' Outside Details view, the X stays at the item bounds while the width comes
                    ' from the label bounds.
                    b.Width = e.Item.GetBounds(ItemBoundsPortion.Label).Width
                    If bmp IsNot Nothing Then
                        rectBmp = e.Item.GetBounds(ItemBoundsPortion.Icon)
                        rectBmp.X = b.X
                        Using br As SolidBrush = New SolidBrush(HighlighterColor)
                            e.Graphics.FillRectangle(br, rectBmp)
                            rectBmp.Height -= 1
                            DrawHighlightBorder(e.Graphics, rectBmp)
                        End Using
                        b.Width -= rectBmp.Width
                        b.X += rectBmp.Width
                        rectBmpSta.X += rectBmp.Width
                    Else
                        rectBmpSta = e.Item.GetBounds(ItemBoundsPortion.Icon)
                    End If
                    If bmpSta IsNot Nothing Then
                        Using br As SolidBrush = New SolidBrush(HighlighterColor)
                            e.Graphics.FillRectangle(br, rectBmpSta)
                            rectBmpSta.Height -= 1
                            DrawHighlightBorder(e.Graphics, rectBmpSta)
                        End Using
                        b.Width -= rectBmpSta.Width
                        b.X += rectBmpSta.Width
                    End If

                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, b)
                    End Using

                    b.Height -= 1

                    DrawHighlightBorder(e.Graphics, b)
                End If
            ElseIf HighlightTo = eHighlightTo.LabelOnly Then
                If View = Windows.Forms.View.Details Then
                    If AlternateRowBackColor <> Color.Empty Then
                        ' The row stripe is filled first, so the icon, state and label boxes
                        ' drawn next sit on top of it.
                        Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.Item.Index))
                            e.Graphics.FillRectangle(br, e.Item.Bounds)
                        End Using
                    End If
                End If
                ' The first-column width limits the label box in Details view, so the highlight
                ' does not run across the other cells.
                If Me.View = Windows.Forms.View.Details Then
                    If Me.Columns.Count > 0 Then
                        b.Width = Me.Columns.Item(0).Width
                    Else
                        b.Width = e.Item.GetBounds(ItemBoundsPortion.Label).Width
                    End If
                Else
                    ' In other views the label bounds replace b entirely, so the icon box below is
                    ' anchored at the label's X.
                    b = e.Item.GetBounds(ItemBoundsPortion.Label)
                End If
                If bmp IsNot Nothing Then
                    rectBmp = e.Item.GetBounds(ItemBoundsPortion.Icon)
                    rectBmp.X = b.X
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rectBmp)
                        rectBmp.Height -= 1
                        DrawHighlightBorder(e.Graphics, rectBmp)
                    End Using
                    b.Width -= rectBmp.Width
                    b.X += rectBmp.Width
                    rectBmpSta.X += rectBmp.Width
                Else
                    rectBmpSta = e.Item.GetBounds(ItemBoundsPortion.Icon)
                End If
                If bmpSta IsNot Nothing Then
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rectBmpSta)
                        rectBmpSta.Height -= 1
                        DrawHighlightBorder(e.Graphics, rectBmpSta)
                    End Using
                    b.Width -= rectBmpSta.Width
                    b.X += rectBmpSta.Width
                End If
                Using br As SolidBrush = New SolidBrush(HighlighterColor)
                    e.Graphics.FillRectangle(br, b)
                End Using

                b.Height -= 1

                DrawHighlightBorder(e.Graphics, b)
            ElseIf HighlightTo = eHighlightTo.IconOnly Then
                ' b is worked out and shifted here as in LabelOnly but is never filled, so only
                ' the icon and state-image boxes show the highlight.
                If Me.View = Windows.Forms.View.Details Then
                    If Me.Columns.Count > 0 Then
                        b.Width = Me.Columns.Item(0).Width
                    Else
                        b.Width = e.Item.GetBounds(ItemBoundsPortion.Label).Width
                    End If
                Else
                    b = e.Item.GetBounds(ItemBoundsPortion.Label)
                End If
                If Me.View = Windows.Forms.View.Details Then
                    ' The stripe goes down first so the highlighted icon boxes drawn next sit on
                    ' top of it.
                    If AlternateRowBackColor <> Color.Empty Then
                        Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.Item.Index))
                            e.Graphics.FillRectangle(br, e.Item.Bounds)
                        End Using
                    End If
                End If
                If bmp IsNot Nothing Then
                    rectBmp = e.Item.GetBounds(ItemBoundsPortion.Icon)
                    rectBmp.X = b.X
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rectBmp)

                        rectBmp.Height -= 1
                        DrawHighlightBorder(e.Graphics, rectBmp)
                    End Using
                    b.Width -= rectBmp.Width
                    b.X += rectBmp.Width
                    rectBmpSta.X += rectBmp.Width
                Else
                    rectBmpSta = e.Item.GetBounds(ItemBoundsPortion.Icon)
                End If
                If bmpSta IsNot Nothing Then
                    Using br As SolidBrush = New SolidBrush(HighlighterColor)
                        e.Graphics.FillRectangle(br, rectBmpSta)

                        rectBmpSta.Height -= 1
                        DrawHighlightBorder(e.Graphics, rectBmpSta)
                    End Using
                    b.Width -= rectBmpSta.Width
                    b.X += rectBmpSta.Width
                End If
            End If
        Else
            ' An unselected item gets the full item bounds in GetItemBackColor, which includes the
            ' stripe in Details view.
            Using br As SolidBrush = New SolidBrush(GetItemBackColor(e.ItemIndex))
                e.Graphics.FillRectangle(br, b)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Worked out on every read from HighlighterColor and HighlighterBoderDimmer and never stored,
    ''' so it follows changes to either one.
    ''' </summary>
    Public ReadOnly Property HighlighterBoderColor As Color
        Get
            Return TheColo.DimTheColor(HighlighterColor, HighlighterBoderDimmer)
        End Get
    End Property

    <Description("-ve value for darker color of highlighter."),
    DefaultValue(-25)>
    Public Property HighlighterBoderDimmer As Integer
        Get
            Return HighlighterBoderDimmer_v
        End Get
        Set(value As Integer)
            ' Stored without a repaint; the new border colour appears at the next redraw.
            HighlighterBoderDimmer_v = value
        End Set
    End Property

    ''' <summary>
    ''' A new pen is made and disposed on each call. The outline covers Width + 1 by Height + 1
    ''' pixels, which is why callers usually reduce Height first.
    ''' </summary>
    Private Sub DrawHighlightBorder(g As Graphics, rect As Rectangle)
        Using p As Pen = New Pen(HighlighterBoderColor)
            g.DrawRectangle(p, rect)
        End Using
    End Sub

    ''' <summary>
    ''' Paints a stripe over the first subitem's bounds only, and only when the row's display order
    ''' is odd, using the same parity rule and alpha as GetItemBackColor.
    ''' </summary>
    Private Sub PaintAlternateRowColor(ByVal item As ListViewItem, ByVal g As Graphics)
        If View = View.Details Then
            If AlternateRowBackColor <> Color.Empty Then
                Dim value As Integer = item.Index
                value = GetDisplayOrderOfItemIndex(item.Index)
                For Each sub_ As ListViewItem.ListViewSubItem In item.SubItems
                    If item.SubItems.IndexOf(sub_) = 0 Then
                        If value Mod 2 = 1 Then
                            Dim rowColor As Color = AlternateRowBackColor
                            rowColor = Color.FromArgb(AlternateRowBackAlpha, rowColor.R, rowColor.G, rowColor.B)
                            Using br As SolidBrush = New SolidBrush(rowColor)
                                g.FillRectangle(br, sub_.Bounds)
                            End Using
                        End If
                        ' The loop stops after subitem 0, so later cells are never striped here.
                        Exit For
                    End If
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the item icon at its natural size and the state image scaled into rectBmpSta. Only
    ''' LargeIcon view positions the icon sideways within rectIcon; other views put it at rectBmp's
    ''' corner.
    ''' </summary>
    Protected Sub DrawItemImages(ByVal g As Graphics,
                                 ByVal rectIcon As Rectangle,
                                 ByVal rectBmp As Rectangle,
                                 ByVal rectBmpSta As Rectangle,
                                 ByVal bmp As Bitmap,
                                 ByVal bmpSta As Bitmap)
        If bmp IsNot Nothing Then
            If Me.View = Windows.Forms.View.LargeIcon Then
                Dim center As Boolean = ImageAlign = eGrpBoxCaptionAlign.Center
                ' With no StateImageList and an icon narrower than rectIcon, the icon is always
                ' centred, whatever ImageAlign says.
                If Me.StateImageList Is Nothing Then If rectIcon.Width > bmp.Width Then center = True
                If center Then
                    ' VB's / gives a Double and CInt rounds half to even. With rectIcon X 10,
                    ' width 64 and a 31-pixel icon, (64 - 31) / 2 = 16.5 becomes 16, so x = 26.
                    g.DrawImage(bmp, rectIcon.X + CInt((rectIcon.Width - bmp.Width) / 2), rectBmp.Y)
                Else
                    Select Case ImageAlign
                        Case eGrpBoxCaptionAlign.Left : g.DrawImage(bmp, rectBmp.X, rectBmp.Y)
                        Case eGrpBoxCaptionAlign.Center : g.DrawImage(bmp, rectIcon.X + CInt((rectIcon.Width - bmp.Width) / 2), rectBmp.Y)
                        ' Right alignment puts the icon's right edge on rectIcon's right edge,
                        ' with no margin.
                        Case eGrpBoxCaptionAlign.Right : g.DrawImage(bmp, rectIcon.X + rectIcon.Width - bmp.Width, rectBmp.Y)
                    End Select
                End If
            Else
                g.DrawImage(bmp, rectBmp.X, rectBmp.Y)
            End If
        End If
        If bmpSta IsNot Nothing Then
            g.DrawImage(bmpSta, rectBmpSta)
        End If
    End Sub

    ''' <summary>
    ''' Draws nothing unless CheckBoxes is on; isChecked only picks between the normal checked and
    ''' unchecked visual states.
    ''' </summary>
    Protected Overridable Sub DrawCheckBox(ByVal g As Graphics, ByVal isChecked As Boolean, ByVal r As Rectangle)
        If CheckBoxes Then
            Dim theState As System.Windows.Forms.VisualStyles.CheckBoxState =
                Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal
            If isChecked Then
                theState = Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal
            Else
                theState = Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal
            End If
            If Me.View = Windows.Forms.View.LargeIcon Then
                ' In LargeIcon view, x is centred using r.Width minus the vertical scroll bar
                ' width, and the box sits at r's top edge.
                CheckBoxRenderer.DrawCheckBox(g, New Point(r.X + CInt((r.Width - SystemInformation.VerticalScrollBarWidth) / 2), r.Y), theState)
            Else
                ' In other views the box is 3 pixels in from the left and centred around r's
                ' middle. With r.Y 20 and Height 17, 20 + 8.5 - 6 = 22.5, which CInt rounds to 22.
                CheckBoxRenderer.DrawCheckBox(g, New Point(r.X + 3, CInt(r.Y + (r.Height / 2) - 6)), theState)
            End If
        End If
    End Sub

    <Description("True - Shows rectangles occupied (in design-time only)."),
     DefaultValue(False)>
    Public Property DesigntimeHelper As Boolean
        Get
            Return DesigntimeHelper_v
        End Get
        Set(value As Boolean)
            ' Repaints so the helper rectangles appear or disappear at once.
            DesigntimeHelper_v = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Draws the sort arrow only in the header of the sorted column. When CurrentColumnIndexSorted
    ''' is -1 it falls back to column 0, placing the arrow 20 pixels in from that header's right
    ''' edge, 2 pixels above its top.
    ''' </summary>
    Protected Overridable Sub ShowSortIndicator_mine(ByVal e As DrawListViewColumnHeaderEventArgs)
        Dim i As Integer = -1 'image index
        Dim rectHeader As Rectangle = e.Bounds
        Dim headerHeight As Integer = rectHeader.Height
        Dim col As ColumnHeader = Me.Columns(IIf(CurrentColumnIndexSorted > -1, CurrentColumnIndexSorted, 0))
        Dim sortOrd As SortOrder = Me.Sorting
        ' The arrow images are built on first use, or again if the up-arrow key is missing from
        ' SmallImageList_cols.
        If SmallImageList_cols Is Nothing OrElse
                Not SmallImageList_cols.Images.ContainsKey(SORT_INDICATOR_UP_KEY) Then MakeSortIndicatorImages_forCulumns()
        If SmallImageList_cols IsNot Nothing Then
            ' Ascending picks the up arrow; Descending and None both pick the down arrow.
            Dim key As String = If(sortOrd = Windows.Forms.SortOrder.Ascending,
                                   SORT_INDICATOR_UP_KEY,
                                   SORT_INDICATOR_DOWN_KEY)
            ' IndexOfKey returns -1 when the key is not in the list, and i also stays -1 if no
            ' image list exists.
            i = SmallImageList_cols.Images.IndexOfKey(key)
        End If
        If col IsNot Nothing Then
            If col.Index = e.ColumnIndex Then
                e.Graphics.DrawImage(SmallImageList_cols.Images(i),
                                     e.Bounds.Left + e.Bounds.Width - 20, -2)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the flags for drawing label text on every read, from LabelAlign, LabelWrap and
    ''' RightToLeft.
    ''' </summary>
    Protected ReadOnly Property TextFormatFlags As TextFormatFlags
        Get
            Dim hrztlAlgnFlgs As TextFormatFlags
            Select Case LabelAlign
                Case HorizontalAlignment.Right : hrztlAlgnFlgs = TextFormatFlags.Right
                Case HorizontalAlignment.Center : hrztlAlgnFlgs = TextFormatFlags.HorizontalCenter
                ' Left and any other value map to Default, which draws text left- and top-aligned.
                Case Else : hrztlAlgnFlgs = TextFormatFlags.Default
            End Select
            Dim otherFlgs As TextFormatFlags = TextFormatFlags.EndEllipsis Or
                TextFormatFlags.NoPrefix Or
                TextFormatFlags.WordEllipsis Or TextFormatFlags.PreserveGraphicsTranslateTransform
            ' LabelWrap picks WordBreak for multi-line labels; otherwise SingleLine keeps the
            ' label on one line, trimmed by the ellipsis flags above.
            If LabelWrap Then
                otherFlgs = otherFlgs Or TextFormatFlags.WordBreak
            Else
                otherFlgs = otherFlgs Or TextFormatFlags.SingleLine
            End If

            ' Only RightToLeft.Yes adds the flag; Inherit and No leave text left-to-right here.
            If RightToLeft = RightToLeft.Yes Then
                otherFlgs = otherFlgs Or TextFormatFlags.RightToLeft
            End If
            Return hrztlAlgnFlgs Or otherFlgs
        End Get
    End Property

End Class
End Namespace
