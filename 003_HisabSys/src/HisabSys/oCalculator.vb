' A small keypad form: a text box above twenty flat buttons laid out in a four-column grid from
' Keys_v. Each button click goes through Key_Click, which appends its label or runs Evaluate or
' Accept. The keyboard reaches the same actions through OnKeyDown and OnKeyPress. Evaluate is the
' only place the text is worked out, and Accept closes with OK only when Evaluate succeeds.
Imports System.Drawing.Drawing2D

Namespace HisabSys

''' <summary>
''' The calculator popup of TxtBox (F4) and of Dialog.Calculator. TextBox1 holds the figure or
''' sum being keyed; "=" or Enter works it out, F4 or OK accepts it (DialogResult OK), Esc cancels.
''' While keying, SecondaryDisplay (when set) shows the same text.
''' </summary>
Public Class oCalculator
    Inherits Form

    Friend WithEvents TextBox1 As New TextBox
    Public Property Customizer As New CalculatorCustomizer
    Public Property SecondaryDisplay As Control

    ''' <summary>
    ''' Button order follows this array. There are four per row, so the twenty keys form five rows.
    ''' </summary>
    Private ReadOnly Keys_v() As String = {"7", "8", "9", "/", "4", "5", "6", "*", "1", "2", "3", "-", "0", ".", "=", "+", "C", "(", ")", "OK"}

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.KeyPreview = True
        Me.ClientSize = New Size(196, 206)
        Me.Padding = New Padding(6)
        Me.DoubleBuffered = True

        TextBox1.SetBounds(8, 8, 180, 24)
        TextBox1.TextAlign = HorizontalAlignment.Right
        TextBox1.Text = "0"
        Me.Controls.Add(TextBox1)

        For i As Integer = 0 To Keys_v.Length - 1
            Dim b As New Button
            b.Text = Keys_v(i)
            ' With TabStop off, focus stays in TextBox1 between clicks.
            b.TabStop = False
            b.FlatStyle = FlatStyle.Flat
            ' Column is i Mod 4 and row is i \ 4. For example, "=" at index 14 lands in column 2,
            ' row 3, at x 98 and y 136.
            b.SetBounds(8 + (i Mod 4) * 45, 40 + (i \ 4) * 32, 42, 29)
            AddHandler b.Click, AddressOf Key_Click
            Me.Controls.Add(b)
        Next
    End Sub

    Private Sub Key_Click(sender As Object, e As EventArgs)
        Select Case CType(sender, Button).Text
            Case "=" : Evaluate()
            Case "C" : TextBox1.Text = "0"
            Case "OK" : Accept()
            Case Else
                ' A lone "0" is replaced rather than extended, so pressing 5 gives "5", not "05".
                ' This applies to operators too, so "+" on "0" gives "+".
                If TextBox1.Text = "0" Then TextBox1.Text = ""
                TextBox1.Text &= CType(sender, Button).Text
        End Select
        ' Focus and the caret go back to the end of the text, so typing continues after a click.
        TextBox1.Focus()
        TextBox1.SelectionStart = TextBox1.Text.Length
    End Sub

    ''' <summary>
    ''' Works out the sum in TextBox1. A sum that cannot be worked out is left as it stands.
    ''' </summary>
    Private Function Evaluate() As Boolean
        Dim sum As String = TextBox1.Text.Trim
        ' Empty text counts as success, so Accept still closes on it.
        If sum.Length = 0 Then Return True
        Try
            Using dt As New DataTable
                ' DataTable.Compute evaluates the text as a column expression, so "2+3*4" gives
                ' 14. The result is converted to Double before display.
                TextBox1.Text = Convert.ToDouble(dt.Compute(sum, "")).ToString()
            End Using
            Return True
        Catch ex As Exception
            ' On failure the text is left unchanged for correction. The False result keeps Accept
            ' from closing.
            System.Media.SystemSounds.Beep.Play()
            Return False
        End Try
    End Function

    Private Sub Accept()
        If Evaluate() Then
            Me.DialogResult = DialogResult.OK
            ' A form shown with ShowDialog closes when DialogResult is set. A form shown without
            ' it needs an explicit Close.
            If Not Me.Modal Then Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so the form sees these keys before TextBox1 does.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            Case Keys.F4
                Accept() : e.Handled = True
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
                If Not Me.Modal Then Me.Close()
                e.Handled = True
            Case Keys.Enter
                ' SuppressKeyPress stops Enter from reaching the text box.
                Evaluate() : e.SuppressKeyPress = True
        End Select
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        ' "=" is handled as a typed character here. Setting Handled keeps it from being inserted
        ' into TextBox1.
        If e.KeyChar = "=" Then
            Evaluate()
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If SecondaryDisplay IsNot Nothing Then SecondaryDisplay.Text = TextBox1.Text
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        TextBox1.Focus()
        ' Selecting all lets the first key typed replace the starting value.
        TextBox1.SelectAll()
    End Sub

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        ' The rectangle is one pixel short, so the border's right and bottom edges fall inside the
        ' client area.
        Dim rect As New RectangleF(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
        Using gp As GraphicsPath = AdjustRect.GetRoundedRectPath(rect, Customizer.Corners)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            ' The fill is painted on the rounded path first, and the border is then drawn on the
            ' same path.
            Customizer.FillColor.OnPaint(e.Graphics, Me.ClientSize, rect, gp, Me.BackColor, Me.Enabled)
            Using pen As New Pen(Customizer.BorderColor)
                e.Graphics.DrawPath(pen, gp)
            End Using
        End Using
    End Sub

End Class

End Namespace
