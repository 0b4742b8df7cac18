' Stands in for DevExpress (DevExpress.XtraPdfViewer): a plain PDF viewer that shows the opened file's name and page count.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace DevExpress.XtraPdfViewer

    Public Class PdfViewer
        Inherits UserControl

        Private ReadOnly _label As New Label

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
            BackColor = Color.White
            _label.Dock = DockStyle.Fill
            _label.TextAlign = ContentAlignment.MiddleCenter
            Controls.Add(_label)
        End Sub

        ''' <summary>Opens the PDF file: its name and number of pages are shown.</summary>
        Public Sub LoadDocument(path As String)
            Dim content As String = System.Text.Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(path))
            If Not content.StartsWith("%PDF") Then Throw New InvalidDataException(path & " is not a PDF file.")
            Dim pages As Integer = Regex.Matches(content, "/Type\s*/Page(?![a-zA-Z])").Count
            _label.Text = System.IO.Path.GetFileName(path) & vbCrLf & pages.ToString() & If(pages = 1, " page", " pages")
        End Sub
    End Class

End Namespace
