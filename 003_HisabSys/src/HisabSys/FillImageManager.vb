' Holds the settings for an image fill (source image, layout, zoom percentage, flip, alpha and
' rotation) and paints them onto a Graphics. Each setter that changes a value raises
' FillImageChanged, and the Alpha and Rotation sub-objects forward their own change events into
' it, so one subscription sees all edits. OnPaint and DrawFillImage share one pipeline: clone the
' image, apply the flip, compute layout size, shrink by Zoom around the centre, set a rotation
' transform, draw in colour or greyed, then reset the transform. OnPaint sizes everything from the
' passed rectangle, while DrawFillImage reads Width, Height, Enabled and BackColor from a
' late-bound sender.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace HisabSys
''' <summary>
''' ExpandableObjectConverter lets the property grid expand this object so its nested settings can
''' be edited in place.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class FillImageManager
    ''' <summary>
    ''' GetFlipTyp translates these values into RotateFlipType, and None leaves the image unflipped.
    ''' </summary>
    Public Enum eImageFlip
        None = 0
        Horizontal = 1
        Vertical = 2
        FlipVertical = 3
    End Enum

#Region "FillImageChanged"
    ''' <summary>
    ''' Carries no arguments, so listeners must re-read the properties they care about after it
    ''' fires.
    ''' </summary>
    Public Event FillImageChanged()
    Protected Overridable Sub OnFillImageChanged()
        RaiseEvent FillImageChanged()
    End Sub
#End Region

#Region "Image"
    Private FillImage_v As Image
    <DefaultValue(GetType(Image), "Nothing")> _
    Public Property Image() As Image
        Get
            Return FillImage_v
        End Get
        Set(ByVal value As Image)
            ' The comparison is by reference. Assigning the same instance again raises nothing,
            ' but a different instance with identical pixels still raises the event.
            If FillImage_v Is value Then
                Exit Property
            End If
            FillImage_v = value
            Call OnFillImageChanged()
        End Set
    End Property
#End Region

#Region "ImageLayout"
    ''' <summary>
    ''' The field default matches the DefaultValue attribute, so the designer skips serializing an
    ''' unchanged layout.
    ''' </summary>
    Private FillImageLayout_v As ImageLayout = ImageLayout.Stretch
    <DefaultValue(GetType(ImageLayout), "Stretch")>
    Public Property ImageLayout() As ImageLayout
        Get
            Return FillImageLayout_v
        End Get
        Set(ByVal value As ImageLayout)
            If FillImageLayout_v = value Then
                Exit Property
            End If
            FillImageLayout_v = value
            Call OnFillImageChanged()
        End Set
    End Property
#End Region
    Private Zoom_v As Integer = 100
    <DefaultValue(100)>
    Public Property Zoom() As Integer
        Get
            Return Zoom_v
        End Get
        Set(ByVal value As Integer)
            ' Zoom is a percentage clamped to 0..100 before the equality check. Setting 150 stores
            ' 100, and raises nothing if the value was already 100. Zoom can only shrink the
            ' image, and 0 gives a zero-size draw rectangle.
            If value < 0 Then
                value = 0
            End If
            If value > 100 Then
                value = 100
            End If
            If Zoom_v = value Then
                Exit Property
            End If
            Zoom_v = value
            Call OnFillImageChanged()
        End Set
    End Property

#Region "ImageFlip"
    Private ImageFlip_v As eImageFlip = eImageFlip.None
    <DefaultValue(GetType(eImageFlip), "None")>
    Public Property ImageFlip() As eImageFlip
        Get
            Return ImageFlip_v
        End Get
        Set(ByVal value As eImageFlip)
            If ImageFlip_v = value Then
                Exit Property
            End If
            ImageFlip_v = value
            Call OnFillImageChanged()
        End Set
    End Property
#End Region

#Region "Alpha"
    ''' <summary>
    ''' Created eagerly so the constructor can subscribe to it. Content serialization makes the
    ''' designer write the inner properties instead of replacing the instance.
    ''' </summary>
    Private Alpha_v As New AlphaManager
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(AlphaManager))> _
    Public Property Alpha() As AlphaManager
        Get
            Return Alpha_v
        End Get
        Set(ByVal value As AlphaManager)
            ' The old handler is unhooked before the new one is hooked, so a replaced AlphaManager
            ' stops triggering redraws. Reassigning the same instance still ends with exactly one
            ' handler. Nothing is accepted, and the change event fires regardless.
            If Alpha_v IsNot Nothing Then RemoveHandler Alpha_v.AlphaChanged, AddressOf OnFillImageChanged
            Alpha_v = value
            If Alpha_v IsNot Nothing Then AddHandler Alpha_v.AlphaChanged, AddressOf OnFillImageChanged
            Call OnFillImageChanged()
        End Set
    End Property
#End Region

#Region "Rotation"
    Private Rotation_v As New ImageRotationManager
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ImageRotationManager))> _
    Public Property Rotation() As ImageRotationManager
        Get
            Return Rotation_v
        End Get
        Set(ByVal value As ImageRotationManager)
            ' Same handler hand-over as Alpha, and Nothing is likewise accepted.
            If Rotation_v IsNot Nothing Then RemoveHandler Rotation_v.RotationChanged, AddressOf OnFillImageChanged
            Rotation_v = value
            If Rotation_v IsNot Nothing Then AddHandler Rotation_v.RotationChanged, AddressOf OnFillImageChanged
            Call OnFillImageChanged()
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Hooks the default sub-managers created by the field initializers. Later replacements go
    ''' through the property setters, which move the handlers.
    ''' </summary>
    Public Sub New()
        AddHandler Rotation.RotationChanged, AddressOf OnFillImageChanged
        AddHandler Alpha.AlphaChanged, AddressOf OnFillImageChanged
    End Sub

    ''' <summary>
    ''' Gives the layout's top-left offset, or the origin when there is no image. Stretch reads
    ''' Width and Height from sender by late binding, so sender must expose them at run time.
    ''' </summary>
    Private ReadOnly Property ImageNewPoint(ByVal sender As Object, ByVal rect As RectangleF) As Point
        Get
            If Image Is Nothing Then
                Return New Point(0, 0)
            End If
            Dim x As Integer
            Dim y As Integer
            Dim w As Integer
            Dim h As Integer
            Select Case Me.ImageLayout
                Case ImageLayout.None
                    x = 0
                    y = 0
                    w = Image.Width
                    h = Image.Height
                Case ImageLayout.Stretch
                    x = 0
                    y = 0
                    w = sender.Width
                    h = sender.Height
                Case ImageLayout.Center
                    ' Centers the native-size image. An image of 100x50 in a 300x200 rect gives
                    ' x=100 and y=75, and images larger than rect get negative offsets.
                    x = (rect.Width - Image.Width) / 2
                    y = (rect.Height - Image.Height) / 2
                    w = Image.Width
                    h = Image.Height
                Case ImageLayout.Zoom
                    ' Fits the height and derives the width from the aspect ratio. A 200x100 image
                    ' in a 300x300 rect gives w=600, h=300, x=-150 and y=0, so wide images
                    ' overflow sideways. Double results stored in Integer are rounded.
                    w = Image.Width / Image.Height * rect.Height
                    h = Image.Height / Image.Width * w
                    x = (rect.Width - w) / 2
                    y = (rect.Height - h) / 2
                Case ImageLayout.Tile
                    x = 0
                    y = 0
                    w = Image.Width
                    h = Image.Height
                Case Else
                    x = 0
                    y = 0
                    w = Image.Width
                    h = Image.Height
            End Select

            Return New Point(x, y)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same layout switch as ImageNewPoint but returns the size. Stretch takes sender's
    ''' size, and None, Center, Tile and any other layout keep the image's native size.
    ''' </summary>
    Private ReadOnly Property ImageNewSize(ByVal sender As Object, ByVal rect As RectangleF) As Size
        Get
            If Image Is Nothing Then
                Return Size.Empty
            End If
            Dim x As Integer
            Dim y As Integer
            Dim w As Integer
            Dim h As Integer
            Select Case Me.ImageLayout
                Case ImageLayout.None
                    x = 0
                    y = 0
                    w = Image.Width
                    h = Image.Height
                Case ImageLayout.Stretch
                    x = 0
                    y = 0
                    w = sender.Width
                    h = sender.Height
                Case ImageLayout.Center
                    x = (rect.Width - Image.Width) / 2
                    y = (rect.Height - Image.Height) / 2
                    w = Image.Width
                    h = Image.Height
                Case ImageLayout.Zoom
                    w = Image.Width / Image.Height * rect.Height
                    h = Image.Height / Image.Width * w
                    x = (rect.Width - w) / 2
                    y = (rect.Height - h) / 2
                Case ImageLayout.Tile
                    x = 0
                    y = 0
                    w = Image.Width
                    h = Image.Height
                Case Else
                    x = 0
                    y = 0
                    w = Image.Width
                    h = Image.Height
            End Select

            Return New Size(w, h)
        End Get
    End Property

#Region "Alpha"
    ''' <summary>
    ''' Builds new ImageAttributes on each call, and the caller disposes them. Matrix33 scales the
    ''' alpha channel, so Alpha.Alpha is read as a percentage: 40 becomes 0.4 opacity.
    ''' </summary>
    Private ReadOnly Property MyIA() As ImageAttributes
        Get
            Dim cm As New ColorMatrix()
            cm.Matrix33 = Me.Alpha.Alpha / 100.0
            Dim ia As New ImageAttributes()
            ia.SetColorMatrix(cm)
            Return ia
        End Get
    End Property
#End Region

#Region "Rotation"
    ''' <summary>
    ''' Returns an identity matrix when the angle is 0. Otherwise it rotates about sender's centre,
    ''' using integer halving, so a width of 101 pivots at 50. The caller owns the returned matrix.
    ''' </summary>
    Private ReadOnly Property MyRotateMatrix(ByVal sender As Object) As Matrix
        Get
            Dim myMatrix As New Matrix()
            If Rotation.Angle <> 0 Then
                Dim dblAngle As Single = Rotation.Angle
                myMatrix.Dispose()
                myMatrix = New Matrix()
                myMatrix.Translate(0, 0)
                myMatrix.RotateAt(dblAngle, New PointF(sender.Width \ 2, sender.Height \ 2))
            End If
            Return myMatrix
        End Get
    End Property

#End Region

#Region "Flip"
    ''' <summary>
    ''' Rotate180FlipX amounts to a vertical mirror, and Rotate180FlipNone to mirroring both axes.
    ''' </summary>
    Private Function GetFlipTyp() As RotateFlipType
        Dim rft As RotateFlipType = RotateFlipType.RotateNoneFlipNone
        Select Case Me.ImageFlip
            Case eImageFlip.None
            Case eImageFlip.Horizontal
                rft = RotateFlipType.RotateNoneFlipX
            Case eImageFlip.Vertical
                rft = RotateFlipType.Rotate180FlipX
            Case eImageFlip.FlipVertical
                rft = RotateFlipType.Rotate180FlipNone
        End Select
        Return rft
    End Function

    ''' <summary>
    ''' Works like MyRotateMatrix but takes the pivot from the rectangle's width and height only.
    ''' The pivot is (Width\2, Height\2) in graphics coordinates whatever rect.X and rect.Y are.
    ''' </summary>
    Private Function GetRotateMatrix(ByVal sender As RectangleF) As Matrix
        Dim myMatrix As New Matrix()
        If Rotation.Angle <> 0 Then
            Dim dblAngle As Single = Rotation.Angle
            myMatrix.Dispose()
            myMatrix = New Matrix()
            myMatrix.Translate(0, 0)
            myMatrix.RotateAt(dblAngle, New PointF(sender.Width \ 2, sender.Height \ 2))
        End If
        Return myMatrix
    End Function

    ''' <summary>
    ''' Rectangle-only counterpart of ImageNewSize, used by OnPaint. Stretch takes rect's size
    ''' instead of a sender's.
    ''' </summary>
    Private Function GetImageNewSize(ByVal rect As RectangleF) As Size
        If Image Is Nothing Then
            Return Size.Empty
        End If
        Dim x As Integer
        Dim y As Integer
        Dim w As Integer
        Dim h As Integer
        Select Case Me.ImageLayout
            Case ImageLayout.None
                x = 0
                y = 0
                w = Image.Width
                h = Image.Height
            Case ImageLayout.Stretch
                x = 0
                y = 0
                w = rect.Width
                h = rect.Height
            Case ImageLayout.Center
                x = (rect.Width - Image.Width) / 2
                y = (rect.Height - Image.Height) / 2
                w = Image.Width
                h = Image.Height
            Case ImageLayout.Zoom
                w = Image.Width / Image.Height * rect.Height
                h = Image.Height / Image.Width * w
                x = (rect.Width - w) / 2
                y = (rect.Height - h) / 2
            Case ImageLayout.Tile
                x = 0
                y = 0
                w = Image.Width
                h = Image.Height
            Case Else
                x = 0
                y = 0
                w = Image.Width
                h = Image.Height
        End Select

        Return New Size(w, h)
    End Function

    ''' <summary>
    ''' Rectangle-only counterpart of ImageNewPoint. Only the Center and Zoom layouts produce
    ''' non-zero offsets.
    ''' </summary>
    Private Function GetImageNewPoint(ByVal rect As RectangleF) As Point
        If Image Is Nothing Then
            Return New Point(0, 0)
        End If
        Dim x As Integer
        Dim y As Integer
        Dim w As Integer
        Dim h As Integer
        Select Case Me.ImageLayout
            Case ImageLayout.None
                x = 0
                y = 0
                w = Image.Width
                h = Image.Height
            Case ImageLayout.Stretch
                x = 0
                y = 0
                w = rect.Width
                h = rect.Height
            Case ImageLayout.Center
                x = (rect.Width - Image.Width) / 2
                y = (rect.Height - Image.Height) / 2
                w = Image.Width
                h = Image.Height
            Case ImageLayout.Zoom
                w = Image.Width / Image.Height * rect.Height
                h = Image.Height / Image.Width * w
                x = (rect.Width - w) / 2
                y = (rect.Height - h) / 2
            Case ImageLayout.Tile
                x = 0
                y = 0
                w = Image.Width
                h = Image.Height
            Case Else
                x = 0
                y = 0
                w = Image.Width
                h = Image.Height
        End Select

        Return New Point(x, y)
    End Function

    ''' <summary>
    ''' Does nothing when Image is Nothing. gp is used only for Tile fills, while the other layouts
    ''' draw into a rectangle. The Graphics transform is replaced during drawing and reset
    ''' afterwards, so any transform the caller had set is lost.
    ''' </summary>
    Public Sub OnPaint(ByVal g As Graphics, ByVal rect As RectangleF, ByVal gp As GraphicsPath, ByVal bEnabled As Boolean)
        Dim bTransform As Boolean = (Rotation.Angle <> 0)
        Dim MyImage As Bitmap = Nothing
        If FillImage_v IsNot Nothing Then
            ' Drawing works on a clone so RotateFlip never alters the stored Image. The cast
            ' requires the stored image to clone as a Bitmap.
            MyImage = CType(FillImage_v.Clone(), Bitmap)
        End If
        If MyImage IsNot Nothing Then
            Select Case Me.ImageFlip
                Case eImageFlip.Horizontal
                    MyImage.RotateFlip(GetFlipTyp())
                Case eImageFlip.Vertical
                    MyImage.RotateFlip(GetFlipTyp())
                Case eImageFlip.FlipVertical
                    MyImage.RotateFlip(GetFlipTyp())
                ' For None the clone is swapped for a fresh one, so the result is an unflipped
                ' copy.
                Case Else
                    MyImage.Dispose()
                    MyImage = CType(FillImage_v.Clone(), Bitmap)
            End Select
            Dim newPoint As Point = GetImageNewPoint(rect)
            Dim newSize As Size = GetImageNewSize(rect)
            Dim x As Integer = newPoint.X
            Dim y As Integer = newPoint.Y
            Dim w As Integer = newSize.Width
            Dim h As Integer = newSize.Height
            ' Fix truncates the zoomed size, which is then centred in rect's size (its X and Y are
            ' not used). A layout size of 300x200 with Zoom 50 gives 150x100 placed at (75,50).
            Dim zoomImageSize As Size = New Size(CInt(Fix(newSize.Width * Zoom / 100.0)), CInt(Fix(newSize.Height * Zoom / 100.0)))
            Dim zoomRectNewRect As Rectangle = New Rectangle(rect.Width / 2.0 - zoomImageSize.Width / 2.0, rect.Height / 2.0 - zoomImageSize.Height / 2.0, zoomImageSize.Width, zoomImageSize.Height)
            Dim zoomX As Integer = zoomRectNewRect.Left
            Dim zoomY As Integer = zoomRectNewRect.Top
            ' With bEnabled False the image is drawn in colour. Alpha is applied only when
            ' AlphaMode is set.
            If bEnabled = False Then
                g.Transform = GetRotateMatrix(rect)
                Dim newRect As New Rectangle(zoomRectNewRect.Left, zoomRectNewRect.Top, zoomRectNewRect.Width, zoomRectNewRect.Height)
                Dim TempImage As New Bitmap(MyImage)
                If Alpha.AlphaMode Then
                    Dim ia As ImageAttributes
                    ia = MyIA()
                    ' A Tile fill paints gp with a texture brush at the image's native size. Zoom
                    ' and the layout size have no effect on it.
                    If Me.ImageLayout = ImageLayout.Tile Then
                        ia.SetWrapMode(WrapMode.Tile)
                        Dim tb As TextureBrush = New TextureBrush(TempImage, New Rectangle(0, 0, MyImage.Width, MyImage.Height), ia)
                        g.FillPath(tb, gp)
                        tb.Dispose()
                    Else
                        ' Scales the whole flipped image into the zoomed, centred rectangle.
                        g.DrawImage(TempImage, newRect, 0, 0, TempImage.Width, TempImage.Height, GraphicsUnit.Pixel, ia)
                    End If
                    ia.Dispose()
                Else
                    If Me.ImageLayout = ImageLayout.Tile Then
                        Dim ia As New ImageAttributes
                        ia.SetWrapMode(WrapMode.Tile)
                        Dim tb As TextureBrush = New TextureBrush(TempImage, New Rectangle(0, 0, MyImage.Width, MyImage.Height), ia)
                        g.FillPath(tb, gp)
                        tb.Dispose()
                        ia.Dispose()
                    Else
                        ' Empty ImageAttributes leave colours unchanged, so this path matches the
                        ' alpha path at full opacity.
                        Using iaNone As New ImageAttributes
                            g.DrawImage(TempImage, newRect, 0, 0, TempImage.Width, TempImage.Height, GraphicsUnit.Pixel, iaNone)
                        End Using
                    End If
                End If
                TempImage.Dispose()
            Else
                ' This branch renders the image greyed through ControlPaint.DrawImageDisabled.
                g.Transform = GetRotateMatrix(rect)
                If Me.ImageLayout = ImageLayout.Tile Then
                    ' The tiles are first rendered into an offscreen bitmap of rect's size, and
                    ' that bitmap is then greyed at 0,0. A rect size that rounds to zero makes the
                    ' Bitmap constructor throw.
                    Dim bmp As Bitmap = New Bitmap(CInt(rect.Width), CInt(rect.Height))
                    Using dg As Graphics = Graphics.FromImage(bmp)
                        Dim ia As New ImageAttributes
                        ia.SetWrapMode(WrapMode.Tile)
                        Dim tb As TextureBrush = New TextureBrush(MyImage, New Rectangle(0, 0, MyImage.Width, MyImage.Height), ia)
                        dg.FillPath(tb, gp)
                        tb.Dispose()
                        ia.Dispose()
                    End Using
                    Using greyImage As New Bitmap(bmp, rect.Width, rect.Height)
                        ControlPaint.DrawImageDisabled(g, greyImage, 0, 0, Color.Transparent)
                    End Using
                    bmp.Dispose()
                Else
                    ' Greyed non-tile drawing uses the layout size and offset from GetImageNewSize
                    ' and GetImageNewPoint. Zoom does not shrink it.
                    Using greyImage As New Bitmap(MyImage, w, h)
                        ControlPaint.DrawImageDisabled(g, greyImage, x, y, Color.Transparent)
                    End Using
                End If
            End If
            ' Puts back the identity so later drawing on g is not rotated. ResetTransform then
            ' repeats that reset when a rotation was applied.
            g.Transform = New Matrix
            If bTransform Then
                g.ResetTransform()
            End If
            MyImage.Dispose()
        End If


    End Sub

#End Region
    ''' <summary>
    ''' Defaults to True, which makes the path-less DrawFillImage overload refuse to draw.
    ''' </summary>
    Private DrawByGpOnly_v As Boolean = True
    <DefaultValue(True)> _
    Public Property DrawByGpOnly() As Boolean
        Get
            Return DrawByGpOnly_v
        End Get
        Set(ByVal value As Boolean)
            If DrawByGpOnly_v = value Then
                Exit Property
            End If
            DrawByGpOnly_v = value
            OnFillImageChanged()
        End Set
    End Property

    ''' <summary>
    ''' While DrawByGpOnly is set, this only shows a message box and returns. Otherwise it forwards
    ''' with a Nothing path, so no clip is applied.
    ''' </summary>
    Public Sub DrawFillImage(ByVal sender As Object, ByVal g As Graphics, ByVal rect As RectangleF)
        If DrawByGpOnly Then
            MessageBox.Show("To use DrawFillImage() without gp, set DrawByGpOnly=False.")
            Exit Sub
        End If
        DrawFillImage(sender, g, rect, Nothing)
    End Sub

    ''' <summary>
    ''' sender is late-bound and must expose Width, Height, Enabled and BackColor. When gp is given,
    ''' drawing is clipped to it, and the clip stays on g after return. Tile layouts fill the whole
    ''' rect and depend on that clip to take the path's shape.
    ''' </summary>
    Public Sub DrawFillImage(ByVal sender As Object, ByVal g As Graphics, ByVal rect As RectangleF, ByVal gp As GraphicsPath)
        Dim bTransform As Boolean = (Rotation.Angle <> 0)
        Dim MyImage As Bitmap = Nothing
        If FillImage_v IsNot Nothing Then
            MyImage = CType(FillImage_v.Clone(), Bitmap)
        End If
        If MyImage IsNot Nothing Then
            Select Case Me.ImageFlip
                Case eImageFlip.Horizontal
                    MyImage.RotateFlip(GetFlipTyp())
                Case eImageFlip.Vertical
                    MyImage.RotateFlip(GetFlipTyp())
                Case eImageFlip.FlipVertical
                    MyImage.RotateFlip(GetFlipTyp())
                Case Else
                    MyImage.Dispose()
                    MyImage = CType(FillImage_v.Clone(), Bitmap)
            End Select
            Dim newPoint As Point = ImageNewPoint(sender, rect)
            Dim newSize As Size = ImageNewSize(sender, rect)
            Dim x As Integer = newPoint.X
            Dim y As Integer = newPoint.Y
            Dim w As Integer = newSize.Width
            Dim h As Integer = newSize.Height
            If gp IsNot Nothing Then
                ' The clip is built from the path, and the Region is disposed right after being
                ' assigned to g.Clip.
                Using clipRegion As New Region(gp)
                    g.Clip = clipRegion
                End Using
            End If
            Dim zoomImageSize As Size = New Size(CInt(Fix(newSize.Width * Zoom / 100.0)), CInt(Fix(newSize.Height * Zoom / 100.0)))
            ' Centres on sender's size with integer division. A sender 301 wide and a zoomed width
            ' of 151 give left = 150 - 75 = 75.
            Dim zoomRectNewRect As Rectangle = New Rectangle(sender.Width \ 2 - zoomImageSize.Width \ 2, sender.Height \ 2 - zoomImageSize.Height \ 2, zoomImageSize.Width, zoomImageSize.Height)
            Dim zoomX As Integer = zoomRectNewRect.Left
            Dim zoomY As Integer = zoomRectNewRect.Top

            ' Enabled chooses between colour drawing and greyed drawing.
            If sender.Enabled = True Then
                Using rotateMatrix As Matrix = MyRotateMatrix(sender)
                    ' Graphics.Transform copies the matrix on assignment, so disposing it at End
                    ' Using does not undo the rotation.
                    g.Transform = rotateMatrix
                End Using
                Dim newRect As New Rectangle(zoomRectNewRect.Left, zoomRectNewRect.Top, zoomRectNewRect.Width, zoomRectNewRect.Height)
                Dim TempImage As New Bitmap(MyImage)
                If Alpha.AlphaMode Then
                    Dim ia As ImageAttributes
                    ia = MyIA()
                    If Me.ImageLayout = ImageLayout.Tile Then
                        ia.SetWrapMode(WrapMode.Tile)
                        Dim tb As TextureBrush = New TextureBrush(TempImage, New Rectangle(0, 0, MyImage.Width, MyImage.Height), ia)
                        g.FillRectangle(tb, rect)
                        tb.Dispose()
                    Else
                        g.DrawImage(TempImage, newRect, 0, 0, TempImage.Width, TempImage.Height, GraphicsUnit.Pixel, ia)
                    End If
                    ia.Dispose()
                Else
                    If Me.ImageLayout = ImageLayout.Tile Then
                        Dim ia As New ImageAttributes
                        ia.SetWrapMode(WrapMode.Tile)
                        Dim tb As TextureBrush = New TextureBrush(TempImage, New Rectangle(0, 0, MyImage.Width, MyImage.Height), ia)
                        ' Fills rect rather than gp, so the path's shape comes only from the clip
                        ' set above.
                        g.FillRectangle(tb, rect)
                        tb.Dispose()
                        ia.Dispose()
                    Else
                        Using iaNone As New ImageAttributes
                            g.DrawImage(TempImage, newRect, 0, 0, TempImage.Width, TempImage.Height, GraphicsUnit.Pixel, iaNone)
                        End Using
                    End If
                End If
                TempImage.Dispose()
            Else
                Using rotateMatrix As Matrix = MyRotateMatrix(sender)
                    g.Transform = rotateMatrix
                End Using
                If Me.ImageLayout = ImageLayout.Tile Then
                    Dim bmp As Bitmap = New Bitmap(CInt(rect.Width), CInt(rect.Height))
                    Using dg As Graphics = Graphics.FromImage(bmp)
                        Dim ia As New ImageAttributes
                        ia.SetWrapMode(WrapMode.Tile)
                        Dim tb As TextureBrush = New TextureBrush(MyImage, New Rectangle(0, 0, MyImage.Width, MyImage.Height), ia)
                        dg.FillRectangle(tb, rect)
                        tb.Dispose()
                        ia.Dispose()
                    End Using
                    Using greyImage As New Bitmap(bmp, rect.Width, rect.Height)
                        ControlPaint.DrawImageDisabled(g, greyImage, 0, 0, Color.Transparent)
                    End Using
                    bmp.Dispose()
                Else
                    Using greyImage As New Bitmap(MyImage, w, h)
                        ' Greyed non-tile drawing uses sender.BackColor as the DrawImageDisabled
                        ' background, while the tile path uses Transparent.
                        ControlPaint.DrawImageDisabled(g, greyImage, x, y, sender.BackColor)
                    End Using
                End If
            End If
            Using identityMatrix As New Matrix
                ' Resets g to identity so later drawing is not rotated, mirroring the end of
                ' OnPaint.
                g.Transform = identityMatrix
            End Using
            If bTransform Then
                g.ResetTransform()
            End If
            MyImage.Dispose()
        End If


    End Sub
End Class
End Namespace
