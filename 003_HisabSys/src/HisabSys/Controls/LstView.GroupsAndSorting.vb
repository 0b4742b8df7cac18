' Extends a ListView with collapsible groups, per-group item counters, and sorting or grouping
' driven by header clicks. Group state is read back from each group's Tag and written through
' LstViewCollapsibleGroup, with the target state picked by GroupsCollapsible, while counters go to
' the header or footer according to GroupCountDisplay. The column-based Sort overloads all funnel
' into Sort(ColumnHeader, SortOrder), whose DoSort raises BeforeSorting, builds groups unless a
' handler took over, updates the sort icon and raises AfterSorting. OnColumnClick either re-sorts
' plain items, regroups by a new column through GroupByBase, or re-sorts the current grouping.
' Sorting, CurrentColumnIndexSorted, clickColumn and _GroupColumnIndex are shared between these
' paths and decide whether a click toggles the order or restarts at Ascending, and
' OnColumnClickFirst seeds them for the first grouping.
Imports System.ComponentModel

Namespace HisabSys.Controls
    Partial Public Class LstView
        Inherits ListView
        ''' <summary>
        ''' Raised when a header click picks a grouping column different from _GroupColumnIndex, and
        ''' by OnColumnClickFirst, in each case before the groups are rebuilt.
        ''' </summary>
        Public Event GroupColumnIndexChanged As ColumnClickEventHandler
        Protected Overridable Sub OnGroupColumnIndexChanged(ByVal e As ColumnClickEventArgs)
            RaiseEvent GroupColumnIndexChanged(Me, e)
        End Sub

#Region "Collapsing Groups"

        ''' <summary>
        ''' Reads the state stored in the group's Tag; a missing Groups collection, an index that
        ''' ModuleSystem.Between rejects for 0 to Count-1, or a group without a Tag all yield
        ''' Normal.
        ''' </summary>
        Public Function GetGroupState(ByVal index As Integer) As ListViewGroupState
            Dim state As ListViewGroupState = ListViewGroupState.Normal
            If Groups IsNot Nothing Then
                If ModuleSystem.Between(index, 0, Groups.Count - 1) Then
                    Dim grp As ListViewGroup = Groups(index)
                    If grp IsNot Nothing Then
                        If grp.Tag IsNot Nothing Then state = CType(grp.Tag, ListViewGroupState)
                    End If
                End If
            End If
            Return state
        End Function

        ''' <summary>
        ''' Groups not in this control, and Nothing, report Normal; members are resolved to their
        ''' index and read through the index overload.
        ''' </summary>
        Public Function GetGroupState(ByVal group As ListViewGroup) As ListViewGroupState
            If group IsNot Nothing And Groups IsNot Nothing Then
                If Groups.Contains(group) Then Return GetGroupState(Groups.IndexOf(group))
            End If
            Return ListViewGroupState.Normal
        End Function

        ''' <summary>
        ''' Applies one state to every group without refreshing the item counters, unlike the
        ''' SetGroupState path.
        ''' </summary>
        Private Sub SetGroupsState(ByVal state As ListViewGroupState)
            For Each grp As ListViewGroup In Groups
                LstViewCollapsibleGroup.setGroupState(grp, state)
            Next
        End Sub

        ''' <summary>
        ''' Sets the state and then re-applies the counter text, because GroupCountDisplay decides
        ''' whether that text goes to the header or the footer.
        ''' </summary>
        Private Sub SetGroupState(ByVal group As ListViewGroup, ByVal state As ListViewGroupState, ByVal grpCountDisplayTyp As eListViewGroupCount)
            LstViewCollapsibleGroup.setGroupState(group, state)
            AppyGroupCountDisplay(group)
        End Sub

        Private Sub SetGroupState(ByVal lvg As ListViewGroup, ByVal state As ListViewGroupState)
            SetGroupState(lvg, state, GroupCountDisplay)
        End Sub

        ''' <summary>
        ''' Indexes past the last group are ignored rather than raising an error.
        ''' </summary>
        Public Sub SetGroupState(ByVal grpIndex As Integer, ByVal state As ListViewGroupState)
            If Not (Groups.Count - 1 < grpIndex) Then
                Dim grp As ListViewGroup = Groups(grpIndex)
                SetGroupState(grp, state)
            End If
        End Sub

        ''' <summary>
        ''' Pluralises only for more than one item: 3 items give " [ 3 items]", while 1 or 0 give "
        ''' [ 1 item]" and " [ 0 item]".
        ''' </summary>
        Private Function GetGroupCountString(ByVal group As ListViewGroup) As String
            If group IsNot Nothing Then
                Return String.Format(" [ {0} item{1}]", group.Items.Count, IIf(group.Items.Count > 1, "s", ""))
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Nothing is drawn at design time, and a display mode of 0 turns counters off; Header
        ''' writes the count into the group header, and any other non-zero mode writes it to the
        ''' footer.
        ''' </summary>
        Private Sub AppyGroupCountDisplay(ByVal group As ListViewGroup, ByVal countDisplayAt As eListViewGroupCount)
            If Me.DesignMode Then Return
            If countDisplayAt <> 0 Then
                Dim countText As String = GetGroupCountString(group)
                If countDisplayAt = eListViewGroupCount.Header Then
                    LstViewCollapsibleGroup.setGroupHeader(group, countText, True)
                Else
                    LstViewCollapsibleGroup.setGroupFooter(group, countText)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same as the overload above, but the target comes from the GroupCountDisplay property.
        ''' </summary>
        Private Sub AppyGroupCountDisplay(ByVal group As ListViewGroup)
            If Me.DesignMode Then Return
            If GroupCountDisplay <> 0 Then
                Dim countText As String = GetGroupCountString(group)
                If GroupCountDisplay = eListViewGroupCount.Header Then
                    LstViewCollapsibleGroup.setGroupHeader(group, countText, True)
                Else
                    LstViewCollapsibleGroup.setGroupFooter(group, countText)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Refreshes the counters of all groups; MakeGroupDynamic calls it only after items have
        ''' been inserted, so the counts are current.
        ''' </summary>
        Friend Sub ShowGroupsCounter()
            If Me.DesignMode Then Return
            If GroupCountDisplay <> 0 Then
                For Each grp As ListViewGroup In Groups
                    AppyGroupCountDisplay(grp)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Maps expand or collapse to a concrete state: with GroupsCollapsible, collapsing gives
        ''' Collapsed Or Collapsible and expanding gives Collapsible alone, so the toggle stays
        ''' available; without it the result is Collapsed or Normal.
        ''' </summary>
        Private Function GetGroupStateExpression(ByVal bExpand As Boolean) As ListViewGroupState
            Dim state As ListViewGroupState
            If GroupsCollapsible Then
                state = ListViewGroupState.Collapsed Or ListViewGroupState.Collapsible
                If bExpand Then state = ListViewGroupState.Collapsible
            Else
                state = ListViewGroupState.Collapsed
                If bExpand Then state = ListViewGroupState.Normal
            End If
            Return state
        End Function

        ''' <summary>
        ''' Goes through SetGroupsState, so existing counter text is left as it is.
        ''' </summary>
        Public Sub CollapseAll()
            SetGroupsState(GetGroupStateExpression(False))
        End Sub

        ''' <summary>
        ''' Compares by reference, so only that exact group instance keeps its state while all
        ''' others collapse and get their counters refreshed.
        ''' </summary>
        Friend Sub CollapseAllExceptIt(ByVal exceptGroup As ListViewGroup)
            For Each grp As ListViewGroup In Groups
                If grp Is exceptGroup Then
                Else
                    SetGroupState(grp, GetGroupStateExpression(False), GroupCountDisplay)
                End If
            Next
        End Sub

        ''' <summary>
        ''' A group that does not belong to this control is ignored.
        ''' </summary>
        Friend Sub CollapseGroup(ByVal group As ListViewGroup)
            If Groups.Count > 0 Then
                If Groups.Contains(group) Then SetGroupState(group, GetGroupStateExpression(False))
            End If
        End Sub

        ''' <summary>
        ''' Indexes that ModuleSystem.Between rejects for 0 to Count-1 are ignored.
        ''' </summary>
        Friend Sub CollapseGroup(ByVal index As Integer)
            If Groups IsNot Nothing Then
                If ModuleSystem.Between(index, 0, Groups.Count - 1) Then
                    Dim grp As ListViewGroup = Groups(index)
                    CollapseGroup(grp)
                End If
            End If
        End Sub

        ''' <summary>
        ''' When counters are shown, each group is expanded through SetGroupState so its counter is
        ''' re-applied; otherwise the cheaper bulk path is used.
        ''' </summary>
        Public Sub ExpandAll()
            If GroupCountDisplay <> 0 Then
                For Each grp As ListViewGroup In Groups
                    SetGroupState(grp, GetGroupStateExpression(True), GroupCountDisplay)
                Next
            Else
                SetGroupsState(GetGroupStateExpression(True))
            End If
        End Sub

        ''' <summary>
        ''' Mirror of CollapseAllExceptIt: every group except the given instance is expanded, with
        ''' counters refreshed.
        ''' </summary>
        Friend Sub ExpandAllExceptIt(ByVal exceptGroup As ListViewGroup)
            For Each grp As ListViewGroup In Groups
                If grp Is exceptGroup Then
                Else
                    SetGroupState(grp, GetGroupStateExpression(True), GroupCountDisplay)
                End If
            Next
        End Sub

        ''' <summary>
        ''' A group that does not belong to this control is ignored.
        ''' </summary>
        Friend Sub ExpandGroup(ByVal group As ListViewGroup)
            If Groups.Count > 0 Then
                If Groups.Contains(group) Then SetGroupState(group, GetGroupStateExpression(True))
            End If
        End Sub

        ''' <summary>
        ''' Indexes that ModuleSystem.Between rejects for 0 to Count-1 are ignored.
        ''' </summary>
        Friend Sub ExpandGroup(ByVal index As Integer)
            If Groups IsNot Nothing Then
                If ModuleSystem.Between(index, 0, Groups.Count - 1) Then
                    Dim grp As ListViewGroup = Groups(index)
                    ExpandGroup(grp)
                End If
            End If
        End Sub

#End Region

        <DefaultValue(GetType(eHeaderClickFunction), "None")>
        Public Property HeaderClickAction() As eHeaderClickFunction
            Get
                Return HeaderClickFunction_v
            End Get
            Set(ByVal value As eHeaderClickFunction)
                ' Only a change to None resets things: groups are cleared, Sorting becomes None,
                ' and the sort icon on the last sorted column is removed when one is recorded
                ' (index not -1) and indicators are shown. Other changes just store the value.
                If HeaderClickFunction_v <> value And value = eHeaderClickFunction.None Then
                    Groups.Clear()
                    Sorting = SortOrder.None
                    If CurrentColumnIndexSorted <> -1 Then
                        If ShowSortIndicators Then Me.SetSortIcon(CurrentColumnIndexSorted, SortOrder.None)
                    End If
                End If
                HeaderClickFunction_v = value
            End Set
        End Property

        ''' <summary>
        ''' True only for the ColumnGrouping header-click mode.
        ''' </summary>
        Public ReadOnly Property GroupColumnIsActive() As Boolean
            Get
                Return HeaderClickAction = eHeaderClickFunction.ColumnGrouping
            End Get
        End Property

        ''' <summary>
        ''' Stored as given; the setter applies no side effects.
        ''' </summary>
        <DefaultValue(GetType(eGroupColumnByType), "Hashtable")>
        Public Property GroupColumnByType() As eGroupColumnByType
            Get
                Return GroupColumnByType_v
            End Get
            Set(ByVal value As eGroupColumnByType)
                GroupColumnByType_v = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only here; OnColumnClick only runs its column-grouping path when this equals
        ''' SingleSelectableColumnGrouping.
        ''' </summary>
        <Description("Current group type.")>
        Public ReadOnly Property GroupType() As eLvGroupType
            Get
                Return GroupType_v
            End Get
        End Property

        <Description("0 or More (column-index), apply SelectableColumnGrouping just after created items using DataSource.-1, Means, Ignore grouping."),
        DefaultValue(0)>
        Public Property InitialColumnOfGroup() As Integer
            Get
                Return InitialColumnOfGroup_v
            End Get
            Set(ByVal value As Integer)
                InitialColumnOfGroup_v = value
            End Set
        End Property

        ''' <summary>
        ''' Sort the column with the indicated header and the indicated order.
        ''' </summary>
        ''' <param name="columnToSort"></param>
        ''' <param name="order"></param>
        Public Overloads Sub Sort(ByVal columnToSort As ColumnHeader, ByVal order As SortOrder)
            ' Calls from a worker thread are marshalled to the control's thread with Invoke, so
            ' DoSort always touches the ListView on the UI thread.
            If Me.InvokeRequired = True Then
                Me.Invoke(Sub() Me.DoSort(columnToSort, order))
            Else
                Me.DoSort(columnToSort, order)
            End If
        End Sub

        Private Sub DoSort(ByVal columnToSort As ColumnHeader, ByVal order As SortOrder)
            ' Ignore empty ListViews.
            If Me.Items.Count = 0 OrElse
                Me.Columns.Count = 0 Then Return

            ' Use the specified column and sort order.
            ' If they're null, let's use some defaults.
            ' A missing column falls back to column 0.
            columnToSort = If(columnToSort Is Nothing, Me.GetColumn(0), columnToSort)
            ' Outside grouped mode an order of None reaches BuildBeforeSortingEventArgs unchanged,
            ' and that method applies the same fallback itself.
            If Me.ShowGroups Then
                ' The order default is filled in only when groups are shown. An order of None
                ' falls back to the current Sorting, and then to Ascending.
                If order = SortOrder.None Then
                    order = Me.Sorting
                    If order = SortOrder.None Then order = SortOrder.Ascending
                End If
            End If

            ' Throw the Before Sorting event.
            Dim args As LstView.BeforeSortingEventArgs = Me.BuildBeforeSortingEventArgs(columnToSort, order)
            ' Handlers may change the column, order or grouping column in args, so everything
            ' after this reads args rather than the parameters.
            Me.OnBeforeSorting(args)

            ' A cancelled sort leaves indicators, CurrentColumnIndexSorted and Sorting untouched,
            ' and AfterSorting is not raised.
            If args.Canceled Then Return

            ' Build the groups only if the event was not handled.
            If Not args.Handled Then
                ' A handled sort skips only the group building; the indicator update, the recorded
                ' column and order, and AfterSorting still follow.
                If args.ColumnToSort IsNot Nothing AndAlso
                    args.SortOrder <> SortOrder.None Then

                    If Me.ShowGroups Then Me.BuildGroups(args.ColumnToGroupBy, args.GroupByOrder, args.ColumnToSort, args.SortOrder)
                End If
            End If
            If Me.ShowSortIndicators Then Me.ShowSortIndicator(args.ColumnToSort, args.SortOrder)
            Me.CurrentColumnIndexSorted = args.ColumnToSort.Index
            Me.Sorting = args.SortOrder
            Me.OnAfterSorting(New AfterSortingEventArgs(args))
        End Sub

        ''' <summary>
        ''' In Sortable mode the base ListView sort runs with whatever ListViewItemSorter is set; in
        ''' ColumnGrouping mode the last sorted column is sorted again, or column 0 when none is
        ''' recorded (-1), using the current Sorting. Other modes do nothing.
        ''' </summary>
        Public Overloads Sub Sort()
            If HeaderClickAction = eHeaderClickFunction.Sortable Then
                MyBase.Sort()
            ElseIf HeaderClickAction = eHeaderClickFunction.ColumnGrouping Then
                Me.Sort(Me.Columns(IIf(CurrentColumnIndexSorted > -1, CurrentColumnIndexSorted, 0)), Sorting)
            End If
        End Sub
        ''' <summary>
        ''' Resolves the header by name through GetColumn and keeps the current Sorting.
        ''' </summary>
        Public Overloads Sub Sort(columnToSortName As String)
            Me.Sort(Me.GetColumn(columnToSortName), Me.Sorting)
        End Sub
        ''' <summary>
        ''' Out-of-range indexes are ignored; for example, with 3 columns only 0 to 2 trigger a
        ''' sort.
        ''' </summary>
        Public Overloads Sub Sort(ByVal columnToSortIndex As Integer)
            If columnToSortIndex >= 0 AndAlso
                columnToSortIndex < Me.Columns.Count Then
                Me.Sort(Me.GetColumn(columnToSortIndex), Me.Sorting)
            End If
        End Sub

        ''' <summary>
        ''' Keeps the current Sorting, so repeated calls re-sort the same way instead of toggling.
        ''' </summary>
        Public Overloads Sub Sort(ByVal columnToSort As ColumnHeader)
            If Me.InvokeRequired = True Then
                Me.Invoke(New MethodInvoker(Sub() Me.Sort(columnToSort, Me.Sorting)))
            Else
                Me.Sort(columnToSort, Me.Sorting)
            End If
        End Sub


        '========================================================================
        '==============  SORTING AND GROUPING IMPLEMENTATION ====================
        '========================================================================


        ''' <summary>
        ''' Show which column is used for sorting.
        ''' </summary>
        ''' <param name="columnToSort"></param>
        ''' <param name="sortOrder"></param>
        Protected Overridable Sub ShowSortIndicator(ByVal columnToSort As ColumnHeader, ByVal sortOrder As SortOrder)
            ' Find an existing sort indicator column.
            Dim col As Integer = -1
            ' Builds the indicator images only when the column image list is missing or lacks the
            ' up-arrow key, so repeated sorts reuse the existing images.
            If Me.SmallImageList_cols Is Nothing OrElse
                Not Me.SmallImageList_cols.Images.ContainsKey(Me.SORT_INDICATOR_UP_KEY) Then
                Me.MakeSortIndicatorImages_forCulumns()
            End If

            ' Set an appropriate sort indicator.
            If Me.SmallImageList_cols IsNot Nothing Then
                Dim key As String =
                    If(sortOrder = System.Windows.Forms.SortOrder.Ascending,
                        Me.SORT_INDICATOR_UP_KEY, Me.SORT_INDICATOR_DOWN_KEY)
                col = Me.SmallImageList_cols.Images.IndexOfKey(key)
            End If
            ' The header icon itself is set through SetSortIcon from the column index and order;
            ' Invalidate then repaints the control.
            Me.SetSortIcon(columnToSort.Index, sortOrder)

            Me.Invalidate()
        End Sub
        ''' <summary>
        ''' Overridable hook that by default builds the column indicator images.
        ''' </summary>
        Protected Overridable Sub MakeSortIndicatorImages()
            MakeSortIndicatorImages_forCulumns()
        End Sub
        ''' <summary>
        ''' Make the triangle bitmaps.
        ''' </summary>
        Private Function MakeTriangleBitmap(ByVal sz As Size,
            ByVal pts() As Point) As Bitmap
            ' Draws the polygon in gray on a new bitmap whose other pixels stay untouched; the
            ' returned bitmap belongs to the caller.
            Dim bm As New Bitmap(sz.Width, sz.Height)
            Using gr As Graphics = Graphics.FromImage(bm), br As New SolidBrush(Color.Gray)
                gr.FillPolygon(br, pts)
            End Using
            Return bm
        End Function


        ''' <summary>
        ''' Resets to the unsorted state: -1 is the value other members test for "no sorted column",
        ''' for example the fallback to column 0 in Sort().
        ''' </summary>
        Public Overridable Sub Unsort()
            Me.ShowGroups = False
            Me.CurrentColumnIndexSorted = -1
            Me.Sorting = SortOrder.None
        End Sub
        ''' <summary>
        ''' True when groups are created by MakeGroup rather than by one of the GroupByBase paths.
        ''' </summary>
        Private ReadOnly Property NonColumnGroupApplied As Boolean
            Get
                NonColumnGroupApplied = Me.MyGroupCreationLocation = eGroupCreationLocation.MakeGroup
            End Get
        End Property

        '***********************************************************************************
        '*********************************  BUILD GROUPS ***********************************
        '***********************************************************************************

        ''' <summary>
        ''' Build the groups.
        ''' </summary>
        Public Overridable Sub BuildGroups(ByVal groupByColumn As ColumnHeader, ByVal groupOrder As SortOrder, ByVal column As ColumnHeader, ByVal order As SortOrder)

            ' Without a grouping column nothing is rebuilt; both GroupByBase locations group by
            ' the column's index and leave the groups expanded, while MakeGroup ignores the column
            ' and regroups dynamically.
            If groupByColumn Is Nothing Then Exit Sub

            If Me.MyGroupCreationLocation = eGroupCreationLocation.GroupByBase_Hashtable Then
                Me.GroupByBase(groupByColumn.Index, groupOrder, False)
            ElseIf MyGroupCreationLocation = eGroupCreationLocation.GroupByBase_Itemsloop Then
                Me.GroupByBase(groupByColumn.Index, groupOrder, False)
            ElseIf MyGroupCreationLocation = eGroupCreationLocation.MakeGroup Then
                Me.MakeGroupDynamic(groupOrder, False)
            End If
        End Sub

        ''' <summary>
        ''' Groups on the last column and then removes that column. With three columns and
        ''' UseFirstCharOnly off, the last index is 2, so RestoreGroupColumnOfMakeGroup runs first;
        ''' grouping happens only when the recomputed last index is 1 (or 0 with UseFirstCharOnly).
        ''' Example: two columns give index 1, so HashtableManagedGrouping(1) runs, column 1 is
        ''' removed and CurrentColumnIndexSorted becomes 0.
        ''' </summary>
        Private Sub MakeGroupDynamic(ByVal sorting As SortOrder, ByVal bCollapsed As Boolean)
            ' All changes happen inside one BeginUpdate/EndUpdate pair, so the removal of a column
            ' and the regrouping are painted once.
            Me.BeginUpdate()

            Dim FirstColumn As Integer = Me.Columns.Count - 1

            If FirstColumn = 1 Then

            End If
            If GroupOptions.UseFirstCharOnly Then

            Else
                If FirstColumn <> 1 Then
                    RestoreGroupColumnOfMakeGroup()
                End If
            End If


            FirstColumn = Me.Columns.Count - 1
            If FirstColumn = 1 Then

            End If
            If GroupOptions.UseFirstCharOnly Then
                If FirstColumn = 0 Then
                    HashtableManagedGrouping(FirstColumn)
                End If
            Else
                If FirstColumn = 1 Then
                    HashtableManagedGrouping(FirstColumn)
                End If
            End If

            ' Counters are written only on the expanded path; CollapseAll does not refresh them.
            If bCollapsed Then
                Me.CollapseAll()
            Else
                ShowGroupsCounter() 'call this method after row insertion
            End If

            ' The last column is removed whenever more than one exists. With three columns, index
            ' 2 is dropped and CurrentColumnIndexSorted becomes 1.
            ' Mono lays the grouped list out again as a column goes and, inside this update, its item layout is
            ' out of step (IndexOutOfRange in ListView.LayoutDetails): ending and restarting the update lays it out first.
            If Me.Columns.Count > 1 AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then Me.EndUpdate() : Me.BeginUpdate()
            If Me.Columns.Count > 1 Then
                Dim i As Integer = Me.Columns.Count - 1
                Me.Columns.RemoveAt(i)
            End If
            CurrentColumnIndexSorted = Me.Columns.Count - 1


            ' The last column is re-fitted after the removal, while updates are still suspended.
            Me.AdjustbyAutoFitLastColumn()
            Me.EndUpdate()
        End Sub
        ''' <summary>
        ''' Sorts the groups themselves through ListViewGroupSorter, ascending unless bAscending is
        ''' False.
        ''' </summary>
        Public Sub GroupSort(Optional ByVal bAscending As Boolean = True)
            Dim LstVewGrp As ListViewGroupSorter = Me
            LstVewGrp.SortGroups(bAscending)
        End Sub

        <Description("Should the list view show sort indicators in the column headers?"),
        DefaultValue(True)>
        Public Overridable Property ShowSortIndicators() As Boolean
            Get
                Return Me.showSortIndicators_v
            End Get
            Set(ByVal value As Boolean)
                Me.showSortIndicators_v = value
            End Set
        End Property


#Region "Before Sorting"

        ''' <summary>
        ''' The grouping column falls back from AlwaysGroupByColumn to the sort column to column 0.
        ''' The sort order falls back from None to Sorting and then to Ascending, and the group
        ''' order follows it unless AlwaysGroupBySortOrder is set. Example: with order None, Sorting
        ''' Descending and AlwaysGroupBySortOrder None, both orders become Descending.
        ''' </summary>
        Private Function BuildBeforeSortingEventArgs(ByVal column As ColumnHeader, ByVal order As SortOrder) As BeforeSortingEventArgs
            Dim columnToGroupBy As ColumnHeader = Me.AlwaysGroupByColumn
            columnToGroupBy = If(columnToGroupBy Is Nothing, column, columnToGroupBy)
            columnToGroupBy = If(columnToGroupBy Is Nothing, Me.GetColumn(0), columnToGroupBy)

            ' Make sure we have a valid groupBy order.
            Dim groupOrder As SortOrder = Me.AlwaysGroupBySortOrder
            If order = SortOrder.None Then
                order = Me.Sorting
                If order = SortOrder.None Then order = SortOrder.Ascending
            End If
            If groupOrder = SortOrder.None Then groupOrder = order

            ' Throw the Before Sorting event.
            Dim args As New BeforeSortingEventArgs(columnToGroupBy, groupOrder, column, order)
            If column Is Nothing Then
            Else
            End If
            Return args
        End Function

        ''' <summary>
        ''' This event is triggered before the items in the list are sorted.
        ''' </summary>
        <Description("This event is triggered before the items in the list are sorted.")>
        Public Event BeforeSorting As EventHandler(Of BeforeSortingEventArgs)

        ''' <summary>
        ''' Raises the BeforeSorting event.
        ''' </summary>
        ''' <param name="e">The BeforeSortingEventArgs that contains the event data.</param>
        Protected Overridable Sub OnBeforeSorting(e As BeforeSortingEventArgs)
            RaiseEvent BeforeSorting(Me, e)
        End Sub

        ''' <summary>
        ''' Hidden from the designer and not serialized; when set, it overrides the sort column as
        ''' the grouping column in BuildBeforeSortingEventArgs.
        ''' </summary>
        <Browsable(False),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property AlwaysGroupByColumn() As ColumnHeader
            Get
                Return Me.alwaysGroupByColumn_v
            End Get
            Set(ByVal value As ColumnHeader)
                Me.alwaysGroupByColumn_v = value
            End Set
        End Property

        ''' <summary>
        ''' None means the group order follows the sort order; any other value fixes the group order
        ''' regardless of the sort.
        ''' </summary>
        <Browsable(False),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property AlwaysGroupBySortOrder() As SortOrder
            Get
                Return Me.alwaysGroupBySortOrder_v
            End Get
            Set(ByVal value As SortOrder)
                Me.alwaysGroupBySortOrder_v = value
            End Set
        End Property


#End Region
#Region "After Sorting"

        ''' <summary>
        ''' This event is triggered after the items in the list have been sorted.
        ''' </summary>
        <Description("This event is triggered after the items in the list have been sorted.")>
        Public Event AfterSorting As EventHandler(Of AfterSortingEventArgs)

        ''' <summary>
        ''' Raises the AfterSorting event.
        ''' </summary>
        ''' <param name="e">The AfterSortingEventArgs that contains the event data.</param>
        Protected Overridable Sub OnAfterSorting(e As AfterSortingEventArgs)
            RaiseEvent AfterSorting(Me, e)
        End Sub

#End Region

        ''' <summary>
        ''' The cursor position is saved and every exit path puts it back when bRestoreCursor is
        ''' set. Before that, the cursor is moved 25 pixels below the header's left edge, or,
        ''' without restoring, to the original spot shifted down by the header height plus 5.
        ''' </summary>
        Protected Overrides Sub OnColumnClick(e As ColumnClickEventArgs)
            MyBase.OnColumnClick(e)

            ' Message 1111 is sent straight to the control's window handle before any sorting or
            ' grouping work.
            LvNativeMethods.SendMessage(Me.Handle, 1111, 0, 0)

            Dim curpt As Point = New Point(Cursor.Position)

            Cursor.Position = New Point(Me.HeaderBound.X, Me.HeaderBound.Y + Me.HeaderBound.Height + 25)

            If Not bRestoreCursor Then
                Cursor.Position = New Point(curpt.X, curpt.Y + Me.HeaderBound.Height + 5)
            End If

            ' In MakeGroup mode a click in Sortable mode flips Sorting and re-sorts by the last
            ' column index through DoSort, then records the clicked column; counters are refreshed
            ' whatever the mode.
            If Me.NonColumnGroupApplied Then

                If Me.MyGroupCreationLocation = eGroupCreationLocation.MakeGroup Then
                    'BuildList GroupBy

                    If Me.HeaderClickAction = eHeaderClickFunction.Sortable Then
                        If Me.Sorting = SortOrder.Ascending Then
                            Me.Sorting = SortOrder.Descending
                        Else
                            Me.Sorting = SortOrder.Ascending
                        End If
                        Me.Sort(Me.Columns.Count - 1)
                        CurrentColumnIndexSorted = e.Column
                    End If
                Else
                    'BuildListView_ColumnText GroupBy (old)

                End If

                Me.ShowGroupsCounter()
                If bRestoreCursor Then Cursor.Position = curpt
                Exit Sub
            End If

            ' Only SingleSelectableColumnGrouping continues past here; every other group type just
            ' restores the cursor and returns.
            If Me.GroupType = eLvGroupType.SingleSelectableColumnGrouping Then
                If Me.MyGroupCreationLocation = eGroupCreationLocation.GroupByBase_Hashtable Or MyGroupCreationLocation = eGroupCreationLocation.GroupByBase_Itemsloop Then
                    'build groups for both "list" and "listview-Text"
                End If
            Else
                If bRestoreCursor Then Cursor.Position = curpt
                Exit Sub
            End If

            If HeaderClickAction = eHeaderClickFunction.None Then
                isColumnHeaderClickRunning = False
                If bRestoreCursor Then Cursor.Position = curpt
                Exit Sub
            End If


            ' In ColumnGrouping mode, a clicked index whose text appears in GroupExcludeColumns is
            ' ignored, so those columns can never become the grouping column.
            If HeaderClickAction = eHeaderClickFunction.ColumnGrouping Then
                If Not ModuleSystem.IsEmpty(GroupExcludeColumns) Then
                    If oLIB.VFP.InList(e.Column.ToString, GroupExcludeColumns) Then
                        If bRestoreCursor Then Cursor.Position = curpt
                        Exit Sub
                    End If
                End If
            End If

            ' Set before the work and cleared in Finally, so it is true only while this click is
            ' being processed.
            isColumnHeaderClickRunning = True

            Dim _CurHeader As ColumnHeader = CurHeader
            Dim tmpRect As Rectangle = _ColRect

            _ColRect = Rectangle.Empty
            CurHeader = Nothing

            ' The clicked header and its rectangle are refreshed before the click is handled, and
            ' again in Finally after it.
            CurHeader = Me.Columns.Item(e.Column)
            _ColRect = Me.GetColumnRectangle(e.Column)

            If mouseColumnIndex <> e.Column Then
                mouseColumnIndex = e.Column
                CurHeader = Me.Columns.Item(e.Column)
                _ColRect = Me.GetColumnRectangle(e.Column)
            End If

            If _ColRect.Contains(MousePosition) Then
                mouseColumnIndex = e.Column
            End If

            Try
                If isColumnHeaderClickRunning Then
                    ' Compares with the previous click, so a second click on the same header
                    ' toggles the order, while a new header restarts at Ascending.
                    Dim ColumnUnchanged As Boolean = e.Column = clickColumn
                    clickColumn = e.Column

                    Select Case HeaderClickAction
                        Case eHeaderClickFunction.None

                        Case eHeaderClickFunction.Sortable
                            ' Sortable clicks only act for the GroupByBase locations: groups are
                            ' dropped, and the items are re-sorted by the base ListView through
                            ' ListViewItemComparer. Example: clicking column 2 twice sorts it
                            ' ascending, then descending.
                            If MyGroupCreationLocation = eGroupCreationLocation.GroupByBase_Hashtable Or MyGroupCreationLocation = eGroupCreationLocation.GroupByBase_Itemsloop Then
                                If Me.Groups.Count > 0 Then Me.Groups.Clear()

                                If ColumnUnchanged Then
                                    If Me.Sorting = SortOrder.Descending Then
                                        Me.Sorting = SortOrder.Ascending
                                    Else
                                        Me.Sorting = SortOrder.Descending
                                    End If
                                Else
                                    Me.Sorting = SortOrder.Ascending
                                End If

                                Dim curPoint As Point = New Point(Cursor.Position)

                                Me.ListViewItemSorter = New ListViewItemComparer(e.Column, Me.Sorting)

                                Me.CurrentColumnIndexSorted = e.Column
                                ' HeaderClickAction is Sortable here, so Sort() goes to the base
                                ' ListView sort using the comparer set just above.
                                Me.Sort()

                                If Me.ShowSortIndicators Then
                                    Me.SetSortIcon(e.Column, Me.Sorting)
                                End If
                            End If
                        Case eHeaderClickFunction.ColumnGrouping
                            ' Compared with the grouping column rather than the last click, so
                            ' after a plain Sortable click on the same column a grouping click
                            ' still regroups.
                            Dim bSameColumn As Boolean = e.Column = _GroupColumnIndex
                            If ColumnUnchanged Then
                                If Sorting = SortOrder.Descending Then
                                    Sorting = SortOrder.Ascending
                                Else
                                    Sorting = SortOrder.Descending
                                End If
                            Else
                                Sorting = SortOrder.Ascending
                            End If

                            _GroupColumnIndex = e.Column

                            ' A new grouping column raises GroupColumnIndexChanged and is
                            ' regrouped ascending through GroupByBase. The same column is only
                            ' re-sorted through DoSort with the toggled Sorting, collapsing all
                            ' groups afterwards when bCollapseAllByMenu is set.
                            If Not bSameColumn Then
                                Me.OnGroupColumnIndexChanged(e)
                                GroupByBase(e.Column, SortOrder.Ascending, bCollapseAllByMenu)
                            Else
                                Me.BeginUpdate()
                                Me.Sort(e.Column)
                                If bCollapseAllByMenu Then CollapseAll()
                                Me.EndUpdate()
                                CurrentColumnIndexSorted = e.Column
                            End If

                            If Me.ShowSortIndicators Then
                                Me.SetSortIcon(e.Column, Me.Sorting)
                            End If
                    End Select
                End If

            Finally
                ' Runs even if sorting or grouping throws, so the running flag, the hovered
                ' column, the header rectangle and clickColumn stay in step with the click.
                isColumnHeaderClickRunning = False
                mouseColumnIndex = Me.GetColumnIndexAt(MousePosition)

                CurHeader = Me.Columns.Item(e.Column)
                _ColRect = Me.GetColumnRectangle(e.Column)

                clickColumn = e.Column
            End Try

            If bRestoreCursor Then Cursor.Position = curpt
        End Sub

        ''' <summary>
        ''' Does the first grouping without a click: it returns in None mode or when ColumnIndex is
        ''' outside the columns. Otherwise it raises GroupColumnIndexChanged, groups ascending, and
        ''' collapses all groups when CollapsedAllInitially is set.
        ''' </summary>
        Protected Sub OnColumnClickFirst(Optional ColumnIndex As Integer = 0)
            If Me.HeaderClickAction = eHeaderClickFunction.None Then Exit Sub
            If Columns Is Nothing Then Exit Sub
            If Not ModuleSystem.Between(ColumnIndex, 0, Columns.Count - 1) Then Exit Sub

            Dim e As New System.Windows.Forms.ColumnClickEventArgs(ColumnIndex)
            OnGroupColumnIndexChanged(e)

            Me.BeginUpdate()

            Me.Sorting = System.Windows.Forms.SortOrder.Ascending
            GroupByBase(ColumnIndex, Sorting, Me.GroupOptions.CollapsedAllInitially)

            ' Seeding clickColumn, _GroupColumnIndex and CurrentColumnIndexSorted makes a later
            ' click on the same header count as a repeat. Example: after grouping by column 1,
            ' clicking header 1 toggles Ascending to Descending and re-sorts instead of
            ' regrouping.
            clickColumn = e.Column
            _GroupColumnIndex = e.Column
            CurrentColumnIndexSorted = e.Column
            Me.EndUpdate()
        End Sub
    End Class
End Namespace
