' Event arguments for work run on another thread. They carry the calling form, a list of
' arguments, a cancel flag and a result slot, plus helpers for sleeping, percent text and logging
' the thread id.
Imports System.Threading

Namespace HisabSys
Public Class ThreadedEventArgs
    Inherits EventArgs

    Public Sub Sleep(ByVal miliiSecsTimeout As Integer)
        ' Zero or negative timeouts skip Thread.Sleep entirely; for example, Sleep(0) returns at
        ' once.
        If miliiSecsTimeout > 0 Then Threading.Thread.Sleep(miliiSecsTimeout)
    End Sub

    Private Cancel_v As Boolean = False
    Public Property Cancel As Boolean
        Get
            Return Cancel_v
        End Get
        Set(ByVal value As Boolean)
            Cancel_v = value
        End Set
    End Property

    Private m_Window As Form
    Private m_Arguments As List(Of Object)

    Public Sub New(ByVal pGUI As Form, ByVal pArgs As List(Of Object))
        m_Window = pGUI
        m_Arguments = pArgs
    End Sub

    Public ReadOnly Property Arguments As List(Of Object)
        Get
            Return m_Arguments
        End Get
    End Property

    '/// <summary>
    '/// You _MUST_ assign the result of the work method to this property.
    '/// </summary>
    Private m_Result As Object
    Public Property Result() As Object
        Get
            Return m_Result
        End Get
        Set(ByVal value As Object)
            m_Result = value
        End Set
    End Property

    Public Function ToPercent(ByVal n As Integer, Optional ByVal cPrefix As String = "") As String
        ' Example: ToPercent(40, "Done") gives "Done 40 %". With no prefix the text starts with a
        ' space, " 40 %".
        Return String.Format("{0} {1} %", cPrefix, n.ToString)
    End Function

    Public Function NewLine() As String
        Return vbCrLf
    End Function

    Public Sub ThreadId()
        ' Debug.WriteLine output appears only in builds where DEBUG is defined.
        Debug.WriteLine("WorkMethod Thread " & oLIB.CurrentThreadId.ToString)
    End Sub

End Class
End Namespace
