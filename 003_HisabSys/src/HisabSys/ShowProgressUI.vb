' Provides a progress panel control built around a progress bar, a progress label, a counter label
' and a timer. Many inherited layout and behaviour properties are hidden from the property grid,
' and their setters discard any value. Auto-counter settings live in private fields, and the color
' and speed getters push those fields back into lblCounter and Timer1 whenever the two differ.
' Progress-bar updates are marshalled onto the control's UI thread with Invoke, so the update
' methods can be started from a worker thread.
Namespace HisabSys
Public Class ShowProgressUI

    Protected Overrides Sub OnForeColorChanged(ByVal e As System.EventArgs)
        MyBase.OnForeColorChanged(e)
        ' Keeps the progress label's text color in step with the control's ForeColor whenever it
        ' changes.
        Me.LabelProgress.ForeColor = Me.ForeColor
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        MyBase.OnFontChanged(e)
    End Sub

#Region "Disable some property at design time so that they couldnt' be changed."

    ''' <summary>
    ''' Shadows hides the base property by name only, so code holding the control as a base type
    ''' still reaches the original. Browsable False removes the property from the property grid, and
    ''' the empty setter drops any value assigned through this class.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property AutoScroll() As Boolean
        Get
            Return MyBase.AutoScroll
        End Get
        Set(ByVal value As Boolean)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property AutoScrollMargin() As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMargin
        End Get
        Set(ByVal value As System.Drawing.Size)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property AutoScrollMinSize() As System.Drawing.Size
        Get
            Return MyBase.AutoScrollMinSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property AutoSize() As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(ByVal value As Boolean)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property AutoSizeMode() As System.Windows.Forms.AutoSizeMode
        Get
            Return MyBase.AutoSizeMode
        End Get
        Set(ByVal value As System.Windows.Forms.AutoSizeMode)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property AutoValidate() As System.Windows.Forms.AutoValidate
        Get
            Return MyBase.AutoValidate
        End Get
        Set(ByVal value As System.Windows.Forms.AutoValidate)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property CausesValidation() As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(ByVal value As Boolean)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property UseWaitCursor() As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
        Get
            Return MyBase.ImeMode
        End Get
        Set(ByVal value As System.Windows.Forms.ImeMode)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Padding() As System.Windows.Forms.Padding
        Get
            Return MyBase.Padding
        End Get
        Set(ByVal value As System.Windows.Forms.Padding)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(ByVal value As System.Windows.Forms.RightToLeft)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property MinimumSize() As System.Drawing.Size
        Get
            Return MyBase.MinimumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property MaximumSize() As System.Drawing.Size
        Get
            Return MyBase.MaximumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Margin() As System.Windows.Forms.Padding
        Get
            Return MyBase.Margin
        End Get
        Set(ByVal value As System.Windows.Forms.Padding)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Cursor() As System.Windows.Forms.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal value As System.Windows.Forms.Cursor)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public Shadows Property TabStop() As Boolean
        Get
            ' Always reports False, whatever the base control holds.
            Return False
        End Get
        Set(ByVal value As Boolean)
            'Nop.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property ContextMenuStrip() As System.Windows.Forms.ContextMenuStrip
        Get
            Return MyBase.ContextMenuStrip
        End Get
        Set(ByVal value As System.Windows.Forms.ContextMenuStrip)
            'Nop
        End Set
    End Property

#End Region

    <System.ComponentModel.Description("True - Display automatocally the auto-counter when performing the given task.")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property AutoCounter() As Boolean
        Get
            Return AutoCounter_v
        End Get
        Set(ByVal value As Boolean)
            AutoCounter_v = value
        End Set
    End Property

    <System.ComponentModel.Description("ForeColor of the auto-counter.")> _
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Black")> _
    Public Property AutoCounterColor() As System.Drawing.Color
        Get
            ' The field is the stored value. The getter reapplies it to lblCounter whenever the
            ' label's color differs, then returns the label's color.
            If Me.lblCounter.ForeColor <> AutoCounterColor_v Then
                'In case control got recreated.
                Me.lblCounter.ForeColor = AutoCounterColor_v
            End If
            Return Me.lblCounter.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            AutoCounterColor_v = value
            Me.lblCounter.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' For example, 30 fires the timer about every 30 milliseconds. A value below 1 is refused by
    ''' Timer.Interval with an exception.
    ''' </summary>
    <System.ComponentModel.Description("The speed of auto-counter interval in millisecs (small value is faster).")> _
    <System.ComponentModel.DefaultValue(30)> _
    Public Property AutoCounterSpeed() As Integer
        Get
            ' Same pattern as AutoCounterColor: the field wins over Timer1.Interval, which is
            ' reset to it before being returned.
            If Me.Timer1.Interval <> AutoCounterSpeed_v Then
                'In case control got recreated.
                Me.Timer1.Interval = AutoCounterSpeed_v
            End If
            Return Me.Timer1.Interval
        End Get
        Set(ByVal value As Integer)
            ' The timer is assigned before the field, so a value the timer rejects is not kept
            ' in the field.
            Me.Timer1.Interval = value
            AutoCounterSpeed_v = value
        End Set
    End Property

    <System.ComponentModel.Description("The increment to be done by the auto-counter.")> _
    <System.ComponentModel.DefaultValue(10)> _
    Public Property AutoCounterIncrement() As Integer
        Get
            Return AutoCounterIncrement_v
        End Get
        Set(ByVal value As Integer)
            AutoCounterIncrement_v = value
        End Set
    End Property

    ''' <summary>
    ''' The starting values match the DefaultValue attributes above, so the designer leaves
    ''' unchanged properties out of generated code.
    ''' </summary>
    Private AutoCounter_v As Boolean = True
    Private AutoCounterColor_v As System.Drawing.Color = Drawing.Color.Black
    Private AutoCounterSpeed_v As Integer = 30
    Private AutoCounterIncrement_v As Integer = 10

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

    End Sub

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private i As Integer = 0
    ''' <summary>
    ''' Matches InitializePB's five parameters so that the call can be passed through Invoke with
    ''' its arguments.
    ''' </summary>
    Private Delegate Sub DelInitializePB(ByVal pMin As Integer, ByVal pMax As Integer, ByVal pStep As Integer, ByVal pValue As Integer, ByVal pText As String)

    Private Sub ShowProgressUI_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The timer is stopped and released when the control is disposed.
        Me.Timer1.Enabled = False
        Me.Timer1.Dispose()
    End Sub

    Private Sub InitializePB(ByVal pMin As Integer, ByVal pMax As Integer, ByVal pStep As Integer, ByVal pValue As Integer, ByVal pText As String)
        ' Bounds are set before Value, so Value is checked against the new range. ProgressBar
        ' throws when Value lies outside Minimum to Maximum, for example 150 with a range of 0 to
        ' 100.
        Me.ProgressBar1.Minimum = pMin
        Me.ProgressBar1.Maximum = pMax
        Me.ProgressBar1.Value = pValue
        Me.ProgressBar1.Step = pStep
        Me.LabelProgress.Text = pText
    End Sub

    Private Sub CallInitializePBInThread(ByVal pMin As Integer, ByVal pMax As Integer, ByVal pStep As Integer, ByVal pValue As Integer, ByVal pText As String)
        ' Off the UI thread, it calls itself again through Invoke on the bar's thread and waits
        ' for the call to finish. The second call finds InvokeRequired False and does the work.
        If Me.ProgressBar1.InvokeRequired Then
            Me.ProgressBar1.Invoke(New DelInitializePB(AddressOf CallInitializePBInThread), pMin, pMax, pStep, pValue, pText)
        Else
            InitializePB(pMin, pMax, pStep, pValue, pText)
        End If
    End Sub

    Private Sub IncrementPB()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf IncrementPB))
        Else
            ' Each call adds 1, then PerformStep adds Step, which ProgressBar clamps at Maximum.
            ' With Step 10 and Maximum 100, Value goes from 0 to 11. From 99 it reaches 100, and
            ' at 100 the check fails and nothing changes.
            If Me.ProgressBar1.Maximum >= Me.ProgressBar1.Value + 1 Then
                Me.ProgressBar1.Value += 1
                Me.ProgressBar1.PerformStep()
            End If
        End If
    End Sub

    Private Sub TheIteration()
        ' Run on a worker thread by Eg_Call, it re-enters on the UI thread so the message box is
        ' shown from that thread.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf TheIteration))
        Else
            MessageBox.Show("FINISH")
        End If
    End Sub

    Public Sub Eg_Call()
        Dim oThread As Threading.Thread
        oThread = New Threading.Thread(AddressOf TheIteration)
        ' A background thread does not keep the process alive after the foreground threads end.
        oThread.IsBackground = True
        oThread.Start()
    End Sub

End Class
End Namespace
