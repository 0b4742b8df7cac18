' Paints a tab control entirely in managed code, with tabs in any of the four alignments, hot
' tracking, per-tab images and rotated text. OnPaint calls DrawControl, which caches a snapshot of
' the parent's pixels behind the control, outlines the page area, then calls DrawTab for each tab
' page; DrawTab uses DrawHotTrack for the coloured edge strip and GetTabImageRect to place the
' icon. Hover state comes from ActiveIndex, which sends a hit-test message through the control's
' own WndProc by reflection using a structure marshalled with ToIntPtr. Resizing drops the cached
' background so the next paint rebuilds it. HideTabs widens DisplayRectangle to the whole control.
Option Infer On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Reflection

Namespace HisabSys.Controls
''' <summary>
''' Designer attributes make the control appear in the Windows Forms toolbox with the standard
''' TabControl bitmap.
''' </summary>
<ToolboxBitmap(GetType(TabControl))> _
<ToolboxItem(True)> _
<ToolboxItemFilter("System.Windows.Forms")> _
<Description("The TabControl used by Contoso Ltd.")> _
Public Class TbControl
    Inherits TabControl

    ''' <summary>
    ''' Message id passed to SendMessage by ActiveIndex; the result is a tab index or -1.
    ''' </summary>
    Public Const TCM_HITTEST = &H130D
    ''' <summary>
    ''' Sequential layout lets Marshal.StructureToPtr copy the point and flags in declaration order
    ''' into the unmanaged buffer the hit-test message reads.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TCHITTESTINFO
        ''' <summary>
        ''' Flags start as TCHT_ONITEM, the combination of the icon and label bits.
        ''' </summary>
        Public Sub New(ByVal location As Point)
            pt = location
            flags = TCHITTESTFLAGS.TCHT_ONITEM
        End Sub

        Public pt As Point
        Public flags As TCHITTESTFLAGS
    End Structure

    <Flags()> _
    Public Enum TCHITTESTFLAGS
        TCHT_NOWHERE = &H1
        TCHT_ONITEMICON = &H2
        TCHT_ONITEMLABEL = &H4
        ''' <summary>
        ''' Icon bit Or label bit, so a hit on either part of a tab matches this value.
        ''' </summary>
        TCHT_ONITEM = (TCHT_ONITEMICON Or TCHT_ONITEMLABEL)
    End Enum


    ''' <summary>
    ''' Delivers the message without any Win32 call: it finds the managed Control that owns the
    ''' handle, builds a Message and invokes that control's non-public WndProc by reflection.
    ''' WndProc takes the Message ByRef, so Invoke writes the updated value back into param(0), and
    ''' the Result read from it is the answer. A handle with no managed control yields IntPtr.Zero.
    ''' </summary>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        Dim wnd As Control = System.Windows.Forms.Control.FromHandle(hWnd)
        If wnd Is Nothing Then
            Return IntPtr.Zero
        End If

        Dim mesReal As New System.Windows.Forms.Message()
        mesReal.HWnd = hWnd
        mesReal.LParam = lParam
        mesReal.WParam = wParam
        mesReal.Msg = msg

        Dim t As Type = wnd.GetType()
        ' IgnoreCase and FlattenHierarchy allow the lookup to match the WndProc declared on a base
        ' class of the control's runtime type.
        Dim flags As BindingFlags = BindingFlags.NonPublic Or
                                    BindingFlags.IgnoreCase Or
                                    BindingFlags.Instance Or
                                    BindingFlags.FlattenHierarchy Or
                                    BindingFlags.InvokeMethod

        Dim mi As MethodInfo = t.GetMethod("WndProc", flags)
        Dim param As Object() = {mesReal}
        mi.Invoke(wnd, param)

        Dim mRes As Message = CType(param(0), Message)

        Return mRes.Result
    End Function

    ''' <summary>
    ''' Copies a structure into freshly allocated CoTaskMem and returns the pointer. The caller owns
    ''' the memory and must release it with Marshal.FreeCoTaskMem, as ActiveIndex does in its
    ''' Finally block.
    ''' </summary>
    Public Shared Function ToIntPtr(ByVal [structure] As Object) As IntPtr
        Dim ptr As IntPtr = IntPtr.Zero
        ptr = Marshal.AllocCoTaskMem(Marshal.SizeOf([structure]))
        ' False for fDeleteOld, because the block was just allocated and holds nothing to free.
        Marshal.StructureToPtr([structure], ptr, False)
        Return ptr
    End Function

    ''' <summary>
    ''' UserPaint hands all drawing to OnPaint. AllPaintingInWmPaint and DoubleBuffer keep the
    ''' background erase and the tab drawing in one buffered pass, and ResizeRedraw repaints on
    ''' every size change.
    ''' </summary>
    Public Sub New()
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.UpdateStyles()
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Releases the cached background bitmap and the context menu only when called from Dispose,
    ''' then clears both references on every path.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _BackImage IsNot Nothing Then
                _BackImage.Dispose()
            End If

            If menu IsNot Nothing Then
                menu.Dispose()
            End If
        End If

        _BackImage = Nothing
        menu = Nothing

        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Render Tabs"

#Region "Active Tab - HotTab"
    ''' <summary>
    ''' Last tab index that was repainted as hot for Left/Right alignments; -1 means no tab is hot.
    ''' The mouse handlers compare against it so they invalidate only when the hovered tab changes.
    ''' </summary>
    Private oldMusIndx As Integer = -1
    <Browsable(False)> _
    Public ReadOnly Property ActiveIndex() As Integer
        Get
            ' Hit-tests the current pointer position in client coordinates. Because the handle is
            ' this control's own, SendMessage always finds a managed control here.
            Dim myPosition As [TCHITTESTINFO] = New [TCHITTESTINFO](PointToClient(Control.MousePosition))
            Dim hitInfo As IntPtr = TbControl.ToIntPtr(myPosition)
            Dim returnValue As Integer
            Try
                returnValue = TbControl.SendMessage(Me.Handle, TbControl.TCM_HITTEST, IntPtr.Zero, hitInfo).ToInt32()
            Finally
                ' Frees the buffer even when the hit test throws.
                Marshal.FreeCoTaskMem(hitInfo)
            End Try
            ' -1 means the point is on no tab. A tab whose page is disabled is also reported as
            ' -1, so it never draws as hot.
            If returnValue <> -1 Then
                If TabPages(returnValue).Enabled Then
                    Return returnValue
                End If
            End If
            Return -1
        End Get
    End Property

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        ' Only vertical tab strips are repainted here; leaving the control clears the hot tab so
        ' DrawTab stops drawing its gradient.
        If HotTrack AndAlso (Me.Alignment = TabAlignment.Left OrElse Me.Alignment = TabAlignment.Right) Then
            Invalidate()
            oldMusIndx = -1
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Each ActiveIndex read repeats the hit test at the current pointer position.
        If HotTrack AndAlso ActiveIndex > -1 Then
            If Me.Alignment = TabAlignment.Left OrElse Me.Alignment = TabAlignment.Right Then
                Dim rectangle As Rectangle = Me.GetTabRect(CInt(ActiveIndex))
                ' Repaints only on a change of hot tab, and only once the pointer is inside that
                ' tab's rectangle.
                If oldMusIndx <> ActiveIndex Then
                    If rectangle.Contains(e.Location) Then
                        Invalidate()
                        oldMusIndx = ActiveIndex
                    End If
                End If
            End If
        ElseIf HotTrack AndAlso oldMusIndx <> -1 AndAlso (Me.Alignment = TabAlignment.Left OrElse Me.Alignment = TabAlignment.Right) Then
            Invalidate()
            oldMusIndx = -1
        End If
    End Sub
#End Region

#Region "Paint Tab Control - Base"

    Dim mBackColor As System.Drawing.Color = SystemColors.Control
    ''' <summary>
    ''' Used by DrawControl to size the clip band for Top/Bottom tabs.
    ''' </summary>
    Const nMargin As Integer = 5
    ''' <summary>
    ''' Snapshot of the parent's pixels behind this control at its current size, built lazily by
    ''' DrawControl and discarded by OnResize.
    ''' </summary>
    Dim _BackImage As Bitmap
    Dim bUpDown As Boolean

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The snapshot matches the old size, so it is discarded and rebuilt on the next paint.
        If _BackImage IsNot Nothing Then
            _BackImage.Dispose()
            _BackImage = Nothing
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        DrawControl(e.Graphics)
    End Sub

    ''' <summary>
    ''' Draw order matters: background, then the cached parent snapshot, the page frame, the tabs,
    ''' and last the selected page's inner border, so later steps cover earlier ones at shared
    ''' edges.
    ''' </summary>
    Friend Sub DrawControl(ByVal g As Graphics)
        If Not Visible Then
            Return
        End If
        Dim ClientRectangle As Rectangle = Me.ClientRectangle
        Dim DisplayRectangle As Rectangle = Me.DisplayRectangle

        Dim br As Brush = New SolidBrush(mBackColor)
        g.FillRectangle(br, ClientRectangle)
        br.Dispose()

        ' The parent is captured only once per size, because PaintTransparentBackground repaints
        ' and captures the whole parent, which is costly.
        If _BackImage Is Nothing Then
            _BackImage = New Bitmap(Width, Height)
            Dim g2 As Graphics = Graphics.FromImage(_BackImage)
            g2.Clear(Color.Transparent)
            PaintTransparentBackground(g2, ClientRectangle)
            g2.Dispose()
        End If

        g.Clear(Color.Transparent)
        g.DrawImageUnscaled(_BackImage, 0, 0)

        Dim nBorder As Integer = SystemInformation.Border3DSize.Width
        Dim ppen As System.Drawing.Pen
        ppen = New System.Drawing.Pen(SystemColors.ControlDark)

        ' Grows the page rectangle by the 3D border width so the ControlDark frame sits just
        ' outside the page.
        DisplayRectangle.Inflate(nBorder, nBorder)
        g.DrawRectangle(ppen, DisplayRectangle)
        ppen.Dispose()

#Region "Draw Tab Buttons"

        Dim reg As Region = g.Clip
        ' xKill - nMargin equals DisplayRectangle.Width, so the clip band below spans exactly the
        ' framed page horizontally and the full client height vertically. Example: a frame at Left
        ' 2 and Width 196 gives a clip of x 2 to 198, and a tab reaching past 198 is cut off.
        Dim xKill As Integer = (DisplayRectangle.Width + nMargin)

        If bUpDown Then

        End If

        Dim rt As Rectangle = New Rectangle(DisplayRectangle.Left, ClientRectangle.Top, xKill - nMargin, ClientRectangle.Height)
        g.SetClip(rt)

        ' Horizontal tabs are drawn under that clip; vertical tabs are drawn after the original
        ' clip is restored, because they sit outside the page's horizontal span.
        If Me.Alignment = TabAlignment.Top OrElse Me.Alignment = TabAlignment.Bottom Then
            For nIndex As Integer = 0 To Me.TabCount - 1
                DrawTab(g, Me.TabPages(nIndex), nIndex)
            Next
        End If

        g.Clip = reg
        If Me.Alignment = TabAlignment.Left OrElse Me.Alignment = TabAlignment.Right Then
            For nIndex As Integer = 0 To Me.TabCount - 1
                DrawTab(g, Me.TabPages(nIndex), nIndex)
            Next
        End If
#End Region

#Region "Draw tab page border"

        ' Two rectangles in the selected page's BackColor fill the gap between the page and the
        ' dark frame. Example: a frame of (0,0,200,150) becomes (1,1,198,148) and then
        ' (1,1,197,147).
        If Me.SelectedTab IsNot Nothing Then
            Dim tp As TabPage = Me.SelectedTab
            Dim c As Color = tp.BackColor
            ppen = New Pen(c)
            DisplayRectangle.Offset(1, 1)
            DisplayRectangle.Width -= 2
            DisplayRectangle.Height -= 2
            g.DrawRectangle(ppen, DisplayRectangle)

            DisplayRectangle.Width -= 1
            DisplayRectangle.Height -= 1
            g.DrawRectangle(ppen, DisplayRectangle)
            ppen.Dispose()
        End If
#End Region

    End Sub
#End Region

#Region "Properties (Tab)"

    ''' <summary>
    ''' Start or end colour of the gradient laid over the tab under the pointer.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Color), "LightBlue")>
    Public Property HotTabBackColor As Color
        Get
            Return HotTabBackColor_v
        End Get
        Set(ByVal value As Color)
            If HotTabBackColor_v = value Then
                Return
            End If
            HotTabBackColor_v = value
        End Set
    End Property
    Dim HotTabBackColor_v As Color = Color.LightBlue


    ''' <summary>
    ''' Passed with each unselected tab's fill colour to HisabSys.TheColo.DimTheColor; selected tabs
    ''' ignore it.
    ''' </summary>
    <DefaultValue(30)> _
    Public Property TabColorDimmer As Integer
        Get
            Return TabColorDimmer_v
        End Get
        Set(ByVal value As Integer)
            If TabColorDimmer_v = value Then
                Return
            End If
            TabColorDimmer_v = value
            Me.Invalidate()
        End Set
    End Property
    Dim TabColorDimmer_v As Integer = 30

    ''' <summary>
    ''' Fill of the selected tab, also used for the lines that join it to its page.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Color), "White")> _
    Public Property TabSelectdBackColor As Color
        Get
            Return TabSelectdBackColor_v
        End Get
        Set(ByVal value As Color)
            If TabSelectdBackColor_v = value Then
                Return
            End If
            TabSelectdBackColor_v = value
            Me.Invalidate()
        End Set
    End Property
    Dim TabSelectdBackColor_v As Color = Color.White

    ''' <summary>
    ''' Color.Empty means the selected tab uses its page's ForeColor like the others.
    ''' </summary>
    <Description("ForeColor of the selected tab page.")> _
    <DefaultValue(GetType(System.Drawing.Color), "Empty")>
    Public Property TabSelectdForeColor As Color
        Get
            Return TabSelectdForeColor_v
        End Get
        Set(ByVal value As Color)
            If TabSelectdForeColor_v = value Then
                Return
            End If
            TabSelectdForeColor_v = value
            Me.Invalidate()
        End Set
    End Property
    Dim TabSelectdForeColor_v As Color = Color.Empty

    ''' <summary>
    ''' Color.Empty means each tab is filled from its own page's BackColor before dimming.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Color), "Empty")> _
    Public Property TabBackColor As Color
        Get
            Return TabBackColor_v
        End Get
        Set(ByVal value As Color)
            If TabBackColor_v = value Then
                Return
            End If
            TabBackColor_v = value
            Me.Invalidate()
        End Set
    End Property
    Dim TabBackColor_v As Color = Color.Empty


    <DefaultValue(True)> _
    Public Property TabSelectedBold As Boolean
        Get
            Return TabSelectedBold_v
        End Get
        Set(ByVal value As Boolean)
            If TabSelectedBold_v = value Then
                Return
            End If
            TabSelectedBold_v = value
            Me.Invalidate()
        End Set
    End Property
    Dim TabSelectedBold_v As Boolean = True


    ''' <summary>
    ''' Read by GetTabImageRect to place the 16x16 icon near, centred or far along the tab.
    ''' </summary>
    <DefaultValue(GetType(HorizontalAlignment), "Left")> _
    Public Property ImageAlign As HorizontalAlignment
        Get
            Return ImageAlign_v
        End Get
        Set(ByVal value As HorizontalAlignment)
            If ImageAlign_v = value Then
                Return
            End If
            ImageAlign_v = value
            Me.Invalidate()
        End Set
    End Property
    Dim ImageAlign_v As HorizontalAlignment = HorizontalAlignment.Left

    ''' <summary>
    ''' Mapped by DrawTab to StringFormat.Alignment: Left to Near, Right to Far, Center to Center.
    ''' </summary>
    <DefaultValue(GetType(HorizontalAlignment), "Center")> _
    Public Property TextAlign As HorizontalAlignment
        Get
            Return TextAlign_v
        End Get
        Set(ByVal value As HorizontalAlignment)
            If TextAlign_v = value Then
                Return
            End If
            TextAlign_v = value
            Me.Invalidate()
        End Set
    End Property
    Dim TextAlign_v As HorizontalAlignment = HorizontalAlignment.Center
#End Region

    ''' <summary>
    ''' Paints one tab in layers: the filled polygon, the hot gradient, the ControlDark outline, the
    ''' joining lines and edge strip, the icon and the text. The same GraphicsPath serves for the
    ''' fill, the outline and the strip in DrawHotTrack.
    ''' </summary>
    Friend Sub DrawTab(ByVal g As Graphics, ByVal tabPage As TabPage, ByVal nIndex As Integer)
        Dim tabBounds As Rectangle = Me.GetTabRect(nIndex)
        ' Float copy of the bounds, kept separate because the text step overwrites it with a
        ' rotated layout rectangle.
        Dim tabBounds2 As RectangleF = Me.GetTabRect(nIndex)
        Dim selected As Boolean = (SelectedIndex = nIndex)

        g.SmoothingMode = SmoothingMode.HighSpeed

        ' Seven points, the last repeating the first, outline the tab with 3 px bevelled corners
        ' on the side away from the page.
        Dim pts(6) As Point

        ' The following clever logic is used to automatically draw a tab in any of the four possible orientations
        Select Case Me.Alignment
            Case TabAlignment.Top
                ' Example: bounds (10,2,80,20) give (10,22), (10,5), (13,2), (87,2), (90,5),
                ' (90,22), (10,22): open at the bottom, where the page is.
                pts(0) = New Point(tabBounds.Left, tabBounds.Bottom)
                pts(1) = New Point(tabBounds.Left, tabBounds.Top + 3)
                pts(2) = New Point(tabBounds.Left + 3, tabBounds.Top)
                pts(3) = New Point(tabBounds.Right - 3, tabBounds.Top)
                pts(4) = New Point(tabBounds.Right, tabBounds.Top + 3)
                pts(5) = New Point(tabBounds.Right, tabBounds.Bottom)
                pts(6) = New Point(tabBounds.Left, tabBounds.Bottom)
                Exit Select
            Case TabAlignment.Bottom
                pts(0) = New Point(tabBounds.Left, tabBounds.Top)
                pts(1) = New Point(tabBounds.Right, tabBounds.Top)
                pts(2) = New Point(tabBounds.Right, tabBounds.Bottom - 3)
                pts(3) = New Point(tabBounds.Right - 3, tabBounds.Bottom)
                pts(4) = New Point(tabBounds.Left + 3, tabBounds.Bottom)
                pts(5) = New Point(tabBounds.Left, tabBounds.Bottom - 3)
                pts(6) = New Point(tabBounds.Left, tabBounds.Top)
                Exit Select
            Case TabAlignment.Left
                ' Vertical tabs are shifted one pixel down (Top+1 and Bottom+1), and their bevel
                ' runs 5 px across and 4 or 6 px along the tab.
                pts(0) = New Point(tabBounds.Right, tabBounds.Bottom + 1)
                pts(1) = New Point((tabBounds.Left + 3 + 2), tabBounds.Bottom + 1)
                pts(2) = New Point(tabBounds.Left, tabBounds.Bottom - 3 - 1)
                pts(3) = New Point(tabBounds.Left, tabBounds.Top + 3 + 3)
                pts(4) = New Point((tabBounds.Left + 3 + 2), tabBounds.Top + 1)
                pts(5) = New Point(tabBounds.Right, tabBounds.Top + 1)
                pts(6) = New Point(tabBounds.Right, tabBounds.Bottom + 1)
                Exit Select
            Case TabAlignment.Right
                pts(0) = New Point(tabBounds.Left, tabBounds.Bottom + 1)
                pts(1) = New Point((tabBounds.Right - 3 - 2), tabBounds.Bottom + 1)
                pts(2) = New Point(tabBounds.Right, tabBounds.Bottom - 3 - 1)
                pts(3) = New Point(tabBounds.Right, tabBounds.Top + 3 + 3)
                pts(4) = New Point((tabBounds.Right - 3 - 2), tabBounds.Top + 1)
                pts(5) = New Point(tabBounds.Left, tabBounds.Top + 1)
                pts(6) = New Point(tabBounds.Left, tabBounds.Bottom + 1)
                Exit Select
            Case Else
                Exit Select
        End Select


        Dim path As New GraphicsPath()
        path.AddPolygon(pts)
        path.CloseFigure()

        Dim fillColor As Color = tabPage.BackColor
        ' TabBackColor overrides every page's BackColor unless it is Color.Empty.
        If Not (TabBackColor = Color.Empty) Then
            fillColor = TabBackColor
        End If

        ' Unselected tabs are filled with a dimmed colour; the selected tab swaps in
        ' TabSelectdBackColor undimmed.
        Dim br As Brush = New SolidBrush(HisabSys.TheColo.DimTheColor(fillColor, TabColorDimmer))
        If selected Then
            br.Dispose()
            br = New SolidBrush(TabSelectdBackColor)
        End If

        g.FillPath(br, path)
        br.Dispose()

        Dim borderColor As Color

#Region "Draw Border"
        ' The hovered tab, whether selected or not, gets a gradient over its fill. For Bottom the
        ' colour order is reversed, so in both horizontal cases HotTabBackColor lies on the outer
        ' edge and white faces the page.
        If (HotTrack AndAlso ActiveIndex > -1 AndAlso ActiveIndex = nIndex) Then
            Dim mode As LinearGradientMode = LinearGradientMode.Horizontal

            If Me.Alignment = TabAlignment.Right Then
                mode = LinearGradientMode.BackwardDiagonal
            ElseIf Me.Alignment = TabAlignment.Top Then
                mode = LinearGradientMode.Vertical
            ElseIf Me.Alignment = TabAlignment.Bottom Then
                mode = LinearGradientMode.Vertical
            End If

            If Me.Alignment = TabAlignment.Bottom Then
                Using ltb As LinearGradientBrush = New LinearGradientBrush(tabBounds, Color.White, HotTabBackColor, mode)
                    g.FillPolygon(ltb, pts)
                End Using
            Else
                Using ltb As LinearGradientBrush = New LinearGradientBrush(tabBounds, HotTabBackColor, Color.White, mode)
                    g.FillPolygon(ltb, pts)
                End Using
            End If
        End If
        ' The outline is drawn after the fills so no gradient covers it.
        g.DrawPath(SystemPens.ControlDark, path)

#End Region


        Dim selectedEndColor As Color
        Dim notSelectedEndColor As Color


#Region "Draw Bright Border"
        ' Lines along the page-facing edge in the fill colour erase the outline there, so the
        ' selected tab merges into its page: two lines for Top, three for the other sides.
        If selected Then
            Dim lightColor As New Pen(TabSelectdBackColor)

            Select Case Me.Alignment
                Case TabAlignment.Top
                    g.DrawLine(lightColor, tabBounds.Left + 1, tabBounds.Bottom, tabBounds.Right - 1, tabBounds.Bottom)
                    g.DrawLine(lightColor, tabBounds.Left + 1, tabBounds.Bottom + 1, tabBounds.Right - 1, tabBounds.Bottom + 1)
                    borderColor = SystemColors.HotTrack
                    notSelectedEndColor = SystemColors.Window
                    Exit Select
                Case TabAlignment.Bottom
                    g.DrawLine(lightColor, tabBounds.Left + 1, tabBounds.Top, tabBounds.Right - 1, tabBounds.Top)
                    g.DrawLine(lightColor, tabBounds.Left + 1, tabBounds.Top - 1, tabBounds.Right - 1, tabBounds.Top - 1)
                    g.DrawLine(lightColor, tabBounds.Left + 1, tabBounds.Top - 2, tabBounds.Right - 1, tabBounds.Top - 2)
                    borderColor = SystemColors.ControlLight
                    notSelectedEndColor = SystemColors.HotTrack

                    Exit Select
                Case TabAlignment.Left
                    g.DrawLine(lightColor, tabBounds.Right, tabBounds.Top + 2, tabBounds.Right, tabBounds.Bottom)
                    g.DrawLine(lightColor, tabBounds.Right + 1, tabBounds.Top + 2, tabBounds.Right + 1, tabBounds.Bottom)
                    g.DrawLine(lightColor, tabBounds.Right + 2, tabBounds.Top + 2, tabBounds.Right + 2, tabBounds.Bottom)
                    borderColor = SystemColors.HotTrack
                    notSelectedEndColor = SystemColors.ControlLight
                    Exit Select
                Case TabAlignment.Right
                    g.DrawLine(lightColor, tabBounds.Left, tabBounds.Top + 2, tabBounds.Left, tabBounds.Bottom)
                    g.DrawLine(lightColor, tabBounds.Left - 1, tabBounds.Top + 2, tabBounds.Left - 1, tabBounds.Bottom)
                    g.DrawLine(lightColor, tabBounds.Left - 2, tabBounds.Top + 2, tabBounds.Left - 2, tabBounds.Bottom)
                    borderColor = SystemColors.ControlLight
                    notSelectedEndColor = SystemColors.HotTrack
                    Exit Select
            End Select
            lightColor.Dispose()

            ' Selected tabs always get an edge strip, with colours chosen by alignment.
            DrawHotTrack(g, path, borderColor, notSelectedEndColor)
        Else
            ' An unselected tab gets an orange strip only while it is hovered.
            If HotTrack AndAlso ActiveIndex > -1 AndAlso ActiveIndex = nIndex Then

                Select Case Me.Alignment
                    Case TabAlignment.Top, TabAlignment.Left
                        borderColor = Color.Orange
                        selectedEndColor = SystemColors.Window
                        Exit Select
                    Case TabAlignment.Bottom, TabAlignment.Right
                        borderColor = SystemColors.ControlLight
                        selectedEndColor = Color.Orange
                        Exit Select
                End Select
                DrawHotTrack(g, path, borderColor, selectedEndColor)
            End If
        End If
#End Region

#Region "Draw Image"
        If tabPage.ImageIndex >= 0 Then
            If ImageList IsNot Nothing Then
                Dim img As Image = ImageList.Images(tabPage.ImageIndex)
                If img IsNot Nothing Then

                    ' The icon is turned to read along the tab: 270 degrees for Left and 90 for
                    ' Right, matching the text rotation below.
                    If Me.Alignment = TabAlignment.Left Then
                        img.RotateFlip(RotateFlipType.Rotate270FlipNone)
                    End If

                    If Me.Alignment = TabAlignment.Right Then
                        img.RotateFlip(RotateFlipType.Rotate90FlipNone)
                    End If


                    g.DrawImage(img, Me.GetTabImageRect(nIndex))
                    img.Dispose()
                End If
            End If
        End If
#End Region

#Region "Draw Text"
        Dim sf As New StringFormat()

        '' Flip from Left to Right
        If (Me.Alignment = TabAlignment.Left) Or _
           (Me.Alignment = TabAlignment.Right) Then

            ' Text is rotated about the tab's centre: 90 degrees for Right tabs and 270 for Left
            ' tabs.
            Dim rotateAngle As Single = 90
            If (Me.Alignment = TabAlignment.Left) Then
                rotateAngle = 270
            End If

            Dim cp As New PointF((tabBounds2.Left + tabBounds2.Width \ 2), _
                                 (tabBounds2.Top + tabBounds2.Height \ 2))

            g.TranslateTransform(cp.X, cp.Y)
            g.RotateTransform(rotateAngle)
            ' The layout rectangle swaps width and height and is centred on the new origin.
            ' Example: bounds (2,10,20,80) give the centre (12,50) and the rectangle
            ' (-40,-10,80,20).
            Dim tr As Rectangle = New Rectangle(-tabBounds2.Height \ 2, _
                                                -tabBounds2.Width \ 2, _
                                                tabBounds2.Height, _
                                                tabBounds2.Width)
            tabBounds2 = tr
        End If

        '' LineAlignment 

        sf.LineAlignment = StringAlignment.Center

        Select Case TextAlign
            Case HorizontalAlignment.Left
                sf.Alignment = StringAlignment.Near
                Exit Select
            Case HorizontalAlignment.Right
                sf.Alignment = StringAlignment.Far
                Exit Select
            Case HorizontalAlignment.Center
                sf.Alignment = StringAlignment.Center
                Exit Select
        End Select

        Dim fnt As Font = Me.Font

        ' A bold copy of the font is made only for the selected tab; the matching condition at the
        ' end disposes only that copy, never Me.Font.
        If (TabSelectedBold AndAlso selected) Then
            fnt = New Font(fnt.FontFamily, fnt.Size, FontStyle.Bold)
        End If

        br = New SolidBrush(tabPage.ForeColor)
        If Not TabSelectdForeColor = Color.Empty AndAlso selected Then
            br.Dispose()
            br = New SolidBrush(TabSelectdForeColor)
        End If
        g.DrawString(tabPage.Text, fnt, br, tabBounds2, sf)
        ' Clears the rotation so the next tab drawn with this Graphics starts unrotated.
        g.ResetTransform()

        br.Dispose()
        sf.Dispose()
        path.Dispose()
        If TabSelectedBold AndAlso selected Then
            fnt.Dispose()
        End If
#End Region


    End Sub

    ''' <summary>
    ''' Fills a 4 px gradient strip on the tab's outer edge: the top for Top, bottom for Bottom,
    ''' left for Left and right for Right. Intersecting the strip with the tab path keeps it inside
    ''' the bevelled corners. Example: Top path bounds (10,2,80,20) give the strip (10,2,80,4),
    ''' graded vertically from colo1 to colo2.
    ''' </summary>
    Private Sub DrawHotTrack(ByVal g As Graphics, ByVal tabpath As GraphicsPath, ByVal colo1 As Color, ByVal colo2 As Color)
        Dim r As RectangleF = tabpath.GetBounds()
        Dim trackRect As Rectangle = Rectangle.Empty
        Dim lgm As LinearGradientMode

        Select Case Me.Alignment
            Case TabAlignment.Top
                trackRect = New Rectangle(CInt(Fix(r.X)), CInt(Fix(r.Y)), CInt(Fix(r.Width)), 4)
                lgm = LinearGradientMode.Vertical
                Exit Select
            Case TabAlignment.Bottom
                trackRect = New Rectangle(CInt(Fix(r.X)), CInt(Fix(r.Bottom)) - 4, CInt(Fix(r.Width)), 4)
                lgm = LinearGradientMode.Vertical
                Exit Select
            Case TabAlignment.Left
                trackRect = New Rectangle(CInt(Fix(r.X)), CInt(Fix(r.Y)), 4, CInt(Fix(r.Height)))
                lgm = LinearGradientMode.Horizontal
                Exit Select
            Case TabAlignment.Right
                trackRect = New Rectangle(CInt(Fix(r.Right)) - 4, CInt(Fix(r.Y)), 4, CInt(Fix(r.Height)))
                lgm = LinearGradientMode.Horizontal
                Exit Select
        End Select
        Using rgn = New Region(trackRect)
            rgn.Intersect(tabpath)
            Using br = New LinearGradientBrush(trackRect, colo1, colo2, lgm)
                g.FillRegion(br, rgn)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Places a 16x16 icon inside a tab. The tab rectangle is first narrowed across the strip, the
    ''' icon is centred on that axis, and it is placed along the tab by ImageAlign. Near and far
    ''' placements step inward until the leading corner lies inside the unshrunk tab rectangle held
    ''' in rectPath, then move another 4 px.
    ''' </summary>
    Private Function GetTabImageRect(ByVal index As Integer) As Rectangle
        Dim ImageRect As New Rectangle()

        Const imageWidth As Integer = 16
        Const imageHeight As Integer = 16

        '' This is less than fortunate, but to get rid of some of
        '' that pixel confetti on the tab corners, I'm going to have to
        '' punch in a few "special cases" here

        Dim rect As System.Drawing.RectangleF = Me.GetTabRect(index)
        Dim rectPath As New GraphicsPath()
        rectPath.AddRectangle(rect)

        ' Special case #1 - Remove that stupid artifacting

        Select Case Me.Alignment
            Case TabAlignment.Top
                ' Example: bounds (10,2,80,20) become (10,6,80,14), and the centred Y is 6 +
                ' Floor((14 - 16) / 2) = 5.
                rect.Y = rect.Y + 4
                rect.Height = rect.Height - 6
                Exit Select
            Case TabAlignment.Bottom
                rect.Y = rect.Y + 2
                rect.Height = rect.Height - 6
                Exit Select
            Case TabAlignment.Left
                rect.X = rect.X + 4
                rect.Width = rect.Width - 6
                Exit Select
            Case TabAlignment.Right
                rect.X = rect.X + 2
                rect.Width = rect.Width - 6
                Exit Select
        End Select

        ' TabAlignment values 0 and 1 are Top and Bottom, so this branch handles horizontal tabs
        ' and the Else branch vertical ones.
        If (CInt(Me.Alignment) < 2) Then
            Select Case Me.ImageAlign
                Case HorizontalAlignment.Left
                    ImageRect = New Rectangle(CInt(Fix(rect.X)), _
                                              CInt(Fix(rect.Y)) + CInt(Math.Floor(((CInt(Fix(rect.Height)) - imageHeight) / 2))), imageWidth, imageHeight)


                    While (Not rectPath.IsVisible(ImageRect.X, ImageRect.Y))
                        ImageRect.X = ImageRect.X + 1
                    End While

                    ImageRect.X = ImageRect.X + 4
                    Exit Select
                Case HorizontalAlignment.Center
                    ' Centre X is rect.X + (Right - X - Height + 2) \ 2. Example: rect
                    ' (10,6,80,14) gives 10 + (90 - 10 - 14 + 2) \ 2 = 44.
                    ImageRect = New Rectangle(CInt(Fix(rect.X)) + CInt(Math.Floor(CDbl((CInt(Fix(rect.Right)) - CInt(Fix(rect.X)) - CInt(Fix(rect.Height)) + 2) \ 2))), _
                                              CInt(Fix(rect.Y)) + CInt(Math.Floor(((CInt(Fix(rect.Height)) - imageHeight) / 2))), imageWidth, imageHeight)
                    Exit Select
                Case HorizontalAlignment.Right
                    ImageRect = New Rectangle(CInt(Fix(rect.Right)), _
                                              CInt(Fix(rect.Y)) + CInt(Math.Floor(((CInt(Fix(rect.Height)) - imageHeight) / 2))), imageWidth, imageHeight)


                    ' Starts at the right edge and moves left until the icon's right edge is
                    ' inside the tab path.
                    While (Not rectPath.IsVisible(ImageRect.Right, ImageRect.Y))
                        ImageRect.X = ImageRect.X - 1
                    End While


                    ImageRect.X = ImageRect.X - 4
                    Exit Select
            End Select

        Else
            Select Case Me.ImageAlign
                Case HorizontalAlignment.Left
                    ImageRect = New Rectangle(CInt(Fix(rect.X)) + CInt(Math.Floor(((CInt(Fix(rect.Width)) - imageWidth) / 2))), _
                                              CInt(Fix(rect.Y)), imageWidth, imageHeight)

                    While (Not rectPath.IsVisible(ImageRect.X, ImageRect.Y))
                        ImageRect.Y = ImageRect.Y + 1
                    End While


                    ImageRect.Y = ImageRect.Y + 4
                    Exit Select
                Case HorizontalAlignment.Center
                    ' Mirrors the horizontal centre case, with the roles of X and Y and of width
                    ' and height swapped.
                    ImageRect = New Rectangle(CInt(Fix(rect.X)) + CInt(Math.Floor(((CInt(Fix(rect.Width)) - imageWidth) / 2))), _
                                              CInt(Fix(rect.Y)) + CInt(Math.Floor(CDbl((CInt(Fix(rect.Bottom)) - CInt(Fix(rect.Y)) - CInt(Fix(rect.Width)) + 2) \ 2))), imageWidth, imageHeight)

                    Exit Select
                Case HorizontalAlignment.Right
                    ImageRect = New Rectangle(CInt(Fix(rect.X)) + CInt(Math.Floor(((CInt(Fix(rect.Width)) - imageWidth) / 2))), _
                                              CInt(Fix(rect.Bottom)), imageWidth, imageHeight)

                    While (Not rectPath.IsVisible(ImageRect.X, ImageRect.Bottom))
                        ImageRect.Y = ImageRect.Y - 1
                    End While


                    ImageRect.Y = ImageRect.Y - 4
                    Exit Select
            End Select
        End If

        rectPath.Dispose()

        Return ImageRect
    End Function

    ''' <summary>
    ''' Renders the parent's pixels behind this control into graphics. The clip moves into parent
    ''' coordinates and the transform shifts by -Location, so parent point (Left, Top) maps to (0,0)
    ''' here. The parent's background and paint handlers are invoked, then a full capture of the
    ''' parent is drawn over them. Without a parent, nothing is drawn.
    ''' </summary>
    Protected Sub PaintTransparentBackground(ByVal graphics As Graphics, ByVal clipRect As Rectangle)
        If (Me.Parent Is Nothing) Then
            Return
        End If

        clipRect.Offset(Me.Location)
        Dim state As GraphicsState = graphics.Save()
        graphics.TranslateTransform(-Me.Location.X, -Me.Location.Y)
        graphics.SmoothingMode = SmoothingMode.HighSpeed
        Dim e As New PaintEventArgs(graphics, clipRect)

        Try
            Dim pe As PaintEventArgs = e
            Me.InvokePaintBackground(Me.Parent, pe)
            Me.InvokePaint(Me.Parent, pe)

            '' --- Capture the bits of the Page below me

            Dim bBack As Bitmap = New Bitmap(Me.Parent.Width, Me.Parent.Height)

            HisabSys.ZENVAREX.Win32.CaptureWindow(Me.Parent, bBack)

            Dim g As Graphics = graphics
            g.SmoothingMode = SmoothingMode.HighQuality
            g.DrawImageUnscaled(bBack, clipRect.Location.X - Me.Left, clipRect.Location.Y - Me.Top)
            bBack.Dispose()
            g = Nothing

        Finally
            graphics.Restore(state)
            clipRect.Offset(-Me.Location.X, -Me.Location.Y)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Only its colour table is used, as the glyph background in DrawGlyph.
    ''' </summary>
    Dim renderer As New ToolStripProfessionalRenderer

    Private glyphRect As Rectangle = Rectangle.Empty

    Dim menu As New ContextMenuStrip

    ''' <summary>
    ''' Draws a 20x20 drop-down glyph into a bitmap: a highlight-coloured square with a border, a 2
    ''' px bar and a triangle below it. The bitmap is then flipped or rotated to suit the alignment
    ''' and drawn in a corner: top-right for Top, bottom-right for Bottom and Right, bottom-left for
    ''' Left.
    ''' </summary>
    Public Sub DrawGlyph(ByVal g As Graphics)

        glyphRect = New Rectangle(0, 0, 20, 20)

        Dim colorBack As Color = renderer.ColorTable.ButtonSelectedHighlight

        Dim bounds2 As Rectangle = glyphRect
        bounds2.Width -= 1
        bounds2.Height -= 1

        ''Draw Image
        Dim img = New Bitmap(20, 20)
        Dim g2 As Graphics = Graphics.FromImage(img)
        g2.Clear(Color.Transparent)
        Using fillBr As New SolidBrush(colorBack)
            g2.FillRectangle(fillBr, glyphRect)
        End Using
        g2.DrawRectangle(System.Drawing.SystemPens.Highlight, bounds2)

        Dim smv As SmoothingMode
        Using p As Pen = New Pen(Color.Black)
            p.Width = 2.0F
            ' With Width 20, CInt(20 / 3) is 7, so the bar runs from x 5 to 13 at y 9 and the
            ' triangle spans (5,12), (13,12) and (9,16).
            g2.DrawLine(p, New Point(CInt(glyphRect.Left + glyphRect.Width / 3) - 2, CInt(glyphRect.Height / 2) - 1), New Point(glyphRect.Right - CInt(glyphRect.Width / 3), CInt(glyphRect.Height / 2) - 1))
        End Using

        g2.FillPolygon(System.Drawing.Brushes.Black, New Point() {New Point(glyphRect.Left + CInt(glyphRect.Width / 3) - 2, CInt(glyphRect.Height / 2) + 2), _
            New Point(glyphRect.Right - CInt(glyphRect.Width / 3), CInt(glyphRect.Height / 2) + 2), _
            New Point(glyphRect.Left + CInt(glyphRect.Width / 2) - 1, glyphRect.Bottom - 4)})
        g2.Dispose()

        Select Case Me.Alignment
            Case TabAlignment.Top
                g.DrawImageUnscaled(img, Me.Width - 20, 0)
                Exit Select

            Case TabAlignment.Bottom
                ' A 180-degree turn plus an X flip is a vertical flip, so the glyph is drawn
                ' mirrored top to bottom at the bottom edge, 2 px in from the right.
                img.RotateFlip(RotateFlipType.Rotate180FlipX)
                g.DrawImageUnscaled(img, Me.Width - 20 - 2, Me.Height - 20)
                Exit Select
            Case TabAlignment.Left
                img.RotateFlip(RotateFlipType.Rotate90FlipX)
                g.DrawImageUnscaled(img, 0, Me.Height - 20)
                Exit Select
            Case TabAlignment.Right
                img.RotateFlip(RotateFlipType.Rotate90FlipNone)
                g.DrawImageUnscaled(img, Me.Width - 20, Me.Height - 20)
                Exit Select
        End Select

        img.Dispose()
        smv = g.SmoothingMode
        g.SmoothingMode = SmoothingMode.Default
        g.SmoothingMode = smv

    End Sub

    Dim m_HideTabs As Boolean

    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Public Property HideTabs() As Boolean
        Get
            Return m_HideTabs
        End Get
        Set(ByVal value As Boolean)
            ' The setter does nothing unless the value changes. Hiding tabs forces Multiline on;
            ' showing them again leaves Multiline as it is.
            If m_HideTabs = value Then
                Return
            End If

            m_HideTabs = value

            If value Then
                MyBase.Multiline = True
            End If

            UpdateStyles()
        End Set
    End Property

    ''' <summary>
    ''' With HideTabs the page area is the whole control, so pages cover the tab strip. DrawControl
    ''' reads this same property, so its page frame moves to the control's edge too.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
        Get
            If HideTabs Then
                Return New Rectangle(0, 0, Width, Height)
            Else
                Return MyBase.DisplayRectangle
            End If
        End Get
    End Property

End Class
End Namespace
