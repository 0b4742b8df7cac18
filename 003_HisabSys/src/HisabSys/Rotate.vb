' Returns a Matrix, owned by the caller, that rotates by angle degrees about the centre of an
' nWidth by nHeight area; 0 gives identity, and 90 on 100 by 50 pivots at (50, 25).
Imports System.Drawing.Drawing2D
Imports System.Drawing

Namespace HisabSys
Public Class Rotate
    Public Shared Function GetRotateMatrix(ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal angle As Integer) As Matrix
        Dim matrix As New Matrix
        If angle <> 0 Then
            Dim nAngle As Single = angle
            matrix.Dispose()
            matrix = New Matrix()
            matrix.Translate(0, 0)
            matrix.RotateAt(nAngle, New PointF(nWidth / 2.0, nHeight / 2.0))
        End If

        Return matrix
    End Function
End Class
End Namespace
