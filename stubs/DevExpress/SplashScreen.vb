' Stands in for DevExpress (DevExpress.XtraSplashScreen): shows and closes the wait form of a form.
Imports System.ComponentModel

Namespace DevExpress.XtraSplashScreen

    Public Class SplashScreenManager
        Inherits Component

        Private ReadOnly _parentForm As Form
        Private ReadOnly _waitFormType As Type
        Private _waitForm As Form

        Public Sub New(parentForm As Form, waitFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean)
            _parentForm = parentForm
            _waitFormType = waitFormType
        End Sub

        ''' <summary>Milliseconds the wait form stays after it is asked to close (kept: the form closes at once).</summary>
        Public Property ClosingDelay As Integer

        ''' <summary>Creates the wait form of the type given at construction and shows it over the parent form.</summary>
        Public Sub ShowWaitForm()
            If _waitForm IsNot Nothing AndAlso Not _waitForm.IsDisposed Then Return
            _waitForm = DirectCast(Activator.CreateInstance(_waitFormType), Form)
            _waitForm.ShowInTaskbar = False
            _waitForm.TopMost = True
            If _parentForm IsNot Nothing AndAlso _parentForm.Visible Then
                _waitForm.StartPosition = FormStartPosition.Manual
                Dim b As Rectangle = _parentForm.RectangleToScreen(_parentForm.ClientRectangle)
                _waitForm.Location = New Point(b.Left + (b.Width - _waitForm.Width) \ 2, b.Top + (b.Height - _waitForm.Height) \ 2)
            Else
                _waitForm.StartPosition = FormStartPosition.CenterScreen
            End If
            _waitForm.Show()
            _waitForm.Refresh()
        End Sub

        Public Sub CloseWaitForm()
            If _waitForm Is Nothing Then Return
            If Not _waitForm.IsDisposed Then
                _waitForm.Close()
                _waitForm.Dispose()
            End If
            _waitForm = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then CloseWaitForm()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
