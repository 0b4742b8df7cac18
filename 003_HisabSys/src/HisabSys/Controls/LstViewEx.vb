' Extends the WinForms ListView with grouped lists built from a DataTable and a hover "hot
' preview" card. MakeGroup clears the control and its parallel lists, adds an item column and,
' when needed, a narrow group column, then adds one item per row, with an optional image taken
' from an image field. It then hands grouping to MakeGroupDynamic and applies the collapse and
' expand options. On each mouse move, HotPreviewShow fills a lazily built panel at the
' bottom-right corner, and handlers of HotPreviewInfo can supply its text. The hit-testing helpers
' GetItemAt, HitTest, GetItemRectangle and GetNearestItemAt back the preview and the nearest-item
' and nearest-group lookups.
Imports System.ComponentModel

Namespace HisabSys.Controls
#Region "ListView - Extended"
Partial Public Class LstView
    Inherits System.Windows.Forms.ListView


#Region "HotPreview Element"
    ''' <summary>
    ''' Raised once per mouse move over an item while HotPreview is on; handlers fill Info, Title
    ''' and TitleAlign on the args, and HotPreviewShow reads them back right after the raise.
    ''' </summary>
    Public Event HotPreviewInfo As HotPreviewEventHandler
    ''' <summary>
    ''' Holds the resized copy made in AutoSize mode so it can be disposed before the next one is
    ''' shown; it stays Nothing when the resize helper returns the source image itself.
    ''' </summary>
    Private hotPreviewResizedImage_t As Image
#End Region

    'Default Method
    Public Overridable Overloads Sub MakeGroup(ByVal t As DataTable, ByVal FieldForGroup As String, ByVal FieldForItem As String, ByVal FieldForImage As String, Optional ByVal HeaderCaption As String = "", Optional ByVal enableSorting As Boolean = True)
        ' The grouping mode and creation location are recorded before anything is cleared or
        ' rebuilt, so they describe this build for the rest of the call.
        GroupType_v = eLvGroupType.SingleFixedColumnGrouping
        MyGroupCreationLocation = eGroupCreationLocation.MakeGroup
        IsDataSourceItems_v = False
        Dim watch As Stopwatch = Stopwatch.StartNew
        ' TypeOf on Nothing is False, so a Nothing table skips the whole build but still runs the
        ' auto width steps and raises AfterFillByDataSource below.
        If TypeOf (t) Is DataTable Then
            ' The displayed columns and items are cleared together with AllItems2_v, allColumns2_v
            ' and columnList so that all of them start in step. FieldImagesList is replaced, which
            ' drops every image stored by the previous build.
            Columns.Clear()
            Items.Clear()
            AllItems2_v.Clear()
            allColumns2_v.Clear()
            columnList.Clear()
            FieldImagesList = New Hashtable
            Me.ImageFieldName = FieldForImage

            ' HeaderClickAction is assigned only when it differs, so an unchanged setting is not
            ' written again.
            If enableSorting = True Then
                If Me.HeaderClickAction <> eHeaderClickFunction.Sortable Then
                    Me.HeaderClickAction = eHeaderClickFunction.Sortable
                End If
            Else
                If Me.HeaderClickAction <> eHeaderClickFunction.None Then
                    Me.HeaderClickAction = eHeaderClickFunction.None
                End If
            End If
            ' Suspends repainting while many items are added; it pairs with EndUpdate at the end
            ' of this If block.
            BeginUpdate()

            'create Single Column
            Dim HeaderText As String = ""
            ' The item column is created only when FieldForItem exists in the table. Its header is
            ' the field name unless HeaderCaption is non-empty.
            If t.Columns(FieldForItem) IsNot Nothing Then
                Dim Item_column As DataColumn = CType(t.Columns(FieldForItem), DataColumn)
                HeaderText = Item_column.ColumnName
                If Not ModuleSystem.IsEmpty(HeaderCaption) Then
                    HeaderText = HeaderCaption
                End If
                Dim clm0 As New ColumnHeader
                With clm0
                    .Text = HeaderText
                    .Width = 100
                End With

                Me.Columns.Add(clm0)
                ' columnList is keyed by the column's index in Columns, so the item column sits at
                ' position 0 and the group column at position 1. RestoreGroupColumnOfMakeGroup
                ' reads position 1.
                Me.columnList.Add(Me.Columns.IndexOf(clm0), clm0)
            End If

            'create groupcolumn
            If t.Columns(FieldForGroup) IsNot Nothing And Me.GroupOptions.UseFirstCharOnly = False Then
                If FieldForGroup.ToLower.Equals(FieldForItem.ToLower) Then

                Else
                    'make fully new column
                    Dim Item_column As DataColumn = CType(t.Columns(FieldForGroup), DataColumn)
                    HeaderText = Item_column.ColumnName
                    If ModuleSystem.IsEmpty(HeaderCaption) = False Then
                    End If
                    Dim clm As New ColumnHeader
                    With clm
                        .Text = HeaderText
                        ' A width of 10 keeps the group column almost hidden while its values stay
                        ' available for sorting.
                        .Width = 10
                    End With
                    Me.Columns.Add(clm)
                    Me.columnList.Add(Me.Columns.IndexOf(clm), clm)
                End If

            End If
            ' Runs once the columns are final and before any row is added.
            RegenerateAllColumns2()

            'create items & groups
            Dim Current_Item_key As String = ""
            Dim Current_Item_val As String = ""
            For Each dr As DataRow In t.Rows
                ' First-char mode gives the item only its text; the key is derived from the item
                ' field through SuggestGroupKey. Field values are converted to String implicitly.
                If Me.GroupOptions.UseFirstCharOnly Then
                    Current_Item_key = dr.Item(FieldForItem)
                    Current_Item_key = SuggestGroupKey(Current_Item_key)
                    Current_Item_val = dr.Item(FieldForItem)
                    Dim lvi As ListViewItem = New ListViewItem(Current_Item_val)
                    ' Items.Add returns the added item, and it is kept in _last before addLastItem
                    ' is called.
                    Me._last = Items.Add(lvi)
                    addLastItem()

                    'check image
                    If Not ModuleSystem.IsEmpty(ImageFieldName) Then
                        Dim imageString As String = dr.Item(ImageFieldName).ToString
                        If (Not ModuleSystem.IsEmpty(imageString)) Then
                            Dim imgx As Image = ZENVAREX.Images.GetImage(imageString, True)
                            If imgx IsNot Nothing Then
                                If Not IsFieldImageStored(lvi) Then AddFieldImage(lvi, imgx)
                            End If
                        End If
                    End If
                Else
                    Current_Item_key = dr.Item(FieldForGroup)
                    Current_Item_val = dr.Item(FieldForItem)
                    Dim tmpGroup As ListViewGroup = _
                        New ListViewGroup(Current_Item_key)
                    Dim oGroup As ListViewGroup = Nothing

                    Dim lvi As ListViewItem = New ListViewItem(Current_Item_val)
                    ' The group value becomes the second subitem, so it lines up with the group
                    ' column at index 1.
                    lvi.SubItems.Add(dr.Item(FieldForGroup))
                    Me._last = Items.Add(lvi)
                    addLastItem()

                    If Not ModuleSystem.IsEmpty(ImageFieldName) Then
                        Dim imageString As String = dr.Item(ImageFieldName).ToString
                        If (Not ModuleSystem.IsEmpty(imageString)) Then
                            Dim imgx As Image = ZENVAREX.Images.GetImage(imageString, True)
                            If imgx IsNot Nothing Then
                                If Not IsFieldImageStored(lvi) Then AddFieldImage(lvi, imgx)
                            End If
                        End If
                    End If
                End If


            Next

            ' Resets the change flag after the bulk add.
            Me.isItemsCountChanged = False
            ' Elapsed milliseconds divided by 1000.0 gives seconds; for example, 1530 ms prints as
            ' 1.53sec.
            Debug.WriteLine(String.Format("MakeGroup - Building list of {1} items took {0}sec.", watch.ElapsedMilliseconds / 1000.0, Items.Count))


            columnGroupingInit()

            ' Sorting is set before MakeGroupDynamic because its value is passed to that call.
            Me.Sorting = SortOrder.Ascending

            Me.MakeGroupDynamic(Me.Sorting, False)
            If Me.GroupOptions.UseFirstCharOnly Then
            End If

            IsListChanged(False, False)
            If Me.GroupsCollapsible = True Then
            End If


            ' With collapsible groups, all groups may first be collapsed, and then the first group
            ' is expanded when GroupsExpandToggled is set. The Count check keeps ExpandGroup(0)
            ' off an empty group list.
            If Me.GroupsCollapsible = True Then
                If GroupOptions.CollapsedAllInitially = True Then CollapseAll()

                If GroupsExpandToggled Then
                    If Groups.Count > 0 Then
                        ExpandGroup(0)
                    End If
                End If

            End If

            ' Group counters are shown while updates are still suspended, and EndUpdate then
            ' repaints everything once.
            ShowGroupsCounter()

            EndUpdate()
        End If
        ' These steps run even when the table was Nothing.
        OnAutoFillWidth()
        AdjustbyAutoFitLastColumn()

        ZENVAREX.Memory.Clear()
        RaiseEvent AfterFillByDataSource()
        ' For more than 200 items, pending window messages are pumped before returning; for 200 or
        ' fewer this is skipped.
        If Me.Items.Count > 200 Then
            Application.DoEvents()
        End If
        Debug.WriteLine(String.Format("MakeGroup - Building list for {2} groups of {1} items took {0}sec.", watch.ElapsedMilliseconds / 1000.0, Items.Count, Groups.Count))
    End Sub

    ''' <summary>
    ''' Matches on the item's text and the group header using VB string equality.
    ''' </summary>
    Private Function GroupMatch(ByVal item As ListViewItem, ByVal group As ListViewGroup) As Boolean
        Return item.Text = group.Header
    End Function

    ''' <summary>
    ''' Puts the item into the first existing group whose header equals the item's text. Only when
    ''' no group matches is group_p added and used, and group_p's own header is not compared. For
    ''' example, two items with text "A" and a group_p headed "A" give one group holding both items.
    ''' </summary>
    Protected Sub ToGrouping(ByVal item As ListViewItem, ByVal group_p As ListViewGroup)
        Dim matchFound As Boolean = False
        For Each g As ListViewGroup In Groups
            If GroupMatch(item, g) Then
                item.Group = g
                matchFound = True
                Exit For
            End If
        Next
        If Not matchFound Then
            Groups.Add(group_p)
            item.Group = group_p
        End If
    End Sub

    ''' <summary>
    ''' Forwards only when DataSource is a DataTable. Any other data source, such as a DataView,
    ''' leaves the list untouched.
    ''' </summary>
    Public Overridable Overloads Sub MakeGroup( _
        ByVal bs As System.Windows.Forms.BindingSource, _
        ByVal FieldForGroup As String, ByVal FieldForItem As String, ByVal FieldForImage As String, Optional ByVal HeaderCaption As String = "", Optional ByVal enableSorting As Boolean = True)
        If TypeOf (bs) Is BindingSource Then
            If TypeOf (bs.DataSource) Is DataTable Then
                MakeGroup(bs.DataSource, FieldForGroup, FieldForItem, FieldForImage, HeaderCaption, enableSorting)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-adds the group column from columnList position 1 when only the item column is shown. For
    ''' example, Columns.Count goes from 1 to 2, so CurrentColumnIndexSorted becomes 1 and the group
    ''' column becomes the sorted one.
    ''' </summary>
    Private Sub RestoreGroupColumnOfMakeGroup()
        If columnList.Count >= 2 And Columns.Count = 1 Then
            Dim clmn As ColumnHeader = CType(columnList.GetByIndex(1), ColumnHeader)
            clmn.Width = 10
            Columns.Add(clmn)
            CurrentColumnIndexSorted = Columns.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Walks back through columnList from the column's position, recursing past entries that are
    ''' not in Columns, and returns the nearest earlier column still displayed, or Nothing when none
    ''' precedes it. For example, with [A, B, C] and B hidden, looking before C skips B and returns
    ''' A.
    ''' </summary>
    Private Function FindPreviousVisibleColumn(ByVal column As ColumnHeader) As ColumnHeader
        Dim index As Integer = columnList.IndexOfValue(column)
        If index > 0 Then
            Dim prevColumn As ColumnHeader = CType(Me.columnList.GetByIndex(index - 1), ColumnHeader)
            If prevColumn IsNot Nothing AndAlso Not Columns.Contains(prevColumn) Then
                prevColumn = FindPreviousVisibleColumn(prevColumn)
            End If
            Return prevColumn
        Else

            Return Nothing
        End If
    End Function
    ' positioning method
    Private Sub ColumnRestored(ByVal column As ColumnHeader)
        Dim prevColumn As ColumnHeader = FindPreviousVisibleColumn(column)
        If prevColumn Is Nothing Then
            Columns.Insert(0, column)
        Else
            Columns.Insert(prevColumn.Index + 1, column)
        End If
    End Sub

    ''' <summary>
    ''' A call from another thread is marshalled to the UI thread with the same arguments. Invoke
    ''' blocks until MakeGroup has finished there.
    ''' </summary>
    Public Overridable Overloads Sub MakeGroupD5(ByVal t As DataTable, ByVal FieldForGroup As String, ByVal FieldForItem As String, ByVal FieldForImage As String, Optional ByVal HeaderCaption As String = "", Optional ByVal enableSorting As Boolean = True)

        If Me.InvokeRequired Then
            Dim d As New dMakeGroup(AddressOf MakeGroupD5)
            Me.Invoke(d, New Object() {t, FieldForGroup, FieldForItem, FieldForImage, HeaderCaption, enableSorting})
        Else
            MakeGroup(t, FieldForGroup, FieldForItem, FieldForImage, HeaderCaption, enableSorting)
        End If

    End Sub

    Public Sub GroupBy(ByVal columnIndex As Integer)
        If Me.InvokeRequired Then
            Dim d As New dGroupBy(AddressOf GroupBy)
            Me.Invoke(d, New Object() {columnIndex})
        Else
            ' Each item's group key joins the text of every displayed column's subitem, each part
            ' with a leading space; for example, "Ann" and "B" give " Ann B".
            For Each item As ListViewItem In Items
                Dim groupKey As String = ""
                For Each column As ColumnHeader In Columns
                    groupKey = groupKey & " " & item.SubItems(column.Index).Text
                Next
                Dim group_p As ListViewGroup = New ListViewGroup(groupKey)
                Dim fGroup As ListViewGroup = Nothing

                ' Existing groups are searched linearly by header. A new header adds a group and
                ' places the item in it, so the work grows with the number of groups times the
                ' number of items.
                For Each g As ListViewGroup In Groups
                    If g.Header = group_p.Header Then
                        fGroup = g
                        Exit For
                    End If
                Next
                If fGroup Is Nothing Then
                    Me.Groups.Add(group_p)
                    group_p.Items.Add(item)
                Else
                    fGroup.Items.Add(item)
                End If
            Next
        End If

    End Sub
#Region "HotPreview Method"
    ''' <summary>
    ''' True - Enable the Hot Preview with item info.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(False)> _
    <Description("True - Enable the Hot Preview with item info.")> _
    Public Property HotPreview() As Boolean
        Set(ByVal value As Boolean)
            HotPreview_v = value
        End Set
        Get
            Return HotPreview_v
        End Get
    End Property

    ''' <summary>
    ''' Size of Hot Preview Card.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(GetType(Size), "300,150")> _
    <Description("Size of Hot Preview Card.")> _
    Public Property HotPreviewSize() As Size
        Set(ByVal value As Size)
            ' DefaultValue affects only designer serialization and reset. The size is read again
            ' on every mouse move to place the card, but the panel's size is set only when the
            ' panel is first built.
            HotPreviewSize_v = value
        End Set
        Get
            Return HotPreviewSize_v
        End Get
    End Property

    ''' <summary>
    ''' BackColor of Hot Preview Card.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(GetType(Color), "LemonChiffon")> _
    <Description("BackColor of Hot Preview Card.")> _
    Public Property HotPreviewBackcolor() As Color
        Set(ByVal value As Color)
            ' This color is read only when the preview panel is first built, so a later change
            ' leaves an existing card as it is.
            HotPreviewBackcolor_v = value
        End Set
        Get
            Return HotPreviewBackcolor_v
        End Get
    End Property

    ''' <summary>
    ''' Corners of Hot Preview Card.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(0)> _
    <Description("Corners of Hot Preview Card.")> _
    Public Property HotPreviewCorners() As Integer
        Set(ByVal value As Integer)
            ' The corner value is applied only when the preview panel is first built.
            HotPreviewCorners_v = value
        End Set
        Get
            Return HotPreviewCorners_v
        End Get
    End Property

    ''' <summary>
    ''' Display size mode of image shows is HotPreview.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(GetType(PictureBoxSizeMode), "Zoom")> _
    <Description("Display size mode of image shows is HotPreview.")> _
    Public Property HotPreviewImageSizeMode() As PictureBoxSizeMode
        Set(ByVal value As PictureBoxSizeMode)
            ' AutoSize makes HotPreviewShow resize the image to the picture box instead of growing
            ' the box.
            HotPreviewImageSizeMode_v = value
        End Set
        Get
            Return HotPreviewImageSizeMode_v
        End Get
    End Property


    ''' <summary>
    ''' Overridable, so a subclass can act before or instead of raising HotPreviewInfo.
    ''' </summary>
    Protected Overridable Overloads Sub OnHotPreviewInfo(ByVal e As HotPreviewEventArgs)
        RaiseEvent HotPreviewInfo(Me, e)
    End Sub

    ''' <summary>
    ''' Leaving the control hides the card. When HideSelection is off and an item has focus, the
    ''' whole control is invalidated so the selection is repainted.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        If pnlPrevw IsNot Nothing Then
            pnlPrevw.Visible = False
        End If
        If Me.HideSelection = False Then
            If Me.FocusedItem IsNot Nothing Then
                Invalidate()
            End If
        End If
    End Sub

    Private Sub HotPreviewShow(ByVal e As MouseEventArgs)
        If Me.HotPreview Then
            Dim overallSize As Size = New Size(250, 120)
            ' The 250x120 size is replaced at once by HotPreviewSize. When the card is taller than
            ' the control, its height is clamped and its width scaled by the rounded ratio; for
            ' example, 300x150 in a 100-high control gives a ratio of 2, so the card becomes
            ' 200x100.
            overallSize = Me.HotPreviewSize
            If overallSize.Height > Me.Height Then
                overallSize.Width = (CInt(overallSize.Width / overallSize.Height) * Me.Height)
                overallSize.Height = Me.Height
            End If
            Dim ClientRect As Rectangle = Me.ClientRectangle
            ' The card sits at the bottom-right of the client area with an 8 px margin. For
            ' example, a client bottom of 400 and a height of 150 give Y = 242. If that top falls
            ' above Location.Y, Y becomes Height minus the card height.
            Dim pnlAreaRect As Rectangle = New Rectangle(ClientRect.Right - overallSize.Width - 8, ClientRect.Bottom - overallSize.Height - 8, overallSize.Width, overallSize.Height)
            If (ClientRect.Bottom - overallSize.Height - 8) < Me.Location.Y Then pnlAreaRect.Y = (Me.Height - pnlAreaRect.Height)

            Dim pbSize As Size = New Size(250, 120)
            ' The picture takes 40% of the card's width and its height minus 4; for example,
            ' 300x150 gives 120x146.
            pbSize = New Size(CInt(0.4 * overallSize.Width), CInt(overallSize.Height - 4))


            If pbSize.Height > Me.Height Then
                pbSize.Width = CInt(pbSize.Width / pbSize.Height) * Me.Height
                pbSize.Height = Me.Height
            End If
            '_________________________________________
            If pnlPrevw Is Nothing Then
                pnlPrevw = New Panel
                With pnlPrevw
                    .Size = overallSize
                    .BackColor = Me.HotPreviewBackcolor
                    .Corners = New CornersProperty(Me.HotPreviewCorners)
                    With .Border
                        .BorderStyle = eBorderStyle.Custom
                        .ClippedBy = eClipBorder.ByGp
                    End With
                    .AlphaByParentImage = True
                End With
                Me.Controls.Add(Me.pnlPrevw)

                picPrevw = New System.Windows.Forms.PictureBox
                With picPrevw
                    .Size = pbSize
                    .BackColor = Me.HotPreviewBackcolor

                    .Location = New Point(2, 2)
                    .SizeMode = PictureBoxSizeMode.CenterImage
                End With
                Me.pnlPrevw.Controls.Add(Me.picPrevw)

                lbl1 = New Label
                With lbl1
                    .AutoEllipsis = True
                    .TextOffset = New Point(2, 5)
                    .Font = New Font(.Font.FontFamily, .Font.Size, FontStyle.Bold)
                    .Corners = New CornersProperty(10)
                    .BackTransparent = eBackTransparent.Parent
                    .Border.BorderStyle = eBorderStyle.Custom
                End With
                Me.pnlPrevw.Controls.Add(Me.lbl1)
                lbl2 = New Label
                With lbl2
                    .AutoSize = False
                End With
                Me.pnlPrevw.Controls.Add(Me.lbl2)
            End If


            If pnlPrevw IsNot Nothing Then
                Dim li As ListViewItem = Nothing
                ' li stays Nothing when the pointer is not over an item, and the card is then
                ' hidden further down.
                If Me.GetItemAt(e.X, e.Y) IsNot Nothing Then
                    li = Me.GetItemAt(e.X, e.Y)
                    Dim indx As Integer = li.Index
                End If

                If li IsNot Nothing Then

                    If pnlPrevw.Visible = False Then pnlPrevw.Visible = True
                    ' IIf evaluates both branches. This text is set again from li.Text below, and
                    ' a handler's Title can replace it.
                    lbl1.Text = IIf(ModuleSystem.IsEmpty(li.Text.ToString()), "NA", li.Text)

                    If picPrevw IsNot Nothing Then
                        ' The picture box is cleared before the previous resized image is
                        ' disposed, so it never shows a disposed image.
                        picPrevw.Image = Nothing
                        If hotPreviewResizedImage_t IsNot Nothing Then
                            hotPreviewResizedImage_t.Dispose()
                            hotPreviewResizedImage_t = Nothing
                        End If
                        Dim img As Image = Nothing
                        ' The image under the pointer is tried first; the stored field image is
                        ' the fallback when ImageFieldName is set.
                        img = Me.GetItemImageAt(e.X, e.Y)
                        If img Is Nothing And Not ModuleSystem.IsEmpty(Me.ImageFieldName) Then
                            img = Me.GetFieldImage(li)
                        End If

                        If img IsNot Nothing Then
                            ' In AutoSize mode the box keeps its current SizeMode and gets a copy
                            ' resized to its size. A new copy is kept so that the next move can
                            ' dispose it. Other modes are applied to the box directly.
                            Select Case Me.HotPreviewImageSizeMode
                                Case PictureBoxSizeMode.AutoSize
                                    Dim resized As Image = ZENVAREX.Images.ResizeImage(CType(img, Bitmap), picPrevw.Size, True)
                                    If resized IsNot img Then hotPreviewResizedImage_t = resized
                                    img = resized
                                    picPrevw.Image = img
                                Case Else
                                    picPrevw.SizeMode = Me.HotPreviewImageSizeMode
                                    picPrevw.Image = img
                            End Select
                        End If
                        picPrevw.Visible = img IsNot Nothing
                    End If

                    Dim ptmp As Point = New Point(pnlAreaRect.X, pnlAreaRect.Y)
                    ' Location and size are assigned only when they differ, so a move over the
                    ' same item does not lay out the card again.
                    If pnlPrevw.Location.Equals(ptmp) = False Then pnlPrevw.Location = ptmp
                    ' The title band starts right of the picture at y = 8, is 22 px high and
                    ' leaves an 8 px right margin. For example, a picture at x 2 with width 120 in
                    ' a 300-wide card gives x = 122 and width = 170.
                    Dim lbl1Rect As Rectangle = New Rectangle(picPrevw.Location.X + picPrevw.Width, 8, pnlPrevw.Width - (picPrevw.Location.X + picPrevw.Width + 8), 22)
                    If lbl1.Location.Equals(lbl1Rect.Location) = False Then
                        With lbl1
                            .Location = lbl1Rect.Location
                            .Size = lbl1Rect.Size
                            .BackColor = Color.Navy
                            .ForeColor = Color.White
                        End With
                    End If
                    ' The info label sits 1 px below the title and 2 px right of the picture, and
                    ' fills the rest of the height minus 8. For example, a title at y 8 with
                    ' height 22 gives y = 31 and height 150 - 38 = 112. Its size is reapplied only
                    ' together with a location change.
                    Dim lbl2Rect As Rectangle = New Rectangle(picPrevw.Location.X + picPrevw.Width + 2, lbl1.Location.Y + lbl1.Height + 1, pnlPrevw.Width - (picPrevw.Location.X + picPrevw.Width + 8), pnlPrevw.Height - (lbl1.Location.Y + lbl1.Height + 8))
                    If lbl2.Location.Equals(lbl2Rect.Location) = False Then
                        lbl2.Location = New Point(lbl2Rect.Location)
                        lbl2.Size = New Size(lbl2Rect.Size)
                    End If
                    lbl2.Text = ""
                    lbl1.Text = li.Text

                    ' The args carry the hovered item's index. When a handler leaves Info as
                    ' Nothing, the info label stays empty and the title keeps the item text.
                    Dim HPea As HotPreviewEventArgs = New HotPreviewEventArgs(li.Index)
                    Me.OnHotPreviewInfo(HPea)
                    If Not HPea.Info Is Nothing Then
                        lbl2.Text = HPea.Info
                        If pnlPrevw.Visible = False Then pnlPrevw.Visible = True
                        If ModuleSystem.IsEmpty(HPea.Title) = False Then
                            lbl1.Text = HPea.Title
                        End If
                        lbl1.TextAlign = HPea.TitleAlign
                    End If
                End If

                pnlPrevw.Visible = Not li Is Nothing

                If li IsNot Nothing Then
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' In Details view the first hover over an item invalidates only its bounds and tags it, so
    ''' later moves over it do not repaint it again. The tag is set after Invalidate because
    ''' Invalidate raises OnInvalidated, which clears every item's tag. Because Tag serves as this
    ''' marker, any other value stored in Tag is lost.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Me.View = View.Details And Me.SkipSubItemsPainting = False Then
            Dim li As ListViewItem = Me.GetItemAt(e.X, e.Y)
            If li IsNot Nothing Then
                If li.Tag Is Nothing Then
                    Me.Invalidate(li.Bounds)
                    li.Tag = "tagged"
                    Debug.WriteLine("Reprint Item.Index = " & li.Index.ToString & " (" & li.Text & ")")
                End If
            End If
        End If
        HotPreviewShow(e)
        Dim col As ColumnHeader = Nothing
        ' Resolves which column lies under the pointer as well as which item.
        Dim lvItem As ListViewItem = Me.GetItemAt(e.X, e.Y, col)
        If Not col Is Nothing Then
        End If
    End Sub

    ''' <summary>
    ''' Clears every item's repaint marker in Details view; the loop stops at the first Nothing
    ''' entry.
    ''' </summary>
    Protected Overrides Sub OnInvalidated(ByVal e As InvalidateEventArgs)
        MyBase.OnInvalidated(e)
        If Me.View = View.Details And Me.SkipSubItemsPainting = False Then
            For Each li As ListViewItem In Me.Items
                If li Is Nothing Then Return
                li.Tag = Nothing
            Next
        End If
    End Sub

    Protected Overrides Sub OnColumnWidthChanged(ByVal e As ColumnWidthChangedEventArgs)
        MyBase.OnColumnWidthChanged(e)
        ' A column width change repaints the whole list, which also clears the repaint markers.
        If Me.View = View.Details Then Me.Invalidate()
    End Sub


    ''' <summary>
    ''' Hidden from the designer and from serialization, and settable only inside the class.
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property MouseMoveHitTest() As LvHitTestInfo
        Get
            Return mouseMoveHitTest_v
        End Get
        Private Set(ByVal mmht As LvHitTestInfo)
            mouseMoveHitTest_v = mmht
        End Set
    End Property

    ''' <summary>
    ''' hitColumn is reset first, so callers get Nothing whenever no subitem was hit. The column is
    ''' found by the subitem's position, which assumes the subitems and Columns share the same
    ''' order.
    ''' </summary>
    Public Overloads Function GetItemAt(ByVal x As Integer, ByVal y As Integer, ByRef hitColumn As ColumnHeader) As ListViewItem
        hitColumn = Nothing

        Dim mmht As ListViewHitTestInfo = HitTest(x, y)
        If mmht.Item Is Nothing Then Return Nothing
        If mmht.SubItem IsNot Nothing Then
            Dim col As Integer = mmht.Item.SubItems.IndexOf(mmht.SubItem)
            hitColumn = Me.GetColumn(col)
        End If
        Return mmht.Item
    End Function

    ''' <summary>
    ''' Returns Nothing for an index below 0 or at or past Count, while GetColumn below does no
    ''' bounds check.
    ''' </summary>
    Public Overridable Function GetItem(ByVal index As Integer) As ListViewItem
        If index < 0 Then Return Nothing
        If index >= Items.Count Then Return Nothing
        Return Items.Item(index)
    End Function

    Public Overridable Function GetColumn(ByVal index As Integer) As ColumnHeader
        Return Columns.Item(index)
    End Function

    ''' <summary>
    ''' An ArgumentOutOfRangeException becomes an empty result, so callers test .Item instead of
    ''' catching. Because this is Shadows, a call through a base ListView reference reaches the base
    ''' HitTest.
    ''' </summary>
    Public Shadows Function HitTest(ByVal x As Integer, ByVal y As Integer) As ListViewHitTestInfo
        Try
            Return MyBase.HitTest(x, y)
        Catch aore As ArgumentOutOfRangeException
            Return New ListViewHitTestInfo(Nothing, Nothing, ListViewHitTestLocations.None)
        End Try
    End Function

    ''' <summary>
    ''' Returns Rectangle.Empty for a negative index, an empty list, an index outside Items, or an
    ''' index past the end of AllItems2_v. Bounds come from AllItems2_v, which is regenerated first
    ''' when the list has changed.
    ''' </summary>
    Private Function GetItemRectangle(ByVal index As Integer) As Rectangle
        If index < 0 Then
            Return Rectangle.Empty
        ElseIf Me.Items.Count > 0 Then
            Debug.WriteLine("{2}.GetItemRectangle({1}) # 309, AllItems2_v.Count = {0}", AllItems2_v.Count, index, Me.Name)
            If Me.IsListChanged(False, False) Then Me.RegenerateAllItems2()
            If ModuleSystem.Between(index, 0, Items.Count - 1) Then
                If AllItems2_v.Count - 1 >= index Then
                    Debug.WriteLine("{2}.GetItemRectangle({1}) # 320, Bounds = {0}", AllItems2_v.Item(index).Bounds, index, Me.Name)
                    Return AllItems2_v.Item(index).Bounds
                Else
                    Return Rectangle.Empty
                End If
            Else
                Return Rectangle.Empty
            End If
        Else
            Return Rectangle.Empty
        End If
    End Function

    ''' <summary>
    ''' An exact hit is tried first. Otherwise a band is built at the pointer's Y, with the first
    ''' item's X and width and twice its height. If the band starts at or above the middle item's
    ''' top, only the first half is scanned; for example, with 10 items mid is 5, so items 0..5 are
    ''' scanned, and otherwise items 5..9.
    ''' </summary>
    Friend Function GetNearestItemAt(ByVal x As Integer, ByVal y As Integer) As ListViewItem
        Dim item As ListViewItem = GetItemAt(x, y)
        If item Is Nothing AndAlso Me.Items.Count > 0 Then
            'no item at location
            'find the nearest item
            Dim p As Point = New Point(x, y)
            Dim rect1 As Rectangle = GetItemRectangle(0)
            Dim x1 As Integer = rect1.Location.X
            Dim mid As Integer = CInt(Math.Floor(Me.Items.Count / 2))
            Dim rect2 As Rectangle = GetItemRectangle(mid)
            Dim newrect As Rectangle = New Rectangle(x1, p.Y, rect1.Width, rect1.Height * 2)
            Dim start_t As Integer
            Dim [end] As Integer
            If newrect.Y <= rect2.Y Then
                'we must look in the first half
                start_t = 0
                [end] = CType(IIf(mid > Me.Items.Count - 1, Me.Items.Count - 1, mid), Integer)
            Else
                'we must look at the second half
                start_t = CType(IIf(mid < 0, 0, mid), Integer)
                [end] = Me.Items.Count - 1
            End If
            Dim hti As ListViewHitTestInfo = HitTest(p.X, p.Y)
            Dim itemRect As Rectangle
            If hti IsNot Nothing Then
                ' The scan returns the first item whose bounds contain the point, or whose
                ' rectangle meets the band and hit-tests to an item. When none qualifies, the last
                ' index of the range is used, so a non-empty list always yields an item.
                For x_ As Integer = start_t To [end]
                    Dim LI As ListViewItem = Items(x_)
                    If LI.Bounds.Contains(p) Then
                        item = LI
                        Exit For
                    Else
                        itemRect = GetItemRectangle(LI.Index)
                        If itemRect.IntersectsWith(newrect) Then
                            hti = HitTest(itemRect.X, itemRect.Y)
                            If hti IsNot Nothing And hti.Item IsNot Nothing Then
                                item = hti.Item
                                Exit For
                            End If
                        End If
                    End If
                Next
                If item Is Nothing Then
                    item = Items([end])
                End If
            End If
        End If
        Return item
    End Function
    ''' <summary>
    ''' Linear search the nearest listview item from point (x, y)
    ''' </summary>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shadows Function GetNearestItemGroupAt(ByVal x As Integer, ByVal y As Integer) As ListViewGroup
        Dim g As ListViewGroup = Nothing
        g = GetItemGroupAt(x, y)
        If g Is Nothing Then
            Dim item As ListViewItem = GetNearestItemAt(x, y)
            If TypeOf item Is ListViewItem Then
                Dim itemg As ListViewGroup = item.Group
                If TypeOf itemg Is ListViewGroup Then
                    g = itemg
                End If
            End If
        End If
        Return g
    End Function

#End Region

    ''' <summary>
    ''' Runs only when IsListChanged reports a change, and updates the count and widths before
    ''' rebuilding the column and item lists.
    ''' </summary>
    Public Sub RebuildAllBase()
        If Me.IsListChanged(False, False) Then
            DisplayListCount()
            OnAutoFillWidth()
            RegenerateAllColumns2()
            RegenerateAllItems2()
        End If
    End Sub

    ''' <summary>
    ''' Each call creates a new strip and attaches cms_Opening to that strip's Opening event, then
    ''' makes it the control's context menu.
    ''' </summary>
    Private Sub menu_ex()
        oGroupMenuSTRIP_t = ZENVAREX.Menus.getNewContextMenuStrip()

        ContextMenuStrip = oGroupMenuSTRIP_t
        AddHandler ContextMenuStrip.Opening, AddressOf cms_Opening
    End Sub

End Class


#End Region


End Namespace
