Imports System.Drawing.Drawing2D
Imports System.Threading
Imports HisabSys.Controls
Imports HisabSys.WindowLibrary

Namespace HisabSys
Public Class WaitThermoForm

    Private mParentForm As System.Windows.Forms.Form
    Private mBaseHeight As Integer
    ''' <summary>
    ''' The single shared instance. It is set on the form's own thread and cleared by
    ''' DoCloseProgress.
    ''' </summary>
    Private Shared mCurrentProgressForm As WaitThermoForm
    Private Shared ReadOnly mProgressLock As New Object
    Private m_InitialStyle As Integer
    Private Shared m_speed As Integer = 100

    ''' <summary>
    ''' Returns the current form, or Nothing when none is shown.
    ''' </summary>
    Friend Shared ReadOnly Property IsWaitFormExist() As WaitThermoForm
        Get
            Return mCurrentProgressForm
        End Get
    End Property

    ''' <summary>
    ''' Creates the WaitForm instance and displays it on a thread-pool thread.
    ''' </summary>
    Public Overloads Shared Function ShowProgress(ByVal parentForm As System.Windows.Forms.Form) As WaitThermoForm

        ' Only this overload throws when a form is already shown; the others return the existing
        ' one.
        If mCurrentProgressForm IsNot Nothing Then
            Throw New InvalidOperationException("A WaitForm is already displayed")
        End If
        ' ShowDialog in DoLoadProgress runs the form's message loop and holds this pool thread
        ' until the form closes.
        ThreadPool.QueueUserWorkItem(AddressOf DoLoadProgress, parentForm)

        'The form is shown on a thread-pool thread. Wait until it is visible
        'before any progress is reported to it.
        While mCurrentProgressForm Is Nothing OrElse Not mCurrentProgressForm.Visible
            Thread.Sleep(1)
        End While

        Return mCurrentProgressForm

    End Function

    ''' <summary>
    ''' Creates the WaitForm instance and displays it on a thread-pool thread.
    ''' </summary>
    Public Overloads Shared Function ShowProgress() As WaitThermoForm
        SyncLock mProgressLock
            If mCurrentProgressForm IsNot Nothing Then
                Return mCurrentProgressForm
            End If

            'Kick off showing the progress form
            ThreadPool.QueueUserWorkItem(AddressOf DoLoadProgress)

            'The form is shown on a thread-pool thread. Wait until it is visible
            'before any progress is reported to it.
            While mCurrentProgressForm Is Nothing OrElse Not mCurrentProgressForm.Visible
                Thread.Sleep(1)
            End While

            Return mCurrentProgressForm
        End SyncLock
    End Function
    Public Overloads Shared Function ShowProgress(ByVal speed As Integer) As WaitThermoForm
        ' A speed of zero or less keeps the previous value. The value is shared and read only in
        ' the constructor, so it never reaches a form that is already shown.
        If speed > 0 Then m_speed = speed
        Return ShowProgress()
    End Function

    ''' <summary>
    ''' Performs the actual load and display of the progress form
    ''' </summary>
    Private Shared Sub DoLoadProgress(ByVal parentForm As System.Windows.Forms.Form)
        'Create a new instance and display it.
        'DO NOT SET THE PARENT PROPERTY OF THE MODALNESS OF THE FORM! THIS WILL DEADLOCK IT!
        Dim waitForm As New WaitThermoForm(parentForm)
        ' Stored before ShowDialog because ShowDialog does not return until the form closes, and
        ' the wait loops in ShowProgress poll this field.
        mCurrentProgressForm = waitForm
        waitForm.ShowDialog()
        waitForm.Dispose()
    End Sub

    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Label1.Text = ""
        Me.lblTitle1.Text = ""
        ' Reading Handle creates the window on the constructing thread. DoLoadProgress runs on a
        ' pool thread, so the window belongs to that thread and other threads see InvokeRequired
        ' as True.
        m_InitialStyle = LvNativeMethods.GetWindowLong(Me.Handle, -20)
        Me.SetFormToTransparent()
    End Sub

    Private Sub New(ByVal parentForm As Form)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Label1.Text = ""
        Me.lblTitle1.Text = ""
        If WaitThermoForm.m_speed > 0 Then Me.lblProgBar1.ProgressBar.AutoRunSpeed = WaitThermoForm.m_speed
        If ZENVAREX.WaitThermo.TextColor <> Nothing AndAlso ZENVAREX.WaitThermo.TextColor <> Color.Transparent Then
            Me.Label1.ForeColor = ZENVAREX.WaitThermo.TextColor
        End If

        ' The existing extended style is kept so SetFormToTransparent adds bits to it instead of
        ' replacing them.
        m_InitialStyle = LvNativeMethods.GetWindowLong(Me.Handle, -20)
        Me.SetFormToTransparent()
    End Sub

    Private Sub SetFormToTransparent()
        'Add the layered extended style (WS_EX_LAYERED) to this window
        SafeNativeMethods.SetWindowLong(Me.Handle, LayeredWindow.GWL.ExStyle, m_InitialStyle Or LayeredWindow.WS_EX.Layered Or LayeredWindow.WS_EX.Transparent)
        ' An alpha of 255 keeps the layered window fully opaque.
        SafeNativeMethods.SetLayeredWindowAttributes(Me.Handle, 0, 255, LayeredWindow.LWA.Alpha)
    End Sub

    Private Delegate Sub CloseProgressDelegate()
    Private Delegate Sub UpdateProgressDelegate(ByVal progressPercent As Integer, ByVal statusText As String)
    Private Delegate Sub UpdatePercentDelegate(ByVal progressPercent As Integer)
    Private Delegate Sub UpdateTitleDelegate(ByVal cTitle As String)
    Private Delegate Sub UpdateMessageDelegate(ByVal statusText As String)
    Private Delegate Sub UpdateColorsDelegate(ByVal colorA As Color, ByVal colorB As Color, ByVal colorC As Color)

    ''' <summary>
    ''' Closes the progress form.
    ''' </summary>
    Public Sub Close()
        Me.CloseProgress()
    End Sub
    ''' <summary>
    ''' Closes the progress form on its own thread.
    ''' </summary>
    Public Sub CloseProgress()
        If InvokeRequired Then
            ' Invoke is synchronous, so the caller waits until the form's thread has run the
            ' close.
            Invoke(New CloseProgressDelegate(AddressOf DoCloseProgress))
        Else
            DoCloseProgress()
        End If
    End Sub

    ''' <summary>
    ''' Updates the progress bar and the status label.
    ''' </summary>
    ''' <param name="statusText">The status text to display.</param>
    Public Sub UpdateProgress(ByVal progressPercent As Integer, ByVal statusText As String)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateProgressDelegate(AddressOf DoUpdateProgress), progressPercent, statusText)
        Else
            DoUpdateProgress(progressPercent, statusText)
        End If
    End Sub

    Public Sub UpdatePercent(ByVal progressPercent As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdatePercentDelegate(AddressOf DoUpdatePercent), progressPercent)
        Else
            DoUpdatePercent(progressPercent)
        End If
    End Sub

    Public Sub UpdateTitle(ByVal cTitle As String)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateTitleDelegate(AddressOf DoUpdateTitle), cTitle)
        Else
            DoUpdateTitle(cTitle)
        End If
    End Sub
    ''' <summary>
    ''' Updates the status label.
    ''' </summary>
    ''' <param name="statusText">The status text to display.</param>
    Public Sub UpdateMessage(ByVal statusText As String)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateMessageDelegate(AddressOf DoUpdateMessage), statusText)
        Else
            DoUpdateMessage(statusText)
        End If
    End Sub


    ''' <summary>
    ''' Changes the colors programatically used during this instance to respond to different system events.
    ''' </summary>
    ''' <param name="colorA">The darkest color. Usually used for the top portion of gradients</param>
    ''' <param name="colorB">The primary color. Usually used for the bottom portion of gradients</param>
    ''' <param name="colorC">The basic color. Usually used to detect the change to colorB</param>
    Public Sub UpdateColors(ByVal colorA As Color, ByVal colorB As Color, ByVal colorC As Color)
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateColorsDelegate(AddressOf DoUpdateColors), colorA, colorB, colorC)
        Else
            DoUpdateColors(colorA, colorB, colorC)
        End If
    End Sub

    Private Sub DoCloseProgress()
        ' Cleared first so a later ShowProgress call can show a new form.
        mCurrentProgressForm = Nothing
        ' MyBase is required here; calling Close would loop back through CloseProgress.
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Performs the actual update of the progress bar and status label. This is done
    ''' on the UI thread.
    ''' </summary>
    ''' <param name="statusText">The status text to display.</param>
    Private Sub DoUpdateProgress(ByVal progressPercent As Integer, ByVal statusText As String)
        lblProgBar1.ProgressBar.Value = progressPercent
        Me.Label1.Text = statusText
    End Sub

    Private Sub DoUpdatePercent(ByVal progressPercent As Integer)
        ' Only the bar's caption changes, for example 40 becomes "40"; the bar value is left as it
        ' was.
        Me.lblProgBar1.Text = progressPercent.ToString
    End Sub

    Private Sub DoUpdateTitle(ByVal cTitle As String)
        Me.lblTitle1.Text = cTitle
    End Sub
    ''' <summary>
    ''' Performs the actual update of the status label. This is done
    ''' on the UI thread.
    ''' </summary>
    ''' <param name="statusText">The status text to display.</param>
    Private Sub DoUpdateMessage(ByVal statusText As String)
        Me.Label1.Text = statusText
    End Sub

    Private Sub DoUpdateColors(ByVal colorA As Color, ByVal colorB As Color, ByVal colorC As Color)
        With lblProgBar1.FillColor
            .FillColorA = colorA
            .FillColorB = colorB
            .FillColorC = colorC
        End With
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        With e.Graphics
            .SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

            ' For a Color, Nothing means Color.Empty, so the background is filled only when a
            ' color has been set.
            If ZENVAREX.WaitThermo.BackColor <> Nothing Then
                Using myBrush As New SolidBrush(ZENVAREX.WaitThermo.BackColor)
                    .FillRectangle(myBrush, Me.ClientRectangle)
                End Using
            End If
            ' The form has no border style, so it draws its own raised edge.
            ControlPaint.DrawBorder3D(e.Graphics, Me.ClientRectangle, Border3DStyle.Raised)
            e.Dispose()
        End With
    End Sub

End Class
End Namespace
