' Extends the standard print preview dialog: it swaps the print icon, widens the page counter,
' lets ESC close the window, and adds keyboard paging. Each Boolean property keeps a stored flag
' and applies it to a tool of the built-in tool strip by index: item 0 for print, 1 for zoom, and
' 9 for EnableCloseButton. Every tool-strip step first checks that the strip was found, so where
' it is absent those tools and keys do nothing.
Imports System.Management

Namespace HisabSys.ZENVAREX
Public Class PrintPreviewDialog
    Inherits System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Set as the form's CancelButton in the constructor, so ESC is routed to its Click handler; it
    ''' is never added to the form's controls.
    ''' </summary>
    Private btn As New Button ' allow ESC to close page
    ''' <summary>
    ''' VB runs field initializers after the base constructor, so the base dialog's controls already
    ''' exist when this name lookup runs; the field stays Nothing when no control has that name.
    ''' </summary>
    Private Ts As ToolStrip = Me.Controls("toolStrip1")

    Sub New(Optional bHideAllTools As Boolean = False)

        Me.Icon = SystemData.Master.Icon

        Me.MinimumSize = New System.Drawing.Size(400, 600)

        ' Mono's preview window has a ToolBar where .NET's has the ToolStrip "toolStrip1": its tools stay as they are
        If bHideAllTools AndAlso Ts IsNot Nothing Then
            For i = 0 To CType(Me.Controls(1), ToolStrip).Items.Count - 1
                CType(Me.Controls(1), ToolStrip).Items(i).Visible = False
            Next
            ' Written to the backing fields directly, so ShowPrint and ShowZoom report the hidden
            ' state without calling back into ToolVisible.
            ShowPrint_v = False
            ShowZoom_v = False
        End If
        If Ts IsNot Nothing Then
        CType(Me.Controls(1), ToolStrip).Items(0).Image = My.Resources.Print

        ' The counter is a child of the tool strip, not of the form. Its maximum becomes 99999,
        ' which the End key later uses as its target page, and its width grows by half for longer
        ' numbers, e.g. 40 becomes 60.
        Dim pageC As NumericUpDown = Ts.Controls("pageCounter")
        pageC.Maximum = 99999
        pageC.Width *= 1.5
        End If

        AddHandler btn.Click, AddressOf btn_Click
        Me.CancelButton = btn

    End Sub
    ''' <summary>
    ''' Clears both fields after disposing them, so any later ToolVisible, ToolEnable or key
    ''' handling sees no strip and returns early.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not btn Is Nothing Then btn.Dispose()
            If Not Ts Is Nothing Then Ts.Dispose()
        End If
        btn = Nothing
        Ts = Nothing
        MyBase.Dispose(disposing)
    End Sub
    Private CloseByEsc_v As Boolean = True
    <System.ComponentModel.DefaultValue(True)>
    Public Property CloseByEsc As Boolean
        Get
            Return CloseByEsc_v
        End Get
        Set(value As Boolean)
            CloseByEsc_v = value
        End Set
    End Property
    Private Sub btn_Click(sender As Object, e As EventArgs)
        If CloseByEsc Then Me.Close()
    End Sub
    ''' <summary>
    ''' Ignores negative and out-of-range indexes instead of failing: with eight items, index 9 is
    ''' above nAllTools - 1 = 7, so the call returns and nothing changes.
    ''' </summary>
    Private Sub ToolVisible(nTool As Integer, bVisible As Boolean)
        If nTool < 0 OrElse Ts Is Nothing Then Return
        Dim nAllTools = CType(Me.Controls(1), ToolStrip).Items.Count
        If nTool > nAllTools - 1 Then Return
        CType(Me.Controls(1), ToolStrip).Items(nTool).Visible = bVisible
    End Sub
    Private ShowPrint_v As Boolean = True ' does not toggle Closebox
    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowPrint As Boolean
        Get
            Return ShowPrint_v
        End Get
        Set(value As Boolean)
            ShowPrint_v = value
            ToolVisible(0, ShowPrint_v)
        End Set
    End Property
    Private ShowZoom_v As Boolean = True
    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowZoom As Boolean
        Get
            Return ShowZoom_v
        End Get
        Set(value As Boolean)
            ShowZoom_v = value
            ToolVisible(1, ShowZoom_v)
        End Set
    End Property
    Private Sub ToolEnable(nTool As Integer, bEnable As Boolean)
        If nTool < 0 OrElse Ts Is Nothing Then Return
        Dim nAllTools = CType(Me.Controls(1), ToolStrip).Items.Count
        If nTool > nAllTools - 1 Then Return
        CType(Me.Controls(1), ToolStrip).Items(nTool).Enabled = bEnable
    End Sub
    Private EnablePrintTool_v As Boolean = True
    <System.ComponentModel.DefaultValue(True)>
    Public Property EnablePrintTool As Boolean
        Get
            Return EnablePrintTool_v
        End Get
        Set(value As Boolean)
            EnablePrintTool_v = value
            ToolEnable(0, EnablePrintTool_v)
        End Set
    End Property
    Private EnableZoomTool_v As Boolean = True
    <System.ComponentModel.DefaultValue(True)>
    Public Property EnableZoomTool As Boolean
        Get
            Return EnableZoomTool_v
        End Get
        Set(value As Boolean)
            EnableZoomTool_v = value
            ToolEnable(1, EnableZoomTool_v)
        End Set
    End Property
    Private EnableCloseButton_v As Boolean = True
    <System.ComponentModel.DefaultValue(True)>
    Public Property EnableCloseButton As Boolean
        Get
            Return EnableCloseButton_v
        End Get
        Set(value As Boolean)
            EnableCloseButton_v = value
            ToolEnable(9, EnableCloseButton_v)
        End Set
    End Property

    ''' <summary>
    ''' Acts only with KeyPreview on, and Select Case True takes the first case whose condition
    ''' holds. Left or PageUp stops at page 0, so from StartPage 0 nothing changes. P clicks the
    ''' print button when the print tool is enabled.
    ''' </summary>
    Private Sub PrintPreviewDlg_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        If Not KeyPreview Then Return
        Dim v As PrintPreviewControl = Me.PrintPreviewControl

        Select Case True
            Case e.KeyValue = Keys.Left Or e.KeyValue = Keys.PageUp
                If v.StartPage - 1 >= 0 Then
                    v.StartPage -= 1
                End If
            Case e.KeyValue = Keys.Right Or e.KeyValue = Keys.PageDown
                v.StartPage += 1
            Case e.KeyValue = Keys.End AndAlso Ts IsNot Nothing
                v.StartPage = CType(Ts.Controls("pageCounter"), NumericUpDown).Maximum
            Case e.KeyValue = Keys.Home
                v.StartPage = 0
            Case e.KeyValue = Keys.P
                If ShowPrint Then
                End If
                If EnablePrintTool AndAlso Ts IsNot Nothing Then
                    CType(CType(Me.Controls(1), ToolStrip).Items(0), ToolStripButton).PerformClick()
                End If
        End Select
    End Sub
End Class
End Namespace
