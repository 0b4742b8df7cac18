' Paints a control's background so that it blends with whatever lies behind it inside its parent.
' FillColor asks GetFillManager for the parent's fill. When that fill is a plain Color, the
' graphics are cleared to it; otherwise it is treated as a FillColorManager and drawn by
' PaintFillColor in the parent's coordinate space. FillImage works from pixels instead: it
' captures the parent window, draws the overlapping visible siblings on top, and crops out the
' area under the control. Every public painting path returns early for invisible or parentless
' controls.
Imports HisabSys.ZENVAREX
Imports System.Drawing.Drawing2D

Namespace HisabSys.ZENVAREX
    Public NotInheritable Class ByParent

        Public Shared Sub FillColor(ByVal c As Control, ByVal e As System.Windows.Forms.PaintEventArgs)
            If c.Visible = False Then Return
            If c.Parent Is Nothing Then Return

            Dim finalColor As Color = c.Parent.BackColor
            Dim obj As Object = GetFillManager(c.Parent)
            If obj Is Nothing Then Return
            ' This tests whether GetFillManager returned a boxed Color. Anything else reaching the
            ' Else branch must be a FillColorManager, or the cast fails.
            If obj.GetType Is finalColor.GetType Then
                finalColor = CType(obj, Color)
                ' An empty Color falls back to the parent's BackColor. If that is empty too,
                ' nothing is painted.
                If finalColor = Color.Empty Then finalColor = c.Parent.BackColor
                If finalColor <> Color.Empty Then
                    e.Graphics.Clear(finalColor)
                End If
            Else
                PaintFillColor(c, e, CType(obj, FillColorManager))
            End If
        End Sub

        Public Shared Sub PaintFillColor(ByVal c As Control, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal filMngr As FillColorManager)
            Dim G As Graphics = e.Graphics
            ' The rectangle starts at the negative of the control's position and has the parent's
            ' client size. For a control at (20,10), the parent's point (20,10) therefore lands on
            ' the control's (0,0), so the fill lines up with the parent's own painting.
            Dim R As RectangleF = HisabSys.AdjustRect.Rect(New RectangleF(-c.Left, -c.Top, c.Parent.ClientRectangle.Width, c.Parent.ClientRectangle.Height), New Padding(0))
            ' Zero corner radii make the path a plain rectangle.
            Dim PathProperty As GraphicsPath = HisabSys.AdjustRect.GetRoundedRectPath(R, New CornersProperty(0))
            filMngr.OnPaint(G, c.Parent.Size, R, PathProperty, c.Parent.BackColor, c.Parent.Enabled)
        End Sub

        Private Shared Function GetFillManager(ByVal c As Control) As Object
            Dim obj As Object = Nothing
            If c Is Nothing Then Return obj
            ' This matches only classes whose direct base is oFormBase. Further subclasses fall
            ' through to the Panel test and then to BackColor. A new oFormBase is created on every
            ' call just to obtain its type.
            If c.GetType.BaseType Is (New oFormBase).GetType Then
                Dim frmMe As oFormBase = CType(c, oFormBase)
                ' In theme mode the form's FillColor is used. Otherwise an active inner border
                ' takes precedence over the outer border, and the form's FillColor is used only
                ' when neither border mode is on. A solid fill is reduced to its plain Color so
                ' that FillColor can simply clear.
                If frmMe.ThemeApply = eThemeApply.Theme Then
                    obj = frmMe.FillColor
                Else
                    obj = frmMe.FillColor
                    If Not frmMe.Border.InnerBorderModeOn Then
                        If frmMe.Border.ModeOn Then
                            Select Case frmMe.Border.FillColor.FillType
                                Case eFillType.Solid
                                    obj = frmMe.Border.FillColor.FillColor
                                Case Else
                                    obj = frmMe.Border.FillColor
                            End Select
                        End If
                    Else
                        Select Case frmMe.Border.InnerFillColor.FillType
                            Case eFillType.Solid
                                obj = frmMe.Border.InnerFillColor.FillColor
                            Case Else
                                obj = frmMe.Border.InnerFillColor
                        End Select
                    End If
                End If
            ElseIf c.GetType Is (New HisabSys.Controls.Panel()).GetType() Then
                Dim pnl As HisabSys.Controls.Panel = CType(c, HisabSys.Controls.Panel)
                obj = pnl.Background.FillColor
            Else
                obj = c.BackColor
            End If
            Return obj
        End Function 'GetFillManager


        Public Shared Sub FillImage(ByVal c As Control, ByVal e As System.Windows.Forms.PaintEventArgs)
            If c.Visible = False Then Return
            If c.Parent Is Nothing Then Return

            ' Both bitmaps are disposed once the cropped image has been drawn.
            Using fullBg As Bitmap = GetMyFullBackAsUnscaledBMP(c), sCropImage As Bitmap = GetCropImage(fullBg, c)
                Dim g As Graphics = e.Graphics
                g.DrawImageUnscaled(sCropImage, 0, 0)
                g = Nothing
            End Using
        End Sub

        ''' <summary>
        ''' Copies the part of sImage under the control by drawing the source offset by minus the
        ''' control's location into a bitmap of the control's size. A Nothing control, or a
        ''' zero-sized one, yields a 1x1 bitmap.
        ''' </summary>
        Public Shared Function GetCropImage(ByVal sImage As Bitmap, ByVal c As Control) As Bitmap
            Dim cX As Integer
            Dim cY As Integer
            Dim cW As Integer
            Dim cH As Integer
            If c IsNot Nothing Then
                cX = c.Location.X
                cY = c.Location.Y
                cW = c.Width
                cH = c.Height
            End If

            If cW <= 0 Or cH <= 0 Then Return New Bitmap(1, 1)
            Dim BmpCroped As New Bitmap(cW, cH)
            BmpCroped.SetResolution(96, 96)
            Using g As Graphics = Graphics.FromImage(BmpCroped)
                g.DrawImageUnscaled(sImage, -cX, -cY)
            End Using
            Return BmpCroped
        End Function

        Public Shared Function GetMyFullBackAsUnscaledBMP(ByVal c As Control) As Bitmap
            Dim imgBg As Bitmap = Nothing
            If c.Visible = False Then Return imgBg
            If c.Parent Is Nothing Then Return imgBg
            'Capture a control's background
            imgBg = New Bitmap(c.Parent.Width, c.Parent.Height)
            ' The parent is captured first. Siblings are then drawn over it from the bottom of the z-order up.
            Win32.CaptureWindow(c.Parent, imgBg)

            Using g As Graphics = Graphics.FromImage(imgBg)
                For i As Integer = c.Parent.Controls.Count - 1 To 0 Step -1
                    Dim co As Control = c.Parent.Controls(i)
                    If co.Visible = False Then Continue For
                    ' Only visible siblings that overlap the control are drawn. The control itself
                    ' is skipped so that it does not appear in its own background.
                    If co.Bounds.IntersectsWith(c.Bounds) Then
                        If co Is c Then Continue For
                        co.DrawToBitmap(imgBg, co.Bounds)
                    End If
                Next
            End Using

            Return imgBg
        End Function

        ''' <summary>
        ''' Like FillImage's source but without siblings: only the parent's capture is cropped to
        ''' the control's bounds. Nothing is returned for an invisible or parentless control.
        ''' </summary>
        Public Shared Function GetMyParent(ByVal c As Control) As Bitmap
            Dim origBg As Bitmap = Nothing
            If c.Visible = False Then Return origBg
            If c.Parent Is Nothing Then Return origBg
            Using parentBg As Bitmap = GetParentAsUnscaledBMP(c)
                origBg = GetCropImage(parentBg, c)
            End Using
            Return origBg
        End Function

        Public Shared Function GetParentAsUnscaledBMP(ByVal c As Control) As Bitmap
            Dim origBg As Bitmap = Nothing
            If c.Visible = False Then Return origBg
            If c.Parent Is Nothing Then Return origBg
            origBg = New Bitmap(c.Parent.Width, c.Parent.Height)
            Win32.CaptureWindow(c.Parent, origBg)
            Return origBg
        End Function

    End Class

End Namespace
