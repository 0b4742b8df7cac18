' Implements a custom-drawn Windows Forms combo box that paints its own border, arrow box, hint
' text and multi-column drop-down rows, and takes part in an add/edit mode scheme through
' IAEMSupport. Painting flows from WndProc, which lets the base control paint and then calls
' custom_paint to overlay border, arrow and hint; list rows are measured and drawn per column in
' OnMeasureItem and OnDrawItem from the columnNames and columnWidths arrays filled from the data
' source. Hint state is shared between SetHintText, the focus and text handlers and custom_paint
' through the bShown flag and comparisons of Text with HintText. setMode snapshots the selection
' and text that oldValue and RestoreOldValue later expose, and OnValidating refuses to let a
' required field lose focus while nothing is selected and items exist, unless RemoveErrFlag was
' called first. FillList loads the list from SQL, optionally on a pool thread, and rebinds it to
' the BindingSource stored by SetBind.
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports HisabSys.Controls

Namespace HisabSys.Controls
''' <summary>
''' Implements IAEMSupport through the AEM property and setMode, which callers use to switch the
''' control between read-only, edit and add states.
''' </summary>
<Designer(GetType(CboDesigner)), ToolboxBitmapAttribute(GetType(ComboBox)), _
     ToolboxItem(True), ToolboxItemFilter("System.Windows.Forms"), _
     DescriptionAttribute("The ComboBox control used by Soldalix Systems Pvt.")> Public Class Cbo
    Inherits System.Windows.Forms.ComboBox
    Implements IAEMSupport

    ''' <summary>
    ''' Releases the two error providers, the tooltip and the BindingSource stored by SetBind, so a
    ''' BindingSource shared with other controls is disposed together with this combo.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not showReqIcon Is Nothing Then
                showReqIcon.Dispose()
            End If
            If Not erpRequired Is Nothing Then
                erpRequired.Dispose()
            End If
            If Not tt Is Nothing Then
                tt.Dispose()
            End If
            If Not _bsBind Is Nothing Then
                _bsBind.Dispose()
            End If
        End If
        ' These references are cleared outside the disposing test, so they are dropped on both the
        ' Dispose path and the finalizer path.
        showReqIcon = Nothing
        erpRequired = Nothing
        tt = Nothing
        _bsBind = Nothing
        MyBase.Dispose(disposing)
    End Sub

#Region " EVENTS "

    ''' <summary>
    ''' Holds the SelectedIndex captured by setMode when a mode is applied; it stays -1 until then.
    ''' </summary>
    Private oldValue_v As Integer = -1
    Public ReadOnly Property oldValue() As Integer
        Get
            Return oldValue_v
        End Get
    End Property

#End Region

#Region " BL "

    ''' <summary>
    ''' showReqIcon only marks required fields with the asterisk set in ValidityOptionsChanged,
    ''' while erpRequired carries the error raised by OnValidating, so the two markers are set and
    ''' cleared independently.
    ''' </summary>
    Private showReqIcon As New System.Windows.Forms.ErrorProvider
    Friend erpRequired As New System.Windows.Forms.ErrorProvider


    Public Sub New()
        MyBase.New()

        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        UpdateStyles()

        ' Field initializers have already run at this point, so columnNames is empty and custom
        ' mode starts in OwnerDrawFixed.
        SetDrawMode()

        ' The icon sits at the top-left and never blinks; it only appears once
        ' ValidityOptionsChanged gives it a non-empty error string.
        showReqIcon.Icon = My.Resources.Requird()
        With showReqIcon
            .SetIconAlignment(Me, ErrorIconAlignment.TopLeft)
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        End With

        ' Animation is off, so the tip appears at once when SetTooltip or GotFocus shows it.
        tt = New ToolTip With {.UseAnimation = False}

        ' Normal-color changes go through ColorChanged1, which also copies the new background into
        ' the base control; disabled and focused color changes only invalidate.
        AddHandler ColorsNormal.ColorChanged, AddressOf ColorChanged1
        AddHandler ColorsDisabled.ColorChanged, AddressOf ColorChanged
        AddHandler ColorsFocused.ColorChanged, AddressOf ColorChanged

        ' Any change to the validity options refreshes CausesValidation and the required-sign
        ' icon.
        AddHandler EntryValidity.ValidityOptionsChanged, AddressOf ValidityOptionsChanged
    End Sub


    Private IsChangedByDesigner_v As Boolean
    <Browsable(False), DefaultValue(False)> _
    Public Property IsChangedByDesigner() As Boolean
        Get
            Return IsChangedByDesigner_v
        End Get
        Set(ByVal value As Boolean)
            IsChangedByDesigner_v = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the displayed text only when an item is selected, so hint text or typed text that
    ''' matched no item is saved as an empty string.
    ''' </summary>
    Public Function TextToSave() As String
        If Me.SelectedIndex > -1 Then
            Return Me.Text.ToString()
        Else
            Return ""
        End If

    End Function

#End Region

#Region " TOOL TIP "

    Private tt As ToolTip
    Private ShowToolTips_v As Boolean = False
    ''' <summary>
    ''' When True, SetTooltip shows the full trimmed text above the box while it is focused,
    ''' whatever the text length.
    ''' </summary>
    <DescriptionAttribute("True - Shows trimmed Text in ToolTip."), _
        DefaultValue(GetType(Boolean), "False")> _
    Public Property ShowToolTips() As Boolean
        Get
            Return ShowToolTips_v
        End Get
        Set(ByVal value As Boolean)
            ShowToolTips_v = value
        End Set
    End Property
    ''' <summary>
    ''' Consulted only when ShowToolTips is False; the tip then appears just when the measured text
    ''' is wider than the edit area.
    ''' </summary>
    Private ShowToolTipsBriliant_v As Boolean = True
    <DescriptionAttribute("True - Shows trimmed Text in ToolTip when in drop-down style, the text can not be possible to fit to show in text box area."), _
        DefaultValue(GetType(Boolean), "True")> _
    Public Property ShowToolTipsBriliant() As Boolean
        Get
            Return ShowToolTipsBriliant_v
        End Get
        Set(ByVal value As Boolean)
            ShowToolTipsBriliant_v = value
        End Set
    End Property
    ''' <summary>
    ''' Does nothing for DropDownList style, or when the control is hidden or unfocused; GotFocus
    ''' and OnSelectedIndexChanged call it to refresh the tip.
    ''' </summary>
    Private Sub SetTooltip()
        If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
            Return
        End If
        If Me.Visible Then
            If Me.Focused Then
                With tt
                    If Me.Text.Length <= 0 Then
                        .Show("", Me) ' reset
                    Else
                        If ShowToolTips Then
                            If Not .ShowAlways Then .ShowAlways = True
                            ' The y offset of DisplayRectangle.Y minus Height places the tip one
                            ' control height above the box.
                            .Show(Me.Text.TrimEnd(), Me, Me.DisplayRectangle.X, Me.DisplayRectangle.Y - Me.Height)
                        Else
                            If ShowToolTipsBriliant Then
                                If Not .ShowAlways Then .ShowAlways = True
                                ' Free width is the client width less the 12-pixel arrow box: a
                                ' 120-pixel box leaves 108, so text measuring 130 pixels gets a
                                ' tip and text measuring 90 hides it.
                                Dim textBoxTextWidth As Integer = Me.ClientRectangle.Width - N_ARROWWITH
                                Dim textWidth As Integer = 0

                                ' A temporary Graphics measures with the control's own font and is
                                ' released at once by Using.
                                Using g As Graphics = Me.CreateGraphics
                                    textWidth = CInt(g.MeasureString(Me.Text.TrimEnd, Me.Font).Width)
                                End Using

                                If textWidth > textBoxTextWidth Then
                                    .Show(Me.Text.TrimEnd, Me, Me.DisplayRectangle.X, Me.DisplayRectangle.Y - Me.Height)
                                Else
                                    .Hide(Me)
                                End If
                            Else
                                .Show("", Me) ' reset
                            End If
                        End If
                    End If
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the tag, turns ShowAlways off, hides the tip and removes every association; OnLeave
    ''' and the hint branch of GotFocus call it so no tip stays behind.
    ''' </summary>
    Friend Sub RemoveTooltip()
        With tt
            .Tag = Nothing
            If .ShowAlways Then .ShowAlways = False
            .Hide(Me)
            .RemoveAll()
        End With
    End Sub

#End Region

#Region " EVENT FOCUS NEXT CONTROL "

    Public Delegate Sub FocusChangingEventHandler(ByVal Sender As Object, ByVal e As FocusChangeEventArgs)
    Public Event FocusChanging As FocusChangingEventHandler
    ''' <summary>
    ''' Tab and Shift+Tab become FocusChanging events carrying a direction; returning the handler's
    ''' Handled value lets a subscriber consume the key, otherwise ProcessCmdKey returns False and
    ''' normal Tab processing continues.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim eat As Boolean = False

        ' The ModifierKeys test requires Shift to be the only modifier held when Shift+Tab
        ' arrives.
        If keyData = (Keys.Tab Or Keys.Shift) And Control.ModifierKeys = Keys.Shift Then
            Dim e As New FocusChangeEventArgs(FocusDirection.Backward)
            'Raise the FocusChanging event:
            RaiseEvent FocusChanging(Me, e)

            Return e.Handled
        ElseIf keyData = System.Windows.Forms.Keys.Tab Then
            Dim e As New FocusChangeEventArgs(FocusDirection.Forward)
            'Raise the FocusChanging event
            RaiseEvent FocusChanging(Me, e)
            'Return TRUE here if the event is handled to eat up this keystroke.
            Return e.Handled
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region " COLORS "

    ''' <summary>
    ''' Alternating row colors for the open list: OnDrawItem uses the odd color for odd indexes such
    ''' as 3, and the even color for 0, 2 and 4.
    ''' </summary>
    Private _BackColorEven As Color = Color.White
    Private _BackColorOdd As Color = Color.White


    <DefaultValue(GetType(Color), "White")> _
    Public Property BackColorEven() As Color
        Get
            Return _BackColorEven
        End Get
        Set(ByVal value As Color)
            _BackColorEven = value
        End Set
    End Property
    <DefaultValue(GetType(Color), "White")> _
    Public Property BackColorOdd() As Color
        Get
            Return _BackColorOdd
        End Get
        Set(ByVal value As Color)
            _BackColorOdd = value
        End Set
    End Property


    ''' <summary>
    ''' Content serialization makes the designer write the manager's own properties rather than
    ''' replacing the object.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ColorsDisabled() As ColorsDisabled
        Get
            Return ColorsDisabled_v
        End Get
        Set(ByVal value As ColorsDisabled)
            ColorsDisabled_v = value
            Me.Refresh()
        End Set
    End Property
    Dim ColorsDisabled_v As New ColorsDisabled

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ColorsFocused() As ColorsFocusedManager
        Get
            Return ColorsFocused_v
        End Get
        Set(ByVal value As ColorsFocusedManager)
            ColorsFocused_v = value
            Me.Refresh()
        End Set
    End Property
    Dim ColorsFocused_v As New ColorsFocusedManager
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ColorsNormal() As ComboColorManager
        Get
            Return ColorsNormal_v
        End Get
        Set(ByVal value As ComboColorManager)
            ColorsNormal_v = value
            Me.Refresh()
        End Set
    End Property
    Dim ColorsNormal_v As New ComboColorManager

    Private bUsingLargeFont As Boolean = False

    ''' <summary>
    ''' Arrow box width in pixels, used by ArrowBoxPosition and by SetTooltip to work out the free
    ''' text width.
    ''' </summary>
    Private Const N_ARROWWITH As Integer = 12


    ''' <summary>
    ''' Hidden from the property grid, and the setter discards values, so the base background is
    ''' only set by ColorChanged1, OnEnabledChanged and the color managers.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
        End Set
    End Property

    ''' <summary>
    ''' Hidden with a discarding setter as well; the base fore color is only changed by setForeColor
    ''' and SetHintText.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As Color)
        End Set
    End Property
    ''' <summary>
    ''' Keeps the base fore color in step with the enabled state, assigning only when it differs; it
    ''' also replaces the hint color once real text appears.
    ''' </summary>
    Private Sub setForeColor()
        If Me.Enabled Then
            If MyBase.ForeColor <> ColorsNormal.ForeColor Then
                MyBase.ForeColor = ColorsNormal.ForeColor
            End If
        Else
            If MyBase.ForeColor <> Me.ColorsDisabled.ForeColor Then
                MyBase.ForeColor = Me.ColorsDisabled.ForeColor
            End If
        End If
    End Sub
    ''' <summary>
    ''' DropDownList style always keeps the system window color as base background, and custom_paint
    ''' paints that text area with its own gradient; other styles take the normal or disabled
    ''' background, then the control is invalidated.
    ''' </summary>
    Private Sub ColorChanged1()
        If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
            If MyBase.BackColor <> SystemColors.Window Then
                MyBase.BackColor = SystemColors.Window
            End If
        Else
            If Me.Enabled Then
                If MyBase.BackColor <> ColorsNormal.BackColor Then
                    MyBase.BackColor = ColorsNormal.BackColor
                End If
            Else
                If MyBase.BackColor <> Me.ColorsDisabled.BackColor Then
                    MyBase.BackColor = Me.ColorsDisabled.BackColor
                End If
            End If
        End If
        ColorChanged()
    End Sub
    Private Sub ColorChanged()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws the filled down-pointing triangle inside the arrow box; skipped outside custom mode
    ''' and for Simple style.
    ''' </summary>
    Private Sub DrawArrow(ByVal g As Graphics)
        If Custom And Me.DropDownStyle <> ComboBoxStyle.Simple Then
            g.SmoothingMode = SmoothingMode.AntiAlias

            Dim left As Integer, top As Integer, width As Integer, height As Integer

            ' For a 150 by 21 client area the box is left 136, top 2, width 12, height 17; the
            ' width shrinks to 8 below, so the origin moves to (140, 10.5).
            ArrowBoxPosition(left, top, width, height)
            Dim fontScaling As Integer = 1

            If bUsingLargeFont Then fontScaling = 2

            Dim rect As New Rectangle(left, top, width, height)
            rect.Width -= 4




            ' Moving the origin to the box center lets the triangle be given in small fixed
            ' coordinates around zero.
            g.TranslateTransform(rect.Left + rect.Width / 2, rect.Top + rect.Height / 2)

            Using gPath As New GraphicsPath

                Dim arrowPoints(2) As PointF
                ' The points span 6 pixels across and 4.5 down, a downward triangle centered on
                ' the box.
                arrowPoints(0) = New PointF(-3, -1.5)
                arrowPoints(1) = New PointF(3, -1.5)
                arrowPoints(2) = New PointF(0, 3)

                gPath.AddLine(arrowPoints(0), arrowPoints(1))
                gPath.AddLine(arrowPoints(1), arrowPoints(2))
                gPath.CloseFigure()

                g.RotateTransform(0)

                ' Arrow color follows the enabled state; ResetTransform undoes the translation so
                ' later drawing on the same Graphics uses normal coordinates.
                Using br As New SolidBrush(If(Me.Enabled, ColorsNormal.Arrow, ColorsDisabled.Arrow))
                    g.FillPath(br, gPath)
                    g.ResetTransform()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Computes the arrow box inside the client area: a fixed 12-pixel width placed 2 pixels from
    ''' the right edge, with 2-pixel margins top and bottom; results come back through the ByRef
    ''' arguments.
    ''' </summary>
    Private Sub ArrowBoxPosition(ByRef left As Integer, ByRef top As Integer, ByRef width As Integer, ByRef height As Integer)
        Dim rect As Rectangle = Me.ClientRectangle
        width = N_ARROWWITH
        left = rect.Right - width - 2
        top = rect.Top + 2
        height = rect.Height - 4
    End Sub

    ''' <summary>
    ''' Look used when the cursor is away and the control is unfocused: border segments over the
    ''' arrow column, a gradient fill of the box, then the arrow.
    ''' </summary>
    Private Sub DrawNormalArrow(ByRef g As Graphics)
        If Custom Then

            Dim left As Integer, top As Integer, width As Integer, height As Integer

            ArrowBoxPosition(left, top, width, height)
            ' The fill is widened past the arrow box: the example box (136, 2, 12, 17) becomes
            ' (132, 1, 17, 19).
            Dim rect As Rectangle = New Rectangle(left - 4, top - 1, width + 5, height + 2)
            Using br As Brush = GetGradient(rect, ColorsNormal.ArrowBox, ColorsDisabled.ArrowBox), _
                p As Pen = If(Me.Enabled, If(Me.Focused, New Pen(ColorsFocused.Border), New Pen(ColorsNormal.Border)), New Pen(Me.ColorsDisabled.Border))

                ' The segments span the scroll-bar width plus 2 from the right edge, the same
                ' column that DrawBorder separates with its second rectangle.
                g.DrawLine(p, New Point(Me.ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, Me.ClientRectangle.Top), New Point(Me.ClientRectangle.Right, Me.ClientRectangle.Top))
                g.DrawLine(p, New Point(Me.ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, Me.ClientRectangle.Bottom - 1), New Point(Me.ClientRectangle.Right, Me.ClientRectangle.Bottom - 1))

                g.FillRectangle(br, rect)
            End Using
            DrawArrow(g)
        End If
    End Sub

    Private ColorGradient_v As Color = Color.LightBlue
    <DescriptionAttribute("The light gradient color is to be applied."), _
        DefaultValue(GetType(Color), "LightBlue")> _
    Public Property ColorGradient() As Color
        Get
            Return ColorGradient_v
        End Get
        Set(ByVal value As Color)
            ColorGradient_v = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Builds a vertical gradient from the given color to white, switching to the disabled color
    ''' when the control is disabled, then applies a three-stop blend with transparent ends; callers
    ''' dispose the returned brush through Using.
    ''' </summary>
    Private Function GetGradient(ByVal rct As Rectangle, ByVal colo As Color, ByVal coloDiab As Color) As Brush
        Dim lgb As LinearGradientBrush = ZENVAREX.Brusheses.Linear(rct, colo, Color.White, LinearGradientMode.Vertical)
        ' The enabled brush is disposed before being replaced by the disabled one.
        If Not Me.Enabled Then lgb.Dispose() : lgb = ZENVAREX.Brusheses.Linear(rct, coloDiab, Color.White, LinearGradientMode.Vertical)

        ' When enabled the middle stop is ModuleSystem.Dimmer applied to colo with -50; when
        ' disabled it is colo itself.
        Dim cb As ColorBlend = ZENVAREX.Brusheses.Blend(Color.Transparent, ModuleSystem.Dimmer(colo, -50), Color.Transparent)
        If Not Me.Enabled Then cb = ZENVAREX.Brusheses.Blend(Color.Transparent, colo, Color.Transparent)

        lgb = ZENVAREX.Brusheses.Linear(lgb, cb)

        Return lgb

    End Function
    ''' <summary>
    ''' Focused look. While the list is open it draws on a fresh Graphics from CreateGraphics with
    ''' the focused arrow-box color and border; when closed and enabled it lays a focused-color
    ''' gradient under the arrow.
    ''' </summary>
    Private Sub DrawHighlightedArrow(ByRef g As Graphics)
        If Custom Then

            Dim left As Integer, top As Integer, width As Integer, height As Integer

            ArrowBoxPosition(left, top, width, height)
            If Me._DroppedDown Then
                Using cG As Graphics = Me.CreateGraphics, _
                    br As Brush = New SolidBrush(ColorsFocused.ArrowBox), _
                    p As New Pen(ColorsFocused.Border)
                    ' bkg widens the box leftward to a full scroll-bar width: with a 17-pixel
                    ' scroll bar and the 12-pixel box, bkg is 5, so a box at 136 is filled from
                    ' 131 across 18 pixels.
                    Dim bkg As Integer = SystemInformation.VerticalScrollBarWidth - width
                    cG.FillRectangle(br, New Rectangle(left - bkg, top - 1, SystemInformation.VerticalScrollBarWidth + 1, height + 2))
                    cG.DrawRectangle(p, left - bkg - 1, top - 2, SystemInformation.VerticalScrollBarWidth + 2, height + 4)
                    DrawArrow(cG)
                End Using
            Else
                If Me.Enabled Then
                    Dim bkg As Integer = SystemInformation.VerticalScrollBarWidth - width
                    Dim rect As New Rectangle(left - bkg, top - 1, SystemInformation.VerticalScrollBarWidth + 1, height + 2)
                    Using br As Brush = GetGradient(rect, ColorsFocused.BackColor, ColorsDisabled.BackColor)
                        g.FillRectangle(br, rect)
                    End Using
                End If
                If Me.Enabled Then DrawArrow(g)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same layout as DrawHighlightedArrow, used while the cursor is over the control; the
    ''' closed-state gradient starts from ModuleSystem.Dimmer on the normal arrow color with 175,
    ''' and Simple style is skipped.
    ''' </summary>
    Private Sub DrawMouseHighlightedArrow(ByRef g As Graphics)
        If Custom And Me.DropDownStyle <> ComboBoxStyle.Simple Then
            Dim left As Integer, top As Integer, width As Integer, height As Integer
            ArrowBoxPosition(left, top, width, height)
            If Me._DroppedDown Then
                Using cG As Graphics = Me.CreateGraphics, _
                    br As Brush = New SolidBrush(ColorsFocused.ArrowBox), _
                    p As New Pen(ColorsFocused.Border)
                    Dim bkg As Integer = SystemInformation.VerticalScrollBarWidth - width
                    cG.FillRectangle(br, New Rectangle(left - bkg, top - 1, SystemInformation.VerticalScrollBarWidth + 1, height + 2))
                    cG.DrawRectangle(p, left - bkg - 1, top - 2, SystemInformation.VerticalScrollBarWidth + 2, height + 4)
                    DrawArrow(cG)
                End Using
            Else
                If Me.Enabled Then
                    Dim bkg As Integer = SystemInformation.VerticalScrollBarWidth - width
                    Dim rect As New Rectangle(left - bkg, top - 1, SystemInformation.VerticalScrollBarWidth + 1, height + 2)
                    Using br As Brush = GetGradient(rect, ModuleSystem.Dimmer(ColorsNormal.Arrow, 175), ColorsDisabled.BackColor)
                        g.FillRectangle(br, rect)
                    End Using
                End If
                If Me.Enabled Then DrawArrow(g)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts the screen cursor position to client coordinates and tests it against the client
    ''' rectangle.
    ''' </summary>
    Private ReadOnly Property mouseIsOver() As Boolean
        Get
            Return Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition))
        End Get
    End Property

    ''' <summary>
    ''' Overlay painting run after each base paint message, drawing straight onto the window through
    ''' Graphics.FromHwnd: text-area background, the DropDownList hint, the border and then exactly
    ''' one arrow variant.
    ''' </summary>
    Private Sub custom_paint()
        If Me.Custom Then
            Using g As Graphics = Graphics.FromHwnd(Me.Handle)
                Dim r As Rectangle = Me.ClientRectangle
                ' r excludes the arrow column (scroll-bar width plus 2), so the background fill
                ' never covers the arrow box.
                r.Width -= (SystemInformation.VerticalScrollBarWidth + 2)
                If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                    Dim colo As Color = ColorsNormal.BackColor
                    ' While the normal background is still the system window color, ColorGradient
                    ' supplies the gradient color; a disabled control uses
                    ' ModuleSystem.ToGrayScale on ColorGradient instead.
                    If colo = SystemColors.Window Then colo = ColorGradient
                    If Not Me.Enabled Then colo = ModuleSystem.ToGrayScale(ColorGradient)

                    Using br As Brush = ZENVAREX.Brusheses.Linear(r, Color.FromArgb(255), colo, LinearGradientMode.Vertical)
                        g.FillRectangle(br, r)
                    End Using

                    ' The hint is drawn here only when hints are allowed, nothing is selected, the
                    ' list has items, the cursor is outside and SetHintText last set bShown.
                    If Not HintHide Then
                        If SelectedIndex = -1 Then
                            If Not IsEmptyList Then
                                If Not Me.mouseIsOver Then
                                    If bShown Then
                                        ' Centers the hint vertically: a 21-pixel area with a
                                        ' 15-pixel text height gives y = 3.
                                        r.Y = CInt(((r.Height - g.MeasureString(HintText, Me.Font).Height) / 2))
                                        r.X += 2
                                        Using sb As New SolidBrush(HintColor)
                                            g.DrawString(HintText, Me.Font, sb, r)
                                        End Using
                                    End If
                                End If
                            End If
                        End If
                    End If

                Else
                    If Me.Enabled Then
                        Using b As New SolidBrush(ColorsNormal.BackColor)
                            g.FillRectangle(b, r)
                        End Using
                    Else
                        Using b As New SolidBrush(Me.ColorsDisabled.BackColor)
                            g.FillRectangle(b, r)
                        End Using
                    End If
                End If

                DrawBorder(g)
                ' Hover wins over focus, and focus over the normal look.
                If mouseIsOver Then
                    DrawMouseHighlightedArrow(g)
                ElseIf Me.Focused Then
                    DrawHighlightedArrow(g)
                Else
                    DrawNormalArrow(g)
                End If
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Base processing runs first, so custom_paint draws on top of what the native control just
    ''' painted; messages &amp;HF and &amp;H133 both trigger it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If Me.Custom Then
            Select Case m.Msg
                Case &H133, &HF  'WM_PAINT
                    Dim mouseOver As Boolean = Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition))
                    custom_paint()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Draws two outlines in the state color: the full client rectangle and one that ends before
    ''' the arrow column; for a 150-pixel width and a 17-pixel scroll bar the second is 130 wide,
    ''' giving the divider line.
    ''' </summary>
    Private Sub DrawBorder(ByVal g As Graphics)
        If Custom Then
            Using p As New Pen(If(Me.Enabled, If(Me.Focused, ColorsFocused.Border, ColorsNormal.Border), ColorsDisabled.Border))
                g.DrawRectangle(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)
                g.DrawRectangle(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Width - SystemInformation.VerticalScrollBarWidth - 3, Me.ClientRectangle.Height - 1)
            End Using
        End If
    End Sub
#End Region

    <DescriptionAttribute("True - When no item is selected. i.e., SelectedIndex = -1")> _
       Public Overridable ReadOnly Property IsEmpty() As Boolean
        Get
            Return SelectedIndex = -1
        End Get
    End Property

    ''' <summary>
    ''' The hint, painting and validation logic use this to leave an empty list alone.
    ''' </summary>
    <DescriptionAttribute("True - When list has no item.")> _
      Public Overridable ReadOnly Property IsEmptyList() As Boolean
        Get
            Return Items.Count <= 0
        End Get
    End Property

#Region " AUTO "

    ''' <summary>
    ''' The three base autocomplete properties are hidden and their setters discard values;
    ''' completion is done instead by OnKeyPress under the AutoComplete flag.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Overloads Property AutoCompleteSource As AutoCompleteSource
        Get
            Return MyBase.AutoCompleteSource
        End Get
        Set(ByVal value As AutoCompleteSource)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Shadows Property AutoCompleteCustomSource As AutoCompleteStringCollection
        Get
            Return MyBase.AutoCompleteCustomSource
        End Get
        Set(ByVal value As AutoCompleteStringCollection)
        End Set
    End Property
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)> _
     Public Shadows Property AutoCompleteMode As AutoCompleteMode
        Get
            Return MyBase.AutoCompleteMode
        End Get
        Set(ByVal value As AutoCompleteMode)
        End Set
    End Property
    ''' <summary>
    ''' When True, OnKeyPress completes typed prefixes against the items; when False, a keystroke
    ''' jumps to the next item starting with that character and OnLeave discards unmatched text.
    ''' </summary>
    Private AutoComplete_v As Boolean = True
    <DefaultValue(GetType(Boolean), "True")> _
    Public Property AutoComplete() As Boolean
        Get
            Return AutoComplete_v
        End Get
        Set(ByVal value As Boolean)
            AutoComplete_v = value
        End Set
    End Property
    ''' <summary>
    ''' On leaving, an empty selection turns back into hint text; without AutoComplete, typed text
    ''' that matched no item is wiped first.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        MyBase.OnLeave(e)
        If AutoComplete Then
            If SelectedIndex = -1 Then
                SetHintText(True)
            End If
        Else
            If Me.Text.ToString.Trim.Length > 0 And SelectedIndex = -1 Then
                Text = ""
                SetHintText(True)
            End If
        End If
        ' If the box shows the hint, the selection is forced to -1 so the hint never counts as a
        ' choice; otherwise the real text gets its state color back.
        If Text = HintText Then
            SelectedIndex = -1
        Else
            setForeColor()
        End If

        ' Text that trims to empty, as judged by ModuleSystem.IsEmpty, also clears the selection.
        If ModuleSystem.IsEmpty(Text.ToString.Trim) Then SelectedIndex = -1

        Me.RemoveTooltip()

    End Sub
    ''' <summary>
    ''' On focus the hint is cleared so the user starts from an empty box. If the text still equals
    ''' the hint afterwards and ShowToolTips is on, the hint is shown as a tip instead; otherwise
    ''' SetTooltip decides.
    ''' </summary>
    Private Sub Cbo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If Text = HintText Then
            Text = ""
        End If
        If IsShownHint Then
            If ShowToolTips Then
                If Me.Visible Then
                    Me.RemoveTooltip()
                    tt.Show(Me.HintText, Me)

                End If
            End If
        Else
            SetTooltip()
        End If
    End Sub


#End Region

#Region " CUSTOM LIST DISPLAY "

    ''' <summary>
    ''' Turning custom mode on replaces Simple style with DropDown first, matching the DropDownStyle
    ''' rule that Simple is not allowed in custom mode; the draw mode is then recomputed.
    ''' </summary>
    Private Custom_v As Boolean = True
    <DefaultValue(GetType(Boolean), "True")> _
    Public Property Custom() As Boolean
        Get
            Return Custom_v
        End Get
        Set(ByVal value As Boolean)
            If value Then
                If MyBase.DropDownStyle = ComboBoxStyle.Simple Then
                    MyBase.DropDownStyle = ComboBoxStyle.DropDown
                End If
            End If
            Custom_v = value
            SetDrawMode()
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Hidden with a discarding setter; SetDrawMode alone chooses the base draw mode from Custom
    ''' and the known columns.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property DrawMode As DrawMode
        Get
            Return MyBase.DrawMode
        End Get
        Set(ByVal value As DrawMode)

        End Set
    End Property
    ''' <summary>
    ''' Throws NotSupportedException for Simple in custom mode. After the change it calls
    ''' OnDropDownStyleChanged explicitly and ColorChanged1, because DropDownList and the other
    ''' styles use different base backgrounds.
    ''' </summary>
    Public Overloads Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            If Custom_v Then
                If value = ComboBoxStyle.Simple Then
                    Throw New NotSupportedException("ComboBoxStyle.Simple not supported in Custom mode")
                End If
            End If
            MyBase.DropDownStyle = value
            SetDrawMode()
            Me.Invalidate()

            OnDropDownStyleChanged(New EventArgs())
            ColorChanged1()

        End Set
    End Property
    ''' <summary>
    ''' Custom mode with known columns uses OwnerDrawVariable so OnMeasureItem can size each row
    ''' from its column text; custom mode without columns uses OwnerDrawFixed; non-custom mode
    ''' returns to Normal. Each branch assigns only when the mode differs.
    ''' </summary>
    Private Sub SetDrawMode()
        If Custom Then
            If Not columnNames.Length < 1 Then
                If Not MyBase.DrawMode = Windows.Forms.DrawMode.OwnerDrawVariable Then
                    MyBase.DrawMode = Windows.Forms.DrawMode.OwnerDrawVariable
                End If
            Else
                If Not MyBase.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed Then
                    MyBase.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
                End If
            End If
        Else
            If MyBase.DrawMode <> Windows.Forms.DrawMode.Normal Then
                MyBase.DrawMode = Windows.Forms.DrawMode.Normal
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the column names after every data source change, which may switch the draw mode.
    ''' </summary>
    Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
        MyBase.OnDataSourceChanged(e)
        InitializeColumns()
    End Sub
    ''' <summary>
    ''' Looks up the ValueMember column again among the current column names.
    ''' </summary>
    Protected Overrides Sub OnValueMemberChanged(ByVal e As EventArgs)
        MyBase.OnValueMemberChanged(e)
        InitializeValueMemberColumn()
    End Sub


#End Region

#Region " COLUMN FUNCTIONS "

    ''' <summary>
    ''' True between OnDropDown and OnDropDownClosed; the arrow painting and OnDrawItem read it to
    ''' style the open state.
    ''' </summary>
    Dim _DroppedDown As Boolean
    Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
        _DroppedDown = True
        MyBase.OnDropDown(e)
        ' Each time the list opens it is widened to the measured columns, using
        ' CalculateTotalWidth truncated to an integer.
        Me.DropDownWidth = CInt(Fix(CalculateTotalWidth()))
    End Sub
    Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
        _DroppedDown = False
        MyBase.OnDropDownClosed(e)
    End Sub
    Private Const CB_SHOWDROPDOWN As Integer = &H14F
    ''' <summary>
    ''' Sends CB_SHOWDROPDOWN to the native handle with 1 to open the list; hideDropDown sends 0 to
    ''' close it.
    ''' </summary>
    Public Sub showDropDown()
        SafeNativeMethods.SendMessageA(Me.Handle, CB_SHOWDROPDOWN, 1, 0)
    End Sub
    Public Sub hideDropDown()
        SafeNativeMethods.SendMessageA(Me.Handle, CB_SHOWDROPDOWN, 0, 0)
    End Sub

    Private MultiColumns_v As Boolean = True

    <DefaultValue(GetType(Boolean), "True")> _
    Public Property MultiColumns() As Boolean

        Get
            Return MultiColumns_v
        End Get
        Set(ByVal value As Boolean)
            MultiColumns_v = value
        End Set
    End Property
    Private MultiColumnsHideLast_v As Integer = 0
    <Browsable(False), DefaultValue(GetType(Integer), "0")> _
    Public Property MultiColumnsHideLast() As Integer
        Get
            Return MultiColumnsHideLast_v
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property
    ''' <summary>
    ''' Negative values are clamped to 0, meaning all columns; a positive count only applies when at
    ''' least that many columns exist.
    ''' </summary>
    Private MultiColumnsShown_v As Integer = 0
    <DescriptionAttribute("0 - Shown all columns. Else any positive number for shown cloumns from left side."), DefaultValue(GetType(Integer), "0")> _
    Public Property MultiColumnsShown() As Integer
        Get
            Return MultiColumnsShown_v
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then value = 0
            MultiColumnsShown_v = value
        End Set
    End Property


    ''' <summary>
    ''' Extra pixels added after each column, both in the total list width and in each drawn
    ''' column's bounds.
    ''' </summary>
    Private Const columnPadding As Integer = 5

    ''' <summary>
    ''' Parallel arrays indexed by column. Names come from InitializeColumns; widths start at zero
    ''' and only grow as OnMeasureItem meets wider text, until the next data source change
    ''' re-dimensions them.
    ''' </summary>
    Private columnWidths() As Single = New Single() {}
    Private columnNames() As String = New String() {}
    ''' <summary>
    ''' Set by InitializeValueMemberColumn to the position of ValueMember within columnNames; left
    ''' unchanged when no name matches.
    ''' </summary>
    Private valueMemberColumnIndex As Integer = 0


    ''' <summary>
    ''' Reads the bound item properties through DataManager, so a three-column table yields three
    ''' names and three zero widths, then recomputes the draw mode; nothing changes when there is no
    ''' data source.
    ''' </summary>
    Private Sub InitializeColumns()
        If Me.DataSource Is Nothing Then
            Return
        End If


        Dim props As PropertyDescriptorCollection = Me.DataManager.GetItemProperties
        ' ReDim without Preserve also discards the widths measured for the previous source.
        ReDim columnWidths(props.Count - 1)
        ReDim columnNames(props.Count - 1)


        For i As Integer = 0 To props.Count - 1
            Dim columnName As String = props(i).Name
            columnNames(i) = columnName
        Next

        SetDrawMode()
    End Sub
    Private Sub InitializeValueMemberColumn()
        Dim index As Integer = 0
        For Each columnName As String In columnNames
            ' The match ignores case, using the current UI culture.
            If String.Compare(columnName, Me.ValueMember, True, System.Globalization.CultureInfo.CurrentUICulture) = 0 Then
                valueMemberColumnIndex = index
                Return
            End If
            index += 1
        Next
    End Sub
    ''' <summary>
    ''' Sums width plus padding over the shown columns and adds one scroll-bar width. Widths 40, 60
    ''' and 30 with MultiColumnsShown 2 and a 17-pixel scroll bar give 45 + 65 + 17 = 127; with no
    ''' columns the loop runs from 0 to -1, leaving the scroll-bar width alone.
    ''' </summary>
    Private Function CalculateTotalWidth() As Single
        Dim n As Integer = columnWidths.Length - 1
        ' With MultiColumns off only the first column counts, provided one exists.
        If Not MultiColumns Then
            If columnWidths.Length > 0 Then n = 0
        Else
            If MultiColumnsHideLast > 0 Then
                If columnWidths.Length - 1 - MultiColumnsHideLast >= 0 Then
                End If
            End If
            If MultiColumnsShown > 0 Then
                If columnWidths.Length >= MultiColumnsShown Then
                    n = MultiColumnsShown - 1
                End If
            End If
        End If
        Dim totalWidth As Single = 0
        For i As Integer = 0 To n
            totalWidth += columnWidths(i) + columnPadding
        Next

        Return totalWidth + SystemInformation.VerticalScrollBarWidth
    End Function

    ''' <summary>
    ''' Called per item in OwnerDrawVariable mode, which SetDrawMode picks only when columnNames is
    ''' non-empty. It measures each column's text for item e.Index and widens columnWidths as
    ''' needed, so the list fits the widest entry seen.
    ''' </summary>
    Protected Overrides Sub OnMeasureItem(ByVal e As MeasureItemEventArgs)
        MyBase.OnMeasureItem(e)
        If Me.DesignMode Then
            Return
        End If


        Dim n As Integer = columnNames.Length - 1
        If Not MultiColumns Then
            n = 0
        End If

        For colIndex As Integer = 0 To n
            ' FilterItemOnProperty reads the named property from the item, and Convert.ToString
            ' turns a null value into an empty string.
            Dim text As String = Convert.ToString(Me.FilterItemOnProperty(Items(e.Index), columnNames(colIndex)))
            Dim textSize As SizeF = e.Graphics.MeasureString(text, Me.Font)
            columnWidths(colIndex) = Math.Max(columnWidths(colIndex), textSize.Width)
        Next

        Dim totalWidth As Single = CalculateTotalWidth()

        e.ItemWidth = CInt(Fix(totalWidth))
    End Sub
    Dim SelectItemBold_v As Boolean = False
    <DescriptionAttribute("True - The selected item in drop-down list shows bold."), _
       DefaultValue(GetType(Boolean), "False")> _
    Public Property SelectItemBold() As Boolean
        Get
            Return SelectItemBold_v
        End Get
        Set(ByVal value As Boolean)
            SelectItemBold_v = value
        End Set
    End Property

    ''' <summary>
    ''' Draws one list row or the edit portion: a background chosen by style, state and row parity,
    ''' then a focus rectangle, then the text whole or split into columns with divider lines.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        If Me.DesignMode Then
            Return
        End If
        If e.Index >= 0 Then
            ' A selected DropDownList row gets a flat focused color while the list is open, and
            ' Invalidate asks the whole control to repaint, running custom_paint again; the closed
            ' box shows a gradient instead.
            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    If Me._DroppedDown Then
                        Using br As New SolidBrush(Me.ColorsFocused.BackColor)
                            e.Graphics.FillRectangle(br, e.Bounds)
                        End Using
                        Me.Invalidate()
                    Else
                        Using gr As Brush = ZENVAREX.Brusheses.Linear(e.Bounds, Color.White, Color.FromArgb(255), LinearGradientMode.Vertical)
                            e.Graphics.FillRectangle(gr, e.Bounds)
                        End Using
                    End If
                Else
                    Using br As New SolidBrush(Color.White)
                        e.Graphics.FillRectangle(br, e.Bounds)
                    End Using
                    ' Unselected rows are painted white, and while the list is open the even or
                    ' odd color goes over them: index 2 gets BackColorEven, index 5 BackColorOdd.
                    If Me._DroppedDown Then
                        Dim c As Color
                        If CBool(e.Index Mod 2) Then
                            c = Me._BackColorOdd
                        Else
                            c = Me._BackColorEven
                        End If
                        Using br As New SolidBrush(c)
                            e.Graphics.FillRectangle(br, e.Bounds)
                        End Using
                    End If

                End If
            Else
                ' Other styles compare the state exactly: only Selected alone, Selected with
                ' NoAccelerator, or those plus NoFocusRect count as highlighted; any other mix,
                ' such as Selected with Focus, falls through to the alternating colors.
                If e.State = DrawItemState.Selected Then
                    Using br As New SolidBrush(Me.ColorsFocused.BackColor)
                        e.Graphics.FillRectangle(br, e.Bounds)
                    End Using
                ElseIf e.State = (DrawItemState.Selected Or DrawItemState.NoAccelerator) Or e.State = (DrawItemState.Selected Or DrawItemState.NoAccelerator Or DrawItemState.NoFocusRect) Then
                    Using br As New SolidBrush(Me.ColorsFocused.BackColor)
                        e.Graphics.FillRectangle(br, e.Bounds)
                    End Using
                Else
                    Using br As New SolidBrush(BackColor)
                        e.Graphics.FillRectangle(br, e.Bounds)
                    End Using
                    Dim bk As Color
                    If CBool(e.Index Mod 2) Then
                        bk = Me._BackColorOdd
                    Else
                        bk = Me._BackColorEven
                    End If
                    Using br As New SolidBrush(bk)
                        e.Graphics.FillRectangle(br, e.Bounds)
                    End Using
                End If
            End If

            e.DrawFocusRectangle()

            Dim bounds As Rectangle = e.Bounds
            Dim x As Integer = 0

            Using p As New Pen(SystemColors.GrayText)
                Dim c As Color = Me.ColorsNormal.ForeColor
                If Not Me.Enabled Then
                    c = Me.ColorsDisabled.ForeColor
                End If

                Using sb As New SolidBrush(c)
                    ' Without column information the item is drawn as one string through
                    ' Convert.ToString.
                    If columnNames.Length = 0 Then
                        e.Graphics.DrawString(Convert.ToString(Items(e.Index)), Me.Font, sb, bounds)
                    Else

                        ' The column count follows the same rule as CalculateTotalWidth, so the
                        ' drawn columns line up with the width the list was given.
                        Dim n As Integer = columnNames.Length - 1
                        If Not MultiColumns Then
                            n = 0
                        Else
                            If MultiColumnsShown > 0 Then
                                If columnWidths.Length >= MultiColumnsShown Then
                                    n = MultiColumnsShown - 1
                                End If
                            End If
                        End If

                        For colIndex As Integer = 0 To n

                            Dim text As String = Convert.ToString(Me.FilterItemOnProperty(Items(e.Index), columnNames(colIndex)))

                            ' Columns are laid out left to right from x = 0, each as wide as its
                            ' truncated measured width plus padding; widths 40.7 and 60 give
                            ' columns at 0 (45 wide) and 45 (65 wide).
                            bounds.X = x
                            bounds.Width = CInt(Fix(columnWidths(colIndex))) + columnPadding
                            x = bounds.Right


                            If Not SelectItemBold Then
                                e.Graphics.DrawString(text, Me.Font, sb, bounds)
                            Else
                                ' Bold is used only for the row that is the current SelectedIndex,
                                ' drawn Selected with NoAccelerator, and not for the edit portion.
                                If (e.State And DrawItemState.Selected) = DrawItemState.Selected And (e.State And DrawItemState.NoAccelerator) = DrawItemState.NoAccelerator And Not (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
                                    If e.Index = SelectedIndex Then
                                        Using fB As New Font(Me.Font, FontStyle.Bold)
                                            e.Graphics.DrawString(text, fB, sb, bounds)
                                        End Using
                                    Else
                                        e.Graphics.DrawString(text, Me.Font, sb, bounds)
                                    End If
                                Else
                                    e.Graphics.DrawString(text, Me.Font, sb, bounds)
                                End If
                            End If

                            ' A divider line goes on each column's right edge except the last.
                            If colIndex < n Then
                                e.Graphics.DrawLine(p, bounds.Right, bounds.Top, bounds.Right, bounds.Bottom)
                            End If
                        Next

                    End If
                End Using
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Replaces normal typing: the key is marked handled at the end, so characters reach the text
    ''' only by selecting a matching item. Character code 27 returns early, before that flag is set.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)

        Dim s As Integer = -1

        If Asc(e.KeyChar) = 27 Then
            Return
        End If

        ' Every key except Enter sets DroppedDown to AutoDropDown, so with the default the list
        ' opens as the user types.
        If e.KeyChar <> Chr(Keys.Enter) Then DroppedDown = AutoDropDown_v

        If Not Char.IsControl(e.KeyChar) Then
            If AutoComplete_v Then
                ' Worked case: items Apple and Apricot, caret at 1 after A, typing p gives Ap;
                ' there is no exact match, FindString finds Apple at 0, the caret moves to 2 and
                ' the rest of the text is selected for overwrite.
                Dim s2 As String = Me.Text.Substring(0, SelectionStart) & e.KeyChar
                s = FindStringExact(s2)
                ' An exact match closes the open list; otherwise the first item starting with the
                ' prefix is taken.
                If s = -1 Then
                    s = FindString(s2)
                Else
                    DroppedDown = False
                End If

                If s <> -1 Then
                    SelectedIndex = s
                    SelectionStart = s2.Length
                    SelectionLength = Me.Text.TrimEnd().Length - SelectionStart
                Else
                    ' No item starts with the prefix, so the character becomes Chr(0) and nothing
                    ' is entered.
                    e.KeyChar = Chr(0)
                End If
            Else
                ' Without AutoComplete the search starts after the current selection, so repeating
                ' a letter steps through the items that begin with it.
                s = FindString(e.KeyChar.ToString, SelectedIndex)
                If s <> -1 Then
                    SelectedIndex = s
                End If
            End If
        End If

        If e.KeyChar = ChrW(Keys.Back) Then
            If AutoComplete_v Then
                ' SelectionStart is tested as a Boolean, so this runs only when the caret is not
                ' at 0; the prefix shortened by one character is matched again, so caret 2 in
                ' Apple searches A.
                If SelectionStart Then
                    Dim s2 As String = Me.Text.Substring(0, SelectionStart - 1)
                    s = FindString(s2)

                    If s <> -1 Then
                        SelectedIndex = s
                        SelectionStart = s2.Length
                        SelectionLength = Me.Text.TrimEnd().Length - SelectionStart
                    End If
                End If
            End If
        End If

        ' Moves the cursor to 5 pixels inside the left edge and 5 pixels below the control.
        If KeepMouseBelowMe Then
            Cursor.Position = PointToScreen(New Point(5, Height + 5))
        End If

        If Me.DropDownStyle = ComboBoxStyle.DropDownList Then

        End If

        e.Handled = True
    End Sub
    Private KeepMouseBelowMe_v As Boolean = False
    <DefaultValue(GetType(Boolean), "False")> _
    Public Property KeepMouseBelowMe() As Boolean
        Get
            Return KeepMouseBelowMe_v
        End Get
        Set(ByVal value As Boolean)
            KeepMouseBelowMe_v = value
        End Set
    End Property

#End Region

#Region " OTHERS "

    ''' <summary>
    ''' Hidden from the designer; ValidityOptionsChanged sets it from EntryValidity.Required.
    ''' </summary>
    <Browsable(False)> Public Overloads Property CausesValidation() As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(ByVal value As Boolean)
            MyBase.CausesValidation = value
        End Set
    End Property
    Private EntryValidity_v As New ValidityManages
    <DescriptionAttribute("Choose options for entry validity."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property EntryValidity() As ValidityManages
        Get
            Return EntryValidity_v
        End Get
        Set(ByVal value As ValidityManages)
            EntryValidity_v = value
        End Set
    End Property
    ''' <summary>
    ''' CausesValidation follows Required only when the list has items; the asterisk appears only
    ''' when both Required and RequiredSignShow are set, since a non-empty error string is what
    ''' makes the ErrorProvider show its icon.
    ''' </summary>
    Private Sub ValidityOptionsChanged()
        If Items.Count > 0 Then

            MyBase.CausesValidation = EntryValidity.Required
            If EntryValidity.Required Then
                MyBase.CausesValidation = True
            Else

            End If
        End If

        If EntryValidity.Required Then
            If EntryValidity.RequiredSignShow Then

                showReqIcon.SetError(Me, "*")
            Else

                showReqIcon.SetError(Me, "")
            End If
        Else

            showReqIcon.SetError(Me, "")
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Read by OnKeyPress to decide whether typing opens the list.
    ''' </summary>
    Private AutoDropDown_v As Boolean = True
    <DescriptionAttribute("True - Automatically shows the DropDown for empty selection and Required."), _
 DefaultValue(GetType(Boolean), "True")>
    Public Property AutoDropDown() As Boolean
        Get
            Return AutoDropDown_v
        End Get
        Set(ByVal value As Boolean)
            AutoDropDown_v = value
        End Set
    End Property


    Private Const C_FLDVALREQUIRED As String = "Item selection is required!"

    ''' <summary>
    ''' 0 means OnValidating enforces Required; RemoveErrFlag sets 1 to skip the check until setMode
    ''' enters an editable mode and resets it.
    ''' </summary>
    Private isRequired As Byte = 0
    Friend Sub RemoveErrFlag()
        isRequired = 1

    End Sub
    ''' <summary>
    ''' Clears the validation icon and the status bar message; called on every text change and after
    ''' successful validation.
    ''' </summary>
    Private Sub RemoveErrTextmsg()
        erpRequired.SetError(Me, "")
        HisabSys.SystemData.HisabStatusBar.SetMsgText("", False)
    End Sub

    ''' <summary>
    ''' With enforcement on, Required set, nothing selected and at least one item, validation is
    ''' cancelled so focus stays, the text is selected and, with ShowErrorIcon, the error appears on
    ''' the icon and status bar. An empty list never blocks.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        MyBase.OnValidating(e)
        If isRequired = 0 Then
            If Me.EntryValidity.Required Then
                If (Me.IsEmpty OrElse Me.SelectedIndex = -1) AndAlso Me.IsEmptyList = False Then
                    If AutoDropDown Then
                    End If
                    If Me.EntryValidity.ShowErrorIcon Then
                        erpRequired.SetError(Me, C_FLDVALREQUIRED)
                        HisabSys.SystemData.HisabStatusBar.SetMsgText(C_FLDVALREQUIRED, False)
                    End If
                    Me.SelectionLength = Me.Text.Length
                    e.Cancel = True

                End If
            End If
        End If

        ' Runs whether or not validation was cancelled, pushing the current value into the bound
        ' row.
        DoCopyTextToBS()

    End Sub
    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        MyBase.OnValidated(e)
        RemoveErrTextmsg()
    End Sub

#End Region

#Region " AEM SUPPORTS "

    ''' <summary>
    ''' Values below -1 are stored as -1; putDefaultIndex applies it.
    ''' </summary>
    Private DefaultValue_v As Integer = 0
    <DescriptionAttribute("The default value in addmode"), DefaultValue(GetType(Integer), "0")> _
    Public Property DefaultValue() As Integer
        Get
            Return DefaultValue_v
        End Get
        Set(ByVal value As Integer)
            If value < -1 Then value = -1
            DefaultValue_v = value
        End Set
    End Property
    Private AEM_v As New AemPropertyManagerNosaveKey
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property AEM() As AemPropertyManagerNosaveKey Implements IAEMSupport.AEM
        Get
            Return AEM_v
        End Get
        Set(ByVal value As AemPropertyManagerNosaveKey)
            AEM_v = value
            Me.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Applies DefaultValue only when it fits the list: with 5 items, 4 selects the last item, 7
    ''' changes nothing and -1 clears the selection.
    ''' </summary>
    Friend Sub putDefaultIndex()
        If Me.Items.Count > 0 Then
            If Not DefaultValue > Items.Count - 1 Then
                SelectedIndex = DefaultValue
            End If
        End If


    End Sub
    ''' <summary>
    ''' Applies a mode according to AEM.Support. Support and AddOnlySupport first try to match
    ''' existing text, snapshot SelectedIndex and Text, enable the box only in editable modes and
    ''' re-arm the required check; SupportInverse disables it while editing or adding; NoSupport
    ''' only shows the hint.
    ''' </summary>
    Public Sub setMode(ByVal edtM As Boolean, ByVal addM As Boolean) Implements IAEMSupport.setMode
        Select Case Me.AEM.Support
            Case eAEMSupport.Support
                PutValidSelectedIndex()
                Dim bEdt As Boolean = edtM
                Dim bAdd As Boolean = addM
                oldValue_v = SelectedIndex
                oldText_v = Text
                If bEdt Or bAdd Then
                    Me.Enabled = True
                    If isRequired = 1 Then
                        isRequired = 0
                    End If
                Else
                    Me.Enabled = False
                End If
                ' Editable modes show the hint for an empty selection; read-only modes clear the
                ' empty text instead.
                SetHintText(bEdt Or bAdd)

            Case eAEMSupport.SupportInverse

                Dim bEdt As Boolean = edtM
                Dim bAdd As Boolean = addM

                If bEdt Or bAdd Then
                    Me.Enabled = False
                    SetHintText(False)
                Else
                    Me.Enabled = True
                    SetHintText(True)
                End If

            Case eAEMSupport.AddOnlySupport
                PutValidSelectedIndex()

                Dim bEdt As Boolean = edtM
                Dim bAdd As Boolean = addM
                oldValue_v = SelectedIndex
                oldText_v = Text

                If bAdd Then
                    Me.Enabled = True
                    If isRequired = 1 Then
                        isRequired = 0
                    End If
                Else
                    Me.Enabled = False
                End If
                SetHintText(bAdd)

            Case eAEMSupport.NoSupport
                SetHintText(True)
        End Select

    End Sub
    Protected ReadOnly Property oldText() As String
        Get
            Return oldText_v
        End Get
    End Property
    Private oldText_v As String = ""
    ''' <summary>
    ''' Puts back the text captured by setMode and pushes it into the bound row through
    ''' DoCopyTextToBS.
    ''' </summary>
    Friend Sub RestoreOldValue()
        Text = oldText
        DoCopyTextToBS()

    End Sub
    ''' <summary>
    ''' True for a DropDownList with items whose text is neither the hint nor empty while nothing is
    ''' selected.
    ''' </summary>
    Private ReadOnly Property NeedFind() As Boolean
        Get
            Dim rst As Boolean = False
            If DropDownStyle = ComboBoxStyle.DropDownList Then
                If Items.Count > 0 Then
                    If Text <> HintText Then
                        rst = Text.ToString.Length > 0 AndAlso SelectedIndex = -1
                    End If
                End If
            End If

            Return rst
        End Get
    End Property
    ''' <summary>
    ''' PutValidSelectedIndex searches at most once: the flag is cleared after the first attempt
    ''' made while NeedFind holds, whether or not an item was found.
    ''' </summary>
    Private bDoOnce As Boolean = True
    Private Sub PutValidSelectedIndex()

        If bDoOnce Then

            If NeedFind Then
                Dim s As Integer = -1

                ' FindString returns the first item starting with the trimmed text, or -1, which
                ' leaves nothing selected.
                s = FindString(Text.TrimEnd())

                SelectedIndex = s
                bDoOnce = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the control's value into the current row behind its first binding when
    ''' AEM.CopyTextToBS allows. The bound property name chooses the value: Text gives Text,
    ''' SelectedIndex the index, SelectedValue the value, and any other name an empty string that
    ''' the emptiness test skips. Exceptions from the write are swallowed.
    ''' </summary>
    Private Sub DoCopyTextToBS()
        With Me

            If .AEM.CopyTextToBS Then
                If .DataBindings.Count > 0 Then
                    ' The source is recognized by its type name containing BindingSource; an empty
                    ' list has no current row, so nothing is written.
                    If .DataBindings(0).DataSource.GetType.ToString.Contains("BindingSource") Then

                        Dim oBS As BindingSource = CType(.DataBindings(0).DataSource, BindingSource)
                        If oBS.Count > 0 Then
                            Dim cFld As String = .DataBindings(0).BindingMemberInfo.BindingField.ToString.Trim
                            Dim cProp As String = .DataBindings(0).PropertyName.ToString
                            Dim v As Object = IIf(cProp.Contains("Text"), .Text, IIf(cProp.Contains("SelectedIndex"), .SelectedIndex, IIf(cProp.Contains("SelectedValue"), .SelectedValue, "")))
                            If Not String.IsNullOrEmpty(cFld) And Not String.IsNullOrEmpty(cProp) And Not String.IsNullOrEmpty(v) Then
                                Try
                                    ' oBS.Current is indexed late-bound by field name, so the
                                    ' current item needs a string indexer, as a DataRowView has.
                                    If Not oBS.Current(cFld) Is v Then
                                        oBS.Current(cFld) = v
                                    End If


                                Catch ex As Exception


                                End Try
                            End If
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' True only with both a data source and a non-empty DisplayMember.
    ''' </summary>
    <DescriptionAttribute("True - data are bound to combo-box.")> _
    Public ReadOnly Property IsDataboundList() As Boolean
        Get
            Return Me.DataSource IsNot Nothing AndAlso Me.DisplayMember <> ""
        End Get
    End Property
#End Region

#Region " HINT TEXT "

    ''' <summary>
    ''' The hint is held in Text itself, so every Text = HintText test also treats an item or typed
    ''' text equal to the hint as the hint.
    ''' </summary>
    Private HintText_v As String = "Choose any item..."
    <DefaultValue(GetType(String), "Choose any item..."), DescriptionAttribute("The Text is to be displayed when list present but no item is selected.")> _
    Public Property HintText() As String
        Get
            Return HintText_v
        End Get
        Set(ByVal value As String)
            HintText_v = value

        End Set
    End Property
    ''' <summary>
    ''' Outside the designer, turning the hint back on applies it at once.
    ''' </summary>
    Private HintHide_v As Boolean = False
    <DefaultValue(GetType(Boolean), "False"), DescriptionAttribute("True - Not apply the Hint text.")> _
    Public Property HintHide() As Boolean
        Get
            Return HintHide_v
        End Get
        Set(ByVal value As Boolean)
            HintHide_v = value
            If Not Me.DesignMode Then
                If Not HintHide_v Then
                    SetHintText(True)
                End If
            End If
        End Set
    End Property
    Private HintColor_v As Color = Color.LightSlateGray
    <DefaultValue(GetType(Color), "LightSlateGray"), DescriptionAttribute("Color for the Hint text.")> _
    Public Property HintColor() As Color
        Get
            Return HintColor_v
        End Get
        Set(ByVal value As Color)
            HintColor_v = value
        End Set
    End Property
    <DescriptionAttribute("True - Shown the Hint Text.")> _
    Public ReadOnly Property IsShownHint() As Boolean
        Get
            Return Me.Text = HintText
        End Get
    End Property

    Public Sub HintTextManually()
        SetHintText(True)
    End Sub

    ''' <summary>
    ''' Set by SetHintText when it puts the hint into Text; custom_paint reads it to draw the hint
    ''' itself in DropDownList style.
    ''' </summary>
    Private bShown As Boolean = False
    ''' <summary>
    ''' Resets bShown, then acts only when hints are allowed, nothing is selected and the list has
    ''' items. Showing needs the control enabled and puts the hint into Text in HintColor; hiding
    ''' empties Text and restores the state color.
    ''' </summary>
    Private Sub SetHintText(ByVal bShow As Boolean)
        bShown = False
        If Not HintHide Then
            If SelectedIndex = -1 Then
                If Not IsEmptyList Then
                    If bShow Then
                        If Me.Enabled Then
                            Text = HintText
                            MyBase.ForeColor = HintColor
                            bShown = True
                        End If
                    Else
                        Text = String.Empty
                        setForeColor()
                    End If
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Each text change restores the state color unless the new text is the hint, and clears any
    ''' pending required error.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        If Not Me.DesignMode Then
            If Text <> HintText Then
                setForeColor()
            End If
        End If
        RemoveErrTextmsg()

    End Sub
    ''' <summary>
    ''' A cleared selection brings the hint back only when AEM.AemRef is Nothing; the tip is
    ''' refreshed either way.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        If Not Me.DesignMode Then
            If SelectedIndex = -1 Then
                If AEM.AemRef Is Nothing Then
                    SetHintText(True)
                End If
            End If
        End If
        SetTooltip()
    End Sub
    ''' <summary>
    ''' Compared by reference, so a new Font instance with identical settings still gets its own
    ''' handle.
    ''' </summary>
    Private enabledFont As Font
    Private enabledFontHandle As IntPtr
    ''' <summary>
    ''' The font message, with a handle made from Font.ToHfont once for each font, is passed through
    ''' this control's own WndProc before the base handler runs.
    ''' SelectionLength 0 drops any highlighted text.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        If Me.Enabled Then
            If enabledFont IsNot Me.Font Then enabledFont = Me.Font : enabledFontHandle = Me.Font.ToHfont
            WndProc(Message.Create(Me.Handle, &H30, enabledFontHandle, Nothing))
        End If
        SelectionLength = 0


        MyBase.OnEnabledChanged(e)
        ' A paint message built before the base handler runs; passing it to WndProc at the end
        ' makes custom_paint redraw with the new state.
        Dim msg As New Message With {.Msg = &HF, .HWnd = Me.Handle}

        If Me.Enabled Then
        End If

        setForeColor()
        ' When disabled the base background becomes the disabled color, and message &HA with
        ' wParam 1 is sent to the first child window found through GetWindow.
        If Not Me.Enabled Then
            MyBase.BackColor = Me.ColorsDisabled.BackColor
            Dim h As Integer = SafeNativeMethods.GetWindow(Me.Handle.ToInt32, &H5) 'GW_CHILD
            SafeNativeMethods.SendMessage(h, &HA, 1, 0)
        Else
            ' An enabled DropDownList loses any context menu, and every enabled style gets the
            ' normal background back.
            If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                Me.ContextMenu = Nothing
            End If
            MyBase.BackColor = ColorsNormal.BackColor

        End If
        WndProc(msg)

    End Sub

    Private NextKeySupport_v As Boolean = True
    <DescriptionAttribute("False - No support to focus next control by pressing ENTER key"), _
        DefaultValue(GetType(Boolean), "True")> _
    Public Property NextKeySupport() As Boolean
        Get
            Return NextKeySupport_v
        End Get
        Set(ByVal value As Boolean)
            NextKeySupport_v = value
        End Set
    End Property
    ''' <summary>
    ''' Selection captured on Enter, which Escape in OnKeyDown restores.
    ''' </summary>
    Dim n_enter_index As Integer
    Private Sub Cbo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        n_enter_index = SelectedIndex
    End Sub
    ''' <summary>
    ''' Delete, Escape and Enter are handled here without calling the base method, so KeyDown
    ''' subscribers never see those keys; other keys pass through.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then

            ' Delete clears selection and text in editable styles only; a DropDownList keeps its
            ' item.
            If Me.DropDownStyle <> ComboBoxStyle.DropDownList Then
                SelectedIndex = -1
                Text = ""
                Me.Focus()

            End If
        ElseIf e.KeyCode = Keys.Escape Then
            SelectedIndex = n_enter_index
            Me.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            If NextKeySupport Then
                Me.Focus()
                ' Enter simulates Tab, which then passes through ProcessCmdKey and raises
                ' FocusChanging with the forward direction.
                SendKeys.Send(ChrW(9))
            End If
        Else
            MyBase.OnKeyDown(e)
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Binding remembered by the SetBind methods; FillList reuses it to rebind after reloading, and
    ''' Dispose disposes the BindingSource.
    ''' </summary>
    Private _bsBind As BindingSource
    Private _fldBind As String
    Private _PropBind As String


    ''' <summary>
    ''' Stores the binding for FillList and hands the binding itself to oLIB.DataManage.SetBIND with
    ''' the given control property.
    ''' </summary>
    <DescriptionAttribute("DataBinding")> _
    Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        _bsBind = oBS
        _fldBind = fld
        _PropBind = cBndProp
        oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
    End Sub

    ''' <summary>
    ''' This two-argument form binds SelectedValue, the same as SetBindToValue.
    ''' </summary>
    <DescriptionAttribute("DataBinding")> _
    Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        _bsBind = oBS
        _fldBind = fld
        _PropBind = "SelectedValue"
        oLIB.DataManage.SetBIND(Me, oBS, fld, "SelectedValue", bClear)
    End Sub
    ''' <summary>
    ''' Binds the field to SelectedIndex, so the stored value is the item's position in the list.
    ''' </summary>
    <DescriptionAttribute("DataBinding")> _
    Public Sub SetBindToIndex(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        _bsBind = oBS
        _fldBind = fld
        _PropBind = "SelectedIndex"
        oLIB.DataManage.SetBIND(Me, oBS, fld, "SelectedIndex", bClear)
    End Sub
    <DescriptionAttribute("DataBinding")> _
    Public Sub SetBindToValue(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        _bsBind = oBS
        _fldBind = fld
        _PropBind = "SelectedValue"
        oLIB.DataManage.SetBIND(Me, oBS, fld, "SelectedValue", bClear)

    End Sub
    ''' <summary>
    ''' Pool-thread part of FillList: the loading is run through Invoke on the control's thread, and
    ''' only when display member, value member and SQL are all present. BeginUpdate and EndUpdate
    ''' suspend redraw while source and binding change; this path always queries DataMaster.oSQL.
    ''' </summary>
    Private Sub doFillList(ByVal e As CboDataFillAndBindArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Sub()
                                     If Not String.IsNullOrEmpty(e.DisplayMember) And Not String.IsNullOrEmpty(e.ValueMember) And Not String.IsNullOrEmpty(e.Sql) Then

                                         Me.BeginUpdate()
                                         Me.DisplayMember = e.DisplayMember
                                         Me.ValueMember = e.ValueMember
                                         Me.DataSource = DataMaster.oSQL.openQuery(e.Sql, -100)
                                         If Not String.IsNullOrEmpty(e.FieldBoundTo) And e.BsBoundTo IsNot Nothing Then
                                             If Not String.IsNullOrEmpty(Me.DataFillProperty.BindProperty) Then
                                                 oLIB.DataManage.SetBIND(Me, e.BsBoundTo, e.FieldBoundTo, Me.DataFillProperty.BindProperty, False)
                                             Else
                                                 oLIB.DataManage.SetBIND(Me, e.BsBoundTo, e.FieldBoundTo, "SelectedValue", False)
                                             End If
                                         End If
                                         Me.EndUpdate()
                                     End If
                                 End Sub))
        End If
    End Sub

    Private DataFillProperty_v As New CboDataFillAndBindManager
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Browsable(False)> _
    Public Property DataFillProperty() As CboDataFillAndBindManager
        Get
            Return DataFillProperty_v
        End Get
        Set(ByVal value As CboDataFillAndBindManager)
            DataFillProperty_v = value
            Me.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Reloads the list from DataFillProperty.Sql with the current DisplayMember and ValueMember,
    ''' then rebinds to the stored BindingSource and field. With ThreadApply the work is queued to
    ''' the thread pool, and FillList returns before the list is filled.
    ''' </summary>
    Public Sub FillList()
        Dim e As New CboDataFillAndBindArgs(Me.DisplayMember, Me.ValueMember, DataFillProperty.Sql, _bsBind, _fldBind)
        If DataFillProperty.ThreadApply Then
            ThreadPool.QueueUserWorkItem(AddressOf doFillList, e)

        Else

            If Not String.IsNullOrEmpty(e.DisplayMember) And Not String.IsNullOrEmpty(e.ValueMember) And Not String.IsNullOrEmpty(e.Sql) Then
                Me.DisplayMember = e.DisplayMember
                Me.ValueMember = e.ValueMember
                ' The direct path loads data only when UseBusinessData is set, picking the query
                ' helper by BusinessData.Master.DataBaseType; setting DataSource triggers
                ' OnDataSourceChanged and the column rebuild.
                If DataFillProperty.UseBusinessData Then
                    Select Case BusinessData.Master.DataBaseType
                        Case eDataBaseTyp.MDB
                            Me.DataSource = DataMaster.oMDB.openQuery(e.Sql)
                        Case eDataBaseTyp.SQLServer
                            Me.DataSource = DataMaster.oSQL.openQuery(e.Sql, -100)
                        Case eDataBaseTyp.MySQL
                            Me.DataSource = DataMaster.oMySQL.openQuery(e.Sql)
                    End Select
                End If

                If Not String.IsNullOrEmpty(e.FieldBoundTo) And e.BsBoundTo IsNot Nothing Then
                    ' An empty BindProperty falls back to binding SelectedValue.
                    If Not String.IsNullOrEmpty(Me.DataFillProperty.BindProperty) Then
                        oLIB.DataManage.SetBIND(Me, e.BsBoundTo, e.FieldBoundTo, Me.DataFillProperty.BindProperty, False)
                    Else
                        oLIB.DataManage.SetBIND(Me, e.BsBoundTo, e.FieldBoundTo, "SelectedValue", False)
                    End If
                End If
            End If
        End If
    End Sub

End Class

End Namespace
