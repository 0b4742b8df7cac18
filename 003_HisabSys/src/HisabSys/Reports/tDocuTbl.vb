' Models one printable report item, either a single paragraph of text or an image, or a row whose
' Cols list holds column items of the same type. Items are made through GetNew or WinTable.GetNew,
' so a row and its columns share one tPgSettings and one WinTable. Normalize lays out X and widths
' first. Then, inside a PrintPageEventArgs callback, DrawMe and DrawRow draw either the item
' itself through DrawString or its columns through DrawColumns or DrawColumn, and each returns the
' Y where the next item starts. Every draw first calls CalculateStringPoses, which stores
' TextSize_v, LinesPoses_v and CharsPoses_v on the item for the drawing code that follows it.
' Totals attach a Sum item to a column through ToSum or ToSumText; CloneDeep carries these sums
' across and flags the row as a master sum, and DrawSumNEW prints a sum-only copy built by
' ToSumPrintBase.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace HisabSys.Reports
''' <summary> Report Helper Class.
''' Use "winTable.getNew()" to create an instance.
''' </summary>
Public Class tDocuTbl : Implements IDisposable
    ''' <summary>
    ''' Cached picture for this item. The Image getter overwrites it from ImageFile_v on every read
    ''' while that path is non-empty, and Dispose releases it.
    ''' </summary>
    Private Image_v As System.Drawing.Image = Nothing
    Private ImageFile_v As String = ""
    ''' <summary>
    ''' Defaults to a 20 by 20 square (gLINE_HT); the ImageSize getter also turns any zero or
    ''' negative side back into 20.
    ''' </summary>
    Private ImageSize_v As System.Drawing.Size = New System.Drawing.Size(gLINE_HT, gLINE_HT)
    Private ImageLocation_v As System.Drawing.Point = System.Drawing.Point.Empty
    Private AlignImage_v As eHoriAlign = eHoriAlign.Left
    Private ImageHeightAutoFit_v As Boolean = False
    Private ImageRatioMaintain_v As Boolean = False
    ''' <summary> Only when Box = true. Keep the box around the text instead of Cell.</summary>
    Friend bBoxLoose As Boolean = False
    ''' <summary>
    ''' Pen colour for drawBox, which always draws with a 1-pixel pen.
    ''' </summary>
    Friend boxColor As Color = Color.Gray
    ''' <summary>
    ''' Chooses the rule DrawLineText draws around the text; None draws nothing.
    ''' </summary>
    Private LineType_v As eLineTxtType = eLineTxtType.None
    Private DashType_v As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid

    ''' <summary>
    ''' These three fields are read by horizontalRule and verticalRule for every cell border side;
    ''' SetCellBorder clamps the thickness to 1..3 when it sets them.
    ''' </summary>
    Friend CellBorderColo As Color = Color.Gray
    Friend CellBorderThik As Integer = 1
    Friend CellBorderLineStyl As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid

    ''' <summary>
    ''' Pixel offset that DrawFillColor uses to lift the fill rectangle and that
    ''' DrawCellBorderBottom and DrawCellBorderRight use to lift a border line that is not on a
    ''' margin.
    ''' </summary>
    Private Const BORDER_ADJUST As Integer = 4

    ''' <summary>Identifies the WinTable.eList collection this object is under.</summary>
    Private CollectionType_v As WinTable.eList

    '---------
    ''' <summary>Page preferences that need to be supplied and should not change after being set once.</summary>
    Private PgSettings_v As tPgSettings
    ''' <summary>The WinTable this object is bound to.</summary>
    Private WinTable_v As WinTable = Nothing
    Private Text_v As String = ""
    Private Align_v As eHoriAlign = eHoriAlign.Left
    Private X_v As Integer = 0
    ''' <summary>If Font is not defined then FontDefault is used </summary>
    Private Font_v As System.Drawing.Font
    Private Bold_v As Boolean
    Private Italic_v As Boolean
    Private Strikeout_v As Boolean
    Private Underline_v As Boolean
    Private WrapText_v As Boolean = True
    ''' <summary>
    ''' Only takes effect when WrapText is False, because Sf applies trimming only together with
    ''' NoWrap.
    ''' </summary>
    Private Ellipsis_v As StringTrimming = System.Drawing.StringTrimming.Character
    Private Color_v As System.Drawing.Color = System.Drawing.Color.Black
    ''' <summary>
    ''' Empty means no background; DrawFillColor skips the fill for Color.Empty.
    ''' </summary>
    Private BackColor_v As System.Drawing.Color = System.Drawing.Color.Empty
    ''' <summary>
    ''' Any character whose string form contains "0" turns zero suppression off. Any other character
    ''' replaces numeric text whose value rounds to zero, e.g. with "-" the text "0.4" prints "-"
    ''' (CInt(0.4) = 0), while "0.6" rounds to 1 and prints as is.
    ''' </summary>
    Private ZeroSupressChar_v As Char = "0"
    ''' <summary>Only when a Col of Table. Not applicable at Table level. </summary>
    Private Width_v As Integer = -1
    ''' <summary>
    ''' Layout width filled in by SetXnWidth; W returns it instead of Width when IsPercentW or
    ''' AutoWidth is set.
    ''' </summary>
    Private WidthOfCol_v As Integer = -1
    ''' <summary>
    ''' The index fields stay -1 until ToSumPrintBase or the collection owner assigns them;
    ''' ParentIndex = -1 marks a root item, and only root items add LineSpaceBefore when drawn.
    ''' </summary>
    Private ParentIndex_v As Integer = -1
    Private ColumnIndex_v As Integer = -1
    Private RowIndex_v As Integer = -1
    ''' <summary>
    ''' Common row height written into every column by AssignEqualH; DrawColumns uses it as the
    ''' minimum border height when it is above zero.
    ''' </summary>
    Private H_v As Integer
    Private Box_v As Boolean
    Private IsPercentW_v As Boolean = False
    Private AutoWidth_v As Boolean = True
    ''' <summary>
    ''' A non-empty list makes this item a row (IsForColumn): DrawRow then draws the columns, and
    ''' SetXnWidth lays them out left to right.
    ''' </summary>
    Public Cols As New List(Of tDocuTbl)
    Private TagLVLnk_v As WinTable.LVLinkTag = WinTable.LVLinkTag.Blank
    Private GTag_v As Object = Nothing
    Private IsBlank_v As Boolean
    Private BlankHeightAutoFit_v As Boolean = False
    Friend IsBlankReduced As Boolean = False
    Private Name_v As String = ""
    ''' <summary>
    ''' Only stored and returned through the Ydynamic property.
    ''' </summary>
    Private Ydynamic_v As Integer = 0
    ''' <summary>
    ''' Separate item created by ToSum or ToSumText that holds the total or caption for this column;
    ''' IsSum is simply Sum_v not being Nothing.
    ''' </summary>
    Private Sum_v As tDocuTbl = Nothing
    ''' <summary>
    ''' Set on a row when one of its columns carries a Sum (CloneDeep, IsMasterSumRecheck);
    ''' DrawSumNEW and ToSumPrintBase do nothing for a row without it.
    ''' </summary>
    Private IsMasterSum_v As Boolean = False
    Private IsSumText_v As Boolean = False
    ''' <summary>
    ''' Running total kept by StoreSumTotal, which adds this item's Value to the total passed in.
    ''' </summary>
    Private SumTotal_v As Decimal = 0
    Private Value_v As Decimal = 0
    Private DecPlace_v As Integer = 2
    Private SkipAsNumber_v As Boolean = False
    ''' <summary>
    ''' Both counters are out values of the last MeasureString call in CalculateStringPoses;
    ''' DrawColumn uses the line count to work out how far wrapped text moves Y.
    ''' </summary>
    Private LinesPoses_v As Integer = 0
    Private CharsPoses_v As Integer = 0
    Private Const maxPages As Integer = Int32.MaxValue
    ''' <summary>
    ''' Holds the result of the last CalculateStringPoses; every draw method reads TextSize right
    ''' after calling it, so the value belongs to the current measurement only.
    ''' </summary>
    Private TextSize_v As SizeF = Nothing
    ''' <summary>
    ''' Minimum line height in pixels used by getStringHeight, the default image size, the
    ''' blank-entry fallback and the sum row offset.
    ''' </summary>
    Private Const gLINE_HT As Integer = 20
    ''' <summary>
    ''' Kept at zero or above by the LineSpaceBefore setter.
    ''' </summary>
    Private LineSpaceBefore_v As Integer = 0
    Private CellBorder_v As eCellBorder = eCellBorder.None
    Private Line_v As Boolean = False
    Private NextPage_v As Boolean = False
    Private CarryNextPage_v As Boolean = False

    ''' <summary>
    ''' Copies content and formatting from oSource but not Cols, Sum, the index fields, LineType or
    ''' DashType. Font is assigned before Bold, Italic, Underline and Strikeout, and each of those
    ''' setters rebuilds Font_v through OnFontChanged, so the copy ends up with its own Font object
    ''' carrying the source's flags. The image object itself is assigned by reference, so source and
    ''' copy point at the same Image.
    ''' </summary>
    Public Sub Clone(ByVal oSource As tDocuTbl)
        '=========================
        With oSource
            '-Cls param-
            Me.Text = .Text
            Me.Align = .Align
            Me.X = .X
            Me.Font = .Font
            Me.Color = .Color
            Me.Width = .Width
            Me.IsPercentW = .IsPercentW
            Me.BackColor = .BackColor
            ' Written through the backing fields because these values need no setter side effects.
            Me.WrapText_v = .WrapText
            Me.Ellipsis_v = .Ellipsis
            Me.AutoWidth = .AutoWidth
            Me.WidthOfCol = .WidthOfCol
            Me.SkipAsNumber = .SkipAsNumber
            Me.DecPlace = .DecPlace
            Me.Value = .Value
            ' IsSumText and Name are copied field to field; IsSumText has no public setter.
            Me.IsSumText_v = .IsSumText_v
            Me.Name_v = .Name_v
            Me.GTag_v = .GTag_v
            '-IF-
            Me.Image = .Image
            Me.ImageFile = .ImageFile
            Me.ImageSize = .ImageSize
            Me.ImageLocation = .ImageLocation
            Me.AlignImage = .AlignImage
            Me.ImageHeightAutoFit_v = .ImageHeightAutoFit_v
            Me.ImageRatioMaintain = .ImageRatioMaintain
            Me.LineSpaceBefore = .LineSpaceBefore
            Me.Bold = .Bold
            Me.Italic = .Italic
            Me.Underline = .Underline
            Me.Strikeout = .Strikeout
            Me.Box = .Box
            Me.CellBorder = .CellBorder
            Me.CellBorderLineStyl = .CellBorderLineStyl
            Me.ZeroSuppressChar = .ZeroSuppressChar
            Me.Line = .Line
            Me.TagLVLnk = .TagLVLnk
        End With
        '=========================
    End Sub

    ''' <summary>
    ''' Same copy as Clone plus LineType and DashType, then rebuilds Cols with new items. Because
    ''' neither Clone nor CloneDeep copies Sum_v directly, the loop below is the only path that
    ''' carries column sums across.
    ''' </summary>
    Public Sub CloneDeep(ByVal oSource As tDocuTbl)
        '=========================
        With oSource
            '-Cls param-
            Me.Text = .Text
            Me.Align = .Align
            Me.X = .X
            Me.Font = .Font
            Me.Color = .Color
            Me.Width = .Width
            Me.IsPercentW = .IsPercentW
            Me.BackColor = .BackColor
            Me.WrapText_v = .WrapText
            Me.Ellipsis_v = .Ellipsis
            Me.AutoWidth = .AutoWidth
            Me.WidthOfCol = .WidthOfCol
            Me.SkipAsNumber = .SkipAsNumber
            Me.DecPlace = .DecPlace
            Me.Value = .Value
            Me.IsSumText_v = .IsSumText_v
            Me.Name_v = .Name_v
            Me.LineType = .LineType
            Me.DashType = .DashType
            '-IF-
            Me.Image = .Image
            Me.ImageFile = .ImageFile
            Me.ImageSize = .ImageSize
            Me.ImageLocation = .ImageLocation
            Me.AlignImage = .AlignImage
            Me.ImageHeightAutoFit_v = .ImageHeightAutoFit_v
            Me.ImageRatioMaintain = .ImageRatioMaintain
            Me.LineSpaceBefore = .LineSpaceBefore
            Me.Bold = .Bold
            Me.Italic = .Italic
            Me.Underline = .Underline
            Me.Strikeout = .Strikeout
            Me.Box = .Box
            Me.CellBorder = .CellBorder
            Me.CellBorderLineStyl = .CellBorderLineStyl
            Me.ZeroSuppressChar = .ZeroSuppressChar
            Me.Line = .Line
            Me.TagLVLnk = .TagLVLnk
            Me.GTag_v = .GTag_v
        End With

        ' Each source column is deep-copied into a new item from WinTable.GetNew, and the new
        ' items are added in source order, so column positions stay the same as in the source.
        If oSource.Cols.Count > 0 Then
            For Each itm As tDocuTbl In oSource.Cols
                Dim vObj As tDocuTbl = Me.WinTable.GetNew
                With itm
                    vObj.CloneDeep(itm)
                    ' A column with a Sum flags this row as a master sum, and the sum is rebuilt
                    ' on the copy from the source sum's own settings.
                    If .IsSum Then
                        Me.IsMasterSum_v = .IsSum
                        If Not IsEmpty(.Sum.Name) Then oSource.Name_v = .Sum.Name
                        ' ToSumText also marks the copied column as the sum-text column; Text is
                        ' then copied again to match the source sum exactly.
                        If .IsSumText Then  'MakeSumTextRcrd
                            vObj.ToSumText(.Sum.Text, .Sum.Name, .Sum.Bold, .Sum.Italic, .Sum.Align)
                            vObj.Sum.Text = .Sum.Text
                        Else   'MakeSumRcrd
                            ' The source sum's Width is passed as the width adjustment, and ToSum
                            ' sets no text, so the sum's Text is copied separately afterwards.
                            vObj.ToSum(.Sum.Value, .Sum.Name, .Sum.Width, .Sum.DecPlace, .Sum.Bold, .Sum.Italic, .Sum.Align)
                            vObj.Sum.Text = .Sum.Text
                        End If
                        If Not IsEmpty(oSource.Name) Then Me.Name_v = oSource.Name
                    End If
                    ' Added after any sum is rebuilt, so the stored column is already complete.
                    Me.Cols.Add(vObj)
                End With
            Next
        End If
        '=========================
    End Sub

    '=====================

    Public ReadOnly Property HasImage() As Boolean
        Get
            ' Reads the field directly, so it does not trigger the reload from ImageFile that the
            ' Image getter performs.
            HasImage = Image_v IsNot Nothing
        End Get
    End Property
    ''' <summary>
    ''' With a non-empty ImageFile every read resolves the path through ZENVAREX.Images.GetPicPATH
    ''' and reloads the bitmap into Image_v. An empty resolved path leaves the previous Image_v in
    ''' place. With no file name the stored image is returned untouched.
    ''' </summary>
    Friend Property Image() As System.Drawing.Image
        Get
            If Me.ImageFile.Length > 0 Then
                Dim fileName As String = ZENVAREX.Images.GetPicPATH(Me.ImageFile)
                If fileName.Length > 0 Then Image_v = ZENVAREX.Images.GetBITMAP(fileName, True)
            End If
            Return Image_v
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Image_v = Value
        End Set
    End Property
    Friend Property ImageFile() As String
        Get
            Return ImageFile_v
        End Get
        Set(ByVal Value As String)
            ImageFile_v = Value
        End Set
    End Property
    '***************************************************************
    '***************************************************************
    ''' <summary> Getting to be avoided. Not reliable.... </summary>
    Friend Property ImageSize() As System.Drawing.Size
        Get
            ' The getter repairs the stored size: a zero or negative side becomes 20 and is
            ' written back, e.g. Size(0, 45) becomes Size(20, 45).
            Dim bChanged As Boolean = False
            Dim w As Integer = ImageSize_v.Width
            Dim h As Integer = ImageSize_v.Height
            If w <= 0 Then w = gLINE_HT : bChanged = True
            If h <= 0 Then h = gLINE_HT : bChanged = True
            If bChanged Then ImageSize_v = New Size(w, h)
            Return ImageSize_v
        End Get
        Set(ByVal Value As System.Drawing.Size)
            ImageSize_v = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the raw stored size without the 20-pixel repair, so it can report zero sides.
    ''' </summary>
    Public Function GetImageSize() As Size
        '===============================
        Return ImageSize_v
    End Function
    ''' <summary>
    ''' Counts whole 20-pixel lines covered by the image height: 45 gives Floor(2.25) = 2, and any
    ''' height under 20 gives 0.
    ''' </summary>
    Public Function GetLinesOcupiedByImage() As Integer
        GetLinesOcupiedByImage = Math.Floor(ImageSize_v.Height / 20)
    End Function
    Friend Property ImageLocation() As System.Drawing.Point
        Get
            Return ImageLocation_v
        End Get
        Set(ByVal Value As System.Drawing.Point)
            ImageLocation_v = Value
        End Set
    End Property
    Public Property AlignImage() As eHoriAlign
        Get
            Return AlignImage_v
        End Get
        Set(ByVal Value As eHoriAlign)
            AlignImage_v = Value
        End Set
    End Property
    ''' <summary>Basic Para only.... </summary>
    Public Sub ToImage(ByVal img As Image, Optional ByVal location As Integer = 0, Optional ByVal w As Integer = 0, Optional ByVal h As Integer = 0)
        ' A negative location leaves the image offset as it is. The default w and h of 0 store
        ' Size(0, 0), which the ImageSize getter then reports as 20 by 20.
        Image = img
        If location >= 0 Then ImageLocation = New Point(location, 0)
        If w >= 0 And h >= 0 Then ImageSize = New Size(w, h)
    End Sub
    ''' <summary>
    ''' Clears the file name before the image so the Image getter cannot reload it, then repeats the
    ''' same for every column.
    ''' </summary>
    Public Sub ImageRemover()
        '=======================
        ImageFile_v = ""
        Image = Nothing
        For Each itm As tDocuTbl In Cols
            itm.ImageRemover()
        Next
    End Sub
    ''' <summary>
    ''' Clears only the text, recursively through Cols; Value, Sum and SumTotal are left unchanged.
    ''' </summary>
    Public Sub ValueRemove()
        '=======================
        Text_v = ""
        For Each itm As tDocuTbl In Cols
            itm.ValueRemove()
        Next
    End Sub
    ''' <summary>
    ''' Loads the picture through ZENVAREX.Images.GetImage, places it at the item's X and sizes it H
    ''' by H. H stays 0 until AssignEqualH runs, and in that case the ImageSize getter reports 20 by
    ''' 20.
    ''' </summary>
    Public WriteOnly Property ToImageFile() As String
        Set(ByVal value As String)
            ImageFile_v = value
            Image = ZENVAREX.Images.GetImage(ImageFile_v, True)
            ImageLocation = New Point(X, 0)
            ImageSize = New Size(H, H)
        End Set
    End Property
    ''' <summary>
    ''' Negative values skip the location or size update, while the height auto-fit flag is always
    ''' overwritten (True by default).
    ''' </summary>
    Public Sub ToImageSize(ByVal w As Integer, ByVal h As Integer, Optional ByVal location As Integer = 0, Optional ByVal bHeightAutoFit As Boolean = True)
        If location >= 0 Then ImageLocation = New Point(location, 0)
        If w >= 0 And h >= 0 Then ImageSize = New Size(w, h)
        ImageHeightAutoFit_v = bHeightAutoFit
    End Sub
    Public ReadOnly Property ImageHeightAutoFit() As Boolean
        Get
            Return ImageHeightAutoFit_v
        End Get
    End Property
    Public Property ImageRatioMaintain() As Boolean
        Get
            Return ImageRatioMaintain_v
        End Get
        Set(ByVal value As Boolean)
            ImageRatioMaintain_v = value
        End Set
    End Property

    '***************************************************************
    '***************************************************************
    Friend Function DrawMe(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Y As Integer, Optional ByVal bBottomAlign As Boolean = False) As Integer
        '=============================
        Return DrawRow(e, Y, Me, bBottomAlign)
        '=============================
    End Function
    ''' <summary>
    ''' Dispatch point for drawing. An item without columns is drawn by DrawString. For a row,
    ''' heights are equalised first when the WinTable asks for it, and LineSpaceBefore is added for
    ''' a root row that is not a blank entry. The columns are then drawn either together at one Y by
    ''' DrawColumns, or one after another by DrawColumn. Returns the Y for the next item.
    ''' </summary>
    Friend Function DrawRow(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Y As Integer, ByVal i As tDocuTbl, Optional ByVal bBottomAlign As Boolean = False) As Integer
        '=======================
        If i.Cols.Count <= 0 Then
            Y = i.DrawString(e, Y)
        Else
            ' Runs before drawing so every column already has H_v when DrawColumns sizes its
            ' borders.
            If i.WinTable.CellBorderAssignH Then
                i.AssignEqualH(e)
            End If
            ' Blank entries never add LineSpaceBefore here; their spacing is handled in
            ' DrawString.
            If Not i.IsForBlank Then
                If i.LineSpaceBefore > 0 And i.ParentIndex = -1 Then Y += i.LineSpaceBefore
                If IsPreview Then
                    If i.WinTable.DisplayLineNo Or i.WinTable.DisplayRectangles Or i.WinTable.DisplayToBlank Then
                        If Not i.IsForBlank And i.LineSpaceBefore > 0 Then
                            e.Graphics.DrawString("L|Space = " & i.LineSpaceBefore.ToString, New Font("Arial", 8, FontStyle.Regular), Brushes.BlueViolet, e.PageBounds.Left, Y - i.LineSpaceBefore)
                        End If
                    End If
                End If
            End If

            ' In bottom-align mode each column starts at the Y returned by the previous one. That
            ' Y only moves down after a column whose text wrapped to more than one line, and no
            ' row height is added afterwards.
            If Not bBottomAlign Then
                Y = i.DrawColumns(e, Y, i.Cols)
            Else
                For Each itm As tDocuTbl In i.Cols
                    Y = itm.DrawColumn(e, Y)
                Next
            End If
        End If
        DrawRow = Y
        '=======================
    End Function
    ''' <summary>
    ''' Counts as preview only when the WinTable has a print controller that reports preview; all
    ''' debug overlays depend on this.
    ''' </summary>
    Private ReadOnly Property IsPreview() As Boolean
        '==========================
        Get
            '=====================
            If Me.WinTable.MyPrintController IsNot Nothing Then
                Return Me.WinTable.MyPrintController.IsPreview
            Else
                Return False
            End If
            '=======================
        End Get
    End Property
    Private Function GetMyPrintController() As PrintController
        '==========================
        Return Me.WinTable.MyPrintController
        '=======================
    End Function
    ''' <summary>
    ''' Draws a single item that has no columns: background fill, optional image, optional dash
    ''' rule, the text, preview overlays, box, borders and line decorations. Returns Y plus
    ''' LineSpaceBefore plus the taller of the image height and the text height.
    ''' </summary>
    Private Function DrawString(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Y As Integer) As Integer
        ' Keeps the entry Y, before LineSpaceBefore is added, so the preview line-number overlay
        ' is labelled with the Y the caller passed in.
        Dim y2 As Integer = Y
        If Not IsForBlank Then
            If LineSpaceBefore > 0 And ParentIndex = -1 Then Y += LineSpaceBefore
            If IsPreview Then
                If WinTable.DisplayLineNo Or WinTable.DisplayRectangles Or WinTable.DisplayToBlank Then
                    If Not IsForBlank And LineSpaceBefore > 0 Then
                        e.Graphics.DrawString("L|Space = " & LineSpaceBefore.ToString, New Font("Arial", 8, FontStyle.Regular), Brushes.Blue, e.PageBounds.Left, Y - LineSpaceBefore)
                    End If
                End If
            End If
        End If
        '-----------------------------
        CalculateStringPoses(e, Text, Font, New SizeF(W, Integer.MaxValue), Sf)
        '-----------------------------
        Dim cellHt As Single = TextSize.Height
        ' The cell height is the larger of the wrapped height from CalculateStringPoses (bounded
        ' by W) and the height MeasureString gives for the text without a width limit.
        Dim nStrWidth As Single = e.Graphics.MeasureString(Text.ToString, Font).Height
        cellHt = Math.Max(cellHt, nStrWidth)
        '-----------------------------------
        If cellHt <= 0 Then
            ' When measurement yields no height, a blank entry takes its LineSpaceBefore as its
            ' height, or 20 if that is also zero; a non-blank item keeps zero.
            If IsForBlank Then
                cellHt = LineSpaceBefore
                If cellHt <= 0 Then cellHt = LINE_HT
            End If
        End If
        '-----------------------
        Dim nStringRect As New RectangleF(X, Y, W, cellHt)
        ' The fill uses getCellBound, which is at least 20 pixels high and which DrawFillColor
        ' lifts by 4 pixels, so the fill can differ from the text rectangle.
        DrawFillColor(e, BackColor, Me.getCellBound(e, Text, Font, X, Y, W))
        '----------------
        Dim retHt As Integer = 0
        Dim tLoc As Integer
        retHt = 0
        ' The image offset is relative to X. Left keeps a non-negative stored offset, Center uses
        ' (W - width) / 2, and Right uses W - width. With W 300 and a 100-wide image, Center gives
        ' 100 and Right gives 200.
        If Image IsNot Nothing Then
            tLoc = Me.ImageLocation.X
            If Me.AlignImage = eHoriAlign.Left Then
                If tLoc >= 0 Then Me.ImageLocation = New Point(tLoc, 0)
            ElseIf Me.AlignImage = eHoriAlign.Center Then
                ImageLocation = New Point(Math.Round((W - ImageSize.Width) / 2), 0)
            ElseIf Me.AlignImage = eHoriAlign.Right Then
                ImageLocation = New Point(W - ImageSize.Width, 0)
            End If
            ' The reserved height starts as the image height and can be replaced by auto-fit
            ' below.
            retHt = ImageSize.Height
            ' With auto-fit, a taller image is cut to the distance down to the bottom margin. With
            ' margins top 100 and height 900 at Y 950, a 120-pixel image gets 100 + 900 - 950 =
            ' 50.
            If ImageHeightAutoFit Then
                If ImageSize.Height > e.MarginBounds.Height - Y Then
                    retHt = e.MarginBounds.Top + e.MarginBounds.Height - Y
                End If
            End If
            ' The image is drawn 5 pixels shorter than the reserved height, and that reduced value
            ' is what later moves Y unless the text is taller; e.g. 60 becomes 55.
            Dim BorderAdj As Integer = 5
            retHt -= BorderAdj
            ' With the ratio kept, the width comes from ZENVAREX.Images.Util.GetScaledWidth for
            ' the drawn height; otherwise the stored ImageSize width is used and the picture may
            ' stretch.
            If ImageRatioMaintain Then
                e.Graphics.DrawImage(Image, X + ImageLocation.X, Y, CInt(ZENVAREX.Images.Util.GetScaledWidth(Image, retHt, 100)), retHt)
            Else
                e.Graphics.DrawImage(Image, X + ImageLocation.X, Y, ImageSize.Width, retHt)
            End If
            ' The red outline shows the image area only in preview with DisplayRectangles on.
            If IsPreview Then
                If WinTable.DisplayRectangles Then
                    If ImageRatioMaintain Then
                        e.Graphics.DrawRectangle(Pens.Red, X + ImageLocation.X, Y, CInt(ZENVAREX.Images.Util.GetScaledWidth(Image, retHt, 100)), retHt)
                    Else
                        e.Graphics.DrawRectangle(Pens.Red, X + ImageLocation.X, Y, ImageSize.Width, retHt)
                    End If
                End If
            End If
        End If
        '----------------------------
        Dim lineMaxChars As Integer
        ' The dash count is W / Scale1 - 1, rounded, e.g. W 345 gives 345 / 8.625 - 1 = 39. With
        ' AutoWidth the Width property is used instead of W. Dashes are drawn in FontConsole and
        ' clipped by the target rectangle.
        If Line Then
            lineMaxChars = Math.Round(W / Scale1 - 1)
            If AutoWidth Then
                lineMaxChars = Math.Round(Width / Scale1 - 1)
            End If
            '--------------
            Dim R As RectangleF
            ' Empty text gets dashes across the whole text rectangle; otherwise the dashes fill
            ' only the space beside the measured text.
            If ModuleSystem.IsEmpty(Text) Then
                e.Graphics.DrawString(oLIB.Strings.Replicate("-", lineMaxChars), FontConsole, New SolidBrush(Color), nStringRect)
            Else

                Dim sizF As SizeF
                sizF = e.Graphics.MeasureString(Text, Font)
                ' Left alignment puts the dashes after the text, Right puts them before it, and
                ' Center puts half on each side. With Width 300 and text 100 wide, Center draws
                ' two 100-pixel segments, the second starting at X + 200.
                Dim nColSegment As Double = (Width - Math.Round(sizF.Width)) / 2
                Select Case Align
                    Case eHoriAlign.Left
                        nColSegment = (Width - Math.Round(sizF.Width))
                        R = New RectangleF(X + Math.Round(sizF.Width), Y, nColSegment, LINE_HT)

                    Case eHoriAlign.Center
                        nColSegment = (Width - Math.Round(sizF.Width)) / 2
                        Dim R1 As New RectangleF(X, Y, nColSegment, LINE_HT)
                        e.Graphics.DrawString(oLIB.Strings.Replicate("-", lineMaxChars), FontConsole, New SolidBrush(Color), R1)
                        R = New RectangleF(X + R1.Width + Math.Round(sizF.Width), Y, nColSegment, LINE_HT)

                    Case eHoriAlign.Right
                        nColSegment = (Width - Math.Round(sizF.Width))
                        R = New RectangleF(X, Y, nColSegment, LINE_HT)

                End Select
                e.Graphics.DrawString(oLIB.Strings.Replicate("-", lineMaxChars), FontConsole, New SolidBrush(Color), R)
            End If
        End If
        ' The text is drawn after the image and the dash rule, using Sf for alignment, wrapping
        ' and trimming.
        e.Graphics.DrawString(Text, Font, New SolidBrush(Color), nStringRect, Sf)
        ' The returned height covers the taller of the image and the text.
        retHt = Math.Max(retHt, cellHt)
        If IsPreview Then
            If WinTable.DisplayRectangles Then
                e.Graphics.DrawRectangle(Pens.Green, nStringRect.ToRectangle)
            End If
            If WinTable.DisplayLineNo Or WinTable.DisplayRectangles Or WinTable.DisplayToBlank Then
                ' In preview a blank entry is labelled with its spacing, and "(reduced)" is added
                ' when IsBlankReduced is set.
                If IsForBlank Then e.Graphics.DrawString("ToBlank() entry = " & LineSpaceBefore.ToString & IIf(IsBlankReduced, " (reduced)", ""), Font, Brushes.Gray, nStringRect, Sf)
            End If
        End If
        If Box Then
            ' A loose box hugs the measured text rectangle; otherwise it follows the cell bound,
            ' which is at least 20 pixels high.
            Dim newRct As Rectangle = IIf(bBoxLoose, nStringRect.ToRectangle, Me.getCellBound(e, Text, Font, X, Y, W).ToRectangle)
            drawBox(e, newRct)
        End If
        ' Each border side method decides for itself whether the CellBorder value includes its
        ' side.
        If Not Me.CellBorder = eCellBorder.None Then
            DrawBorderLine(e, Me.getCellBound(e, Text, Font, X, Y, W).ToRectangle)
        End If
        ' Line decorations use Font.Height, not the measured cell height, and they do not change
        ' Y.
        DrawLineText(e, Y)
        ' Y moves only after all drawing, so every piece above shares the same top.
        Y += retHt
        If IsPreview Then
            ' The preview overlay prints the entry Y, the height used and the value from
            ' WinTable.MyPdPRINTER, the last one right-aligned at the page edge.
            If WinTable.DisplayLineNo Then
                e.Graphics.DrawString(y2.ToString.Trim, PgSettings.printFont, Brushes.Red, e.PageBounds.X, y2)
                Dim txtComma As String = ", " & retHt.ToString
                Dim nDrawStringWidth1 As SizeF = e.Graphics.MeasureString(y2.ToString.Trim, PgSettings.printFont)
                e.Graphics.DrawString(txtComma, PgSettings.printFont, Brushes.Green, e.PageBounds.X + nDrawStringWidth1.Width, y2)
                nDrawStringWidth1 = e.Graphics.MeasureString(y2.ToString.Trim & txtComma.ToString, PgSettings.printFont)
                '--------Region
                Dim nRegion As Single = Me.WinTable.MyPdPRINTER(e)
                e.Graphics.DrawString(", Remain", PgSettings.printFont, Brushes.Red, e.PageBounds.X + nDrawStringWidth1.Width, y2)
                e.Graphics.DrawString(nRegion.ToString, PgSettings.printFont, Brushes.Red, e.PageBounds.Right - e.Graphics.MeasureString(nRegion.ToString.Trim, PgSettings.printFont).Width, y2)
            End If
        End If
        Return Y
    End Function

    ''' <summary>
    ''' Draws every column of a row at the same Y: fill, image, text with zero suppression or number
    ''' formatting, box, borders and line decorations. The row height is the tallest text rectangle
    ''' or image among the columns, and Y plus that height is returned.
    ''' </summary>
    Private Function DrawColumns(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Y As Integer, ByVal tCols As List(Of tDocuTbl)) As Integer
        Dim y1 As Integer = Y
        '-----------------------
        Dim gPnt As Single = e.MarginBounds.Height - Y
        '----------------
        Dim nStringHeightMax As Integer = 0
        Dim retHt As Integer = 0
        Dim tLoc As Integer
        retHt = 0

        For Each itm As tDocuTbl In tCols
            With itm
                ' Measured on the column item itself, so its TextSize and line counts belong to
                ' that column.
                .CalculateStringPoses(e, .Text, .Font, New SizeF(.W, Integer.MaxValue), .Sf)
                '-----------------------------
                Dim cellHt As Single = .TextSize.Height
                Dim nStrWidth As Single = e.Graphics.MeasureString(.Text.ToString, .Font).Height
                cellHt = Math.Max(cellHt, nStrWidth)
                '-----------------------
                Dim uRect As New RectangleF(.X, Y, .W, cellHt)
                .DrawFillColor(e, .BackColor, itm.getCellBound(e, .Text, .Font, .X, Y, .W))
                '----------------
                If .Image IsNot Nothing Then
                    ' Image placement and auto-fit follow the same rules as in DrawString; the
                    ' height after the 5-pixel reduction counts toward the row height.
                    Dim ImgHt As Integer = 0
                    tLoc = .ImageLocation.X
                    If .AlignImage = eHoriAlign.Left Then
                        If tLoc >= 0 Then .ImageLocation = New Point(tLoc, 0)
                    ElseIf .AlignImage = eHoriAlign.Center Then
                        .ImageLocation = New Point(Math.Round((.W - .ImageSize.Width) / 2), 0)
                    ElseIf .AlignImage = eHoriAlign.Right Then
                        .ImageLocation = New Point(.W - .ImageSize.Width, 0)
                    End If
                    ImgHt = .ImageSize.Height
                    If .ImageHeightAutoFit Then
                        If .ImageSize.Height > e.MarginBounds.Height - Y Then
                            ImgHt = e.MarginBounds.Top + e.MarginBounds.Height - Y
                        End If
                    End If
                    Dim BorderAdj As Integer = 5
                    ImgHt -= BorderAdj
                    If ImageRatioMaintain Then
                        e.Graphics.DrawImage(.Image, .X + .ImageLocation.X, Y, CInt(ZENVAREX.Images.Util.GetScaledWidth(.Image, ImgHt - BorderAdj, 100)), ImgHt)
                    Else
                        e.Graphics.DrawImage(.Image, .X + .ImageLocation.X, Y, .ImageSize.Width, ImgHt)
                    End If
                    '----
                    'Calculating retHt
                    nStringHeightMax = Math.Max(nStringHeightMax, ImgHt)
                    If IsPreview Then
                        If WinTable.DisplayRectangles Then
                            e.Graphics.DrawRectangle(Pens.Red, .X + .ImageLocation.X, Y, .ImageSize.Width, ImgHt)
                        End If
                    End If
                End If
                '----------------------------
                Using br As New SolidBrush(.Color)
                    ' When a suppression character is set, numeric text whose value rounds to zero
                    ' prints as that character and all other text prints unchanged.
                    If Not .ZeroSuppressChar.ToString.Contains("0") Then
                        Dim Value As String = .ZeroSuppressChar
                        If IsNumeric(.Text) Then
                            If CInt(Val(.Text)) <> 0 Then Value = .Text
                        Else
                            Value = .Text
                        End If
                        e.Graphics.DrawString(Value, .Font, br, uRect, .Sf)
                    Else
                        ' Numeric text not flagged SkipAsNumber is formatted through FormatDec
                        ' with DecPlace. Its alignment is forced to Right, and that change stays
                        ' on the column for later draws.
                        If IsNumeric(.Text) And Not .SkipAsNumber Then
                            If .Align <> eHoriAlign.Right Then .Align = eHoriAlign.Right
                            e.Graphics.DrawString(.FormatDec(.Text, .DecPlace), .Font, br, uRect, .Sf)
                        Else
                            e.Graphics.DrawString(.Text, .Font, br, uRect, .Sf)
                        End If
                    End If
                End Using
                If IsPreview Then
                    If WinTable.DisplayRectangles Then
                        e.Graphics.DrawRectangle(Pens.Green, uRect.ToRectangle)
                    End If
                End If
                'Calculating retHt
                nStringHeightMax = Math.Max(nStringHeightMax, uRect.Height)
                ' Borders use the shared H_v when AssignEqualH set it; the non-rigid getCellBound
                ' then takes the larger of H and the column's own text height, so borders line up
                ' across the row.
                If .Box Then
                    Dim newRct As Rectangle = IIf(.bBoxLoose, uRect.ToRectangle, itm.getCellBound(e, .Text, .Font, .X, Y, .W).ToRectangle)
                    itm.drawBox(e, newRct)
                End If
                If Not .CellBorder = eCellBorder.None Then
                    If .H > 0 Then
                        itm.DrawBorderLine(e, itm.getCellBound(e, .Text, .Font, .X, Y, .W, itm.H, False).ToRectangle)
                    Else
                        itm.DrawBorderLine(e, itm.getCellBound(e, .Text, .Font, .X, Y, .W).ToRectangle)
                    End If
                End If

                ' Decorations are drawn at the row's Y and do not affect the returned height.
                .DrawLineText(e, Y)
            End With
        Next
        '-----------------------------
        Y += nStringHeightMax
        ' Same preview overlay as in DrawString, labelled with the row's entry Y and the tallest
        ' column height.
        If IsPreview Then
            If Me.WinTable.DisplayLineNo Then
                e.Graphics.DrawString(y1.ToString.Trim, PgSettings.printFont, Brushes.MediumVioletRed, e.PageBounds.X, y1)
                Dim txtComma As String = ", " & nStringHeightMax.ToString
                Dim nDrawStringWidth1 As SizeF = e.Graphics.MeasureString(y1.ToString.Trim, PgSettings.printFont)
                e.Graphics.DrawString(txtComma, PgSettings.printFont, Brushes.Green, e.PageBounds.X + nDrawStringWidth1.Width, y1)
                nDrawStringWidth1 = e.Graphics.MeasureString(y1.ToString.Trim & txtComma.ToString, PgSettings.printFont)
                '--------Region
                Dim nRegion As Single = Me.WinTable.MyPdPRINTER(e)
                e.Graphics.DrawString(", Remain ", PgSettings.printFont, Brushes.MediumVioletRed, e.PageBounds.X + nDrawStringWidth1.Width, y1)
                e.Graphics.DrawString(nRegion.ToString, PgSettings.printFont, Brushes.MediumVioletRed, e.PageBounds.Right - e.Graphics.MeasureString(nRegion.ToString.Trim, PgSettings.printFont).Width, y1)
            End If
        End If

        '-----------------------------
        Return Y
        '=======================
    End Function

    ''' <summary>Fill background color from given Rectangle. </summary>
    Private Sub DrawFillColor(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal colo As Color, ByVal R As RectangleF)
        '=================
        If colo <> Color.Empty Then
            ' R is a structure passed by value, so lifting it by BORDER_ADJUST changes only the
            ' filled area and not the caller's rectangle.
            Using hBrush As New SolidBrush(colo)
                R.Y -= BORDER_ADJUST
                e.Graphics.FillRectangle(hBrush, R)
            End Using
        End If
        '=================
    End Sub
    ''' <summary>
    ''' Draws one column for bottom-align mode. LineSpaceBefore and preview overlays are not applied
    ''' here, and an image does not change the returned Y.
    ''' </summary>
    Private Function DrawColumn(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Y As Integer) As Integer
        '------------------
        Dim y2 As Integer = Y
        ' Measured with this column's own W and Sf; the returned line count decides how far Y
        ' moves.
        CalculateStringPoses(e, Text, Font, New SizeF(W, Integer.MaxValue), Sf)
        '-----------------------------
        Dim cellHt As Single = TextSize.Height
        Dim nStrWidth As Single = e.Graphics.MeasureString(Text.ToString, Font).Height
        cellHt = Math.Max(cellHt, nStrWidth)
        '-----------------------------------
        Dim nStringRect As New RectangleF(X, Y, W, cellHt)
        ' Same fill as DrawColumns: the cell bound is at least 20 high and lifted by 4 pixels.
        DrawFillColor(e, BackColor, getCellBound(e, Text, Font, X, Y, W))
        '----------------
        If Image IsNot Nothing Then
            Dim ImgHt As Integer = 0
            Dim tLoc As Integer = ImageLocation.X
            If AlignImage = eHoriAlign.Left Then
                If tLoc >= 0 Then ImageLocation = New Point(tLoc, 0)
            ElseIf AlignImage = eHoriAlign.Center Then
                ImageLocation = New Point(Math.Round((W - ImageSize.Width) / 2), 0)
            ElseIf AlignImage = eHoriAlign.Right Then
                ImageLocation = New Point(W - ImageSize.Width, 0)
            End If
            ' The reserved height and auto-fit work as in DrawColumns, but here the 5-pixel
            ' reduction is applied only when drawing.
            ImgHt = ImageSize.Height
            If ImageHeightAutoFit Then
                If ImageSize.Height > e.MarginBounds.Height - Y Then
                    ImgHt = e.MarginBounds.Top + e.MarginBounds.Height - Y
                End If
            End If
            Dim BorderAdj As Integer = 5
            If ImageRatioMaintain Then
                e.Graphics.DrawImage(Image, X + ImageLocation.X, Y, CInt(ZENVAREX.Images.Util.GetScaledWidth(Image, ImgHt - BorderAdj, 100)), ImgHt - BorderAdj)
            Else
                e.Graphics.DrawImage(Image, X + ImageLocation.X, Y, ImageSize.Width, ImgHt - BorderAdj)
            End If
        End If
        '----------------------------
        Using br As New SolidBrush(Color)
            ' Zero suppression and the forced Right alignment for numbers behave exactly as in
            ' DrawColumns.
            If Not ZeroSuppressChar.ToString.Contains("0") Then
                Dim Value As String = ZeroSuppressChar
                If IsNumeric(Text) Then
                    If CInt(Val(Text)) <> 0 Then Value = Text
                Else
                    Value = Text
                End If
                e.Graphics.DrawString(Value, Font, br, nStringRect, Sf)
            Else
                If IsNumeric(Text) And Not SkipAsNumber Then
                    If Align <> eHoriAlign.Right Then Align = eHoriAlign.Right
                    e.Graphics.DrawString(FormatDec(Text, DecPlace), Font, br, nStringRect, Sf)
                Else
                    e.Graphics.DrawString(Text, Font, br, nStringRect, Sf)
                End If
            End If
        End Using
        ' Unlike DrawString, the decorations are drawn before the box and borders.
        DrawLineText(e, Y)
        If Box Then
            Dim newRct As Rectangle = IIf(bBoxLoose, nStringRect.ToRectangle, getCellBound(e, Text, Font, X, Y, W).ToRectangle)
            drawBox(e, newRct)
        End If
        If Not CellBorder = eCellBorder.None Then
            DrawBorderLine(e, getCellBound(e, Text, Font, X, Y, W).ToRectangle)
        End If
        'Calculating retval
        If LinesPoses > 1 Then
            ' Only wrapped text moves Y: 3 lines at Font.Height 15 give Y + 45 - 20 = Y + 25,
            ' while a single line returns Y unchanged, so the next column starts at the same
            ' height.
            y2 += LinesPoses * Font.Height - 20
        End If
        Return Math.Max(Y, y2)
        '=======================
    End Function
    ''' <summary>
    ''' Cell rectangle at (x, y) with width wdth and a height of at least 20, measured with the text
    ''' wrapped to that width.
    ''' </summary>
    Private Function getCellBound(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal txt As String, ByVal fnt As Font, ByVal x As Integer, ByVal y As Integer, ByVal wdth As Integer) As RectangleF
        '=====================
        Dim ht As Single = getStringHeight(e, txt, fnt, wdth)
        '----
        getCellBound = New RectangleF(x, y, wdth, ht)
        '=====================
    End Function
    ''' <summary>
    ''' Text height wrapped to wdth, never below LINE_HT: a single 14-pixel line gives 20, and three
    ''' wrapped 14-pixel lines give 42.
    ''' </summary>
    Private Function getStringHeight(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal txt As String, ByVal fnt As Font, ByVal wdth As Integer) As Single
        '=====================
        Dim ht As Single = e.Graphics.MeasureString(txt, fnt, wdth).Height
        Return Math.Max(ht, Me.LINE_HT)
        '=====================
    End Function
    ''' <summary>
    ''' With bRigidHt the height is exactly nHt; otherwise it is the larger of nHt and the wrapped
    ''' text height. DrawSumNEW uses the rigid form with 20.
    ''' </summary>
    Private Function getCellBound(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal txt As String, ByVal fnt As Font, ByVal x As Integer, ByVal y As Integer, _
    ByVal wdth As Integer, ByVal nHt As Integer, Optional ByVal bRigidHt As Boolean = False) As RectangleF
        '=====================
        Dim ht As Single = nHt
        If Not bRigidHt Then ht = Math.Max(getStringHeight(e, txt, fnt, wdth), nHt)
        getCellBound = New RectangleF(x, y, wdth, ht)
        '=====================
    End Function
    ''' <summary>
    ''' Measures every column at its WidthOfCol and writes the tallest height into each column's
    ''' H_v, converting the Single to Integer, e.g. heights 20, 34.6 and 20 leave every column with
    ''' 35. A row without columns is left unchanged.
    ''' </summary>
    Private Sub AssignEqualH(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '=====================
        If Cols.Count > 0 Then
            Dim ht As Single, maxHt As Single
            For Each itm As tDocuTbl In Me.Cols
                ht = itm.getStringHeight(e, itm.Text, itm.Font, itm.WidthOfCol)
                maxHt = Math.Max(ht, maxHt)
            Next
            For Each itm As tDocuTbl In Cols
                itm.H_v = maxHt
            Next
        End If
        '=====================
    End Sub
    ''' <summary>
    ''' A 1-pixel rectangle in boxColor; the caller picks either the text rectangle or the cell
    ''' bound.
    ''' </summary>
    Private Sub drawBox(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal rct As Rectangle)
        '=====================
        Using bPen As New Pen(boxColor, 1)
            e.Graphics.DrawRectangle(bPen, rct)
        End Using
        '================================
    End Sub

    ''' <summary>
    ''' Fixed divisor DrawString uses to turn a pixel width into a count of dash characters.
    ''' </summary>
    Public ReadOnly Property Scale1() As Single
        Get
            Return 8.625
        End Get
    End Property

    ''' <summary>
    ''' Builds a print-only copy of a master-sum row, or returns Nothing for any other item. Each
    ''' column of the copy gets its parent and column index, and a sum column takes the text, bold
    ''' flag, value and extra width of its Sum before the Sum is dropped. Every other column is
    ''' blanked.
    ''' </summary>
    Private Function ToSumPrintBase(ByVal docuTable As tDocuTbl) As tDocuTbl
        '===========================
        Dim outTbl As tDocuTbl = Nothing
        If docuTable IsNot Nothing Then
            ' A row without columns or without a column sum gets no copy, so the caller has to
            ' handle Nothing.
            If docuTable.IsForColumn And docuTable.IsMasterSum Then

                outTbl = Me.WinTable.GetNew
                With outTbl
                    .CloneDeep(docuTable)
                    .SetRowIndex = docuTable.RowIndex
                    '-------
                    If .Cols.Count > 0 Then
                        Dim iSumStartCol As Integer = -1
                        Dim iSumEndCol As Integer = -1
                        For Each itm As tDocuTbl In outTbl.Cols
                            ' Records the index of the latest sum-text column found so far; -1
                            ' means none yet.
                            iSumStartCol = IIf(itm.IsSumText, outTbl.Cols.IndexOf(itm), iSumStartCol)
                            itm.SetParentIndex = outTbl.RowIndex
                            itm.SetColumnIndex = outTbl.Cols.IndexOf(itm)
                            If iSumStartCol > -1 Then
                                ' After a sum-text column is found, this records the first
                                ' following column that carries a value sum (not a caption), and
                                ' it is set only once.
                                iSumEndCol = IIf((itm.IsSum And Not itm.IsSumText) And iSumEndCol = -1, outTbl.Cols.IndexOf(itm), iSumEndCol)
                            End If
                            ' The sum's Width was stored as an adjustment by ToSum, so it is added
                            ' to the column's existing width, not assigned.
                            If (itm.IsSum And itm.Sum IsNot Nothing) Then
                                itm.Text = itm.Sum.Text
                                itm.Bold = itm.Sum.Bold
                                itm.Width += itm.Sum.Width
                                itm.Value = itm.Sum.Value
                                itm.SumRemover()
                            Else
                                itm.Text = ""
                            End If
                            ' Once both columns are known, every column before the first value-sum
                            ' column except the caption gives its width to the caption and drops
                            ' to 0. With widths 100, 80, 120 and the caption at 0 and the total at
                            ' 2, the caption becomes 180 and column 1 becomes 0.
                            If iSumStartCol > -1 And iSumEndCol > -1 Then
                                If iSumEndCol > iSumStartCol Then
                                    For index As Integer = 0 To iSumEndCol - 1
                                        If Not iSumStartCol = index Then
                                            outTbl.Cols(iSumStartCol).Width += outTbl.Cols(index).Width
                                            outTbl.Cols(index).Width = 0
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                    '-------
                End With
            End If
        End If
        Return outTbl
        '===========================
    End Function
    ''' <summary>
    ''' Prints the totals of a master-sum row below nRunTotLoc: a rule 10 pixels down across the
    ''' margin width in the row's colour, then each column of the ToSumPrintBase copy with its text
    ''' 20 pixels below nRunTotLoc. Non-master rows return nRunTotLoc untouched.
    ''' </summary>
    Friend Function DrawSumNEW(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal docuTable As tDocuTbl, ByVal nRunTotLoc As Integer) As Integer
        '==============--------=
        Dim PageMaxHt As Integer = nRunTotLoc
        ' Checked before ToSumPrintBase, which returns Nothing for such a row.
        If Not docuTable.IsMasterSum Then Return nRunTotLoc
        '------------Makes Col.----------------
        Dim tblPrint As tDocuTbl = ToSumPrintBase(docuTable)
        '-----------------
        Dim retStrHt As Integer = Nothing
        '-----------------------------------------
        Using newPen As New Pen(docuTable.Color)
            ' The separator spans the full margin width whatever the column widths are.
            Dim nY As Integer = nRunTotLoc + 10
            e.Graphics.DrawLine(newPen, e.MarginBounds.Left, nY, e.MarginBounds.Left + e.MarginBounds.Width, nY)
        End Using
        '-----------------------------------------
        For Each itm As tDocuTbl In tblPrint.Cols
            ' The column position and width are copied into locals so MakeFitTextWidthAndX can
            ' change them for this draw without changing the item.
            Dim i As Integer = itm.X
            Dim w As Integer = itm.W
            With itm
                .CalculateStringPoses(e, .Text, .Font, New SizeF(w, Integer.MaxValue), .Sf)
                '-----------------------------
                Dim cellHt As Single = .TextSize.Height
                Dim nStrWidth As Single = e.Graphics.MeasureString(.Text.ToString, .Font).Height
                cellHt = Math.Max(cellHt, nStrWidth)
                '-----------------------------
                Dim newRect As New RectangleF(i, nRunTotLoc + gLINE_HT, w, cellHt)
                '-----------------------------------
                .DrawFillColor(e, .BackColor, .getCellBound(e, .Text, .Font, .X, nRunTotLoc + 0, .W))
                '------------------------------
                Using br As New SolidBrush(.Color)
                    'The string typed Value is not to be displayed as Sum.
                    If Not .ZeroSuppressChar.ToString.Contains("0") Then
                        Dim Value As String = .ZeroSuppressChar
                        If IsNumeric(.Text) Then
                            If CInt(Val(.Text)) <> 0 Then Value = .Text
                        Else
                            Value = .Text
                        End If
                        e.Graphics.DrawString(Value, .Font, br, newRect, .Sf)
                        retStrHt = Math.Max(PageMaxHt, PageMaxHt + newRect.Height)
                    Else
                        ' The text cell may be widened to fit the text and moved left, and the
                        ' rectangle is rebuilt from the adjusted locals.
                        Me.MakeFitTextWidthAndX(e, itm.Text, itm.Font, i, w)
                        newRect = New RectangleF(i, nRunTotLoc + gLINE_HT, w, cellHt)
                        e.Graphics.DrawString(.Text, .Font, br, newRect, .Sf)
                        retStrHt = Math.Max(PageMaxHt, PageMaxHt + newRect.Height)

                    End If
                End Using
                '------------------------
                If itm.Box Then
                    itm.drawBox(e, newRect.ToRectangle)
                End If
                If Not itm.CellBorder = eCellBorder.None Then
                    itm.DrawBorderLine(e, itm.getCellBound(e, .Text, .Font, .X, newRect.Y, .W, gLINE_HT, True).ToRectangle)
                End If
            End With
        Next
        ' retStrHt is overwritten for every column, so the result is nRunTotLoc plus the rectangle
        ' height of the last column processed, e.g. 700 plus 15 gives 715.
        PageMaxHt = Math.Max(PageMaxHt, retStrHt)
        Return PageMaxHt
        '==============--------=
    End Function
    ''' <summary>
    ''' Uses Fonts.FitTextWidth to get a width for the text. When it differs from w, x moves by
    ''' (retVal - w) if x - retVal - w is still right of the left margin, and otherwise snaps to the
    ''' left margin. An x already at the left margin stays put. w then takes the fitted width.
    ''' </summary>
    Private Sub MakeFitTextWidthAndX(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal txt As String, ByVal fnt As Font, ByRef x As Integer, ByRef w As Integer)
        '======================================
        Dim retVal As Integer = Fonts.FitTextWidth(e.Graphics, txt, fnt, w, 0)
        ' An unchanged width leaves both ByRef arguments as they were.
        If retVal <> w Then
            If Not e.MarginBounds.Left = x Then
                If x - retVal - w > e.MarginBounds.Left Then
                    x -= (retVal - w)
                Else
                    x = e.MarginBounds.Left
                End If
            End If
            w = retVal
        End If
        '======================================
    End Sub
    ''' <summary>
    ''' Draws the page-break caption only in preview with the flag on, 20 pixels above the bottom of
    ''' the printable height.
    ''' </summary>
    Friend Sub DrawPB(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal colo As Color, ByVal bIsPreview As Boolean, _
    ByVal bSbowBP As Boolean)
        '=======================
        If bIsPreview Then
            If bSbowBP Then
                ' Measured width of the caption, used to choose the side it is drawn on.
                Dim bd As Integer = e.Graphics.MeasureString(Options.PageBreakText, PgSettings.printFont).Width
                Dim bFitRight As Boolean = False
                ' The caption is put against the paper's right edge when it fits in the space
                ' outside PgWidth. Paper 850 and PgWidth 650 leave 200, so a caption 120 wide is
                ' drawn at 730.
                bFitRight = (bd <= e.PageSettings.PaperSize.Width - PgWidth)
                ' Y is the printable height plus the top margin minus one line height.
                Dim Y As Single = PgHeight + e.PageSettings.Margins.Top - gLINE_HT
                If bFitRight Then
                    e.Graphics.DrawString(Options.PageBreakText, PgSettings.printFont, New SolidBrush(colo), e.PageSettings.PaperSize.Width - bd, Y)
                Else
                    e.Graphics.DrawString(Options.PageBreakText, PgSettings.printFont, New SolidBrush(colo), e.PageSettings.Margins.Right - bd, Y)
                End If
            End If
        End If
        '=======================
    End Sub
    Friend Property LineType() As eLineTxtType
        '========================
        Get
            Return LineType_v
        End Get
        Set(ByVal Value As eLineTxtType)
            LineType_v = Value
        End Set
        '========================
    End Property
    Friend Property DashType() As System.Drawing.Drawing2D.DashStyle
        '========================
        Get
            Return DashType_v
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.DashStyle)
            DashType_v = Value
        End Set
        '========================
    End Property
    ''' <summary>
    ''' Draws a rule in the item's colour and DashType: at Y above the text, at Y + Font.Height
    ''' below it, both, or a W by Font.Height box. It always returns Y unchanged, so these lines
    ''' never add height.
    ''' </summary>
    Friend Function DrawLineText(ByVal e As PrintPageEventArgs, ByVal Y As Integer) As Integer
        '============================
        If LineType <> eLineTxtType.None Then
            Using gpen As New Pen(Me.Color)
                gpen.DashStyle = DashType
                Select Case LineType
                    Case eLineTxtType.AboveText
                        e.Graphics.DrawLine(gpen, X, Y, X + W, Y)
                    Case eLineTxtType.BelowText
                        e.Graphics.DrawLine(gpen, X, Y + Font.Height, X + W, Y + Font.Height)
                    Case eLineTxtType.AboveBelow
                        e.Graphics.DrawLine(gpen, X, Y, X + W, Y)
                        e.Graphics.DrawLine(gpen, X, Y + Font.Height, X + W, Y + Font.Height)
                    Case eLineTxtType.Box
                        e.Graphics.DrawRectangle(gpen, New Rectangle(X, Y, W, Font.Height))
                End Select
            End Using
        End If
        Return Y
        '============================
    End Function
    ''' <summary>
    ''' Sets the border colour on the given item and its direct columns only, and only when the item
    ''' is not Nothing and IsValidColor accepts the colour.
    ''' </summary>
    Public Sub CellColor(ByVal item As tDocuTbl, ByVal cellBorderColo As Color)
        If item IsNot Nothing And IsValidColor(cellBorderColo) Then
            item.CellBorderColo = cellBorderColo
            For Each itemSub As tDocuTbl In item.Cols
                itemSub.CellBorderColo = cellBorderColo
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same as the other overload, applied to this item and its direct columns.
    ''' </summary>
    Public Sub CellColor(ByVal cellBorderColo As Color)
        If IsValidColor(cellBorderColo) Then
            Me.CellBorderColo = cellBorderColo
            For Each item As tDocuTbl In Me.Cols
                item.CellBorderColo = cellBorderColo
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws a horizontal border line with the item's border colour, thickness and dash style; a
    ''' negative width is treated as 0.
    ''' </summary>
    Protected Sub horizontalRule(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer)
        '===================
        If width < 0 Then width = 0
        Dim clr As Color = Me.CellBorderColo
        Dim wid As Integer = Me.CellBorderThik
        Dim dStyle As System.Drawing.Drawing2D.DashStyle = Me.CellBorderLineStyl
        Using rulePen As New Pen(clr, wid) With {.DashStyle = dStyle}
            ' A custom dash style always draws with a 1-pixel pen, whatever CellBorderThik is.
            If dStyle = DashStyle.Custom And rulePen.Width <> 1 Then rulePen.Width = 1
            e.Graphics.DrawLine(rulePen, x, y, x + width, y)
            If CellBorderLineStyl = Drawing2D.DashStyle.Custom Then
                ' The limit is paper height minus the top and bottom margins, taken from
                ' PgSettings rather than from the event's margin bounds.
                If Me.PgSettings.PaperHeight - Me.PgSettings.Margins.Top - Me.PgSettings.Margins.Bottom < y + 3 Then
                    e.Graphics.DrawLine(rulePen, x, y - 2, x + width, y - 2)
                Else
                    e.Graphics.DrawLine(rulePen, x, y + 3, x + width, y + 3)
                End If
            End If
        End Using
        '=====================
    End Sub
    ''' <summary>
    ''' Vertical version of horizontalRule; with a custom style the second line goes 3 pixels right,
    ''' or 2 pixels left when x + 3 passes paper width minus the left and right margins.
    ''' </summary>
    Protected Sub verticalRule(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal x As Integer, ByVal y As Integer, ByVal height As Integer)
        '===================
        If height < 0 Then height = 0
        Dim clr As Color = Me.CellBorderColo
        Dim wid As Integer = Me.CellBorderThik
        Dim dStyle As System.Drawing.Drawing2D.DashStyle = Me.CellBorderLineStyl
        Using rulePen As New Pen(clr, wid) With {.DashStyle = dStyle}
            If dStyle = DashStyle.Custom And rulePen.Width <> 1 Then rulePen.Width = 1
            e.Graphics.DrawLine(rulePen, x, y, x, y + height)
            If CellBorderLineStyl = Drawing2D.DashStyle.Custom Then
                If Me.PgSettings.PaperWidth - Me.PgSettings.Margins.Left - Me.PgSettings.Margins.Right < x + 3 Then
                    e.Graphics.DrawLine(rulePen, x - 2, y, x - 2, y + height)
                Else
                    e.Graphics.DrawLine(rulePen, x + 3, y, x + 3, y + height)
                End If
            End If
        End Using
        '=====================
    End Sub
    ''' <summary>
    ''' All four side methods are always called; each one draws only when CellBorder includes its
    ''' side.
    ''' </summary>
    Private Sub DrawBorderLine(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal rect As Rectangle)
        DrawCellBorderTop(e, rect)
        DrawCellBorderBottom(e, rect)
        DrawCellBorderLeft(e, rect)
        DrawCellBorderRight(e, rect)
        '=====================
    End Sub
    ''' <summary>
    ''' The top line is lifted 4 pixels unless the cell starts exactly at the top margin, and it
    ''' starts at the item's X rather than rect.X.
    ''' </summary>
    Private Sub DrawCellBorderTop(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal rect As Rectangle)
        '==============
        Dim RowAdj As Integer = 4
        Select Case CellBorder
            Case eCellBorder.Top, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, _
             eCellBorder.TopBottomRight, eCellBorder.LeftTop, eCellBorder.RightTop, eCellBorder.LeftTopRight
                If Me.PgSettings.Margins.Top = rect.Y Then
                    horizontalRule(e, X, rect.Y, rect.Width)
                Else
                    horizontalRule(e, X, rect.Y - RowAdj, rect.Width)
                End If
        End Select
        '=====================
    End Sub

    ''' <summary>
    ''' The bottom line is lifted by BORDER_ADJUST unless rect.Bottom equals Margins.Bottom.
    ''' </summary>
    Private Sub DrawCellBorderBottom(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal rect As Rectangle)
        Dim RowAdj As Integer = BORDER_ADJUST
        Select Case CellBorder
            Case eCellBorder.Bottom, eCellBorder.TopBottom, eCellBorder.Grid, eCellBorder.TopBottomLeft, _
             eCellBorder.TopBottomRight, eCellBorder.LeftBottom, eCellBorder.RightBottom, eCellBorder.LeftBottomRight
                If Me.PgSettings.Margins.Bottom = rect.Bottom Then
                    horizontalRule(e, X, rect.Bottom, rect.Width)
                Else
                    horizontalRule(e, X, rect.Bottom - RowAdj, rect.Width)
                End If
        End Select
        '=====================
    End Sub
    ''' <summary>
    ''' The left line runs at the item's X and is lifted 4 pixels unless the cell starts at the top
    ''' margin.
    ''' </summary>
    Private Sub DrawCellBorderLeft(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal rect As Rectangle)
        Dim RowAdj As Integer = 4
        Select Case CellBorder
            Case eCellBorder.Left, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomLeft, _
             eCellBorder.FirstLeftRightAll, eCellBorder.LeftTop, eCellBorder.LeftBottom, eCellBorder.LeftTopRight, _
             eCellBorder.LeftBottomRight
                If Me.PgSettings.Margins.Top = rect.Y Then
                    verticalRule(e, X, rect.Y, rect.Height)
                Else
                    verticalRule(e, X, rect.Y - RowAdj, rect.Height)
                End If
            Case Else
        End Select
        '=====================
    End Sub
    ''' <summary>
    ''' The right line runs at rect.Right, with the same 4-pixel lift as the left line.
    ''' </summary>
    Private Sub DrawCellBorderRight(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal rect As Rectangle)
        Dim RowAdj As Integer = BORDER_ADJUST
        Select Case CellBorder
            Case eCellBorder.Right, eCellBorder.LeftRight, eCellBorder.Grid, eCellBorder.TopBottomRight, _
             eCellBorder.FirstLeftRightAll, eCellBorder.RightTop, eCellBorder.RightBottom, eCellBorder.LeftTopRight, _
             eCellBorder.LeftBottomRight
                If Me.PgSettings.Margins.Top = rect.Y Then
                    verticalRule(e, rect.Right, rect.Y, rect.Height)
                Else
                    verticalRule(e, rect.Right, rect.Y - RowAdj, rect.Height)
                End If
            Case Else
        End Select
        '=====================
    End Sub

    ''' <summary>
    ''' Releases the font, image and Sum item only when called with disposing True; the references
    ''' are cleared in both cases. Items in Cols are not touched.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        '================
        If disposing Then
            If Font_v IsNot Nothing Then Font_v.Dispose()
            If Image_v IsNot Nothing Then Image_v.Dispose()
            If Sum_v IsNot Nothing Then Sum_v.Dispose()
        End If
        '-----------------
        Font_v = Nothing
        ' Cleared even when disposing is False, so later reads of Font create a fresh default
        ' font.
        Image_v = Nothing
        Sum_v = Nothing
        '================
    End Sub

    ''' <summary>
    ''' Calls the disposing overload and suppresses finalisation.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    '====================================
    ''' <summary>Identifies the WinTable.eList collection this object is under.</summary>
    Friend ReadOnly Property CollectionType() As WinTable.eList
        Get
            Return CollectionType_v
        End Get
    End Property
    ''' <summary>
    ''' Set by the collection holding this item; Parent uses it to find the item's master.
    ''' </summary>
    Friend WriteOnly Property UnderCollection() As WinTable.eList
        Set(ByVal value As WinTable.eList)
            CollectionType_v = value
        End Set
    End Property
    '------------
    Friend Sub New(ByVal pgSettings As tPgSettings, ByVal winTableRef As WinTable)
        '-------------
        If pgSettings Is Nothing Then pgSettings = New tPgSettings
        ' Nothing for the page settings is replaced by a new tPgSettings, so PgSettings is never
        ' Nothing. GetNew passes these same references on, so every item made from this one shares
        ' them.
        PgSettings_v = pgSettings
        WinTable_v = winTableRef
    End Sub
    ''' <summary>Page preferences that need to be supplied and should not change after being set once.</summary>
    Public ReadOnly Property PgSettings() As tPgSettings
        Get
            Return PgSettings_v
        End Get
    End Property
    ''' <summary>The WinTable this object is bound to. </summary>
    Public ReadOnly Property WinTable() As WinTable
        Get
            Return WinTable_v
        End Get
    End Property
    ''' <summary>
    ''' Looks up the master item at ParentIndex in this item's collection type; root items and items
    ''' without a WinTable return Nothing.
    ''' </summary>
    Public Function Parent() As tDocuTbl
        '================
        If WinTable IsNot Nothing And Not ParentIndex = -1 Then
            Return WinTable.GetMasterItem(ParentIndex, CollectionType)
        Else
            Return Nothing
        End If
        '================
    End Function

    ''' <summary>
    ''' Printable height: in landscape the paper's width and the left and right margins are used. An
    ''' 850 by 1100 paper with 100 margins all round gives 900 in portrait and 650 in landscape.
    ''' </summary>
    Public ReadOnly Property PgHeight() As Integer
        Get
            Dim Hd As PageSettings = PgSettings.PageSettings
            If Not Hd.Landscape Then
                Return Hd.PaperSize.Height - Hd.Margins.Top - Hd.Margins.Bottom
            Else
                Return Hd.PaperSize.Width - Hd.Margins.Left - Hd.Margins.Right
            End If
        End Get
    End Property
    ''' <summary>
    ''' Printable width, with the same landscape swap as PgHeight.
    ''' </summary>
    Public ReadOnly Property PgWidth() As Integer
        Get
            Dim Hd As PageSettings = PgSettings.PageSettings
            If Not Hd.Landscape Then
                Return Hd.PaperSize.Width - Hd.Margins.Left - Hd.Margins.Right
            Else
                Return Hd.PaperSize.Height - Hd.Margins.Top - Hd.Margins.Bottom
            End If
        End Get
    End Property

    Public Property Text() As String
        Get
            Return Text_v
        End Get
        Set(ByVal Value As String)
            Text_v = Value
        End Set
    End Property
    ''' <summary>
    ''' Empty text returns "", and Normal or any other unlisted value returns the text unchanged;
    ''' the remaining cases call the matching oLIB.Strings helper.
    ''' </summary>
    Public Function GetCasing(ByVal txt As String, Optional ByVal casing As eStrngCase = eStrngCase.Normal) As String
        '==================
        If txt.Length > 0 Then
            Select Case casing
                Case eStrngCase.Lower
                    txt = txt.ToLower
                Case eStrngCase.Upper
                    txt = txt.ToUpper
                Case eStrngCase.Proper
                    txt = oLIB.Strings.ToProper(txt)
                Case eStrngCase.ProperWords
                    txt = oLIB.Strings.ToProperWords(txt)
                Case eStrngCase.ProperSentence
                    txt = oLIB.Strings.ToProperSentence(txt)
                Case eStrngCase.Toggle
                    txt = oLIB.Strings.ToggleCase(txt)
            End Select
            Return txt
        Else
            Return ""
        End If
        '==================
    End Function


    Public Property Align() As eHoriAlign
        Get
            Return Align_v
        End Get
        Set(ByVal Value As eHoriAlign)
            Align_v = Value
        End Set
    End Property
    '~~~~~~~~~~~
    ''' <summary>A read only property of StringFormat class formulated based on given props. </summary>
    Public ReadOnly Property Sf() As StringFormat
        Get
            ' A new StringFormat is built on every read, so a change to Align or WrapText shows up
            ' in the next draw. Center maps to Center, Right to Far, and anything else to Near.
            Dim ty As New StringFormat
            Select Case Me.Align
                Case eHoriAlign.Center
                    ty.Alignment = StringAlignment.Center
                Case eHoriAlign.Right
                    ty.Alignment = StringAlignment.Far
                Case Else
                    ty.Alignment = StringAlignment.Near
            End Select
            '--------------
            If Not WrapText Then
                ' Without wrapping the text stays on one line and Ellipsis controls how overflow
                ' is trimmed.
                ty.Trimming = Ellipsis
                ty.FormatFlags = StringFormatFlags.NoWrap
            End If
            '--------------
            Return ty
        End Get
    End Property
    '~~~~~~~~~~~
    ''' <summary>Better avoid. Instead of using this and ultimately creating problem, use .GetNew </summary>
    Friend Property X() As Integer
        Get
            Return X_v
        End Get
        Set(ByVal Value As Integer)
            X_v = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter creates and stores the default Arial 9 font on first read, so it never returns
    ''' Nothing.
    ''' </summary>
    Public Property Font() As System.Drawing.Font
        Get
            If Font_v Is Nothing Then
                Font_v = FontDefault()
            End If
            Return Font_v
        End Get
        Set(ByVal Value As System.Drawing.Font)
            Font_v = Value
            ' Copying the new font's style flags runs OnFontChanged for each flag, so Font_v ends
            ' up as a rebuilt Font and not the object that was passed in.
            If Font_v IsNot Nothing Then
                Bold = Font_v.Bold
                Italic = Font_v.Italic
                Underline = Font_v.Underline
                Strikeout = Font_v.Strikeout
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sizes under 4 are raised to 4. Nothing happens until a font exists, and the new font is
    ''' built from family and size only, so it is Regular while the Bold/Italic flags keep their
    ''' values.
    ''' </summary>
    Public WriteOnly Property FontSize() As Single
        Set(ByVal Value As Single)
            If Value < 4 Then Value = 4
            If Font_v IsNot Nothing Then Font_v = New Font(Font_v.FontFamily, Value)
        End Set
    End Property
    ''' <summary>
    ''' A new Font is created on every read.
    ''' </summary>
    Public ReadOnly Property FontDefault() As System.Drawing.Font
        Get
            Return New System.Drawing.Font("Arial", 9, System.Drawing.FontStyle.Regular)
        End Get
    End Property

    Public ReadOnly Property FontConsole() As System.Drawing.Font
        Get
            Return New System.Drawing.Font("Lucida Console", 10, FontStyle.Regular)
        End Get
    End Property
    '***************************************************************
    '***************************************************************

    Public Property Bold() As Boolean
        Get
            Return Bold_v
        End Get
        Set(ByVal Value As Boolean)
            Bold_v = Value
            OnFontChanged()
        End Set
    End Property
    Public Property Italic() As Boolean
        Get
            Return Italic_v
        End Get
        Set(ByVal Value As Boolean)
            Italic_v = Value
            OnFontChanged()
        End Set
    End Property
    Public Property Strikeout() As Boolean
        Get
            Return Strikeout_v
        End Get
        Set(ByVal Value As Boolean)
            Strikeout_v = Value
            OnFontChanged()
        End Set
    End Property
    Public Property Underline() As Boolean
        Get
            Return Underline_v
        End Get
        Set(ByVal Value As Boolean)
            Underline_v = Value
            OnFontChanged()
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds Font_v from the four style flags, keeping its family and size. Reading Font creates
    ''' the default font if none exists, so this always produces a font; Bold plus Underline, for
    ''' example, gives Bold Or Underline.
    ''' </summary>
    Private Sub OnFontChanged()
        If Font IsNot Nothing Then
            Dim tStyle As FontStyle = FontStyle.Regular
            '-------
            If Bold Then tStyle = IIf(tStyle = FontStyle.Regular, FontStyle.Bold, tStyle Or FontStyle.Bold)
            If Italic Then tStyle = IIf(tStyle = FontStyle.Regular, FontStyle.Italic, tStyle Or FontStyle.Italic)
            If Strikeout Then tStyle = IIf(tStyle = FontStyle.Regular, FontStyle.Strikeout, tStyle Or FontStyle.Strikeout)
            If Underline Then tStyle = IIf(tStyle = FontStyle.Regular, FontStyle.Underline, tStyle Or FontStyle.Underline)
            If tStyle = FontStyle.Regular Then tStyle = FontStyle.Regular
            '-------
            Font_v = New Font(Font_v.FontFamily, Font_v.Size, tStyle)
        End If
    End Sub

    Public Property WrapText() As Boolean
        Get
            Return WrapText_v
        End Get
        Set(ByVal Value As Boolean)
            WrapText_v = Value
        End Set
    End Property
    Public Property Ellipsis() As StringTrimming
        Get
            Return Ellipsis_v
        End Get
        Set(ByVal Value As StringTrimming)
            Ellipsis_v = Value
        End Set
    End Property
    Public Property Color() As System.Drawing.Color
        Get
            ' An Empty colour is turned into Black and stored, so text never draws with an empty
            ' brush colour.
            If Color_v = Drawing.Color.Empty Then Color_v = Drawing.Color.Black
            Return Color_v
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Color_v = Value
        End Set
    End Property
    Public Property BackColor() As System.Drawing.Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal Value As System.Drawing.Color)
            BackColor_v = Value
        End Set
    End Property
    Public Property ZeroSuppressChar() As Char
        Get
            Return ZeroSupressChar_v
        End Get
        Set(ByVal Value As Char)
            ZeroSupressChar_v = Value
        End Set
    End Property
    ''' <summary>Only for a Cols of Table. Not applicable at Table a level. </summary>
    Public Property Width() As Integer
        Get
            Return Width_v
        End Get
        Set(ByVal Value As Integer)
            Width_v = Value
        End Set
    End Property
    Friend Property WidthOfCol() As Integer
        Get
            Return WidthOfCol_v
        End Get
        Set(ByVal Value As Integer)
            WidthOfCol_v = Value
        End Set
    End Property

    Public ReadOnly Property ParentIndex() As Integer
        Get
            Return ParentIndex_v
        End Get
    End Property
    Friend WriteOnly Property SetParentIndex() As Integer
        Set(ByVal Value As Integer)
            ParentIndex_v = Value
        End Set
    End Property
    Public ReadOnly Property ColumnIndex() As Integer
        Get
            Return ColumnIndex_v
        End Get
    End Property
    Friend WriteOnly Property SetColumnIndex() As Integer
        Set(ByVal Value As Integer)
            ColumnIndex_v = Value
        End Set
    End Property
    Public ReadOnly Property RowIndex() As Integer
        Get
            Return RowIndex_v
        End Get
    End Property
    Friend WriteOnly Property SetRowIndex() As Integer
        Set(ByVal Value As Integer)
            RowIndex_v = Value
        End Set
    End Property
    ''' <summary> To be avoided.</summary>
    Friend ReadOnly Property H() As Integer
        Get
            Return H_v
        End Get
    End Property

    ''' <summary>Is the width of a Col OR Overall in case of a Table level obj that does not fall under any Col.</summary>
    Friend ReadOnly Property W() As Integer
        Get
            ' Percent and auto widths use the layout width from SetXnWidth; otherwise the Width
            ' property is used, e.g. AutoWidth False with Width 120 and WidthOfCol 200 gives 120.
            If IsPercentW Then
                Return WidthOfCol
            Else
                If AutoWidth Then
                    Return WidthOfCol
                Else
                    Return Width
                End If
            End If
        End Get
    End Property
    '--------------------
    Friend Sub Normalize()
        '=============
        SetXnWidth()
        '============
    End Sub
    ''' <summary>
    ''' Lays out positions and widths. Called through Normalize, before drawing, since W and the
    ''' column X values come from here.
    ''' </summary>
    Private Sub SetXnWidth()
        '------------
        Dim pgWid As Integer = PgWidth
        ' A single item is moved right to at least the left margin and takes the full printable
        ' width.
        If Not IsForColumn Then
            If X < PgSettings.PageSettings.Margins.Left Then X = PgSettings.PageSettings.Margins.Left
            WidthOfCol = pgWid
        Else
            Dim tmpWidth As Integer = 0
            ' The first column starts at the left margin and every later column starts where the
            ' previous one ends. With one column only the first branch runs.
            For index As Integer = 0 To Cols.Count - 1
                If index = 0 Then
                    Cols(index).X = PgSettings.PageSettings.Margins.Left
                    tmpWidth += Cols(index).WidthOfCol
                ElseIf index = Cols.Count - 1 Then
                    Cols(index).X = Cols(index - 1).X + Cols(index - 1).WidthOfCol
                    ' With AutoWidth on the row, the last column gets the width the others leave:
                    ' PgWidth 650 and columns of 200 and 150 leave 300.
                    If AutoWidth Then Cols(index).WidthOfCol = pgWid - tmpWidth
                Else
                    Cols(index).X = Cols(index - 1).X + Cols(index - 1).WidthOfCol
                    tmpWidth += Cols(index).WidthOfCol
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Copies a column's position and both widths onto its Sum item when one exists.
    ''' </summary>
    Private Sub setSumXW(ByVal colIndex As Integer)
        '-----------------
        With Cols(colIndex)
            If .Sum IsNot Nothing Then
                .Sum.X = .X
                .Sum.Width = .Width
                .Sum.WidthOfCol = .WidthOfCol
            End If
        End With
        '-----------------
    End Sub
    '-----------------------
    Public Property Box() As Boolean
        Get
            Return Box_v
        End Get
        Set(ByVal Value As Boolean)
            Box_v = Value
            OnFontChanged()
        End Set
    End Property
    ''' <summary>If true Width specifies default or user set percentage of Page's width.</summary>
    <System.ComponentModel.Description("True - The Width is mentioned as percent of page-width.")> Public Property IsPercentW() As Boolean
        Get
            Return IsPercentW_v
        End Get
        Set(ByVal Value As Boolean)
            IsPercentW_v = Value
        End Set
    End Property
    Friend Property AutoWidth() As Boolean
        Get
            Return AutoWidth_v
        End Get
        Set(ByVal Value As Boolean)
            AutoWidth_v = Value
        End Set
    End Property
    Public Sub AutoWidthReset(ByVal bAutoWidth As Boolean)
        '=========================
        AutoWidth = bAutoWidth
        '=========================
    End Sub
    ''' <summary>
    ''' True as soon as Cols has any entry; drawing and layout both branch on it.
    ''' </summary>
    <System.ComponentModel.Description("True - Contains Columns")> Public ReadOnly Property IsForColumn() As Boolean
        Get
            Return Cols.Count > 0
        End Get
    End Property
    Friend Property TagLVLnk() As WinTable.LVLinkTag
        Get
            Return TagLVLnk_v
        End Get
        Set(ByVal Value As WinTable.LVLinkTag)
            TagLVLnk_v = Value
        End Set
    End Property
    Public Property GTag() As Object
        Get
            Return GTag_v
        End Get
        Set(ByVal Value As Object)
            GTag_v = Value
        End Set
    End Property
    ''' <summary>Read only. set can be done through winTable.ADDBLANK()  </summary>
    Friend ReadOnly Property IsForBlank() As Boolean
        Get
            Return IsBlank_v
        End Get
    End Property
    ''' <summary>
    ''' Write-only companion of IsForBlank.
    ''' </summary>
    Friend WriteOnly Property IsBlank() As Boolean
        Set(ByVal Value As Boolean)
            IsBlank_v = Value
        End Set
    End Property
    Public ReadOnly Property BlankHeightAutoFit() As Boolean
        Get
            Return BlankHeightAutoFit_v
        End Get
    End Property
    '------------------
    Friend WriteOnly Property BlankHeightAutoFitSet() As Boolean
        Set(ByVal Value As Boolean)
            BlankHeightAutoFit_v = Value
        End Set
    End Property
    '----------------------
    Public Property Name() As String
        '==========--------=
        Get
            Return Name_v
        End Get
        '------------------
        Set(ByVal Value As String)
            Name_v = Value
        End Set
        '==========--------=
    End Property
    ''' <summary>
    ''' Stored and returned without any check.
    ''' </summary>
    Friend Property Ydynamic() As Integer
        '===============
        Get
            Return Ydynamic_v
        End Get
        Set(ByVal Value As Integer)
            '===========
            Ydynamic_v = Value
            '==========
        End Set
        '========--------=
    End Property
    Friend ReadOnly Property Sum() As tDocuTbl
        Get
            Return Sum_v
        End Get
    End Property
    ''' <summary>
    ''' Drops the reference without disposing the Sum item.
    ''' </summary>
    Friend Sub SumRemover()
        '==================
        Sum_v = Nothing
        '==================
    End Sub
    Friend Sub IsMasterSumRemover()
        '==================
        If IsMasterSum Then IsMasterSum_v = False
        '==================
    End Sub
    ''' <summary>
    ''' Sets the master-sum flag to True only when a column has a Sum; a row without columns gets
    ''' False.
    ''' </summary>
    Friend Sub IsMasterSumRecheck()
        '======================
        Dim nullSum As Boolean = False
        For Each column As tDocuTbl In Me.Cols
            nullSum = column.IsSum
            If column.IsSum Then Exit For
        Next
        IsMasterSum_v = nullSum
        '======================
    End Sub
    ''' <summary>
    ''' Creates a new Sum item that takes over this column's formatting through Clone, then sets the
    ''' name, value, decimals, bold, italic and alignment. nAdjWidth is stored as the sum's Width
    ''' and later added to the column width by ToSumPrintBase.
    ''' </summary>
    Public Sub ToSum(ByVal nValue As Decimal, Optional ByVal cName As String = "", Optional ByVal nAdjWidth As Integer = 0, _
    Optional ByVal nSumDecPlace As Integer = 2, Optional ByVal bBold As Boolean = True, Optional ByVal bItalic As Boolean = False, _
    Optional ByVal align As eHoriAlign = eHoriAlign.Right)
        '+++++++++++++++++++++
        Sum_v = GetNew()
        ' Any existing Sum is replaced by the new item.
        If Sum IsNot Nothing Then
            Sum_v.Clone(Me)
            With Sum
                .Name_v = cName
                .Value = nValue
                .Width = nAdjWidth
                .DecPlace = nSumDecPlace
                .IsSumText_v = False
                .Bold = bBold
                .Italic = bItalic
                .Align = align
            End With
        End If
        '+++++++++++++++++++++
    End Sub
    ''' <summary>
    ''' Creates a caption Sum through WinTable.GetNew and marks this column as the sum-text column,
    ''' which ToSumPrintBase uses as the place where widths are merged.
    ''' </summary>
    Public Sub ToSumText(ByVal cText As String, Optional ByVal cName As String = "", Optional ByVal bBold As Boolean = True, _
    Optional ByVal bItalic As Boolean = False, Optional ByVal align As eHoriAlign = eHoriAlign.Left)
        '============================ 
        Sum_v = Me.WinTable.GetNew
        '=============================
        If Sum IsNot Nothing Then
            Sum_v.Clone(Me)
            Me.IsSumText_v = True
            With Sum
                .Name_v = cName
                .Text = cText
                .Bold = bBold
                .Italic = bItalic
                .Align = align
            End With
        End If
        '============================
    End Sub
    Friend ReadOnly Property IsMasterSum() As Boolean
        Get
            Return IsMasterSum_v
        End Get
    End Property
    Friend ReadOnly Property IsSumText() As Boolean
        Get
            Return IsSumText_v
        End Get
    End Property
    Friend ReadOnly Property IsSum() As Boolean
        Get
            Return Sum IsNot Nothing
        End Get
    End Property
    Friend ReadOnly Property SumTotal() As Decimal
        Get
            Return SumTotal_v
        End Get
    End Property
    Friend Sub StoreSumTotal(ByVal nPrevRowTot As Decimal)
        '==============
        SumTotal_v = nPrevRowTot + Me.Value
        ' With a previous total of 150.25 and a Value of 49.75, SumTotal becomes 200.00 and Text
        ' becomes FormatDec of 200 at DecPlace.
        Text = FormatDec(SumTotal_v, DecPlace)
        '=============================
    End Sub
    Friend Property Value() As Decimal
        Get
            Return Value_v
        End Get
        Set(ByVal Val As Decimal)
            Value_v = Val
        End Set
    End Property
    Public Property DecPlace() As Integer
        Get
            Return DecPlace_v
        End Get
        Set(ByVal Value As Integer)
            DecPlace_v = Value
        End Set
    End Property
    Public Property SkipAsNumber() As Boolean
        Get
            Return SkipAsNumber_v
        End Get
        Set(ByVal Value As Boolean)
            SkipAsNumber_v = Value
        End Set
    End Property
    ''' <summary>
    ''' The separator is inserted only when both parts are non-empty, after trimming when bTrimmed:
    ''' " a " and "b" give "a, b", while "a" and "" give "a".
    ''' </summary>
    Public Function InsertComma(ByVal txt1 As String, ByVal txt2 As String, Optional ByVal cInsertChars As String = ", ", Optional ByVal bTrimmed As Boolean = True) As String
        '================
        If bTrimmed Then
            Return txt1.Trim & IIf(txt1.Trim.Length > 0 AndAlso txt2.Trim.Length > 0, cInsertChars, "") & txt2.Trim
        Else
            Return txt1 & IIf(txt1.Length > 0 AndAlso txt2.Length > 0, cInsertChars, "") & txt2
        End If
        '================
    End Function
    ''' <summary>
    ''' New items share this item's page settings and WinTable, which layout and drawing read.
    ''' </summary>
    Public Function GetNew() As tDocuTbl
        '=========================
        Return New tDocuTbl(PgSettings, Me.WinTable)
        '=========================
    End Function
    ''' <summary>
    ''' Text and width set on a fresh item; a width of 0 leaves the width to layout settings such as
    ''' AutoWidth.
    ''' </summary>
    Public Function GetNew(ByVal txt As String, Optional ByVal widt As Integer = 0) As tDocuTbl
        '================
        GetNew = GetNew()
        With GetNew
            .Text = txt
            .Width = widt
        End With
        '================
    End Function
    ''' <summary>
    ''' Deep copy of docuTable with its width increased by nAdjustWidth; a Nothing source gives a
    ''' plain new item with empty text.
    ''' </summary>
    Public Function GetClone(ByVal docuTable As tDocuTbl, Optional ByVal nAdjustWidth As Integer = 0) As tDocuTbl
        '======================
        Dim txt As String = ""
        If docuTable IsNot Nothing Then txt = docuTable.Text
        GetClone = ConvertToDocuTable(txt, docuTable, System.Drawing.Color.Black, -1, System.Drawing.FontStyle.Regular, 10, eHoriAlign.Left)
        With GetClone
            .Width += nAdjustWidth
        End With
        Return GetClone
        '======================
    End Function
    ''' <summary>
    ''' Same as the other overload without a width change.
    ''' </summary>
    Public Function GetClone(ByVal docuTable As tDocuTbl) As tDocuTbl
        '======================
        Dim txt As String = ""
        If docuTable IsNot Nothing Then txt = docuTable.Text
        Return ConvertToDocuTable(txt, docuTable, System.Drawing.Color.Black, -1, System.Drawing.FontStyle.Regular, 10, eHoriAlign.Left)
        '======================
    End Function
    ''' <summary>
    ''' With a source item, the result is a deep copy whose text is replaced by cText. Without one,
    ''' a new item gets cText, and the font, alignment and colour arguments are applied only when
    ''' colNo is 0.
    ''' </summary>
    Private Function ConvertToDocuTable(ByVal cText As String, ByVal docuTable As tDocuTbl, ByVal colo As System.Drawing.Color, Optional ByVal colNo As Integer = -1, Optional ByVal style As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular, Optional ByVal siz As Single = 10, Optional ByVal align As eHoriAlign = eHoriAlign.Left) As tDocuTbl
        '=====================
        If colo = Nothing OrElse colo = Drawing.Color.Empty Then colo = Drawing.Color.Black
        ' Font sizes under 7 become 10.
        If siz < 7 Then siz = 10
        ' cText made of exactly two ChrW(27) characters means "keep the source's own text", or ""
        ' when there is no source.
        If cText = ChrW(27) & ChrW(27) Then
            If docuTable IsNot Nothing Then
                cText = docuTable.Text
            Else
                cText = ""
            End If
        End If

        ' The font, colour and alignment arguments are not applied in this branch; the source's
        ' values come through CloneDeep.
        If docuTable IsNot Nothing Then
            ConvertToDocuTable = GetNew()
            With ConvertToDocuTable
                .CloneDeep(docuTable)
                .Text = cText
            End With
        Else
            ConvertToDocuTable = GetNew()
            With ConvertToDocuTable
                .Text = cText
                Dim fnt As New System.Drawing.Font("Arial", siz, style)
                '--------------
                If colNo = 0 Then
                    ' Only colNo 0 applies the formatting; the default -1 leaves the new item's
                    ' defaults.
                    .Align = align
                    .Font = fnt
                    .Color = colo
                End If
                '--------------------
            End With
        End If
        '=====================
    End Function

    Public ReadOnly Property RsSymbol() As String
        '========================
        Get
            Return oLIB.CULTURE.IndianCurrencySymbol
        End Get
        '========================
    End Property
    ''' <summary>
    ''' Returns a line made of nos dashes in the console font, without wrapping and trimmed by
    ''' character. A fresh item has no columns, so its Width ends up as PgWidth and not nos * 10.
    ''' </summary>
    Public Function Line2(ByVal nos As Integer, ByVal nX As Integer) As tDocuTbl
        '===============
        Line2 = GetNew()
        With Line2
            .AutoWidth = False
            .X = nX
            .Font = .FontConsole
            .Width = nos * 10
            ' IsForColumn is False for the new item, so this always replaces the width.
            If Not .IsForColumn Then .Width = .PgWidth()
            .Ellipsis = StringTrimming.Character
            .WrapText = False
            .Text = oLIB.Strings.Replicate("-", nos)
        End With
        '===============
    End Function
    ''' <summary>
    ''' AutoWidth is turned off so that W returns nWidth. An Empty colour becomes Black, and
    ''' LineType picks the rule drawn by DrawLineText.
    ''' </summary>
    Public Function LineText(ByVal cText As String, ByVal nWidth As Integer, ByVal colo As System.Drawing.Color, _
    Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal lineTyp As eLineTxtType = eLineTxtType.AboveText, _
    Optional ByVal dashStyl As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid) As tDocuTbl
        '===============================
        If colo = Drawing.Color.Empty Then colo = Drawing.Color.Black
        Dim lineItem As tDocuTbl = Me.WinTable.GetNew()
        With lineItem
            .AutoWidth = False
            .Text = cText
            .Width = nWidth
            .Color = colo
            .Align = align
            .LineType = lineTyp
            .DashType = dashStyl
        End With
        Return lineItem
        '===============================
    End Function
    Public Function LineText(ByVal cText As String, ByVal nWidth As Integer, _
    Optional ByVal align As eHoriAlign = eHoriAlign.Left, Optional ByVal lineTyp As eLineTxtType = eLineTxtType.AboveText, _
    Optional ByVal dashStyl As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid) As tDocuTbl
        '===============================
        Return LineText(cText, nWidth, System.Drawing.Color.Black, align, lineTyp, dashStyl)
        '===============================
    End Function


    ''' <summary>
    ''' Formats through oLIB.Strings.NumbToString with nDec decimals; sum totals and numeric column
    ''' text both pass through here.
    ''' </summary>
    Public Function FormatDec(ByVal nNum As Decimal, Optional ByVal nDec As Integer = 2) As String
        '=============
        Return oLIB.Strings.NumbToString(nNum, nDec)
        '=============
    End Function

    Public Function NumSpell(ByVal nNum As Decimal) As String
        '=============
        Return oLIB.N2W(nNum)
        '=============
    End Function
    ''' <summary>
    ''' Numeric text gives a "0" pattern with one "0" per decimal digit, e.g. "12.345" gives "0.000"
    ''' before ModuleSystem.ToQuote is applied; empty or non-numeric text gives "".
    ''' </summary>
    Public Function ExtractFormat(ByVal cNumber As String) As String
        '================
        Dim cFormat As String = ""
        If Not IsEmpty(cNumber) Then
            If IsNumeric(cNumber) Then
                Dim ndecimalPlaces As Integer = 0
                cFormat = "0"
                If cNumber.Contains(".") Then
                    ndecimalPlaces = cNumber.Substring(cNumber.IndexOf(".")).Length - 1
                    cFormat &= "."
                    cFormat &= ModuleSystem.Replicate("0", ndecimalPlaces)
                End If
                cFormat = ModuleSystem.ToQuote(cFormat)
            End If
        End If
        '================
        Return cFormat
    End Function
    Public Function ExtractFormat() As String
        '================
        Return ExtractFormat(Me.Text)
        '================
    End Function
    ''' <summary>
    ''' Counts the digits after the first ".": "12.345" gives 3, while "12" and non-numeric text
    ''' give 0.
    ''' </summary>
    Public Function ExtractDec(ByVal cNumber As String) As Integer
        '================
        Dim ndecimalPlaces As Integer = 0
        If Not IsEmpty(cNumber) Then
            If IsNumeric(cNumber) Then
                ndecimalPlaces = 0
                If cNumber.Contains(".") Then
                    ndecimalPlaces = cNumber.Substring(cNumber.IndexOf(".")).Length - 1
                End If
            End If
        End If
        '================
        Return ndecimalPlaces
    End Function
    Public Function ExtractDec() As Integer
        '================
        Return Me.ExtractDec(Text)
        '================
    End Function

    '-------------
    Friend ReadOnly Property IsItRoot() As Boolean
        Get
            Return ParentIndex = -1
        End Get
        '-------------
    End Property
    '-------------
    Private ReadOnly Property LinesPoses() As Integer
        Get
            Return LinesPoses_v
        End Get
        '-------------
    End Property
    '-------------
    Private ReadOnly Property CharsPoses() As Integer
        Get
            Return CharsPoses_v
        End Get
        '-------------
    End Property
    ''' <summary>
    ''' Measures the text into this item's TextSize_v, CharsPoses_v and LinesPoses_v within
    ''' givenSizF, which callers set to the cell width and an unlimited height. A Nothing font falls
    ''' back to PgSettings.printFont.
    ''' </summary>
    Private Sub CalculateStringPoses(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal txt As String, ByVal fnt As Font, _
    ByVal givenSizF As SizeF, ByVal sf As StringFormat)
        '---------------
        If fnt Is Nothing Then fnt = Me.PgSettings.printFont
        ' The ByRef counters are written by MeasureString itself.
        TextSize_v = e.Graphics.MeasureString(txt, fnt, givenSizF, sf, CharsPoses_v, LinesPoses_v)
        '---------------
    End Sub
    Public ReadOnly Property TextSize() As SizeF
        Get
            Return TextSize_v
        End Get
    End Property
    Public ReadOnly Property LINE_HT() As Integer
        Get
            Return gLINE_HT
        End Get
    End Property
    Friend Property LineSpaceBefore() As Integer
        Get
            Return LineSpaceBefore_v
        End Get
        '-
        Set(ByVal nLineSp As Integer)
            ' Negative spacing is stored as 0.
            If nLineSp < 0 Then nLineSp = 0
            LineSpaceBefore_v = nLineSp
        End Set
    End Property
    '********************
    Public Property CellBorder() As eCellBorder
        Get
            Return CellBorder_v
        End Get
        Set(ByVal value As eCellBorder)
            CellBorder_v = value
        End Set
    End Property
    '********************
    Public Sub SetCellBorder(ByVal cellBorder As eCellBorder, Optional ByVal cellBorderThick As Integer = 1, _
    Optional ByVal cellBorderColo As Color = Nothing, Optional ByVal cellBorderDashStyle As _
    System.Drawing.Drawing2D.DashStyle = Drawing2D.DashStyle.Solid)
        '=======================
        If cellBorder <> eCellBorder.None Then
            ' Thickness is kept within 1..3 for any real border, so 0 becomes 1 and 5 becomes 3.
            If cellBorderThick < 1 Then cellBorderThick = 1
            If cellBorderThick > 3 Then cellBorderThick = 3
        End If
        ' CellBorder is always stored, including None. With None the colour, thickness and dash
        ' style keep their earlier values.
        Me.CellBorder = cellBorder
        If cellBorder <> eCellBorder.None Then
            Me.CellBorder = cellBorder
            If cellBorderColo <> Nothing Or cellBorderColo <> Color.Empty Then Me.CellBorderColo = cellBorderColo
            CellBorderThik = cellBorderThick
            CellBorderLineStyl = cellBorderDashStyle
        End If
        '=======================
    End Sub
    Friend Property Line() As Boolean
        Get
            Return Line_v
        End Get
        Set(ByVal Value As Boolean)
            Line_v = Value
        End Set
    End Property

    Friend Property NextPage() As Boolean
        '--------------------
        Get
            Return NextPage_v
        End Get
        Set(ByVal Value As Boolean)
            NextPage_v = Value
        End Set
        '--------------------
    End Property
    Friend Property CarryNextPage() As Boolean
        '---------------
        Get
            Return CarryNextPage_v
        End Get
        Set(ByVal Value As Boolean)
            CarryNextPage_v = Value
        End Set
        '---------------
    End Property

    ''' <summary>
    ''' Builds a throwaway item with default page settings and a new WinTable and hands it to
    ''' Properties.GetAsDataTable; nothing of the calling code's items is used.
    ''' </summary>
    Public Shared Function DataTableInspection() As DataTable
        '==================
        Dim docu As tDocuTbl = New tDocuTbl(New tPgSettings, New WinTable(New tPgSettings, 0, HisabSys.Reports.WinTable.eWaitWindType.None))
        Return HisabSys.Inspections.Properties.GetAsDataTable(docu, False, True)
        '==================
    End Function
End Class
End Namespace
