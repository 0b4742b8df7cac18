' Holds two Windows message codes, WM_PAINT (15) and WM_ERASEBKGND (20), for matching incoming
' messages.
Namespace HisabSys
Friend Module WMsg
    Public Const WM_PAINT As Integer = 15
    Public Const WM_ERASEBKGND As Integer = 20
End Module
End Namespace
