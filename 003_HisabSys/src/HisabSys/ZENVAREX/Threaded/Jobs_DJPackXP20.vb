Imports System.ComponentModel
Imports System.Threading

Namespace HisabSys.ZENVAREX.Threaded
    ''' <summary>
    ''' Class to create and start threads, Custom eventArgs inside.
    ''' </summary>
    ''' <example>
    ''' [code VB.net]
    '''       Dim T1 As New ZENVAREX.Threaded.ThreadedBase(ParentFrmMain)
    '''       AddHandler T1.Task, AddressOf ThreadedBaseTest
    '''       AddHandler T1.TaskFinish, AddressOf ThreadedBaseTestOnFinish
    '''       T1.Start()
    ''' [/code]
    ''' </example>
    ''' <remarks>
    ''' Date: 30.01.2006
    ''' Version: XP20
    ''' </remarks>
    Public Class ThreadedBase
        ''' <summary>
        ''' When True, the running state is mirrored into oLIB.oIsThreadedSysAlive each time it
        ''' changes.
        ''' </summary>
        Private SysFormLock As Boolean

        Private Form_v As Form = Nothing
        Private ParentFormLock_v As Boolean
        Private bControlBox As Boolean

        Private TerminateTaskAtError_v As Boolean
        Friend ReadOnly Property ParentForm() As Form
            Get
                Return Form_v
            End Get
        End Property

        <System.ComponentModel.Description("True - Stop teporarily all closing mesure of parent form when start.")> _
        Public ReadOnly Property ParentFormLock() As Boolean
            Get
                Return ParentFormLock_v
            End Get
        End Property

        <System.ComponentModel.Description("True - Terminate task whenever occur any error.")> _
        Public ReadOnly Property TerminateTaskAtError() As Boolean
            Get
                Return TerminateTaskAtError_v
            End Get
        End Property

        Public ReadOnly Property LastError() As Exception
            Get
                Return _Error
            End Get
        End Property

        Private isProcessRunning As Boolean = False
        Public ReadOnly Property IsRunning() As Boolean
            Get
                Return isProcessRunning
            End Get
        End Property

        ''' <summary>
        ''' Only for windows form application.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal prntForm As Form, Optional ByVal bFrmLock As Boolean = False, Optional ByVal bTerminateTask As Boolean = True, Optional ByVal bSysLock As Boolean = False)
            Form_v = prntForm
            ParentFormLock_v = bFrmLock
            TerminateTaskAtError_v = bTerminateTask
            SysFormLock = bSysLock
        End Sub

        Private m_ThreadResult As IAsyncResult
        Friend m_Args As List(Of Object)

        ''' <summary>
        ''' The job runs on a thread-pool thread through the delegate's BeginInvoke, and
        ''' WorkComplete is the callback. There is no running check here, so a second Start while
        ''' busy queues another DoWork that waits at its SyncLock.
        ''' </summary>
        Public Overridable Sub Start(ByVal ParamArray args() As Object)
            Dim runArgs As New List(Of Object)
            If args IsNot Nothing Then
                If args.Length > 0 Then
                    runArgs.AddRange(args)
                End If
            End If
            Dim worker As New FunctionInvoker(Of Object)(Function()
                                                             SyncLock Me
                                                                 ' Reset on each run so a cancel request from an earlier run does not carry over.
                                                                 cancel = False
                                                                 m_Args = runArgs
                                                                 Return DoWork()
                                                             End SyncLock
                                                         End Function)
            ' The delegate itself is passed as the async state because WorkComplete must call
            ' EndInvoke on this same delegate instance.
            m_ThreadResult = worker.BeginInvoke(AddressOf WorkComplete, worker)
        End Sub

        Private numberToCompute As Integer = 100
        Private highestPercentageReached As Integer = 0
        ''' <summary>
        ''' Returns progress as a percentage of numberToCompute (100), so GetProgress(37) returns 37
        ''' and GetProgress(150) returns 150; nothing clamps it. Only the highest value seen is
        ''' kept, but the current value is what is returned.
        ''' </summary>
        Public Function GetProgress(ByVal n As Integer) As Integer
            Dim p As Integer = CInt(n / CSng(numberToCompute) * 100)
            If p > highestPercentageReached Then highestPercentageReached = p
            Return p
        End Function

        Private cancel As Boolean = False
        <Browsable(False)> _
        Public ReadOnly Property CancellationPending() As Boolean
            Get
                Return cancel
            End Get
        End Property

        ''' <summary>
        ''' Only sets a flag while running. The Task handler must poll CancellationPending, because
        ''' nothing is interrupted.
        ''' </summary>
        Public Sub CancelTask()
            If Me.IsRunning Then
                cancel = True
            End If
        End Sub

        Public Event Task As TaskEventHandler
        Public Delegate Sub TaskEventHandler(ByVal sender As Object, ByVal e As ThreadedEventArgs)
        Protected Overridable Sub OnTask(ByVal e As ThreadedEventArgs)
            RaiseEvent Task(Me, e)
        End Sub

        Private _Result As Object
        Private _Error As Exception
        ''' <summary>
        ''' Runs on the pool thread. ParentForm must not be Nothing, since it is used without a
        ''' check.
        ''' </summary>
        Private Function DoWork() As Object
            'Re-entrancy sync lock command.
            'Avoid same code repeated by same thread simultainiosly.
            SyncLock Me
                ' From the pool thread InvokeRequired is normally True, so the lock is only posted
                ' and may take effect after the task has begun. The ControlBox state is read on
                ' the UI thread and restored later in WorkComplete.
                If ParentForm.InvokeRequired Then
                    ParentForm.BeginInvoke(New Action(Sub()
                                                          If ParentFormLock Then
                                                              bControlBox = ParentForm.ControlBox
                                                              ParentForm.ControlBox = False
                                                              ParentForm.Enabled = False
                                                          End If
                                                      End Sub))
                Else
                    If ParentFormLock Then
                        bControlBox = ParentForm.ControlBox
                        ParentForm.ControlBox = False
                        ParentForm.Enabled = False
                    End If
                End If
                isProcessRunning = True
                If SysFormLock Then oLIB.oIsThreadedSysAlive = Me.IsRunning
                ' The handler reports back through e.Result and e.Cancel.
                Dim e As New ThreadedEventArgs(ParentForm, m_Args)
                Try
                    OnTask(e)
                    ' CancellationPending now reflects whatever the handler left in e.Cancel.
                    cancel = e.Cancel
                    _Result = e.Result
                Catch ex As Exception
                    _Error = ex
                    Call oLIB.ZErrMessage(ex, "ThreadedBase", True)
                    If TerminateTaskAtError Then
                        isProcessRunning = False
                        If SysFormLock Then oLIB.oIsThreadedSysAlive = Me.IsRunning

                        _Result = False
                        e.Cancel = True
                        cancel = e.Cancel
                    End If
                End Try
                ' For a form other than the main form that is not locked, the system flag is
                ' cleared as soon as the task body ends, not in WorkComplete.
                If SysFormLock Then If Me.ParentForm IsNot HisabSys.SystemData.Master.MainForm Then If ParentFormLock = False Then oLIB.oIsThreadedSysAlive = False

                ' Console.Beep blocks for its 500 ms, and it runs while the lock is still held.
                Console.Beep(440, 500)
            End SyncLock
            Return _Result
        End Function

        ''' <summary>
        ''' Called on the pool thread. It re-enters itself on the UI thread through the synchronous
        ''' Invoke, so restoring the form and raising TaskFinish always happen there. If the form has
        ''' no handle (disposed, or closed) nothing below runs: TaskFinish is not raised and the
        ''' running flag stays as DoWork left it.
        ''' </summary>
        Private Sub WorkComplete(ByVal results As IAsyncResult)
            If ParentForm.IsHandleCreated Then
                If ParentForm.InvokeRequired Then
                    ParentForm.Invoke(New MethodInvokerDelegate(Of IAsyncResult)(AddressOf WorkComplete), New Object() {results})
                Else
                    Try
                        Dim worker As FunctionInvoker(Of Object) = CType(results.AsyncState, FunctionInvoker(Of Object))
                        ' EndInvoke pairs with BeginInvoke and rethrows any exception that escaped
                        ' DoWork.
                        _Result = worker.EndInvoke(results)
                    Catch ex As Exception
                        _Error = ex
                        Call oLIB.ErrMessage(ex, "ThreadedBase", SystemData.Master.z_user)
                    End Try
                    If _Error IsNot Nothing Then
                    End If
                    ' The form is restored before TaskFinish, so finish handlers see an enabled
                    ' form.
                    If ParentFormLock Then
                        ParentForm.ControlBox = bControlBox
                        ParentForm.Enabled = True
                    End If
                    Call OnTaskFinish()
                    ' Cleared after TaskFinish, so finish handlers still see IsRunning as True.
                    isProcessRunning = False
                    If SysFormLock Then oLIB.oIsThreadedSysAlive = Me.IsRunning
                End If
            End If
        End Sub

        Event TaskFinish As TaskFinishEventHandler
        Delegate Sub TaskFinishEventHandler()
        Protected Overridable Sub OnTaskFinish()
            RaiseEvent TaskFinish()
        End Sub
        Private Delegate Function FunctionInvoker(Of T)() As T
        Private Delegate Sub MethodInvokerDelegate(Of T)(ByVal parameter1 As T)
    End Class

    ''' <summary>
    ''' Always bound to the main form. It never locks that form and always mirrors its state into
    ''' oLIB.oIsThreadedSysAlive.
    ''' </summary>
    Public Class ThreadedSys
        Inherits ThreadedBase

        Public Sub New(Optional ByVal bTerminateTask As Boolean = True)
            MyBase.New(HisabSys.SystemData.Master.MainForm, False, bTerminateTask, True)
        End Sub
    End Class

    ''' <summary>
    ''' Class to create and start threads.
    ''' </summary>
    ''' <example>
    ''' <code language="VB.net">
    '''        ' Declare variables.
    '''        Dim myTestThread As JobPool
    '''        
    '''        Private AddressOf JobPool_Tasks()
    '''            Dim tNow As DateTime = DateTime.Now
    '''            Console.WriteLine(ParentForm.Text & " Threaded Event  US: " & tNow.ToString("dd MMM-yyyy hh:mm:ss tt") )
    '''        End Sub
    ''' </code>
    ''' </example>
    ''' <remarks>
    ''' Date: 30.01.2006
    ''' Version: XP20
    ''' </remarks>

    Public Class JobPoolAtForm
        Inherits JobPool

        Private Form_v As Form = Nothing
        Private ParentFormLock_v As Boolean
        Private bControlBox As Boolean

        Public ReadOnly Property ParentForm() As Form
            Get
                Return Form_v
            End Get
        End Property

        <System.ComponentModel.Description("True - Stop teporarily all closing mesure of parent form when start.")> _
        Public ReadOnly Property ParentFormLock() As Boolean
            Get
                Return ParentFormLock_v
            End Get
        End Property

        ''' <summary>
        ''' Only for windows form application.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal prntForm As Form, Optional ByVal bFrmLock As Boolean = True)
            MyBase.New()
            Form_v = prntForm
            ParentFormLock_v = bFrmLock
        End Sub

        ''' <summary>
        ''' Touches the form directly, so it must be called on the form's thread. Without a form
        ''' nothing starts.
        ''' </summary>
        Public Overrides Sub Start()
            If Me.ParentForm Is Nothing Then Exit Sub
            If ParentFormLock Then
                bControlBox = ParentForm.ControlBox
                ParentForm.ControlBox = False
                ParentForm.Enabled = False
            End If
            MyBase.Start()
        End Sub

        ''' <summary>
        ''' Runs on a pool thread after the base has raised Task and caught any error, so the form
        ''' is restored even when the task fails. The restore is posted, so IsRunning is already
        ''' False by the time it happens.
        ''' </summary>
        Protected Overrides Sub DoWork()
            MyBase.DoWork()
            If ParentForm.InvokeRequired Then
                ParentForm.BeginInvoke(New Action(Sub()
                                                      If ParentFormLock Then
                                                          ParentForm.ControlBox = bControlBox
                                                          ParentForm.Enabled = True
                                                          ParentForm.Activate()
                                                      End If
                                                  End Sub))
            Else
                If ParentFormLock Then
                    ParentForm.ControlBox = bControlBox
                    ParentForm.Enabled = True
                    ParentForm.Activate()
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Class to create and start threads.
    ''' </summary>
    ''' <example>
    ''' <code language="VB.net">
    '''        ' Declare variables.
    '''        Dim myTestThread As JobPool
    '''        
    '''        Private AddressOf JobPool_Tasks()
    '''            Dim tNow As DateTime = DateTime.Now
    '''            Console.WriteLine(ParentForm.Text & " Threaded Event  US: " & tNow.ToString("dd MMM-yyyy hh:mm:ss tt") )
    '''        End Sub
    ''' </code>
    ''' </example>
    ''' <remarks>
    ''' Date: 30.01.2006
    ''' Version: XP20
    ''' </remarks>

    Public Class JobBase

        Private LastError_v As Exception = Nothing
        Public ReadOnly Property LastError() As Exception
            Get
                Return LastError_v
            End Get
        End Property

        ''' <summary>
        ''' A flag that indicates whether a cancellation request has been received.
        ''' </summary>
        ''' <remarks></remarks>
        Private cancel As Boolean = False

        ''' <summary>
        ''' A property that indicates whether a cancellation request has been received.
        ''' Your DoWork function should check this property periodically and cancel all work 
        ''' if it returns True. Then method should also set the Cancelled property to True,
        ''' so users can tell that the work was not completed.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property CancellationPending() As Boolean
            Get
                Return cancel
            End Get
        End Property

        ''' <summary>
        ''' Request cancellation of a worker thread. Cancellation request are processed by the DoWork method.
        ''' Your DoWork function should check CancellationPending periodically and cancel all work 
        ''' if it returns True. Then method should also set the Cancelled property to True,
        ''' so users can tell that the work was not completed.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub CancelTask()
            If Me.IsRunning Then
                cancel = True
            End If
        End Sub

        Private isProcessRunning As Boolean = False
        Public ReadOnly Property IsRunning() As Boolean
            Get
                Return isProcessRunning
            End Get
        End Property

        Friend m_Args As List(Of Object)
        ''' <summary>
        ''' Refuses a second run while one is active. The flags are set before the thread starts, so
        ''' a call right after this one already sees IsRunning.
        ''' </summary>
        Public Overridable Sub Start(ByVal ParamArray args() As Object)
            If isProcessRunning Then
                MessageBox.Show("A process is already running.")
                Exit Sub
            End If
            LastError_v = Nothing
            isProcessRunning = True
            cancel = False
            m_Args = New List(Of Object)
            If args IsNot Nothing Then
                If args.Length > 0 Then
                    m_Args.AddRange(args)
                End If
            End If
            ' A plain Thread is a foreground thread, so the process does not exit until the task
            ' returns.
            Dim t As New Thread(Sub() Call DoWork())
            t.Start()
        End Sub

        ''' <summary>
        ''' Errors are shown and kept in LastError, and the running flag is cleared either way. Task
        ''' has no parameters, so handlers reach the start arguments only through m_Args.
        ''' </summary>
        Protected Overridable Sub DoWork()
            Try
                OnTask()
            Catch ex As Exception
                LastError_v = ex
                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
            isProcessRunning = False
        End Sub

        Public Event Task()
        Protected Overridable Sub OnTask()
            RaiseEvent Task()
        End Sub

    End Class

    ''' <summary>
    ''' Class to create and start threads.
    ''' </summary>
    ''' <example>
    ''' <code language="VB.net">
    '''        ' Declare variables.
    '''        Dim myTestThread As JobPool
    '''        
    '''        Private AddressOf JobPool_Tasks()
    '''            Dim tNow As DateTime = DateTime.Now
    '''            Console.WriteLine(ParentForm.Text & " Threaded Event  US: " & tNow.ToString("dd MMM-yyyy hh:mm:ss tt") )
    '''        End Sub
    ''' </code>
    ''' </example>
    ''' <remarks>
    ''' Date: 30.01.2006
    ''' Version: XP20
    ''' </remarks>

    Public Class JobAtForm
        Inherits JobBase

        Private Form_v As Form = Nothing
        Private ParentFormLock_v As Boolean
        Private bControlBox As Boolean

        Public ReadOnly Property ParentForm() As Form
            Get
                Return Form_v
            End Get
        End Property

        <System.ComponentModel.Description("True - Stop teporarily all closing mesure of parent form when start.")> _
        Public ReadOnly Property ParentFormLock() As Boolean
            Get
                Return ParentFormLock_v
            End Get
        End Property

        ''' <summary>
        ''' Only for windows form application.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal prntForm As Form, Optional ByVal bFrmLock As Boolean = True)
            MyBase.New()
            Form_v = prntForm
            ParentFormLock_v = bFrmLock
        End Sub

        ''' <summary>
        ''' Touches the form directly, so it must be called on the form's thread. Without a form
        ''' nothing starts.
        ''' </summary>
        Public Overrides Sub Start(ByVal ParamArray args() As Object)
            If Me.ParentForm Is Nothing Then Exit Sub
            If ParentFormLock Then
                bControlBox = ParentForm.ControlBox
                ParentForm.ControlBox = False
                ParentForm.Enabled = False
            End If
            MyBase.Start(args)
        End Sub

        ''' <summary>
        ''' Runs after the base has cleared IsRunning, so the posted restore happens once the job is
        ''' already reported finished.
        ''' </summary>
        Protected Overrides Sub DoWork()
            MyBase.DoWork()
            If ParentForm.InvokeRequired Then
                ParentForm.BeginInvoke(New Action(Sub()
                                                      If ParentFormLock Then
                                                          ParentForm.ControlBox = bControlBox
                                                          ParentForm.Enabled = True
                                                          ParentForm.Activate()
                                                      End If
                                                  End Sub))
            Else
                If ParentFormLock Then
                    ParentForm.ControlBox = bControlBox
                    ParentForm.Enabled = True
                    ParentForm.Activate()
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Class to create and start threads with ThreadPool property.
    ''' </summary>
    ''' <example>
    ''' Works only on windows vista, windows 7 or later versions.
    ''' <code language="VB.net">
    '''        Sub Main()
    '''            Console.WriteLine("Start CancelWithThreadPoolMiniSnippet()-", DateTime.Now.ToString())
    '''            ThreadPool.QueueUserWorkItem(AddressOf SomeTask, AddressOf ThreadedBaseTestOnFinish)
    '''            Console.WriteLine("Call is Done.")
    '''        End Sub
    '''        Sub SomeTask()
    '''            For i = 0 To 7
    '''                Thread.Sleep(5000000)
    '''                If cts.Token.IsCancellationRequested Then
    '''                    Return
    '''                End If
    '''                Console.Write(".")
    '''            Next
    '''        End Sub
    ''' </code>
    ''' </example>
    ''' <remarks>
    ''' Date: 30.01.2006
    ''' Version: XP20
    ''' </remarks>
    Public Class JobPool

        Private LastError_v As Exception = Nothing
        Public ReadOnly Property LastError() As Exception
            Get
                Return LastError_v
            End Get
        End Property

        Private isProcessRunning As Boolean = False
        Public ReadOnly Property IsRunning() As Boolean
            Get
                Return isProcessRunning
            End Get
        End Property

        Public m_WorkerMethod As MethodHandler
        Public Overridable Sub Start(ByVal workerMethod As MethodHandler)
            If isProcessRunning Then
            End If
            If workerMethod Is Nothing Then Throw New ArgumentNullException("WorkerMethod", "No method to execute has been specified.")
            m_WorkerMethod = workerMethod
            LastError_v = Nothing
            isProcessRunning = True
            ' DoCall invokes its argument, so each queued item runs the method it was started with.
            ThreadPool.QueueUserWorkItem(Sub(state) DoCall(workerMethod))
        End Sub
        ''' <summary>
        ''' Works only in windows vista, windows 7 or later versions. (TCancellationToken() does not found in earlier versions)
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub CancelWithThreadPoolMiniSnippet()
            ' Cancel is requested right after queueing, so DoSomeWork returns at its first token
            ' check.
            Dim cts As New CancellationTokenSource()
            ThreadPool.QueueUserWorkItem(AddressOf DoSomeWork, cts.Token)
            cts.Cancel()
        End Sub

        Public Shared Sub DoSomeWork(ByVal obj As Object)
            Dim token As CancellationToken = CType(obj, CancellationToken)
            ' Each pass spins 5,000,000 iterations before looking at the token, so cancellation is
            ' noticed only between spins.
            For i As Integer = 0 To 1000000
                Thread.SpinWait(5000000)
                If token.IsCancellationRequested Then
                    Return
                End If
            Next
        End Sub
        Private Sub eg3()
            Dim cts As New CancellationTokenSource
            Dim tok As CancellationToken = cts.Token
            Dim mc1 As New MyCancelableObject
            Dim mc2 As New MyCancelableObject
            Dim mc3 As New MyCancelableObject
            ' Registered callbacks run inside cts.Cancel, on the thread that calls it.
            tok.Register(Sub() mc1.Cancel())
            tok.Register(Sub() mc2.Cancel())
            tok.Register(Sub() mc3.Cancel())
            cts.Cancel()
        End Sub
        Private Class MyCancelableObject
            Public Sub Cancel()
            End Sub
        End Class


        Protected Overridable Sub DoCall(ByVal workerMethod As MethodHandler)
            Try
                workerMethod.Invoke()
            Catch ex As Exception
                LastError_v = ex
                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
            isProcessRunning = False
        End Sub

        Public Overridable Sub Start()
            ' A call while running is ignored without notice.
            If isProcessRunning Then Exit Sub
            LastError_v = Nothing
            isProcessRunning = True
            ThreadPool.QueueUserWorkItem(AddressOf DoWork)
        End Sub

        ''' <summary>
        ''' Errors are shown and kept in LastError, and the running flag is cleared either way.
        ''' </summary>
        Protected Overridable Sub DoWork()
            Try
                RaiseEvent Task()
            Catch ex As Exception
                LastError_v = ex
                MessageBox.Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
            isProcessRunning = False
        End Sub

        Public Event Task()

    End Class
End Namespace
