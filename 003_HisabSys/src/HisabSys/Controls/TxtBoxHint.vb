' Shows grey hint text in an empty text box that has no focus. HintManager holds the hint text and
' colour and raises HintChanged on every set. TxtBoxHint subscribes to that event and invalidates
' itself on a hint change, a text change and each focus change. After the native control has
' painted, WndProc draws the hint on top.
Imports System.ComponentModel

Namespace HisabSys

''' <summary>
''' The hint shown in an empty TxtBoxHint.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class HintManager
    Public Event HintChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private HintText_v As String = ""
    <DefaultValue("")> _
    Public Property HintText() As String
        Get
            Return HintText_v
        End Get
        Set(ByVal value As String)
            HintText_v = value
            RaiseEvent HintChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private HintColor_v As Color = SystemColors.GrayText
    <DefaultValue(GetType(Color), "GrayText")> _
    Public Property HintColor() As Color
        Get
            Return HintColor_v
        End Get
        Set(ByVal value As Color)
            HintColor_v = value
            RaiseEvent HintChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return HintText_v
    End Function
End Class

End Namespace

Namespace HisabSys.Controls

''' <summary>
''' A TxtBox that shows HintDetails.HintText while it is empty and has no focus.
''' </summary>
<System.ComponentModel.ToolboxItem(True)> _
Public Class TxtBoxHint
    Inherits TxtBox

    Private Const WM_PAINT As Integer = &HF

    Public Sub New()
        MyBase.New()
        ' Field initializers run right after MyBase.New, so HintDetails_v already exists here.
        ' Because HintDetails is read-only, this subscription stays on the only instance.
        AddHandler HintDetails_v.HintChanged, AddressOf HintChanged
    End Sub

    Private HintDetails_v As New HintManager
    <Category("Hisab")> _
    <Description("The hint shown while the box is empty.")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property HintDetails() As HintManager
        Get
            Return HintDetails_v
        End Get
    End Property

    Private Sub HintChanged(ByVal sender As Object, ByVal e As EventArgs)
        Invalidate()
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        ' Text changes, focus gain and focus loss can each flip whether the hint should show, so
        ' each one forces a repaint.
        Invalidate()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The native edit control paints itself during WM_PAINT rather than through OnPaint. So
        ' the base runs first, and the hint is then drawn over its result with CreateGraphics.
        MyBase.WndProc(m)
        ' All three conditions must hold. For example, a focused empty box shows no hint, leaving
        ' a blank field for typing.
        If m.Msg = WM_PAINT AndAlso Me.Text.Length = 0 AndAlso Not Me.Focused AndAlso HintDetails_v.HintText.Length > 0 Then
            Using g As Graphics = Me.CreateGraphics()
                TextRenderer.DrawText(g, HintDetails_v.HintText, Me.Font, Me.ClientRectangle, HintDetails_v.HintColor, _
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Using
        End If
    End Sub
End Class

End Namespace
