' Keeps the wallpaper settings in shared state and applies the chosen picture either to the fill
' image of WallColors.BackPanel or to the main form's own background. The SetNew overloads record
' a file name and position, then SetImage applies them; SetDefault applies the default picture
' stretched instead. Each apply path first checks MainForm.WallpaperOn and that Master.MainForm
' exists. The Position setter keeps the layout field in step with the position. Preview, Sample
' and PreviewTo draw thumbnails into new bitmaps for selection dialogs without changing the live
' wallpaper.
Imports HisabSys.ZENVAREX.Images

Namespace HisabSys.SystemData
Public Class WallPaper
    ''' <summary>
    ''' Layout_v and Position_v both start as Stretch and change together only through the Position
    ''' setter, so SetImage can use Layout_v directly.
    ''' </summary>
    Private Shared Layout_v As ImageLayout = Windows.Forms.ImageLayout.Stretch
    Private Shared Position_v As eWallpaperPosition = eWallpaperPosition.Stretch
    Private Shared ByBackPanel_v As Boolean = True
    Private Shared PicFileNmDefa_v As String = ""
    Private Shared PicFileName_v As String = ""
    Public Shared ReadOnly Property FolderWallPapers As String
        Get
            Return "WallPapers"
        End Get
    End Property
    ''' <summary>
    ''' Joins Master.MyServer and the folder name, each passed through oLIB.AddBs first; the result
    ''' is the file dialog's starting folder.
    ''' </summary>
    Public Shared ReadOnly Property PathWallPapers As String
        Get
            Return oLIB.AddBs(Master.MyServer) & oLIB.AddBs(FolderWallPapers)
        End Get
    End Property
    Public Shared Property Position() As eWallpaperPosition
        Get
            Return Position_v
        End Get
        Set(ByVal value As eWallpaperPosition)
            ' Storing the position also recomputes the layout, e.g. Tile gives ImageLayout.Tile;
            ' setting only Position_v would leave SetImage applying the old layout.
            Position_v = value
            Layout_v = GetImageLayout(value)
        End Set
    End Property
    ''' <summary>
    ''' Center and Tile map to the matching ImageLayout values; Stretch and any other value fall
    ''' through to ImageLayout.Stretch.
    ''' </summary>
    Private Shared Function GetImageLayout(ByVal WPPosition As eWallpaperPosition) As ImageLayout
        Select Case WPPosition
            Case eWallpaperPosition.Center
                Return ImageLayout.Center
            Case eWallpaperPosition.Tile
                Return ImageLayout.Tile
            Case Else
                Return ImageLayout.Stretch
        End Select
    End Function
    Public Shared ReadOnly Property PositionList As String()
        Get
            ' A fresh array is built on every read, so a caller may change it without affecting
            ' later reads.
            Return New String() {"Stretch", "Center", "Tile"}
        End Get
    End Property
    <System.ComponentModel.DefaultValue(True)>
    Public Shared Property ByBackPanel() As Boolean
        Get
            Return ByBackPanel_v
        End Get
        Set(ByVal value As Boolean)
            ByBackPanel_v = value
        End Set
    End Property
    Public Shared ReadOnly Property PicFileNmDefa As String
        Get
            Return PicFileNmDefa_v
        End Get
    End Property
    ''' <summary>
    ''' The default name changes only when security equals Master.z_code; any other value leaves it
    ''' as it was and raises no error.
    ''' </summary>
    Public Shared Sub SetDefaPicFileNm(ByVal security As String, ByVal cPic As String)
        If Master.z_code = security Then
            PicFileNmDefa_v = cPic
        End If
    End Sub
    Public Shared ReadOnly Property PicFileName As String
        Get
            Return PicFileName_v
        End Get
    End Property
    ''' <summary>
    ''' A Nothing argument does nothing. Otherwise the file name is stored as given, not passed
    ''' through GetPicPATH as in the string overload, and Position is set through its property so
    ''' the layout is updated before the picture is applied.
    ''' </summary>
    Friend Shared Sub SetNew(ByVal picInfo As tWallPaper)
        If picInfo Is Nothing Then
        Else
            PicFileName_v = picInfo.PictureFileName
            Position = picInfo.WallPaperPosition
            SetNew()
        End If
    End Sub
    ''' <summary>
    ''' Stores the result of GetPicPATH for the name rather than the raw name, then applies it.
    ''' </summary>
    Friend Shared Sub SetNew(ByVal cPic As String)
        PicFileName_v = GetPicPATH(cPic)
        SetNew()
    End Sub
    ''' <summary>
    ''' Returns early when wallpapers are off or the main form is not yet set, so the stored
    ''' settings wait for a later call to be applied.
    ''' </summary>
    Friend Shared Sub SetNew()
        If Not MainForm.WallpaperOn Then Return
        If (Master.MainForm Is Nothing) Then Return
        SetImage()
    End Sub
    ''' <summary>
    ''' Mirrors SetImage but always loads the default picture and forces Stretch, whatever Position
    ''' holds.
    ''' </summary>
    Friend Shared Sub SetDefault()
        If Not MainForm.WallpaperOn Then Return
        If (Master.MainForm Is Nothing) Then Return
        If ByBackPanel Then
            ' The panel is created on demand through WallColors.SetBackPanel; if it is still
            ' Nothing afterwards, nothing is changed on this path.
            If (WallColors.BackPanel Is Nothing) Then WallColors.SetBackPanel(Master.z_code)
            If Not WallColors.BackPanel Is Nothing Then
                With WallColors.BackPanel
                    .Visible = True
                    With .Background.FillImage
                        .Image = GetBITMAP([Default], True)
                        .ImageLayout = ImageLayout.Stretch
                        If Not Company.Master.EmptyCo Then
                        End If
                    End With
                    .Refresh()
                End With
            End If
        Else
            ' Hiding the panel keeps it from covering the form background that is set next.
            If Not WallColors.BackPanel Is Nothing Then
                WallColors.BackPanel.Visible = False
            End If
            With Master.MainForm
                .BackgroundImage = GetBITMAP([Default], True)
                .BackgroundImageLayout = ImageLayout.Stretch
                If Not Company.Master.EmptyCo Then
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Applies the Image property with the layout derived from Position, to the back panel or to
    ''' the form depending on ByBackPanel.
    ''' </summary>
    Private Shared Sub SetImage()
        If Not MainForm.WallpaperOn Then Return
        If (Master.MainForm Is Nothing) Then Return
        If ByBackPanel Then
            If (WallColors.BackPanel Is Nothing) Then WallColors.SetBackPanel(Master.z_code)
            If Not WallColors.BackPanel Is Nothing Then
                With WallColors.BackPanel
                    .Visible = True
                    With .Background.FillImage
                        .Image = Image
                        .ImageLayout = Layout_v
                        If Not Company.Master.EmptyCo Then
                        End If
                    End With
                    .Refresh()
                End With
            End If
        Else
            If Not WallColors.BackPanel Is Nothing Then
                WallColors.BackPanel.Visible = False
            End If
            With Master.MainForm
                .BackgroundImage = Image
                .BackgroundImageLayout = Layout_v
                If Not Company.Master.EmptyCo Then
                End If
            End With
        End If
    End Sub
    Public Shared ReadOnly Property [Default]() As String
        Get
            Return PicFileNmDefa
        End Get
    End Property
    ''' <summary>
    ''' When Company.Master.EmptyCo is true the default picture name is used; otherwise the current
    ''' picture name is used, and Nothing is returned when that name is empty. Each read loads the
    ''' bitmap again through GetBITMAP.
    ''' </summary>
    Public Shared ReadOnly Property Image() As Bitmap
        Get
            If Company.Master.EmptyCo Then
                If PicFileNmDefa.Length > 0 Then
                    Return GetBITMAP(PicFileNmDefa, True)
                ElseIf MainForm.WallpaperOn Then
                    Return GetBITMAP([Default], True)
                Else
                    Return Nothing
                End If
            Else
                If PicFileName.Length > 0 Then
                    Return GetBITMAP(PicFileName, True)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public Shared ReadOnly Property ImageDefault() As Bitmap
        Get
            Return GetBITMAP([Default], True)
        End Get
    End Property
    ''' <summary>
    ''' Returns the dialog without showing it, so callers can still adjust it; the filter matches
    ''' BMP, JPG and GIF files.
    ''' </summary>
    Friend Shared Function WallPaperImageSelectionDialog() As OpenFileDialog
        Dim FD As New OpenFileDialog
        Dim cInitialDir = PathWallPapers
        With FD
            .InitialDirectory = cInitialDir
            .Title = "SET WALLPAPER"
            .Filter = "Image Files(*.BMP;*.JPG;*.GIF)|*.BMP;*.JPG;*.GIF"
        End With
        Return FD
    End Function
    ''' <summary>
    ''' Returns "" when the user cancels; otherwise it returns the chosen path, trimmed and passed
    ''' through oLIB.Files.JustFName.
    ''' </summary>
    Public Shared Function ImageFileOpenDialog(Optional ByVal frm As System.Windows.Forms.Form = Nothing) As String
        Dim FD = WallPaperImageSelectionDialog()
        Dim picF As String = ""
        If FD.ShowDialog(frm) = Windows.Forms.DialogResult.OK Then
            picF = FD.FileName
            If Not IsEmpty(picF) Then picF = oLIB.Files.JustFName(picF.ToString.Trim)
        End If
        Return picF
    End Function
    ''' <summary>
    ''' Builds a new bitmap the size of the picture box: the back panel colors first when that panel
    ''' is in use, then the image laid out by the current Position. Returns Nothing when pBox is
    ''' Nothing.
    ''' </summary>
    Friend Shared ReadOnly Property Preview(ByVal img As Image, ByVal pBox As PictureBox) As Bitmap
        Get
            Dim ImgPreview As Bitmap = Nothing
            If pBox Is Nothing Then Return ImgPreview
            ImgPreview = New Bitmap(pBox.Width, pBox.Height)
            Using gr As Graphics = Graphics.FromImage(ImgPreview)
                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                Dim _Bmp As Image = Nothing
                '/*****   Underneath Wallpaper BackPanel Color picture   *****/
                If ByBackPanel AndAlso Not WallColors.BackPanel Is Nothing Then
                    _Bmp = FillColorToBMP(pBox.Size, WallColors.BackPanel.BackColor, WallColors.BackPanel.Background.FillColor)
                    gr.DrawImage(_Bmp, 0, 0)
                    _Bmp.Dispose()
                End If

                Dim img1 As Image = Nothing
                Dim siz = pBox.Size
                Select Case Position
                    Case eWallpaperPosition.Center
                        ' Only the height shrinks by 10 pixels before resizing; the width stays at
                        ' the box width.
                        Dim szPbox = siz
                        szPbox.Height = siz.Height - 10
                        If ByBackPanel Then
                            gr.FillRectangle(Brushes.Transparent, pBox.ClientRectangle)
                            img1 = ResizeImage(img, szPbox, True)
                            ' Centers the resized image. For a 201x150 box and a 120x140 result, w
                            ' = CInt(40.5) = 40, because CInt rounds halves to even, and h =
                            ' CInt(5) = 5.
                            Dim w = CInt((siz.Width - img1.Width) / 2), h = CInt((siz.Height - img1.Height) / 2)
                            gr.DrawImage(img1, w, h, img1.Width, img1.Height)
                            ' Disposed and cleared here so the shared draw after the Select skips
                            ' it.
                            img1.Dispose()
                            img1 = Nothing
                        Else
                            img1 = ResizeImage(img, szPbox, True)
                        End If
                    Case eWallpaperPosition.Tile
                        ' Tile and Stretch results are drawn at the origin below and then
                        ' disposed.
                        img1 = GetTileImage(img, siz)
                    Case Else
                        img1 = ResizeImage(img, siz, False)
                End Select
                If Not img1 Is Nothing Then
                    gr.DrawImage(img1, 0, 0)
                    img1.Dispose()
                End If
            End Using
            Return ImgPreview
        End Get
    End Property
    Friend Shared ReadOnly Property Preview(ByVal imgFile As String, ByVal pBox As PictureBox) As Bitmap
        Get
            ' An empty name returns Nothing. The loaded bitmap is disposed when the Using ends,
            ' which works because Preview draws it into a separate new bitmap.
            If IsEmpty(imgFile) Then Return Nothing
            Using img As Image = GetBITMAP(imgFile, True)
                Return Preview(img, pBox)
            End Using
        End Get
    End Property
    ''' <summary>
    ''' Unlike Preview, takes the position as an argument and uses pnlBackColo's colors when one is
    ''' given, falling back to WallColors.BackPanel otherwise. With no image it returns only the
    ''' background color fill.
    ''' </summary>
    Friend Shared ReadOnly Property Sample(ByVal img As Image, ByVal siz As Size, ByVal WPPosition As eWallpaperPosition, Optional ByVal pnlBackColo As HisabSys.Controls.Panel = Nothing) As Bitmap
        Get
            If img Is Nothing Then
                Dim _Bmp As Image
                If Not pnlBackColo Is Nothing Then
                    _Bmp = FillColorToBMP(siz, pnlBackColo.BackColor, pnlBackColo.Background.FillColor)
                Else
                    _Bmp = FillColorToBMP(siz, WallColors.BackPanel.BackColor, WallColors.BackPanel.Background.FillColor)
                End If
                Dim img1 As Image = New Bitmap(siz.Width, siz.Height)
                Using gr As Graphics = Graphics.FromImage(img1)
                    gr.DrawImage(_Bmp, 0, 0)
                End Using
                _Bmp.Dispose()
                Return img1
            End If
            Select Case WPPosition
                Case eWallpaperPosition.Stretch
                    Return ResizeImage(img, siz, False)
                Case eWallpaperPosition.Center
                    Dim szPbox As Size
                    ' Both dimensions shrink by 10 pixels here, leaving a margin around the
                    ' centered picture.
                    szPbox.Width = siz.Width - 10
                    szPbox.Height = siz.Height - 10
                    If ByBackPanel Then
                        Dim _Bmp As Image
                        If Not pnlBackColo Is Nothing Then
                            _Bmp = FillColorToBMP(siz, pnlBackColo.BackColor, pnlBackColo.Background.FillColor)
                        Else
                            _Bmp = FillColorToBMP(siz, WallColors.BackPanel.BackColor, WallColors.BackPanel.Background.FillColor)
                        End If
                        ' img is rebound to the result of ResizeImage, so the later img.Dispose
                        ' applies to that result; the caller's own variable is untouched because
                        ' img is passed ByVal.
                        img = ResizeImage(img, szPbox, True)
                        Dim Img1 As Image = New Bitmap(siz.Width, siz.Height)
                        Using gr As Graphics = Graphics.FromImage(Img1)
                            gr.DrawImage(_Bmp, 0, 0)
                            Dim w = CInt((siz.Width - img.Width) / 2), h = CInt((siz.Height - img.Height) / 2)
                            gr.DrawImage(img, w, h, img.Width, img.Height)
                        End Using
                        _Bmp.Dispose()
                        img.Dispose()
                        Return Img1
                    Else
                        ' Without the back panel, the shrunk image is returned as is, not centered
                        ' on a background.
                        Return ResizeImage(img, szPbox, True)
                    End If
                Case eWallpaperPosition.Tile
                    Return GetTileImage(img, siz)
                Case Else
                    Return ResizeImage(img, siz, False)
            End Select
        End Get
    End Property
    Public Shared Sub PreviewTo(ByVal picFile As String, ByVal pBox As PictureBox, ByVal WPPosition As eWallpaperPosition, Optional ByVal pnlBackColo As HisabSys.Controls.Panel = Nothing)
        If pBox Is Nothing Then Return
        ' Loads with GetImage rather than GetBITMAP; the loaded image is disposed when the Using
        ' ends, after Sample has produced the box's image.
        Using img As Image = GetImage(picFile, True)
            pBox.Image = Sample(img, pBox.Size, WPPosition, pnlBackColo)
        End Using
    End Sub

End Class
End Namespace
