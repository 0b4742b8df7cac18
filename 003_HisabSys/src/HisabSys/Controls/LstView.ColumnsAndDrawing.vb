' Extends the list view with column hit tests, column formatting helpers, selection counters, an
' empty-list message, custom item painting and message routing. Handle creation drives setup: the
' HandleCreated handler applies the background image, then OnControlCreated applies column widths
' and group spacing, and OnCreateControl builds the header wrapper that HeaderRectangle and
' HeaderBound read. Column lookups read bounds from allColumns2_v and regenerate it whenever its
' count differs from Columns.Count. WndProc updates header-hover and item-count state on each
' message, routes messages to handlers, and raises ItemsCountChanged after native item inserts and
' deletes.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Reflection
Imports HisabSys.ModuleSystem
Imports System.Drawing.Imaging

Namespace HisabSys.Controls
Partial Public Class LstView
    Inherits ListView

    ' Handlers
    Private Sub lstViewAdv_HandleCreated(
                                        ByVal sender As Object,
                                        ByVal e As EventArgs) _
                                        Handles Me.HandleCreated
        ' Runs while MyBase.OnHandleCreated raises HandleCreated, so the background image is
        ' applied before OnControlCreated runs.
        SetBkImage()
    End Sub

    ''' <summary>
    ''' Draws EmptyListMsg centred both ways over DisplayRectangle. WndProc calls it only when the
    ''' list has no items and the message is not empty.
    ''' </summary>
    Private Sub PaintEmptyText()
        Using G As Graphics = Me.CreateGraphics()
            Using sf As New StringFormat()
                ' The brush is a dimmed version of ForeColor, so the placeholder stands apart from
                ' real item text.
                Using br As New SolidBrush(TheColo.DimTheColor(ForeColor, 150))
                    G.SmoothingMode = SmoothingMode
                    G.TextRenderingHint = TextRenderingHint

                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Center
                    ' The Graphics comes from CreateGraphics and is disposed at the end of the
                    ' outer Using, so nothing drawn here is kept between paints.
                    G.DrawString(EmptyListMsg,
                                     Font,
                                     br, DisplayRectangle, sf)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The base call comes first so the handle exists and HandleCreated has fired before the column
    ''' and group setup below.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' Invoke is called on the thread that owns the handle, so OnControlCreated completes
        ' before OnHandleCreated returns.
        Me.Invoke(New MethodInvoker(AddressOf OnControlCreated))
    End Sub

    ''' <summary>
    ''' Overridable setup step that runs once the native handle exists: column widths first, then
    ''' group spacing.
    ''' </summary>
    Protected Overridable Sub OnControlCreated()
        ApplyPrincipalForColumnsWidths()
        SetGroupSpacing()
    End Sub

    ''' <summary>
    ''' The base runs first, then hdrCtrl wraps the header. Until this runs, HeaderControl is
    ''' Nothing and HeaderRectangle and HeaderBound return Rectangle.Empty.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        hdrCtrl = New LstViewHeaderControl(Me)

        ' The last column is fitted only when AutoFillWidth is on and at least one column exists,
        ' so an empty column set is left alone.
        If AutoFillWidth = True Then
            If Me.Columns.Count > 0 Then AutoFitLastColumn()
        End If
    End Sub

    Friend ReadOnly Property HeaderControl() As LstViewHeaderControl
        Get
            Return Me.hdrCtrl
        End Get
    End Property

    ''' <summary>
    ''' Client rectangle of the header window. Its origin is the header's own top-left, so only
    ''' Width and Height carry information.
    ''' </summary>
    Friend ReadOnly Property HeaderRectangle() As Rectangle
        Get
            Dim rc As Rectangle = Rectangle.Empty

            If Me.HeaderControl IsNot Nothing Then
                ' rc stays Rectangle.Empty when no header wrapper exists yet.
                LvNativeMethods.GetClientRect(Me.HeaderControl.Handle, rc)
            End If

            Return rc
        End Get
    End Property

    ''' <summary>
    ''' Header bounds in screen coordinates, so WndProc can test them directly against
    ''' MousePosition, which is also in screen coordinates.
    ''' </summary>
    Friend ReadOnly Property HeaderBound() As Rectangle
        Get
            Dim rc As Rectangle = Rectangle.Empty

            If Me.HeaderControl IsNot Nothing Then

                Dim bounds As LvNativeMethods.RECT
                ' A failed GetWindowRect yields Rectangle.Empty, and Contains is then false for
                ' any point.
                If Not LvNativeMethods.GetWindowRect(Me.HeaderControl.Handle, bounds) Then
                    rc = Rectangle.Empty
                Else
                    ' The native RECT stores edges, so width and height are derived. Example: left
                    ' 100 and right 400 give width 300.
                    rc = New Rectangle(bounds.left, bounds.top, bounds.right - bounds.left, bounds.bottom - bounds.top)
                End If

            End If

            Return rc
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached bounds of the column at a Columns index. An index outside 0 to Count - 1
    ''' returns Rectangle.Empty.
    ''' </summary>
    Friend Function GetColumnRectangle(
                                        ByVal index As Integer) As Rectangle

        If Me.Columns IsNot Nothing Then
            If ModuleSystem.Between(index, 0, Me.Columns.Count - 1) = True Then
                ' allColumns2_v is regenerated when its count is out of step with Columns, so the
                ' lookup by the same index below hits a matching entry.
                If Me.Columns.Count <> Me.allColumns2_v.Count Then
                    RegenerateAllColumns2()
                End If
                Return allColumns2_v(index).Bounds
            Else
                Return Rectangle.Empty
            End If
        Else
            Return Rectangle.Empty
        End If

    End Function

    ''' <summary>
    ''' Overload taking a header object. A Nothing header, or one that belongs to another list,
    ''' returns Rectangle.Empty. Otherwise its index is resolved and passed to the index overload.
    ''' </summary>
    Friend Function GetColumnRectangle(
                                        ByVal column As ColumnHeader
                                      ) As Rectangle
        If column IsNot Nothing Then
            If Me.Columns.Contains(column) = True Then
                Return Me.GetColumnRectangle(Me.Columns.IndexOf(column))
            Else
                Return Rectangle.Empty
            End If
        Else
            Return Rectangle.Empty
        End If
    End Function


    ''' <summary>
    ''' Finds the header whose cached bounds contain the point. Entries with empty bounds are
    ''' skipped. The first match wins, and Nothing means no column is there.
    ''' </summary>
    Friend Function GetColumnHeaderAt(
                                      ByVal x As Integer,
                                      ByVal y As Integer
                                     ) As ColumnHeader

        Dim C_H As ColumnHeader = Nothing
        If Me.Columns.Count <> Me.allColumns2_v.Count Then
            RegenerateAllColumns2()
        End If

        For Each col As tLvInfoBase In Me.allColumns2_v
            If col.Bounds <> Rectangle.Empty Then
                If col.Bounds.Contains(New Point(x, y)) = True Then
                    ' Each cached entry keeps its ColumnHeader in Item, so the cast gives back the
                    ' real column object.
                    C_H = CType(col.Item, ColumnHeader)
                    Exit For
                End If
            End If
        Next

        Return C_H
    End Function

    Friend Function GetColumnIndexAt(
                                        ByVal x As Integer, ByVal y As Integer
                                    ) As Integer
        Return Me.GetColumnIndexAt(New Point(x, y))
    End Function

    ''' <summary>
    ''' Returns the position in allColumns2_v of the first entry whose bounds contain the point, or
    ''' -1 when none does. Callers use it as a Columns index.
    ''' </summary>
    Friend Function GetColumnIndexAt(ByVal point As Point) As Integer

        Dim cntIndex As Integer = -1
        If Me.Columns.Count <> Me.allColumns2_v.Count Then
            RegenerateAllColumns2()
        End If

        For Each c As tLvInfoBase In Me.allColumns2_v

            If c.Bounds.Contains(point) Then
                ' IndexOf returns the first equal entry, which is the one found by this loop.
                cntIndex = Me.allColumns2_v.IndexOf(c)
                Exit For
            End If
        Next

        Return cntIndex
    End Function

    ''' <summary>
    ''' Read by OnKeyDown and OnColumnWidthChanging. When False, keyboard and mouse column resizing
    ''' are both blocked outside design mode.
    ''' </summary>
    <DefaultValue(False)> _
    <Description("True - Allow user to resize header in Details View.")> _
    Public Property HeaderResizeAllow() As Boolean
        Get
            Return Me.AllowHeaderResize_v
        End Get
        Set(value As Boolean)
            AllowHeaderResize_v = value
        End Set
    End Property
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' Ctrl with the numeric keypad plus key makes the native list view auto-size every column.
        ' When resizing is not allowed, the key is swallowed; other keys always reach the base.
        If e.KeyCode = Keys.Add AndAlso e.Modifiers = Keys.Control Then
            If HeaderResizeAllow = False Then
                e.Handled = True
            Else
                MyBase.OnKeyDown(e)
            End If
        Else
            MyBase.OnKeyDown(e)
        End If
    End Sub
    ''' <summary>
    ''' The base raises ColumnWidthChanging before the override is applied, so handlers see the
    ''' proposed width and cannot overrule the cancel below.
    ''' </summary>
    Protected Overrides Sub OnColumnWidthChanging(e As ColumnWidthChangingEventArgs)

        MyBase.OnColumnWidthChanging(e)

        If HeaderResizeAllow = False Then
            If Me.DesignMode = False Then
                e.Cancel = True
                ' NewWidth is reset to the current width as well as cancelling, so the drag keeps
                ' the column at its current size.
                e.NewWidth = Me.Columns(e.ColumnIndex).Width
            End If
        End If
        ' Repaints on every width change, so custom-drawn cells follow the new widths.
        Me.Invalidate()

    End Sub
    ''' <summary>
    ''' True only for 0 to Columns.Count - 1 inclusive. With no columns, every index fails. All the
    ''' column setters below rely on it.
    ''' </summary>
    Private Function IsValidColIndex(ByVal colIndex As Integer) As Boolean
        Dim Res As Boolean = False
        If Not colIndex < 0 Then
            If Not colIndex > Me.Columns.Count - 1 Then
                Res = True
            End If
        End If
        ' Output
        Return Res
    End Function

    ''' <summary>
    ''' Returns the text in colIndex of the single selected item. It returns "" when the index is
    ''' invalid, when zero or several items are selected, or when that item has fewer subitems than
    ''' colIndex + 1.
    ''' </summary>
    Public Function GetValue(
                              ByVal colIndex As Integer
                            ) As String
        Dim Res As String = ""

        If Me.IsValidColIndex(colIndex) = True Then

            If Me.SelectedItems.Count = 1 Then
                With Me.SelectedItems(0)
                    ' Items can carry fewer subitems than there are columns, so this bound is
                    ' checked separately from IsValidColIndex.
                    If colIndex < .SubItems.Count Then
                        Res = .SubItems(colIndex).Text.ToString
                    End If
                End With
            End If
        End If
        Return Res
    End Function

    ''' <summary>
    ''' Sizes the column to fit its header text, not its contents. Invalid indexes are ignored.
    ''' </summary>
    Public Sub SetColResize(ByVal colIndex As Integer)
        Dim ColHeaderStyle As ColumnHeaderAutoResizeStyle = Windows.Forms.ColumnHeaderAutoResizeStyle.HeaderSize

        If Me.IsValidColIndex(colIndex) = True Then
            Me.Columns(colIndex).AutoResize(ColHeaderStyle)
        End If
    End Sub

    Public Sub SetColAlign(ByVal colIndex As Integer,
                           ByVal txtAlign As HorizontalAlignment)
        If Me.IsValidColIndex(colIndex) = True Then
            ' The alignment is assigned only when it differs, so an unchanged value causes no
            ' header update.
            If Me.Columns(colIndex).TextAlign <> txtAlign Then
                Me.Columns(colIndex).TextAlign = txtAlign
            End If
        End If
    End Sub


    ''' <summary>
    ''' Set Width of Column by width paramater.
    ''' if width is &lt;= 0 - then no Width set
    ''' </summary>
    ''' <param name="colIndex"></param>
    ''' <param name="w"></param>
    ''' <remarks></remarks>
    Public Sub SetColWidth(ByVal colIndex As Integer, ByVal w As Integer)
        If IsValidColIndex(colIndex) Then
            ' A width of zero or less leaves the current width unchanged. The caption overloads of
            ' SetColFormat follow the same rule.
            If w <= 0 Then
            Else
                Me.Columns(colIndex).Width = w
            End If
        End If

    End Sub

    Public Sub SetColCaption(ByVal colIndex As Integer,
                              ByVal caption As String)
        If Me.IsValidColIndex(colIndex) = True Then
            Me.Columns(colIndex).Text = caption
        End If
    End Sub

    ''' <summary>
    ''' Set Caption and Width of Column by caption and width
    ''' paramaters.
    ''' if width is &lt;= 0 - then no Width set
    ''' </summary>
    ''' <param name="colIndex"></param>
    ''' <param name="caption"></param>
    ''' <param name="width"></param>
    ''' <remarks></remarks>
    Public Sub SetColFormat(ByVal colIndex As Integer,
                            ByVal caption As String,
                            ByVal width As Integer)
        ' The caption is always set for a valid index, even when the width is ignored.
        If Me.IsValidColIndex(colIndex) = True Then
            Me.Columns(colIndex).Text = caption
            If width <= 0 Then
            Else
                Me.Columns(colIndex).Width = width
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set Caption, Width of Column and text alignment
    ''' </summary>
    ''' <param name="colIndex"></param>
    ''' <param name="caption"></param>
    ''' <param name="width"></param>
    ''' <param name="txtAlign"></param>
    ''' <remarks></remarks>
    Public Sub SetColFormat(ByVal colIndex As Integer, ByVal caption As String,
                            ByVal width As Integer,
                            ByVal txtAlign As HorizontalAlignment)
        If Me.IsValidColIndex(colIndex) = True Then
            Me.Columns(colIndex).Text = caption
            If width <= 0 Then
            Else
                Me.Columns(colIndex).Width = width
            End If
            ' The alignment is applied whether or not the width was changed.
            Me.Columns(colIndex).TextAlign = txtAlign
        End If
    End Sub
    ''' <summary>
    ''' Returns the control's client width as the total available for columns.
    ''' </summary>
    Public Function GetColumnWidthsTotal() As Integer
        Dim Res As Integer = Me.ClientSize.Width

        If Me.NeedScroll = True Then
        End If

        If Me.GroupsCollapsible = True Then
        End If

        Return Res
    End Function


    ''' <summary>
    ''' Width of the rightmost column by Columns index, not by display order. It is 0 when there are
    ''' no columns.
    ''' </summary>
    Public Function GetLastColumnWidth() As Integer
        Dim Res As Integer = 0

        If Me.Columns.Count > 0 Then
            Res = Me.Columns(Me.Columns.Count - 1).Width
        End If

        Return Res
    End Function

    ''' <summary>
    ''' Sums widths from column 0 through colIndex inclusive, in Columns order. Example: widths 50,
    ''' 60 and 70 with colIndex 1 give 110. An invalid index gives 0.
    ''' </summary>
    Public Function GetColumnWidthsUpto(ByVal colIndex As Integer) As Integer
        Dim Res As Integer = 0

        If Me.IsValidColIndex(colIndex) Then
            For w As Integer = 0 To colIndex
                Res += Me.Columns(w).Width
            Next
        End If

        Return Res

    End Function


    ''' <summary>
    ''' Selects the first item and focuses the control. With MultiSelect on, earlier selections stay
    ''' selected. An empty list does nothing.
    ''' </summary>
    Public Sub SelectFirstItem()
        If Me.Items.Count > 0 Then
            Me.Items(0).Selected = True

            If Me.Focused = False Then
                Me.Focus()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Determines whether to show vertical scrollbar.
    ''' </summary>
    ''' <returns></returns>
    Public Function NeedScroll() As Boolean
        ' Estimates the need for a vertical scroll bar. It is only evaluated in Details view;
        ' other views return False.
        Dim Res As Boolean = False

        If Me.View = Windows.Forms.View.Details Then
            If Me.Items.Count > 0 Then
                ' All rows are assumed to be as tall as the first item. Example: 18 px rows and 10
                ' items give 180.
                Dim totHeight As Integer = CInt(Me.GetItemRectangle(0).Height)
                totHeight *= Me.Items.Count
                ' A visible header adds a fixed 20 px, so the example becomes 200.
                If Me.HeaderStyle <> ColumnHeaderStyle.None Then
                    totHeight += 20
                End If

                ' Compared with the outer Height, not the client height. 200 against a 190 px
                ' control gives True.
                Res = totHeight > Me.Height

            End If
        End If


        Return Res
    End Function

    <Browsable(False)> _
    Public Overridable ReadOnly Property RowHeightEffective() As Integer
        Get
            ' Row height per view. In the list views it is the taller of the small image and the
            ' font, so text never clips a smaller icon. Views not listed give 0.
            Select Case View
                Case View.Details, View.SmallIcon, View.List
                    Return Math.Max(SmallImageSize.Height, Me.Font.Height)
                Case View.Tile
                    Return TileSize.Height
                Case View.LargeIcon
                    ' With no large image list, only the font decides the height.
                    If LargeImageList Is Nothing Then Return Me.Font.Height
                    Return Math.Max(LargeImageList.ImageSize.Height, Me.Font.Height)
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    <Browsable(False)> _
    Public Overridable ReadOnly Property SmallImageSize() As Size
        Get
            ' Falls back to 16 by 16 when no small image list is assigned, so RowHeightEffective
            ' still has an icon height.
            Return If(BaseSmallImageList Is Nothing, New Size(16, 16), BaseSmallImageList.ImageSize)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property BaseSmallImageList() As ImageList
        Get
            Return SmallImageList
        End Get
        Set(value As ImageList)
            SmallImageList = value
        End Set
    End Property

    <DefaultValue(GetType(System.Windows.Forms.Label), "Nothing")> _
    Public Property CounterLabel() As System.Windows.Forms.Label
        Get
            Return _CounterLabel
        End Get
        Set(value As System.Windows.Forms.Label)
            ' Reassigning the same label is ignored. A new label is shown the current counter text
            ' at once, before any selection change.
            If _CounterLabel Is value Then Return
            If value IsNot Nothing Then
                value.Text = CounterText
            End If
            _CounterLabel = value
        End Set
    End Property

    Public ReadOnly Property CounterText() As String
        Get
            Return CounterText_v
        End Get
    End Property

    Public ReadOnly Property CountText() As String
        Get
            Return CountText_v
        End Get
    End Property

    ' ============================================================ '
    Private Sub DisplayListCount()
        ' Builds CounterText_v and CountText_v from the selection. Example with 10 items: 3
        ' selected in MultiSelect gives "Total Selected: 3/10" and "3/10"; item index 4 selected
        ' in single select gives "Total: 5/10" and "5/10"; no selection gives "Total: 10" and
        ' "10".
        If Me.SelectedIndices.Count > 0 Then
            If Me.MultiSelect = True Then
                ' MultiSelect = True
                CounterText_v = "Total Selected: " _
                & Me.SelectedIndices.Count.ToString.Trim & "/" _
                & Me.Items.Count.ToString.Trim

                CountText_v = Me.SelectedIndices.Count.ToString.Trim & "/" _
                & Me.Items.Count.ToString.Trim
            Else
                ' MultiSelect = False
                CounterText_v = "Total: " _
                & (Me.SelectedIndices.Item(0) + 1).ToString.Trim & "/" _
                & Me.Items.Count.ToString.Trim

                CountText_v = (Me.SelectedIndices.Item(0) + 1).ToString.Trim & "/" _
                & Me.Items.Count.ToString.Trim
            End If
        Else
            ' With no selection, only the item total is shown.
            CounterText_v = "Total: " & Me.Items.Count.ToString.Trim
            CountText_v = Me.Items.Count.ToString.Trim

        End If

        ' The label is updated only here, so it changes after selection changes and when it is
        ' first assigned.
        If Me.CounterLabel IsNot Nothing Then
            Me.CounterLabel.Text = Me.CounterText
        End If
    End Sub

#Region "OnSelectedIndexChanged"
    ''' <summary>
    ''' Refresh repaints immediately, so selection highlighting is redrawn before the counters and
    ''' label update.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        Me.Refresh()
        Me.DisplayListCount()

        If View = Windows.Forms.View.Details Then
        End If
    End Sub
#End Region

    '=============================================================================
    ' Fix SCEN: The first call to LwListView.Items call stops execution
    ' So - execute it en add-hock on your own once
    Private Sub itemsFilledInitiallyAndRunCodeBlockOnce()
        ' bItemFilledInitialOnce makes the body run at most once per control, on the first paint
        ' that finds items present. Data-source-backed lists only set the flag.
        If Me.Items.Count > 0 And bItemFilledInitialOnce = False Then
            bItemFilledInitialOnce = True
            If IsDataSourceItems = False Then
                Me.GetItemRectangle(-1)
            End If
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Messages 1111 and 2222 are logged and passed to the base, and skip all the tracking
        ' below.
        If (m.Msg = 1111) Or (m.Msg = 2222) Then
            Debug.WriteLine($"?> WndProc.m.Msg {m.Msg}")
            MyBase.WndProc(m)
        Else

            ' =================================================================================================== '
            '   HEADER item action - Item over header
            If Me.HeaderBound.Contains(MousePosition) Then
                ' Repaints once when the mouse enters the header, and only while isMouseOnHeader
                ' is still False.
                If Me.isMouseOnHeader = False Then
                    Me.isMouseOnHeader = True
                    Me.Invalidate()
                    Me.Refresh()
                End If
            End If
            ' Recomputed on every other message, so it follows the mouse in and out of the header.
            is_MouseOnMenuHeader = Me.HeaderBound.Contains(MousePosition)
            ' =================================================================================================== '
            '   Item add, remove action
            If nItemCount = Items.Count Then
            Else
                ' is_ItemCountChanged is set to True only when the count differs from the last
                ' seen value, and nItemCount then records the new count.
                is_ItemCountChanged = Not (nItemCount = Items.Count)
                nItemCount = Me.Items.Count
            End If

            Select Case m.Msg
                Case 15, 307
                    If isColumnHeaderClickRunning = True Then
                    End If
                    ' The empty-list text is drawn when the list has no items and a message is
                    ' set.
                    If Items.Count = 0 Then
                        If EmptyListMsg.Length > 0 Then
                            PaintEmptyText()
                        End If
                    End If

                    Me.itemsFilledInitiallyAndRunCodeBlockOnce()

                    If IsDataSourceItems = False And Me.Items.Count > 0 Then

                    End If

                    If (Groups.Count > 0 And (old_count <> Items.Count)) Then
                        old_count = Items.Count

                    End If


                    ' The base paints here, after the once-only items step.
                    MyBase.WndProc(m)
                    If isColumnHeaderClickRunning = True Then
                    Else
                        Dim headerUnderMouse As ColumnHeader = Nothing
                        ' When no current header is known, FindHeaderColumnUnderMouse is called
                        ' and the method returns without the check below.
                        If CurHeader Is Nothing Then
                            FindHeaderColumnUnderMouse()
                            Return
                        End If
                        If headerUnderMouse Is Nothing Then
                            FindHeaderColumnUnderMouse()
                        End If
                    End If
                Case 512

                    ' When HandleMouseMove returns False, the base gets the message and the header
                    ' handler is skipped.
                    If HandleMouseMove(m) = False Then
                        MyBase.WndProc(m)
                        Return
                    End If
                    ' When HandleHeaderMouseMove returns False, the header area is invalidated and
                    ' the base then processes the move.
                    If HandleHeaderMouseMove(m) = False Then
                        Invalidate(Me.HeaderBound)
                        MyBase.WndProc(m)
                    End If

                Case 8270
                    ' Passed to the base only when HandleReflectNotify returns False, the same
                    ' pattern as the button-up case below.
                    If HandleReflectNotify(m) = False Then
                        MyBase.WndProc(m)
                    End If
                Case WM_LBUTTONUP
                    If HandleLButtonUp(m) = False Then
                        MyBase.WndProc(m)
                    End If

                Case CInt(m.Msg = 4139)
                    Return

                Case Else
                    ' Other messages go to the base first, so Items.Count already reflects any
                    ' native insert or delete before the event below is raised.
                    MyBase.WndProc(m)

                    Select Case m.Msg
                        Case LVM_INSERTITEM, LVM_DELETEITEM, LVM_DELETEALLITEMS
                            If (IsDataSourceItems = False And MyGroupCreationLocation <> eGroupCreationLocation.MakeGroup) Then
                                Debug.WriteLine($"# 949> WindProc - Items.Count = {Me.Items.Count}")
                            End If
                            ' Each insert, delete or delete-all raises ItemsCountChanged with the
                            ' count after the change, so subscribers need not query the list.
                            isItemsCountChanged = True
                            Dim newArgs As New ItemsCountEventArgs(Me.Items.Count)
                            ' Raise the event
                            OnItemsCountChanged(newArgs)
                    End Select

            End Select
        End If


    End Sub

    ''' <summary>
    ''' Itemcount changed Event
    ''' </summary>
    Public Event ItemsCountChanged As ItemsCountChangedHandler

    ''' <summary>
    ''' Overridable raise point, so derived controls can react to count changes before or instead of
    ''' subscribers.
    ''' </summary>
    Protected Overridable Sub OnItemsCountChanged(ByVal e As ItemsCountEventArgs)
        RaiseEvent ItemsCountChanged(Me, e)
    End Sub
#Region "Header Under Mouse"

    Private Shared EnumerateOnlyVisible As Boolean

    ' get a list of Ordered Headers
    Private Shared Function GetOrderedHeaders(ByVal lv As ListView) As ColumnHeader()
        ' Builds an array sized to the column count and fills each slot at the column's
        ' DisplayIndex, so the result follows the on-screen order after the user reorders columns.
        Dim columns(lv.Columns.Count - 1) As ColumnHeader

        Dim column As ColumnHeader
        For Each column In lv.Columns
            ' DisplayIndex values run from 0 to Count - 1, so every slot gets exactly one header.
            columns(column.DisplayIndex) = column
        Next

        Return columns

    End Function


    Private Function GetHeaderUnderMouse() As ColumnHeader

        Dim colHeader As ColumnHeader = Nothing
        ' The callback records a child window's screen rectangle in _headerRect and then returns
        ' False, so the enumeration stops after the first child window.
        EnumChildWindows(Me.Handle, AddressOf EnumWindowCallBack, IntPtr.Zero)

        If _headerRect.Contains(MousePosition) Then
            ' Both MousePosition and _headerRect are in screen coordinates, so the difference is
            ' the mouse offset from the header's left edge.
            Dim mouseX As Integer = MousePosition.X - _headerRect.Left
            Dim wColumns As Integer = 0


            ' Columns are walked in display order with running widths. Example: widths 100 then 80
            ' and mouseX 150 pass the first (100 is not greater than 150) and pick the second (180
            ' is greater than 150).
            For Each column As ColumnHeader In GetOrderedHeaders(Me)
                wColumns += column.Width
                If wColumns > mouseX Then
                    colHeader = column
                    Exit For
                End If
            Next
        End If
        Return colHeader
    End Function

    ''' <summary>
    ''' Stores the window's screen rectangle in _headerRect, or Rectangle.Empty when GetWindowRect
    ''' fails.
    ''' </summary>
    Private Function EnumWindowCallBack(ByVal hwnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        Dim rc As LvNativeMethods.RECT
        If Not LvNativeMethods.GetWindowRect(hwnd, rc) Then
            _headerRect = Rectangle.Empty
        Else
            _headerRect = New Rectangle(rc.left, rc.top, rc.right - rc.left, rc.bottom - rc.top)
        End If

        ' False stops EnumChildWindows after this first window.
        Return False
    End Function



#End Region

#Region " Virtualization "

#Region "     Virtualization Properties "

    ''' <summary>
    ''' Gets or sets the number of items that exist when the control is being used in virtual mode
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overridable Shadows Property VirtualListSize() As Integer
        Get
            Return MyBase.VirtualListSize
        End Get
        Set(ByVal value As Integer)
            ' Negative sizes and unchanged values are ignored.
            If value <> Me.VirtualListSize AndAlso value >= 0 Then
                If virtualListSizeFieldInfo Is Nothing Then
                    ' The FieldInfo for ListView's non-public virtualListSize field is looked up
                    ' only once and kept for later sets.
                    virtualListSizeFieldInfo = GetType(ListView).GetField("virtualListSize", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Debug.Assert(virtualListSizeFieldInfo IsNot Nothing)
                End If

                ' Writing the base class field directly sets the size without going through the
                ' base setter.
                virtualListSizeFieldInfo.SetValue(Me, value)
                ' The native item count is pushed only when a handle exists and not at design
                ' time. Otherwise only the stored field changes.
                If Me.IsHandleCreated AndAlso Not Me.DesignMode Then
                    NativeMethods.SetItemCount(Me, value)
                End If
            End If
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Custom drawing is used only when DrawStyleCustom is True. Otherwise the default drawing is
    ''' used, with a focus rectangle only when the state is exactly Focused.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawListViewItemEventArgs)


        If DrawStyleCustom = False Then
            MyBase.OnDrawItem(e)
            e.DrawDefault = True
            If e.State = ListViewItemStates.Focused Then
                e.DrawFocusRectangle()
            End If
            Return
        End If

        ' From here all item drawing is done by this method, so the default painter must stay off.
        e.DrawDefault = False


        ' The control's smoothing and text hints are applied only when they differ from what the
        ' Graphics already has.
        If Not e.Graphics.SmoothingMode = SmoothingMode Then
            e.Graphics.SmoothingMode = SmoothingMode
        End If
        If Not e.Graphics.TextRenderingHint = TextRenderingHint Then
            e.Graphics.TextRenderingHint = TextRenderingHint
        End If

        Dim IconBound, ItemOnlyBound, EntireBound,
            LabelBound As Rectangle

        ' All four bound portions are read up front. LabelBound is adjusted per view below, and
        ' the other bounds feed the highlight and image drawing.
        IconBound = e.Item.GetBounds(ItemBoundsPortion.Icon)
        ItemOnlyBound = e.Item.GetBounds(ItemBoundsPortion.ItemOnly)
        EntireBound = e.Item.GetBounds(ItemBoundsPortion.Entire)
        LabelBound = e.Item.GetBounds(ItemBoundsPortion.Label)
        ' Show the drawing rectangles

        If Me.DesignMode And DesigntimeHelper Then
            ' At design time with DesigntimeHelper and ItemLineShow on, the item-only bounds are
            ' outlined in blue and the label bounds in red.
            If ItemLineShow = True Then
                e.Graphics.DrawRectangle(Pens.Blue, ItemOnlyBound)
                e.Graphics.DrawRectangle(Pens.Red, e.Item.GetBounds(ItemBoundsPortion.Label))
            End If
        End If
        If Me.DesignMode Then

        End If

        Dim _firstColumnImage As Bitmap = Nothing
        Dim firstImageRect As Rectangle = Rectangle.Empty
        Dim _StateImage As Bitmap = Nothing
        Dim stateImageRect As Rectangle = Rectangle.Empty

        ' Fills the first column image, the state image and their rectangles, which the
        ' highlighter uses. The Tile and Details layout below reads the MyBmpsRects rectangles.
        CalculateBmpsAndRects(e.Item, _firstColumnImage, firstImageRect, _StateImage, stateImageRect)

        With e
            ' 2> Get default text rectangle.

            Select Case Me.View
                ' Large icons centre text under the icon, so the label spans the whole item width.
                Case View.LargeIcon
                    LabelBound.X = EntireBound.X
                    LabelBound.Width = EntireBound.Width
                ' With check boxes, the label is nudged 3 px right in these views.
                Case View.SmallIcon, View.List
                    If Me.CheckBoxes = True Then
                        LabelBound.X += 3
                    End If
                ' Tile text starts right of the item image and then right of the state icon. Each
                ' shift takes the same amount off the width, so the right edge stays fixed.
                Case View.Tile
                    If MyBmpsRects.BmpImage IsNot Nothing Then
                        LabelBound.X = MyBmpsRects.BmpRectangle.X + MyBmpsRects.BmpRectangle.Width
                        LabelBound.Width -= MyBmpsRects.BmpRectangle.Width
                    End If
                    If MyBmpsRects.BmpStateIcon IsNot Nothing Then
                        If MyBmpsRects.BmpImage Is Nothing Then
                            LabelBound.X = MyBmpsRects.StateIconRectangle.X + MyBmpsRects.StateIconRectangle.Width '	mostly the SmallIcon size 16 + 2 x 2
                            LabelBound.Width -= MyBmpsRects.StateIconRectangle.Width
                        Else
                            LabelBound.X += MyBmpsRects.StateIconRectangle.Width
                            LabelBound.Width -= MyBmpsRects.StateIconRectangle.Width
                        End If
                    End If
                ' In Details, the label starts at the state image's X, and subitem 0 is shifted
                ' past the images later.
                Case View.Details
                    LabelBound.X = stateImageRect.X
            End Select


            ' The control-wide flags apply to Tile view. The other views replace them below.
            Dim flags As TextFormatFlags = TextFormatFlags

            ' Now draw the item text and bounds depending on view type
            ' -----------------------------------------------------
            If Me.View = View.Tile Then
                ' Tile items get a background and highlight, then the main text in the item's
                ' colour, then each non-empty subitem on its own line in gray.
                e.DrawDefault = False

                e.DrawBackground()

                DrawHighlighter(e, e.Bounds,
                                stateImageRect,
                                firstImageRect, _StateImage, _firstColumnImage)

                For Each subI As ListViewItem.ListViewSubItem In e.Item.SubItems
                    TextRenderer.DrawText(e.Graphics, subI.Text,
                                                       subI.Font, LabelBound, subI.ForeColor, flags)

                    ' Only subitem 0, the item text, is drawn by this loop.
                    If e.Item.SubItems.IndexOf(subI) = 0 Then Exit For
                Next

                For Each subI As ListViewItem.ListViewSubItem In e.Item.SubItems
                    If e.Item.SubItems.IndexOf(subI) = 0 Then Continue For

                    ' Empty subitems are skipped and take no line, so the following lines move up.
                    If ModuleSystem.IsEmpty(subI.Text.ToString) Then Continue For

                    ' Each line moves one font height down and loses that much height. Example:
                    ' font height 15 and two non-empty subitems draw at Y + 15 and Y + 30.
                    LabelBound.Y += subI.Font.Height
                    LabelBound.Height -= subI.Font.Height
                    TextRenderer.DrawText(e.Graphics, subI.Text,
                                          subI.Font, LabelBound,
                                       Color.Gray, flags)
                Next

            Else
                ' Icon and list views highlight the entire item bounds, then pick single-line
                ' flags per view.
                If Me.View <> View.Details Then

                    DrawHighlighter(e, EntireBound, stateImageRect, firstImageRect, _StateImage, _firstColumnImage)
                    Dim OutMe As Boolean = True
                    If Me.View = View.LargeIcon Then
                        flags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine Or TextFormatFlags.PreserveGraphicsTranslateTransform
                        ' A selected item in a focused control draws its text with GDI+ instead of
                        ' TextRenderer, so the full label can show.
                        If e.Item.Selected And Me.Focused = True Then
                            flags = TextFormatFlags.TextBoxControl Or TextFormatFlags.WordBreak Or TextFormatFlags.NoPadding
                            OutMe = False
                        End If
                    ElseIf Me.View = View.SmallIcon Then
                        flags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine Or TextFormatFlags.PreserveGraphicsTranslateTransform
                    ElseIf Me.View = View.List Then
                        flags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine Or TextFormatFlags.PreserveGraphicsTranslateTransform
                    End If

                    If OutMe = True Then
                        TextRenderer.DrawText(e.Graphics, e.Item.Text, e.Item.Font, LabelBound, GetForeColor(e), flags)
                    Else

                        Using sf As New StringFormat()

                            sf.Alignment = StringAlignment.Center
                            sf.LineAlignment = StringAlignment.Near
                            sf.Trimming = StringTrimming.Character
                            If e.Item.Selected And Me.Focused = True Then
                                sf.FormatFlags = StringFormatFlags.FitBlackBox

                            Else
                                sf.FormatFlags = StringFormatFlags.NoWrap
                                sf.Trimming = StringTrimming.EllipsisCharacter
                            End If


                            ' The label height is measured for the selected, focused case, and its
                            ' background is filled across the full item width or only the label,
                            ' as HighlightTo chooses.
                            If Me.View = View.LargeIcon Then
                                Dim txtRect = e.Item.GetBounds(ItemBoundsPortion.Label)
                                If e.Item.Selected And Me.Focused = True Then
                                    Dim fsize As Single = e.Graphics.MeasureString(e.Item.Text, e.Item.Font, txtRect.Width, sf).Height
                                    txtRect.Height = CInt(fsize)

                                    If Me.HighlightTo = eHighlightTo.Entire Then
                                        Dim ttxtrect As Rectangle = e.Bounds
                                        ttxtrect.Height = CInt(fsize)
                                        ttxtrect.Y = txtRect.Y
                                        Using brush As SolidBrush = New SolidBrush(GetBackgroundColor(e))
                                            e.Graphics.FillRectangle(brush, ttxtrect)
                                        End Using
                                    ElseIf Me.HighlightTo = eHighlightTo.LabelOnly Then
                                        Using brush As SolidBrush = New SolidBrush(GetBackgroundColor(e))
                                            e.Graphics.FillRectangle(brush, txtRect)
                                        End Using
                                    End If
                                End If

                                Using textBrush As SolidBrush = New SolidBrush(GetForeColor(e))
                                    e.Graphics.DrawString(e.Item.Text, e.Item.Font, textBrush, txtRect, sf)
                                End Using
                            Else
                                Using textBrush As SolidBrush = New SolidBrush(GetForeColor(e))

                                    e.Graphics.DrawString(e.Item.Text, e.Item.Font, textBrush, e.Item.GetBounds(ItemBoundsPortion.Label), sf)
                                End Using
                            End If
                        End Using
                    End If
                Else
                    If Me.View = View.Details Then
                        ' Details rows are painted cell by cell here only when
                        ' SkipSubItemsPainting is True.
                        If Me.SkipSubItemsPainting Then

                            Dim bg As Color = Me.GetItemBackColor(e.ItemIndex)
                            DrawHighlighter(e, e.Bounds, stateImageRect, firstImageRect, _StateImage, _firstColumnImage)
                            Dim itemForeColor As Color
                            ' Selected rows use HighlightedForeColor only while the control has
                            ' focus. Otherwise each item keeps its own colour.
                            If Me.SelectedIndices.Contains(e.ItemIndex) And Me.Focused Then

                                itemForeColor = Me.HighlightedForeColor

                            Else
                                itemForeColor = e.Item.ForeColor

                            End If
                            flags = GetTextFormatFlags(0)
                            flags = TextFormatFlags.WordEllipsis
                            ' Of the successive assignments, only this last one is used: single
                            ' line, no prefix and an ellipsis at the end.
                            flags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine Or TextFormatFlags.PreserveGraphicsTranslateTransform

                            Dim drawDefault As Boolean = True

                            ' A disabled control draws text in grayscale with
                            ' ModuleSystem.ToGrayScale.
                            If Me.Enabled = False Then
                                itemForeColor = ModuleSystem.ToGrayScale(itemForeColor)
                            End If

                            Dim cRect As Rectangle = e.Bounds
                            For Each subI As ListViewItem.ListViewSubItem In e.Item.SubItems

                                If Me.HighlightTo = eHighlightTo.AllSeparated Then

                                End If
                                ' Each cell is drawn inside its subitem bounds less 1 px, so the
                                ' text stays clear of the cell's right edge.
                                cRect = subI.Bounds
                                ' Fix: Grid excess stroke here
                                cRect.Width -= 1
                                Dim subIndex As Integer = e.Item.SubItems.IndexOf(subI)
                                ' The first cell uses the adjusted label bounds plus 3 px instead
                                ' of its subitem bounds.
                                If (subIndex = 0) Then
                                    cRect = LabelBound
                                    cRect.Width += 3
                                End If

                                ' The first cell's text is moved past the item image and state
                                ' icon widths. Example: 16 and 16 shift it 32 px right and take 32
                                ' px off its width.
                                If subIndex = 0 Then
                                    cRect.X += (MyBmpsRects.BmpRectangle.Width + MyBmpsRects.StateIconRectangle.Width)
                                    cRect.Width -= (MyBmpsRects.BmpRectangle.Width + MyBmpsRects.StateIconRectangle.Width)
                                End If

                                ' With check boxes, the first cell also skips a width equal to the
                                ' system vertical scroll bar width as room for the box.
                                If CheckBoxes And subIndex = 0 Then
                                    cRect.X += SystemInformation.VerticalScrollBarWidth
                                    cRect.Width -= SystemInformation.VerticalScrollBarWidth
                                End If


                                If drawDefault = True Then
                                    TextRenderer.DrawText(e.Graphics, subI.Text,
                                                       subI.Font, cRect,
                                                       itemForeColor, flags)
                                End If

                                ' Grid lines are drawn per cell with the same rectangle the text
                                ' used.
                                Me.PaintGridLines(e.Graphics, cRect, e.Item, subIndex)
                            Next



                        End If

                    End If
                End If
            End If
        End With

        ' The check box and item images are drawn after the text, over whatever the view-specific
        ' code drew.
        Me.DrawCheckBox(e.Graphics,
                        e.Item.Checked,
                        e.Bounds)


        ' Draw Item images
        Me.DrawItemImages(e.Graphics, e.Item.GetBounds(ItemBoundsPortion.Icon), Me.MyBmpsRects.BmpRectangle, Me.MyBmpsRects.StateIconRectangle, Me.MyBmpsRects.BmpImage, Me.MyBmpsRects.BmpStateIcon)
        ' A flag test here, so the focus rectangle appears whenever Focused is among the states.
        If (e.State And ListViewItemStates.Focused) = ListViewItemStates.Focused Then
            e.DrawFocusRectangle()
        End If
    End Sub
End Class
End Namespace
