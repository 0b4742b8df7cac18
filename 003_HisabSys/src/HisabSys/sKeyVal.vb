Imports System.ComponentModel

Namespace HisabSys
''' <summary>
''' The constructor leaves e as Nothing, so callers assign it before use.
''' </summary>
Public Structure sKeyValInt

    Public nKeyValue As Integer
    Public e As CancelEventArgs

    Public Sub New(ByVal nKeyVal As Integer)
        nKeyValue = nKeyVal
    End Sub

End Structure

Public Structure sKeyValStr

    Public cKeyValue As String
    Public e As CancelEventArgs

    Public Sub New(ByVal cKeyVal As String)

        ' A Nothing key defaults to an empty string here.
        cKeyVal = If(cKeyVal, "")
        cKeyValue = cKeyVal
    End Sub

End Structure

End Namespace
