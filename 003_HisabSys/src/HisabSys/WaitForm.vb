' Shows a rounded wait and progress window on a thread-pool thread, so it keeps painting while the
' calling thread is busy. ShowProgress queues DoLoadProgress, which builds the form, publishes it
' in the shared mCurrentProgressForm and runs ShowDialog; the caller spins until that form is
' visible and then returns it. UpdateProgress and Close marshal onto the form's own thread through
' Invoke. Closing clears the shared field and ends ShowDialog, so the Using disposes the form and
' a new one may be shown. Painting clears to Lime, the transparency key, then draws an outer
' rounded border with a gradient fill, clips to it, and draws the inner border and fill.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Threading

Namespace HisabSys
Friend Class WaitForm
#Region "Public Members"

    ''' <summary>
    ''' Shows the progress form, which will continue to be displayed until it is
    ''' closed by calling the CloseProgress() method.
    ''' </summary>
    Public Shared Function ShowProgress(ByVal parentForm As Form) As WaitForm
        ' This overload allows only one form at a time: a second call while one is up throws
        ' rather than returning the existing form.
        If mCurrentProgressForm IsNot Nothing Then
            Throw New InvalidOperationException("A WaitForm is already displayed")
        End If

        ' Start a new thread to display a new progress form
        ThreadPool.QueueUserWorkItem(AddressOf DoLoadProgress, parentForm)

        ' Make sure the progress form has initialized completely before returning.
        ' The main form can synchronize its actions to follow the loading of the 
        ' progress form by calling progressForm.Invoke with a invokable method.
        While mCurrentProgressForm Is Nothing OrElse mCurrentProgressForm.Visible = False
            ' The loop checks every millisecond and has no timeout, so it returns only after the
            ' pool thread has assigned the field and ShowDialog has made the form visible.
            Thread.Sleep(1)
        End While

        ShowProgress = mCurrentProgressForm
    End Function

    Public Shared Function ShowProgress() As WaitForm
        ' The lock serializes concurrent callers, so only one of them queues a new form; the
        ' others wait here and then get that same instance from the check below.
        SyncLock mProgressLock
            If mCurrentProgressForm IsNot Nothing Then
                Return mCurrentProgressForm
            End If

            Debug.WriteLine("WaitWindForm Start Thread " & oLIB.CurrentThreadId.ToString)
            ' Start a new thread to display a new progress form
            ThreadPool.QueueUserWorkItem(AddressOf WaitForm.DoLoadProgress)
            ' The work item above passes no state, so DoLoadProgress receives Nothing as
            ' parentForm; this wait, as in the other overload, has no timeout.
            While mCurrentProgressForm Is Nothing OrElse mCurrentProgressForm.Visible = False
                Thread.Sleep(1)
            End While

            ShowProgress = mCurrentProgressForm
        End SyncLock
    End Function

    ''' <summary>
    ''' Runs on a pool thread. Publishing frm before ShowDialog lets the polling loops see it, and
    ''' ShowDialog runs a message loop that holds this thread until the form closes, after which
    ''' Using disposes it. The form therefore belongs to this thread, which is why other threads
    ''' reach it through Invoke.
    ''' </summary>
    Private Shared Sub DoLoadProgress(ByVal parentForm As Form)
        Debug.WriteLine("WaitWindForm ThreadPool " & oLIB.CurrentThreadId.ToString)
        Using frm As New WaitForm(parentForm)
            mCurrentProgressForm = frm
            frm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Sets up the look once. Lime as the transparency key matches the Lime clear in OnPaint, so
    ''' everything outside the drawn border is see-through.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        PictureBox1.Image = My.Resources.loader
        BorderChanged()
        Me.TransparencyKey = Color.Lime
    End Sub
    Private Sub New(ByVal parentForm As Form)
        Me.New()
        mParentForm = parentForm
    End Sub

    ''' <summary>
    ''' Closes the progress form.
    ''' </summary>
    Public Overloads Sub Close()
        ' Hides Form.Close, so any caller on any thread takes the marshalled close path.
        CloseProgress()
    End Sub

    Public Overloads Sub CloseProgress()
        ' From another thread, Invoke blocks until the form's own thread has run DoCloseProgress.
        If Me.InvokeRequired Then
            Dim cp As New CloseProgressDelegate(AddressOf DoCloseProgress)
            Me.Invoke(cp)
        Else
            DoCloseProgress()
        End If
    End Sub

    Private Sub DoCloseProgress()
        Debug.WriteLine("WaitWindForm Stop Thread " & oLIB.CurrentThreadId.ToString)
        ' Clearing the shared field first lets the next ShowProgress create a fresh form;
        ' MyBase.Close then ends the ShowDialog in DoLoadProgress.
        mCurrentProgressForm = Nothing
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Updates the progress bar position and the status text displayed in the 
    ''' progress window.
    ''' </summary>
    Public Overloads Sub UpdateProgress(ByVal progressPercent As Integer, _
        ByVal statusText As String)

        ' Make sure this code runs on the GUI thread
        If Me.InvokeRequired Then
            ' Invoke is synchronous, so the caller returns only after the bar and label have
            ' changed; Exit Sub keeps the update from also running on the calling thread.
            Dim up As New UpdateProgressDelegate(AddressOf DoUpdateProgress)
            Me.Invoke(up, progressPercent, statusText)
            Exit Sub
        End If
        DoUpdateProgress(progressPercent, statusText)
    End Sub

    Private Sub DoUpdateProgress(ByVal progressPercent As Integer, _
        ByVal statusText As String)

        ' The bar is made visible on every update, but the label only when there is text; an empty
        ' text clears the label without hiding it.
        ProgressBar.Visible = True
        If statusText.ToString.Length > 0 Then
            StatusLabel.Visible = True
        End If

        ' Ensure the value is within the Min and Max range
        If progressPercent < ProgressBar.Minimum Then
            progressPercent = ProgressBar.Minimum
        End If
        If progressPercent > ProgressBar.Maximum Then
            progressPercent = ProgressBar.Maximum
        End If

        ' The value is clamped so that setting Value cannot throw for being out of range; with a 0
        ' to 100 bar, 150 becomes 100 and -5 becomes 0.
        ProgressBar.Value = progressPercent
        StatusLabel.Text = statusText

    End Sub

#End Region

#Region "Private Members"

    Private mParentForm As Form
    Private mBaseHeight As Integer
    ''' <summary>
    ''' The one form currently shown, shared by every caller. It is set on the pool thread in
    ''' DoLoadProgress, cleared in DoCloseProgress, and polled by both ShowProgress overloads.
    ''' </summary>
    Private Shared mCurrentProgressForm As WaitForm
    ''' <summary>
    ''' Guards only the parameterless ShowProgress; the other overload checks the field without
    ''' taking it.
    ''' </summary>
    Private Shared ReadOnly mProgressLock As New Object
    ' Create delegates used to invoke methods across threads
    Private Delegate Sub CloseProgressDelegate()
    Private Delegate Sub UpdateProgressDelegate(ByVal progressPercent As Integer, ByVal statusText As String)

    ''' <summary>
    ''' Both fills use a rotated linear gradient, so painting takes the GradientRotation branch: 145
    ''' degrees outside and 45 inside. The inner border rectangle shrinks by the 3 by 3 adjust plus
    ''' its 2-thick pen.
    ''' </summary>
    Private Sub BorderChanged()
        With Border
            .Corners = New CornersProperty(15)
            .ModeOn = True
            .Color = Color.Tan
            With .FillColor
                .FillColorB = Color.Chocolate
                .FillColorC = Color.Black
                .FillType = eFillType.GradientLinear
                .LinearBrushType = eLinearBrushType.GradientRotation
                .LinearRotation = 145
            End With
            .InnerBorderModeOn = True
            .InnerBorderSizeAdjust = New Size(3, 3)
            .InnerBorderThick = 2

            With .InnerFillColor
                .FillColorB = Color.FromArgb(255, 224, 192)
                .FillColorC = Color.Gold
                .FillType = eFillType.GradientLinear
                .LinearRotation = 45
                .LinearBrushType = eLinearBrushType.GradientRotation
            End With

        End With
    End Sub
#End Region

#Region "PanelBorder Part"
    ''' <summary>
    ''' Holds all the border and fill settings read by the paint methods below.
    ''' </summary>
    Private Border As New FormBorderManager
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' Clearing to Lime first leaves every pixel that the border paths don't cover transparent
        ' through TransparencyKey.
        e.Graphics.Clear(Color.Lime)

        PaintBorder(e.Graphics)

        e.Dispose()
    End Sub

    Private Sub PaintBorder(ByVal g As Graphics)

        If Border.ModeOn Then
            Using thePen As New System.Drawing.Pen(Border.Color, Border.Thick)
                ' The rectangle starts at Border.Location and stops Border.Thick short of the
                ' right and bottom edges. For a 200 by 100 form with Location (0,0) and Thick 2,
                ' it is 198 by 98 before AdjustRect.Rect applies Padding.
                Dim ThePanelArea As RectangleF = AdjustRect.Rect(New RectangleF(Border.Location.X, Border.Location.Y, Size.Width - Border.Thick - Border.Location.X, Size.Height - Border.Thick - Border.Location.Y), Padding)

                Dim gp As GraphicsPath = AdjustRect.GetRoundedRectPath(ThePanelArea, Border.Corners)
                ' The outline is drawn first, so the fill afterwards paints over the inner half of
                ' the pen's stroke.
                g.DrawPath(thePen, gp)

                ThePanelArea.Inflate(1, 1)
                PaintBorderOutFillColor(g, gp, ThePanelArea)
                ThePanelArea.Inflate(-1, -1)
                ' Clipping to the outer path confines everything drawn later in this paint,
                ' including the inner border, to the rounded shape.
                g.SetClip(gp)
                gp.Dispose()

            End Using
        End If
        ' Runs whether or not the outer border is on; with it off, no clip has been set.
        PaintInnerBorder(g)
    End Sub

    Private Sub PaintBorderOutFillColor(ByVal g As Graphics, ByVal gp As GraphicsPath, ByVal PanelArea As RectangleF)
        Dim FillColr As Color
        ' FillColr falls back to BackColor when no fill color is set, and only the Solid case uses
        ' it.
        If Border.FillColor.FillColor = Color.Empty Then
            FillColr = BackColor
        Else
            FillColr = Border.FillColor.FillColor
        End If

        ' Gives the fill settings the path bounds before any brush is built.
        Border.FillColor.SetFillRectangle(gp.GetBounds)

        Select Case Border.FillColor.FillType
            Case eFillType.Solid
                If Enabled Then
                    Using FillBrush As Brush = New SolidBrush(FillColr)
                        g.FillPath(FillBrush, gp)
                    End Using
                Else
                    Using FillBrush As Brush = New SolidBrush(TheColo.GrayTheColor(FillColr))
                        g.FillPath(FillBrush, gp)
                    End Using
                End If
            Case eFillType.GradientPath
                Using PathGBrush As PathGradientBrush = New PathGradientBrush(gp)
                    Dim cbl As New ColorBlend
                    With Border.FillColor
                        ' Colors come from the click blend and positions from the fill blend;
                        ' InterpolationColors accepts them only when both arrays have the same
                        ' length.
                        cbl.Colors = .MouseColor.ClickColorBlend
                        cbl.Positions = .FillColorBlend.iPoint
                        Dim FocalP As cFocalPoints = .FocalPoints
                        PathGBrush.FocusScales = FocalP.FocusScales
                        ' CenterPoint values are fractions of the form size: (0.5, 0.5) on a 200
                        ' by 100 form puts the centre at (100, 50).
                        PathGBrush.CenterPoint = New PointF(Width * FocalP.CenterPoint.X, Height * FocalP.CenterPoint.Y)
                    End With
                    PathGBrush.InterpolationColors = cbl
                    g.FillPath(PathGBrush, gp)
                End Using
            Case eFillType.GradientLinear

                Select Case Border.FillColor.LinearBrushType
                    ' The two White colors only satisfy the constructor, and InterpolationColors
                    ' replaces them. This branch takes its direction from the FillTypeLinear mode,
                    ' the next one from LinearRotation in degrees.
                    Case eLinearBrushType.GradientLinear
                        Using TheLinearBrush As System.Drawing.Drawing2D.LinearGradientBrush = _
                            New LinearGradientBrush(PanelArea, Color.White, Color.White, Border.FillColor.FillTypeLinear)
                            Dim cbl As New ColorBlend
                            With Border.FillColor
                                cbl.Colors = .GetFillBlend
                                cbl.Positions = .FillColorBlend.iPoint
                            End With
                            TheLinearBrush.InterpolationColors = cbl
                            g.FillPath(TheLinearBrush, gp)
                        End Using
                    ' With the 145 set in BorderChanged, the gradient runs at 145 degrees across
                    ' PanelArea.
                    Case eLinearBrushType.GradientRotation
                        Using TheLinearBrush As System.Drawing.Drawing2D.LinearGradientBrush = _
                                 New LinearGradientBrush(PanelArea, Color.White, Color.White, Border.FillColor.LinearRotation)
                            Dim cbl As New ColorBlend
                            With Border.FillColor
                                cbl.Colors = .GetFillBlend
                                cbl.Positions = .FillColorBlend.iPoint
                            End With
                            TheLinearBrush.InterpolationColors = cbl
                            g.FillPath(TheLinearBrush, gp)
                        End Using
                End Select
        End Select
    End Sub
    Private Sub PaintInnerBorder(ByVal g As Graphics)

        If Border.InnerBorderModeOn Then
            Using thePen As New System.Drawing.Pen(Border.InnerBorderColor, Border.InnerBorderThick)
                ' The rectangle is offset by both locations and shrunk by InnerBorderSizeAdjust
                ' and the pen thickness, with no padding. With both locations at (0,0), the 3 by 3
                ' adjust and thickness 2 from BorderChanged on a 200 by 100 form, it is 195 by 95.
                Dim ThePanelArea As RectangleF = AdjustRect.Rect(New RectangleF(Border.Location.X + Border.InnerBorderLocation.X, Border.Location.Y + Border.InnerBorderLocation.Y, Size.Width - Border.InnerBorderSizeAdjust.Width - Border.InnerBorderThick - Border.InnerBorderLocation.X, Size.Height - Border.InnerBorderSizeAdjust.Height - Border.InnerBorderThick - Border.InnerBorderLocation.Y), New Padding(0, 0, 0, 0))
                ' Uses the outer corner radii unless InnerBorderCornersUse asks for separate ones;
                ' in that case the first path is disposed and rebuilt.
                Dim gp As GraphicsPath = AdjustRect.GetRoundedRectPath(ThePanelArea, Border.Corners)
                If Border.InnerBorderCornersUse Then
                    gp.Dispose()
                    gp = AdjustRect.GetRoundedRectPath(ThePanelArea, Border.InnerBorderCorners)
                End If
                g.DrawPath(thePen, gp)
                ThePanelArea.Inflate(1, 1)
                PaintBorderInnerFillColor(g, gp, ThePanelArea)
                ' The path is disposed only after the fill has used it.
                gp.Dispose()
            End Using
        End If
    End Sub
    Private Sub PaintBorderInnerFillColor(ByVal g As Graphics, ByVal gp As GraphicsPath, ByVal PanelArea As RectangleF)
        Dim FillColr As Color

        ' An empty inner fill color falls back to White, not BackColor as in the outer fill, and
        ' only the Solid case uses it.
        If Border.InnerFillColor.FillColor = Color.Empty Then
            FillColr = Color.White
        Else
            FillColr = Border.InnerFillColor.FillColor
        End If

        Border.InnerFillColor.SetFillRectangle(gp.GetBounds)

        Select Case Border.InnerFillColor.FillType
            Case eFillType.Solid
                If Enabled Then
                    Using FillBrush As Brush = New SolidBrush(FillColr)
                        g.FillPath(FillBrush, gp)
                    End Using
                Else
                    Using FillBrush As Brush = New SolidBrush(TheColo.GrayTheColor(FillColr))
                        g.FillPath(FillBrush, gp)
                    End Using
                End If
            Case eFillType.GradientPath
                Using PathGBrush As PathGradientBrush = New PathGradientBrush(gp)
                    Dim cbl As New ColorBlend
                    With Border.InnerFillColor
                        cbl.Colors = .MouseColor.ClickColorBlend
                        cbl.Positions = .FillColorBlend.iPoint
                        Dim FocalP As cFocalPoints = .FocalPoints
                        PathGBrush.FocusScales = FocalP.FocusScales
                        ' As in the outer fill, CenterPoint is scaled by the whole form's Width
                        ' and Height, not by the inner path's bounds.
                        PathGBrush.CenterPoint = New PointF(Width * FocalP.CenterPoint.X, Height * FocalP.CenterPoint.Y)
                    End With
                    PathGBrush.InterpolationColors = cbl
                    g.FillPath(PathGBrush, gp)
                End Using
            Case eFillType.GradientLinear

                Select Case Border.InnerFillColor.LinearBrushType
                    Case eLinearBrushType.GradientLinear
                        Using TheLinearBrush As System.Drawing.Drawing2D.LinearGradientBrush = _
                            New LinearGradientBrush(PanelArea, Color.White, Color.White, Border.InnerFillColor.FillTypeLinear)
                            Dim cbl As New ColorBlend
                            With Border.InnerFillColor
                                cbl.Colors = .GetFillBlend
                                cbl.Positions = .FillColorBlend.iPoint
                            End With
                            TheLinearBrush.InterpolationColors = cbl
                            g.FillPath(TheLinearBrush, gp)
                        End Using
                    Case eLinearBrushType.GradientRotation
                        ' Here the 45 degrees from BorderChanged applies.
                        Using TheLinearBrush As System.Drawing.Drawing2D.LinearGradientBrush = _
                                 New LinearGradientBrush(PanelArea, Color.White, Color.White, Border.InnerFillColor.LinearRotation)
                            Dim cbl As New ColorBlend
                            With Border.InnerFillColor
                                cbl.Colors = .GetFillBlend
                                cbl.Positions = .FillColorBlend.iPoint
                            End With
                            TheLinearBrush.InterpolationColors = cbl
                            g.FillPath(TheLinearBrush, gp)
                        End Using
                End Select
        End Select
    End Sub
#End Region


End Class
End Namespace
