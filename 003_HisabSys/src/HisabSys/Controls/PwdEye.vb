' A password input control that wraps an inner text box with an optional eye button and an
' optional X button. The eye button unmasks the text only while it is pressed, and the X button
' clears it. Text, colours and font are forwarded to the inner text box, so the getters read that
' box and keep no copy of their own. Every change to size, colour, font or button visibility runs
' set_control_properties, which empties the control and rebuilds the panel layout from scratch.
' Text changes from typing or from the X button are relayed through PasswordXEyeTextChanged, and
' Enter, Down and Up move focus with simulated Tab keys.
Imports System.ComponentModel

Namespace HisabSys.Controls
Public Class PwdEye

#Region " Attributes / Objects "

    ''' <summary>
    ''' OFFSET is the one-pixel gap around the panel and between the buttons; the ring it leaves
    ''' around the panel is where OnPaint draws the Fixed3D border.
    ''' </summary>
    Private Const OFFSET As Integer = 1
    Private Const PASSWORD_HIDDEN As Char = "*"c
    ''' <summary>
    ''' A TextBox whose PasswordChar is the null character shows its text unmasked, so assigning
    ''' this value reveals the password.
    ''' </summary>
    Private Const PASSWORD_VISIBLE As Char = ChrW(0)

    Private PasswordChar_v As Char = "*"c
    ''' <summary>
    ''' bSysPwd records that the eye button switched system password masking off, so the release
    ''' handler knows to switch it back on.
    ''' </summary>
    Private bSysPwd As Boolean = False
    Private UseSystemPassword_v As Boolean = False
    Private ShowEyeButton_v As Boolean = True
    Private ShowXButton_v As Boolean = False
    Private NextKeySupport_v As Boolean = True
    Private Border_v As BorderStyle = BorderStyle.Fixed3D

#End Region

#Region " Events "

    <Browsable(True)>
    <EditorBrowsable(EditorBrowsableState.Always)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    <Bindable(True)>
    <Category("Appearance")>
    <Description("Gets/Sets PasswordEye textbox Text")>
    <DefaultValue("")>
    Public Overrides Property Text() As String
        Get
            Return TextBox.Text
        End Get
        Set(value As String)
            If value <> TextBox.Text Then
                TextBox.Text = value
            End If

        End Set
    End Property

    <DefaultValue(GetType(Color), "Black")>
    Public Overrides Property ForeColor As Color
        Get
            Return TextBox.ForeColor
        End Get
        Set(value As Color)
            TextBox.ForeColor = value
        End Set
    End Property

    <DefaultValue(GetType(Color), "White")>
    Public Overrides Property BackColor As Color
        Get
            ' BackColor is read back from the inner box, so set_control_properties copies that
            ' colour to the panel and the X button and the field looks like one surface, while the
            ' eye button stays white.
            Return TextBox.BackColor
        End Get
        Set(value As Color)
            TextBox.BackColor = value
            set_control_properties()
        End Set
    End Property
    
    <DefaultValue(GetType(Font), "Microsoft Sans Serif")>
    Public Overloads Property Font As Font
        Get
            Return TextBox.Font
        End Get
        Set(value As Font)
            TextBox.Font = value
            set_control_properties()
        End Set
    End Property

    <DefaultValue(False)>
    Public Overloads Property UseSystemPassword() As Boolean
        Get
            Return UseSystemPassword_v
        End Get
        Set(value As Boolean)
            UseSystemPassword_v = value
            TextBox.UseSystemPasswordChar = UseSystemPassword_v
            set_control_properties()
        End Set
    End Property

    <Description("True - Shows the eye button to help to show password input.")>
    <DefaultValue(True)>
    Public Property ShowEyeButton() As Boolean
        Get
            Return ShowEyeButton_v
        End Get
        Set(value As Boolean)
            ShowEyeButton_v = value
            set_control_properties()
        End Set
    End Property

    <Description("True - Shows the X button to empty password input.")>
    <DefaultValue(False)>
    Public Property ShowXButton() As Boolean
        Get
            Return ShowXButton_v
        End Get
        Set(value As Boolean)
            ShowXButton_v = value
            set_control_properties()
        End Set
    End Property

    <Category("Hisab")>
    <Description("True - Support to focus next control by pressing ENTER key")>
    <DefaultValue(True)>
    Public Overloads Property NextKeySupport() As Boolean
        Get
            Return NextKeySupport_v
        End Get
        Set(value As Boolean)
            NextKeySupport_v = value
        End Set
    End Property

    <Description("The character to display for password input.")>
    <DefaultValue(PASSWORD_HIDDEN)>
    Public Overloads Property PasswordChar() As Char
        Get
            Return PasswordChar_v
        End Get
        Set(value As Char)
            ' A null character would make the box show its text unmasked, so it is replaced by
            ' "*"; the stored character therefore always masks, which eye_button_MouseUp relies on
            ' when it restores it.
            If value = Nothing Then
                value = PASSWORD_HIDDEN
            End If
            PasswordChar_v = value
            TextBox.PasswordChar = PasswordChar_v
        End Set
    End Property

    Public Delegate Sub PasswordXEyeTextChangedHandler(sender As Object, e As PasswordXEyeTextChangedEventArgs)

    Public Event PasswordXEyeTextChanged As PasswordXEyeTextChangedHandler

    ''' <summary>
    ''' Raises the event with the inner box text as it is at that moment, for example an empty
    ''' string right after a clear.
    ''' </summary>
    Private Sub trigger_passwordxeye_text_changed_event()
        If PasswordXEyeTextChangedEvent IsNot Nothing Then
            RaiseEvent PasswordXEyeTextChanged(Me, New PasswordXEyeTextChangedEventArgs(TextBox.Text))
        End If
    End Sub

#End Region

#Region " Constructors "

    Public Sub New()
        InitializeComponent()

        ' The eye button acts on press and release separately, so the text is shown only while the
        ' button is held down.
        AddHandler eye_button.MouseDown, AddressOf eye_button_MouseDown
        AddHandler eye_button.MouseUp, AddressOf eye_button_MouseUp
        AddHandler TextBox.TextChanged, AddressOf textbox_TextChanged
        AddHandler TextBox.KeyDown, AddressOf textbox_KeyDown
        AddHandler x_button.MouseUp, AddressOf x_button_MouseUp

        ' Applies the default "*" mask before the first keystroke.
        TextBox.PasswordChar = PasswordChar

    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The layout depends on the current size, so every resize rebuilds it.
        set_control_properties()
    End Sub

#End Region

#Region " Designer "

    ''' <summary>
    ''' Rebuilds the whole layout, so any setter can call it again. For a 200 x 24 control with both
    ''' buttons shown, the panel is 198 x 22 at (1,1) and the buttons are 19 x 19. The eye button
    ''' sits at x = 198 - 1 - 19 = 178, the X button at 178 - 1 - 19 = 158, and the text box is 158
    ''' - 2 - 1 - 1 = 154 wide.
    ''' </summary>
    Private Sub set_control_properties()

        ' Clearing both collections first means repeated calls never add a child twice, and a
        ' hidden button stays out of the panel because only the visible ones are added back below.
        If Me.Panel.Controls.Count > 0 Then Me.Panel.Controls.Clear()
        If Me.Controls.Count > 0 Then Me.Controls.Clear()

        '
        ' Set Properties
        '
        Me.Panel.Size = New System.Drawing.Size(Me.Size.Width - 2, Me.Size.Height - 2)
        Me.Panel.Location = New System.Drawing.Point(OFFSET, OFFSET)
        Me.Panel.BackColor = BackColor
        Me.Panel.ForeColor = ForeColor

        Const BUTTON_OFFSET As Integer = 3
        ' The buttons are square, with a side three pixels less than the panel height.
        Dim ButtonSize As New Size((Me.Panel.Size.Height - BUTTON_OFFSET), (Me.Panel.Size.Height - BUTTON_OFFSET))
        eye_button.Size = ButtonSize
        eye_button.Location = New Point((Me.Panel.Size.Width - OFFSET - eye_button.Size.Width), OFFSET)
        eye_button.BackColor = Color.White
        eye_button.BackgroundImage = My.Resources.EyeImage
        eye_button.BackgroundImageLayout = ImageLayout.Zoom
        eye_button.FlatAppearance.BorderColor = Color.White
        eye_button.FlatAppearance.BorderSize = 0
        eye_button.FlatAppearance.MouseDownBackColor = Color.White
        eye_button.FlatAppearance.MouseOverBackColor = Color.White
        eye_button.FlatStyle = FlatStyle.Flat

        x_button.Size = ButtonSize
        x_button.Location = New Point((eye_button.Location.X - OFFSET - x_button.Size.Width), OFFSET)
        x_button.BackColor = BackColor
        x_button.BackgroundImage = My.Resources.XImage
        x_button.BackgroundImageLayout = ImageLayout.Zoom
        x_button.FlatAppearance.BorderColor = Color.White
        x_button.FlatAppearance.BorderSize = 0
        x_button.FlatAppearance.MouseDownBackColor = Color.White
        x_button.FlatAppearance.MouseOverBackColor = Color.White
        x_button.FlatStyle = FlatStyle.Flat

        '' TextBox

        TextBox.BackColor = BackColor

        TextBox.BorderStyle = BorderStyle.None
        TextBox.Font = Font
        TextBox.ForeColor = ForeColor
        TextBox.Size = New Size((x_button.Location.X - 2 - OFFSET - OFFSET), TextBox.Size.Height)
        ' Centres the text box vertically. The division gives a Double and CInt rounds halves to
        ' even, so (22 - 17) / 2 = 2.5 becomes 2.
        TextBox.Location = New Point(3, CInt((Me.Panel.Size.Height - TextBox.Size.Height) / 2))

        '' Add controls to panel

        Me.Panel.Controls.Add(TextBox)

        If ShowXButton Then
            ' With no eye button, the X button takes the right-hand slot, so it moves to the edge
            ' and the text box is widened to meet it.
            If Not ShowEyeButton Then
                x_button.Location = New Point((Me.Panel.Size.Width - OFFSET - x_button.Size.Width), OFFSET)
                TextBox.Size = New Size((x_button.Location.X - 2 - (OFFSET) - OFFSET), TextBox.Size.Height)
            End If

            Me.Panel.Controls.Add(x_button)
        Else
            ' Without the X button, the text box reaches up to the eye button's position whether
            ' or not that button is shown; in the 200-wide example that is 178 - 4 = 174 pixels.
            TextBox.Size = New Size((eye_button.Location.X - 2 - OFFSET - OFFSET), TextBox.Size.Height)
        End If

        If ShowEyeButton Then Me.Panel.Controls.Add(eye_button)

        '' Add control to user control 

        Me.Controls.Add(Me.Panel)
    End Sub

#End Region

#Region " Handlers "

    Private Sub eye_button_MouseDown(sender As Object, e As MouseEventArgs)
        ' While UseSystemPasswordChar is on, the box ignores PasswordChar, so system masking must
        ' be turned off before the null character can reveal the text.
        If UseSystemPassword Then
            UseSystemPassword = False
            bSysPwd = True
        End If

        TextBox.PasswordChar = PASSWORD_VISIBLE
    End Sub

    Private Sub eye_button_MouseUp(sender As Object, e As MouseEventArgs)
        ' Turns system masking back on only if the press turned it off, then puts back the stored
        ' mask character.
        If bSysPwd Then
            bSysPwd = False
            UseSystemPassword = True
        End If

        TextBox.PasswordChar = PasswordChar
    End Sub

    Private Sub x_button_MouseUp(sender As Object, e As MouseEventArgs)
        ' A non-empty box raises the event through the inner TextChanged when cleared.
        Dim wasEmpty As Boolean = (TextBox.Text.Length = 0)
        TextBox.Text = String.Empty
        TextBox.Focus()
        ' Leaves the caret at the start with nothing selected, so typing can resume at once.
        TextBox.Select(0, 0)
        ' Setting an already empty box to empty raises no TextChanged, so the event is raised here
        ' instead, giving listeners one notification per click.
        If wasEmpty Then trigger_passwordxeye_text_changed_event()
    End Sub

    Private Sub textbox_TextChanged(sender As Object, e As EventArgs)
        trigger_passwordxeye_text_changed_event()
    End Sub

    Private Sub textbox_KeyDown(sender As Object, e As KeyEventArgs)
        ' With NextKeySupport off, every key reaches the text box unchanged.
        If NextKeySupport = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter, Keys.Down
                ' One more Tab is sent for each visible button, so with both buttons shown Enter
                ' or Down sends three Tabs in total.
                SendKeys.Send("{TAB}")
                If ShowXButton Then SendKeys.Send("{TAB}")
                If ShowEyeButton Then SendKeys.Send("{TAB}")
            Case Keys.Up
                ' In SendKeys notation "+{TAB}" is Shift+Tab, which moves focus backwards once.
                SendKeys.Send("+{TAB}")
        End Select
    End Sub

#End Region

#Region " Border / Paint / Hidden Property "

    ''' <summary>
    ''' Hidden from the designer, and its setter ignores assignments; the base border is driven
    ''' through Border instead.
    ''' </summary>
    <Browsable(False)>
    Public Overloads Property BorderStyle As BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
        End Set
    End Property

    <DefaultValue(GetType(BorderStyle), "Fixed3D")>
    Public Overloads Property Border As BorderStyle
        Get
            Return Border_v
        End Get
        Set(value As BorderStyle)
            If Border_v = value Then Exit Property
            Border_v = value
            ' Fixed3D is not passed to the base control. The base border is turned off, and
            ' OnPaint draws a solid ActiveBorder line around the client area in its place.
            If value = BorderStyle.None OrElse value = BorderStyle.Fixed3D Then
                MyBase.BorderStyle = BorderStyle.None
            Else
                MyBase.BorderStyle = BorderStyle.FixedSingle
            End If
            ' Repaints so that the drawn border appears or disappears at once.
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Border = BorderStyle.Fixed3D Then
            ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, SystemColors.ActiveBorder, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' These inherited scrolling, sizing and background properties are hidden from the designer and
    ''' their setters are empty, so assignments through them have no effect, while reads still
    ''' return the base values.
    ''' </summary>
    <Browsable(False)>
    Public Overloads Property AutoScroll As Boolean
        Get
            Return MyBase.AutoScroll
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoScrollMargin As Size
        Get
            Return MyBase.AutoScrollMargin
        End Get
        Set(value As Size)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoScrollMinSize As Size
        Get
            Return MyBase.AutoScrollMinSize
        End Get
        Set(value As Size)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoSize As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property AutoSizeMode As System.Windows.Forms.AutoSizeMode
        Get
            Return MyBase.AutoSizeMode
        End Get
        Set(value As System.Windows.Forms.AutoSizeMode)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property BackgroundImage As Drawing.Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(value As Drawing.Image)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property BackgroundImageLayout As System.Windows.Forms.ImageLayout
        Get
            Return MyBase.BackgroundImageLayout
        End Get
        Set(value As System.Windows.Forms.ImageLayout)
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Carries the inner box text captured when PasswordXEyeTextChanged was raised; Text is a public
''' field rather than a property.
''' </summary>
Public Class PasswordXEyeTextChangedEventArgs

    Public Text As String

#Region " Constructors "

    Public Sub New(ByVal text As String)
        Me.Text = text
    End Sub

#End Region

End Class
End Namespace
