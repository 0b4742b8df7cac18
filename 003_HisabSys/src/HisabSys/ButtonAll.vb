Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace HisabSys

''' <summary>
''' Shared appearance settings for the four navigator buttons. Every setter raises ButtonsChanged so
''' the owner can apply the new look.
''' </summary>
<Description("Appearance management system of the navigator buttons.")> _
<TypeConverterAttribute(GetType(ButtonAllConverter)), _
Editor(GetType(ButtonAllEditor), GetType(System.Drawing.Design.UITypeEditor))> _
Public Class ButtonAll
    Implements IDisposable

#Region "Standard"
    ''' <summary>
    ''' Only the font needs disposing. It is disposed only when called from Dispose(), but the
    ''' reference is cleared in both cases.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not Font_v Is Nothing Then
                Font_v.Dispose()
            End If
        End If
        Font_v = Nothing
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


#Region "Buttons Changed Event"
    ''' <summary>
    ''' Raised after any setter stores its value, even when the new value equals the old one.
    ''' </summary>
    Public Event ButtonsChanged()
    Protected Overridable Sub OnButtonsChanged()
        RaiseEvent ButtonsChanged()
    End Sub
#End Region
    <Description("")> _
    <DefaultValue(GetType(Font), "Tahoma,9pt,style=Regular")> _
    Public Property Font() As Font
        Get
            Return Font_v
        End Get
        Set(ByVal value As Font)
            ' The replaced font is not disposed here. Only the font current at Dispose time is
            ' disposed by this class.
            Font_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private Font_v As Font = New Font("Tahoma", 9, FontStyle.Regular)

    ''' <summary>
    ''' Each DefaultValue mirrors its field's initial value. Change both together, or the designer
    ''' will serialize or reset untouched values wrongly.
    ''' </summary>
    <DefaultValue(GetType(Color), "64, 64, 64")> _
    Public Property FlatBorderColor() As Color
        Get
            Return FlatBorderColor_v
        End Get
        Set(ByVal value As Color)
            FlatBorderColor_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private FlatBorderColor_v As Color = Color.FromArgb(64, 64, 64)

    <DefaultValue(1)> _
    Public Property FlatBorderSize() As Integer
        Get
            Return FlatBorderSize_v
        End Get
        Set(ByVal value As Integer)
            FlatBorderSize_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private FlatBorderSize_v As Integer = 1

    ''' <summary>
    ''' "Empty" matches Color.Empty, so an unset colour is treated as default and is not written to
    ''' the form code.
    ''' </summary>
    <DefaultValue(GetType(Color), "Empty")> _
    Public Property FlatCheckedBackColor() As Color
        Get
            Return FlatCheckedBackColor_v
        End Get
        Set(ByVal value As Color)
            FlatCheckedBackColor_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private FlatCheckedBackColor_v As Color = Color.Empty

    <DefaultValue(GetType(Color), "Empty")> _
    Public Property FlatMouseDownBackColor() As Color
        Get
            Return FlatMouseDownBackColor_v
        End Get
        Set(ByVal value As Color)
            FlatMouseDownBackColor_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private FlatMouseDownBackColor_v As Color = Color.Empty

    <DefaultValue(GetType(Color), "Empty")> _
    Public Property FlatMouseOverBackColor() As Color
        Get
            Return FlatMouseOverBackColor_v
        End Get
        Set(ByVal value As Color)
            FlatMouseOverBackColor_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private FlatMouseOverBackColor_v As Color = Color.Empty

    <DefaultValue(GetType(FlatStyle), "Flat")> _
    <Description("Determines the appearance of all the four buttons when user moves mouse on the button and clicks.")> _
    Public Property FlatStyle() As FlatStyle
        Get
            Return FlatStyle_v
        End Get
        Set(ByVal value As FlatStyle)
            FlatStyle_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private FlatStyle_v As FlatStyle = FlatStyle.Flat

    <DefaultValue(GetType(Color), "ControlText")> _
    <Description("Foreground color of all the four buttons.")> _
    Public Property ForeColor() As Color
        Get
            Return ForeColor_v
        End Get
        Set(ByVal value As Color)
            ForeColor_v = value
            OnButtonsChanged()
        End Set
    End Property
    ''' <summary>
    ''' The defaults are system colours, which follow the Windows theme. DefaultValue names them
    ''' "ControlText" and "Control" to match.
    ''' </summary>
    Private ForeColor_v As Color = SystemColors.ControlText

    <DefaultValue(GetType(Color), "Control")> _
    <Description("Background color of all the four buttons.")> _
    Public Property BackColor() As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As Color)
            BackColor_v = value
            OnButtonsChanged()
        End Set
    End Property
    Private BackColor_v As Color = SystemColors.Control

End Class

End Namespace
