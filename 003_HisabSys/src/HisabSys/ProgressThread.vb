' A Windows Forms user control that runs a caller-supplied job on a separate thread while showing
' a progress bar, a message label and a self-incrementing counter. Start saves the argument, can
' disable the parent form, starts the counter timer and launches a thread that runs DoWork. DoWork
' raises TaskManaged, whose ProgressEventArgs the handler can fill with Result and Cancel, or else
' the plain Task event; it collects any exception and raises TaskFinish. The thread then posts the
' final bar value, message and parent-form restore to the UI thread, clears the running flag and
' raises TaskFinishAfter. The UI thread and the worker share cancel, _Result, _Error, errors_v and
' i.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace HisabSys
''' <summary>
''' DefaultEvent makes a designer double-click on the control create a TaskManaged handler, matching
''' IsManagedTask defaulting to True.
''' </summary>
<DefaultProperty("IsManagedTask"),
 DefaultEvent("TaskManaged")>
Public Class ProgressThread

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Private variable"

    Dim isProcessRunning As Boolean = False  'This indicates that background process is currently running.
    ''' <summary>
    ''' Holds the parent form's ControlBox value from Start, so the finish step can restore it after
    ''' the form was locked.
    ''' </summary>
    Dim bControlBox As Boolean = False
    Dim startTime As Date
    ''' <summary>
    ''' Sentinel that marks "no worker thread yet"; Start resets nThreadId to it before launching
    ''' the worker, which then overwrites it with its own managed thread id.
    ''' </summary>
    Const THREAD_INVALID As Integer = -1111
    Dim nThreadId As Integer = THREAD_INVALID

    ''' <summary>
    ''' In TaskManaged mode this is whatever the handler put in e.Result. In Task mode it is True,
    ''' and on any exception it becomes False.
    ''' </summary>
    Private _Result As Object  'The result from the backend process.
    Private _Error As Exception
    ''' <summary>
    ''' Start replaces this list rather than clearing it, so a list obtained earlier from Errors
    ''' keeps the previous run's exceptions.
    ''' </summary>
    Dim errors_v As New List(Of Exception)     ' Errors during execution and their description

#End Region

    ''' <summary>
    ''' At design time the labels show the control's name and a placeholder, so the control is
    ''' visible on the form. At run time both start empty until Start or the job sets them.
    ''' </summary>
    Private Sub AageBaro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then
            LabelProgress.Text = Me.Name.ToString
            lblCounter.Text = "Counter"
        Else
            LabelProgress.Text = ""
            lblCounter.Text = ""
        End If
        resetProgBarSize()
    End Sub

    Protected Overrides Sub OnForeColorChanged(e As EventArgs)
        MyBase.OnForeColorChanged(e)
        ' Only the message label follows ForeColor; the counter label takes its color from
        ' AutoCounterColor instead.
        LabelProgress.ForeColor = MyBase.ForeColor
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        ' The bar height and width are re-applied after a font change, since the layout of the
        ' labels may have shifted.
        resetProgBarSize()
    End Sub

    ReadOnly Property IsRunning() As Boolean
        Get
            Return isProcessRunning
        End Get
    End Property

    ''' <summary>
    '''  Starts an asynchronous operation.
    '''  The whole work is performed in new thread.
    ''' </summary>
    ''' <param name="message">The message which will be displayed as start of the task.</param>
    Public Sub [Start](Optional ByVal argument As Object = Nothing, Optional ByVal message As String = "")

        ' A second call while a task is running is ignored. The flag is set here, just before the
        ' worker thread starts.
        If isProcessRunning Then Return

        nThreadId = THREAD_INVALID
        ' When ParentFormLock is on, the whole parent form is disabled and its close box hidden
        ' for the run. The worker's posted finish step restores both.
        If ParentFormLock Then
            bControlBox = ParentForm.ControlBox
            ParentForm.ControlBox = False
            ParentForm.Enabled = False
        End If

        cancel = False
        ' In Task mode the result is preset to True. In TaskManaged mode _Result keeps its
        ' previous value until DoWork copies e.Result into it.
        If IsManagedTask = False Then _Result = True
        _Error = Nothing
        errors_v = New List(Of Exception)

        ProgressBar1.Value = 0
        LabelProgress.Text = message

        Me.Argument_v = argument
        ' The auto-counter restarts from zero on every run; Timer1_Tick adds AutoCounterIncrement
        ' to it on each tick.
        i = 0
        If AutoCounter Then Timer1.Start()
        Dim execThread = New Thread(Sub()
                                        nThreadId = Thread.CurrentThread.ManagedThreadId
                                        Me.isProcessRunning = True
                                        startTime = DateTime.Now
                                        Me.DoWork()
                                        ' From the worker thread this is normally true, so the
                                        ' finish updates are queued with BeginInvoke and run later
                                        ' on the UI thread. The worker does not wait for them.
                                        If ProgressBar1.InvokeRequired Then
                                            ProgressBar1.BeginInvoke(New System.Action(Sub()
                                                                                           If FinishValueApply Then ProgressBar1.Value = ProgressBar1.Maximum
                                                                                           ' Later assignments override earlier ones. A run
                                                                                           ' that throws once first shows FinishMessage, then
                                                                                           ' "Cancelled the task." because the Catch forces
                                                                                           ' cancel, and finally "Performs task with 1
                                                                                           ' error(s).", which is what stays visible.
                                                                                           If FinishMessage.Length > 0 Then LabelProgress.Text = FinishMessage
                                                                                           If cancel Then LabelProgress.Text = "Cancelled the task."
                                                                                           If errors_v.Count > 0 Then
                                                                                               LabelProgress.Text = "Performs task with " & errors_v.Count.ToString & " error(s)."
                                                                                               If Not ParentForm.Focused Then ParentForm.Activate()
                                                                                           End If
                                                                                           If _Error IsNot Nothing Then
                                                                                               If Not ParentForm.Focused Then ParentForm.Activate()
                                                                                           End If
                                                                                           If ParentFormLock Then
                                                                                               ParentForm.ControlBox = bControlBox
                                                                                               ParentForm.Enabled = True
                                                                                           End If
                                                                                       End Sub))
                                        End If
                                        ' The flag is cleared and TaskFinishAfter raised on the
                                        ' worker thread right after queuing the UI update. A
                                        ' TaskFinishAfter handler can therefore run before the
                                        ' bar, label and parent form have been updated.
                                        Me.isProcessRunning = False
                                        OnTaskFinishAfter(New EventArgs)
                                    End Sub)
        Me.isProcessRunning = True
        execThread.Start()
        ' The worker records its own id before building its ProgressEventArgs, so this
        ' assignment only repeats it.
        If execThread.IsAlive Then nThreadId = execThread.ManagedThreadId
    End Sub

    ''' <summary>
    ''' Perform the whole process (deligate to the system default threading system).
    ''' </summary>
    Private Function DoWork() As Object
        ' The event args carry the worker's thread id, which the worker recorded just before
        ' calling DoWork.
        Dim e As New ProgressEventArgs(Me, nThreadId)
        Try
            If IsManagedTask_v Then
                'Raise TaskManaged event
                OnTaskManaged(e)
                ' The handler's e.Cancel replaces whatever CancelTask set. In TaskManaged mode, a
                ' cancel request shows up in the finish message only if the handler passes it on
                ' through e.Cancel.
                cancel = e.Cancel
                _Result = e.Result
            Else
                'Raise Task event
                OnTask()
                _Result = True
            End If
        Catch ex As Exception
            ' _Error holds only this run's exception, while errors_v collects the same exception
            ' for the Errors and ErrCount properties.
            _Error = ex
            errors_v.Add(ex)
            ZErrMessage(ex, "ProgressThread.DoWork", True)
            _Result = False
            ' Any exception counts as a cancelled run: the result is False, and the TaskFinish
            ' raised here carries the exception and Cancel=True.
            e.Cancel = True
            cancel = e.Cancel
            OnTaskFinish(New ProgressFinishEventArgs(_Result, ex, errors_v, e.Cancel))
        Finally
            ' On a failure TaskFinish fires once, from the Catch with the exception. On success it
            ' fires once, from here.
            If _Error Is Nothing Then OnTaskFinish(New ProgressFinishEventArgs(_Result, Nothing, errors_v, e.Cancel))
        End Try
        ' Start ignores this return value; callers see the outcome through TaskFinish or through
        ' the event args.
        Return _Result
    End Function

    <Browsable(False)>
    Public ReadOnly Property Errors As List(Of Exception)
        Get
            ' Returns the live list for the current or last run, not a copy.
            Return errors_v
        End Get
    End Property

    Public ReadOnly Property ErrCount As Integer
        Get
            ' Reads the same list as Errors, so after a failed run it is 1.
            Return errors_v.Count
        End Get
    End Property
#Region "Events"

    Public Event Task(sender As Object, e As EventArgs)

    Protected Overridable Sub OnTask()
        RaiseEvent Task(Me, New EventArgs)
    End Sub

    Public Event TaskFinishAfter As EventHandler

    Protected Overridable Sub OnTaskFinishAfter(e As EventArgs)
        ' Raised on the worker thread after IsRunning has turned False, so handlers must marshal
        ' any UI access themselves.
        RaiseEvent TaskFinishAfter(Me, e)
    End Sub
    Public Event TaskManaged(sender As Object, e As ProgressEventArgs)

    Protected Overridable Sub OnTaskManaged(e As ProgressEventArgs)
        RaiseEvent TaskManaged(Me, e)
    End Sub

    Public Event TaskFinish(sender As Object, e As ProgressFinishEventArgs)

    ' Invokes the delegates. 
    Protected Overridable Sub OnTaskFinish(e As ProgressFinishEventArgs)
        ' Invoke is synchronous, so the worker waits until the timer has stopped and the counter
        ' label is final before TaskFinish is raised.
        If Me.InvokeRequired Then
            Me.Invoke(New System.Action(Sub()
                                            Timer1.Stop()
                                            ' The counter shows at least 100: with i = 40 it reads
                                            ' "100", and with i = 250 it reads "250".
                                            If AutoCounter Then lblCounter.Text = Math.Max(i, 100)
                                        End Sub))
        Else
            Timer1.Stop()
            If AutoCounter Then lblCounter.Text = Math.Max(i, 100)
        End If
        ' Raised on whichever thread called this method, which is the worker thread when called
        ' from DoWork. Handlers must marshal UI work.
        RaiseEvent TaskFinish(Me, e)
    End Sub
#End Region

    Dim cancel As Boolean = False
    <Browsable(False)>
    Public ReadOnly Property CancellationPending() As Boolean
        Get
            ' The job can poll this while it runs to see whether CancelTask was called.
            Return cancel
        End Get
    End Property

    ''' <summary>
    ''' Cancel the process.
    ''' Call this method if you want to cancel the control process.
    ''' This does not abort or terminate the main process and any 
    ''' other threads accessing the backend process that is already working.
    ''' </summary>
    Public Sub CancelTask()
        ' Only sets the shared flag; the worker thread keeps running until the job itself checks
        ' CancellationPending and returns. A call while no task is running has no effect.
        If Me.IsRunning Then cancel = True
    End Sub


    Private IsManagedTask_v As Boolean = True
    <Description("True - Perform the TaskManaged event. False - Perform the Task event."),
     DefaultValue(True)>
    Public Property IsManagedTask As Boolean
        Get
            Return IsManagedTask_v
        End Get
        Set(ByVal value As Boolean)
            ' Read by DoWork on the worker thread to choose between TaskManaged and Task, so it
            ' must be set before Start.
            IsManagedTask_v = value
        End Set
    End Property


    Friend Sub SetMessage(pMessage As String)
        ' These Friend helpers touch the labels and bar directly, so they need to be called on the
        ' UI thread.
        Me.LabelProgress.Text = pMessage
    End Sub

    Friend Sub AppendDescription(ByVal pAdditionalDescription As String)
        LabelProgress.Text += pAdditionalDescription
    End Sub
    Friend Function GetValue() As Integer
        Return ProgressBar1.Value
    End Function

    Friend Function TimeDiff() As TimeSpan
        ' startTime is set by the worker just before DoWork, so this measures elapsed time from
        ' the thread's start. Before any run it is measured from the default Date value.
        Dim execTime As TimeSpan = DateTime.Now.Subtract(startTime)
        Return execTime
    End Function

    Private Argument_v As Object = Nothing
    ReadOnly Property Argument() As Object
        Get
            ' Holds the value passed to Start, so Task and TaskManaged handlers can read their
            ' input from the control.
            Return Argument_v
        End Get
    End Property

    Private FinishMessage_v As String = "Finish with success!"
    <Description("This message will be displayed at end of the task."),
     DefaultValue("Finish with success!")>
    Public Property FinishMessage() As String
        Get
            Return FinishMessage_v
        End Get
        Set(value As String)
            ' An empty string leaves the label unchanged at finish, because the finish step only
            ' writes it when the length is above zero.
            FinishMessage_v = value
        End Set
    End Property

    Private FinishValueApply_v As Boolean = True
    <Description("True - Always apply max value at the end of task."),
    DefaultValue(True)>
    Public Property FinishValueApply() As Boolean
        Get
            Return FinishValueApply_v
        End Get
        Set(value As Boolean)
            ' When True, the bar jumps to Maximum at finish even if the job stopped stepping
            ' early.
            FinishValueApply_v = value
        End Set
    End Property

    Private ParentFormLock_v As Boolean = True
    <Description("True - Stop teporarily all closing mesure of parent form when start."),
    DefaultValue(True)>
    Public Property ParentFormLock() As Boolean
        Get
            Return ParentFormLock_v
        End Get
        Set(value As Boolean)
            ' Checked both at Start and in the finish step, so changing it mid-run changes whether
            ' the parent form gets restored.
            ParentFormLock_v = value
        End Set
    End Property

    Private ProgressHeight_v As Integer = 10
    <Description("The height of progress-thermo. (Between 8 - 25)"),
    DefaultValue(10)>
    Public Property ProgressHeight() As Integer
        Get
            Return ProgressHeight_v
        End Get
        Set(value As Integer)
            ' Values outside 8 to 25 fall back to 10, so setting 30 gives a 10-pixel bar; the
            ' height is applied at once.
            If value < 8 Or value > 25 Then value = 10
            ProgressHeight_v = value
            ProgressBar1.Height = ProgressHeight_v
        End Set
    End Property

    <Description("The step to be used to increase the value of progress-thermo."),
    DefaultValue(10)>
    Public Property Increment() As Integer
        Get
            Return ProgressBar1.Step
        End Get
        Set(value As Integer)
            ' Out-of-range steps fall back to 10, so -5 and 150 both become 10; the value is
            ' stored directly in the bar's Step.
            If value < 0 Or value > 100 Then value = 10
            ProgressBar1.Step = value
        End Set
    End Property

    Friend Sub DoPerformStep()
        ' When the bar is already full, it wraps back to Minimum before stepping, so repeated
        ' calls cycle rather than sticking at the end.
        If ProgressBar1.Value = ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar1.PerformStep()
        ' Update forces an immediate repaint, so the step shows even if the UI thread's message
        ' loop is busy.
        ProgressBar1.Update()
    End Sub

    '''''
    ''' Control Base accessor
    '''''''''''''''''''''''''''
    <Browsable(False)>
    Public Overloads Property AutoScroll As Boolean
        Get
            ' Each of these Overloads properties hides the base member for code typed as
            ' ProgressThread: the getter reads the base value and the empty setter discards
            ' assignments. Through a Control-typed reference the base property is still used.
            Return MyBase.AutoScroll
        End Get
        Set(value As Boolean)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoScrollMargin As Drawing.Size
        Get
            Return MyBase.AutoScrollMargin
        End Get
        Set(value As Drawing.Size)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoScrollMinSize As Drawing.Size
        Get
            Return MyBase.AutoScrollMinSize
        End Get
        Set(value As Drawing.Size)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoSize As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(value As Boolean)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoSizeMode As AutoSizeMode
        Get
            Return MyBase.AutoSizeMode
        End Get
        Set(value As AutoSizeMode)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoValidate As AutoValidate
        Get
            Return MyBase.AutoValidate
        End Get
        Set(value As AutoValidate)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property CausesValidation As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(value As Boolean)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property UseWaitCursor As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(value As Boolean)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property ImeMode As ImeMode
        Get
            Return MyBase.ImeMode
        End Get
        Set(value As ImeMode)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property Padding As Padding
        Get
            Return MyBase.Padding
        End Get
        Set(value As Padding)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property RightToLeft As RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(value As RightToLeft)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property MinimumSize As Drawing.Size
        Get
            Return MyBase.MinimumSize
        End Get
        Set(value As Drawing.Size)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property MaximumSize As Drawing.Size
        Get
            Return MyBase.MaximumSize
        End Get
        Set(value As Drawing.Size)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property Margin As Padding
        Get
            Return MyBase.Margin
        End Get
        Set(value As Padding)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property Font As Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Drawing.Font)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property Cursor As Windows.Forms.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(value As Windows.Forms.Cursor)

        End Set
    End Property


    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Overloads Property TabStop As Boolean
        Get
            ' Always False, so the control never takes keyboard focus through Tab.
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property ContextMenuStrip As ContextMenuStrip
        Get
            Return MyBase.ContextMenuStrip
        End Get
        Set(value As ContextMenuStrip)

        End Set
    End Property

    Private AutoCounter_v As Boolean = True
    <Description("True - Display automatocally the auto-counter when performing the given task."),
    DefaultValue(True)>
    Public Property AutoCounter() As Boolean
        Get
            ' Checked when Start runs and again when the finish step writes the counter label.
            Return AutoCounter_v
        End Get
        Set(value As Boolean)
            AutoCounter_v = value
        End Set
    End Property

    Private AutoCounterColor_v As Color = Color.Black
    <Description("ForeColor of the auto-counter."),
    DefaultValue(GetType(Color), "Black")>
    Public Property AutoCounterColor() As Color
        Get
            ' The getter puts the stored color back onto the label if something changed it, then
            ' returns the label's color.
            If lblCounter.ForeColor <> AutoCounterColor_v Then lblCounter.ForeColor = AutoCounterColor_v
            Return lblCounter.ForeColor
        End Get
        Set(value As Color)
            AutoCounterColor_v = value
            lblCounter.ForeColor = value
        End Set
    End Property

    Private AutoCounterSpeed_v As Integer = 30
    <Description("The speed of auto-counter interval in millisecs (small value is faster)."),
    DefaultValue(30)>
    Public Property AutoCounterSpeed() As Integer
        Get
            ' Like AutoCounterColor, the getter puts the stored interval back onto the timer
            ' before returning it.
            If Timer1.Interval <> AutoCounterSpeed_v Then Timer1.Interval = AutoCounterSpeed_v
            Return Timer1.Interval
        End Get
        Set(value As Integer)
            AutoCounterSpeed_v = value
            Timer1.Interval = value
        End Set
    End Property

    Private AutoCounterIncrement_v As Integer = 10
    <Description("The increment to be done by the auto-counter."),
    DefaultValue(10)>
    Public Property AutoCounterIncrement() As Integer
        Get
            Return AutoCounterIncrement_v
        End Get
        Set(value As Integer)
            ' Read on every timer tick, so a change takes effect during a run.
            AutoCounterIncrement_v = value
        End Set
    End Property

    Dim i As Integer = 0

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' With the defaults (30 ms interval, increment 10) the counter grows by roughly 330 per
        ' second. Once IsRunning is False, the next tick stops the timer instead of updating the
        ' label.
        i += AutoCounterIncrement_v
        If IsRunning Then
            lblCounter.Text = i.ToString
        Else
            Timer1.Stop()
        End If
    End Sub

    Private Sub ProgressThread_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The timer is stopped before it is disposed, so no further ticks reach the labels of a
        ' disposed control.
        Timer1.Enabled = False
        Timer1.Dispose()
    End Sub

    Private Sub ProgressThread_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        resetProgBarSize()
    End Sub

    Private Sub resetProgBarSize()
        ProgressBar1.Height = ProgressHeight
        ' Stretches the bar to leave a 10-pixel right margin: a control 300 wide with the bar at
        ' Left 20 gives a width of 270.
        ProgressBar1.Width = Me.Width - ProgressBar1.Left - 10
    End Sub

#Region "Experiment"

    Private Sub expriment()

        ' Application.ThreadException receives unhandled exceptions raised on Windows Forms UI
        ' threads. The handler below shows them in a message box.
        AddHandler Application.ThreadException, AddressOf Application_ThreadException
        Dim w As New Reports.WinTable(Nothing, 0, Reports.WinTable.eWaitWindType.WaitWind)


        Dim threadStart = New System.Threading.ThreadStart(AddressOf w.ToBlank)

        ' Runs the WinTable's ToBlank method on a separate thread.
        Dim instance = New System.Threading.Thread(threadStart)
        Try
            instance.Start()
            If instance.IsAlive Then

            End If
            Select Case instance.ThreadState
                Case System.Threading.ThreadState.Aborted
                Case System.Threading.ThreadState.AbortRequested
                Case System.Threading.ThreadState.Background
                Case System.Threading.ThreadState.Running
                Case System.Threading.ThreadState.Stopped
                Case System.Threading.ThreadState.StopRequested
                Case System.Threading.ThreadState.Suspended
                Case System.Threading.ThreadState.SuspendRequested
                Case System.Threading.ThreadState.Unstarted
                Case System.Threading.ThreadState.WaitSleepJoin
            End Select
        Catch ex As System.Threading.ThreadStateException

            ' On a ThreadStateException, a thread that is still alive is aborted.
            If instance.IsAlive Then instance.Abort()
            If instance.ThreadState = System.Threading.ThreadState.Aborted Then
                If instance.IsAlive Then
                Else
                End If
            End If

        Finally
        End Try
    End Sub

    Private Shared Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        ' Shows the full exception text, including its stack trace, in a plain message box.
        MessageBox.Show("Send the following support: " + e.Exception.ToString())
    End Sub
#End Region

    ''' <summary>
    ''' This class demonstrates how to handle the 
    ''' ThreadException event.
    ''' </summary>

    Friend Class CustomExceptionHandler
        ''' <summary>
        ''' Handles the thread exception.
        ''' </summary>
        Public Shared Sub OnThreadException(ByVal sender As Object, _
            ByVal t As System.Threading.ThreadExceptionEventArgs)


            ' Abort ends the application. Retry and Ignore both return and let the application
            ' continue.
            Dim result As DialogResult = ShowThreadExceptionDialog(t.Exception)
            If result = DialogResult.Abort Then
                Application.[Exit]()
            End If
        End Sub

        ''' <summary>
        ''' Creates and displays the error message.
        ''' </summary>
        Private Shared Function ShowThreadExceptionDialog(ByVal e As Exception) As DialogResult
            ' The dialog text is built from the exception's type name, message and stack trace,
            ' each separated by blank lines.
            Dim errorMsg As String = "An error occurred.  Please contact the adminstrator with the following information:" + ControlChars.CrLf + ControlChars.CrLf

            errorMsg = errorMsg + "Exception Type: " + e.[GetType]().Name + ControlChars.CrLf + ControlChars.CrLf

            errorMsg = errorMsg + e.Message + ControlChars.CrLf + ControlChars.CrLf
            errorMsg = errorMsg + "Stack Trace: " + ControlChars.CrLf
            errorMsg = errorMsg + e.StackTrace
            Return MessageBox.Show(errorMsg, "Application Error", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
        End Function
    End Class

End Class
End Namespace
