' Carries data between a task running off the UI thread and the ProgressThread that shows its
' progress. The task reads Parameter and ThreadId, sets Result or Cancel, and reports through
' Message, MessageAppend and PerformStep. Each of those reports is routed through OnOwner onto the
' owner's thread. ProgressFinishEventArgs then hands the outcome back as read-only values.
Imports System.Threading

Namespace HisabSys

''' <summary>
''' Event data of ProgressThread.TaskManaged: the argument given to Start, a Cancel flag and a
''' Result slot, and the calls that report progress on the ProgressThread.
''' </summary>
Public Class ProgressEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Private ReadOnly owner As ProgressThread
    Private ReadOnly threadId_v As Integer

    Public Sub New(ByVal owner As ProgressThread, ByVal threadId As Integer)
        Me.owner = owner
        Me.threadId_v = threadId
    End Sub

    Public ReadOnly Property ThreadId() As Integer
        Get
            Return threadId_v
        End Get
    End Property

    Public ReadOnly Property Parameter() As Object
        Get
            Return owner.Argument
        End Get
    End Property

    Public Property Result As Object

    Public Property Message() As String
        Get
            Dim s As String = ""
            ' Invoke blocks until the lambda has run, so s already holds the label text when it is
            ' returned.
            OnOwner(Sub() s = owner.LabelProgress.Text)
            Return s
        End Get
        Set(ByVal value As String)
            OnOwner(Sub() owner.SetMessage(value))
        End Set
    End Property

    Public WriteOnly Property MessageAppend() As String
        Set(ByVal value As String)
            OnOwner(Sub() owner.AppendDescription(value))
        End Set
    End Property

    Public Sub PerformStep()
        OnOwner(Sub() owner.DoPerformStep())
    End Sub

    Public Sub Sleep(ByVal milliSecsTimeout As Integer)
        ' Zero and negative timeouts return at once instead of reaching Thread.Sleep, where -1
        ' would block forever and other negatives would throw.
        If milliSecsTimeout > 0 Then Thread.Sleep(milliSecsTimeout)
    End Sub

    ''' <summary>
    ''' Every call to the owner from this class goes through here, so a worker-thread task never
    ''' touches the owner's controls directly.
    ''' </summary>
    Private Sub OnOwner(ByVal work As Action)
        If owner.InvokeRequired Then
            owner.Invoke(work)
        Else
            work()
        End If
    End Sub
End Class

''' <summary>
''' Event data of ProgressThread.TaskFinish.
''' </summary>
Public Class ProgressFinishEventArgs
    Inherits EventArgs

    Public Sub New(ByVal result As Object, ByVal err As Exception, ByVal errors As List(Of Exception), ByVal cancelled As Boolean)
        Me.Result = result
        Me.Error = err
        Me.Errors = errors
        Me.Cancelled = cancelled
    End Sub

    Public ReadOnly Property Result As Object
    Public ReadOnly Property [Error] As Exception
    Public ReadOnly Property Errors As List(Of Exception)
    Public ReadOnly Property Cancelled As Boolean
End Class

End Namespace
