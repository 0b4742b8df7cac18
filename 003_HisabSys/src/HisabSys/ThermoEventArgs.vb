Imports System
Imports System.Windows.Forms

Namespace HisabSys

''' <summary>
''' Event data given to background work started by the ZENVAREX.Thermo window. It carries the window,
''' the argument list and a Result slot.
''' </summary>
Public Class ThermoEventArgs
	Inherits EventArgs

	Private m_Window As ZENVAREX.Thermo
	Private m_Arguments As List(Of Object)

	''' <summary>
	''' A zero or negative timeout returns at once. Otherwise it blocks the calling thread.
	''' </summary>
	Public Sub Sleep(ByVal miliiSecsTimeout As Int32)
		If miliiSecsTimeout > 0 Then
			System.Threading.Thread.Sleep(miliiSecsTimeout)
		End If
	End Sub

	Public Sub New(ByVal pGUI As ZENVAREX.Thermo, ByVal pArgs As List(Of Object))
		m_Window = pGUI
		m_Arguments = pArgs
	End Sub

	Public ReadOnly Property Window() As ZENVAREX.Thermo
		Get
			Return m_Window
		End Get
	End Property

	Public ReadOnly Property Arguments() As List(Of Object)
		Get
			Return m_Arguments
		End Get
	End Property

	Private m_Result As Object
	Public Property Result() As Object
		Get
			Return m_Result
		End Get
		Set(ByVal value As Object)
			m_Result = value
		End Set
	End Property

	''' <summary>
	''' Get Percent. As Text, Percent sign 45%.
	''' </summary>
	Public Function ToPercent(ByVal n As Int32, Optional ByVal cPrefix As String = "") As String
		' The number is padded with spaces on both sides: ToPercent(45) gives " 45 %", with the
		' leading space kept when there is no prefix.
		Return String.Format("{0} {1} %", cPrefix, n.ToString)
	End Function

	Public Function NewLine() As String
		Return vbNewLine
	End Function

	''' <summary>
	''' Use this method to view ThreadID is the output window.
	''' </summary>
	Public Sub ThreadId()
		Debug.WriteLine("WorkMethod Thread " & oLIB.CurrentThreadId().ToString)
	End Sub


End Class

End Namespace
