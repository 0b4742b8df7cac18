' A Windows Forms check box whose caption comes from its own properties, which replaces the base
' Enabled with a colour-and-input lock, and which follows add/edit modes and data binding.
' OnButtonTextDifferent writes the displayed caption into MyBase.Text from TextForNormal,
' TextChecked or TextUnchecked, and it runs whenever any of these or Checked changes. The Enabled
' setter swaps colours and then calls OnSkinApply, which may force a transparent background
' depending on the parent. setMode chooses Enabled from the mode flags according to AEM.Support.
Imports System.ComponentModel
Imports HisabSys.oLIB.Com

Namespace HisabSys.Controls
<Drawing.ToolboxBitmap(GetType(System.Windows.Forms.CheckBox)), ToolboxItem(True), ToolboxItemFilter("System.Windows.Forms"), Description("The CheckBox control used by Soldalix Systems Pvt.")> _
Public Class ChkBox : Inherits System.Windows.Forms.CheckBox
    Public Sub New()
        ' The field initializer has already created the manager, so the handler attaches to that
        ' instance and repaints when its colours change.
        AddHandler DisabledColors.DisabledColorsChanged, AddressOf DisabledColorsChanged
    End Sub

#Region "Imprv Features"
    Private DisabledOptions_v As DisabledColorManager = New DisabledColorManager()
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property DisabledColors() As DisabledColorManager
        Set(ByVal value As DisabledColorManager)
            ' A replacement manager is stored and the control repaints at once.
            DisabledOptions_v = value
            Me.Refresh()
        End Set
        Get
            Return DisabledOptions_v
        End Get
    End Property
    Private Sub DisabledColorsChanged()
        Me.Invalidate()
    End Sub

    '*NOTE: ButtonTextDifferent: to Avoid Changing Property at Designer... instead Changing at RUNTIME.
    Private TextShowDifferent_v As Boolean = False
    Private OnText_v As String = "On", OffText_v As String = "Off"
    <Description("True - Shows different for Checked and UnChecked accordingly."), DefaultValue(False)> Public Property TextShowDifferent() As Boolean
        Get
            Return TextShowDifferent_v
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value returns early, so the caption is not rewritten and nothing
            ' repaints.
            If TextShowDifferent_v = value Then Exit Property
            TextShowDifferent_v = value

            Me.OnButtonTextDifferent()
            Me.Invalidate()
        End Set
    End Property
    Private Sub OnButtonTextDifferent()
        ' With TextShowDifferent True and Checked True the caption becomes TextChecked ("On" by
        ' default). With TextShowDifferent False it becomes TextForNormal, whatever Checked is.
        If Me.TextShowDifferent Then MyBase.Text = IIf(Me.Checked, Me.TextChecked, Me.TextUnchecked) Else MyBase.Text = Me.TextForNormal
    End Sub
    <DefaultValue("On"), RefreshProperties(ComponentModel.RefreshProperties.Repaint)> Public Property TextChecked() As String
        Get
            Return OnText_v
        End Get
        Set(ByVal value As String)
            OnText_v = value
            Me.OnButtonTextDifferent()

            Me.Invalidate()
        End Set
    End Property
    <DefaultValue("Off"), RefreshProperties(ComponentModel.RefreshProperties.Repaint)> Public Property TextUnchecked() As String
        Get
            Return OffText_v
        End Get
        Set(ByVal value As String)
            OffText_v = value
            Me.OnButtonTextDifferent()

            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' This starts empty, so the displayed caption is empty until TextForNormal is set, once any
    ''' caption refresh runs.
    ''' </summary>
    Private oldText As String = ""
    <Description("NOTE: The original Text is make hide and the actual TextForNormal is shown as Text due to force to store the users entry for normal Text.")> _
    <DisplayName("Text")> Public Property TextForNormal() As String
        Get
            Return oldText
        End Get
        Set(ByVal value As String)
            oldText = value
            Me.OnButtonTextDifferent()

            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Returns the caption actually displayed, which may be the checked or unchecked text rather
    ''' than TextForNormal.
    ''' </summary>
    Public ReadOnly Property Text2() As String
        Get
            Return MyBase.Text
        End Get
    End Property
    <DisplayName("TextAndImageRelation")> Public Shadows Property TextImageRelation() As System.Windows.Forms.TextImageRelation
        Get
            Return MyBase.TextImageRelation
        End Get
        Set(ByVal value As System.Windows.Forms.TextImageRelation)
            MyBase.TextImageRelation = value
        End Set
    End Property
    ''' <summary>
    ''' The setter discards its value, so assigning Text through a ChkBox reference has no effect
    ''' and the caption must come from TextForNormal. Because this shadows rather than overrides, an
    ''' assignment through a base-class reference still reaches the base Text.
    ''' </summary>
    <ComponentModel.Browsable(False)> Public Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' The base raises CheckedChanged first, so handlers of that event still see the caption from
    ''' before the change.
    ''' </summary>
    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
        MyBase.OnCheckedChanged(e)
        Me.OnButtonTextDifferent()
    End Sub


    Private Enabled_v As Boolean = True
    ''' <summary>
    ''' The base Control.Enabled is never changed here. The control only looks disabled through
    ''' DisabledColors, and it stops toggling and tabbing by switching AutoCheck and TabStop.
    ''' </summary>
    <DefaultValue(True)> Public Shadows Property Enabled() As Boolean
        Get
            Return Enabled_v
        End Get
        Set(ByVal value As Boolean)
            ' Static locals keep their values across calls. The colours and TabStop are captured
            ' on the first set, while oldBackColor is still empty, and are restored whenever
            ' Enabled becomes True.
            Static oldBackColor As Drawing.Color, oldForeColor As Drawing.Color, oldTabStop As Boolean
            Static gb_EnableWorking As Boolean
            If oldBackColor.IsEmpty Then oldBackColor = Me.BackColor : oldForeColor = Me.ForeColor : oldTabStop = Me.TabStop
            ' This re-entry guard stops a nested Enabled assignment from running while the colour
            ' and AutoCheck changes below are in progress.
            If gb_EnableWorking Then Exit Property
            gb_EnableWorking = True

            Enabled_v = value
            If Enabled_v Then
                Me.BackColor = oldBackColor
                Me.ForeColor = oldForeColor
                Me.AutoCheck = True
                Me.TabStop = oldTabStop
            Else
                Me.BackColor = DisabledColors.BackColor
                Me.ForeColor = DisabledColors.ForeColor
                Me.AutoCheck = False
                Me.TabStop = False

            End If
            ' This runs after the colours are restored, so a themed or transparent parent can
            ' still override BackColor with Transparent.
            Me.OnSkinApply()
            Me.Invalidate()
            gb_EnableWorking = False
        End Set
    End Property
    Private SkinApply_v As Boolean = True
    <Description("True - When this control is on directly oFormBase with SkinApply, control's BackColor is adjusted accordingly."), DefaultValue(True)> Public Property SkinApply() As Boolean
        Get
            Return SkinApply_v
        End Get
        Set(ByVal value As Boolean)
            If SkinApply_v = value Then Exit Property
            SkinApply_v = value

            Me.OnSkinApply()
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Nothing happens when SkinApply is False or the control has no parent yet, for example while
    ''' it is being constructed.
    ''' </summary>
    Private Sub OnSkinApply()
            If Me.SkinApply Then
                If Not Me.Parent Is Nothing Then
                    If HisabSys.oLIB.Controls.IsHisabForm(Me.Parent) Then
                        ' The cast relies on IsHisabForm having returned True for this parent.
                        If CType(Me.Parent, oFormBase).ThemeApply = eThemeApply.Theme Then Me.BackColor = Drawing.Color.Transparent
                    Else
                        ' For any other parent, transparency is copied only when the parent itself
                        ' is transparent.
                        If Me.Parent.BackColor = Drawing.Color.Transparent Then Me.BackColor = Drawing.Color.Transparent
                    End If
                End If
            End If
    End Sub
#End Region


    Private AEM_v As AemPropertyManagerNosaveKey = New AemPropertyManagerNosaveKey()
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property AEM() As AemPropertyManagerNosaveKey
        Set(ByVal value As AemPropertyManagerNosaveKey)
            AEM_v = value
            Me.Refresh()
        End Set
        Get
            Return AEM_v
        End Get
    End Property
    Private addmode_v As Boolean = False
    Public ReadOnly Property addmode() As Boolean
        Get
            Return addmode_v
        End Get
    End Property
    Private editmode_v As Boolean = False
    Public ReadOnly Property editmode() As Boolean
        Get
            Return editmode_v
        End Get
    End Property
    ''' <summary>
    ''' setMode records the Checked state here under Support and AddOnlySupport, but leaves it
    ''' unchanged under SupportInverse.
    ''' </summary>
    Private oldValue_v As Boolean = False
    Public ReadOnly Property oldValue() As Boolean
        Get
            Return oldValue_v
        End Get
    End Property
    Private DefaultValue_v As Boolean = False
    ''' <summary>
    ''' This value is only stored and returned here.
    ''' </summary>
    <Description("The default value in addmode."), DefaultValue(False)> Public Property DefaultValue() As Boolean
        Get
            Return DefaultValue_v
        End Get
        Set(ByVal value As Boolean)
            DefaultValue_v = value
        End Set
    End Property

    ''' <summary>
    ''' Example: with Support set to Support, setMode(True, False) marks edit mode, saves Checked
    ''' into oldValue and enables the control. With AddOnlySupport, the same call disables it. Any
    ''' other Support value leaves the modes, oldValue and Enabled untouched.
    ''' </summary>
    Public Sub setMode(ByVal edtM As Boolean, ByVal addM As Boolean)
        Select Case Me.AEM.Support
            Case eAEMSupport.Support
                editmode_v = edtM : addmode_v = addM
                oldValue_v = Me.Checked
                If Me.editmode Or Me.addmode Then Me.Enabled = True Else Me.Enabled = False
            Case eAEMSupport.SupportInverse
                editmode_v = edtM : addmode_v = addM
                If Me.editmode Or Me.addmode Then Me.Enabled = False Else Me.Enabled = True
            Case eAEMSupport.AddOnlySupport
                editmode_v = edtM : addmode_v = addM
                oldValue_v = Me.Checked
                If Me.addmode Then Me.Enabled = True Else Me.Enabled = False
        End Select 'Me.AEM
    End Sub

    ''' <summary>
    ''' The arguments pass straight to DataManage.SetBIND, with cBndProp naming the control property
    ''' to bind.
    ''' </summary>
    <Description("DataBinding")> Public Overloads Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        oLIB.DataManage.SetBIND(Me, oBS, fld, cBndProp, bClear)
    End Sub
    <Description("DataBinding")> Public Overloads Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        ' This overload always binds the field to the Checked property.
        oLIB.DataManage.SetBIND(Me, oBS, fld, "Checked", bClear)
    End Sub

    '--------------------------------------------------------------------
    Private NextKeySupport_v As Boolean = True
    <Description("False - No support to focus next control by pressing ENTER key"), DefaultValue(True)> Public Property NextKeySupport() As Boolean
        Set(ByVal value As Boolean)
            NextKeySupport_v = value
        End Set
        Get
            Return NextKeySupport_v
        End Get
    End Property
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' When NextKeySupport is True, Enter queues a Tab keystroke so that focus moves on. The
        ' base handler still receives the Enter key afterwards.
        If Me.NextKeySupport Then If (e.KeyCode = Keys.Enter) Then SendKeys.Send(vbTab)
        MyBase.OnKeyDown(e)
    End Sub

End Class

End Namespace
