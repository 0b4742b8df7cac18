' Helpers for exporting data to Word through interop. They place grid image cells into Word table
' cells, release COM objects, ask the user for a target file and map a paper-size index to a Word
' paper size. Image takes one of two paths: it inserts a picture file looked up from the cell's
' Tag, or it resizes the cell's bitmap and pastes it through the system clipboard, which replaces
' whatever the clipboard held. The nested Exports class has no members.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Drawing            'Bitmap
Imports System.Windows.Forms      'Clipboard
Imports Microsoft.VisualBasic.Information
Imports Microsoft.VisualBasic.FileIO

Namespace HisabSys
Public Class MyWord
    ''' <summary>
    ''' DBNull cells are skipped; a non-empty Tag takes precedence over the in-memory bitmap.
    ''' </summary>
    Private Shared Sub Image(ByVal dc As DataGridViewImageCell, ByVal cel As Word.Cell)
        If Not IsDBNull(dc.Value) Then
            If dc.Tag IsNot Nothing Then
                ' The picture is inserted as an inline shape, converted to a floating shape, and
                ' then given inline wrapping.
                cel.Range.InlineShapes.AddPicture(FileName:=ZENVAREX.Images.GetPicPATH(CStr(dc.Tag))).ConvertToShape.WrapFormat.Type = WdWrapType.wdWrapInline
            Else
                Dim img As Bitmap = ZENVAREX.Images.ResizeImage(CType(dc.Value, Bitmap), dc.Size, True)
                ' The clipboard must hold the resized image before Paste; the bitmap is disposed
                ' only after the paste has used it.
                Clipboard.Clear()
                Clipboard.SetImage(img)
                cel.Range.Paste()
                img.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting obj to Nothing changes only this ByVal parameter; GC.Collect in Finally runs even
    ''' when ReleaseComObject throws.
    ''' </summary>
    Private Shared Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' If the dialog is cancelled, the name passed in is returned unchanged; the dialog starts in
    ''' ExportsPath with a name prefilled through oLIB.Files.JustFName.
    ''' </summary>
    Private Shared Function OpenSaveDialog(Optional ByVal cDocFileNm As String = "") As String
        Dim fD As New SaveFileDialog
        fD.InitialDirectory = SystemData.Master.ExportsPath
        fD.Filter = "Word Files(*.docx;*.doc)|*.docx;*.doc"
        fD.DefaultExt = "DOCX"
        fD.RestoreDirectory = True
        fD.OverwritePrompt = True
        fD.ShowHelp = False
        fD.Title = "MyWord: Export to word"
        fD.FileName = oLIB.Files.JustFName(cDocFileNm)
        If fD.ShowDialog = DialogResult.OK Then
            cDocFileNm = fD.FileName
        End If
        fD.Dispose()
        fD = Nothing
        Return cDocFileNm
    End Function
    Public Shared ReadOnly Property DefaPageSize() As Microsoft.Office.Interop.Word.WdPaperSize
        Get
            Return Microsoft.Office.Interop.Word.WdPaperSize.wdPaperA4
        End Get
    End Property
    ''' <summary>
    ''' Indices 0 to 5 map to Custom, A4, Letter, Legal, Executive and A5; any other index, such as
    ''' -1 or 6, falls back to A4, which matches DefaPageSize.
    ''' </summary>
    Public Shared Function Papers(ByVal index As Integer) As Microsoft.Office.Interop.Word.WdPaperSize
        Dim pS As WdPaperSize = WdPaperSize.wdPaperA4
        ''https://msdn.microsoft.com/en-us/library/office/ms532549(v=office.14).aspx
        If index >= 0 And index < 6 Then
            Select Case index
                Case 0 : pS = WdPaperSize.wdPaperCustom
                Case 1 : pS = WdPaperSize.wdPaperA4
                Case 2 : pS = WdPaperSize.wdPaperLetter
                Case 3 : pS = WdPaperSize.wdPaperLegal
                Case 4 : pS = WdPaperSize.wdPaperExecutive
                Case 5 : pS = WdPaperSize.wdPaperA5
            End Select
        End If
        Return pS
    End Function
    Public NotInheritable Class Exports

    End Class

End Class  'eoc
End Namespace
