Namespace HisabSys.ZENVAREX
''' <summary> Image helper functions.
''' </summary>
Public NotInheritable Class Images

    ''' <summary> This Function time Return Path if file Exists @PicturePath.
    ''' </summary>
    ''' <param name="picFile">Picture FileName.</param>
    ''' <returns>  Returns a Valid Full Image File Path.
    ''' <remarks> Otherwise System.String.Empty</remarks> </returns>
    Public Shared Function GetPicPATH(ByVal picFile As String) As String
        ' A name with no dot gets ".jpg" added, so "logo" is looked up as "logo.jpg" while
        ' "logo.png" is kept as given.
        If Not IsEmpty(picFile) Then picFile = CStr(IIf(picFile.Contains("."), picFile, picFile & ".jpg"))
        ' cRet starts as the picture folder and is the prefix tried for a relative name.
        Dim cRet As String = AddBs(SystemData.Master.PicturePath)
        ' Lookup order is the name as given (absolute, or relative to the current directory), then
        ' the picture folder, then the wallpaper folder.
        If IO.File.Exists(picFile) Then
            cRet = picFile
        ElseIf IO.File.Exists(cRet & picFile) Then
            cRet &= picFile
        Else
            ' IIf evaluates every argument, so all three File.Exists checks run each time. The
            ' result is the folder prefix that holds the file, or an empty prefix when none does.
            cRet = CStr(IIf(IO.File.Exists(picFile), picFile, IIf(IO.File.Exists(cRet & picFile), cRet, IIf(IO.File.Exists(SystemData.WallPaper.PathWallPapers & picFile), SystemData.WallPaper.PathWallPapers, ""))))
            ' With an empty prefix this tests the bare name again, so no match leaves cRet empty.
            cRet = CStr(IIf(IO.File.Exists(cRet & picFile), cRet & picFile, ""))
        End If
        ' Any path that does not exist collapses to an empty string, so callers need only one
        ' emptiness test.
        cRet = CStr(IIf(IO.File.Exists(cRet), cRet, ""))
        Return cRet
    End Function

    ''' <summary> Gets an Image from File.
    ''' </summary >
    ''' <param name="cStringFile">Picture FileNAme.
    ''' </param >
    ''' <param name="bUnlock">
    ''' Only Threading Purpose Fixed possible OutOfMemoryException Runtime Crash.
    ''' </param>
    ''' <returns> Returns Image if a valid image exists else Nothing.
    ''' </returns>
    Public Shared Function GetImage(ByVal cStringFile As String, Optional ByVal bUnlock As Boolean = True) As Image
        ' The name is resolved here, so callers may pass a bare name without folder or extension.
        cStringFile = GetPicPATH(cStringFile)
        If Not IsEmpty(cStringFile.ToString) Then
            ' Bitmap.FromFile keeps the file locked until the image is disposed. The default
            ' bUnlock = True reads it through GetSafeImage instead.
            Return If(bUnlock, GetSafeImage(cStringFile), Bitmap.FromFile(cStringFile))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary> Gets an Image from BindingSource Current Item FieldName Value StringFile.
    ''' </summary>
    ''' <param name="fldNm">BindingSource Current Item FieldName Value Containing StringFile.
    ''' </param>
    ''' <param name="oBS">BindingSource for more details @System.Windows.Forms.BindingSource.
    ''' </param>
    ''' <param name="bUnlock"> Optional Only Threading Purpose Fixed possible OutOfMemoryException Runtime Crash. .
    ''' </param>
    ''' <returns> Returns Image if a valid image exists else Nothing.
    ''' </returns>
    Public Shared Function GetImage(ByVal fldNm As String, ByRef oBS As BindingSource, Optional ByVal bUnlock As Boolean = True) As Image
        Dim istr As String = ""
        ' With no rows the name stays empty and the result is Nothing. The field value is
        ' converted with ToString and trimmed before lookup.
        If oBS.Count > 0 Then istr = oBS.Current.Item(fldNm).ToString().Trim()
        Return GetImage(istr, bUnlock)
    End Function

    ''' <summary> Gets an Bitmap from File.
    ''' </summary>
    ''' <param name="cPic">Picture FileName.
    ''' </param>  
    ''' <param name="bUnlock"> Optional Only Threading Purpose Fixed possible OutOfMemoryException Runtime Crash.
    ''' </param>
    ''' <returns> Returns bitmap if a valid Bitmap exists else Nothing.
    ''' </returns>
    Public Shared Function GetBITMAP(ByVal cPic As String, Optional ByVal bUnlock As Boolean = True) As Bitmap
        Dim cRet As Bitmap = Nothing
        ' The path is resolved here and again inside GetImage. The second pass finds the full path
        ' as it stands.
        cPic = GetPicPATH(cPic)
        If Not IsEmpty(cPic.ToString) Then
            Using oInvImg As Image = GetImage(cPic, bUnlock)
                ' The loaded image is copied into a new Bitmap, so the result does not share the
                ' loaded image object.
                cRet = New Bitmap(oInvImg)
            End Using
        End If
        Return cRet
    End Function

    ''' <summary> Gets an Image from Diskfile with NoLock.
    ''' </summary >
    ''' <param name="cStringFile"> Picture FileName to Lock.
    ''' </param >
    ''' <returns> Returns Image if a valid image exists else Nothing.
    ''' </returns>
    Public Shared Function GetSafeImage(ByVal cStringFile As String) As Image
        ' A name that resolves to nothing gives Nothing rather than an exception.
        cStringFile = GetPicPATH(cStringFile)
        If cStringFile.Length > 0 Then
            ' The file is opened read-only. If it is removed between the existence check and this
            ' open, FileStream throws.
            Using fs As IO.FileStream = New IO.FileStream(cStringFile, IO.FileMode.Open, IO.FileAccess.Read)
                Dim ms As New IO.MemoryStream()
                fs.CopyTo(ms)
                ms.Position = 0
                Return Bitmap.FromStream(ms)
            End Using
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>Create a Duplicate Image of the Parent Control.
    ''' </summary>
    ''' <param name="c">
    ''' Create Duplicate Image from ParentCOntrol
    ''' </param>
    ''' <returns> a image with Background like that of a control.
    ''' <remarks> Paves the way for Transparent Controls. </remarks>
    '''  </returns>
    Public Shared Function CreateBackgroundFrame(ByVal c As Control) As Image
        Dim rect As Rectangle = c.ClientRectangle
        ' A control with zero client width or height makes this Bitmap constructor throw
        ' ArgumentException.
        Dim imgResult As New Bitmap(rect.Width, rect.Height)
        Using g As Graphics = Graphics.FromImage(imgResult)
            DrawParentBackground(c, g, rect)
        End Using
        Return imgResult
    End Function
    ''' <summary>
    ''' Draw the Control with its Parent
    ''' </summary>
    ''' <param name="c"> Create Duplicate Image from ParentCOntrol
    ''' </param>
    ''' <param name="g"> Graphics.
    ''' </param>
    ''' <param name="rectangle"> Rectangle.
    ''' </param>
    Private Shared Sub DrawParentBackground(ByVal c As Control, ByVal g As Graphics, ByVal rectangle As Rectangle)
        ' g belongs to the caller, so its smoothing mode is saved here and restored at the end.
        Dim oldInterpol As Drawing2D.SmoothingMode = g.SmoothingMode
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim clientRectangle As Rectangle = rectangle
        ' An invisible or parentless control leaves g untouched.
        If c.Visible Then
            If c.Parent IsNot Nothing Then
                g.Clear(Color.Transparent)
                ' The bitmap is parent-sized because c.Bounds is in parent coordinates and must
                ' fit inside it.
                Using bkgndImage As New Bitmap(c.Parent.Width, c.Parent.Height)
                    c.DrawToBitmap(bkgndImage, c.Bounds)
                    For Each p As Control In c.Parent.Controls
                        If p.Visible AndAlso p.Bounds.IntersectsWith(c.Bounds) AndAlso p IsNot c Then
                        End If
                    Next
                    ' Shifting by -Left and -Top puts the control's own area at the origin of g.
                    g.DrawImage(bkgndImage, -c.Left, -c.Top)
                End Using
            End If
        End If
        g.SmoothingMode = oldInterpol
    End Sub

    ''' <summary>Get the Proportionate Ratio Image Size of ImageFile to Fit into SourceSize.
    ''' </summary>
    ''' <param name="img">Source ImageFile To Check Aspect Ratio.
    ''' </param>
    ''' <param name="_sz">Rectangle(0, 0, 200, 200) or Size(200, 200) Source Rectangle or Size to adjust to.
    ''' <remarks> The width and height of a Size structure must have values less than Integer.MaxValue.  </remarks>  </param>
    ''' <returns>Proportionate Ratio Image Size of ImageFile to Fit into SourceSize.
    ''' </returns>
    <System.ComponentModel.DescriptionAttribute("Returns the proportionate ratio Size of the specified image.")>
    Public Shared Function GetPropImageSize(ByRef img As Bitmap, ByVal _sz As Size) As Size
        ' With img Nothing the function ends without Return, so the caller gets a default Size of
        ' 0 x 0.
        If Not IsNothing(img) Then
            ' Width is fitted first, one pixel inside the target. For a 400 x 300 image in 200 x
            ' 200: factor 199/400*100 = 49.75, height CInt(149.25) = 149, result 199 x 149.
            Dim ScaleFactor As Double = (_sz.Width - 1) / img.Width * 100
            Dim AjustedHeight As Integer = CInt((img.Height * ScaleFactor / 100))
            Dim newWidth As Integer = _sz.Width - 1
            ' When the width-fitted height does not fit, height is fitted instead. For 300 x 400
            ' in 200 x 200: height 199, width CInt(300*0.4975) = 149, result 149 x 199.
            If AjustedHeight < _sz.Height Then Else ScaleFactor = (_sz.Height - 1) / img.Height * 100 : AjustedHeight = _sz.Height - 1 : newWidth = CInt((img.Width * ScaleFactor / 100))
            Return New Size(newWidth, AjustedHeight)
        Else
        End If
    End Function

    ''' <summary>Get Image Resized.
    ''' </summary>
    ''' <param name="image"> This Image will be Resized.
    ''' </param>
    ''' <param name="size"> Rectangle(0, 0, 200, 200) or Size(200, 200) Source Rectangle or Size to adjust to.
    ''' <remarks> The width and height of a Size structure must have values less than Integer.MaxValue.  </remarks>  </param>
    ''' <param name="KeepAspectRatio"> optional default value = True Keeps ProportionAteAspectRatio.
    ''' </param>
    ''' <returns> Resized Bitmap.
    ''' </returns>
    <System.ComponentModel.DescriptionAttribute("Returns a resized Bitmap from the specified image.")>
    Public Shared Function ResizeImage(ByVal image As Bitmap, ByVal size As Size, Optional ByVal KeepAspectRatio As Boolean = True) As Bitmap
        If Not IsNothing(image) Then
            If KeepAspectRatio Then
                Dim newSize As Size = GetPropImageSize(image, size)
                ' The result is at most one pixel smaller than size in each direction, because of
                ' GetPropImageSize.
                Using imgClone As Image = CType(image.Clone, Image)
                    Return New Bitmap(imgClone, newSize.Width, newSize.Height)
                End Using
            Else
                ' Without aspect ratio the image is stretched to exactly size.
                Using imgClone As Image = CType(image.Clone, Image)
                    Return New Bitmap(imgClone, size.Width, size.Height)
                End Using
            End If
        End If
        Return Nothing
    End Function

    ''' <summary> Get a Tile Resized Image Fit to Source Size.
    ''' </summary>
    ''' <param name="image"> Original Image to be used.
    ''' </param>
    ''' <param name="size">  Rectangle(0, 0, 200, 200) or Size(200, 200) Source Rectangle or Size to adjust to.
    ''' <remarks> The width and height of a Size structure must have values less than Integer.MaxValue.  </remarks>  </param>
    ''' <returns> Bitmap.
    ''' </returns>
    Public Shared Function GetTileImage(ByVal image As Image, ByVal size As Size) As Bitmap
        If Not IsNothing(image) Then
            Dim newSize As New Size(CInt(size.Width / 2), CInt(size.Height / 2))
            ' Each tile fits within two-thirds of the target width and the full height. For a 300
            ' x 200 target the bound is 200 x 200.
            newSize = New Size(CInt(size.Width / 1.5), size.Height)
            Dim img As New Bitmap(CType(image.Clone, Image), GetPropImageSize(CType(image, Bitmap), newSize))
            Dim rectCrop As New Rectangle(0, 0, size.Width, size.Height)
            Dim srcx As Integer = 0
            Dim srcy As Integer = 0
            ' Nrows steps along x and Ncols along y. The loops run 0 To Nrows and 0 To Ncols, so
            ' they draw more tiles than fit; DrawImage clips the extra ones at the bitmap edge.
            ' For a 300-wide target and 199-wide tile: CInt(1.507)+1 = 3, and four columns are
            ' drawn.
            Dim Nrows As Integer = CInt(Math.Abs(rectCrop.Width / img.Width)) + 1
            Dim Ncols As Integer = CInt(Math.Abs(rectCrop.Height / img.Height)) + 1
            Dim bmp As Image = New Bitmap(size.Width, size.Height)
            Using gfx As Graphics = Graphics.FromImage(bmp)
                For nRow As Integer = 0 To Nrows
                    srcx = nRow * img.Width
                    For nCol As Integer = 0 To Ncols
                        srcy = nCol * img.Height
                        Dim width As Integer = img.Width
                        Dim height As Integer = img.Height
                        Dim tileRect As New Rectangle(srcx, srcy, width, height)
                        Using temp As New Bitmap(img)
                            gfx.DrawImage(temp, srcx, srcy, temp.Width, temp.Height)
                        End Using
                    Next
                Next
            End Using
            Return bmp
        End If
        Return Nothing
    End Function

    ''' <summary> Get an Image Cropped.
    ''' </summary>
    ''' <param name="sImage"> Original Image to be used.
    ''' </param>
    ''' <param name="x"> x Position.
    ''' </param>
    ''' <param name="y"> y Position.
    ''' </param>
    ''' <param name="w">  width.
    ''' </param>
    ''' <param name="h"> height.
    ''' </param>
    ''' <returns>  image Cropped for Given Parameters.
    ''' </returns>
    Public Shared Function CropImage(ByVal sImage As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Bitmap
        ' A non-positive width or height returns a blank 1 x 1 bitmap instead of throwing.
        If w <= 0 Or h <= 0 Then Return New Bitmap(1, 1)
        Dim croppedImage As New Bitmap(w, h)
        ' The target is fixed at 96 dpi. DrawImageUnscaled keeps the source's physical size, so
        ' pixels map one to one only when the source is also 96 dpi.
        croppedImage.SetResolution(96, 96)
        Using g As Graphics = Graphics.FromImage(croppedImage)
            ' A negative offset moves source point (x, y) to the target origin. Target area beyond
            ' the source's edge stays transparent.
            g.DrawImageUnscaled(sImage, -x, -y)
        End Using
        Return croppedImage
    End Function

    ''' <summary>  Get an FillColor Bitmap for Given Size.
    ''' </summary>
    ''' <param name="size">  Rectangle(0, 0, 200, 200) or Size(200, 200) Source Rectangle or Size to be filled with Color.
    ''' <remarks> The width and height of a Size structure must have values less than Integer.MaxValue. </remarks>  
    ''' </param>
    ''' <param name="bakColo"> Background Color, Backup if None Provided.      
    ''' </param>
    ''' <param name="filMngr"> FillColorManager Object a Class for FillColorFunctions.
    ''' </param>
    ''' <returns> Bitmap Filled with Specified Color.
    ''' </returns>
    Public Shared Function FillColorToBMP(ByVal size As Size, ByVal bakColo As Color, ByVal filMngr As FillColorManager) As Bitmap
        Dim mRect As New Rectangle(0, 0, size.Width, size.Height)
        Dim bmp As New Bitmap(mRect.Width, mRect.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
        ' One path is built and used by every fill type below.
        Using path As Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(mRect, New CornersProperty(0))
        Select Case filMngr.FillType
            Case eFillType.Solid
                ' Only Color.Empty itself falls back to bakColo. Color equality compares more than
                ' ARGB, so a transparent black built with FromArgb is used as the fill.
                Dim mBrush As Color = If(filMngr.FillColor = Color.Empty, bakColo, filMngr.FillColor)
                Using br As Brush = New SolidBrush(mBrush)
                    g.FillPath(br, path)
                End Using
            Case eFillType.GradientLinear
                Select Case filMngr.LinearBrushType
                    Case eLinearBrushType.GradientLinear
                        ' The White start and end colours are replaced by InterpolationColors.
                        ' Colors and Positions must have the same length, and Positions must run
                        ' from 0.0 to 1.0, or GDI+ throws ArgumentException.
                        Using br As New Drawing2D.LinearGradientBrush(mRect, Color.White, Color.White, filMngr.FillTypeLinear)
                            Dim cb As New Drawing2D.ColorBlend
                            cb.Colors = filMngr.GetFillBlend
                            cb.Positions = filMngr.FillColorBlend.iPoint
                            br.InterpolationColors = cb
                            g.FillPath(br, path)
                        End Using

                    Case eLinearBrushType.GradientRotation
                        ' This works like the linear case, but takes its angle from LinearRotation
                        ' instead of a LinearGradientMode.
                        Using br As New Drawing2D.LinearGradientBrush(mRect, Color.White, Color.White, filMngr.LinearRotation)
                            Dim cb As New Drawing2D.ColorBlend
                            cb.Colors = filMngr.GetFillBlend
                            cb.Positions = filMngr.FillColorBlend.iPoint
                            br.InterpolationColors = cb
                            g.FillPath(br, path)
                        End Using
                End Select

            Case eFillType.GradientPath
                Using br As New Drawing2D.PathGradientBrush(path)
                    Dim cb As New Drawing2D.ColorBlend
                    cb.Colors = filMngr.GetFillBlend
                    cb.Positions = filMngr.FillColorBlend.iPoint
                    Dim FocalPoints As cFocalPoints = filMngr.FocalPoints
                    br.FocusScales = FocalPoints.FocusScales
                    ' CenterPoint is given as fractions of the size. 0.5, 0.5 on a 200 x 100 fill
                    ' gives (100, 50).
                    br.CenterPoint = New PointF(CSng(mRect.Width * FocalPoints.CenterPoint.X), CSng(mRect.Height * FocalPoints.CenterPoint.Y))
                    br.InterpolationColors = cb
                    g.FillPath(br, path)
                End Using
        End Select
        End Using
        End Using
        Return bmp
    End Function

    ''' <summary>  Get an FillColor Bitmap for Given Control.
    ''' </summary>
    ''' <param name="c">  c As Control = BasedOnControl.
    ''' </param>
    ''' <param name="filMngr"> FillColorManager Object a Class for FillColorFunctions.
    ''' </param>
    ''' <returns> Bitmap Filled with Specified Color.
    ''' </returns>
    Public Shared Function FillColorToBMP(ByVal c As Control, ByVal filMngr As FillColorManager) As Bitmap
        Dim mRect As Rectangle
        ' An empty FillRectangle means the fill covers the control's client size.
        If filMngr.FillRectangle = Rectangle.Empty Then
            mRect = AdjustRect.Rect(New Rectangle(0, 0, c.ClientRectangle.Width, c.ClientRectangle.Height), New Padding(0))
        Else
            mRect = AdjustRect.Rect(filMngr.FillRectangle, New Padding(0))
        End If
        Dim bmp As New Bitmap(mRect.Width, mRect.Height)
        Using g As Graphics = Graphics.FromImage(bmp)
        Using path As Drawing2D.GraphicsPath = AdjustRect.GetRoundedRectPath(mRect, New CornersProperty(0))
        Select Case filMngr.FillType
            Case eFillType.Solid
                ' When no fill colour is set, the control's BackColor is used, as bakColo is in
                ' the Size overload.
                Dim mBrush As Color = If(filMngr.FillColor = Color.Empty, c.BackColor, filMngr.FillColor)

                Using br As Brush = New SolidBrush(mBrush)
                    g.FillPath(br, path)
                End Using
            Case eFillType.GradientLinear
                Select Case filMngr.LinearBrushType
                    Case eLinearBrushType.GradientLinear
                        ' The blend rules are the same as in the Size overload: matching array
                        ' lengths, positions from 0.0 to 1.0.
                        Using br As New Drawing2D.LinearGradientBrush(mRect, Color.White, Color.White, filMngr.FillTypeLinear)
                            Dim cb As New Drawing2D.ColorBlend
                            cb.Colors = filMngr.GetFillBlend
                            cb.Positions = filMngr.FillColorBlend.iPoint
                            br.InterpolationColors = cb
                            g.FillPath(br, path)
                        End Using

                    Case eLinearBrushType.GradientRotation
                        Using br As New Drawing2D.LinearGradientBrush(mRect, Color.White, Color.White, filMngr.LinearRotation)
                            Dim cb As New Drawing2D.ColorBlend
                            cb.Colors = filMngr.GetFillBlend
                            cb.Positions = filMngr.FillColorBlend.iPoint
                            br.InterpolationColors = cb
                            g.FillPath(br, path)
                        End Using
                End Select

            Case eFillType.GradientPath
                Using br As New Drawing2D.PathGradientBrush(path)
                    Dim cb As New Drawing2D.ColorBlend
                    cb.Colors = filMngr.GetFillBlend
                    cb.Positions = filMngr.FillColorBlend.iPoint
                    Dim FocalPoints As cFocalPoints = filMngr.FocalPoints
                    br.FocusScales = FocalPoints.FocusScales
                    ' The centre is scaled from mRect's width and height only, not offset by
                    ' mRect's location.
                    br.CenterPoint = New PointF(CSng(mRect.Width * FocalPoints.CenterPoint.X), CSng(mRect.Height * FocalPoints.CenterPoint.Y))
                    br.InterpolationColors = cb
                    g.FillPath(br, path)
                End Using
        End Select
        End Using
        End Using
        Return bmp
    End Function

    ''' <summary> Conversion Of Images.
    ''' </summary>
    Public NotInheritable Class Converter
        ''' <summary> Gets a bitmap version of a given icon.
        ''' </summary>
        ''' <param name="ico"> The SourceIcon.
        ''' </param>
        ''' <returns>  converted to a bitmap from given icon or null 
        ''' for invalid images.
        ''' </returns>
        Public Shared Function IconToBmp(ByVal ico As Icon) As Bitmap
            ' A Nothing icon throws NullReferenceException here.
            Return ico.ToBitmap()
        End Function

    End Class

    ''' <summary>  Miscellaneous Functions to handle Images.
    ''' </summary>
    Public NotInheritable Class Util

        ''' <summary>  Determines the width of the string as drawn
        '''   with the specified Font.
        ''' </summary>
        ''' <param name="graphics">  The Graphics used to draw text.
        ''' </param>
        ''' <param name="text">  The String to measure.
        ''' </param>
        ''' <param name="font">  The Font used to draw text.
        ''' </param>
        ''' <returns>  width in pixels.
        ''' </returns>
        Public Shared Function MeasureDisplayStringWidth(ByVal graphics As Graphics, ByVal text As String, ByVal font As Font) As Integer
            Dim format As New StringFormat()
            ' The 1000 x 1000 layout box limits the measurement, so text wider than that wraps and
            ' the width is capped near 1000.
            Dim rect As New RectangleF(0, 0, 1000, 1000)
            ' One range covers the whole string, so regions(0) bounds all the text.
            Dim ranges As CharacterRange() = New CharacterRange() {New CharacterRange(0, text.Length)}
            Dim regions As Region() = New Region(0) {}

            format.SetMeasurableCharacterRanges(ranges)

            regions = graphics.MeasureCharacterRanges(text, font, rect, format)
            rect = regions(0).GetBounds(graphics)

            ' Right is used rather than Width, so any left offset is included. For a Right of 52.3
            ' the result is CInt(53.3) = 53.
            Return CInt(rect.Right + 1.0F)
        End Function

        ''' <summary>  Gets the calculated height of specified image and optionally a percentage of the value.
        ''' </summary>
        ''' <param name="imgFileNm"> The filename.
        ''' </param>
        ''' <param name="nWidth"> The width.
        ''' </param>
        ''' <param name="nPercent"> Optional Percentage to be applied to the height.
        ''' </param>
        ''' <returns>  The Caculated Height
        ''' <remarks> Zero if failed so  Len(GetScaledWidth)>0 to test for a valid return. </remarks> </returns>
        Public Shared Function GetScaledHeight(ByVal imgFileNm As String, ByVal nWidth As Integer, Optional ByVal nPercent As Integer = 100) As Double
            imgFileNm = GetPicPATH(imgFileNm)
            ' And evaluates both sides. Either an unresolved file or a non-positive width returns
            ' 0.
            If Not IsEmpty(imgFileNm) And nWidth > 0 Then
                Using iImage As Image = GetImage(imgFileNm, True)
                    Dim nMul As Double = nPercent / 100
                    ' For a 400 x 300 image at width 200 and 50 percent: 200 * 0.75 * 0.5 = 75.
                    Return nWidth * (iImage.Height / iImage.Width) * nMul
                End Using
            Else
                Return 0
            End If
        End Function

        ''' <summary>  Gets the calculated height of specified image and optionally a percentage of the value.
        ''' </summary>
        ''' <param name="img"> The specified image.
        ''' </param>
        ''' <param name="nWidth"> The width.
        ''' </param>
        ''' <param name="nPercent"> Optional Percentage to be applied to the height.
        ''' </param>
        ''' <returns>  The Caculated Height
        ''' <remarks>   Zero if failed so  Len(GetScaledWidth)>0 to test for a valid return.</remarks> </returns>
        Public Shared Function GetScaledHeight(ByVal img As Image, ByVal nWidth As Integer, Optional ByVal nPercent As Integer = 100) As Double
            If img IsNot Nothing And nWidth > 0 Then
                Dim nMul As Double = nPercent / 100
                Return nWidth * (img.Height / img.Width) * nMul
            Else
                Return 0
            End If
        End Function

        ''' <summary> Gets the calculated width of specified image and optionally a percentage of the value.
        ''' </summary>
        ''' <param name="imgFileNm"> The imgFileNm.
        ''' </param>
        ''' <param name="nHeight"> The nHeight.
        ''' </param>
        ''' <param name="nPercent"> Optional percentage to be applied to the width.
        ''' </param>
        ''' <returns>   The calculated width.
        ''' <remarks>   Zero if failed so  Len(GetScaledHeight)>0 to test for a valid return.</remarks> </returns>
        Public Shared Function GetScaledWidth(ByVal imgFileNm As String, ByVal nHeight As Integer, Optional ByVal nPercent As Integer = 100) As Double
            imgFileNm = GetPicPATH(imgFileNm)
            If Not IsEmpty(imgFileNm) And nHeight > 0 Then
                Using iImage As Image = GetImage(imgFileNm, True)
                    Dim nMul As Double = nPercent / 100
                    ' For a 400 x 300 image at height 150 and 100 percent: 150 * (400/300) = 200.
                    Return nHeight * (iImage.Width / iImage.Height) * nMul
                End Using
            Else
                Return 0
            End If
        End Function

        ''' <summary>  Gets the calculated width of specified image and optionally a percentage of the value.
        ''' </summary>
        ''' <param name="img"> The Specified image.
        ''' </param>
        ''' <param name="nHeight"> The nHeight.
        ''' </param>
        ''' <param name="nPercent"> Optional percentage to be applied to the width.
        ''' </param>
        ''' <returns>  The calculated width.
        ''' <remarks>   Zero if failed so  Len(GetScaledHeight)>0 to test for a valid return.</remarks> </returns>
        Public Shared Function GetScaledWidth(ByVal img As Image, ByVal nHeight As Integer, Optional ByVal nPercent As Integer = 100) As Double
            If img IsNot Nothing And nHeight > 0 Then
                Dim nMul As Double = nPercent / 100
                Return nHeight * (img.Width / img.Height) * nMul
            Else
                Return 0
            End If
        End Function

    End Class
#Region " MEMBERS AND METHODS : HELPER FUNCTIONS "

    Public Shared Function BmpToByte(myImg As Bitmap) As Byte()
        Dim ms As New IO.MemoryStream()
        ' RawFormat keeps the encoding the bitmap was loaded with; a bitmap made in memory is
        ' saved as PNG.
        myImg.Save(ms, If(myImg.RawFormat.Guid = Imaging.ImageFormat.MemoryBmp.Guid, Imaging.ImageFormat.Png, myImg.RawFormat))
        ' ToArray returns only the encoded bytes written to the stream.
        Return ms.ToArray()
    End Function

    Public Shared Function GetMyParent(ByVal c As Control) As Bitmap
        Dim r As Bitmap = Nothing
        ' An invisible or parentless control returns Nothing.
        If c.Visible AndAlso c.Parent IsNot Nothing Then
            Using bmp As Bitmap = ByParent.GetParentAsUnscaledBMP(c)
                r = ByParent.GetCropImage(bmp, c)
            End Using
        End If
        Return r
    End Function

    Public Shared Sub DrawJustMyParent(ByVal c As Control, ByVal g As Graphics, Optional ByVal offSet As Point = Nothing)
        If c.Visible AndAlso c.Parent IsNot Nothing Then
            If offSet = Nothing Then offSet = Point.Empty
            ' The capture buffer is parent-sized so the parent's full client image fits.
            Using bmp As New Bitmap(c.Parent.Width, c.Parent.Height)
            Win32.CaptureWindow(c.Parent, bmp)
            With g
                ' Subtracting the control's location puts the parent area behind c at offSet. A
                ' control at (10, 20) with no offset draws the parent at (-10, -20).
                .DrawImageUnscaled(bmp, CInt(offSet.X - c.Left), CInt(offSet.Y - c.Top))
            End With
            End Using

        End If
    End Sub
    Public Shared Function GetMyParentAll(ByVal c As Control) As Bitmap
        Dim r As Bitmap = Nothing
        ' As in GetMyParent, an invisible or parentless control returns Nothing.
        If c.Visible AndAlso c.Parent IsNot Nothing Then
            Using bmp As Bitmap = ByParent.GetMyFullBackAsUnscaledBMP(c)
                r = ByParent.GetCropImage(bmp, c)
            End Using
        End If
        Return r
    End Function

#End Region


End Class
End Namespace
