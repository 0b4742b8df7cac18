' Shadows Enabled with its own flag, so a disabled state is shown by swapping in colours from a
' DisabledColorManager and turning off AutoCheck and TabStop; the base Enabled is not touched.
' Values saved while enabled are put back when the control is enabled again, and InternalChange
' blocks re-entry while those properties are being assigned.
Imports System.ComponentModel

Namespace HisabSys.Controls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.RadioButton)), ToolboxItem(True), ToolboxItemFilter("System.Windows.Forms"), Description("The RadioButton control used by Soldalix Systems Pvt.")> Public Class RadioButton
    Inherits Windows.Forms.RadioButton

    Public Sub New()
        MyBase.New()
        ' Only the manager that exists at construction is subscribed here, so its colour changes
        ' invalidate the control.
        AddHandler Me.DisabledColors.DisabledColorsChanged, AddressOf DisabledColorsChanged
    End Sub
    Private DisabledOptions_v As New DisabledColorManager
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> Public Property DisabledColors() As DisabledColorManager
        Get
            Return Me.DisabledOptions_v
        End Get
        Set(ByVal Value As DisabledColorManager)
            Me.DisabledOptions_v = Value
            Me.Refresh()
        End Set
    End Property
    Private Sub DisabledColorsChanged()
        Me.Invalidate()
    End Sub
    Private Enabled_v As Boolean = True


    <System.ComponentModel.DefaultValueAttribute(True)> Public Shadows Property Enabled() As Boolean
        Get
            Return Enabled_v
        End Get
        Set(ByVal Value As Boolean)
            ' A set made while the control is enabled records the current colours, TabStop and
            ' AutoCheck, so that re-enabling restores them.
            If Enabled_v AndAlso Not InternalChange Then
                mBackColor = Me.BackColor
                mForeColor = Me.ForeColor
                pTabStop = Me.TabStop
                pAutoCheck = Me.AutoCheck
            End If
            ' While InternalChange is set, any nested assignment to Enabled exits at once, so
            ' restoring or disabling cannot recurse.
            If InternalChange Then Exit Property
            InternalChange = True
            Enabled_v = Value
            ' Re-enabling restores the saved values; if the control starts enabled, they are
            ' captured first by the block above.
            If Enabled_v Then
                Me.BackColor = mBackColor
                Me.ForeColor = mForeColor

                Me.AutoCheck = pAutoCheck
                Me.TabStop = pTabStop
            Else
                Me.BackColor = Me.DisabledColors.BackColor
                Me.ForeColor = Me.DisabledColors.ForeColor
                Me.AutoCheck = False
                Me.TabStop = False
            End If
            Me.Invalidate()
            InternalChange = False
        End Set
    End Property
    ''' <summary>
    ''' InternalChange marks an assignment in progress, and the other four fields hold the values
    ''' saved while the control was enabled.
    ''' </summary>
    Private InternalChange As Boolean
    Private mBackColor As Color
    Private mForeColor As Color
    Private pTabStop As Boolean
    Private pAutoCheck As Boolean
End Class
End Namespace
