' Event data for a focus move: a constructor callable only inside this assembly fixes the
' direction, and handlers set Handled.
Namespace HisabSys
Public Class FocusChangeEventArgs
    Inherits EventArgs
    '
    Protected Friend _Direction As FocusDirection = FocusDirection.Forward
    Public Handled As Boolean
    '
    Friend Sub New(ByVal Direction As FocusDirection)
        _Direction = Direction
    End Sub
    '
    Public ReadOnly Property Direction() As FocusDirection
        Get
            Return _Direction
        End Get
    End Property
End Class
End Namespace
