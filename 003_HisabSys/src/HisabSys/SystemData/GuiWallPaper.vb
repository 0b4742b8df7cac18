Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace HisabSys
''' <summary>
''' A small screen that shows a wallpaper picture in the position it would take on the main form.
''' With MonitorShown the picture sits inside a dark monitor frame.
''' </summary>
<DefaultEvent("Click")>
Public Class GuiWallPaper
    Inherits UserControl

    Private ReadOnly picScreen As New PictureBox
    Private PicFileName_v As String = ""
    Private Position_v As eWallpaperPosition = eWallpaperPosition.Stretch
    Private MonitorShown_v As Boolean = True

    Public Sub New()
        picScreen.Dock = DockStyle.Fill
        picScreen.SizeMode = PictureBoxSizeMode.Normal
        picScreen.BackColor = Color.Black
        AddHandler picScreen.Click, Sub(s, e) OnClick(e)
        AddHandler picScreen.MouseEnter, Sub(s, e) OnMouseEnter(e)
        AddHandler picScreen.MouseLeave, Sub(s, e) OnMouseLeave(e)
        Controls.Add(picScreen)
        SetFrame()
    End Sub

    <DefaultValue(True)>
    Public Property MonitorShown() As Boolean
        Get
            Return MonitorShown_v
        End Get
        Set(ByVal value As Boolean)
            MonitorShown_v = value
            SetFrame()
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property PicFileName() As String
        Get
            Return PicFileName_v
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Position() As eWallpaperPosition
        Get
            Return Position_v
        End Get
    End Property

    Private Sub SetFrame()
        If MonitorShown_v Then
            Padding = New Padding(6, 6, 6, 14)
            MyBase.BackColor = Color.DimGray
        Else
            Padding = New Padding(0)
        End If
        Invalidate()
    End Sub

    ''' <summary>
    ''' Shows the picture file (a bare name is looked for in the wallpapers folder) in the position
    ''' given. An empty name clears the screen.
    ''' </summary>
    Public Sub SetImage(ByVal picFile As String, ByVal position As eWallpaperPosition)
        PicFileName_v = If(picFile, "").Trim
        Position_v = position
        If PicFileName_v.Length = 0 Then
            picScreen.Image = Nothing
        Else
            SystemData.WallPaper.PreviewTo(PicFileName_v, picScreen, position)
        End If
    End Sub

    ''' <summary>
    ''' Clears the picture; with showDefault the default wallpaper is shown instead.
    ''' </summary>
    Public Sub RemoveImage(ByVal showDefault As Boolean)
        If showDefault Then
            SetImage(SystemData.WallPaper.Default, eWallpaperPosition.Stretch)
        Else
            PicFileName_v = ""
            picScreen.Image = Nothing
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If PicFileName_v.Length > 0 AndAlso picScreen.Width > 0 AndAlso picScreen.Height > 0 Then SetImage(PicFileName_v, Position_v)
    End Sub
End Class
End Namespace
