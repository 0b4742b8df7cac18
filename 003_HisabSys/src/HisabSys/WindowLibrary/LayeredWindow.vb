' Win32 index, extended-style and layered-attribute values passed to SetWindowLong and
' SetLayeredWindowAttributes.
Namespace HisabSys.WindowLibrary
Public Class LayeredWindow

    Public Sub New()
    End Sub

    Public Enum GWL As Integer
        ExStyle = -20
    End Enum

    Public Enum LWA As Integer
        ColorKey = 1
        Alpha = 2
    End Enum

    Public Enum WS_EX As Integer
        Transparent = 32
        Layered = 524288
    End Enum

End Class
End Namespace
