' A preview window for a PrintDocument, built around a PrintPreviewControl subclass and a tool
' strip of buttons. The Print button shows a PrintDialog bound to that same document, so the
' printer and page range the user picks end up in the document's PrinterSettings. The preview
' control then prints with those settings. The zoom buttons scale the preview by 1.25 within fixed
' bounds, and the page buttons and PageUp/PageDown move StartPage, never below 0. The file also
' declares the MethodHandler delegate.
Imports System.Drawing.Printing

Namespace HisabSys

''' <summary>
''' A print preview control that can also print its document, page range included.
''' </summary>
Public Class CoolPrintPreviewControl
    Inherits PrintPreviewControl

    ''' <summary>
    ''' Prints the document with its own printer settings (PrintRange, FromPage, ToPage).
    ''' </summary>
    Public Sub Print()
        ' Document.Print uses the document's own PrinterSettings, so a range chosen in the dialog
        ' is honoured.
        If Me.Document IsNot Nothing Then Me.Document.Print()
    End Sub
End Class

''' <summary>
''' The fast preview window: a preview of a PrintDocument with print, zoom, page and close tools.
''' Esc closes it.
''' </summary>
Public Class CoolPrintPreviewDialog
    Inherits Form

    Friend WithEvents _preview As CoolPrintPreviewControl
    Private WithEvents _toolStrip As ToolStrip
    Private WithEvents _btnPrint As ToolStripButton
    Private WithEvents _btnZoomIn As ToolStripButton
    Private WithEvents _btnZoomOut As ToolStripButton
    Private WithEvents _btnPrev As ToolStripButton
    Private WithEvents _btnNext As ToolStripButton
    Private WithEvents _btnClose As ToolStripButton

    Public Sub New()
        _preview = New CoolPrintPreviewControl With {.Dock = DockStyle.Fill, .AutoZoom = False}
        _toolStrip = New ToolStrip With {.Dock = DockStyle.Top}
        _btnPrint = New ToolStripButton("Print")
        _btnZoomIn = New ToolStripButton("Zoom +")
        _btnZoomOut = New ToolStripButton("Zoom -")
        _btnPrev = New ToolStripButton("< Page")
        _btnNext = New ToolStripButton("Page >")
        _btnClose = New ToolStripButton("Close")
        _toolStrip.Items.AddRange(New ToolStripItem() {_btnPrint, New ToolStripSeparator, _btnZoomIn, _btnZoomOut, New ToolStripSeparator, _btnPrev, _btnNext, New ToolStripSeparator, _btnClose})
        ' The Fill control is added first so it docks last and takes only the space below the
        ' top-docked tool strip.
        Me.Controls.Add(_preview)
        Me.Controls.Add(_toolStrip)
        ' KeyPreview lets OnKeyDown see Esc and page keys even while the preview control has
        ' focus.
        Me.KeyPreview = True
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(800, 600)
        Me.Text = "Preview"
    End Sub

    Public Property Document() As PrintDocument
        Get
            Return _preview.Document
        End Get
        Set(ByVal value As PrintDocument)
            _preview.Document = value
        End Set
    End Property

    Private Sub _btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _btnPrint.Click
        If Document Is Nothing Then Return
        ' Binding the dialog to Document makes OK write the chosen printer, range and From/To
        ' pages into its PrinterSettings, and AllowSomePages enables those page fields.
        Using dlg As New PrintDialog With {.Document = Document, .AllowSomePages = True, .UseEXDialog = True}
            If dlg.ShowDialog(Me) = DialogResult.OK Then _preview.Print()
        End Using
    End Sub

    Private Sub _btnZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _btnZoomIn.Click
        ' Each click multiplies by 1.25, capped at 5: 1.0 gives 1.25, then 1.5625.
        _preview.Zoom = Math.Min(_preview.Zoom * 1.25, 5)
    End Sub

    Private Sub _btnZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _btnZoomOut.Click
        ' Divides by 1.25 with a floor of 0.1: 0.12 gives 0.096, which is raised to 0.1.
        _preview.Zoom = Math.Max(_preview.Zoom / 1.25, 0.1)
    End Sub

    Private Sub _btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _btnPrev.Click
        If _preview.StartPage > 0 Then _preview.StartPage -= 1
    End Sub

    Private Sub _btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _btnNext.Click
        _preview.StartPage += 1
    End Sub

    Private Sub _btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _btnClose.Click
        Me.Close()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.PageDown Then
            _preview.StartPage += 1
        ElseIf e.KeyCode = Keys.PageUp AndAlso _preview.StartPage > 0 Then
            _preview.StartPage -= 1
        End If
        ' The base call still raises KeyDown for other handlers, including after Esc has closed
        ' the form.
        MyBase.OnKeyDown(e)
    End Sub
End Class

Namespace ZENVAREX.Threaded
    ''' <summary>
    ''' The worker method that a threaded job runs.
    ''' </summary>
    Public Delegate Sub MethodHandler()
End Namespace

End Namespace
