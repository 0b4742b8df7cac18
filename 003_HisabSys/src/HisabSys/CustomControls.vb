' Provides helpers for a switch control, for use at design time and at run time: a type editor
' that paints a small swatch of a SwitchColors scheme, a red-toned colour scheme, event arguments
' that carry a switch state, and a tooltip manager with its property-grid converter. TipManager
' owns one owner-drawn ToolTip, created in its constructor. Its styling setters push the whole set
' of settings back onto that ToolTip through SetTooltipAttribs. ModeOn and Text instead go through
' OnTipChanged, which attaches the text to the owner control or clears it. TipManagerConverter
' lets a property grid expand a TipManager and shows a one-line summary of it.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D

Namespace HisabSys


''' <summary>
''' Property-grid editor that draws a preview swatch of a SwitchColors value next to its text.
''' </summary>
Public Class SwitchColorsEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' Returning True makes the grid call PaintValue to draw the swatch beside the value.
    ''' </summary>
    Public Overloads Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function


    ' This method draws a representation of our SwitchColors object
    Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)

        ' The cast assumes the edited value is a SwitchColors or a subclass such as
        ' SwitchColorsOff; any other type makes DirectCast throw InvalidCastException.
        Dim sc As SwitchColors = DirectCast(e.Value, SwitchColors)
        Dim rect As Rectangle = e.Bounds

        ' One pixel less in width keeps the right edge of DrawRectangle inside the bounds, since
        ' the outline reaches x + Width. For example, 20x14 bounds at the origin give (0, 1, 19, 11).
        rect = New Rectangle(e.Bounds.X, e.Bounds.Y + 1, e.Bounds.Width - 1, e.Bounds.Height - 3)

        ' The left half of the swatch stands for the "on" knob. For a width of 20 this gives 20 -
        ' 10 = 10 pixels, with the same Y offset and height as the full outline.
        Dim onSwitchRect As New Rectangle(e.Bounds.X, e.Bounds.Y + 1, CInt(e.Bounds.Width - e.Bounds.Width / 2), e.Bounds.Height - 3)

        Dim penColor As Color = sc.Border
        Dim bgColor As Color = sc.BackUnselect

        ' The background is filled first and the outline drawn second, so the border sits over the
        ' edge of the fill instead of being hidden by it.
        Using bgBrush As New SolidBrush(bgColor)
            e.Graphics.FillRectangle(bgBrush, rect)
        End Using

        Using p As New Pen(penColor, 1)
            e.Graphics.DrawRectangle(p, rect)
        End Using


        ' The knob is drawn after the track so it lies on top of the left half, filled with
        ' SwitchSelected and outlined in the same Border colour.
        penColor = sc.Border
        bgColor = sc.SwitchSelected

        Using bgBrush As New SolidBrush(bgColor)
            e.Graphics.FillRectangle(bgBrush, onSwitchRect)
        End Using

        Using p As New Pen(penColor, 1)
            e.Graphics.DrawRectangle(p, onSwitchRect)
        End Using

    End Sub

End Class


''' <summary>
''' Colour scheme in red tones. Every setter raises OnColorChanged so listeners can repaint.
''' </summary>
Public Class SwitchColorsOff
    Inherits SwitchColors

    ''' <summary>
    ''' Each backing field starts at the value named in its DefaultValue attribute, so the designer
    ''' treats unchanged colours as defaults and does not serialize them. Changing one without the
    ''' other breaks that match.
    ''' </summary>
    Private BackSelected_v As Color = Color.FromArgb(238, 217, 214)
    Private BackUnselect_v As Color = Color.FromArgb(248, 227, 224)
    Private SwitchForMouse_v As Color = Color.FromArgb(190, 83, 65)
    Private SwitchSelected_v As Color = Color.FromArgb(185, 63, 45)
    Private SwitchUnselect_v As Color = Color.FromArgb(205, 83, 65)
    Private Border_v As Color = Color.FromArgb(210, 123, 110)


    ' We add some new properties specific to this color scheme

    <DefaultValue(GetType(Color), "238, 217, 214")> _
    Public Property BackSelected() As Color
        Get
            Return BackSelected_v
        End Get
        Set(ByVal value As Color)
            BackSelected_v = value
            OnColorChanged(New EventArgs)
        End Set
    End Property

    <DefaultValue(GetType(Color), "248, 227, 224")> _
    Public Overrides Property BackUnselect() As Color
        Get
            Return BackUnselect_v
        End Get
        Set(ByVal value As Color)
            BackUnselect_v = value
            OnColorChanged(New EventArgs)
        End Set
    End Property

    <DefaultValue(GetType(Color), "190, 83, 65")> _
    Public Property SwitchForMouse() As Color
        Get
            Return SwitchForMouse_v
        End Get
        Set(ByVal value As Color)
            SwitchForMouse_v = value
            OnColorChanged(New EventArgs)
        End Set
    End Property

    <DefaultValue(GetType(Color), "185, 63, 45")> _
    Public Overrides Property SwitchSelected() As Color
        Get
            Return SwitchSelected_v
        End Get
        Set(ByVal value As Color)
            SwitchSelected_v = value
            OnColorChanged(New EventArgs)
        End Set
    End Property

    <DefaultValue(GetType(Color), "205, 83, 65")> _
    Public Property SwitchUnselect() As Color
        Get
            Return SwitchUnselect_v
        End Get
        Set(ByVal value As Color)
            SwitchUnselect_v = value
            OnColorChanged(New EventArgs)
        End Set
    End Property


    <DefaultValue(GetType(Color), "210, 123, 110")> _
    Public Overrides Property Border() As Color
        Get
            Return Border_v
        End Get
        Set(ByVal value As Color)
            Border_v = value
            OnColorChanged(New EventArgs)
        End Set
    End Property

End Class

''' <summary>
''' Carries the switch state reported with a switch event.
''' </summary>
Public Class SwitchedEventArgs
    Inherits EventArgs

    Private switchState As SwitchStates

    ''' <summary>
    ''' sender is accepted but not stored; only state is kept.
    ''' </summary>
    Public Sub New(ByVal sender As Controls.Switch, ByVal state As SwitchStates)
        switchState = state
    End Sub

    Public ReadOnly Property CurrentState() As SwitchStates
        Get
            Return switchState
        End Get
    End Property

    Public ReadOnly Property IsChecked() As Boolean
        Get
            ' True only for SwitchStates.On; every other state reads as unchecked.
            Return Me.CurrentState = SwitchStates.On
        End Get
    End Property

End Class

#Region "Tip manager class"

''' <summary>
''' The converter attribute lets a property grid expand the manager into its individual settings.
''' </summary>
<TypeConverter(GetType(TipManagerConverter))> _
Public Class TipManager
    Implements IDisposable


    ''' <summary>
    ''' Only the managed ToolTip is released, and only on an explicit Dispose; with disposing False
    ''' nothing happens.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Me.toolTip1 IsNot Nothing Then
                Me.toolTip1.Dispose()
            End If
        End If
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Event TipChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' The event is raised before the owner check, so subscribers hear of changes even when there
    ''' is no owner. Its sender is the inner ToolTip, not the manager.
    ''' </summary>
    Protected Overridable Sub OnTipChanged(ByVal e As EventArgs)
        RaiseEvent TipChanged(Me.toolTip1, e)

        If owner Is Nothing Then
            Exit Sub
        End If

        ' When Text is empty nothing is applied, so any tooltip already set on the owner stays as
        ' it was.
        If (IsEmpty(Me.Text)) Then

        Else

            toolTip1.BackColor = BackColor
            ' With ModeOn False the owner's tooltip is cleared by setting an empty string.
            If (Me.ModeOn) Then
                toolTip1.SetToolTip(owner, Me.Text)
            Else
                toolTip1.SetToolTip(owner, "")
            End If


        End If
    End Sub


    Private owner As Object = Nothing
    ''' <summary>
    ''' Field initializers have already run, so the ToolTip created here starts with the default
    ''' settings. It exists before any property setter can use it.
    ''' </summary>
    Public Sub New(ByVal own As Control)
        owner = own
        SetTooltipAttribs()
    End Sub

    Private ModeOn_v As Boolean = False
    <DefaultValue(False)> _
    Public Property ModeOn() As Boolean
        Get
            Return ModeOn_v
        End Get
        Set(ByVal value As Boolean)
            ' Setting the same value again returns early, so TipChanged is raised only on a real
            ' change.
            If (ModeOn_v = value) Then
                Exit Property
            End If
            ModeOn_v = value
            Me.OnTipChanged(New EventArgs)
        End Set
    End Property

    Private Text_v As String = ""
    <DefaultValue("")> _
    Public Property Text() As String
        Get
            Return Text_v
        End Get
        Set(ByVal value As String)
            ' There is no equality guard here: assigning the same text still raises TipChanged and
            ' reapplies the tooltip.
            Text_v = value
            Me.OnTipChanged(New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' Applies the current text to the given control instead of the owner. The tip is cleared when
    ''' ModeOn is False or Text is empty.
    ''' </summary>
    Public Sub OnTooltipChanged(ByVal sender As Object)
        Dim parent As ToolTip = toolTip1
        If Me.ModeOn Then
            If (Me.Text.Length > 0) Then
                parent.SetToolTip(sender, Me.Text)
            Else
                parent.SetToolTip(sender, "")
            End If
        Else
            parent.SetToolTip(sender, "")
        End If
        parent = Nothing
    End Sub

    Private toolTip1 As System.Windows.Forms.ToolTip = Nothing

    ''' <summary>
    ''' Replaces the default drawing with a copy of the event arguments that carries the manager's
    ''' BackColor and ForeColor, then draws background, border and text in that order.
    ''' </summary>
    Private Sub ToolTip1_Draw(ByVal sender As Object, ByVal e As DrawToolTipEventArgs)
        Dim dte As New DrawToolTipEventArgs _
          (e.Graphics, e.AssociatedWindow, e.AssociatedControl, e.Bounds, _
          e.ToolTipText, Me.BackColor, Me.ForeColor, e.Font)

        dte.DrawBackground()
        dte.DrawBorder()
        dte.DrawText()

    End Sub

    ''' <summary>
    ''' Creates the ToolTip once, turning on OwnerDraw so its Draw event fires and hooking the
    ''' handler. Later calls only copy every setting onto it again.
    ''' </summary>
    Private Sub SetTooltipAttribs()
        If (Me.toolTip1 Is Nothing) Then
            Me.toolTip1 = New System.Windows.Forms.ToolTip()
            Me.toolTip1.OwnerDraw = True
            AddHandler Me.toolTip1.Draw, AddressOf ToolTip1_Draw
        End If
        With Me.toolTip1
            .AutoPopDelay = Me.DelayAutoPop
            .InitialDelay = Me.DelayInitial
            .ReshowDelay = Me.DelayReshow
            .ShowAlways = Me.ShowAlways
            .UseAnimation = Me.UseAnimation
            .UseFading = Me.UseFading
            .IsBalloon = Me.UseBalloon

            .BackColor = Me.BackColor
            .ForeColor = Me.ForeColor
            .ToolTipIcon = Me.TipIcon
            ' TipTitle reads from the ToolTip itself, so this line writes the title back
            ' unchanged; it relies on the ToolTip having been created just above.
            .ToolTipTitle = Me.TipTitle
        End With
    End Sub

    ''' <summary>
    ''' The delays are in milliseconds, as the ToolTip delay properties use them; 5000 keeps a tip
    ''' visible for five seconds.
    ''' </summary>
    Private DelayAutoPop_v As Integer = 5000
    <DefaultValue(5000)> _
    Public Property DelayAutoPop() As Integer
        Get
            Return DelayAutoPop_v
        End Get
        Set(ByVal value As Integer)
            ' Like the other guarded styling setters, this one skips SetTooltipAttribs when the
            ' value does not change.
            If (DelayAutoPop_v = value) Then
                Exit Property
            End If
            DelayAutoPop_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property


    Private DelayInitial_v As Integer = 100
    <DefaultValue(100)> _
    Public Property DelayInitial() As Integer
        Get
            Return DelayInitial_v
        End Get
        Set(ByVal value As Integer)
            If (DelayInitial_v = value) Then
                Exit Property
            End If
            DelayInitial_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property


    Private DelayReshow_v As Integer = 100
    <DefaultValue(100)> _
    Public Property DelayReshow() As Integer
        Get
            Return DelayReshow_v
        End Get
        Set(ByVal value As Integer)
            If (DelayReshow_v = value) Then
                Exit Property
            End If
            DelayReshow_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property

    Private UseFading_v As Boolean = False
    <DefaultValue(False)> _
    Public Property UseFading() As Boolean
        Get
            Return UseFading_v
        End Get
        Set(ByVal value As Boolean)
            If (UseFading_v = value) Then
                Exit Property
            End If
            UseFading_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property

    Private UseAnimation_v As Boolean = False
    <DefaultValue(False)> _
    Public Property UseAnimation() As Boolean
        Get
            Return UseAnimation_v
        End Get
        Set(ByVal value As Boolean)
            If (UseAnimation_v = value) Then
                Exit Property
            End If
            UseAnimation_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property

    Private UseBalloon_v As Boolean = True
    <DefaultValue(True)> _
    Public Property UseBalloon() As Boolean
        Get
            Return UseBalloon_v
        End Get
        Set(ByVal value As Boolean)
            If (UseBalloon_v = value) Then
                Exit Property
            End If
            UseBalloon_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property

    Private ShowAlways_v As Boolean = True
    <DefaultValue(True)> _
    Public Property ShowAlways() As Boolean
        Get
            Return ShowAlways_v
        End Get
        Set(ByVal value As Boolean)
            If (ShowAlways_v = value) Then
                Exit Property
            End If
            ShowAlways_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property


    Private BackColor_v As System.Drawing.Color = System.Drawing.Color.LightBlue
    <DefaultValue(GetType(System.Drawing.Color), "LightBlue")> _
    Public Property BackColor() As System.Drawing.Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' The colour and icon setters have no guard and reapply all settings on every
            ' assignment.
            BackColor_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property

    Private ForeColor_v As System.Drawing.Color = System.Drawing.Color.Black
    <DefaultValue(GetType(System.Drawing.Color), "Black")> _
    Public Property ForeColor() As System.Drawing.Color
        Get
            Return ForeColor_v
        End Get
        Set(ByVal value As System.Drawing.Color)
            ForeColor_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property

    Private TipIcon_v As System.Windows.Forms.ToolTipIcon = System.Windows.Forms.ToolTipIcon.None
    <DefaultValue(GetType(System.Windows.Forms.ToolTipIcon), "None")> _
    Public Property TipIcon() As System.Windows.Forms.ToolTipIcon
        Get
            Return TipIcon_v
        End Get
        Set(ByVal value As System.Windows.Forms.ToolTipIcon)
            TipIcon_v = value
            Me.SetTooltipAttribs()
        End Set
    End Property

    ''' <summary>
    ''' The title has no backing field and lives only on the ToolTip, so reading or writing it
    ''' requires the ToolTip to exist.
    ''' </summary>
    <DefaultValue("")> _
    Public Property TipTitle() As String
        Get
            Return Me.toolTip1.ToolTipTitle
        End Get
        Set(ByVal value As String)
            Me.toolTip1.ToolTipTitle = value
        End Set
    End Property

End Class

''' <summary>
''' Expandable converter for TipManager that also supplies the summary text shown in the property
''' grid.
''' </summary>
Friend Class TipManagerConverter
    Inherits ExpandableObjectConverter
    ''' <summary>
    ''' Holds the last converted value between calls; only ConvertTo uses it.
    ''' </summary>
    Private _myClassEG As TipManager
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(System.String) AndAlso TypeOf value Is TipManager Then
            _myClassEG = DirectCast(value, TipManager)
            ' For example, ModeOn True with Text "Save" shows "Tips: Save", while ModeOn False
            ' shows "No Tips" whatever the text.
            Return IIf(_myClassEG.ModeOn, "Tips: " & _myClassEG.Text, "No Tips")
        End If
        ' Other destination types and values that are not a TipManager fall back to the base
        ' conversion.
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class


#End Region


End Namespace
