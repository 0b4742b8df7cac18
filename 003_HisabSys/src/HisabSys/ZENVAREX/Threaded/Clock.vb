Namespace HisabSys.ZENVAREX.Threaded
#Region " MY RUNNING TIME TRACKER "
''' <summary>  Create and set label.text  with formated ClockTime.
''' </summary>
Public Class Clock
#Region " MEMBERS "
    ''' <summary> xControlToInvokeCallBAck to Change.
    ''' </summary>
    Private c As Object = Nothing
    ''' <summary> Form used to invoke the update of the ToolStripStatusLabel.
    ''' </summary>
    Private frm As Form = Nothing
    ''' <summary> Object TimePause Lock.
    ''' </summary>
    Private messagesLock As New Object
    ''' <summary>  Background worker raising the Task event.
    ''' </summary>
    Private o As New ThreadedBase(SystemData.Master.MainForm, False, True, False)
#End Region
#Region " CONSTRUCTORS "
    ''' <summary> Create NewInstance of Running NetClockTime.
    ''' </summary>
    ''' <param name="control"> xControlToInvokeCallBAck to Display ClockTime on.
    ''' </param>
    Public Sub New(ByVal control As Windows.Forms.Control, Optional ByVal b12Hrs As Boolean = True)
        MyBase.New()
        c = control
        is12Hrs = b12Hrs
    End Sub
    Public Sub New(ByVal control As Windows.Forms.ToolStripStatusLabel, Optional ByVal b12Hrs As Boolean = True)
        MyBase.New()
        c = control
        is12Hrs = b12Hrs
        ' The label must already have an Owner. FindForm may still be Nothing, and then the main
        ' form invokes the update.
        frm = control.Owner.FindForm
        If frm Is Nothing Then frm = SystemData.Master.MainForm
    End Sub
#End Region
#Region " UPDATE "
    Private is12Hrs As Boolean
    ''' <summary>  Sets the control text to the current time.
    ''' </summary>
    Private Sub UpdateTime()
        If c Is Nothing Then Return
        ' The lock serializes writes to c.Text. c is Object, so Text is late bound for either
        ' constructor's control.
        SyncLock (messagesLock)
            If is12Hrs Then
                ' The custom "t" gives only the first letter of the AM/PM designator, for example
                ' "3:05:09 P".
                c.Text = My.Computer.Clock.LocalTime.ToString("h:mm:ss t")
            Else
                ' "T" is the current culture's long time pattern.
                c.Text = My.Computer.Clock.LocalTime.ToString("T")
            End If
        End SyncLock
    End Sub
    ''' <summary> Task loop that calls UpdateTime() every 500 ms.
    ''' </summary>
    ''' <param name="sender" >As System.object = Sender of Raised Event.
    ''' </param>
    ''' <param name="e"> As ThreadedEventArgs = contains the Cancel flag.
    ''' </param>
    Private Sub TrackTime(ByVal sender As Object, ByVal e As ThreadedEventArgs)
        If c Is Nothing Then Return
        Dim bkgdWorker As ThreadedBase = CType(sender, ThreadedBase)
        While True
            'Check for a pending cancel request.
            If bkgdWorker.CancellationPending Then
                ' Cancel the asynchronous operation.
                e.Cancel = True
                Exit While
            End If
            Try
                If frm IsNot Nothing Then
                    ' Ticks are skipped until the form has a handle, because BeginInvoke needs
                    ' one.
                    If frm.IsHandleCreated Then
                        frm.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateTime))
                    End If
                Else
                    ' frm is Nothing only with the Control constructor, so c is a Control here.
                    ' Invoke blocks the loop until the UI thread runs UpdateTime.
                    c.Invoke(New MethodInvoker(AddressOf UpdateTime))
                End If
            Catch ex As Exception
                ' Any failure, such as a disposed form, stops the loop and marks the task
                ' cancelled.
                e.Cancel = True
                Exit While
            End Try
            System.Threading.Thread.Sleep(500)
        End While
    End Sub
#End Region
#Region " PUBLIC INTERFACE "
    ''' <summary> CallBAck Events Only a NewInstance Thread Started by Start Method.
    ''' </summary>
    Public Sub Start()
        AddHandler o.Task, New ThreadedBase.TaskEventHandler(AddressOf TrackTime)
        ' The loop runs on the ThreadedBase worker until Stop requests cancellation, which is
        ' checked once per 500 ms tick.
        o.Start()
    End Sub
    ''' <summary> CallBAck Ends Thread.
    ''' </summary>
    Public Sub [Stop]()
        o.CancelTask()
    End Sub
#End Region
End Class
#End Region
End Namespace
