Namespace HisabSys
<System.ComponentModel.TypeConverter(GetType(TooltipManagerConverter))> _
Public Class TooltipManager
    Implements System.IDisposable

    Public Event TooltipChanged(ByVal sender As Object, ByVal e As EventArgs)
    Dim toolTip1 As New ToolTip
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' release the component
            If toolTip1 IsNot Nothing Then
                toolTip1.Dispose()
            End If
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' do not change this. Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub OnTooltipChanged(ByVal e As EventArgs)
        RaiseEvent TooltipChanged(toolTip1, e)
    End Sub
    Public Sub SetToolTip(ByVal sender As Object)
        With toolTip1
            If ModeOn Then
                If ModuleSystem.IsEmpty(Text.ToString) = False Then
                    .SetToolTip(sender, Text)
                Else
                    .SetToolTip(sender, "")
                End If
            Else
                .SetToolTip(sender, "")
            End If
        End With
    End Sub
    Public Sub SetToolTip(ByVal sender As Object, ByVal Caption As String)
        With toolTip1
            If ModeOn Then
                If Caption.Length > 0 Then
                    .SetToolTip(sender, Caption)
                Else
                    .SetToolTip(sender, "")
                End If
            Else
                .SetToolTip(sender, "")
            End If
        End With
    End Sub
    Private Sub SetTooltipAttribs()
        Dim tT As ToolTip
        tT = toolTip1
        With tT
            .AutoPopDelay = DelayAutoPop
            .InitialDelay = DelayInitial
            .ReshowDelay = DelayReshow
            .ShowAlways = ShowAlways
            .UseAnimation = UseAnimation
            .UseFading = UseFading
            .IsBalloon = UseBalloon
            .BackColor = BackColor
            .ForeColor = ForeColor
            .ToolTipIcon = TipIcon
            .ToolTipTitle = TipTitle
        End With
        tT = Nothing
    End Sub
    <System.ComponentModel.DefaultValueAttribute(5000)> _
    Public Property DelayAutoPop() As Integer
        Get
            Return DelayAutoPop_v
        End Get
        Set(ByVal value As Integer)
            If DelayAutoPop_v = value Then Exit Property
            DelayAutoPop_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private DelayAutoPop_v As Integer = 5000
    <System.ComponentModel.DefaultValueAttribute(100)> _
    Public Property DelayInitial() As Integer
        Get
            Return DelayInitial_v
        End Get
        Set(ByVal value As Integer)
            If DelayInitial_v = value Then Exit Property
            DelayInitial_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private DelayInitial_v As Integer = 100
    <System.ComponentModel.DefaultValueAttribute(100)> _
Public Property DelayReshow() As Integer
        Get
            Return DelayReshow_v
        End Get
        Set(ByVal value As Integer)
            If DelayReshow_v = value Then Exit Property
            DelayReshow_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private DelayReshow_v As Integer = 100
    <System.ComponentModel.DefaultValueAttribute(False)> _
Public Property UseFading() As Boolean
        Get
            Return UseFading_v
        End Get
        Set(ByVal value As Boolean)
            If UseFading_v = value Then Exit Property
            UseFading_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private UseFading_v As Boolean = False
    <System.ComponentModel.DefaultValueAttribute(False)> _
Public Property UseAnimation() As Boolean
        Get
            Return UseAnimation_v
        End Get
        Set(ByVal value As Boolean)
            If UseAnimation_v = value Then Exit Property
            UseAnimation_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private UseAnimation_v As Boolean = False
    <System.ComponentModel.DefaultValueAttribute(True)> _
Public Property UseBalloon() As Boolean
        Get
            Return UseBalloon_v
        End Get
        Set(ByVal value As Boolean)
            If UseBalloon_v = value Then Exit Property
            UseBalloon_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private UseBalloon_v As Boolean = True
    <System.ComponentModel.DefaultValueAttribute(True)> _
Public Property ShowAlways() As Boolean
        Get
            Return ShowAlways_v
        End Get
        Set(ByVal value As Boolean)
            If ShowAlways_v = value Then Exit Property
            ShowAlways_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private ShowAlways_v As Boolean = True
    <System.ComponentModel.DefaultValueAttribute(GetType(System.Drawing.Color), "LightBlue")> _
Public Property BackColor() As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As Color)
            If BackColor_v = value Then Exit Property
            BackColor_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private BackColor_v As Color = Color.LightBlue
    <System.ComponentModel.DefaultValueAttribute(GetType(System.Drawing.Color), "Black")> _
Public Property ForeColor() As Color
        Get
            Return ForeColor_v
        End Get
        Set(ByVal value As Color)
            If ForeColor_v = value Then Exit Property
            ForeColor_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private ForeColor_v As Color = Color.Black
    <System.ComponentModel.DefaultValueAttribute(GetType(System.Windows.Forms.ToolTipIcon), "None")> _
Public Property TipIcon() As ToolTipIcon
        Get
            Return TipIcon_v
        End Get
        Set(ByVal value As ToolTipIcon)
            If TipIcon_v = value Then Exit Property
            TipIcon_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private TipIcon_v As ToolTipIcon = ToolTipIcon.None
    <System.ComponentModel.DefaultValueAttribute(False)> _
Public Property ModeOn() As Boolean
        Get
            Return ModeOn_v
        End Get
        Set(ByVal value As Boolean)
            If ModeOn_v = value Then Exit Property
            ModeOn_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private ModeOn_v As Boolean = False
    <System.ComponentModel.DefaultValueAttribute("")> _
Public Property Text() As String
        Get
            Return Text_v
        End Get
        Set(ByVal value As String)
            If Text_v = value Then Exit Property
            Text_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private Text_v As String = ""
    <System.ComponentModel.DefaultValueAttribute("")> _
Public Property TipTitle() As String
        Get
            Return TipTitle_v
        End Get
        Set(ByVal value As String)
            If TipTitle_v = value Then Exit Property
            TipTitle_v = value
            SetTooltipAttribs()
            OnTooltipChanged(New System.EventArgs)
        End Set
    End Property
    Private TipTitle_v As String = ""
End Class
End Namespace
