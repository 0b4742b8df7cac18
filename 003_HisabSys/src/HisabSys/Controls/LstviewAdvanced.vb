' Extends the WinForms ListView with custom-drawn column headers, row highlighting and appearance
' options, print preview entry points, and a few data helpers. Most appearance setters store their
' value and call OptionsChanged, which ties the base OwnerDraw flag to DrawStyleCustom and
' repaints; OnDrawColumnHeader then reads those fields each time a header cell is painted. The
' constructor initialises COM on the creating thread and records that thread's id, and Dispose
' uninitialises COM only when it runs on that same thread. The header fill manager and group
' options raise change events that the constructor routes back into repainting.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports HisabSys.ListViewPrinter

Namespace HisabSys.Controls
Partial Public Class LstView
    Inherits ListView

#Region "Constructors And Destructors"
    ''' <summary>
    ''' Holds -1 when no COM initialisation is outstanding, otherwise the managed id of the thread
    ''' that called CoInitialize, so Dispose can pair exactly one CoUninitialize with it on that
    ''' thread.
    ''' </summary>
    Private comInitThreadId_v As Integer = -1

    ''' <summary>
    ''' Styles are set before UpdateStyles applies them, and COM is initialised on this thread
    ''' before SetBkImage runs.
    ''' </summary>
    Public Sub New()
        ' Double buffer the control.
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer, True)

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' HighlightTo defaults to Entire, so FullRowSelect starts True here; afterwards the
        ' HighlightTo setter keeps the two in step.
        If HighlightTo = eHighlightTo.Entire OrElse HighlightTo = eHighlightTo.AllSeparated Then MyBase.FullRowSelect = True

        ' Fill changes on the header manager route to OptionsChanged, so editing the fill repaints
        ' the header without reassigning the property.
        AddHandler HeaderBackFillColor.FillColorChanged, AddressOf OptionsChanged
        AddHandler GroupOptions.OptionsChanged, AddressOf OnGroupOptionsChanged

        Me.UpdateStyles()

        ' Passes the reserved null pointer; the recorded thread id on the next line is what lets
        ' Dispose balance this call.
        SafeNativeMethods.CoInitialize(IntPtr.Zero)
        comInitThreadId_v = System.Threading.Thread.CurrentThread.ManagedThreadId
        SetBkImage()

        menu_ex()
    End Sub

    ''' <summary>
    ''' Managed members are disposed only when disposing is True, but the three references below are
    ''' cleared on both the Dispose and finalizer paths so later Nothing checks treat them as gone.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If SmallImageList_cols IsNot Nothing Then SmallImageList_cols.Dispose()
                If CurHeader IsNot Nothing Then CurHeader.Dispose()

                If picPrevw IsNot Nothing Then picPrevw.Dispose()
                If lbl1 IsNot Nothing Then lbl1.Dispose()
                If lbl2 IsNot Nothing Then lbl2.Dispose()
                If pnlPrevw IsNot Nothing Then pnlPrevw.Dispose()

                If mnuGroupCaption IsNot Nothing Then mnuGroupCaption.Dispose()
                If mnuCollapse IsNot Nothing Then mnuCollapse.Dispose()
                If mnuCollapseAll IsNot Nothing Then mnuCollapseAll.Dispose()
                If mnuExpandAll IsNot Nothing Then mnuExpandAll.Dispose()

                If mnuColumnActionSeparator1 IsNot Nothing Then mnuColumnActionSeparator1.Dispose()
                If mnuColumnActionCaption IsNot Nothing Then mnuColumnActionCaption.Dispose()
                If mnuColumnActionNone IsNot Nothing Then mnuColumnActionNone.Dispose()
                If mnuColumnActionSorting IsNot Nothing Then mnuColumnActionSorting.Dispose()
                If mnuColumnActionGrouping IsNot Nothing Then mnuColumnActionGrouping.Dispose()

                If mnuColumnGroupSeparator1 IsNot Nothing Then mnuColumnGroupSeparator1.Dispose()
                If mnuColumnGroupSeparator2 IsNot Nothing Then mnuColumnGroupSeparator2.Dispose()

                If mnuColumnHeader IsNot Nothing Then mnuColumnHeader.Dispose()

                If oGroupMenuSTRIP_t IsNot Nothing Then oGroupMenuSTRIP_t.Dispose()

                If HeaderFont_v IsNot Nothing Then HeaderFont_v.Dispose()
                If vWatermarkImage IsNot Nothing Then vWatermarkImage.Dispose()
                If _CounterLabel IsNot Nothing Then _CounterLabel.Dispose()

                If ColumnHeaderUnderMouse_v IsNot Nothing Then ColumnHeaderUnderMouse_v.Dispose()
            End If

            SmallImageList_cols = Nothing
            CurHeader = Nothing
            picPrevw = Nothing

        Finally
            ' Base disposal sits in Finally so the ListView handle is released even if one of the
            ' member disposals throws.
            MyBase.Dispose(disposing)
            ' CoUninitialize sits in Finally after the base Dispose, so it runs once, on the
            ' initialising thread, even if a disposal above throws.
            If comInitThreadId_v = System.Threading.Thread.CurrentThread.ManagedThreadId Then
                comInitThreadId_v = -1
                SafeNativeMethods.CoUninitialize()
            End If
        End Try

    End Sub
#End Region

#Region "CustomDrawing"

    ''' <summary>
    ''' Shadows the base property and hides it from the designer; the getter reports the real base
    ''' value but the setter discards what it is given, so owner drawing follows DrawStyleCustom
    ''' through OptionsChanged instead.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property OwnerDraw As Boolean
        Get
            Return MyBase.OwnerDraw
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so headers are custom drawn unless a caller turns this off; the setter
    ''' skips the repaint when the value is unchanged.
    ''' </summary>
    Private DrawStyleCustom_v As Boolean = True
    <DefaultValue(True)>
    Public Property DrawStyleCustom As Boolean
        Get
            Return DrawStyleCustom_v
        End Get
        Set(ByVal value As Boolean)
            If DrawStyleCustom_v = value Then Exit Property
            DrawStyleCustom_v = value
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Copies DrawStyleCustom into the base OwnerDraw, then Refresh repaints at once and Invalidate
    ''' queues a further paint; most appearance setters and the header fill change event end up
    ''' here.
    ''' </summary>
    Private Sub OptionsChanged()
        MyBase.OwnerDraw = DrawStyleCustom
        Me.Refresh()
        Me.Invalidate()
    End Sub

#End Region

#Region "Print or Preview"

    ''' <summary>
    ''' Creates a fresh printer object on each call and hands it this control; bPrintDialog is
    ''' forwarded unchanged.
    ''' </summary>
    Public Sub Preview(Optional ByVal bPrintDialog As Boolean = False)
        With New HisabSys.ListViewPrinter.LstViewPrinter
            .Preview(Me, bPrintDialog)
        End With
    End Sub

    ''' <summary>
    ''' Same as Preview but also forwards a window title, defaulting to "Preview".
    ''' </summary>
    Public Sub PreviewCustom(Optional ByVal bPrintDialog As Boolean = False, Optional ByVal WinTitle As String = "Preview")
        With New HisabSys.ListViewPrinter.LstViewPrinter
            .PreviewCustom(Me, bPrintDialog, WinTitle)
        End With
    End Sub
#End Region


#Region "Styling Header"
    ''' <summary>
    ''' Content serialization makes the designer write the nested option values rather than
    ''' replacing the object.
    ''' </summary>
    Private PreviewOptions_v As New LvPreviewOptions

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property PreviewOptions As LvPreviewOptions
        Get
            Return PreviewOptions_v
        End Get
        Set(ByVal value As LvPreviewOptions)
            PreviewOptions_v = value
            Me.Refresh()
        End Set
    End Property

    Private HeaderForeColor_v As Color = Color.Black
    <DefaultValue(GetType(System.Drawing.Color), "Black")> _
    Public Property HeaderForeColor As System.Drawing.Color
        Get
            Return HeaderForeColor_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            HeaderForeColor_v = value
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' The getter returns this same instance, which is the object the constructor subscribes to for
    ''' FillColorChanged.
    ''' </summary>
    Private HeaderBackFillColor_v As New FillColorNoMouseManager
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property HeaderBackFillColor As FillColorNoMouseManager
        Get
            Return HeaderBackFillColor_v
        End Get
        Set(ByVal value As FillColorNoMouseManager)
            HeaderBackFillColor_v = value
            ' The incoming manager is subscribed as well, so its later fill changes also trigger
            ' OptionsChanged.
            If HeaderBackFillColor_v IsNot Nothing Then AddHandler HeaderBackFillColor_v.FillColorChanged, AddressOf OptionsChanged
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' The Consolas family acts as a marker meaning "use the header's own font"; IsEmptyHeaderFont
    ''' tests for it when text is drawn.
    ''' </summary>
    Private HeaderFont_v As System.Drawing.Font = DefaultHeaderFont()
    <Description("We decide FontFamily 'Consolas' serves as empty font. Choose other font to apply column header instead of default font."), _
    DefaultValue(GetType(System.Drawing.Font), "Consolas,8")> _
    Public Shadows Property HeaderFont() As System.Drawing.Font
        Get
            Return HeaderFont_v
        End Get
        Set(ByVal value As System.Drawing.Font)
            ' This is a reference comparison, so assigning a different Font object with identical
            ' settings still repaints.
            If HeaderFont_v Is value Then Exit Property
            HeaderFont_v = value
            OptionsChanged()
        End Set
    End Property

    Private Function DefaultHeaderFont() As Font
        Return New System.Drawing.Font("Consolas", 8)
    End Function

    ''' <summary>
    ''' Builds a temporary default font, compares only the family, and disposes it; so any Consolas
    ''' font counts as empty, for example Consolas 12 bold still makes headers use e.Font.
    ''' </summary>
    Private Function IsEmptyHeaderFont() As Boolean
        Using df As Font = DefaultHeaderFont()
            Return HeaderFont_v.FontFamily.Equals(df.FontFamily)
        End Using
    End Function

    ''' <summary>
    ''' The setter only stores the string; it triggers no repaint.
    ''' </summary>
    Private HeaderCaptionList_v As String = ""
    <DefaultValue("")> _
    Public Property HeaderCaptionList As String
        Get
            Return HeaderCaptionList_v
        End Get
        Set(ByVal value As String)
            HeaderCaptionList_v = value
        End Set
    End Property

    Private HeaderTextCase_v As eTextCase = eTextCase.Proper
    <DefaultValue(GetType(eTextCase), "Proper")> _
    Public Property HeaderTextCase As eTextCase
        Get
            Return HeaderTextCase_v
        End Get
        Set(ByVal value As eTextCase)
            HeaderTextCase_v = value
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Like HeaderCaptionList, the setter only stores the string and triggers no repaint.
    ''' </summary>
    Private HeaderWidthList_v As String = ""
    <DefaultValue("")> _
    Public Property HeaderWidthList As String
        Get
            Return HeaderWidthList_v
        End Get
        Set(ByVal value As String)
            HeaderWidthList_v = value
        End Set
    End Property

    ''' <summary>
    ''' True for every fill type other than None; this chooses the custom fill branch in
    ''' OnDrawColumnHeader.
    ''' </summary>
    Public ReadOnly Property HeaderBackCustom As Boolean
        Get
            Return HeaderBackFillColor.FillType <> eFillType.None
        End Get
    End Property

    Private HeaderSeparators_v As Boolean = True
    <DefaultValue(True)> _
    Public Property HeaderSeparators As Boolean
        Get
            Return HeaderSeparators_v
        End Get
        Set(ByVal value As Boolean)
            HeaderSeparators_v = value
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Empty means the separator outline takes the header fill's FillColorA instead.
    ''' </summary>
    Private HeaderSeparatorColor_v As System.Drawing.Color = Color.Empty
    <DefaultValue(GetType(System.Drawing.Color), "Empty")> _
    Public Property HeaderSeparatorColor As System.Drawing.Color
        Get
            Return HeaderSeparatorColor_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            HeaderSeparatorColor_v = value
            OptionsChanged()
        End Set
    End Property

    Private HeaderTextAlign_v As HorizontalAlignment = HorizontalAlignment.Left
    <DefaultValue(GetType(HorizontalAlignment), "Left")> _
    Public Property HeaderTextAlign As HorizontalAlignment
        Get
            Return HeaderTextAlign_v
        End Get
        Set(ByVal value As HorizontalAlignment)
            HeaderTextAlign_v = value
            OptionsChanged()
        End Set
    End Property

    Private HeaderHotColor_v As System.Drawing.Color = Color.LightCyan
    <DefaultValue(GetType(System.Drawing.Color), "LightCyan"), Description("Color to be applied when mouse move on any column of header.")> _
    Public Property HeaderHotColor As System.Drawing.Color
        Get
            Return HeaderHotColor_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            HeaderHotColor_v = value
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Runs only in the designer and in Details view, drawing a sample header strip at y = 30 whose
    ''' width is the first column's width, or 100 when there are no columns, and whose height
    ''' matches the header.
    ''' </summary>
    Private Sub drawDesignTime(g As Graphics)
        If Not DesignMode Then Exit Sub
        If View <> View.Details Then Exit Sub
        Dim rDt As Rectangle = Rectangle.Empty
        If Columns.Count > 0 Then
            rDt = New Rectangle(1, 1, Columns(0).Width, HeaderBound.Height)
        Else
            rDt = New Rectangle(1, 1, 100, HeaderBound.Height)
        End If
        rDt.Y = 30
        Dim bgPath As Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(rDt, New CornersProperty(0))
        ' An Empty fill colour falls back to ButtonFace; IIf evaluates both arguments and returns
        ' Object, which is then converted to Color.
        Dim BgColor As Color = IIf(HeaderBackFillColor.FillColor = Color.Empty, SystemColors.ButtonFace, HeaderBackFillColor.FillColor)
        HeaderBackFillColor.OnPaint(g, rDt.Size, rDt, bgPath, BgColor, Enabled)

        HeaderBackFillColor.PaintFill(g, rDt, BgColor, Enabled)
    End Sub

    ''' <summary>
    ''' With DrawStyleCustom off the default header is drawn. Otherwise the cell is painted in
    ''' layers: background (plain, hot or custom fill), optional hot overlay and separator outline,
    ''' then the text with case and alignment applied, then the sort indicator when sorting is on.
    ''' </summary>
    Protected Overrides Sub OnDrawColumnHeader(ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs)
        If Not DrawStyleCustom Then
            MyBase.OnDrawColumnHeader(e)
            e.DrawDefault = True
            Exit Sub
        End If

        If e.Graphics.SmoothingMode <> SmoothingMode Then e.Graphics.SmoothingMode = SmoothingMode
        If e.Graphics.TextRenderingHint <> TextRenderingHint Then e.Graphics.TextRenderingHint = TextRenderingHint

        ' Without a custom fill, only the cell whose index matches CurHeader while the mouse is
        ' over the header gets the flat hot colour; every other cell gets the system background.
        If HeaderBackCustom = False Then
            If isMouseOnHeader Then
                If CurHeader IsNot Nothing Then
                    If CurHeader.Index = e.ColumnIndex Then
                        Using mybrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(HeaderHotColor)
                            e.Graphics.FillRectangle(mybrush, e.Bounds)
                        End Using
                    Else
                        e.DrawBackground()
                    End If
                Else
                    e.DrawBackground()
                End If
            Else
                e.DrawBackground()
            End If
        Else
            Dim bgPath As Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(e.Bounds, New CornersProperty(0))

            Dim BgColor As Color = IIf(HeaderBackFillColor.FillColor = Color.Empty, SystemColors.ButtonFace, HeaderBackFillColor.FillColor)
            HeaderBackFillColor.OnPaint(e.Graphics, e.Bounds.Size, e.Bounds, bgPath, BgColor, Enabled)

            If isMouseOnHeader Then
                If CurHeader IsNot Nothing Then
                    If CurHeader.Index = e.ColumnIndex Then
                        ' Solid fills get a flat hot colour over them; other fill types are
                        ' redrawn as a fill of the same type with colours A and C lightened by 50
                        ' and colour B set to the hot colour.
                        If HeaderBackFillColor.FillType = eFillType.Solid Then
                            Using mybrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(HeaderHotColor)
                                e.Graphics.FillRectangle(mybrush, e.Bounds)
                            End Using
                        Else
                            Dim bgHot As New FillColorNoMouseManager(HeaderBackFillColor.FillType)
                            With bgHot
                                .FillColorA = ModuleSystem.LighterColor(HeaderBackFillColor.FillColorA, 50)
                                .FillColorB = HeaderHotColor
                                .FillColorC = ModuleSystem.LighterColor(HeaderBackFillColor.FillColorC, 50)
                                .PaintFill(e.Graphics, e.Bounds, Color.Empty, Enabled)
                            End With
                        End If
                    End If
                End If
            End If

            ' Height is cut by one, and width by one for the last column only, because
            ' DrawRectangle covers width plus one pixels; a 100 by 24 cell yields an outline
            ' spanning 100 by 24 pixels rather than 101 by 25, so the last column's right edge
            ' stays inside its bounds.
            If HeaderSeparators Then
                Dim sColor As Color = HeaderSeparatorColor
                ' Falls back to the fill's first colour when no separator colour is set.
                If sColor = Color.Empty Then sColor = HeaderBackFillColor.FillColorA
                Using mypen As New Pen(sColor)
                    Dim rc As Rectangle = e.Bounds
                    rc.Height = rc.Height - 1
                    If e.Header.Index = Me.Columns.Count - 1 Then rc.Width = rc.Width - 1

                    e.Graphics.DrawRectangle(mypen, rc)
                End Using
            End If
        End If

        Using myBrush As New System.Drawing.SolidBrush(HeaderForeColor)
            Dim sText As String = e.Header.Text
            Select Case HeaderTextCase
                Case eTextCase.Proper
                    ' Proper only upper-cases the first character and leaves the rest as typed, so
                    ' "amount due" becomes "Amount due"; an empty header text is left alone.
                    If sText.Length > 0 Then sText = sText.Substring(0, 1).ToUpper & sText.Substring(1, sText.Length - 1)
                Case eTextCase.Upper
                    sText = sText.ToUpper
                Case eTextCase.Lower
                    sText = sText.ToLower
            End Select

            ' The column's own TextAlign is added first and HeaderTextAlign second.
            ' TextFormatFlags.Left is zero, so the default HeaderTextAlign of Left leaves the
            ' column's alignment in effect, while Center or Right adds its bit on top of the
            ' column's.
            Dim myFlag As TextFormatFlags = TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter
            Select Case e.Header.TextAlign
                Case HorizontalAlignment.Left
                    myFlag = myFlag Or TextFormatFlags.Left
                Case HorizontalAlignment.Center
                    myFlag = myFlag Or TextFormatFlags.HorizontalCenter
                Case HorizontalAlignment.Right
                    myFlag = myFlag Or TextFormatFlags.Right
            End Select

            Select Case HeaderTextAlign
                Case HorizontalAlignment.Left
                    myFlag = myFlag Or TextFormatFlags.Left
                Case HorizontalAlignment.Center
                    myFlag = myFlag Or TextFormatFlags.HorizontalCenter
                Case HorizontalAlignment.Right
                    myFlag = myFlag Or TextFormatFlags.Right
            End Select

            ' Header cells keep the control's own font until HeaderFont is set to a family other
            ' than Consolas.
            Dim hdrfnt As Font = IIf(IsEmptyHeaderFont(), e.Font, HeaderFont)

            TextRenderer.DrawText(e.Graphics, sText, hdrfnt, e.Bounds, myBrush.Color, myFlag)

            ' The sort glyph is drawn only while Sorting is Ascending or Descending, after the
            ' text so it is painted over it.
            If Sorting <> Windows.Forms.SortOrder.None Then
                ShowSortIndicator_mine(e)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The setter stores the colour without repainting, so the change shows on the next paint.
    ''' </summary>
    Private HighlighterColor_v As Color = Color.Gold
    <DefaultValue(GetType(Color), "Gold")> _
    Public Property HighlighterColor As Color
        Get
            Return HighlighterColor_v
        End Get
        Set(ByVal value As Color)
            HighlighterColor_v = value
        End Set
    End Property

    Private HighlightedForeColor_v As Color = Color.Black
    <DefaultValue(GetType(Color), "Black")> _
    Public Property HighlightedForeColor As Color
        Get
            Return HighlightedForeColor_v
        End Get
        Set(ByVal value As Color)
            HighlightedForeColor_v = value
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps FullRowSelect True for Entire and AllSeparated and False for every other
    ''' value; the guards avoid reassigning the base property when it already matches.
    ''' </summary>
    Private HighlightTo_v As eHighlightTo = eHighlightTo.Entire
    <DefaultValue(GetType(eHighlightTo), "Entire")> _
    Public Property HighlightTo As eHighlightTo
        Get
            Return HighlightTo_v
        End Get
        Set(ByVal value As eHighlightTo)
            HighlightTo_v = value
            Select Case HighlightTo
                Case eHighlightTo.AllSeparated, eHighlightTo.Entire
                    If Not MyBase.FullRowSelect Then MyBase.FullRowSelect = True
                Case Else
                    If MyBase.FullRowSelect Then MyBase.FullRowSelect = False
            End Select
        End Set
    End Property

    Private ItemImageSetByItemIndex_v As Boolean = True
    <DefaultValue(True), Description("Large/Small icons are set by: True - ItemIndex, False - Item.ImageIndex")> _
    Public Property ItemImageSetByItemIndex As Boolean
        Get
            Return ItemImageSetByItemIndex_v
        End Get
        Set(ByVal value As Boolean)
            ItemImageSetByItemIndex_v = value
            OptionsChanged()
        End Set
    End Property

    Private LabelAlign_v As HorizontalAlignment = HorizontalAlignment.Left
    <DefaultValue(GetType(HorizontalAlignment), "Left")> _
    Public Property LabelAlign As HorizontalAlignment
        Get
            Return LabelAlign_v
        End Get
        Set(ByVal value As HorizontalAlignment)
            If LabelAlign_v = value Then Exit Property
            LabelAlign_v = value
            OptionsChanged()
        End Set
    End Property

    Private StateImageVAlign_v As eStateImageVAlign = eStateImageVAlign.Mid
    <DefaultValue(GetType(eStateImageVAlign), "Mid")> _
    Public Property StateImageVAlign As eStateImageVAlign
        Get
            Return StateImageVAlign_v
        End Get
        Set(ByVal value As eStateImageVAlign)
            StateImageVAlign_v = value
            OptionsChanged()
        End Set
    End Property

    Private ImageAlign_v As eGrpBoxCaptionAlign = eGrpBoxCaptionAlign.Center
    <DefaultValue(GetType(eGrpBoxCaptionAlign), "Center")> _
    Public Property ImageAlign As eGrpBoxCaptionAlign
        Get
            Return ImageAlign_v
        End Get
        Set(ByVal value As eGrpBoxCaptionAlign)
            ImageAlign_v = value
            OptionsChanged()
        End Set
    End Property

    Private ItemLineShow_v As Boolean = True
    <DefaultValue(True)> _
    Public Property ItemLineShow As Boolean
        Get
            Return ItemLineShow_v
        End Get
        Set(ByVal value As Boolean)
            ItemLineShow_v = value
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer because HighlightTo governs it; a direct assignment passes through
    ''' to the base, but the next HighlightTo assignment overrides it.
    ''' </summary>
    <Browsable(False)> _
    Public Property FullRowSelect As Boolean
        Get
            Return MyBase.FullRowSelect
        End Get
        Set(ByVal value As Boolean)
            MyBase.FullRowSelect = value
        End Set
    End Property

    'FullrowSelect always true if HighlightTo is Entire or AllSeparated

    Private GridLinesColor_v As Color = Color.Gray
    ''' <summary>
    ''' Stored and followed by a repaint through OptionsChanged.
    ''' </summary>
    <DefaultValue(GetType(Color), "Gray")> _
    Public Property GridLinesColor As Color
        Get
            Return GridLinesColor_v
        End Get
        Set(ByVal value As Color)
            GridLinesColor_v = value
            OptionsChanged()
        End Set
    End Property

    ''' <summary>
    ''' Changing this repaints only in Details view, the one view where items follow column
    ''' alignment.
    ''' </summary>
    Private ItemsAndColumnHeadersAlignSame_v As Boolean = True
    <DefaultValue(True), Description("True - Items and sub-items columns follow the TextAlign of corresponding ColoumHeaders).")> _
    Public Property ItemsAndColumnHeadersAlignSame As Boolean
        Get
            Return ItemsAndColumnHeadersAlignSame_v
        End Get
        Set(ByVal value As Boolean)
            ItemsAndColumnHeadersAlignSame_v = value
            If View = View.Details Then Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the value without repainting.
    ''' </summary>
    Private TextTopAdjuster_v As Integer = 2
    <DefaultValue(2), Description("In Details view, it fine tunes the top position of Text.")> _
    Public Property TextTopAdjuster As Integer
        Get
            Return TextTopAdjuster_v
        End Get
        Set(ByVal value As Integer)
            TextTopAdjuster_v = value
        End Set
    End Property


    ''' <summary>
    ''' Negative values are clamped, so assigning -5 stores 0, meaning no indent.
    ''' </summary>
    Private GroupItemIndent_v As Integer = 20
    <DefaultValue(20), Description("Apply indent in each first-column-item when Group is used. Put 0 for no indent.")> _
    Public Property GroupItemIndent As Integer
        Get
            Return GroupItemIndent_v
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then value = 0
            GroupItemIndent_v = value
            Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' Expects at least one selected item that belongs to a group. It takes the item in that group
    ''' with the smallest Index above the current one; if there is none it walks Groups forward,
    ''' wrapping from the last to the first and skipping groups with no items, and takes the
    ''' lowest-index item of the first non-empty group. With groups A (items 0, 1), B (empty) and C
    ''' (item 2), moving from item 1 skips B and selects 2, and moving from 2 wraps back to item 0.
    ''' </summary>
    Private Sub SelectNextItem()
        Dim theItem = SelectedItems(0)
        Dim itemGroup = theItem.Group
        Dim nextItem = itemGroup.Items.Cast(Of ListViewItem).OrderBy(Function(item) item.Index).FirstOrDefault(Function(item) item.Index > theItem.Index)
        If nextItem Is Nothing Then
            Dim i = Groups.IndexOf(itemGroup)
            Do
                i += 1
                If i = Groups.Count Then i = 0
                itemGroup = Groups(i)
            Loop Until itemGroup.Items.Count > 0
            nextItem = itemGroup.Items.Cast(Of ListViewItem).OrderBy(Function(item) item.Index).First()
        End If
        ' Only the first selected item is deselected before the next one is selected.
        theItem.Selected = False
        nextItem.Selected = True
    End Sub


#End Region

#Region "DataSource Property"
    ''' <summary>
    ''' Captured once per instance when the control is constructed.
    ''' </summary>
    Private isRunningXPOrLater As Boolean = OSFeature.Feature.IsPresent(OSFeature.Themes)
    ''' <summary>
    ''' A major version of 6 or above counts as Vista or later.
    ''' </summary>
    Private IsVistaOrLater As Boolean = Environment.OSVersion.Version.Major >= 6

    ''' <summary>
    ''' In Details view with a header, the area below the header is returned; a 300 by 200 client
    ''' with a 24-pixel header gives Y = 24 and height 176. In other views, or with no header
    ''' control, the full client rectangle is returned.
    ''' </summary>
    <Browsable(False)> _
    Friend ReadOnly Property ContentRectangle As Rectangle
        Get
            Dim r = Me.ClientRectangle
            If View = System.Windows.Forms.View.Details AndAlso HeaderControl IsNot Nothing Then
                Dim rc = HeaderBound
                r.Y = rc.Height
                r.Height = r.Height - rc.Height
            End If
            Return r
        End Get
    End Property


    <Description("True - When no item is selected. i.e., SelectedIndex = -1")> _
    Public Overridable ReadOnly Property IsEmpty As Boolean
        Get
            ' Reflects the selection, not the item count; IsEmptyList below covers the item count.
            Return Me.SelectedIndex = -1
        End Get
    End Property

    <Description("True - When list has no item.")> _
    Public Overridable ReadOnly Property IsEmptyList As Boolean
        Get
            Return Me.Items.Count <= 0
        End Get
    End Property
#End Region

#Region "Unbound properties (data)"

    Private KeyField_v As String = ""
    <DefaultValue(""), Category("Data")> _
    Public Property KeyField As String
        Get
            Return KeyField_v
        End Get
        Set(ByVal value As String)
            KeyField_v = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only reference to the collection; callers change its contents rather than replacing it.
    ''' </summary>
    <Category("Data"), Description("The value Collection of KeyField as String.")> _
    Public ReadOnly Property KeyFieldValue As Collection(Of String)
        Get
            Return KeyFieldValue_v
        End Get
    End Property

    Private KeyFieldHide_v As Boolean = True
    <DefaultValue(True), Category("Data")> _
    Public Property KeyFieldHide As Boolean
        Get
            Return KeyFieldHide_v
        End Get
        Set(ByVal value As Boolean)
            KeyFieldHide_v = value
        End Set
    End Property

    Private ImageFieldName_v As String = ""
    <DefaultValue("")> _
    Public Property ImageFieldName As String
        Get
            Return ImageFieldName_v
        End Get
        Set(ByVal value As String)
            ImageFieldName_v = value
        End Set
    End Property


    ''' <summary>
    ''' FieldImagesList is keyed by the ListViewItem instance, so a different item object with the
    ''' same text is a separate key.
    ''' </summary>
    Private Function IsFieldImageStored(ByVal item As ListViewItem) As Boolean
        Return FieldImagesList.ContainsKey(item)
    End Function

    ''' <summary>
    ''' Does not replace an existing entry; returns False and keeps the old image when the item is
    ''' already stored.
    ''' </summary>
    Private Function AddFieldImage(ByVal item As ListViewItem, ByVal value As Image) As Boolean
        If FieldImagesList.ContainsKey(item) = False Then
            FieldImagesList.Add(item, value)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when no image has been stored for the item.
    ''' </summary>
    Private Function GetFieldImage(ByVal item As ListViewItem) As Drawing.Image
        If FieldImagesList.ContainsKey(item) Then Return CType(FieldImagesList(item), Drawing.Image) Else Return Nothing
    End Function

#End Region

End Class
End Namespace
