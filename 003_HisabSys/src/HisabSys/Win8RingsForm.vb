' A top-most, centred wait form that runs on its own thread-pool thread inside a modal loop, so it
' keeps painting while the caller's thread is busy. A shared field holds the single current
' instance. ShowProgress queues the form's creation and spins until the form is visible.
' CloseProgress and UpdateProgress marshal onto the form's thread through Invoke, and closing
' clears the shared field so a later ShowProgress can create a new form.
Imports System.Threading

Namespace HisabSys
Public Class Win8RingsForm
#Region "windows 8 progress indicator"
    Private mParentForm As Form
    Private mBaseHeight As Integer

    Private Shared mCurrentProgressForm As Win8RingsForm
    Private Delegate Sub UpdateProgressDelegate(ByVal progressPercent As Integer, ByVal statusText As String)
    Private Delegate Sub CloseProgressDelegate()

    Friend Shared ReadOnly Property IsWaitFormExist() As Win8RingsForm
        Get
            Return mCurrentProgressForm
        End Get
    End Property

    Public Shared Function ShowProgress(ByVal parentForm As Form) _
    As Win8RingsForm

        ' This overload refuses a second form, whereas the parameterless overload returns the
        ' existing one.
        If Not mCurrentProgressForm Is Nothing Then _
        Throw New InvalidOperationException _
        ("A WaitForm is already displayed")

        ThreadPool.QueueUserWorkItem(AddressOf DoLoadProgress, _
        parentForm)

        ' Busy-waits in 1 ms sleeps until DoLoadProgress has set the field and ShowDialog has made
        ' the form visible.
        While mCurrentProgressForm Is Nothing OrElse _
        Not mCurrentProgressForm.Visible
            Thread.Sleep(1)
        End While

        Return mCurrentProgressForm

    End Function

    Public Shared Function ShowProgress() As Win8RingsForm

        If Not mCurrentProgressForm Is Nothing Then
            Return mCurrentProgressForm
        End If

        ' With no state argument, DoLoadProgress receives Nothing as parentForm.
        ThreadPool.QueueUserWorkItem(AddressOf DoLoadProgress)

        While mCurrentProgressForm Is Nothing OrElse _
        Not mCurrentProgressForm.Visible
            Thread.Sleep(1)
        End While

        Return mCurrentProgressForm

    End Function

    Private Shared Sub DoLoadProgress(ByVal parentForm As Form)
        Dim progressForm As New Win8RingsForm(parentForm)
        mCurrentProgressForm = progressForm
        ' ShowDialog blocks the pool thread and runs its message loop until the form closes; only
        ' then is it disposed.
        progressForm.ShowDialog()
        progressForm.Dispose()
    End Sub

    Private Sub New()
        InitializeComponent()
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' parentForm is not stored, so both constructors behave the same.
    ''' </summary>
    Private Sub New(ByVal parentForm As Form)
        InitializeComponent()
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    Public Overloads Sub Close()
        CloseProgress()

    End Sub
    Private Sub DoCloseProgress()

        ' Cleared before closing so ShowProgress can start a fresh form.
        mCurrentProgressForm = Nothing
        MyBase.Close()
    End Sub
    ''' <summary>
    ''' The body is empty, so UpdateProgress has no visible effect.
    ''' </summary>
    Private Sub DoUpdateProgress(ByVal progressPercent As Integer, _
    ByVal statusText As String)

    End Sub
    Public Sub CloseProgress()
        If InvokeRequired Then
            Invoke(New CloseProgressDelegate(AddressOf DoCloseProgress))
        Else
            DoCloseProgress()
        End If
    End Sub

    Public Sub UpdateProgress(ByVal progressPercent As Integer, _
    ByVal statusText As String)
        If InvokeRequired Then
            Invoke(New UpdateProgressDelegate(AddressOf DoUpdateProgress),
                progressPercent, statusText)
        Else
            DoUpdateProgress(progressPercent, statusText)
        End If
    End Sub
#End Region


End Class
End Namespace
