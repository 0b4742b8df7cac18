' Lets the user adjust print options for a grid printout and previews the margins and page-number
' text as they change. Before showing the form, the caller hands in font and color dialogs through
' the write-only Fd and Cd properties. Each font button or color swatch label opens its dialog,
' copies the choice onto a preview label and raises a flag the caller can read afterwards through
' the matching read-only Changed property. Margin text boxes and the two radio buttons redraw the
' margin preview. The reset button passes the whole form to DGVPrinterHelper.DGVPrinter.reset.
Namespace HisabSys
Public Class frmDGVPrintOptions

    ''' <summary>
    ''' Divisor that scales typed margin values down to preview pixels: a margin of 50 becomes an
    ''' inset of 10 pixels.
    ''' </summary>
    Private Const OFFSET As Integer = 5

    ''' <summary>
    ''' Each option pairs a dialog supplied by the caller with a flag that starts False and becomes
    ''' True only when the user confirms that dialog with OK; nothing in this form sets a flag back
    ''' to False.
    ''' </summary>
    Private FontTitleChanged_v As Boolean = False
    Private fd1_v As FontDialog = Nothing

    Private FontSubTitleChanged_v As Boolean = False
    Private fd2_v As FontDialog = Nothing

    Private cd1_v As ColorDialog = Nothing
    Private ColorTitleChanged_v As Boolean = False
    Private cd2_v As ColorDialog = Nothing
    Private ColorSubTitleChanged_v As Boolean = False

    Private FontPgNumChanged_v As Boolean = False
    Private fd3_v As FontDialog = Nothing
    Private cd3_v As ColorDialog = Nothing
    Private ColorPgnumChanged_v As Boolean = False

    Private cd4_v As ColorDialog = Nothing
    Private ColorCustomHeader4Changed_v As Boolean = False

    Private cd5_v As ColorDialog = Nothing
    Private ColorCustomHeader5Changed_v As Boolean = False

    Private FontFooterChanged_v As Boolean = False
    Private fd4_v As FontDialog = Nothing

    Private cd6_v As ColorDialog = Nothing
    Private ColorFooterChanged_v As Boolean = False

    Private Sub frmDGVPrintOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = SystemData.Master.Icon
        Me.CancelButton = Me.btnCancel
        Me.AcceptButton = Me.btnOk

        Label21.Text = "(Comma-separated list of column-names)"
    End Sub

    ''' <summary>
    ''' Drawn at Shown so the preview reflects the margin values present when the form first
    ''' appears, not only after later edits.
    ''' </summary>
    Private Sub frmDGVPrintOptions_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        previewPict()
    End Sub

    ''' <summary>
    ''' Redraws both picture boxes every time, so whichever one the radio buttons reveal is already
    ''' current. Val yields 0 for empty or non-numeric text, so such a box adds no inset.
    ''' </summary>
    Friend Sub previewPict()
        Dim ImageRectangle As Rectangle = Rectangle.Empty
        PictureBox1.Visible = RadioButton1.Checked
        PictureBox2.Visible = Not RadioButton1.Checked

        ' TxtBoxNum2 moves the left edge and, with TxtBoxNum3, shrinks the width; TxtBoxNum4 and
        ' TxtBoxNum5 do the same vertically. Example: a 200-wide display rectangle with 50 and 25
        ' gives X = 10 and Width = 200 - (10 + 5) = 185.
        ImageRectangle = PictureBox1.DisplayRectangle
        ImageRectangle.X += Val(TxtBoxNum2.Text) / OFFSET
        ImageRectangle.Width -= (Val(TxtBoxNum2.Text) / OFFSET + Val(TxtBoxNum3.Text) / OFFSET)
        ImageRectangle.Y += Val(TxtBoxNum4.Text) / OFFSET
        ImageRectangle.Height -= (Val(TxtBoxNum4.Text) / OFFSET + Val(TxtBoxNum5.Text) / OFFSET)

        Dim BMP As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Using g As Graphics = Graphics.FromImage(BMP)
            g.DrawRectangle(Pens.LightGray, ImageRectangle)
        End Using
        ' The old image is disposed only after the new one is assigned, so the picture box never
        ' holds a disposed bitmap and earlier preview bitmaps are released.
        Dim oldImg As Image = PictureBox1.Image
        PictureBox1.Image = BMP
        If oldImg IsNot Nothing Then oldImg.Dispose()


        ' Same inset arithmetic, applied to the second box's own display rectangle.
        ImageRectangle = PictureBox2.DisplayRectangle
        ImageRectangle.X += Val(TxtBoxNum2.Text) / OFFSET
        ImageRectangle.Width -= (Val(TxtBoxNum2.Text) / OFFSET + Val(TxtBoxNum3.Text) / OFFSET)
        ImageRectangle.Y += Val(TxtBoxNum4.Text) / OFFSET
        ImageRectangle.Height -= (Val(TxtBoxNum4.Text) / OFFSET + Val(TxtBoxNum5.Text) / OFFSET)

        BMP = New Bitmap(PictureBox2.Width, PictureBox2.Height)
        Using g As Graphics = Graphics.FromImage(BMP)
            g.DrawRectangle(Pens.LightGray, ImageRectangle)
        End Using
        oldImg = PictureBox2.Image
        PictureBox2.Image = BMP
        If oldImg IsNot Nothing Then oldImg.Dispose()
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so either change swaps which preview box is visible.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        previewPict()
    End Sub

    ''' <summary>
    ''' All four margin boxes share this handler, so the preview redraws on every keystroke.
    ''' </summary>
    Private Sub TxtBoxNum2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBoxNum2.TextChanged, TxtBoxNum5.TextChanged, TxtBoxNum3.TextChanged, TxtBoxNum4.TextChanged
        previewPict()
    End Sub

    ''' <summary>
    ''' Does nothing unless the caller set Fd1. On OK, the sample label takes the font and LabelSp2
    ''' shows it as name, size and style, such as "Arial, 10, Bold"; Cancel leaves the flag
    ''' unchanged.
    ''' </summary>
    Private Sub btnFont1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont1.Click
        If fd1_v Is Nothing = False Then
            If fd1_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                FontTitleChanged_v = True
                LabelSp1.Font = fd1_v.Font
                LabelSp2.Text = fd1_v.Font.Name.ToString & ", " & fd1_v.Font.Size.ToString & ", " & fd1_v.Font.Style.ToString
            End If

            ' Clears any result the click may have set on the form, so the options form stays open
            ' after the nested dialog closes.
            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    ''' <summary>
    ''' Tells the caller whether a title font was confirmed; the font itself stays in the dialog
    ''' object that was passed to Fd1.
    ''' </summary>
    Public ReadOnly Property FontTitleChanged() As Boolean
        Get
            Return FontTitleChanged_v
        End Get
    End Property

    ''' <summary>
    ''' Must be set before the user clicks btnFont1, or that button does nothing.
    ''' </summary>
    Friend WriteOnly Property Fd1() As FontDialog
        Set(ByVal value As FontDialog)
            fd1_v = value
        End Set
    End Property

    Private Sub btnFont2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont2.Click
        If fd2_v Is Nothing = False Then
            If fd2_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                FontSubTitleChanged_v = True
                LabelSp3.Font = fd2_v.Font
                LabelSp4.Text = fd2_v.Font.Name.ToString & ", " & fd2_v.Font.Size.ToString & ", " & fd2_v.Font.Style.ToString
            End If


            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
    Public ReadOnly Property FontSubTitleChanged() As Boolean
        Get
            Return FontSubTitleChanged_v
        End Get
    End Property

    Friend WriteOnly Property Fd2() As FontDialog
        Set(ByVal value As FontDialog)
            fd2_v = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a dialog suitable for Fd1 to Fd4, with vertical fonts and color choice turned off;
    ''' the starting font is applied only when one is given.
    ''' </summary>
    Friend Function GetFd(Optional ByVal initFont As Font = Nothing) As FontDialog
        GetFd = New FontDialog
        With GetFd
            .AllowVerticalFonts = False
            .ShowColor = False
            .ScriptsOnly = True
            If initFont Is Nothing = False Then .Font = initFont
        End With
    End Function

    ''' <summary>
    ''' Builds a dialog suitable for Cd1 to Cd6, opened with the custom-color area expanded. An
    ''' omitted color equals the default empty Color, so the comparison skips setting a starting
    ''' color.
    ''' </summary>
    Friend Function GetCd(Optional ByVal initColor As Color = Nothing) As ColorDialog
        GetCd = New ColorDialog
        With GetCd
            .FullOpen = True
            If initColor <> Nothing Then .Color = initColor
        End With
    End Function

    ''' <summary>
    ''' LabelSp5 acts as a swatch: clicking it opens cd1 and paints its background with the
    ''' confirmed color.
    ''' </summary>
    Private Sub LabelSp5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp5.Click
        If cd1_v Is Nothing = False Then
            If cd1_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                ColorTitleChanged_v = True
                LabelSp5.BackColor = cd1_v.Color
            End If


            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    Friend WriteOnly Property Cd1() As ColorDialog
        Set(ByVal value As ColorDialog)
            cd1_v = value
        End Set
    End Property

    Public ReadOnly Property ColorTitleChanged() As Boolean
        Get
            Return ColorTitleChanged_v
        End Get
    End Property

    ''' <summary>
    ''' Swatch for cd2, handled the same way as LabelSp5.
    ''' </summary>
    Private Sub LabelSp6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp6.Click
        If cd2_v Is Nothing = False Then
            If cd2_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                ColorSubTitleChanged_v = True
                LabelSp6.BackColor = cd2_v.Color
            End If


            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    Friend WriteOnly Property Cd2() As ColorDialog
        Set(ByVal value As ColorDialog)
            cd2_v = value
        End Set
    End Property

    Public ReadOnly Property ColorSubTitleChanged() As Boolean
        Get
            Return ColorSubTitleChanged_v
        End Get
    End Property


    ''' <summary>
    ''' Builds a sample page-number line. With TextBox4 "Page", TextBox5 "of" and TextBox6 "x", the
    ''' result is "Page 1 of 5 x ? ". When ChkBox8 is unchecked, the middle text and the 5 are
    ''' dropped, giving "Page 1 x ? ".
    ''' </summary>
    Friend Sub PreviewPageNumText()
        LabelSp12.Text = TextBox4.Text & " 1 " & TextBox5.Text & " 5 " & TextBox6.Text & " ? "
        If Not ChkBox8.Checked Then LabelSp12.Text = TextBox4.Text & " 1 " & TextBox6.Text & " ? "
    End Sub

    ''' <summary>
    ''' The font goes to LabelSp12, the same label that shows the page-number sample, and LabelSp10
    ''' shows its description.
    ''' </summary>
    Private Sub btnFont3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont3.Click
        If fd3_v Is Nothing = False Then
            If fd3_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                FontPgNumChanged_v = True
                LabelSp12.Font = fd3_v.Font
                LabelSp10.Text = fd3_v.Font.Name.ToString & ", " & fd3_v.Font.Size.ToString & ", " & fd3_v.Font.Style.ToString
            End If


            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    Public ReadOnly Property FontPgNumChanged() As Boolean
        Get
            Return FontPgNumChanged_v
        End Get
    End Property

    Friend WriteOnly Property Fd3() As FontDialog
        Set(ByVal value As FontDialog)
            fd3_v = value
        End Set
    End Property

    ''' <summary>
    ''' Swatch for cd3, handled like the other color labels.
    ''' </summary>
    Private Sub LabelSp9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp9.Click
        If cd3_v Is Nothing = False Then
            If cd3_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                ColorPgnumChanged_v = True
                LabelSp9.BackColor = cd3_v.Color
            End If

            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    Friend WriteOnly Property Cd3() As ColorDialog
        Set(ByVal value As ColorDialog)
            cd3_v = value
        End Set
    End Property

    Public ReadOnly Property ColorPgnumChanged() As Boolean
        Get
            Return ColorPgnumChanged_v
        End Get
    End Property

    ''' <summary>
    ''' The three text boxes share one handler, so any edit rebuilds the whole sample line.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged, TextBox5.TextChanged, TextBox6.TextChanged
        PreviewPageNumText()
    End Sub

    Private Sub ChkBox8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBox8.CheckedChanged
        PreviewPageNumText()
    End Sub

    ''' <summary>
    ''' An unchecked ChkBox5 dims the page-number sample instead of hiding it.
    ''' </summary>
    Private Sub ChkBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBox5.CheckedChanged
        If ChkBox5.Checked Then LabelSp12.ForeColor = SystemColors.ControlText Else LabelSp12.ForeColor = Color.Gainsboro
    End Sub

    ''' <summary>
    ''' The chosen color also becomes ChkBox4's text color, while cd5 sets ChkBox4's background, so
    ''' ChkBox4 previews both colors together.
    ''' </summary>
    Private Sub LabelSp14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp14.Click
        If cd4_v Is Nothing = False Then
            If cd4_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                ColorCustomHeader4Changed_v = True
                LabelSp14.BackColor = cd4_v.Color
                ChkBox4.ForeColor = cd4_v.Color
            End If
            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    Friend WriteOnly Property Cd4() As ColorDialog
        Set(ByVal value As ColorDialog)
            cd4_v = value
        End Set
    End Property

    Public ReadOnly Property ColorCustomHeader4Changed() As Boolean
        Get
            Return ColorCustomHeader4Changed_v
        End Get
    End Property


    ''' <summary>
    ''' Swatch for cd5; its color also fills ChkBox4's background.
    ''' </summary>
    Private Sub LabelSp13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp13.Click
        If cd5_v Is Nothing = False Then
            If cd5_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                ColorCustomHeader5Changed_v = True
                LabelSp13.BackColor = cd5_v.Color
                ChkBox4.BackColor = cd5_v.Color
            End If

            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Friend WriteOnly Property Cd5() As ColorDialog
        Set(ByVal value As ColorDialog)
            cd5_v = value
        End Set
    End Property

    Public ReadOnly Property ColorCustomHeader5Changed() As Boolean
        Get
            Return ColorCustomHeader5Changed_v
        End Get
    End Property

    ''' <summary>
    ''' The footer font goes to sample label LabelSp18, and LabelSp17 shows its name, size and
    ''' style.
    ''' </summary>
    Private Sub btnFont4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont4.Click
        If fd4_v Is Nothing = False Then
            If fd4_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                FontFooterChanged_v = True
                LabelSp18.Font = fd4_v.Font
                LabelSp17.Text = fd4_v.Font.Name.ToString & ", " & fd4_v.Font.Size.ToString & ", " & fd4_v.Font.Style.ToString
            End If


            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub

    Public ReadOnly Property FontFooterChanged() As Boolean
        Get
            Return FontFooterChanged_v
        End Get
    End Property

    Friend WriteOnly Property Fd4() As FontDialog
        Set(ByVal value As FontDialog)
            fd4_v = value
        End Set
    End Property


    ''' <summary>
    ''' Swatch for cd6, handled like the other color labels.
    ''' </summary>
    Private Sub LabelSp16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSp16.Click
        If cd6_v Is Nothing = False Then
            If cd6_v.ShowDialog = Windows.Forms.DialogResult.OK Then
                ColorFooterChanged_v = True
                LabelSp16.BackColor = cd6_v.Color
            End If

            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Friend WriteOnly Property Cd6() As ColorDialog
        Set(ByVal value As ColorDialog)
            cd6_v = value
        End Set
    End Property

    Public ReadOnly Property ColorFooterChanged() As Boolean
        Get
            Return ColorFooterChanged_v
        End Get
    End Property

    ''' <summary>
    ''' Passes the form itself, so the helper works on this form's controls.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReset.Click
        DGVPrinterHelper.DGVPrinter.reset(Me)
    End Sub

    ''' <summary>
    ''' Copies ChkBox12 onto ChkBox9 in one direction only: changing ChkBox9 leaves ChkBox12 alone.
    ''' The inequality test avoids assigning a value that is already equal.
    ''' </summary>
    Private Sub ChkBox12_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkBox12.CheckedChanged
        If ChkBox12.Checked <> ChkBox9.Checked Then ChkBox9.Checked = ChkBox12.Checked
    End Sub
End Class

End Namespace
