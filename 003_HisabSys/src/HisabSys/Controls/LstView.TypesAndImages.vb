Imports System.ComponentModel

Namespace HisabSys.Controls
Partial Public Class LstView
    Inherits ListView

#Region "class SurroundingClass"
    ''' <summary>
    ''' Draws into an off-screen buffer sized to g's visible clip and copies it onto g after each
    ''' shape. g must stay valid for as long as this object draws.
    ''' </summary>
    Public Class SurroundingClass
        Private g As Graphics
        Private buffer As BufferedGraphics
        Private context As BufferedGraphicsContext
        Private def_color As System.Drawing.Color

        Public Sub New(ByVal gCon As Graphics, ByVal dC As Color)
            g = gCon
            ' You might need to dispose previous allocated buffer
            Dim mSize As Size = New Size(CInt(Math.Ceiling(g.VisibleClipBounds.Width)), CInt(Math.Ceiling(g.VisibleClipBounds.Height)))
            ' BufferedGraphicsManager.Current is the application-wide context, so setting
            ' MaximumBuffer here changes it for every other user of that context as well.
            context = BufferedGraphicsManager.Current
            context.MaximumBuffer = mSize
            ' The buffer covers the visible clip size starting at g's RenderingOrigin. Anything
            ' drawn outside that area is lost when the buffer is rendered.
            buffer = context.Allocate(g, New Rectangle(g.RenderingOrigin, mSize)) 'range for the x and y of rect
            ' Clearing to the control color makes untouched buffer pixels match the default
            ' control background when the whole buffer is copied to g.
            buffer.Graphics.Clear(SystemColors.Control) 'add for detection

            def_color = dC

        End Sub

        Public Sub dEllipse(ByVal rect As Rectangle, ByVal c As Color, ByVal w As Integer, ByVal fill As Boolean)
            If fill Then
                Dim b As Brush = New SolidBrush(c)
                buffer.Graphics.FillEllipse(b, rect)
                b.Dispose() 'this prevents a huge memory leak that would crash the system!
            Else
                Dim p As Pen = New Pen(c, w)
                buffer.Graphics.DrawEllipse(p, rect)
                p.Dispose()
            End If
            ' Every call copies the entire buffer onto g, so each ellipse costs a full-surface
            ' render.
            Render()
        End Sub

        Private Sub Render()
            buffer.Render(g)
        End Sub


    End Class
#End Region

    ''' <summary>
    ''' Sorts ListViewGroup objects only; the casts fail for any other type.
    ''' </summary>
    Private Class ListViewGroupSorter_extra
        Implements IComparer
        Private order As SortOrder

        ''' <param name="theOrder"></param>
        Public Sub New(ByVal theOrder As SortOrder)
            Me.order = theOrder
        End Sub

        ''' <summary>
        ''' Compares the groups by header value, using the saved sort
        ''' order to return the proper value.
        ''' </summary>
        ''' <param name="x">First ListViewGroup</param>
        ''' <param name="y">Second ListViewGroup</param>
        ''' <returns>The result of the comparison</returns>
        Public Function Compare(ByVal x As [Object], ByVal y As [Object]) As Integer Implements IComparer.Compare
            ' String.Compare is culture-sensitive and places Nothing before any header. Any order
            ' other than Ascending, including None, sorts descending.
            Dim result As Integer = [String].Compare(DirectCast(x, ListViewGroup).Header, DirectCast(y, ListViewGroup).Header)

            If Me.order = SortOrder.Ascending Then
                Return result
            Else
                Return -result
            End If
        End Function
    End Class

    ''' <summary>
    ''' Implements the manual sorting of items by columns.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer

        Private order As SortOrder

        ''' <summary>
        ''' Class constructor.
        ''' </summary>
        ''' <param name="theOrder"></param>
        ''' <remarks>
        ''' The single parameter is the order in which to sort the column values. The column displayed
        ''' in this ListView will be sorted in alphabetical order.
        ''' </remarks>
        Public Sub New(ByVal theOrder As SortOrder)
            Me.col = 0
            Me.order = theOrder
        End Sub

        ''' <summary>
        ''' Class constructor.
        ''' </summary>
        ''' <remarks>
        ''' This version of the constructor does not expect any parameters. Here the column displayed
        ''' in this ListView will be sorted in ascending alphabetical order.
        ''' </remarks>
        Public Sub New()
            Me.col = 0
            Me.order = SortOrder.Ascending
        End Sub

        ''' <summary>
        ''' Class constructor.
        ''' </summary>
        ''' <param name="column"></param>
        ''' <param name="order"></param>
        ''' <remarks>
        ''' The parameters are the index of the column to be sorted, and the order in which to sort
        ''' the values in that column. You can change the column number and the order in which this
        ''' column is sorted on the fly.
        ''' </remarks>
        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            Me.col = column
            Me.order = order
        End Sub

        ''' <summary>
        ''' Compares the group by two different column values.
        ''' </summary>
        ''' <param name="x">First item to compare</param>
        ''' <param name="y">Second item to compare</param>
        ''' <returns>The result of the comparison</returns>
        Public Function Compare(ByVal x As [Object], ByVal y As [Object]) As Integer Implements IComparer.Compare
            ' col must be a valid subitem index for both items, and column 0 is the item's own
            ' text. Any order other than Ascending sorts descending.
            Dim result As Integer = [String].Compare(DirectCast(x, ListViewItem).SubItems(Me.col).Text, DirectCast(y, ListViewItem).SubItems(Me.col).Text)

            If Me.order = SortOrder.Ascending Then
                Return result
            Else
                Return -result
            End If
        End Function
    End Class

    Public Class BeforeSortingEventArgs
        Inherits CancellableEventArgs

        Public Handled As Boolean

        Public ColumnToGroupBy As ColumnHeader

        Public GroupByOrder As SortOrder

        Public ColumnToSort As ColumnHeader

        ''' <summary>
        ''' Order in which the column is sorted
        ''' </summary>
        Public SortOrder As SortOrder


        ''' <summary>
        ''' Use this constructor if you wish to sort and group by the same column
        ''' </summary>
        ''' <param name="column"></param>
        ''' <param name="order"></param>
        Public Sub New(ByVal column As ColumnHeader, ByVal order As SortOrder)
            ' Sorting and grouping share one column and one order.
            Me.ColumnToGroupBy = column
            Me.GroupByOrder = order
            Me.ColumnToSort = column
            Me.SortOrder = order
        End Sub

        ''' <summary>
        ''' Use this constructor if sorting and grouping by separate columns
        ''' </summary>
        ''' <param name="groupColumn"></param>
        ''' <param name="groupOrder"></param>
        ''' <param name="column"></param>
        ''' <param name="order"></param>
        Public Sub New(ByVal groupColumn As ColumnHeader, ByVal groupOrder As SortOrder, ByVal column As ColumnHeader, ByVal order As SortOrder)
            Me.ColumnToGroupBy = groupColumn
            Me.GroupByOrder = groupOrder
            Me.ColumnToSort = column
            Me.SortOrder = order
        End Sub

    End Class

    ''' <summary>
    ''' Informs the calling class that Sorting has been done
    ''' </summary>
    Public Class AfterSortingEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' This is a read-only snapshot of the group and sort settings; the fields are set only in
        ''' the constructors.
        ''' </summary>
        Private columnToGroupBy_v As ColumnHeader
        Private groupByOrder_v As SortOrder
        Private columnToSort_v As ColumnHeader
        Private sortOrder_v As SortOrder

        ''' <param name="groupColumn"></param>
        ''' <param name="groupOrder"></param>
        ''' <param name="column"></param>
        ''' <param name="order"></param>
        Public Sub New(ByVal groupColumn As ColumnHeader, ByVal groupOrder As SortOrder, ByVal column As ColumnHeader, ByVal order As SortOrder)
            columnToGroupBy_v = groupColumn
            groupByOrder_v = groupOrder
            columnToSort_v = column
            sortOrder_v = order
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="AfterSortingEventArgs"/> class.
        ''' </summary>
        ''' <param name="args"></param>
        Public Sub New(ByVal args As BeforeSortingEventArgs)
            ' Values are copied at construction, so later changes to args are not seen here. The
            ' ColumnHeader objects themselves are shared, not copied.
            Me.columnToGroupBy_v = args.ColumnToGroupBy
            Me.groupByOrder_v = args.GroupByOrder
            Me.columnToSort_v = args.ColumnToSort
            Me.sortOrder_v = args.SortOrder
        End Sub

        Public ReadOnly Property ColumnToGroupBy() As ColumnHeader
            Get
                Return columnToGroupBy_v
            End Get
        End Property

        Public ReadOnly Property GroupByOrder() As SortOrder
            Get
                Return groupByOrder_v
            End Get
        End Property

        Public ReadOnly Property ColumnToSort() As ColumnHeader
            Get
                Return columnToSort_v
            End Get
        End Property

        Public ReadOnly Property SortOrder() As SortOrder
            Get
                Return sortOrder_v
            End Get
        End Property
    End Class

    Private Delegate Sub AfterFillByDataSourceEventHandler()


#Region "Dinamic Control"
    Public Enum eHeaderClickFunction
        ''' <summary>No function</summary>
        None = 0
        ''' <summary>Future</summary>
        Sortable = 1
        ''' <summary>Future</summary>
        ColumnGrouping = 2
    End Enum

    ''' <summary>
    ''' Indicates Position of State Image
    ''' </summary>
    Public Enum eStateImageVAlign
        ''' <summary>Indicates Top Position</summary>
        Top
        ''' <summary>Indicates Middle Position</summary>
        Mid
        ''' <summary>Indicates Bottom Position</summary>
        Bottom
    End Enum

    Public Enum eGridTypeLv
        Both
        Vertical
        Horizontal
    End Enum

    ''' <summary>
    ''' Creates the Up and Down Arrow ImageList used for showing the sort order
    ''' </summary>
    Protected Overridable Sub MakeSortIndicatorImages_forCulumns()
        ' In the designer no images are built and SmallImageList_cols is left as it was.
        If DesignMode Then Return

        ' An existing list is reused with whatever ImageSize it already has. Only a newly created
        ' list gets 16x16 at 32-bit depth.
        Dim il As ImageList = SmallImageList_cols
        If il Is Nothing Then
            il = New ImageList()
            il.ImageSize = New Size(16, 16)
            il.ColorDepth = ColorDepth.Depth32Bit
        End If

        'calculate the size and position of the arrow image
        Dim w As Integer = CInt(il.ImageSize.Width / 2)
        Dim h As Integer = CInt(il.ImageSize.Height / 2 - 1)
        Dim arrowH As Integer = w - 2
        Dim arrowW As Integer = CInt(arrowH / 2)

        'if the up arrow image needs to be made
        If il.Images.IndexOfKey(SORT_INDICATOR_UP_KEY) = -1 Then
            ' For 16x16 the up arrow is the triangle (2,10), (8,3), (14,10): a flat base with the
            ' tip above it.
            Dim LeftArrowP1 As New Point(w - arrowH, (h + arrowW))
            Dim TopArrowP2 As New Point(w, (h - arrowW - 1))
            Dim RightArrowP3 As New Point((w + arrowH), (h + arrowW))

            il.Images.Add(SORT_INDICATOR_UP_KEY, MakeTriangleBitmap(il.ImageSize, New Point() {LeftArrowP1, TopArrowP2, RightArrowP3}))
        End If

        'if the down arrow image needs to be made
        If il.Images.IndexOfKey(SORT_INDICATOR_DOWN_KEY) = -1 Then
            ' For 16x16 the down arrow is (2,4), (8,10), (14,4), the up arrow's base and tip
            ' swapped vertically.
            Dim LeftArrowP1 As New Point(w - arrowH, (h - arrowW))
            Dim TopArrowP2 As New Point(w, (h + arrowW))
            Dim RightArrowP3 As New Point((w + arrowH), (h - arrowW))

            il.Images.Add(SORT_INDICATOR_DOWN_KEY, MakeTriangleBitmap(il.ImageSize, New Point() {LeftArrowP1, TopArrowP2, RightArrowP3}))
        End If

        ' Storing the list back lets later calls find both keys and skip rebuilding.
        Me.SmallImageList_cols = il
    End Sub


#Region "Functions"
    ''' <summary>
    ''' Holds one item's state icon and item image together with the rectangle each is drawn in, as
    ''' built by GetBmpsAndRectangles.
    ''' </summary>
    Friend Structure sLvItemAttrib

        Public bmpSta As Bitmap
        Public rectBmpSta As Rectangle
        Public bmp As Bitmap
        Public rectBmp As Rectangle


        Public Sub New(ByVal bmpSta As Bitmap, ByVal rectBmpSta As Rectangle, ByVal bmp As Bitmap, ByVal rectBmp As Rectangle)

            Me.bmpSta = Nothing
            Me.bmp = Nothing
            Me.rectBmpSta = Rectangle.Empty
            Me.rectBmp = Rectangle.Empty
            Me.bmpSta = bmpSta
            Me.bmp = bmp
            Me.rectBmpSta = rectBmpSta
            Me.rectBmp = rectBmp

        End Sub

        Public Function BmpRectangle() As Rectangle
            Return rectBmp
        End Function
        Public Function StateIconRectangle() As Rectangle
            Return rectBmpSta
        End Function
        Public Function BmpImage() As Bitmap
            Return bmp
        End Function
        Public Function BmpStateIcon() As Bitmap
            Return bmpSta
        End Function

    End Structure

#End Region
    ''' <summary>
    ''' Future
    ''' </summary>
    Private Delegate Function EnumWinCallBack(ByVal hwnd As IntPtr, ByVal lParam As IntPtr) As Boolean

#Region "Color Drawing Functions"

    ''' <summary>
    ''' DefaultValue only tells the designer which value not to serialize. The backing field still
    ''' starts at 0, not 2, until something sets it.
    ''' </summary>
    <DefaultValue(2)>
    <Description("Adjust the y position of image.")>
    Public Property ImageTopAdjuster As Integer
        Get
            Return ImageTopAdjuster_v
        End Get
        Set(value As Integer)
            ' Negative values are clamped to 0, so the offset only ever moves images right or
            ' down.
            If value < 0 Then value = 0
            ImageTopAdjuster_v = value
        End Set
    End Property

    ''' <summary>
    ''' does not get specific rectangle od system It sets rectangle of
    ''' image which will be drawn over it
    ''' </summary>
    ''' <param name="r"></param>
    ''' <returns></returns>
    Private Function GetCheckBoxRectangle(ByVal r As Rectangle) As Rectangle
        Dim [oR] As Rectangle = Nothing
        ' x := top.left.x y := top.left.y
        If Me.CheckBoxes Then
            ' The checkbox area is a square with sides equal to the system scroll thumb height. It
            ' sits 3 pixels in from the left, with its top 6 pixels above the row midpoint.
            ' Example: r.Y = 20 and Height = 17 give CInt(22.5) = 22, because CInt rounds halves
            ' to even.
            [oR] = New Rectangle(r.X + 3, CInt(r.Y + (r.Height / 2) - 6), SystemInformation.VerticalScrollBarThumbHeight, SystemInformation.VerticalScrollBarThumbHeight)
        Else
            ' With checkboxes off the caller gets Rectangle.Empty, a zero-size rectangle at the
            ' origin.
            [oR] = Rectangle.Empty
        End If
        Return [oR]
    End Function

    Private Sub CalculateBmpsAndRects(ByVal itm As ListViewItem, ByRef bmpSta As Bitmap, ByRef rectBmpSta As Rectangle, ByRef bmp As Bitmap, ByRef rectBmp As Rectangle)

        ' Besides filling the ByRef outputs, this keeps the result in MyBmpsRects, which therefore
        ' always holds the last item computed.
        MyBmpsRects = GetBmpsAndRectangles(itm)
        bmpSta = MyBmpsRects.BmpStateIcon()
        rectBmpSta = MyBmpsRects.StateIconRectangle()


        bmp = MyBmpsRects.BmpImage()
        rectBmp = MyBmpsRects.BmpRectangle()


    End Sub


    ''' <summary>
    ''' Returns the bounds of the item icon and/or State image for the given ListViewItem.
    ''' Also returns the image which needs to be drawn.
    ''' </summary>
    ''' <param name="itm"></param>
    ''' <returns></returns>
    Private Function GetBmpsAndRectangles(ByVal itm As ListViewItem) As sLvItemAttrib


        ' Every call allocates new Bitmap instances for the state icon and the item image. The
        ' caller owns them, and nothing here caches them.
        Dim bmpState As Bitmap = Nothing
        Dim rectState As Rectangle = Rectangle.Empty

        Dim bmpImage As Bitmap = Nothing
        Dim rectImage As Rectangle = Rectangle.Empty

        Dim iRct As Rectangle = New Rectangle()
        Dim lvi As ListViewItem

        iRct = itm.GetBounds(ItemBoundsPortion.Icon)

        If Me.StateImageList IsNot Nothing = True Then
            If Me.StateImageList.Images.Count > 0 Then
                ' Only state indices 0 and 1 get a state icon. Any other index leaves bmpState
                ' Nothing and rectState empty, so the item image is then placed with zero state
                ' offset.
                If itm.StateImageIndex = 0 OrElse itm.StateImageIndex = 1 Then
                    bmpState = New Bitmap(Me.StateImageList.Images(itm.StateImageIndex), Me.StateImageList.ImageSize.Width, Me.StateImageList.ImageSize.Height)
                    Select Case Me.View
                        Case View.LargeIcon
                            Select Case Me.StateImageVAlign
                                Case eStateImageVAlign.Top
                                    rectState = New Rectangle(iRct.X, itm.Bounds.Y + Me.ImageTopAdjuster, bmpState.Width, bmpState.Height)
                                Case eStateImageVAlign.Mid
                                    ' Mid centres the icon in the item bounds. Example: Bounds.Y =
                                    ' 100, Height = 70, a 16-pixel icon and adjuster 2 give Y =
                                    ' 100 + 27 + 2 = 129.
                                    rectState = New Rectangle(iRct.X, itm.Bounds.Y + CInt((itm.Bounds.Height - bmpState.Height) / 2) + Me.ImageTopAdjuster, bmpState.Width, bmpState.Height)
                                Case eStateImageVAlign.Bottom
                                    rectState = New Rectangle(iRct.X, itm.Bounds.Y + (itm.Bounds.Height - bmpState.Height) + Me.ImageTopAdjuster, bmpState.Width, bmpState.Height)
                            End Select
                            ' Without a LargeImageList the chosen alignment is ignored and the
                            ' icon always sits at the top.
                            If Me.LargeImageList Is Nothing Then
                                rectState = New Rectangle(iRct.X, itm.Bounds.Y + Me.ImageTopAdjuster, bmpState.Width, bmpState.Height)
                            End If

                        Case View.Tile
                            Select Case Me.StateImageVAlign
                                Case eStateImageVAlign.Top
                                    rectState = New Rectangle(iRct.X, itm.Bounds.Y + Me.ImageTopAdjuster, bmpState.Width, bmpState.Height)
                                Case eStateImageVAlign.Mid
                                    rectState = New Rectangle(iRct.X, itm.Bounds.Y + CInt((itm.Bounds.Height - bmpState.Height) / 2) + Me.ImageTopAdjuster, bmpState.Width, bmpState.Height)


                                Case eStateImageVAlign.Bottom
                                    rectState = New Rectangle(iRct.X, itm.Bounds.Y + (itm.Bounds.Height - bmpState.Height) + Me.ImageTopAdjuster, bmpState.Width, bmpState.Height)
                            End Select

                        Case View.Details
                            'Also correct the stateimage drawings for the detail view
                            rectState = New Rectangle(itm.Bounds.X + Me.ImageTopAdjuster + 2, itm.Bounds.Y, bmpState.Width, bmpState.Height)

                        Case View.SmallIcon, View.List
                            rectState = New Rectangle(itm.Bounds.X, itm.Bounds.Y, bmpState.Width, bmpState.Height)

                    End Select
                End If
            End If
        End If


        rectImage = itm.Bounds
        ' This placement, diagonally past the state icon and the same size, is what gets returned
        ' when the current view has no image list. With no state icon it is an empty rectangle.
        rectImage = New Rectangle(rectState.X + rectState.Width, rectState.Y + rectState.Height, rectState.Width, rectState.Height)

        Dim normalImages As Boolean = True

        lvi = itm

        Select Case Me.View


            Case View.Tile, View.LargeIcon

                If Me.LargeImageList IsNot Nothing = True Then
                    ' IIf evaluates both arguments and returns Object, so CInt converts the chosen
                    ' value. ItemImageSetByItemIndex picks the image by the item's position
                    ' instead of its ImageIndex.
                    Dim c As Integer = CInt(IIf(Me.ItemImageSetByItemIndex, lvi.Index, lvi.ImageIndex))
                    ' An index outside 0..Count-1 gets a blank bitmap of the list's image size, so
                    ' the rectangle still has the right size but shows nothing.
                    If c <= Me.LargeImageList.Images.Count - 1 AndAlso c <> -1 Then
                        bmpImage = New Bitmap(Me.LargeImageList.Images(c), Me.LargeImageList.ImageSize.Width, Me.LargeImageList.ImageSize.Height)
                        normalImages = True
                    Else
                        ' A new Bitmap of this size is 32bpp ARGB with every pixel zero, so it is
                        ' fully transparent.
                        bmpImage = New Bitmap(Me.LargeImageList.ImageSize.Width, Me.LargeImageList.ImageSize.Height)
                    End If

                    Select Case View
                        Case View.LargeIcon
                            ' In LargeIcon, ImageTopAdjuster offsets the image both right of the
                            ' state icon and down from the item top.
                            rectImage = New Rectangle(iRct.X + rectState.Width + Me.ImageTopAdjuster, itm.Bounds.Y + Me.ImageTopAdjuster, bmpImage.Width, bmpImage.Height)


                        Case View.Tile
                            rectImage = New Rectangle(If(rectState.IsEmpty, itm.Bounds.X, rectState.X + rectState.Width) + Me.ImageTopAdjuster, itm.Bounds.Y + Me.ImageTopAdjuster, bmpImage.Width, bmpImage.Height)

                    End Select

                End If

            Case View.Details, View.SmallIcon, View.List

                If Me.SmallImageList IsNot Nothing = True Then
                    Dim c As Integer = CInt(IIf(Me.ItemImageSetByItemIndex, lvi.Index, lvi.ImageIndex))
                    If c <= Me.SmallImageList.Images.Count - 1 AndAlso c <> -1 Then
                        bmpImage = New Bitmap(Me.SmallImageList.Images(c), Me.SmallImageList.ImageSize.Width, Me.SmallImageList.ImageSize.Height)

                    Else
                        bmpImage = New Bitmap(Me.SmallImageList.ImageSize.Width, Me.SmallImageList.ImageSize.Height)
                    End If


                    ' SmallIcon offsets by the state icon width only. Details and List start
                    ' past the state icon's right edge.
                    If Me.View = View.SmallIcon Then
                        rectImage = New Rectangle(itm.Bounds.X + rectState.Width + Me.ImageTopAdjuster, itm.Bounds.Y, bmpImage.Width, bmpImage.Height)
                    Else
                        rectImage = New Rectangle(If(rectState.IsEmpty, itm.Bounds.X, rectState.X + rectState.Width) + Me.ImageTopAdjuster, itm.Bounds.Y, bmpImage.Width, bmpImage.Height)
                    End If

                End If

        End Select


        Return New sLvItemAttrib(bmpState, rectState, bmpImage, rectImage)

    End Function

    ''' <summary>
    ''' Used to draw the Images for the items in thumbnails view
    ''' </summary>
    ''' <returns></returns>
    Private Function CalculateStretchImageValues(ByVal imgW As Integer, ByVal imgH As Integer) As Size

        Dim newSize As Size = Nothing

        ' Thumbnails are fitted into a fixed 36x36 box regardless of ThumbnailsWidth and
        ' ThumbnailsHeight. The aspect ratio is kept and results are truncated.
        Dim imageW As Integer = 36
        Dim imageH As Integer = 36
        Dim imgAspect As Single = CSng(imageW) / CSng(imageH)
        ' Single division does not throw on a zero side. With one side zero, the result has a 0
        ' dimension or is returned unchanged.
        Dim actualAspect As Single = CSng(imgW) / CSng(imgH)
        Dim newWidth As Integer = 0
        Dim newHeight As Integer = 0


        ' Examples: 20x30 stays 20x30, 18x72 becomes 9x36, 72x18 becomes 36x9, and 100x50 becomes
        ' 36x18.
        If imageW >= imgW AndAlso imageH >= imgH Then
            'Image is smaller than our needs
            newWidth = imgW
            newHeight = imgH
        ElseIf imageW >= imgW AndAlso imageH < imgH Then
            'Tall Image
            newHeight = imageH
            newWidth = CInt(Math.Truncate(imageH * actualAspect))
        ElseIf imageW < imgW AndAlso imageH >= imgH Then
            'Wide image
            newWidth = imageW
            newHeight = CInt(Math.Truncate(imageW / actualAspect))
        ElseIf imageW < imgW AndAlso imageH < imgH Then
            'Both are larger than needed
            If imageW >= imageH Then
                If imgW >= imgH AndAlso actualAspect >= imgAspect Then
                    'Wide Distorted
                    newWidth = imageW
                    newHeight = CInt(Math.Truncate(imageW / actualAspect))
                Else
                    'Tall Distorted
                    newHeight = imageH
                    newWidth = CInt(Math.Truncate(imageH * actualAspect))
                End If
            Else
                If imgW < imgH AndAlso actualAspect < imgAspect Then
                    'Tall Distorted
                    newHeight = imageH
                    newWidth = CInt(Math.Truncate(imageH * actualAspect))
                Else
                    'Wide Distorted
                    newWidth = imageW
                    newHeight = CInt(Math.Truncate(imageW / actualAspect))
                End If
            End If
        End If


        'Return a new Size refelcting proper Width and Height
        newSize = New Size(newWidth, newHeight)
        Return newSize

    End Function

    ''' <summary>
    ''' Used to draw the Thumbnails ListView
    ''' </summary>
    ''' <param name="pe"></param>
    Private Sub DrawThumbailsView(ByVal pe As PaintEventArgs)


        ' This is the height of one line in the control font, doubled to leave room for two text
        ' lines under each thumbnail.
        Dim sizeText As Size = TextRenderer.MeasureText("TEST", Me.Font)
        itemTextHeight = sizeText.Height * 2

        ' Cell height is the spacing plus ThumbnailsHeight plus two text lines. CInt rounds to
        ' nearest with halves to even, so a Height of 300 with a 120-pixel cell gives 2.5, which
        ' becomes 2.
        Dim howmanyRowsFit As Integer = CInt((Me.Height / (spaceBetweenItemsThunmbailsView + ThumbnailsHeight + itemTextHeight)))
        ' The spacing plus ThumbnailsWidth must be positive. A zero divisor gives an infinite or
        ' NaN quotient, and CInt throws OverflowException.
        Dim howmanyColumnsFit As Integer = CInt((Me.Width / (spaceBetweenItemsThunmbailsView + ThumbnailsWidth)))
        ' At least one column is assumed so that narrow controls still draw and firstLineItem
        ' stays a multiple of a real column count.
        If howmanyColumnsFit = 0 Then howmanyColumnsFit = 1

        ' This counts the rows scrolled past. Example: offset 250, a 120-pixel cell and 3 columns
        ' give 2 rows and first item 6. Partial rows are truncated, so an offset of 190 counts 1
        ' row.
        Dim totalRows As Integer = CInt(Math.Floor(Me.VscrollOffset / (spaceBetweenItemsThunmbailsView + ThumbnailsHeight + itemTextHeight)))
        Dim firstLineItem As Integer = totalRows * howmanyColumnsFit

        ' Make sure the startItem is within range:
        If firstLineItem >= Me.Items.Count Then
            Return
        End If

        Dim y As Integer = 2
        Dim itemIndex As Integer = firstLineItem

        ' Two extra rows cover the partly visible rows at the top and bottom while scrolling.
        For row As Integer = 0 To howmanyRowsFit + 2 - 1
            Dim x As Integer = spaceBetweenItemsThunmbailsView


            For column As Integer = 0 To howmanyColumnsFit - 1
                ' This is how many pixels of the first row are hidden above the top, and every
                ' shape is drawn at y - realy. Offset 250 with a 120-pixel cell gives 10.
                Dim realy As Integer = Me.VscrollOffset Mod (spaceBetweenItemsThunmbailsView + ThumbnailsHeight + itemTextHeight)
                '#### Highlighting
                If Me.highlightItemAsOver Then
                    If itemIndex = Me.overItemSelectedIndex Then
                        pe.Graphics.FillRectangle(Brushes.LightGray, New Rectangle(x - 2, y - realy - 2, ThumbnailsWidth + 4, ThumbnailsHeight + itemTextHeight + 4))
                    End If
                End If

                If Me.Items(itemIndex).Selected Then
                    pe.Graphics.FillRectangle(Brushes.LightSkyBlue, New Rectangle(x - 2, y - realy - 2, ThumbnailsWidth + 4, ThumbnailsHeight + itemTextHeight + 4))
                End If
                '##################

                ' DrawItem:
                Dim sf As New StringFormat()

                sf.Alignment = StringAlignment.Center
                sf.Trimming = StringTrimming.EllipsisCharacter
                Dim s As String = ""
                Dim img As Image = Nothing

                If img IsNot Nothing Then
                    Dim calcSize As Size = CalculateStretchImageValues(img.Width, img.Height)
                    Dim stretchW As Integer = CInt(x + ThumbnailsWidth / 2 - calcSize.Width / 2)
                    Dim stretchH As Integer = CInt(y - realy + ThumbnailsHeight / 2 - calcSize.Height / 2) ' Center bitmap verticaly
                    pe.Graphics.DrawImage(img, New Rectangle(stretchW, stretchH, calcSize.Width, calcSize.Height))
                End If
                pe.Graphics.DrawString(s, Me.Font, Brushes.Black, New Rectangle(x, y + ThumbnailsHeight + 1 - realy, ThumbnailsWidth, itemTextHeight), sf)
                sf.Dispose()

                x += ThumbnailsWidth + spaceBetweenItemsThunmbailsView

                itemIndex += 1

                ' Stopping as soon as itemIndex reaches Count keeps Items(itemIndex) in range. The
                ' check after the row ends drawing.
                If itemIndex = Items.Count Then
                    Exit For
                End If
            Next

            y += ThumbnailsHeight + itemTextHeight + spaceBetweenItemsThunmbailsView
            If itemIndex = Items.Count Then
                Exit Sub
            End If
        Next
    End Sub

    ''' <param name="m"></param>
    ''' <returns></returns>
    Protected Overloads Overridable Function HandleMouseMove(ByRef m As System.Windows.Forms.Message) As Boolean

        Return False

    End Function
#End Region

#Region "Header related functions"

    ''' <summary>
    ''' Helps draw the string in the columns of column header
    ''' </summary>
    ''' <returns></returns>
    Friend Function GetHeaderTextFormatFlags() As System.Windows.Forms.TextFormatFlags
        ' EndEllipsis and WordEllipsis shorten text that does not fit. NoPrefix shows '&'
        ' literally instead of as a mnemonic. PreserveGraphicsTranslateTransform keeps any
        ' translation already set on the Graphics.
        Dim flags As System.Windows.Forms.TextFormatFlags = System.Windows.Forms.TextFormatFlags.EndEllipsis Or System.Windows.Forms.TextFormatFlags.NoPrefix Or System.Windows.Forms.TextFormatFlags.WordEllipsis Or System.Windows.Forms.TextFormatFlags.PreserveGraphicsTranslateTransform
        Return flags
    End Function

    ''' <summary>
    ''' Finds the ColumnHeader that is under the mouse
    ''' </summary>
    ''' <returns></returns>
    Protected Overloads Overridable Function FindHeaderColumnUnderMouse() As Boolean

        ' While a header click is being handled, hover tracking is skipped and False is returned
        ' without touching _ColRect.
        If isColumnHeaderClickRunning Then
            Return False
        End If

        _ColRect = Rectangle.Empty


        ' Control.MousePosition is in screen coordinates, so HeaderBound must be in screen
        ' coordinates too.
        If HeaderBound.Contains(System.Windows.Forms.Control.MousePosition) Then
            Dim MousePointAdjustedPosition As Integer = System.Windows.Forms.Control.MousePosition.X - HeaderBound.Left

            Dim totalleftx As Integer = 0
            Dim totalrightx As Integer = 0
            ' Walks Columns in collection order, adding widths, and the first column whose right
            ' edge passes the mouse wins. Example: widths 100 and 80 with the mouse 130 pixels in
            ' pick the second column, giving _ColRect X = HeaderBound.Left + 100 and width 80.
            For Each ch As ColumnHeader In Me.Columns
                totalrightx += ch.Width
                If totalrightx > MousePointAdjustedPosition Then
                    _ColRect = New Rectangle(HeaderBound.Left + totalleftx, HeaderBound.Y, ch.Width, HeaderBound.Height)
                    'Tracking column is mouse over header
                    CurHeader = ch
                    'This is the column that is mouse over
                    isMouseOnHeader = True
                    ' Refresh repaints at once instead of waiting for the queued paint from
                    ' Invalidate.
                    Me.Invalidate()
                    Me.Refresh()
                    Exit For
                End If
                totalleftx += ch.Width
            Next


        Else
            If _ColRect.Contains(System.Windows.Forms.Control.MousePosition) Then
                If isMouseOnHeader = False Then
                    isMouseOnHeader = True
                    Me.Invalidate()
                    Me.Refresh()
                End If
            Else
                If isMouseOnHeader = True Then
                    isMouseOnHeader = False
                    Me.Invalidate()
                    Me.Refresh()
                End If
            End If

        End If
        Return _ColRect.Contains(System.Windows.Forms.Control.MousePosition)
    End Function

    ''' <param name="m"></param>
    ''' <returns></returns>
    Protected Overloads Overridable Function HandleHeaderMouseMove(ByRef m As System.Windows.Forms.Message) As Boolean

        Dim b As Boolean = FindHeaderColumnUnderMouse()
        ' DONT SET isColumnHeaderClickRunning to true b/c a mouse hover event is like a mouseenter which isnt a click
        Return False


    End Function

#End Region

#End Region

#Region "Group related functions"
    Friend Delegate Function GroupMatchHandler(ByVal item As ListViewItem, ByVal group As ListViewGroup) As Boolean

    Private Enum eGroupCreationLocation
        NA
        Unknown
        GroupByBase_Hashtable
        GroupByBase_Itemsloop
        MakeGroup
        GroupBy
    End Enum

    ''' <summary>
    ''' Column by Which Group Has to be created
    ''' </summary>
    Public Enum eGroupColumnByType
        Hashtable
        Itemsloop
    End Enum

#End Region

#Region "Hot Preview"

    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Delegate Sub HotPreviewEventHandler(ByVal sender As Object, ByVal e As HotPreviewEventArgs)


#End Region

#Region "Tooltip ZENVAREX Type"

    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Delegate Sub ItemsCountChangedHandler(ByVal sender As Object, ByVal e As ItemsCountEventArgs)

#End Region

#Region "Multiline Editing external Tooltip code calls"
    Private Structure LVBKIMAGE
        Public ulFlags As Integer
        Public hbm As IntPtr
        Public pszImage As String
        Public cchImageMax As Integer
        Public xOffsetPercent As Integer
        Public yOffsetPercent As Integer
    End Structure

#End Region

#Region "Fields for Grouping Collection"

#End Region

#Region "Fill in by tablename and fields for group,text,image"

    ''' <param name="columnIndex"></param>
    Private Delegate Sub dGroupBy(ByVal columnIndex As Integer)

    ''' <param name="t"></param>
    ''' <param name="FieldForGroup"></param>
    ''' <param name="FieldForItem"></param>
    ''' <param name="FieldForImage"></param>
    ''' <param name="HeaderCaption"></param>
    ''' <param name="enableSorting"></param>
    Private Delegate Sub dMakeGroup(ByVal t As DataTable, ByVal FieldForGroup As String, ByVal FieldForItem As String, ByVal FieldForImage As String, ByVal HeaderCaption As String, ByVal enableSorting As Boolean)

    Private Delegate Sub dOnDataSource()

#End Region

    ''' <summary>
    ''' Indicates Different Loading Options For Lazy Loading (Virtual Mode)
    ''' </summary>
    Public Enum eDataLoading
        ''' <summary>Event always occurs in UI Thread</summary>
        Normal = 0
        ''' <summary>Event occurs in UI Thrad But ListView Implements UI Virtualization
        ''' for Smoooth flow of items</summary>
        ThreadSafe = 1
        ''' <summary>Event occurs in Background Thread ListView retrieve data
        ''' related to current viewing area from a collection which as data is added to
        ''' This also does UI virtualization</summary>
        ThreadBack = 2
        ''' <summary>Same as ThreadBack but data is added on different thread thus solving bottleneck
        ''' as upto 1 million items may be added directly to collection(runtime Collection)</summary>
        Threaded = 3
    End Enum

    Public Enum eHighlightTo
        AllSeparated
        IconOnly
        LabelOnly
        Entire
    End Enum

#Region "Item and subitem rendering type"

    ''' <summary>
    ''' Two methods of drawing
    ''' </summary>
    Private Enum eSubItemRenderType
        [Normal]
        BufferedGraphics
        Render2019
        ItemPaintSingle
    End Enum

#End Region


End Class
End Namespace
