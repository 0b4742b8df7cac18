' A modal wait dialog that starts a worker method asynchronously once the form is shown, then
' records the worker's result or exception and either closes itself with OK or, in wait-to-close
' mode, stays open in a finished state. OnShown starts the work on a pool thread. WorkComplete
' brings control back to the UI thread, stops the optional counter timer and collects the outcome.
' Progress text comes from the timer through UpdateByAutoCounter, from SetMessage when no timer
' runs, or from PerformStep. An optional click-through mode makes the window layered and
' transparent to mouse input when it loads.
Imports System.ComponentModel

Namespace HisabSys
Public Class ThermoForm

    Private _Parent As HisabSys.ZENVAREX.Thermo
    ''' <summary>
    ''' Filled by WorkComplete. If EndInvoke throws, _Result is left unchanged and _Error holds the
    ''' exception instead.
    ''' </summary>
    Friend _Result As Object
    Friend _Error As Exception

    Private m_ThreadResult As IAsyncResult
    Private m_WaitToClose As Boolean = False
    ''' <summary>
    ''' The delegate exists so that BeginInvoke and EndInvoke can run DoWork off the UI thread.
    ''' </summary>
    Private Delegate Function FunctionInvoker(Of T)() As T
    ''' <summary>
    ''' pWaitToClose keeps the dialog open after the work ends; pShowCloseButton shows or hides the
    ''' cancel button.
    ''' </summary>
    Public Sub New(ByVal pParent As HisabSys.ZENVAREX.Thermo, Optional ByVal pWaitToClose As Boolean = False, Optional ByVal pShowCloseButton As Boolean = True)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.CancelPWButton.Visible = pShowCloseButton
        m_WaitToClose = pWaitToClose
        _Parent = pParent
        ' Add any initialization after the InitializeComponent() call.


    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)

        Dim invoker As New FunctionInvoker(Of Object)(AddressOf DoWork)
        ' The invoker is passed as the async state so WorkComplete can recover that same delegate
        ' for EndInvoke. Starting here rather than in New means the window handle exists before
        ' WorkComplete calls Invoke.
        m_ThreadResult = invoker.BeginInvoke(AddressOf WorkComplete, invoker)

    End Sub

    Friend Function DoWork() As Object

        ' The worker receives this form as sender, so it can call SetMessage or Cancel, and
        ' returns its value through E.Result.
        Dim E As New ThermoEventArgs(_Parent, _Parent.m_Args)
        If _Parent.m_WorkerMethod Is Nothing = False Then
            _Parent.m_WorkerMethod.Invoke(Me, E)
        End If

        DoWork = E.Result
    End Function

    Private Sub WorkComplete(ByVal results As IAsyncResult)
        ' A disposed form can no longer be invoked on, so the result is dropped.
        If Me.IsDisposed Then Exit Sub
        If Me.InvokeRequired Then
            ' Re-enters this method on the UI thread with the same IAsyncResult.
            Me.Invoke(New HisabSys.ZENVAREX.Thermo.MethodInvokerDelegate(Of IAsyncResult)(AddressOf WorkComplete), results)
        Else
            ' The form's timer is stopped here, on its own thread: stopped from the worker's thread it
            ' changed the timer list that the dialog's message loop was reading.
            If Timer1 IsNot Nothing Then Timer1.Stop() ' the designer's Dispose releases it

            Try
                Dim fu As ThermoForm.FunctionInvoker(Of Object) = DirectCast(results.AsyncState, ThermoForm.FunctionInvoker(Of Object))
                ' EndInvoke rethrows any exception raised inside DoWork, which is then stored in
                ' _Error.
                Me._Result = fu.EndInvoke(results)
            Catch ex As Exception
                Me._Error = ex
            End Try
            ' The control box is enabled so the user closes the dialog manually. A 440 Hz beep
            ' sounds for 500 ms, and cancel is disabled so a finished run cannot report Cancel.
            If m_WaitToClose = True Then
                Me.ControlBox = True
                Console.Beep(440, 500)

                Me.CancelPWButton.Enabled = False
                Me.Text = "FINISHED!"
            Else
                ' The dialog's result ends it: under Mono a Close is refused while another modal window holds
                ' the X focus.
                Me.DialogResult = DialogResult.OK

            End If
        End If

    End Sub

    Friend Sub SetSpeed(ByVal nSpeed As Integer)
        'auto run speed for the progress bar
        If nSpeed < 1 Then nSpeed = 100
        lblProgBar1.ProgressBar.AutoRunSpeed = nSpeed
    End Sub

    Friend Sub SetMessage(ByVal pMessage As String)
        Me.Label1.Text = pMessage
        ' While a timer drives the counter, a message only changes the label; otherwise each
        ' message advances the counter once.
        If Not bStartTimer Then _
        UpdateByAutoCounter()

    End Sub

    Dim nCounter As Integer = 0 ' for lblProgBar1.progresstype = eProgressBarType.AutoRun
    Dim Timer1 As Timer = Nothing
    Dim bStartTimer As Boolean = False
    ''' <summary>
    ''' The mode is stored first. With None, no timer is created and bStartTimer stays False.
    ''' </summary>
    Friend Sub SetTimer(Optional ByVal autoCounter As eShowAutoCounter = eShowAutoCounter.Details)
        ShowAutoCounter_v = autoCounter
        If ShowAutoCounter = eShowAutoCounter.None Then Exit Sub

        Timer1 = New Timer
        Timer1.Enabled = True
        bStartTimer = True
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
    End Sub
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateByAutoCounter()
    End Sub
    Private Sub UpdateByAutoCounter()
        If ShowAutoCounter = eShowAutoCounter.None Then Exit Sub

        If ShowAutoCounter = eShowAutoCounter.Original Then
            Me.lblProgBar1.Text = String.Format("{0}", Me.lblProgBar1.ProgressBar.Value.ToString.Trim)
        Else
            ' The counter adds the bar's current Value until it reaches 100, then adds
            ' AutoRunStroke. For example, with Value 30 it goes 30, 60, 90, 120 and afterwards
            ' grows by the stroke.
            nCounter += IIf(nCounter >= 100, Me.lblProgBar1.ProgressBar.AutoRunStroke, Me.lblProgBar1.ProgressBar.Value)
            If ShowAutoCounter = eShowAutoCounter.Divided Then
                ' Divided mode updates the text only on exact multiples of Increment, so the
                ' quotient is whole. For example, Increment 10 and nCounter 120 show "12".
                If nCounter Mod Increment = 0 Then
                    Me.lblProgBar1.Text = String.Format("{0}", (nCounter / Increment).ToString.Trim)
                End If
            Else
                Me.lblProgBar1.Text = String.Format("{0}", nCounter.ToString.Trim)
            End If


        End If


    End Sub

    Dim ShowAutoCounter_v As eShowAutoCounter = eShowAutoCounter.Details
    Friend Property ShowAutoCounter() As eShowAutoCounter
        Get
            Return ShowAutoCounter_v
        End Get
        Set(ByVal value As eShowAutoCounter)
            ShowAutoCounter_v = value
        End Set
    End Property

    Dim increment_v As Integer = 10
    <DefaultValue(10)> Public Property Increment() As Integer
        Get
            Return increment_v
        End Get
        Set(ByVal value As Integer)
            ' Values outside 0 to 100 are reset to 10 rather than clamped, so 150 becomes 10.
            If value < 0 Or value > 100 Then value = 10
            increment_v = value
        End Set
    End Property
    Dim Value_v As Integer = 0

    ReadOnly Property Value() As Integer
        Get
            Return Value_v
        End Get
    End Property

    ''' <summary>
    ''' Value advances only here, by Increment, with no upper cap. With the default of 10, three
    ''' calls display "30".
    ''' </summary>
    Friend Sub PerformStep()
        'update the description
        Value_v += increment_v
        Me.lblProgBar1.Text = String.Format("{0}", Value.ToString.Trim)
    End Sub

    Friend Sub AppendDescription(ByVal cAdditionalMessage As String)
        Me.Label1.Text += cAdditionalMessage
    End Sub

    Friend Function GetDescription() As String
        Return Me.Label1.Text
    End Function


    Friend Function GetLogoImage() As Image
        Return Me.PleaseWaitPictureBox.Image
    End Function

    Friend Sub SetLogoImage(ByVal pNewImage As Image)
        Me.PleaseWaitPictureBox.Image = pNewImage
    End Sub

    ''' <summary>
    ''' Only the displayed text changes; Value, and so GetProgressBarValue, are unaffected.
    ''' </summary>
    Friend Sub SetProgressBarValue(ByVal pValue As Integer)
        Me.lblProgBar1.Text = pValue.ToString
    End Sub

    Friend Function GetProgressBarValue() As Integer
        GetProgressBarValue = Value
    End Function

    Friend Sub Cancel()
        ' Invoke lets the worker thread call this method too. Setting DialogResult ends ShowDialog
        ' with Cancel, but DoWork itself is not signalled.
        Me.Invoke(New MethodInvoker(Sub() Me.DialogResult = DialogResult.Cancel), Nothing)
    End Sub

    Private Sub CancelPWButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelPWButton.Click
        Cancel()
    End Sub

    'ClickThrough
    Dim ClickThrough_v As Boolean = False
    ''' <summary>
    ''' Must be set before Load, because it is read only in ThermoForm_Load.
    ''' </summary>
    Friend WriteOnly Property ClickThrough() As Boolean
        Set(ByVal value As Boolean)
            ClickThrough_v = value
        End Set
    End Property
    Private m_InitialStyle As Int32
    Private Sub ThermoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -20 is the same index as GWL.ExStyle. The original extended style is kept so the layered
        ' and transparent bits are OR'ed onto it.
        m_InitialStyle = LvNativeMethods.GetWindowLong(Me.Handle, -20)
        If ClickThrough_v Then
            SetFormToTransparent()
        End If

    End Sub
    Private Sub SetFormToTransparent()

        SafeNativeMethods.SetWindowLong(Me.Handle, HisabSys.WindowLibrary.LayeredWindow.GWL.ExStyle, _
                m_InitialStyle Or HisabSys.WindowLibrary.LayeredWindow.WS_EX.Layered Or HisabSys.WindowLibrary.LayeredWindow.WS_EX.Transparent)
        ' Alpha 255 keeps the window fully opaque, while the Transparent style lets mouse clicks
        ' pass through it.
        SafeNativeMethods.SetLayeredWindowAttributes(Me.Handle, 0, 255, HisabSys.WindowLibrary.LayeredWindow.LWA.Alpha)
    End Sub


End Class
End Namespace
