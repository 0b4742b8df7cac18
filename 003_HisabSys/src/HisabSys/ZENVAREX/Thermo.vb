' Shows a modal wait form while a worker delegate runs, and hands back whatever result the form
' collects. Every Show overload, as well as ShowFix and ShowArgs, fills in defaults and ends in
' Display on a new private instance. Display stores the worker and its argument list, builds a
' ThermoForm that receives this instance, blocks in ShowDialog, then reads the form's _Result and
' _Error and disposes the form. While the dialog is up, the counter, speed, message, progress and
' cancel members forward their calls to the form through Control.Invoke. Display hands its
' exceptions to oLIB.ZErrMessage and returns Nothing in that case.
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Drawing
Imports System.Windows.Forms
Imports HisabSys.SystemData


Namespace HisabSys.ZENVAREX
Public NotInheritable Class Thermo
    Implements IDisposable

    Public Const PLEASE_WAIT_DEFAULT_MESSAGE As String = "Please wait ..."

    ''' <summary>
    ''' Set only inside Display, and the forwarding members below call Invoke on it, so they need a
    ''' dialog that is currently showing.
    ''' </summary>
    Private m_GUI As ThermoForm = Nothing
    Private m_blnDisposeHasBeenCalled As Boolean = False

    ''' <summary>
    ''' Friend, and set by Display before the form that receives this instance is built.
    ''' </summary>
    Friend m_WorkerMethod As EventHandler(Of ThermoEventArgs)
    Friend m_Args As List(Of Object)

    ''' <summary>
    ''' Private, so instances are made only by the shared Show methods, one per call.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Works like the default Show but takes a caller-chosen message as well as a title.
    ''' </summary>
    Public Shared Shadows Function ShowFix(workerMethod As EventHandler(Of ThermoEventArgs), pTitle As String, pMessage As String, ParamArray args() As Object) As Object
        Return Show(workerMethod, pTitle, eShowAutoCounter.Details, pMessage, Nothing, args)
    End Function

    Public Shared Shadows Function ShowArgs(workerMethod As EventHandler(Of ThermoEventArgs), ParamArray args() As Object) As Object
        Return Show(workerMethod, PLEASE_WAIT_DEFAULT_MESSAGE, eShowAutoCounter.Details, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, args)
    End Function


    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), autoCounter As eShowAutoCounter) As Object
        Return Show(workerMethod, PLEASE_WAIT_DEFAULT_MESSAGE, autoCounter, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, New Object() {})
    End Function

    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), autoCounter As eShowAutoCounter, ParamArray args() As Object) As Object
        Return Show(workerMethod, PLEASE_WAIT_DEFAULT_MESSAGE, autoCounter, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, args)
    End Function
    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), pTitle As String) As Object
        Return Show(workerMethod, pTitle, eShowAutoCounter.Details, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, New Object() {})
    End Function

    Public Shared Shadows Function Show(orkerMethod As EventHandler(Of ThermoEventArgs)) As Object
        Return Show(orkerMethod, PLEASE_WAIT_DEFAULT_MESSAGE, eShowAutoCounter.Details, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, New Object() {})
    End Function


    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), pTitle As String, autoCounter As eShowAutoCounter, ParamArray args() As Object) As Object
        Return Show(workerMethod, pTitle, autoCounter, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, args)
    End Function
    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), pTitle As String, autoCounter As eShowAutoCounter) As Object
        Return Show(workerMethod, pTitle, autoCounter, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, New Object() {})
    End Function

    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), pTitle As String, ParamArray args() As Object) As Object
        Return Show(workerMethod, pTitle, eShowAutoCounter.Details, PLEASE_WAIT_DEFAULT_MESSAGE, Nothing, args)
    End Function

    ''' <summary>
    ''' Unlike the other overloads it skips the six-parameter Show and calls Display directly,
    ''' passing the Original counter, no arguments and the click-through choice.
    ''' </summary>
    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), bClickThrough As Boolean) As Object

        Dim thermoObj As Thermo = Nothing
        Dim returnVal As Object = Nothing

        Try
            thermoObj = New Thermo()
            returnVal = thermoObj.Display(workerMethod, PLEASE_WAIT_DEFAULT_MESSAGE, eShowAutoCounter.Original, PLEASE_WAIT_DEFAULT_MESSAGE, False, Nothing, New List(Of Object)(), False, bClickThrough)

        Catch e As Exception
            ' The exception is shown only when Master.z_user is set; otherwise it is dropped and
            ' Nothing is returned.
            If Master.z_user Then MessageBox.Show(e.Message, "ZENVAREX.Thermo [10]")
        End Try

        Return returnVal

    End Function

    ''' <summary>
    ''' Show a simple "Please wait" form.
    ''' </summary>
    ''' <param name="workerMethod">The method to run while the form is shown. It is stored in <code>m_WorkerMethod</code>.</param>
    ''' <param name="pTitle">Title of the form.</param>
    ''' <param name="autoCounter">Define if active counter is present.</param>
    ''' <param name="pMessage">Initial message of the form. If no value is set, the message is left empty.</param>
    ''' <param name="pNewImage">If you want to change the animated image, set the new image here.</param>
    ''' <param name="args">If you need to pass values to the Worker method, place them in here.</param>
    ''' <returns>Your worker method can set the _Result member variable and it will be returned here.</returns>
    Public Shared Shadows Function Show(workerMethod As EventHandler(Of ThermoEventArgs), pTitle As String, autoCounter As eShowAutoCounter, pMessage As String, pNewImage As Image, ParamArray args() As Object) As Object

        ' Logs the calling thread's id to the debug output.
        Debug.WriteLine("Show Thread " + oLIB.CurrentThreadId().ToString())

        Dim listArgs As List(Of Object) = Nothing

        Dim thermoObj As Thermo = Nothing
        Dim returnVal As Object = Nothing

        Try
            listArgs = New List(Of Object)

            ' Prepare list of arguments for book keeping for the worker method
            If args IsNot Nothing Then
                If args.Length > 0 Then
                    listArgs.AddRange(args)
                End If
            End If

            thermoObj = New Thermo()
            returnVal = thermoObj.Display(workerMethod, pTitle, autoCounter, pMessage, False, pNewImage, listArgs)

        Catch e As Exception
            If Master.z_user Then MessageBox.Show(e.Message, "ZENVAREX.Thermo [1]")
        End Try

        Return returnVal

    End Function

    Public Sub AutoCounterStart(Optional autoCounter As eShowAutoCounter = eShowAutoCounter.Details)
        ' Invoke runs SetTimer on the form's UI thread and waits for it, and the generic delegate
        ' carries the typed argument through Invoke. The members below follow the same pattern.
        m_GUI.Invoke(New MethodInvokerDelegate(Of eShowAutoCounter)(AddressOf m_GUI.SetTimer), autoCounter)
    End Sub

    Public Sub SetSpeed(speed As Integer)
        m_GUI.Invoke(New MethodInvokerDelegate(Of Integer)(AddressOf m_GUI.SetSpeed), speed)
    End Sub

    Public WriteOnly Property Message() As String
        Set(value As String)
            m_GUI.Invoke(New MethodInvokerDelegate(Of String)(AddressOf m_GUI.SetMessage), value)
        End Set
    End Property

    Public WriteOnly Property MessageAppend() As String
        Set(value As String)
            m_GUI.Invoke(New MethodInvokerDelegate(Of String)(AddressOf m_GUI.AppendDescription), value)
        End Set
    End Property


    Public Sub PerformStep()
        m_GUI.Invoke(New MethodInvokerDelegate(Of String)(AddressOf m_GUI.PerformStep), "")
    End Sub

    Public WriteOnly Property ProgressValue() As Integer
        Set(value As Integer)
            m_GUI.Invoke(New MethodInvokerDelegate(Of Integer)(AddressOf m_GUI.SetProgressBarValue), value)
        End Set
    End Property

    ''' <summary>
    ''' Uses the parameterless MethodInvoker because the form's Cancel takes no argument.
    ''' </summary>
    Public Sub Cancel()
        m_GUI.Invoke(New MethodInvoker(AddressOf m_GUI.Cancel))
    End Sub

    ''' <summary>
    ''' The Show path always passes False for bWaitToClose and keeps the defaults of
    ''' bShowCloseButton False and bClickThrough True. Only the bClickThrough overload changes
    ''' click-through.
    ''' </summary>
    Private Function Display(workerMethod As EventHandler(Of ThermoEventArgs), pTitle As String, autoCounter As eShowAutoCounter, pMessage As String, bWaitToClose As Boolean, pNewImage As Image, args As List(Of Object), Optional bShowCloseButton As Boolean = False, Optional bClickThrough As Boolean = True) As Object

        Dim returnVal As Object = Nothing

        Try
            ' Checked before anything is stored, so a null worker never reaches the form.
            If workerMethod Is Nothing Then
                Throw New ArgumentNullException("WorkerMethod", "No method to execute has been specified.")
            End If
            m_WorkerMethod = workerMethod
            m_Args = args

            ' For example, a title of "   " becomes "Please wait ...", while a blank message
            ' becomes empty rather than taking the default text.
            If String.IsNullOrWhiteSpace(pTitle) Then
                pTitle = PLEASE_WAIT_DEFAULT_MESSAGE
            End If
            If String.IsNullOrWhiteSpace(pMessage) Then
                pMessage = ""
            End If

            m_GUI = New ThermoForm(Me, bWaitToClose, bShowCloseButton)
            m_GUI.Text = pTitle
            m_GUI.Label1.Text = pMessage
            m_GUI.ShowAutoCounter = autoCounter
            m_GUI.ClickThrough = bClickThrough

            If pNewImage IsNot Nothing Then
                m_GUI.PleaseWaitPictureBox.Image = pNewImage
            End If
            ' Blocks until the form closes, and the forwarding members work only during this call.
            m_GUI.ShowDialog()

            returnVal = m_GUI._Result

            ' Read before Dispose so the worker's error outlives the form. It is then rethrown
            ' into the Catch below and reported there instead of leaving Display.
            Dim ex As Exception = m_GUI._Error
            If m_GUI IsNot Nothing Then
                m_GUI.Dispose()
            End If
            If ex IsNot Nothing Then
                Throw ex
            End If
        Catch e As Exception
            oLIB.ZErrMessage(e, "ZENVAREX.Thermo.Display()", True)
        End Try

        Return returnVal

    End Function

    ''' <summary>
    ''' Lets Control.Invoke pass one typed argument to a form method; it is used above with Integer,
    ''' String and eShowAutoCounter.
    ''' </summary>
    Friend Delegate Sub MethodInvokerDelegate(Of T)(parameter1 As T)
    ''' <summary>
    ''' The flag makes repeated calls do nothing.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Try
            If Not m_blnDisposeHasBeenCalled Then
                Dispose(True)
                GC.SuppressFinalize(Me)
            End If
        Catch e As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only drops the form reference, because Display has already disposed the form itself.
    ''' </summary>
    Public Overloads Sub Dispose(disposing As Boolean)
        Try
            If m_GUI IsNot Nothing Then
                m_GUI = Nothing
            End If
            m_blnDisposeHasBeenCalled = True
        Catch e As Exception
        End Try
    End Sub

End Class
End Namespace
