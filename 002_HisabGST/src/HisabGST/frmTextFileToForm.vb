' Loads a report text file into the form's text box when the form opens, and closes the form on
' Escape. The path joins the configured reports folder, the myJHguid value and "_x.txt", so
' callers set myJHguid before showing the form.
Imports System.IO
Namespace HisabGST
Public Class frmTextFileToForm
    Property myJHguid As String = ""
    Private Sub frmTextFileToForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form's KeyDown see Escape even while the text box has focus.
        Me.KeyPreview = True
        Try
            ' A missing file is not treated as an error, and the box simply stays empty.
            If System.IO.File.Exists(HisabSys.SystemData.Master.ReportsDosPath & myJHguid & "_x.txt") Then
                Try
                    Using sr As StreamReader = New StreamReader(HisabSys.SystemData.Master.ReportsDosPath & myJHguid & "_x.txt")
                        Dim contents As String = sr.ReadToEnd()
                        Me.TestBox1.Text = contents
                    End Using
                Catch ex As Exception
                    ' Read errors are shown here, and the form still opens with an empty box.
                    Call HisabError.clsCommon.ShowError(ex)
                End Try
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmTextFileToForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then Me.Close()
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
