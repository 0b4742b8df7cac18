' When the form loads, opens the PDF named by myFile from the Documents folder under the
' application home path; an empty name loads nothing.
Imports HisabSys.SystemData

Namespace HisabGST
Public Class frmPDFview
    Dim _myFile As String = ""
    Property myFile As String
        Get
            Return _myFile
        End Get
        Set(value As String)
            _myFile = value
        End Set
    End Property

    Private Sub frmPDFview_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim mPath = Master.HisabHome & "Documents\"
        If Len(_myFile) > 0 Then
            PdfViewer1.LoadDocument(mPath & _myFile)
        End If
    End Sub
End Class
End Namespace
