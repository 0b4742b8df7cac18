' Builds and runs the column-header context menu of a ListView-derived control, which lets the
' user switch the header action between none, sorting and column grouping, and collapse or expand
' groups. cms_Opening runs as the strip is about to open. It records the header under the mouse
' and cancels the menu unless the control uses single-selectable column grouping with clickable
' headers outside List view. Otherwise it calls design_ContextMenu, which creates items on demand
' and sets their visibility and captions from HeaderClickAction, View and the group under the
' mouse. The strip's Tag carries the chosen header from opening to the click handlers, and
' bCollapseAllByMenu links Collapse All and Expand All across openings.
Option Compare Binary
Option Explicit On
Option Strict Off
Imports System.ComponentModel
Imports HisabSys.ZENVAREX.Menus

Namespace HisabSys.Controls

    Partial Public Class LstView
        Inherits ListView

#Region "Context-Menu"

        ''' <summary>
        ''' Idempotent: each item is created only while its field is Nothing and added only while
        ''' the strip doesn't contain it, so calling this on every opening reuses the same items and
        ''' only refreshes their state. The order of additions fixes the on-screen order:
        ''' column-action caption and separator, the three action items, group separator and
        ''' caption, Collapse and its separator, then Collapse All and Expand All.
        ''' </summary>
        Private Sub design_ContextMenu()

            If oGroupMenuSTRIP_t Is Nothing Then
                oGroupMenuSTRIP_t = getNewContextMenuStrip()
                With oGroupMenuSTRIP_t
                    .ShowImageMargin = True
                    .ShowCheckMargin = False
                End With
            End If

            If oGroupMenuSTRIP_t IsNot Nothing Then
                If mnuColumnActionCaption Is Nothing Then
                    mnuColumnActionCaption = New ToolStripMenuItem("Column Action")
                    With mnuColumnActionCaption
                        .Image = (My.Resources.Resources.Captions_Max)
                        .ForeColor = Color.SteelBlue
                        .BackColor = Color.LightSteelBlue
                        .Font = New Font(.Font, FontStyle.Bold)
                    End With
                End If

                If mnuColumnActionCaption IsNot Nothing Then
                    ' The separator is added under the same check as the caption, so it appears
                    ' once and directly after it.
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuColumnActionCaption) Then
                        With oGroupMenuSTRIP_t.Items
                            .Add(mnuColumnActionCaption)
                            .Add(mnuColumnActionSeparator1)
                        End With
                    End If
                End If

                ' The three action items start hidden and share mnuColumnAction_Click1, which
                ' tells them apart by reference rather than by caption.
                If mnuColumnActionNone Is Nothing Then _
                    mnuColumnActionNone = New ToolStripMenuItem("No action", Nothing, AddressOf mnuColumnAction_Click1) _
                    With {.Visible = False}

                If mnuColumnActionNone IsNot Nothing Then
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuColumnActionNone) Then
                        With oGroupMenuSTRIP_t.Items
                            .Add(mnuColumnActionNone)
                        End With
                    End If
                End If

                If mnuColumnActionSorting Is Nothing Then _
                    mnuColumnActionSorting = _
                    New ToolStripMenuItem(MNU_CAPTION3, Nothing, AddressOf mnuColumnAction_Click1) _
                    With {.Visible = False}

                If mnuColumnActionSorting IsNot Nothing Then
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuColumnActionSorting) Then
                        With oGroupMenuSTRIP_t.Items
                            .Add(mnuColumnActionSorting)
                        End With
                    End If
                End If

                If mnuColumnActionGrouping Is Nothing Then _
                     mnuColumnActionGrouping = _
                     New ToolStripMenuItem(MNU_CAPTION4, Nothing, AddressOf mnuColumnAction_Click1) _
                     With {.Visible = False, .Name = "mnuColumnActionGrouping"}

                If mnuColumnActionGrouping IsNot Nothing Then
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuColumnActionGrouping) Then
                        With oGroupMenuSTRIP_t.Items
                            .Add(mnuColumnActionGrouping)
                        End With
                    End If
                End If

                ' Only the two items that differ from the current action are made visible, and
                ' nothing is hidden here, so the active mode's item stays hidden from its creation
                ' or from the click that chose it. For example, with Sortable active, No action
                ' and Group are shown while Sort stays hidden.
                Select Case HeaderClickAction

                    Case eHeaderClickFunction.None
                        mnuColumnActionSorting.Visible = True
                        mnuColumnActionGrouping.Visible = True

                    Case eHeaderClickFunction.Sortable
                        mnuColumnActionNone.Visible = True
                        mnuColumnActionGrouping.Visible = True

                    Case eHeaderClickFunction.ColumnGrouping
                        mnuColumnActionNone.Visible = True
                        mnuColumnActionSorting.Visible = True

                End Select

                ' Outside Details view there are no headers to act on, so the whole column-action
                ' block and the first group separator are hidden. In Details view only the caption
                ' and separators are reshown here, and the action items keep the visibility set
                ' above.
                If View <> View.Details Then

                    mnuColumnActionCaption.Visible = False
                    mnuColumnActionSeparator1.Visible = False
                    mnuColumnActionNone.Visible = False
                    mnuColumnActionSorting.Visible = False
                    mnuColumnActionGrouping.Visible = False
                    mnuColumnGroupSeparator1.Visible = False

                Else

                    mnuColumnActionCaption.Visible = True
                    mnuColumnActionSeparator1.Visible = True
                    mnuColumnGroupSeparator1.Visible = True

                End If

                If mnuGroupCaption Is Nothing Then
                    mnuGroupCaption = New ToolStripMenuItem("Group") With {.Name = "mnuGroupCaption"}
                    With mnuGroupCaption
                        .Image = (My.Resources.Resources.Captions_Max)
                        .ForeColor = Color.SteelBlue
                        .BackColor = Color.LightSteelBlue
                        .Font = New Font(.Font, FontStyle.Bold)
                    End With
                End If

                If mnuGroupCaption IsNot Nothing Then
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuGroupCaption) Then
                        With oGroupMenuSTRIP_t.Items
                            ' The separator goes before the group caption so it divides the
                            ' column-action block from the group block.
                            .Add(mnuColumnGroupSeparator1)
                            .Add(mnuGroupCaption)
                        End With
                    End If
                End If


                ' Collapse, Collapse All and Expand All are created enabled only when grouping is
                ' the current header action. For Collapse All and Expand All that state is later
                ' replaced by bCollapseAllByMenu.
                If mnuCollapse Is Nothing Then mnuCollapse = _
                    New ToolStripMenuItem("Collapse", Nothing, AddressOf mnuCollapse_Click166) _
                    With {.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)}

                If mnuCollapse IsNot Nothing Then
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuCollapse) Then
                        With oGroupMenuSTRIP_t.Items
                            .Add(mnuCollapse)
                            .Add(mnuColumnGroupSeparator2)
                        End With
                    End If
                End If

                ' The single-group item follows bFeatureCollapse here, but it is hidden again
                ' below when no group target is found under the mouse.
                mnuCollapse.Visible = bFeatureCollapse

                If mnuCollapseAll Is Nothing Then mnuCollapseAll = _
                    New ToolStripMenuItem("Collapse All", Nothing, AddressOf mnuCollapseAll_Click166) _
                    With {.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)}

                If mnuExpandAll Is Nothing Then mnuExpandAll = _
                      New ToolStripMenuItem("Expand All", Nothing, AddressOf mnuExpandAll_Click166) _
                      With {.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)}

                If mnuCollapseAll IsNot Nothing Then
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuCollapseAll) Then
                        With oGroupMenuSTRIP_t.Items
                            .Add(mnuCollapseAll)
                        End With
                    End If
                End If

                If mnuExpandAll IsNot Nothing Then
                    If Not oGroupMenuSTRIP_t.Items.Contains(mnuExpandAll) Then
                        mnuExpandAll.Enabled = False
                        With oGroupMenuSTRIP_t.Items
                            .Add(mnuExpandAll)
                        End With
                    End If
                End If

                ' Must run after every group item exists, because groupMnuVisibilities uses them
                ' without Nothing checks.
                groupMnuVisibilities()

                ' Collapse All and Expand All exclude each other. After a menu Collapse All the
                ' flag is True and only Expand All is enabled. After Expand All it is False and
                ' only Collapse All is enabled.
                mnuCollapseAll.Enabled = Not bCollapseAllByMenu
                mnuExpandAll.Enabled = bCollapseAllByMenu


                ' Group lookup runs only when groups exist and are collapsible. It tries twice:
                ' first the group of the item directly under the mouse, then the group nearest the
                ' mouse, whose native state can override the first result. Afterwards
                ' mnuCollapse.Tag holds the target, and Nothing means none.
                If Groups.Count > 0 And GroupsCollapsible Then

                    Dim oGrp As ListViewItem

                    ' MousePosition is in screen coordinates, so it is converted before
                    ' hit-testing the client area.
                    Dim ptClient As Point = PointToClient(MousePosition)

                    oGrp = GetItemAt(ptClient.X, ptClient.Y)

                    If TypeOf oGrp Is ListViewItem Then

                        If oGrp.Group IsNot Nothing Then

                            mnuGroupCaption.Text = oGrp.Group.Header.Trim & " >>"

                            ' This branch stores the header text, while the nearest-group branch
                            ' below stores the ListViewGroup itself. mnuCollapse_Click166 hands
                            ' whichever is stored to TriggerGroupExpandCollapse.
                            mnuCollapse.Tag = oGrp.Group.Header

                            ' The group's Tag is compared with ListViewGroupState values.
                            ' Collapsed alone, or Collapsed combined with Collapsible, relabels
                            ' the item "Expand", and any other value relabels it "Collapse".
                            Select Case oGrp.Group.Tag

                                Case ListViewGroupState.Collapsed, ListViewGroupState.Collapsed Or ListViewGroupState.Collapsible

                                    mnuCollapse.Text = "Expand"

                                Case Else

                                    mnuCollapse.Text = "Collapse"

                            End Select

                        End If

                    Else

                        mnuCollapse.Tag = Nothing

                    End If

                    Dim oGrp1 As ListViewGroup

                    oGrp1 = GetNearestItemGroupAt(ptClient.X, ptClient.Y)

                    If TypeOf oGrp1 Is ListViewGroup Then

                        Dim bGroupCollapsed _
                                  As ListViewGroupState

                        bGroupCollapsed = ListViewGroupState.Normal

                        ' The state is queried by the group's position in Groups, and the Normal
                        ' assignment above is replaced at once. A zero result disables Collapse
                        ' instead of retargeting it.
                        bGroupCollapsed = GetGroupState(Groups.IndexOf(oGrp1))

                        If bGroupCollapsed <> 0 Then

                            mnuGroupCaption.Text = oGrp1.Header.Trim & " >>"

                            mnuCollapse.Tag = oGrp1

                            Select Case bGroupCollapsed

                                Case ListViewGroupState.Collapsed, ListViewGroupState.Collapsed Or ListViewGroupState.Collapsible

                                    mnuCollapse.Text = "Expand"

                                Case Else

                                    mnuCollapse.Text = "Collapse"

                            End Select

                        Else

                            mnuCollapse.Enabled = False

                        End If

                    End If

                    ' When neither lookup produced a target, the single-group item is hidden and
                    ' the caption falls back to "Groups".
                    If mnuCollapse.Tag Is Nothing Then

                        mnuCollapse.Visible = False

                        mnuGroupCaption.Text = "Groups"

                    End If


                End If

            End If

        End Sub

        ''' <summary>
        ''' Returns the header captured by cms_Opening at the most recent opening; it is not
        ''' refreshed between openings.
        ''' </summary>
        ReadOnly Property ColumnHeaderUnderMouse _
            As ColumnHeader
            Get
                Return ColumnHeaderUnderMouse_v
            End Get
        End Property

        ''' <summary>
        ''' The header under the mouse is stored before the checks, so ColumnHeaderUnderMouse
        ''' changes even when the menu is cancelled. Each failing condition cancels the opening on
        ''' its own, and only when all pass is the menu rebuilt and shown.
        ''' </summary>
        Public Sub cms_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)

            Dim ColumnHeader As ColumnHeader = Nothing

            ColumnHeader = GetHeaderUnderMouse()

            ColumnHeaderUnderMouse_v = ColumnHeader

            If GroupType <> eLvGroupType.SingleSelectableColumnGrouping Then

                e.Cancel = True

            ElseIf HeaderStyle <> ColumnHeaderStyle.Clickable Then

                e.Cancel = True

            ElseIf View = Windows.Forms.View.List Then

                e.Cancel = True

            Else

                design_ContextMenu()

                If ColumnHeader IsNot Nothing Then

                    ' The header is put on the strip's Tag so mnuColumnAction_Click1 knows which
                    ' column the menu opened over. Tag is only written when a header is found.
                    oGroupMenuSTRIP_t.Tag = ColumnHeader

                    mnuColumnActionSorting.Text = (MNU_CAPTION3 & " - ") + (ColumnHeader.Text)

                    mnuColumnActionGrouping.Text = (MNU_CAPTION4 & " - ") + (ColumnHeader.Text)

                    ' The column's index, as a string, is tested with InList against
                    ' GroupExcludeColumns, and a match disables grouping for that column. With an
                    ' empty list, Enabled is not touched.
                    If Not ModuleSystem.IsEmpty(GroupExcludeColumns) Then

                        mnuColumnActionGrouping.Enabled = (Not oLIB.VFP.InList(Columns.IndexOf(ColumnHeader).ToString, GroupExcludeColumns))

                    End If


                    ' mnuColumnHeader is not created in this code, so its caption is set only when
                    ' it exists.
                    If mnuColumnHeader IsNot Nothing Then mnuColumnHeader.Text = ColumnHeader.Text

                End If

                e.Cancel = False

            End If

        End Sub

#Region "Menu"

        ''' <summary>
        ''' Group items and both group separators are shown only while grouping is the header action
        ''' and the control's groups are collapsible.
        ''' </summary>
        Private Sub groupMnuVisibilities()
            Dim bFlag _
                     As Boolean

            bFlag = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping And GroupsCollapsible)

            mnuGroupCaption.Visible = bFlag
            mnuColumnGroupSeparator1.Visible = bFlag
            mnuColumnGroupSeparator2.Visible = bFlag
            mnuCollapseAll.Visible = bFlag
            mnuExpandAll.Visible = bFlag
        End Sub

        ''' <summary>
        ''' The three items are first all made visible, and then the chosen one is hidden, so
        ''' afterwards the menu offers the other two. The target column comes from the strip's Tag.
        ''' Without a usable Tag it falls back to column 0 when columns exist, or to -1 when there
        ''' are none.
        ''' </summary>
        Private Sub mnuColumnAction_Click1(ByVal sender As Object, ByVal e As System.EventArgs)

            Dim miClicked As ToolStripMenuItem

            miClicked = CType(sender, ToolStripMenuItem)

            Dim s As String

            s = miClicked.Text.ToString.Trim

            mnuColumnActionNone.Visible = True
            mnuColumnActionSorting.Visible = True
            mnuColumnActionGrouping.Visible = True
            ' These states are computed from HeaderClickAction before it changes below. The
            ' closing groupMnuVisibilities call recomputes group visibility from the new value.
            mnuGroupCaption.Visible = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            mnuCollapse.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            mnuExpandAll.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)

            Dim columnIndexUnderMouse As Integer
            columnIndexUnderMouse = -1

            If Columns.Count > 0 Then columnIndexUnderMouse = 0

            Dim ColumnHeader As ColumnHeader = Nothing

            If TypeOf oGroupMenuSTRIP_t.Tag Is ColumnHeader Then
                ColumnHeader = CType(oGroupMenuSTRIP_t.Tag, ColumnHeader)
                columnIndexUnderMouse = Columns.IndexOf(ColumnHeader)
            End If

            If miClicked Is mnuColumnActionNone Then

                HeaderClickAction = eHeaderClickFunction.None
                mnuColumnActionNone.Visible = False

                ' Choosing no action removes all groups and sorting, and clears the sort icon of
                ' the last sorted column when indicators are shown. CurrentColumnIndexSorted
                ' itself is kept.
                Groups.Clear()

                Sorting = SortOrder.None

                If CurrentColumnIndexSorted <> -1 Then
                    If ShowSortIndicators Then Me.SetSortIcon(CurrentColumnIndexSorted, Windows.Forms.SortOrder.None)
                End If

            ElseIf miClicked Is mnuColumnActionSorting Then

                HeaderClickAction = eHeaderClickFunction.Sortable
                mnuColumnActionSorting.Visible = False

                ' Groups are cleared first. The column is then recorded as both the sorted and the
                ' selected column before an ascending Sort, so the icon drawn afterwards matches
                ' Me.Sorting. With index -1, only the mode switch happens.
                Groups.Clear()
                If columnIndexUnderMouse <> -1 Then
                    CurrentColumnIndexSorted = columnIndexUnderMouse
                    SelectedColumn = Columns.Item(CurrentColumnIndexSorted)
                    Sorting = SortOrder.Ascending
                    Sort()
                    If ShowSortIndicators Then Me.SetSortIcon(columnIndexUnderMouse, Me.Sorting)
                End If

            ElseIf miClicked Is mnuColumnActionGrouping Then

                ' An empty exclude list skips the check. A listed column leaves the handler before
                ' HeaderClickAction changes, so all three action items remain visible.
                If ModuleSystem.IsEmpty(GroupExcludeColumns) Then
                ElseIf oLIB.VFP.InList(columnIndexUnderMouse.ToString, GroupExcludeColumns) Then
                    Debug.WriteLine(String.Format("#2625 mnuColumnAction_Click1, listed in exclude col {0}", columnIndexUnderMouse))
                    Exit Sub
                End If

                HeaderClickAction = eHeaderClickFunction.ColumnGrouping
                mnuColumnActionGrouping.Visible = False
                ' Grouping sets ascending order and records the column as both the group column
                ' and the sorted column. It then calls GroupByBase, passing bCollapseAllByMenu so
                ' the grouping receives the last Collapse All or Expand All choice.
                If columnIndexUnderMouse <> -1 Then
                    Me.Sorting = SortOrder.Ascending
                    _GroupColumnIndex = columnIndexUnderMouse
                    CurrentColumnIndexSorted = _GroupColumnIndex
                    GroupByBase(columnIndexUnderMouse, SortOrder.Ascending, bCollapseAllByMenu)
                End If

            End If

            groupMnuVisibilities()

        End Sub

        ''' <summary>
        ''' The result starts at -1 and stays -1 when no header action is set or Columns is Nothing.
        ''' Otherwise the Between check of -1 against 0 to Count - 1 decides whether 0 or -1 is
        ''' returned.
        ''' </summary>
        Protected Function GetLowestColumnIndex() As Integer

            Dim ColumnHeaderUnderMouse_p As Integer = -1

            If HeaderClickAction = eHeaderClickFunction.None Then
                Return ColumnHeaderUnderMouse_p
            ElseIf Columns Is Nothing Then
                Return ColumnHeaderUnderMouse_p
            ElseIf Not Between(ColumnHeaderUnderMouse_p, 0, Columns.Count - 1) Then
                ColumnHeaderUnderMouse_p = 0
                Return ColumnHeaderUnderMouse_p
            Else
                Return ColumnHeaderUnderMouse_p
            End If

        End Function

        ''' <summary>
        ''' Acts on the target that design_ContextMenu left in mnuCollapse.Tag.
        ''' TriggerGroupExpandCollapse is tried first, and a True result ends the handler. Otherwise
        ''' the target's Tag is read late-bound as a group state. The collapsed case calls
        ''' setGroupState with GetGroupStateExpression(True) and relabels the item "Collapse". Any
        ''' other state uses False and relabels it "Expand". A target whose Tag is Nothing disables
        ''' the item.
        ''' </summary>
        Private Sub mnuCollapse_Click166(ByVal sender As Object, ByVal e As System.EventArgs)

            Dim miClicked As ToolStripMenuItem

            miClicked = CType(sender, ToolStripMenuItem)

            Dim s As String

            s = miClicked.Text.ToString.Trim

            mnuGroupCaption.Visible = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            mnuCollapse.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            mnuCollapseAll.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            mnuExpandAll.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)

            Dim oGrp As Object
            oGrp = miClicked.Tag

            If oGrp Is Nothing Then
                Exit Sub
            Else

                If TriggerGroupExpandCollapse(miClicked.Tag) Then Exit Sub

                If oGrp.Tag IsNot Nothing Then

                    Select Case oGrp.Tag

                        Case ListViewGroupState.Collapsed, ListViewGroupState.Collapsed Or ListViewGroupState.Collapsible

                            LstViewCollapsibleGroup.setGroupState(oGrp, _
                                                         GetGroupStateExpression(True))

                            miClicked.Text = "Collapse"

                        Case Else

                            LstViewCollapsibleGroup.setGroupState(oGrp, _
                                                         GetGroupStateExpression(False))

                            miClicked.Text = "Expand"

                    End Select
                Else
                    mnuCollapse.Enabled = False
                End If

            End If


        End Sub

        ''' <summary>
        ''' CollapseAll is wrapped in BeginUpdate and EndUpdate so the list repaints once. The
        ''' Finally block runs even if CollapseAll throws. In that case bDone stays False, so
        ''' Collapse All stays enabled and bCollapseAllByMenu is cleared. On success the item
        ''' disables itself and sets the flag, and design_ContextMenu reads that flag to enable
        ''' Expand All at the next opening.
        ''' </summary>
        Private Sub mnuCollapseAll_Click166(ByVal sender As Object, ByVal e As System.EventArgs)

            Dim miClicked As ToolStripMenuItem
            miClicked = CType(sender, ToolStripMenuItem)

            Dim s As String
            s = miClicked.Text.ToString.Trim

            mnuGroupCaption.Visible = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            mnuExpandAll.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)

            Dim bDone As Boolean = False

            Try

                BeginUpdate()

                Me.CollapseAll()


                bDone = True

            Finally

                EndUpdate()

                mnuCollapseAll.Enabled = Not bDone

                bCollapseAllByMenu = bDone

            End Try

        End Sub

        Private Sub mnuExpandAll_Click166(ByVal sender As Object, ByVal e As System.EventArgs)

            Dim miClicked As ToolStripMenuItem
            miClicked = CType(sender, ToolStripMenuItem)

            Dim s As String
            s = miClicked.Text.ToString.Trim

            mnuGroupCaption.Visible = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            mnuCollapseAll.Enabled = (HeaderClickAction = eHeaderClickFunction.ColumnGrouping)
            ' The flag is cleared before expanding, so it is False even if ExpandAll throws. The
            ' Finally block disables Expand All only after a successful expand.
            bCollapseAllByMenu = False

            Dim bDone As Boolean = False

            Try

                BeginUpdate()

                Me.ExpandAll()

                bDone = True

            Finally

                EndUpdate()

                mnuExpandAll.Enabled = Not bDone

            End Try

        End Sub

#End Region

#End Region

        ''' <summary>
        ''' Hidden from the property grid and from designer serialization. The sorting branch of
        ''' mnuColumnAction_Click1 assigns it.
        ''' </summary>
        <Browsable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property SelectedColumn As ColumnHeader
            Get
                Return selectedColumn_v
            End Get
            Set(value As ColumnHeader)
                selectedColumn_v = value
            End Set
        End Property

        ''' <summary>
        ''' Without DrawStyleCustom, drawing is left to the base class and default rendering. With
        ''' it, TextRenderer draws the text using the column's alignment. The highlighted color is
        ''' used only for a selected row while the control has focus, and the color goes through
        ''' ToGrayScale when the control is disabled. Grid lines are then drawn when enabled.
        ''' bRendered is never assigned, so the result is False.
        ''' </summary>
        Friend Function RenderSubItem_2019(ByVal e As DrawListViewSubItemEventArgs, ByVal g As Graphics, ByVal cellBounds As Rectangle, ByVal rowObject As Object) As Boolean

            Dim bRendered As Boolean

            If Not DrawStyleCustom Then

                MyBase.OnDrawSubItem(e)

                e.DrawDefault = True

                If e.ItemState = ListViewItemStates.Focused Then e.DrawFocusRectangle(e.SubItem.Bounds)

            Else

                e.DrawDefault = False

                g.SmoothingMode = SmoothingMode
                g.TextRenderingHint = TextRenderingHint

                Dim textColor As Color

                If SelectedIndices.Contains(e.ItemIndex) And Me.Focused Then
                    textColor = HighlightedForeColor
                Else
                    textColor = e.SubItem.ForeColor
                End If

                Dim textFlags As Windows.Forms.TextFormatFlags = Windows.Forms.TextFormatFlags.EndEllipsis Or _
                                                              Windows.Forms.TextFormatFlags.NoPrefix Or _
                                                              Windows.Forms.TextFormatFlags.VerticalCenter Or _
                                                              Windows.Forms.TextFormatFlags.PreserveGraphicsTranslateTransform

                Dim alignFlags As Windows.Forms.TextFormatFlags

                ' Left and any other alignment map to Default, which TextRenderer draws
                ' left-aligned.
                Select Case Columns(e.ColumnIndex).TextAlign
                    Case HorizontalAlignment.Right
                        alignFlags = Windows.Forms.TextFormatFlags.Right
                    Case HorizontalAlignment.Center
                        alignFlags = Windows.Forms.TextFormatFlags.HorizontalCenter
                    Case Else
                        alignFlags = Windows.Forms.TextFormatFlags.Default
                End Select

                ' SingleLine with WordEllipsis cuts text that doesn't fit at a word boundary and
                ' adds an ellipsis. Default adds no bits to the combination.
                textFlags = alignFlags Or _
                            Windows.Forms.TextFormatFlags.SingleLine Or _
                            Windows.Forms.TextFormatFlags.NoPrefix Or _
                            Windows.Forms.TextFormatFlags.Default Or _
                            Windows.Forms.TextFormatFlags.VerticalCenter Or _
                            Windows.Forms.TextFormatFlags.WordEllipsis

                Dim textRect As Rectangle = e.Bounds

                ' In the first column the text area starts after the item bitmap and the state
                ' icon, and its width shrinks by both. For example, bounds X=100 and width 80 with
                ' a 16-pixel bitmap and a 16-pixel state icon give X=132 and width 48.
                Dim iconOffset As Integer = If(e.ColumnIndex = 0, MyBmpsRects.BmpRectangle().Width + MyBmpsRects.StateIconRectangle().Width, 0)
                textRect = New Rectangle(e.Bounds.X + iconOffset, _
                                         e.Bounds.Y, _
                                         e.Bounds.Width - iconOffset, _
                                         e.Bounds.Height)

                If Not Me.Enabled Then textColor = ToGrayScale(textColor)

                TextRenderer.DrawText(g, e.SubItem.Text, e.SubItem.Font, textRect, textColor, textFlags)

                ' Lines are drawn per cell along textRect, so in the first column they start after
                ' the icons (X=132 rather than 100 in the example above). Top and left edges are
                ' drawn for every cell. The bottom edge is drawn only for the last item overall or
                ' the last item of its group, and the right edge only in the last column, one
                ' pixel inside the cell.
                If GridLines Then

                    Using gridPen As New Pen(GridLinesColor)

                        Dim bHorizontal As Boolean = GridLinesType = eGridTypeLv.Both Or GridLinesType = eGridTypeLv.Horizontal
                        Dim bVertical As Boolean = GridLinesType = eGridTypeLv.Both Or GridLinesType = eGridTypeLv.Vertical

                        If bHorizontal Then g.DrawLine(gridPen, New Point(textRect.X, textRect.Y), New Point(textRect.X + textRect.Width, textRect.Y))

                        If bVertical Then g.DrawLine(gridPen, New Point(textRect.X, textRect.Y), New Point(textRect.X, textRect.Y + textRect.Height))

                        If bHorizontal Then
                            If e.ItemIndex = Items.Count - 1 Then
                                g.DrawLine(gridPen, New Point(textRect.X, textRect.Y + textRect.Height), New Point(textRect.X + textRect.Width, textRect.Y + textRect.Height))
                            Else
                                If e.Item.Group IsNot Nothing Then
                                    If e.Item.Group.Items.IndexOf(e.Item) = e.Item.Group.Items.Count - 1 Then
                                        g.DrawLine(gridPen, New Point(textRect.X, textRect.Y + textRect.Height), New Point(textRect.X + textRect.Width, textRect.Y + textRect.Height))
                                    End If
                                End If
                            End If
                        End If

                        If bVertical Then
                            If e.ColumnIndex = Columns.Count - 1 Then
                                g.DrawLine(gridPen, New Point(textRect.X + textRect.Width - 1, textRect.Y), New Point(textRect.X + textRect.Width - 1, textRect.Y + textRect.Height))
                            End If
                        End If

                    End Using

                End If

            End If

            ' The equality test matches only when Focused is the sole state flag, so a focused
            ' item that is also Selected gets no rectangle here.
            If e.ItemState = ListViewItemStates.Focused Then e.DrawFocusRectangle(e.SubItem.Bounds)

            Return bRendered

        End Function

    End Class


End Namespace
