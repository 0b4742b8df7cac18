' Fills a ListView from whatever is assigned to DataSource: a DataTable, a BindingSource that
' wraps a DataTable, or a string array. Headers and widths can be overridden by comma-separated
' caption and width lists. Assigning DataSource goes through OnDataSourceD4, which uses
' DataLoading to choose a direct call, a marshalled call or a new thread, and always ends in
' OnDataSource on the UI thread when a handle exists. OnDataSource fills the list, rebuilds the
' base, raises AfterFillByDataSource, and can group by a column and stretch the last column.
' Separately, cached bounds lists for columns and items are rebuilt when IsListChanged sees a new
' last item. A watermark background is made by blending a bitmap with BackColor and handing it to
' the native control.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace HisabSys.Controls
  Partial Public Class LstView
    Inherits ListView

    ''' <summary>
    ''' Private, so only handlers inside this class hear it; raised at the end of OnDataSource once
    ''' the list, the base rebuild and nothing else have run.
    ''' </summary>
    Private Event AfterFillByDataSource As AfterFillByDataSourceEventHandler

#Region "'Private Data'"

    ''' <summary>
    ''' Raised through OnVisibleScrollbarsChanged with this control as the sender.
    ''' </summary>
    Public Event VisibleScrollbarsChanged As EventHandler

#End Region

    <Category("Data"),
    TypeConverter("System.Windows.Forms.Design.DataSourceConverter, System.Design"),
    DefaultValue(GetType(DataColumn), "Nothing")>
    Public Property DataSource() As Object
        Get
            Return DataSource_v
        End Get
        Set(ByVal value As Object)
            DataSource_v = value
            ' Every assignment reloads, even when the same object is assigned again; with Nothing,
            ' OnDataSource leaves the items untouched.
            OnDataSourceD4()
        End Set
    End Property

#Region "List Indexing"

#Region "IsListChanged"


    ''' <summary>
    ''' Detects a changed list by comparing the current last item with the one remembered in _last.
    ''' With no items it answers False and forgets _last. With nothing remembered it answers True.
    ''' The same object gives False. A different last item gives True, unless bUseFind is set; then
    ''' it is True only when the remembered item's Name is still found among the items. Example:
    ''' _last is the old third item and a fourth is appended, without find, so the result is True
    ''' and _last becomes the fourth item.
    ''' </summary>
    Public Function IsListChanged(Optional bShowMessage As Boolean = False, Optional bUseFind As Boolean = False) As Boolean
        Dim Count As Integer = Items.Count
        Dim LastItem As ListViewItem = Nothing

        Dim Result As Boolean = False
        Dim msg As String = ""
        If Count > 0 Then
            LastItem = GetItem(Count - 1)
        End If
        If (LastItem Is Nothing) Then
            Result = False
            _last = LastItem
            msg = "no change - 1"
        ElseIf (_last Is Nothing) Then
            Result = True
            _last = LastItem
            msg = "changed - 2"
        ElseIf LastItem.Equals(_last) Then
            ' This branch is reached only when Equals is True, so Result is False.
            Result = Not LastItem.Equals(_last)
            msg = "no change - 3"
        ElseIf bUseFind = False Then
            Result = True
            _last = LastItem
            msg = "changed - 4"
        Else
            ' Searches item keys only (subitems are not searched), using the remembered item's
            ' Name.
            Dim found As ListViewItem() = (Items.Find(_last.Name, False))
            Result = found.Count > 0
            If found.Count > 0 Then
                Result = True
                _last = LastItem
                ' _last moves only on a True answer; when the name is not found, _last stays as it
                ' was.
                msg = "changed - 44"
            Else
                msg = "no change - 5"
            End If
        End If

        If bShowMessage Then
            ' The message names the branch taken, so each outcome can be told apart while testing.
            MessageBox.Show(msg & vbCrLf & "IsListChanged = " & Result.ToString(), Me.Name & ".IsListChanged()")
        End If
        Return Result
    End Function
#End Region

#Region "Regenerate/Rebuild base"

#Region "Regenerate/Rebuild allColumns2"

    ''' <summary>
    ''' Rebuilds the column cache with one entry per header, laid out left to right from
    ''' HeaderBound.Left at the full header height. Example: with Left 0 and widths 100 and 80, the
    ''' rectangles start at x 0 and x 100.
    ''' </summary>
    Private Sub RegenerateAllColumns2()
        allColumns2_v.Clear()
        Dim sh As ColumnHeader
        Dim L As Integer = HeaderBound.Left
        Dim t As Integer = 0

        For Each ColItem In Columns

            sh = ColItem
            t = t + sh.Width
            Dim lRect As Rectangle = Rectangle.Empty
            lRect = New Rectangle(L, HeaderBound.Top, sh.Width, HeaderBound.Height)
            If (sh IsNot Nothing) Then
            End If
            Dim item As New tLvInfoBase(Me, sh, lRect)
            allColumns2_v.Add(item)
            ' Advances the left edge so the next column's rectangle starts where this one ends.
            L = L + sh.Width
        Next

    End Sub

    ''' <summary>
    ''' Debug aid that shows one message box per cached column, with its index in the cache as the
    ''' caption.
    ''' </summary>
    Public Sub allColumns2_Test()

        For Each col In allColumns2_v
            MessageBox.Show("LstView.Name = " & col.LstView.Name & vbCrLf _
                            & "Column/Item = " & col.Item.ToString() & vbCrLf _
                            & "Type = " & col.Type.ToString() & vbCrLf _
                            & "Bound = " & col.Bounds.ToString(), "Index of row/Item = " & (allColumns2_v.IndexOf(col).ToString))
            ' Esc ends the walk; pending window messages are processed first so the key press does
            ' not carry over.
            If SafeNativeMethods.IsEscPressed() Then
                SendKeys.Flush()
                Exit For
            End If
        Next


    End Sub

#End Region


#Region "AllItems2 "

    ''' <summary>
    ''' Appends a cache entry for the last item only, and only when the cache's last index differs
    ''' from the list's last index. Example: with 5 items and 4 entries, t1 is 3 and t2 is 4, so
    ''' item 4 is added. This keeps the two aligned when items grow one at a time.
    ''' </summary>
    Private Sub addLastItem()
        If Items.Count > 0 Then
            Dim count As Integer = Items.Count
            Dim t1 As Integer = AllItems2_v.Count - 1
            Dim t2 As Integer = count - 1
            If (t1 <> t2) Then
                Dim i As Integer = count - 1
                Dim item As ListViewItem = Items(i)
                Dim lRect As Rectangle = Rectangle.Empty

                Try
                    ' Bounds is read first and then replaced by the label portion; if either read
                    ' throws, the exception is swallowed and the fallback below applies.
                    lRect = item.Bounds
                    lRect = item.GetBounds(ItemBoundsPortion.Label)
                    If (lRect <> Rectangle.Empty) Then
                        ' _LastRect persists across calls and remembers the size of the last good
                        ' label rectangle.
                        _LastRect = lRect
                    End If
                Catch ex As Exception
                Finally
                    ' When no rectangle could be read, a rectangle at the origin with the last
                    ' known size is used instead, so entries still get a usable size.
                    If (lRect = Rectangle.Empty) And (_LastRect <> Rectangle.Empty) Then
                        lRect = New Rectangle(0, 0, _LastRect.Width, _LastRect.Height)
                    End If
                End Try
                If (item IsNot Nothing) Then
                End If

                Dim titem As New tLvInfoBase(Me, item, lRect)
                AllItems2_v.Add(titem)
            End If
            ' The flag is cleared whenever the list has items, whether or not an entry was added.
            isItemsCountChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the item cache from scratch, using the same bounds fallback as addLastItem for
    ''' every item.
    ''' </summary>
    Private Sub RegenerateAllItems2()
        AllItems2_v.Clear()
        Dim ii As ListViewItem
        Dim L As Integer = HeaderBound.Left
        Dim t As Integer = 0

        For Each item In Items
            ii = item
            Dim lRect As Rectangle = Rectangle.Empty
            Try
                lRect = ii.Bounds
                lRect = ii.GetBounds(ItemBoundsPortion.Label)
                If (lRect <> Rectangle.Empty) Then
                    _LastRect = lRect
                End If
            Catch ex As Exception
            Finally
                If (lRect = Rectangle.Empty) And (_LastRect <> Rectangle.Empty) Then
                    lRect = New Rectangle(0, 0, _LastRect.Width, _LastRect.Height)
                End If
            End Try
            If (item IsNot Nothing) Then
            End If

            Dim titem As New tLvInfoBase(Me, ii, lRect)
            AllItems2_v.Add(titem)
            ' After the loop _last holds the final item, so a following IsListChanged answers
            ' False until the last item changes.
            _last = item
        Next
        ' Cleared even when the list is empty.
        isItemsCountChanged = False
    End Sub


    ''' <summary>
    ''' Debug aid that, when bChkListChanged is set, refreshes both caches if the last item changed
    ''' (without the name search), then shows each cached item and optionally each of its subitems.
    ''' </summary>
    Public Sub AllItems2_Test(Optional bChkListChanged As Boolean = True, Optional bSebItemsAlso As Boolean = True)
        If (bChkListChanged = True) Then
            If IsListChanged(False, False) Then
                RegenerateAllColumns2()
                RegenerateAllItems2()
            End If
        End If
        ' The counts are taken once, before the loop, so every message shows the same totals.
        Dim lstCount As Integer = Items.Count
        Dim allItems2Count As Integer = AllItems2_v.Count
        Dim allCount As Integer = allColumns2_v.Count

        For Each col In AllItems2_v
            MessageBox.Show("LstView.Name = " & col.LstView.Name & vbCrLf _
                            & "Item/Column = " & col.Item.ToString() & vbCrLf _
                            & "Type = " & col.Type.ToString() & vbCrLf _
                            & "Bound = " & col.Bounds.ToString() & vbCrLf _
                            & vbCrLf _
                            & "Items.Count = " & lstCount.ToString() & vbCrLf _
                            & "AllItems2_v.Count = " & allItems2Count.ToString() & vbCrLf _
                            & vbCrLf _
                            & "allColumns2_v.Count = " & allCount.ToString(), _
                            "Index of Item/Column = " & (AllItems2_v.IndexOf(col).ToString))
            If bSebItemsAlso = True Then
                If col.Item IsNot Nothing Then
                    Dim item As ListViewItem = col.Item
                    For Each subItem As ListViewItem.ListViewSubItem In item.SubItems
                        ' The caption gives the item's position in Items, not its position in the
                        ' cache.
                        MessageBox.Show(subItem.Text & vbCrLf _
                        & subItem.Bounds.ToString(), "SubItems Of " & (Items.IndexOf(item).ToString))
                    Next
                End If
            End If
            If SafeNativeMethods.IsEscPressed() Then
                SendKeys.Flush()
                Exit For
            End If
        Next


    End Sub

#End Region

#End Region
#End Region

#Region "Prepare List data D1"

    ''' <summary>
    ''' True when the last DataTable had rows or the last string array was non-empty;
    ''' OnAutoFillWidth uses it to choose how widths are set.
    ''' </summary>
    Public ReadOnly Property IsDataSourceItems As Boolean
        Get
            Return IsDataSourceItems_v
        End Get
    End Property


    ''' <summary>
    ''' Rebuilds headers and items from the table's columns and rows. When KeyFieldHide is set, any
    ''' column whose name contains KeyField as a substring is skipped. The counter i counts shown
    ''' columns only, so the Nth entry of the caption and width lists belongs to the Nth shown
    ''' column.
    ''' </summary>
    Protected Overridable Sub MakeFromDataSource(t As DataTable)
        If TypeOf (t) Is DataTable Then
            If t.Rows.Count > 50 Then

            End If
            IsDataSourceItems_v = t.Rows.Count > 0
            Columns.Clear()
            Items.Clear()
            BeginUpdate()

            Dim BindAndHideKeyField As Boolean = False

            If Not ModuleSystem.IsEmpty(KeyField) Then
                If KeyFieldValue_v Is Nothing Then
                    ' KeyFieldValue_v ends up holding one key value per added row, in item order,
                    ' even when the key column is hidden.
                    KeyFieldValue_v = New Collection(Of String)
                Else
                    KeyFieldValue_v.Clear()
                End If
                BindAndHideKeyField = KeyFieldHide
            End If
            FieldImagesList = New Hashtable
            Dim i As Integer = 0

            Dim TotalWidth As Integer = 0

            For Each colItem As DataColumn In t.Columns
                If BindAndHideKeyField And (colItem.ColumnName.Contains(KeyField)) Then
                Else
                    ' Uses the column Caption when it is non-empty, otherwise the ColumnName; a
                    ' non-blank caption list entry overrides both.
                    Dim sh As New ColumnHeader With {.Text = IIf(colItem.Caption.Length > 0, colItem.Caption, colItem.ColumnName)}
                    If HeaderCaptionList.Length > 0 Then
                        Dim arr As String() = HeaderCaptionList.Split(","c)
                        If Not (UBound(arr) < i) Then

                            If arr(i).ToString().Trim.Length > 0 Then
                                sh.Text = arr(i).ToString()
                            End If
                        End If
                    End If
                    sh.Width = 100
                    If HeaderWidthList.Length > 0 Then
                        Dim arr As String() = Me.HeaderWidthList.Split(","c)
                        If Not (UBound(arr) < i) Then
                            ' Val turns a non-numeric entry into 0; missing entries leave the
                            ' width at 100.
                            sh.Width = Val(arr(i).ToString())
                        End If
                    End If
                    Dim index As Integer = t.Columns.IndexOf(colItem)

                    ' The final table column takes the remaining width: the total from
                    ' GetColumnWidthsTotal, minus the columns so far and a vertical scrollbar.
                    ' Example: 500 total, 250 used and a 17 pixel scrollbar give 233. The test
                    ' uses the table index, so it applies only when the final table column is
                    ' shown.
                    If index = t.Columns.Count - 1 Then
                        sh.Width = GetColumnWidthsTotal() - TotalWidth - VerticalScrollBarWidth()
                    End If
                    TotalWidth = TotalWidth + sh.Width
                    Columns.Add(sh)
                    i = i + 1
                End If
            Next

            ' The row array covers the shown columns only, skipping a hidden key field the same way
            ' as the headers, so each item gets one subitem per header.
            Dim ar(Columns.Count - 1) As String
            For Each r As DataRow In t.Rows
                Dim n As Integer = 0
                For x As Integer = 0 To t.Columns.Count - 1
                    If BindAndHideKeyField And (t.Columns(x).ColumnName.Contains(KeyField)) Then Continue For
                    ' A DBNull value turns into an empty string through ToString.
                    ar(n) = If(r.Item(x) IsNot Nothing, r.Item(x).ToString, String.Empty)
                    n = n + 1
                Next
                Dim l As New ListViewItem(ar)
                Items.Add(l)
                If KeyField.Length > 0 Then
                    KeyFieldValue_v.Add(r.Item(KeyField).ToString)
                End If
                ' For each row, the image column's text names an image to fetch; it is stored
                ' against the item only once.
                If ModuleSystem.IsEmpty(ImageFieldName) = False Then
                    Dim iname As String = ""
                    ' The name-based column lookup returns Nothing for an absent column, so rows
                    ' without an image column are skipped.
                    If r.Table.Columns.Item(ImageFieldName) IsNot Nothing Then
                        iname = r.Item(ImageFieldName).ToString
                    End If
                    If ModuleSystem.IsEmpty(iname) = False Then
                        Dim bmp As Image = HisabSys.ZENVAREX.Images.GetImage(iname, True)
                        If bmp IsNot Nothing Then
                            If IsFieldImageStored(l) = False Then
                                ''--- Add it
                                Debug.WriteLine("bmp, index = " & Items.IndexOf(l).ToString)
                                AddFieldImage(l, bmp)
                            End If

                        End If
                    End If
                End If

            Next

            EndUpdate()
            If Me.Columns.Count > 0 Then


            End If
            Debug.WriteLine("VisibleScrollbars = " & VisibleScrollbars.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Fills the list according to the runtime type of DataSource, then runs the post-fill steps
    ''' for any non-null source. A non-null source of an unrecognized type adds no items but still
    ''' runs those steps.
    ''' </summary>
    Protected Overridable Sub OnDataSource()
        HisabSys.ZENVAREX.WaitWind.Stop(Nothing)
        If (DataSource IsNot Nothing) Then
            Dim sw As Stopwatch = Stopwatch.StartNew()

            If TypeOf (DataSource) Is DataTable Then

                Dim t As DataTable = DataSource
                MakeFromDataSource(t)
            ElseIf TypeOf (DataSource) Is BindingSource Then
                ' Expects the BindingSource's own DataSource to be a DataTable, since it is
                ' assigned straight to one.
                Dim t As DataTable = DataSource.DataSource
                MakeFromDataSource(t)

            ElseIf DataSource.GetType().ToString.Contains("System.String[]") Then
                IsDataSourceItems_v = DataSource.Length > 0
                FieldImagesList = New Hashtable
                Items.Clear()
                Me.BeginUpdate()

                If Me.Columns.Count <= 0 Then
                    Dim sh As New ColumnHeader
                    Columns.Add(sh)

                End If
                Dim pcap() As String : Dim pw() As String
                If HeaderCaptionList.Length > 0 Then

                    pcap = HeaderCaptionList.Split(","c)
                    Me.Columns(0).Text = pcap(0).ToString()
                End If
                If HeaderWidthList.Length > 0 Then
                    pw = HeaderWidthList.Split(","c)
                    Me.Columns(0).Width = Val(pw(0).ToString())
                End If

                For Each s As String In (DataSource)
                    Dim item As New ListViewItem(s.ToString)
                    Items.Add(item)
                Next
                Me.EndUpdate()

            End If
            Debug.WriteLine("")
            ' Logs the elapsed seconds and the item count to the debug output.
            Debug.WriteLine(String.Format("OnDataSource - Building list for {1} items took {0}sec.", sw.ElapsedMilliseconds / 1000, Items.Count))
            Debug.WriteLine("")
            RebuildAllBase()
            RaiseEvent AfterFillByDataSource()
            ' -1 means no initial grouping column.
            If InitialColumnOfGroup <> -1 Then
                OnColumnClickFirst(InitialColumnOfGroup)
            End If
            If (AutoFillWidth = True) Then
                AdjustbyAutoFitLastColumn()
            End If
        End If

    End Sub


    ''' <summary>
    ''' The getter resets a stored index that no longer fits the current columns to -1, so reading
    ''' it can change state.
    ''' </summary>
    Public ReadOnly Property GroupColumnIndex() As Integer
        Get
            If _GroupColumnIndex <> -1 Then
                If _GroupColumnIndex > Columns.Count - 1 Then _GroupColumnIndex = -1
            End If
            Return _GroupColumnIndex
        End Get
    End Property

    ''' <summary>
    ''' ThreadSafe calls OnDataSourceD5 on the current thread. ThreadBack and Threaded start a new
    ''' thread running D5, which marshals back to the UI thread, so the caller returns at once.
    ''' Threaded uses a foreground thread that keeps the process alive until it ends; ThreadBack
    ''' uses a background one. Any other value loads directly on the calling thread.
    ''' </summary>
    Public Overridable Sub OnDataSourceD4()
        If DataLoading_v = eDataLoading.ThreadSafe Then
            OnDataSourceD5()
        ElseIf ((DataLoading_v = eDataLoading.ThreadBack) Or (DataLoading_v = eDataLoading.Threaded)) Then
            Dim _thread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf OnDataSourceD5))
            If DataLoading_v = eDataLoading.Threaded Then
                _thread.IsBackground = False
            Else
                _thread.IsBackground = True
            End If
            _thread.Start()
        Else
            If DataLoading_v = eDataLoading.Normal Then
            End If
            OnDataSource()
        End If

    End Sub

    <DefaultValue(GetType(eDataLoading), "Normal")> _
    Public Property DataLoading As eDataLoading
        Get
            Return DataLoading_v
        End Get
        Set(ByVal value As eDataLoading)
            ' Only stores the mode; it takes effect at the next DataSource assignment.
            If (DataLoading_v = value) Then
                Exit Property
            Else
                DataLoading_v = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Invoke blocks the calling thread until OnDataSource has run on the control's thread. If the
    ''' handle is not yet created, InvokeRequired is False and the load runs on the current thread.
    ''' </summary>
    Public Overridable Sub OnDataSourceD5()
        If Me.InvokeRequired = True Then
            Dim d As New dOnDataSource(AddressOf OnDataSourceD5)
            Me.Invoke(d)
        Else
            OnDataSource()
        End If
    End Sub


#End Region

#Region "Tracked resizing"


    Private Function VerticalScrollBarWidth() As Integer
        Return System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
    End Function
    Private Function HorizontalScrollBarHeight() As Integer
        Return SystemInformation.HorizontalScrollBarHeight
    End Function
    ''' <summary>
    ''' Queries the native control for the scrollbars shown right now.
    ''' </summary>
    Public Function GetVisibleScrollbars() As ScrollBars
        Return LvNativeMethods.GetVisibleScrollbars(Me)
    End Function

    ''' <summary>
    ''' A cached value that is refreshed only in OnResize, so it reflects the last resize rather
    ''' than the latest fill.
    ''' </summary>
    Public ReadOnly Property VisibleScrollbars() As ScrollBars
        Get
            Return _visibleScrollbars
        End Get
    End Property

    Protected Overridable Sub OnVisibleScrollbarsChanged(ByVal e As EventArgs)
        RaiseEvent VisibleScrollbarsChanged(Me, e)
    End Sub


    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        Me._visibleScrollbars = GetVisibleScrollbars()
    End Sub


#End Region

#Region "Columns & Rows Resizing"

    <Description("True - Automatically fill Header along the width of LstView or re-adjust the width of LstView (when list items are filled by DataSouece)."), _
    DefaultValue(True)> _
    Public Property AutoFillWidth() As Boolean
        Get
            Return AutoFillWidth_v
        End Get
        Set(ByVal value As Boolean)
            AutoFillWidth_v = value
            OnAutoFillWidth()
        End Set
    End Property

    ''' <summary>
    ''' Data-source lists follow ApplyPrincipalForColumnsWidths; otherwise every column is
    ''' auto-resized with ColumnAutoResizeStyle.
    ''' </summary>
    Private Sub OnAutoFillWidth()
        If IsDataSourceItems Then
            ApplyPrincipalForColumnsWidths()
        Else
            For Each Col As ColumnHeader In Columns
                Col.AutoResize(ColumnAutoResizeStyle)
            Next
        End If
    End Sub

    <Description("True - Automatically re-adjust the width of LstView (when list items are filled by DataSouece and AutoFillWidth is true)."), _
    DefaultValue(True)> _
    Public Property AutoSelfWidth() As Boolean
        Get
            Return AutoSelfWidth_v
        End Get
        Set(ByVal value As Boolean)
            ' Setting this re-applies the width policy just as AutoFillWidth does.
            AutoSelfWidth_v = value
            OnAutoFillWidth()
        End Set
    End Property

    <Description("The ColumnHeaderAutoResizeStyle, applicable only when Not DataBoundItems)."),
   DefaultValue(GetType(ColumnHeaderAutoResizeStyle), "HeaderSize")>
    Public Property ColumnAutoResizeStyle() As ColumnHeaderAutoResizeStyle
        Get
            Return ColumnResizeStyle_v
        End Get
        Set(ByVal value As ColumnHeaderAutoResizeStyle)
            ColumnResizeStyle_v = value
            OnAutoFillWidth()
        End Set
    End Property

    ''' <summary>
    ''' With AutoFillWidth set, only the last column is stretched. Otherwise, when no width list is
    ''' given, the total width is shared equally and the last column takes the remainder minus one.
    ''' Example: 500 over 3 columns gives 166, 166 and 500-332-1 = 167.
    ''' </summary>
    Protected Overridable Sub ApplyPrincipalForColumnsWidths()
        If IsDataSourceItems Then
            If AutoFillWidth Then
                AdjustbyAutoFitLastColumn()
            Else

                If ModuleSystem.IsEmpty(HeaderWidthList) And Columns.Count > 0 Then
                    Dim w As Integer = GetColumnWidthsTotal()

                    Dim wColumn As Integer = Int(w / Columns.Count)
                    Dim counter = 0
                    For Each Col As ColumnHeader In Columns
                        If Columns.IndexOf(Col) = Columns.Count - 1 Then
                            Col.Width = w - counter - 1
                        Else

                            Col.Width = wColumn
                        End If
                        counter = counter + Col.Width
                    Next
                End If
            End If
        End If
    End Sub


    Public Sub RefreshColumnWidths()
        OnAutoFillWidth()
    End Sub

    ''' <summary>
    ''' Acts only when the cached scrollbar state is Both.
    ''' </summary>
    Public Sub AdjustbyAutoFitLastColumn()
        If VisibleScrollbars = ScrollBars.Both Then
            AutoFitLastColumn()
        End If
    End Sub

    ''' <summary>
    ''' Sets the control width to the sum of all column widths, plus a vertical scrollbar width when
    ''' both bars were visible. Example: columns of 100 and 150 give 250 plus the scrollbar. With no
    ''' columns the width is left alone.
    ''' </summary>
    Public Sub AdjustMyWidth()
        Dim x As Integer = (( _
                                    0 + _
                                    IIf(VisibleScrollbars = Windows.Forms.ScrollBars.Both, _
                                        System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)))
        Dim wSubItem As Integer
        Dim total As Integer = 0
        Dim columnSelected As ColumnHeader = Nothing

        Dim i As Integer = 0
        For Each col As ColumnHeader In Columns
            Dim c As Integer = Me.Columns.Count - i
            If c = 1 Then
                columnSelected = col
            End If
            wSubItem = col.Width
            total = total + col.Width
            If columnSelected Is col Then
                Me.Width = total + x
            End If
            i = i + 1
        Next


    End Sub

    ''' <summary>
    ''' In Details view only, the last column is set to the total from GetColumnWidthsTotal minus
    ''' the other columns. scrollBarWidth stays 0 here. Example: a total of 400 with others of 120
    ''' and 80 gives 200.
    ''' </summary>
    Public Sub AutoFitLastColumn()
        If Me.Columns.Count > 0 AndAlso Me.View = View.Details Then
            Dim scrollBarWidth As Integer = 0
            Dim widthOfColumns As Integer = 0
            Dim i As Integer = 0

            For Each DataGridViewColumn As ColumnHeader In Columns
                If (Me.Columns.Count - i = 1) Then
                    DataGridViewColumn.Width = GetColumnWidthsTotal() - scrollBarWidth - widthOfColumns
                Else
                    widthOfColumns = widthOfColumns + DataGridViewColumn.Width
                End If
                i = i + 1
            Next

        End If
    End Sub

#End Region

#Region "Watermarking - ColorSheme"

    <Description("The alpha value for background image."), _
    System.Configuration.DefaultSettingValue("200"), _
    DefaultValue(200)> _
    Public Property BackgroundImageTransparency() As Integer
        Get
            Return vWatermarkAlpha
        End Get
        Set(ByVal value As Integer)
            ' Clamps into the alpha range 0 to 255: 300 becomes 255 and -5 becomes 0; the
            ' watermark is then rebuilt with the new value.
            If (value > 255) Then
                value = (255)
            End If
            If (value < 0) Then
                value = (0)
            End If
            vWatermarkAlpha = value
            SetBkImage()
        End Set
    End Property

    <Description("The background image to be applied."), _
    DefaultValue(GetType(Bitmap), Nothing)> _
    Public Overloads Property BackgroundImage() As Bitmap
        Get
            Return vWatermarkImage
        End Get
        Set(ByVal value As Bitmap)
            vWatermarkImage = value
            SetBkImage()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer and from IntelliSense; it just passes through to the base property.
    ''' </summary>
    <Description("True - The background image layout to be tiled."), _
    Browsable(False), _
    EditorBrowsable(EditorBrowsableState.Never)> _
    Public Overloads Property BackgroundImageTiled() As Boolean
        Get
            Return MyBase.BackgroundImageTiled
        End Get
        Set(ByVal value As Boolean)
            MyBase.BackgroundImageTiled = value
        End Set
    End Property

    ''' <summary>
    ''' Acts only on a non-null image whose converted bitmap handle is non-zero. The structure is
    ''' copied to unmanaged memory, sent with LVM_SETBKIMAGEW, and freed after SendMessage returns,
    ''' since SendMessage is synchronous. Reading Handle creates the window if it does not exist
    ''' yet.
    ''' </summary>
    Private Sub SetBkImage()
        If BackgroundImage IsNot Nothing Then
            Dim iHbm As IntPtr = ConvertBMP(BackgroundImage)
            If iHbm <> IntPtr.Zero Then
                Dim obj As LVBKIMAGE = New LVBKIMAGE
                obj.hbm = iHbm
                obj.ulFlags = LVBKIF_TYPE_WATERMARK
                Dim pObj As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(obj))
                Marshal.StructureToPtr(obj, pObj, False)
                SafeNativeMethods.SendMessage(Me.Handle, LVM_SETBKIMAGEW, IntPtr.Zero, pObj)
                Marshal.FreeCoTaskMem(pObj)
            End If
        End If

    End Sub

#End Region

#Region "Get Item/Image at"

    ''' <summary>
    ''' Hit-tests the point and picks the image by item index or by ImageIndex, following
    ''' ItemImageSetByItemIndex. Returns Nothing when no item is hit, there is no small image list,
    ''' the index is -1, or the index is past the end.
    ''' </summary>
    Public Function GetItemImageSmallAt(x As Integer, y As Integer) As Image
        Dim item As ListViewItem = Nothing
        item = MyBase.GetItemAt(x, y)
        If item IsNot Nothing Then
            If SmallImageList IsNot Nothing Then
                Dim imgId As Integer = IIf(ItemImageSetByItemIndex, item.Index, item.ImageIndex)
                If (imgId <= SmallImageList.Images.Count - 1) AndAlso (Not imgId = -1) Then
                    Return SmallImageList.Images(imgId)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Same lookup as GetItemImageSmallAt, but against LargeImageList.
    ''' </summary>
    Public Function GetItemImageAt(x As Integer, y As Integer) As Image
        Dim item As ListViewItem = Nothing
        item = MyBase.GetItemAt(x, y)
        If item IsNot Nothing Then
            If LargeImageList IsNot Nothing Then
                Dim imgId As Integer = IIf(ItemImageSetByItemIndex, item.Index, item.ImageIndex)
                If (imgId <= LargeImageList.Images.Count - 1) AndAlso (Not imgId = -1) Then
                    Return LargeImageList.Images(imgId)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Looks the item up by position instead of by point; an index past the end gives Nothing.
    ''' </summary>
    Public Function GetItemImage(index As Integer) As Image
        Dim item As ListViewItem = Nothing
        If Items.Count - 1 >= index Then
            item = Items(index)
        End If
        If item IsNot Nothing Then
            If LargeImageList IsNot Nothing Then
                Dim imgId As Integer = IIf(ItemImageSetByItemIndex, item.Index, item.ImageIndex)
                If (imgId <= LargeImageList.Images.Count - 1) AndAlso (Not imgId = -1) Then
                    Return LargeImageList.Images(imgId)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

#End Region

    ''' <summary>
    ''' Paints the image over a BackColor-filled bitmap of the same size, then covers it with
    ''' BackColor at the transparency alpha, so higher values fade the image more; at 255 only
    ''' BackColor remains. The returned GDI bitmap handle stays valid after the managed bitmap is
    ''' disposed.
    ''' </summary>
    Private Function ConvertBMP(ByVal FromImage As Image) As IntPtr
        Dim retval As New Bitmap(FromImage.Width, FromImage.Height)
        Dim hBitmap As IntPtr = IntPtr.Zero
        Dim g As Graphics = Graphics.FromImage(retval)
        g.Clear(BackColor)
        g.DrawImage(FromImage, 0, 0, retval.Width, retval.Height)
        Dim watermark As Brush = New SolidBrush(Color.FromArgb(BackgroundImageTransparency, BackColor.R, BackColor.G, BackColor.B))
        Dim bounds As RectangleF = New RectangleF(0, 0, retval.Width, retval.Height)
        g.FillRectangle(watermark, bounds)
        g.Dispose()
        hBitmap = retval.GetHbitmap
        retval.Dispose()
        Return hBitmap

    End Function

  End Class
End Namespace
