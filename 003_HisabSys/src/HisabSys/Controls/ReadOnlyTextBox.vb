Namespace HisabSys

''' <summary>
''' One box of a SummaryRow: shows a column's total (Text) under its grid column, with a border
''' line in BorderColor. Tag holds the running total and Tag2 the MultiplyBy column name.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class ReadOnlyTextBox
    Inherits Control

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.Selectable, False)
    End Sub

    Public Property BorderColor As Color = SystemColors.ControlDark
    Public Property IsLastColumn As Boolean
    Public Property IsSummary As Boolean
    Public Property FormatString As String = ""
    Public Property TextAlign As HorizontalAlignment = HorizontalAlignment.Left
    Public Property SumColumnLink As DGV.SumColumn
    Public Property Tag2 As Object

    ''' <summary>
    ''' The grid column whose value multiplies each summed value; kept in Tag2.
    ''' </summary>
    Public Property MultiplyBy() As String
        Get
            Return If(Tag2 Is Nothing, Nothing, CStr(Tag2))
        End Get
        Set(ByVal value As String)
            Tag2 = value
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Using br As New SolidBrush(BackColor)
            g.FillRectangle(br, ClientRectangle)
        End Using
        Using pn As New Pen(BorderColor)
            g.DrawLine(pn, Width - 1, 0, Width - 1, Height - 1)
            g.DrawLine(pn, 0, Height - 1, Width - 1, Height - 1)
            If IsLastColumn Then g.DrawLine(pn, 0, 0, 0, Height - 1)
        End Using
        Dim txt As String = Text
        If IsSummary AndAlso Not String.IsNullOrEmpty(FormatString) AndAlso IsNumeric(Tag) Then
            txt = String.Format("{0:" & FormatString & "}", CDec(Tag))
        End If
        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
        Select Case TextAlign
            Case HorizontalAlignment.Right : flags = flags Or TextFormatFlags.Right
            Case HorizontalAlignment.Center : flags = flags Or TextFormatFlags.HorizontalCenter
        End Select
        Dim r As Rectangle = ClientRectangle
        r.Inflate(-2, 0)
        TextRenderer.DrawText(g, txt, Font, r, ForeColor, flags)
    End Sub
End Class

''' <summary>
''' Text alignment helpers.
''' </summary>
Public NotInheritable Class TextHelper
    ''' <summary>
    ''' The horizontal part of a grid cell alignment: MiddleRight gives Right.
    ''' </summary>
    Public Shared Function TranslateGridColumnAligment(ByVal align As DataGridViewContentAlignment) As HorizontalAlignment
        Select Case align
            Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                Return HorizontalAlignment.Right
            Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                Return HorizontalAlignment.Center
            Case Else
                Return HorizontalAlignment.Left
        End Select
    End Function
End Class

End Namespace
