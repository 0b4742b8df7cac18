Namespace HisabSys.ZENVAREX.Threaded
#Region "MY_RAM_USED_TRACKER"
''' <summary>  Create and set label.text  with the used memory.
''' </summary>
Public Class MemoryUsed
#Region " MEMBERS "
    ''' <summary> xControlToInvokeCallBAck to Change.
    ''' </summary>
    Private c As Object = Nothing


    ''' <summary> Form used to invoke the update of the ToolStripStatusLabel.
    ''' </summary>
    Private frm As System.Windows.Forms.Form = Nothing
    ''' <summary> Object Lock.
    ''' </summary>
    Private messagesLock As New Object
    ''' <summary>  Background worker raising the Task event.
    ''' </summary>
    Private o As New ThreadedBase(SystemData.Master.MainForm, False, True, False)
#End Region
#Region " CONSTRUCTORS "
    ''' <summary> Create NewInstance of Running memory usage display.
    ''' </summary>
    ''' <param name="control"> xControlToInvokeCallBAck to Display the used memory on.
    ''' </param>
    Public Sub New(ByVal control As Windows.Forms.Control, Optional ByVal bTotMemDisplay As Boolean = True)
        MyBase.New()
        c = control
        isTotMemDisplay = bTotMemDisplay
    End Sub
    ''' <summary>
    ''' Here the b12Hrs argument sets isTotMemDisplay.
    ''' </summary>
    Public Sub New(ByVal control As Windows.Forms.ToolStripStatusLabel, Optional ByVal b12Hrs As Boolean = True)
        MyBase.New()
        c = control
        isTotMemDisplay = b12Hrs
        ' The label must already belong to a ToolStrip, because Owner is dereferenced. FindForm
        ' can still be Nothing before the strip is on a form, so the main form is used instead.
        frm = control.Owner.FindForm
        If frm Is Nothing Then frm = SystemData.Master.MainForm
    End Sub
#End Region
#Region " UPDATE "
    Private isTotMemDisplay As Boolean
    ''' <summary>  Sets the control text to the used memory.
    ''' </summary>
    Private Sub UpdateRamUsed()
        If c Is Nothing Then Return
        ' UpdateRamUsed can run directly on the worker thread as well as through invoke, so writes
        ' to c.Text are serialized.
        SyncLock (messagesLock)
            If isTotMemDisplay Then
                ' c is Object, so Text is late bound. This serves both a Control and a
                ' ToolStripStatusLabel, which share no base type with Text.
                c.Text = oLIB.Systems.Win.TotalUsedRamPercent & " (" & oLIB.Systems.Win.TotalUsedRamGb.ToString & " GB)"
            Else
                c.Text = oLIB.Systems.Win.TotalUsedRamPercent
            End If
        End SyncLock
    End Sub
    ''' <summary>  Task loop that refreshes the used memory every 500 ms.
    ''' </summary>
    ''' <param name="sender" >As System.object = Sender of Raised Event.
    ''' </param>
    ''' <param name="e"> As ThreadedEventArgs = contains the Cancel flag.
    ''' </param>
    Private Sub TrackTime(ByVal sender As Object, ByVal e As ThreadedEventArgs)
        If c Is Nothing Then Return
        Dim bkgdWorker As ThreadedBase = CType(sender, ThreadedBase)
        While True

            If bkgdWorker.CancellationPending Then
                e.Cancel = True
                Exit While
            End If

            Try
                If frm IsNot Nothing Then
                    ' Until the form has a handle BeginInvoke would throw, so that tick is skipped
                    ' and the loop keeps polling.
                    If frm.IsHandleCreated Then
                        ' BeginInvoke does not wait, so a busy UI thread can build up a queue of
                        ' pending updates.
                        frm.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf UpdateRamUsed))
                    End If
                Else
                    ' Without a form, a call from a thread other than the control's own must be
                    ' marshalled with Invoke.
                    If CType(c, Control).InvokeRequired Then
                        c.Invoke(New MethodInvoker(AddressOf UpdateRamUsed))
                    Else
                        UpdateRamUsed()
                    End If
                End If

            Catch ex As Exception
                ' Any failure, for example a disposed form or control, ends the loop and marks the
                ' task cancelled.
                e.Cancel = True
                Exit While
            End Try
            ' The 500 ms sleep sets the refresh rate and keeps the loop from spinning.
            Threading.Thread.Sleep(500)
        End While
    End Sub
#End Region
#Region " PUBLIC INTERFACE "
    ''' <summary> Starts the background update.
    ''' </summary>
    Public Sub Start()
        AddHandler o.Task, New ThreadedBase.TaskEventHandler(AddressOf TrackTime)
        o.Start()
    End Sub

    ''' <summary> Stops the background update.
    ''' </summary>
    Public Sub [Stop]()
        o.CancelTask()
    End Sub
#End Region
End Class
#End Region
End Namespace
