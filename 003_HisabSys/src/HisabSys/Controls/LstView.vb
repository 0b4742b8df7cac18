' Custom-paints the detail rows of a ListView-derived control and drives its native group spacing
' and group expand/collapse notifications. In custom draw style, OnDrawSubItem paints the whole
' row while handling column 0: background, highlight border, check box and images. Each cell then
' gets its text, aligned by GetTextFormatFlags, and its grid lines from PaintGridLines.
' PaintItemDetails and DrawDetailItemText repaint a row outside the paint event through
' CreateGraphics, and OnDrawSubItem_02 picks one of these paths by render type. Every path reads
' the shared MyBmpsRects rectangles and the control's color, smoothing and text-hint settings.
' Group spacing reaches Windows through SetGroupSpacing only once the handle exists.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports HisabSys.Controls
Imports HisabSys.Interop_Controls


Namespace HisabSys.Controls
    <ToolboxBitmapAttribute(GetType(ListView))> _
         <ToolboxItem(True)> _
         <ToolboxItemFilterAttribute("System.Windows.Forms")> _
    <System.ComponentModel.Description("The ListView control used by ZENVAREX.")> Partial Public Class LstView
        Inherits ListView

#Region "Subitem manipulating members"

        ''' <summary>
        ''' Backing value for SkipSubItemsPainting; when True together with DrawStyleCustom,
        ''' OnDrawSubItem returns without drawing anything for the cell.
        ''' </summary>
        Private SkipSubItemsPainting_v As Boolean
        ''' <summary>
        ''' Backing value for SubItemTextRender; picks TextRenderer.DrawText with the computed
        ''' rectangle and color, or the event's own DrawText.
        ''' </summary>
        Private SubItemTextRender_v As Boolean

        ''' <summary>
        ''' Decides which edges PaintGridLines draws: horizontal, vertical or both.
        ''' </summary>
        Private GridLinesType_v As eGridTypeLv

        ''' <summary>
        ''' Selects the branch taken in OnDrawSubItem_02: normal, buffered, single-item repaint, or
        ''' a branch with no body.
        ''' </summary>
        Private mySubItemRenderType As eSubItemRenderType

#End Region

#Region "Grouping fields"

        ''' <summary>
        ''' Pixel gap written as the bottom border size in the native group metrics by
        ''' SetGroupSpacing.
        ''' </summary>
        Private spaceBetweenGroups_v As Integer

        ''' <summary>
        ''' When True and groups are collapsible, expanding one group collapses all the others (see
        ''' OnGroupStateChanged).
        ''' </summary>
        Private GroupsExpandToggled_v As Boolean

        '// Groups which should be excluded from filling with items
        Private GroupCollectionExcluded As List(Of ListViewGroup)
        Private GroupCollectionCollapsed As List(Of ListViewGroup)

        Private bCancelForMenu As Boolean

        Private GroupDateFormat_v As String
        Private GroupCountDisplay_v As eListViewGroupCount
        Private GroupHeaderPrefix_v As String
        Private GroupFooterPrefix_v As String
        Private GroupExcludeColumns_v As String
        Private GroupOptions_v As LstViewGroupByOptions
        Protected Friend Const DEFAULT_GROUP As String = " "

#End Region

#Region "Fields"

        Private groupTables() As Hashtable '//These are the clones of the original tables setup by the developer
        Private isGroupAdding As Boolean
        Private GroupsCollapsible_v As Boolean

        Private HeaderClickFunction_v As eHeaderClickFunction
        Private GroupColumnByType_v As eGroupColumnByType
        Private GroupType_v As eLvGroupType
        Private InitialColumnOfGroup_v As Integer

        Private CurrentColumnIndexSorted As Integer
#End Region

        ''' <summary>
        ''' We want to track if the header is itself still getting resized by 
        ''' the user so we can determine if we fire off the ColumnIndexChanged
        ''' event.  Note: The header calls this routine as part of the resizing
        ''' process, it's why we need to track things with this.
        ''' </summary>
        Private isColumnHeaderClickRunning As Boolean

        ''' <summary>
        ''' Tracks the column the mouse is on when it first
        ''' clicks so we can send the ColumnIndexChanged event
        ''' if it is released on the same column.
        ''' </summary>
        Private clickColumn As Integer

        ''' <summary>
        ''' For tracking which column the mouse is in so we can display the tooltip with the full column value if the text is too large
        ''' </summary>
        Private mouseColumnIndex As Integer

        Private bRestoreCursor As Boolean

        Private showSortIndicators_v As Boolean

        Private alwaysGroupByColumn_v As ColumnHeader
        Private alwaysGroupBySortOrder_v As SortOrder

        Public Const SORT_INDICATOR_UP_KEY As String = "sort-indicator-up"
        Public Const SORT_INDICATOR_DOWN_KEY As String = "sort-indicator-down"

        Private MyGroupCreationLocation As eGroupCreationLocation

        ''' <summary>
        ''' This columnList holds the list of columns which shows the Hisab Image and Name.
        ''' </summary>
        ''' <remarks></remarks>
        Private columnList As New SortedList

        Private HotPreview_v As Boolean
        Private HotPreviewSize_v As System.Drawing.Size
        Private HotPreviewBackcolor_v As Color
        Private HotPreviewCorners_v As Integer
        Private HotPreviewImageSizeMode_v As PictureBoxSizeMode

        Private picPrevw As PictureBox
        Private lbl1 As Label
        Private lbl2 As Label
        Private pnlPrevw As Panel

        Private mouseMoveHitTest_v As LvHitTestInfo

        Private bFeatureCollapse As Boolean

#Region "Menu"
        Private mnuGroupCaption As System.Windows.Forms.ToolStripMenuItem
        Private mnuCollapse As System.Windows.Forms.ToolStripMenuItem

        Private mnuCollapseAll As System.Windows.Forms.ToolStripMenuItem
        Private mnuExpandAll As System.Windows.Forms.ToolStripMenuItem

        Private mnuColumnActionSeparator1 As System.Windows.Forms.ToolStripSeparator
        Private mnuColumnActionCaption As System.Windows.Forms.ToolStripMenuItem
        Private mnuColumnActionNone As System.Windows.Forms.ToolStripMenuItem
        Private mnuColumnActionSorting As System.Windows.Forms.ToolStripMenuItem
        Private mnuColumnActionGrouping As System.Windows.Forms.ToolStripMenuItem

        Private mnuColumnGroupSeparator1 As System.Windows.Forms.ToolStripSeparator
        Private mnuColumnGroupSeparator2 As System.Windows.Forms.ToolStripSeparator
        Private oGroupMenuSTRIP_t As ContextMenuStrip
        Private mnuColumnHeader As System.Windows.Forms.ToolStripMenuItem

        Private ColumnHeaderUnderMouse_v As ColumnHeader
        Private bCollapseAllByMenu As Boolean
        Private selectedColumn_v As System.Windows.Forms.ColumnHeader
#End Region

#Region "Header Fields"

#End Region

#Region "Fields"

        Private KeyFieldValue_v As Collection(Of String)
        Private FieldImagesList As Hashtable

#End Region

        Private DataSource_v As Object
        Private _last As ListViewItem

        Private AllItems2_v As New List(Of tLvInfoBase)
        Private allColumns2_v As New List(Of tLvInfoBase)

        Private _LastRect As Rectangle

        Private IsDataSourceItems_v As Boolean
        Private _GroupColumnIndex As Integer

        Private DataLoading_v As eDataLoading

        Private _visibleScrollbars As ScrollBars

        Private AutoFillWidth_v As Boolean
        Private bAutoColCount As Integer
        Private AutoSelfWidth_v As Boolean
        Private ColumnResizeStyle_v As ColumnHeaderAutoResizeStyle

#Region "Properties"

        Private Const LVM_FIRST = &H1000
        ''' <summary>
        ''' LVM_FIRST is &amp;H1000, so this message id is 4096 + 138 = 4234 (&amp;H108A).
        ''' </summary>
        Private Const LVM_SETBKIMAGEW As Integer = LVM_FIRST + 138

        Private Const LVBKIF_TYPE_WATERMARK As Integer = &H10000000

#Region "Designer's Listview properties"

        Private vWatermarkAlpha As Integer
        Private vWatermarkImage As Bitmap

#End Region

        Private hdrCtrl As LstViewHeaderControl
        Private AllowHeaderResize_v As Boolean
        Private _CounterLabel As System.Windows.Forms.Label
        Private CounterText_v As String
        Private CountText_v As String
        Private nItemCount As Integer
        Private is_ItemCountChanged As Boolean
        Private is_MouseOnMenuHeader As Boolean
        Private isMouseOnHeader As Boolean
        ''' <summary>
        ''' Windows message id for the left mouse button being released.
        ''' </summary>
        Private Const WM_LBUTTONUP As Integer = &H202
        Private old_count As Integer
        Private bItemFilledInitialOnce As Boolean

        Private isItemsCountChanged As Boolean

        ''' <summary>
        ''' Native list-view message ids, kept as raw constants for use with window messages.
        ''' </summary>
        Private Const LVM_INSERTITEM As Integer = &H104D
        Private Const LVM_DELETEITEM As Integer = &H1008
        Private Const DELETEALLITEMS As Integer = &H1009

#End Region

        Private _headerRect As Rectangle
        Private Const MNU_CAPTION3 As String = "Sorting"
        Private Const MNU_CAPTION4 As String = "Grouping"

        Private Const LVM_SETITEMCOUNT As Integer = &H102F

        Private Shared virtualListSizeFieldInfo As FieldInfo

#Region "Listview Custom Styling prop/meths"

#Region "Properties"

        Private SmoothingMode_v As SmoothingMode

        'This is for custom styling of Listview
        Private TextRenderingHint_v As System.Drawing.Text.TextRenderingHint

        Private AlternateRowBackColor_v As Color
        Private AlternateRowBackAlpha_v As Byte

        ''' <summary>
        ''' This message is displayed in the empty list.
        ''' </summary>
        Private EmptyListMsg_v As String = "No item present to show."

        Private HighlighterBoderDimmer_v As Integer

        ''' <summary>
        ''' This is set, so the control will know if it's running at designtime. 
        ''' </summary>
        ''' <remarks></remarks>
        Private DesigntimeHelper_v As Boolean

#End Region

#End Region

        Private SmallImageList_cols As ImageList

        ''' <summary>
        ''' Supplies the image and state-icon rectangles and bitmaps that offset column 0 text and
        ''' are drawn by DrawItemImages.
        ''' </summary>
        Private MyBmpsRects As sLvItemAttrib

        Private ImageTopAdjuster_v As Integer

#Region "Variables"

        Public itemTextHeight As Integer

#Region "Thumbnailsview"

        Private spaceBetweenItemsThunmbailsView As Integer
        Public ThumbnailsHeight As Integer
        Public ThumbnailsWidth As Integer

#End Region

#Region "ObjectPosition"

        Public VscrollOffset As Integer

#End Region

#End Region

        ''' <summary>
        ''' This is set to true if the graphics are changed/merged. 
        ''' </summary>
        ''' <remarks></remarks>
        Private highlightItemAsOver As Boolean

        Private overItemSelectedIndex As Integer

        Private _ColRect As Rectangle

        ''' <summary>
        ''' The column which is under the mouse cursor. 
        ''' </summary>
        ''' <remarks></remarks>
        Private CurHeader As ColumnHeader

        ''' <summary>
        ''' Win32 call that invokes the callback once for each child window of the given parent,
        ''' stopping early if the callback returns False.
        ''' </summary>
        <DllImport("user32.Dll", EntryPoint:="EnumChildWindows")> _
        Private Shared Function EnumChildWindows(ByVal hWndParent As IntPtr, ByVal callBackFunc As EnumWinCallBack, ByVal lParam As IntPtr) As Integer
        End Function

        ''' <summary>
        ''' With groups shown, the result is the item's position inside its own group, not its
        ''' position across the whole list. Example: group A holds items 0 and 2, group B holds 1
        ''' and 3; itemIndex 3 is B's second item, so the result is 1. Groups are searched in Groups
        ''' order.
        ''' </summary>
        Public Overridable Function GetDisplayOrderOfItemIndex(ByVal itemIndex As Integer) As Integer
            Dim displayOrder As Integer
            ' Without visible groups, or with no groups defined, the display order is the item
            ' index itself.
            If Not ShowGroups OrElse Groups.Count = 0 Then
                Return itemIndex
            Else
                displayOrder = 0
                For Each grp As ListViewGroup In Groups
                    ' Reset per group, so the count restarts at 0 for every group.
                    displayOrder = 0
                    For Each item As ListViewItem In grp.Items
                        If item.Index = itemIndex Then Return displayOrder
                        displayOrder += 1
                    Next
                Next
                ' An item that belongs to no group falls back to its plain index.
                Return itemIndex
            End If
        End Function

        ''' <summary>
        ''' Builds the text flags shared by the custom paint paths: single line, vertically
        ''' centered, word ellipsis, plus horizontal alignment taken from the column when headers
        ''' and items align the same.
        ''' </summary>
        Private Function GetTextFormatFlags(ByVal columnIndex As Integer) As TextFormatFlags
            Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter Or TextFormatFlags.PreserveGraphicsTranslateTransform
            Dim align As TextFormatFlags = TextFormatFlags.Default
            ' Without this setting every cell is left-aligned, whatever the column's TextAlign.
            If ItemsAndColumnHeadersAlignSame Then
                ' Guards the Columns lookup; an index outside the column range keeps the default
                ' left alignment.
                If ModuleSystem.Between(columnIndex, 0, Columns.Count - 1) Then
                    Select Case Columns(columnIndex).TextAlign
                        Case HorizontalAlignment.Right
                            align = TextFormatFlags.Right
                        Case HorizontalAlignment.Center
                            align = TextFormatFlags.HorizontalCenter
                        Case Else
                            align = TextFormatFlags.Default
                    End Select
                End If
            End If
            ' This is the value returned. Example: a Center-aligned column gives HorizontalCenter
            ' Or SingleLine Or VerticalCenter Or WordEllipsis.
            flags = align Or TextFormatFlags.SingleLine Or TextFormatFlags.Default Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordEllipsis
            Return flags
        End Function

        <System.ComponentModel.Description("True - Skips to executes the DrawSubItem.")> _
        <DefaultValue(True)> _
        Public Property SkipSubItemsPainting() As Boolean
            Get
                Return SkipSubItemsPainting_v
            End Get
            Set(ByVal value As Boolean)
                SkipSubItemsPainting_v = value
            End Set
        End Property

        <System.ComponentModel.Description("True - Uses TextRenderer for sub-item display, else uses e.DrawText routine.")> _
        <DefaultValue(True)> _
        Public Property SubItemTextRender() As Boolean
            Get
                Return SubItemTextRender_v
            End Get
            Set(ByVal value As Boolean)
                SubItemTextRender_v = value
            End Set
        End Property

        Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
            ' In the designer the system draws the cell, so design-time views never run the custom
            ' code.
            If Me.DesignMode Then
                e.DrawDefault = True
            Else
                ' Custom style with skipping turned on draws nothing for the cell in this handler.
                If SkipSubItemsPainting And DrawStyleCustom Then Return
                ' Standard style raises the base DrawSubItem event for handlers, then leaves the
                ' drawing to the system.
                If Not DrawStyleCustom Then
                    MyBase.OnDrawSubItem(e)
                    e.DrawDefault = True
                    ' The test is equality, so it matches only when Focused is the sole state flag
                    ' of the item.
                    If e.ItemState = ListViewItemStates.Focused Then e.DrawFocusRectangle(e.SubItem.Bounds)
                Else
                    e.DrawDefault = False
                    ' Assigned only when different, to avoid touching the Graphics state on every
                    ' cell.
                    If Not e.Graphics.SmoothingMode = SmoothingMode Then e.Graphics.SmoothingMode = SmoothingMode
                    If Not e.Graphics.TextRenderingHint = TextRenderingHint Then e.Graphics.TextRenderingHint = TextRenderingHint
                    Dim textColor As Color
                    ' A selected row in an unfocused control keeps the sub-item's own fore color;
                    ' only a focused control uses the highlight color.
                    If SelectedIndices.Contains(e.ItemIndex) And Me.Focused Then
                        textColor = HighlightedForeColor
                    Else
                        textColor = e.SubItem.ForeColor
                    End If
                    Dim flags As TextFormatFlags = GetTextFormatFlags(e.ColumnIndex)
                    Dim textRect As Rectangle = e.Bounds
                    ' Column 0 text starts after the image and state-icon widths. Example: bounds
                    ' X=0, width 100, both icons 16 wide gives X=32, width 68.
                    If e.ColumnIndex = 0 Then textRect = New Rectangle(e.Bounds.X + MyBmpsRects.BmpRectangle().Width + MyBmpsRects.StateIconRectangle().Width, e.Bounds.Y, e.Bounds.Width - MyBmpsRects.BmpRectangle().Width - MyBmpsRects.StateIconRectangle().Width, e.Bounds.Height)
                    ' With check boxes, column 0 text is moved further right by the vertical
                    ' scroll bar width, used as the check box allowance.
                    If CheckBoxes And e.ColumnIndex = 0 Then
                        textRect.X += SystemInformation.VerticalScrollBarWidth
                        textRect.Width -= SystemInformation.VerticalScrollBarWidth
                    End If
                    ' Row-wide painting happens once, while drawing column 0. The fill covers the
                    ' entire item bounds, so any cell of the row painted before it would be
                    ' overdrawn.
                    If e.ColumnIndex = 0 Then
                        Dim backColorItem As Color = GetItemBackColor(e.ItemIndex)
                        ' Selected rows use HighlighterColor whether or not the control has focus,
                        ' unlike the text color above.
                        If e.Item.Selected Then backColorItem = HighlighterColor
                        Using backBrush As Brush = New SolidBrush(backColorItem)
                            e.Graphics.FillRectangle(backBrush, e.Item.Bounds)
                        End Using
                        ' The border around the whole row is drawn only when highlighting targets
                        ' the entire row.
                        If HighlightTo = eHighlightTo.Entire Then
                            If e.Item.Selected Then
                                Dim borderRect As Rectangle = e.Item.Bounds
                                ' One pixel is taken off the height so the border's bottom line
                                ' stays inside the row bounds.
                                borderRect.Height -= 1
                                DrawHighlightBorder(e.Graphics, borderRect)
                            End If
                        End If
                        DrawCheckBox(e.Graphics, e.Item.Checked, e.Bounds)
                        ' Images are placed in the icon portion of the item, using the rectangles
                        ' and bitmaps from MyBmpsRects.
                        DrawItemImages(e.Graphics, e.Item.GetBounds(ItemBoundsPortion.Icon), MyBmpsRects.BmpRectangle(), MyBmpsRects.StateIconRectangle(), MyBmpsRects.BmpImage(), MyBmpsRects.BmpStateIcon())
                    End If
                    ' Disabled controls draw text in grayscale.
                    If Not Me.Enabled Then textColor = ModuleSystem.ToGrayScale(textColor)
                    If SubItemTextRender Then
                        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, e.SubItem.Font, textRect, textColor, flags)
                    Else
                        ' This path draws with the sub-item's own bounds and color, so the icon
                        ' offsets and highlight color computed above are not applied.
                        e.DrawText(flags)
                    End If
                    ' Grid lines follow textRect, so in column 0 the left line sits after the icon
                    ' and check box offsets rather than at the cell edge.
                    PaintGridLines(e.Graphics, textRect, e.Item, e.ColumnIndex)
                    If e.ItemState = ListViewItemStates.Focused Then e.DrawFocusRectangle(e.SubItem.Bounds)
                End If
            End If
        End Sub

        <DefaultValue(GetType(eGridTypeLv), "Both")> _
        Public Property GridLinesType() As eGridTypeLv
            Get
                Return GridLinesType_v
            End Get
            Set(ByVal value As eGridTypeLv)
                GridLinesType_v = value
            End Set
        End Property

        ''' <summary>
        ''' Each cell draws its own top and left edges. The bottom edge is drawn only under the
        ''' list's last item or the last item of its group, and the right edge only for the last
        ''' column, so adjacent cells do not double lines.
        ''' </summary>
        Private Sub PaintGridLines(ByVal g As Graphics, ByVal cellBounds As Rectangle, ByVal itm As ListViewItem, ByVal ColumnIndex As Integer)
            If GridLines Then
                Using linePen As Pen = New Pen(GridLinesColor)
                    ' Or on Booleans evaluates both sides, which is harmless here because neither
                    ' side has side effects.
                    Dim drawHorizontal As Boolean = GridLinesType = eGridTypeLv.Both Or GridLinesType = eGridTypeLv.Horizontal
                    Dim drawVertical As Boolean = GridLinesType = eGridTypeLv.Both Or GridLinesType = eGridTypeLv.Vertical
                    If drawHorizontal Then g.DrawLine(linePen, New Point(cellBounds.X, cellBounds.Y), New Point(cellBounds.X + cellBounds.Width, cellBounds.Y))
                    If drawVertical Then g.DrawLine(linePen, New Point(cellBounds.X, cellBounds.Y), New Point(cellBounds.X, cellBounds.Y + cellBounds.Height))
                    If drawHorizontal Then
                        ' The last item of the list always gets its bottom line, whether or not it
                        ' is grouped.
                        If itm.Index = Items.Count - 1 Then
                            g.DrawLine(linePen, New Point(cellBounds.X, cellBounds.Y + cellBounds.Height), New Point(cellBounds.X + cellBounds.Width, cellBounds.Y + cellBounds.Height))
                        Else
                            If itm.Group IsNot Nothing Then
                                ' Closes a group's block of rows; IndexOf searches the group's
                                ' item collection on every cell of every row.
                                If itm.Group.Items.IndexOf(itm) = itm.Group.Items.Count - 1 Then
                                    g.DrawLine(linePen, New Point(cellBounds.X, cellBounds.Y + cellBounds.Height), New Point(cellBounds.X + cellBounds.Width, cellBounds.Y + cellBounds.Height))
                                End If
                            End If
                        End If
                    End If
                    If drawVertical Then
                        If ColumnIndex = Columns.Count - 1 Then
                            ' Drawn at the last pixel column inside the cell. Example: X=200 and
                            ' width 80 put the line at x=279.
                            g.DrawLine(linePen, New Point(cellBounds.X + cellBounds.Width - 1, cellBounds.Y), New Point(cellBounds.X + cellBounds.Width - 1, cellBounds.Y + cellBounds.Height))
                        End If
                    End If
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Draws one cell through an off-screen buffer sized to the cell: background in the
        ''' control's BackColor, then text, then Render copies the result onto the event's Graphics.
        ''' </summary>
        Private Sub Eg_Buffer(ByVal e As DrawListViewSubItemEventArgs)
            Dim surround As New SurroundingClass(e.Graphics, ForeColor)
            Dim cellRect As Rectangle
            Dim buffered As BufferedGraphics
            Dim context As BufferedGraphicsContext
            Dim bufferGraphics As Graphics
            Dim textColor As Color
            Dim flags, align As TextFormatFlags
            With surround
                .dEllipse(e.Bounds, BackColor, 2, True)
            End With
            cellRect = e.Bounds
            context = BufferedGraphicsManager.Current
            ' The buffer covers only the cell rectangle and draws onto e.Graphics when rendered.
            buffered = context.Allocate(e.Graphics, cellRect)
            bufferGraphics = buffered.Graphics
            bufferGraphics.TextRenderingHint = TextRenderingHint
            bufferGraphics.SmoothingMode = SmoothingMode
            Using backBrush As Brush = New SolidBrush(BackColor)
                ' Fills with the control BackColor, not the per-row color from GetItemBackColor.
                bufferGraphics.FillRectangle(backBrush, cellRect)
            End Using
            If SelectedIndices.Contains(e.ItemIndex) And Me.Focused Then
                textColor = HighlightedForeColor
            Else
                textColor = e.SubItem.ForeColor
            End If
            If Not Me.Enabled Then textColor = ModuleSystem.ToGrayScale(textColor)
            flags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter Or TextFormatFlags.PreserveGraphicsTranslateTransform
            ' Alignment always follows the column here, without the ItemsAndColumnHeadersAlignSame
            ' check used by GetTextFormatFlags.
            Select Case Columns(e.ColumnIndex).TextAlign
                Case HorizontalAlignment.Right
                    align = TextFormatFlags.Right
                Case HorizontalAlignment.Center
                    align = TextFormatFlags.HorizontalCenter
                Case Else
                    align = TextFormatFlags.Default
            End Select
            flags = align Or TextFormatFlags.SingleLine Or TextFormatFlags.Default Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordEllipsis
            TextRenderer.DrawText(buffered.Graphics, e.SubItem.Text, e.SubItem.Font, cellRect, textColor, flags)
            ' Render copies the buffer to the target surface; Dispose then frees the buffer
            ' memory.
            buffered.Render()
            buffered.Dispose()
        End Sub

        ''' <summary>
        ''' Repaints one row immediately through CreateGraphics instead of waiting for a paint
        ''' event; Nothing is ignored.
        ''' </summary>
        Protected Overridable Sub PaintItemDetails(ByVal itm As ListViewItem)
            Dim backColorItem As Color
            If itm IsNot Nothing Then
                Using g As Graphics = Me.CreateGraphics()
                    backColorItem = GetItemBackColor(itm.Index)
                    If itm.Selected Then backColorItem = HighlighterColor
                    Using backBrush As Brush = New SolidBrush(backColorItem)
                        ' Every sub-item's bounds are filled; the first sub-item's bounds span the
                        ' whole row in Details view.
                        If itm.SubItems IsNot Nothing Then
                            For Each subItm As ListViewItem.ListViewSubItem In itm.SubItems
                                g.FillRectangle(backBrush, subItm.Bounds)
                            Next
                        Else
                            g.FillRectangle(backBrush, itm.Bounds)
                        End If
                        ' Unlike OnDrawSubItem, the border here uses the full bounds height.
                        If itm.Selected Then DrawHighlightBorder(g, itm.Bounds)
                    End Using
                    DrawCheckBox(g, itm.Checked, itm.Bounds)
                    If itm.SubItems IsNot Nothing Then
                        For Each subItm As ListViewItem.ListViewSubItem In itm.SubItems
                            ' The position in SubItems is used as the column index for alignment,
                            ' offsets and grid lines.
                            Dim colIndex As Integer = itm.SubItems.IndexOf(subItm)
                            Dim flags As TextFormatFlags = GetTextFormatFlags(colIndex)
                            Dim textRect As Rectangle = subItm.Bounds
                            ' Here the icon widths and the check box width are subtracted for
                            ' column 0 only, as in OnDrawSubItem.
                            If colIndex = 0 Then textRect = New Rectangle(textRect.X + MyBmpsRects.BmpRectangle().Width + MyBmpsRects.StateIconRectangle().Width, textRect.Y, textRect.Width - MyBmpsRects.BmpRectangle().Width - MyBmpsRects.StateIconRectangle().Width, textRect.Height)
                            If CheckBoxes And colIndex = 0 Then
                                textRect.X += SystemInformation.VerticalScrollBarWidth
                                textRect.Width -= SystemInformation.VerticalScrollBarWidth
                            End If
                            ' Text uses the sub-item's own fore color, with no highlight or
                            ' grayscale handling.
                            TextRenderer.DrawText(g, subItm.Text, subItm.Font, textRect, subItm.ForeColor, flags)
                            ' Grid lines use the unshifted sub-item bounds, unlike OnDrawSubItem,
                            ' which passes the text rectangle.
                            PaintGridLines(g, subItm.Bounds, itm, colIndex)
                        Next
                    End If
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Dispatches a sub-item paint by render type; design mode still falls back to system
        ''' drawing first.
        ''' </summary>
        Private Sub OnDrawSubItem_02(ByVal e As DrawListViewSubItemEventArgs)
            If Me.DesignMode Then
                e.DrawDefault = True
            Else
                Select Case mySubItemRenderType
                    Case eSubItemRenderType.Normal
                        ' Normal type runs the full custom painting in OnDrawSubItem.
                        OnDrawSubItem(e)
                    ' Buffered type repeats the Eg_Buffer steps: cell background, text, then
                    ' render to the screen.
                    Case eSubItemRenderType.BufferedGraphics
                        Dim cellRect As Rectangle = e.Bounds
                        Dim buffered As BufferedGraphics
                        Dim context As BufferedGraphicsContext = BufferedGraphicsManager.Current
                        buffered = context.Allocate(e.Graphics, cellRect)
                        Dim bufferGraphics As Graphics = buffered.Graphics
                        bufferGraphics.TextRenderingHint = TextRenderingHint
                        bufferGraphics.SmoothingMode = SmoothingMode
                        Dim textColor As Color
                        Dim flags, align As TextFormatFlags
                        Using backBrush As Brush = New SolidBrush(BackColor)
                            bufferGraphics.FillRectangle(backBrush, cellRect)
                        End Using
                        If SelectedIndices.Contains(e.ItemIndex) And Me.Focused Then
                            textColor = HighlightedForeColor
                        Else
                            textColor = e.SubItem.ForeColor
                        End If
                        If Not Me.Enabled Then textColor = ModuleSystem.ToGrayScale(textColor)
                        flags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter Or TextFormatFlags.PreserveGraphicsTranslateTransform
                        Select Case Columns(e.ColumnIndex).TextAlign
                            Case HorizontalAlignment.Right
                                align = TextFormatFlags.Right
                            Case HorizontalAlignment.Center
                                align = TextFormatFlags.HorizontalCenter
                            Case Else
                                align = TextFormatFlags.Default
                        End Select
                        flags = align Or TextFormatFlags.SingleLine Or TextFormatFlags.Default Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordEllipsis
                        TextRenderer.DrawText(buffered.Graphics, e.SubItem.Text, e.SubItem.Font, cellRect, textColor, flags)
                        buffered.Render()
                        buffered.Dispose()
                    Case eSubItemRenderType.Render2019
                    Case eSubItemRenderType.ItemPaintSingle
                        ' Repaints every sub-item of the row through a new Graphics on each
                        ' sub-item event.
                        DrawDetailItemText(e.Item)
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Draws only text and grid lines, with no background, images or highlight, and only in
        ''' custom draw style.
        ''' </summary>
        Private Sub DrawDetailItemText(ByVal itm As ListViewItem)
            If Not DrawStyleCustom Then Return
            If itm.SubItems IsNot Nothing Then
                Using g As Graphics = Me.CreateGraphics()
                    For Each subItm As ListViewItem.ListViewSubItem In itm.SubItems
                        Dim colIndex As Integer = itm.SubItems.IndexOf(subItm)
                        Dim flags As TextFormatFlags = GetTextFormatFlags(colIndex)
                        Dim textRect As Rectangle = subItm.Bounds
                        ' Only the check box allowance is applied; column 0 is not shifted for
                        ' item images here.
                        If CheckBoxes And colIndex = 0 Then
                            textRect.X += SystemInformation.VerticalScrollBarWidth
                            textRect.Width -= SystemInformation.VerticalScrollBarWidth
                        End If
                        TextRenderer.DrawText(g, subItm.Text, subItm.Font, textRect, subItm.ForeColor, flags)
                        PaintGridLines(g, textRect, itm, colIndex)
                    Next
                End Using
            End If
        End Sub

#Region "Grouping properties"
#Region "Properties"

        ''' <summary>
        ''' How many pixels of space will provide between groups, i.e. SpaceBetweenGroups.
        ''' If this value is 0, than a group is displayed with header directly by the group below. 
        ''' </summary>
        <DefaultValue(0)> _
        <System.ComponentModel.Description("How many pixels of space will provide between groups, i.e. SpaceBetweenGroups.")> _
        Public Overridable Property GroupSpacingBetween() As Integer
            Get
                Return spaceBetweenGroups_v
            End Get
            Set(ByVal value As Integer)
                If spaceBetweenGroups_v = value Then Return
                spaceBetweenGroups_v = value
                SetGroupSpacing()
            End Set
        End Property

        ''' <summary>
        ''' Does nothing before the window handle exists, so a value set earlier is stored but not
        ''' sent to Windows by this call.
        ''' </summary>
        Private Sub SetGroupSpacing()
            If Not IsHandleCreated Then Return
            Dim oGroupMetrics As New LvNativeMethods.LVGROUPMETRICS
            ' The native structure must state its own marshalled size.
            oGroupMetrics.cbSize = CUInt(Marshal.SizeOf(GetType(LvNativeMethods.LVGROUPMETRICS)))
            ' Only the border-size part of the metrics is applied; the other fields are ignored by
            ' Windows.
            oGroupMetrics.mask = 1UI 'LVGMF_BORDERSIZE
            ' The unsigned conversion raises OverflowException for a negative spacing under
            ' default integer checks.
            oGroupMetrics.Bottom = CUInt(GroupSpacingBetween)
            LvNativeMethods.SetGroupMetrics(Me, oGroupMetrics)
        End Sub

        ''' <summary>
        ''' This event is triggered when a group changes state.
        ''' </summary>
        <System.ComponentModel.Description("This event is triggered when a group changes state.")> _
        Public Event GroupStateChanged As EventHandler(Of GroupStateChangedEventArgs)

        ''' <summary>
        ''' Raised before a group expands or collapses; a handler may cancel it.
        ''' </summary>
        Public Event GroupExpandingCollapsing As EventHandler(Of GroupExpandingCollapsingEventArgs)

        Protected Overridable Sub OnGroupExpandingCollapsing(ByVal e As GroupExpandingCollapsingEventArgs)
            RaiseEvent GroupExpandingCollapsing(Me, e)
        End Sub

        ''' <summary>
        ''' You call this method to trigger the <see cref="LstView.GroupStateChanged"/> event.
        ''' </summary>
        ''' <param name="e">Provides data for the GroupStateChanged event.</param>
        Protected Overridable Sub OnGroupStateChanged(ByVal e As GroupStateChangedEventArgs)
            ' Accordion behaviour: when groups are collapsible and toggling is on, a group that
            ' has just expanded collapses all others, while a collapse causes no further changes.
            If GroupsCollapsible Then
                If GroupsExpandToggled Then
                    If Not e.Collapsed Then
                        CollapseAllExceptIt(e.Group)
                    End If
                End If
            End If
            ' Handlers are notified after CollapseAllExceptIt has run, so they already see the
            ' other groups collapsed.
            RaiseEvent GroupStateChanged(Me, e)
        End Sub

#End Region
#End Region

    End Class

End Namespace
