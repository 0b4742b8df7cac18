Imports System.ComponentModel

Namespace HisabSys.Controls
    ''' <summary>
    ''' Grouping options of LstView and the grouping of its items by the text of a column.
    ''' </summary>
    Partial Public Class LstView

        Private Const LVM_GETHEADER As Integer = LVM_FIRST + 31
        Private Const LVM_DELETEALLITEMS As Integer = LVM_FIRST + 9

        <Category("Hisab"), Description("Text put before each group header."), DefaultValue("")> _
        Public Property GroupHeaderPrefix() As String
            Get
                Return If(GroupHeaderPrefix_v, "")
            End Get
            Set(ByVal value As String)
                GroupHeaderPrefix_v = value
            End Set
        End Property

        <Category("Hisab"), Description("Text put before each group footer."), DefaultValue("")> _
        Public Property GroupFooterPrefix() As String
            Get
                Return If(GroupFooterPrefix_v, "")
            End Get
            Set(ByVal value As String)
                GroupFooterPrefix_v = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the sort arrow of the order in the column header and clears it in the others.
        ''' </summary>
        Friend Sub SetSortIcon(ByVal columnIndex As Integer, ByVal order As SortOrder)
            If Not IsHandleCreated Then Return
            Dim hHeader As IntPtr = SafeNativeMethods.SendMessage(Me.Handle, LVM_GETHEADER, IntPtr.Zero, IntPtr.Zero)
            If hHeader = IntPtr.Zero Then Return
            For i As Integer = 0 To Columns.Count - 1
                NativeMethods.SetHeaderSortArrow(hHeader, i, If(i = columnIndex, order, SortOrder.None))
            Next
        End Sub

        <Category("Hisab"), Description("Where each group shows its item count."), DefaultValue(GetType(eListViewGroupCount), "None")> _
        Public Property GroupCountDisplay() As eListViewGroupCount
            Get
                Return GroupCountDisplay_v
            End Get
            Set(ByVal value As eListViewGroupCount)
                GroupCountDisplay_v = value
                ShowGroupsCounter()
            End Set
        End Property

        <Category("Hisab"), Description("Comma separated names of the columns that cannot be grouped by."), DefaultValue("")> _
        Public Property GroupExcludeColumns() As String
            Get
                Return If(GroupExcludeColumns_v, "")
            End Get
            Set(ByVal value As String)
                GroupExcludeColumns_v = value
            End Set
        End Property

        <Category("Hisab"), Description("True - groups can be collapsed and expanded."), DefaultValue(False)> _
        Public Property GroupsCollapsible() As Boolean
            Get
                Return GroupsCollapsible_v
            End Get
            Set(ByVal value As Boolean)
                GroupsCollapsible_v = value
                If Groups.Count > 0 Then SetGroupsState(GetGroupStateExpression(True))
            End Set
        End Property

        <Category("Hisab"), Description("True - expanding a group collapses all the others."), DefaultValue(False)> _
        Public Property GroupsExpandToggled() As Boolean
            Get
                Return GroupsExpandToggled_v
            End Get
            Set(ByVal value As Boolean)
                GroupsExpandToggled_v = value
            End Set
        End Property

        <Category("Hisab"), Description("Options of the grouping."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property GroupOptions() As LstViewGroupByOptions
            Get
                If GroupOptions_v Is Nothing Then GroupOptions_v = New LstViewGroupByOptions
                Return GroupOptions_v
            End Get
        End Property

        Private Sub OnGroupOptionsChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Groups.Count > 0 AndAlso _GroupColumnIndex >= 0 AndAlso _GroupColumnIndex < Columns.Count Then
                GroupByBase(_GroupColumnIndex, Sorting, GroupOptions.CollapsedAllInitially)
            End If
        End Sub

        ''' <summary>
        ''' The group key of a text: its first character in upper case under UseFirstCharOnly,
        ''' else the text; a blank text goes to DEFAULT_GROUP.
        ''' </summary>
        Friend Function SuggestGroupKey(ByVal text As String) As String
            If text Is Nothing OrElse text.Trim.Length = 0 Then Return DEFAULT_GROUP
            If GroupOptions.UseFirstCharOnly Then Return text.Trim.Substring(0, 1).ToUpper
            Return text
        End Function

        ''' <summary>
        ''' Removes the items from their groups and the groups from the view.
        ''' </summary>
        Private Sub columnGroupingInit()
            For Each lvi As ListViewItem In Items
                lvi.Group = Nothing
            Next
            Groups.Clear()
        End Sub

        ''' <summary>
        ''' Groups the items by the text of the column (its key per SuggestGroupKey), the groups in
        ''' the given order, then applies the collapsible state and the counts.
        ''' </summary>
        Private Sub GroupByBase(ByVal columnIndex As Integer, ByVal sorting As SortOrder, ByVal bCollapsed As Boolean)
            If columnIndex < 0 OrElse columnIndex >= Columns.Count Then Return
            BeginUpdate()
            Try
                HashtableManagedGrouping(columnIndex)
                If sorting <> SortOrder.None Then
                    Dim list As New List(Of ListViewGroup)
                    For Each g As ListViewGroup In Groups
                        list.Add(g)
                    Next
                    list.Sort(Function(a, b) String.Compare(a.Header, b.Header, StringComparison.CurrentCultureIgnoreCase))
                    If sorting = SortOrder.Descending Then list.Reverse()
                    Groups.Clear()
                    Groups.AddRange(list.ToArray)
                End If
                ShowGroups = True
                SetGroupsState(GetGroupStateExpression(Not bCollapsed))
                ShowGroupsCounter()
            Finally
                EndUpdate()
            End Try
        End Sub

        ''' <summary>
        ''' Builds one group a key, found through a Hashtable, and puts each item in the group of
        ''' its column text.
        ''' </summary>
        Private Sub HashtableManagedGrouping(ByVal columnIndex As Integer)
            columnGroupingInit()
            Dim table As New Hashtable
            For Each lvi As ListViewItem In Items
                Dim text As String = If(columnIndex < lvi.SubItems.Count, lvi.SubItems(columnIndex).Text, "")
                Dim key As String = SuggestGroupKey(text)
                Dim grp As ListViewGroup = CType(table(key), ListViewGroup)
                If grp Is Nothing Then
                    grp = New ListViewGroup(key, key)
                    table.Add(key, grp)
                    Groups.Add(grp)
                End If
                lvi.Group = grp
            Next
        End Sub

        ''' <summary>
        ''' Raises GroupExpandingCollapsing for the group; True when a handler cancelled it.
        ''' </summary>
        Friend Function TriggerGroupExpandCollapse(ByVal group As ListViewGroup) As Boolean
            If group Is Nothing OrElse group.ListView Is Nothing Then Return False
            Dim e As New GroupExpandingCollapsingEventArgs(group)
            OnGroupExpandingCollapsing(e)
            Return e.Canceled
        End Function

        ''' <summary>
        ''' The group of the item at the point, or Nothing.
        ''' </summary>
        Friend Function GetItemGroupAt(ByVal x As Integer, ByVal y As Integer) As ListViewGroup
            Dim lvi As ListViewItem = GetItemAt(x, y)
            If lvi Is Nothing Then Return Nothing
            Return lvi.Group
        End Function

        ''' <summary>
        ''' Reflected notifications are left to the base list view.
        ''' </summary>
        Private Function HandleReflectNotify(ByRef m As Message) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' A left click is handled by the base list view; a group whose state it changed raises
        ''' GroupStateChanged.
        ''' </summary>
        Private Function HandleLButtonUp(ByRef m As Message) As Boolean
            If Not GroupsCollapsible OrElse Groups.Count = 0 OrElse Not IsHandleCreated Then Return False
            Dim before As New Dictionary(Of ListViewGroup, GroupState)
            For Each g As ListViewGroup In Groups
                Dim id As Integer? = LstViewCollapsibleGroup.GetGroupID(g)
                If id.HasValue Then before(g) = LvNativeMethods.GetGroupState(Me, id.Value, GroupState.LVGS_ALL)
            Next
            MyBase.WndProc(m)
            For Each kv As KeyValuePair(Of ListViewGroup, GroupState) In before
                Dim now As GroupState = LvNativeMethods.GetGroupState(Me, LstViewCollapsibleGroup.GetGroupID(kv.Key).Value, GroupState.LVGS_ALL)
                If now <> kv.Value Then OnGroupStateChanged(New GroupStateChangedEventArgs(kv.Key, kv.Value, now))
            Next
            Return True
        End Function
        ''' <summary>
        ''' Adds one item a value into the group of the header text, made when the view has none.
        ''' </summary>
        Public Sub GroupAddingRange(ByVal header As String, ByVal values() As Object)
            isGroupAdding = True
            BeginUpdate()
            Try
                Dim grp As ListViewGroup = Groups(header)
                If grp Is Nothing Then
                    grp = New ListViewGroup(header, header)
                    Groups.Add(grp)
                End If
                For Each v As Object In values
                    Items.Add(New ListViewItem(Convert.ToString(v), grp))
                Next
                ShowGroups = True
                ShowGroupsCounter()
            Finally
                EndUpdate()
                isGroupAdding = False
            End Try
        End Sub

        ''' <summary>
        ''' Merges all columns into the first: each column becomes a group, headed by its text, that
        ''' holds the column's values of every item.
        ''' </summary>
        Public Sub GroupingByMergeAllColumns()
            If Columns.Count = 0 Then Return
            Dim rows As New List(Of ListViewItem)
            For Each lvi As ListViewItem In Items
                rows.Add(lvi)
            Next
            BeginUpdate()
            Try
                Dim heads As New List(Of String)
                For Each col As ColumnHeader In Columns
                    heads.Add(col.Text)
                Next
                Items.Clear()
                columnGroupingInit()
                Do While Columns.Count > 1
                    Columns.RemoveAt(Columns.Count - 1)
                Loop
                For c As Integer = 0 To heads.Count - 1
                    Dim grp As New ListViewGroup(heads(c), heads(c))
                    Groups.Add(grp)
                    For Each lvi As ListViewItem In rows
                        If c < lvi.SubItems.Count Then Items.Add(New ListViewItem(lvi.SubItems(c).Text, lvi.ImageIndex, grp))
                    Next
                Next
                ShowGroups = True
                ShowGroupsCounter()
            Finally
                EndUpdate()
            End Try
        End Sub
    End Class
End Namespace
