' Defines a designer-expandable settings object holding five integer radii that reports any change
' through one event, and a message dialog configured through properties before it is shown. The
' caller sets Title, ButtonSet, IconSet and DefaultButtonSet. The Load handler then applies the
' title, chooses which of the two buttons show and what they say, and picks the icon, and the
' Shown handler moves focus to the default button. Each button's click handler writes Yes or No
' into a field that the caller reads back through ResponseResult.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports HisabSys.oLIB

Namespace HisabSys

    ''' <summary>
    ''' The type converter lets a property grid expand an instance into its individual radius values
    ''' instead of showing it as one opaque entry.
    ''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class RadiusPBtn

        ''' <summary>
        ''' The setters below raise this so a listener can redraw; it carries no data, so handlers
        ''' must read back whichever value they need.
        ''' </summary>
        Public Event RadiusChanged()

        Private BorderOuter_v As Integer = 4
        ''' <summary>
        ''' The default here matches the field's initial value, so the designer writes no setting
        ''' while the property keeps it; the other four properties pair the same way.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(4)> _
        Public Property BorderOuter() As Integer
            Get
                Return Me.BorderOuter_v
            End Get
            Set(ByVal value As Integer)
                ' Returning on an equal value keeps RadiusChanged from firing when nothing
                ' changed; Content, Glow and Shine guard the same way.
                If Me.BorderOuter_v = value Then Return
                Me.BorderOuter_v = value
                RaiseEvent RadiusChanged()
            End Set
        End Property
        Private Content_v As Integer = 2
        <System.ComponentModel.DefaultValueAttribute(2)> _
        Public Property Content() As Integer
            Get
                Return Me.Content_v
            End Get
            Set(ByVal value As Integer)
                If Me.Content_v = value Then Return
                Me.Content_v = value
                RaiseEvent RadiusChanged()
            End Set
        End Property
        Private Glow_v As Integer = 2
        <System.ComponentModel.DefaultValueAttribute(2)> _
        Public Property Glow() As Integer
            Get
                Return Me.Glow_v
            End Get
            Set(ByVal value As Integer)
                If Me.Glow_v = value Then Return
                Me.Glow_v = value
                RaiseEvent RadiusChanged()
            End Set
        End Property
        Private Shine_v As Integer = 2
        <System.ComponentModel.DefaultValueAttribute(2)> _
        Public Property Shine() As Integer
            Get
                Return Me.Shine_v
            End Get
            Set(ByVal value As Integer)
                If Me.Shine_v = value Then Return
                Me.Shine_v = value
                RaiseEvent RadiusChanged()
            End Set
        End Property
        Private BorderInner_v As Integer = 3
        <System.ComponentModel.DefaultValueAttribute(3)> _
        Public Property BorderInner() As Integer
            Get
                Return Me.BorderInner_v
            End Get
            Set(ByVal value As Integer)
                ' Unlike the other four setters, this one has no equality check, so assigning the
                ' current value still raises RadiusChanged.
                Me.BorderInner_v = value
                RaiseEvent RadiusChanged()
            End Set
        End Property

    End Class

    Partial Friend Class frmMSG

#Region " INITIALISE "
        Public Sub New()

            ' This call is required by the Windows Form Designer.

            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
        End Sub

#End Region
#Region " PROPERTY "
        Private ResponseResult_v As eYesNoANS
        Private Title_v As String = SystemData.Master.ProductName

        Public ReadOnly Property ResponseResult() As eYesNoANS
            Get
                Return ResponseResult_v
            End Get
        End Property

        Public Property Title() As String
            Get
                Return Title_v
            End Get
            Set(ByVal Value As String)
                ' VB string comparison treats Nothing as equal to an empty string, so assigning
                ' either one restores the product name instead of leaving the title blank.
                If Value <> "" Then
                    Title_v = Value
                Else
                    Title_v = SystemData.Master.ProductName
                End If
            End Set
        End Property
        Private ButtonSet_v As Msg.eMsgBtns = Msg.eMsgBtns.YesNo
        Public Property ButtonSet() As Msg.eMsgBtns
            Get
                Return ButtonSet_v
            End Get
            Set(ByVal Value As Msg.eMsgBtns)
                ButtonSet_v = Value
            End Set
        End Property
        Private IconSet_v As Msg.eMsgIcon = Msg.eMsgIcon.None
        Public Property IconSet() As Msg.eMsgIcon
            Get
                Return IconSet_v
            End Get
            Set(ByVal Value As Msg.eMsgIcon)
                IconSet_v = Value
            End Set
        End Property
        Private DefaultButtonSet_v As Msg.eMsgBtnDefault = Msg.eMsgBtnDefault.Button1
        Public Property DefaultButtonSet() As Msg.eMsgBtnDefault
            Get
                Return DefaultButtonSet_v
            End Get
            Set(ByVal Value As Msg.eMsgBtnDefault)
                DefaultButtonSet_v = Value
            End Set
        End Property
#End Region
#Region " EVENTS "

        ''' <summary>
        ''' Maps IconSet to an embedded resource image; None and any value not listed fall to the
        ''' Else branch and yield Nothing, which leaves the picture box empty.
        ''' </summary>
        Private Function GetIcon() As Image
            Dim retValue As System.Drawing.Image = Nothing
            Select Case IconSet
                Case Msg.eMsgIcon.Exclamation
                    retValue = My.Resources.Exclaim
                Case Msg.eMsgIcon.Information
                    retValue = My.Resources.Info
                Case Msg.eMsgIcon.Question
                    retValue = My.Resources.Question
                Case Msg.eMsgIcon.StopIcon
                    retValue = My.Resources._Stop    'Stop
                Case Else
                    retValue = Nothing
            End Select
            Return retValue
        End Function

        Private Sub frmMSG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim btn As Button

            Me.Text = Title
            ' The caption label gets the trimmed title padded with one space on each side, so "
            ' Save " becomes " Save ".
            Me.lblTITLE1.Text = Space(1) & Title.Trim & Space(1)
            ' Escape is routed to btnCANCEL whichever button layout is chosen below.
            Me.CancelButton = Me.btnCANCEL

            Select Case ButtonSet
                Case Msg.eMsgBtns.OK
                    btn = Me.btnOK
                    btn.Visible = True
                    btn.Text = "&OK"
                    ' With only one button, OK takes the cancel button's position and the cancel
                    ' button is hidden.
                    btn.Location = Me.btnCANCEL.Location
                    btn = Nothing
                    Me.btnCANCEL.Visible = False
                Case Msg.eMsgBtns.OkCancel
                    btn = Me.btnOK
                    btn.Visible = True
                    btn.Text = "&OK"
                    btn = Nothing
                    btn = Me.btnCANCEL
                    btn.Visible = True
                    btn.Text = "Cancel"
                    btn = Nothing
                ' YesNo and any other ButtonSet value land here, reusing btnOK as Yes and
                ' btnCANCEL as No, so OK and Yes give the same ResponseResult.
                Case Else
                    btn = Me.btnOK
                    btn.Visible = True
                    btn.Text = "&Yes"
                    btn = Nothing
                    btn = Me.btnCANCEL
                    btn.Visible = True
                    btn.Text = "No"
                    btn = Nothing
            End Select


            Me.PictureBox1.Image = Me.GetIcon
        End Sub
        ''' <summary>
        ''' Only records the answer for ResponseResult; this handler does not close the form itself.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
            ResponseResult_v = eYesNoANS.Yes
        End Sub

        Private Sub btnCANCEL_Click(ByVal sender As System.Object,
                ByVal e As System.EventArgs) Handles btnCANCEL.Click
            ResponseResult_v = eYesNoANS.No
        End Sub

        ''' <summary>
        ''' Focus is set here rather than in Load because controls cannot take focus until the form
        ''' is visible; a DefaultButtonSet other than Button1 or Button2 leaves focus where the form
        ''' puts it.
        ''' </summary>
        Private Sub frmMSG1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
            If DefaultButtonSet = Msg.eMsgBtnDefault.Button1 Then
                Me.btnOK.Focus()
            ElseIf DefaultButtonSet = Msg.eMsgBtnDefault.Button2 Then
                Me.btnCANCEL.Focus()
            End If
        End Sub

#End Region

    End Class
End Namespace
