Namespace HisabSys.Controls.Customizer
''' <summary>
''' Draws the items of a list box itself, the selected one on HighlighterColor. The list box's
''' DrawItem event keeps the customizer alive. A CheckedListBox keeps its own drawing.
''' </summary>
Public Class LstBox
    Private WithEvents oLst As ListBox

    Sub New(ByVal lst As ListBox)
        oLst = lst
        If oLst IsNot Nothing AndAlso Not TypeOf oLst Is CheckedListBox Then oLst.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    Public Property HighlighterColor As Color = SystemColors.Highlight

    Private Sub oLst_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles oLst.DrawItem
        If e.Index < 0 Then Return
        Dim selected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        Using br As New SolidBrush(If(selected, HighlighterColor, oLst.BackColor))
            e.Graphics.FillRectangle(br, e.Bounds)
        End Using
        TextRenderer.DrawText(e.Graphics, oLst.GetItemText(oLst.Items(e.Index)), e.Font, e.Bounds, oLst.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
        e.DrawFocusRectangle()
    End Sub
End Class
End Namespace
