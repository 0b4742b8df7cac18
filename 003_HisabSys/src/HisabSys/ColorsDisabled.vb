' Supplies the colors a combo is painted with while it is disabled, overriding the five color
' properties of ComboColorManager with its own backing fields. Each setter stores the new color
' and then calls the inherited OnColorChanged. The DefaultValue attributes name the same colors as
' the field initializers, so the designer only serializes colors that were changed.
Imports System.ComponentModel
Namespace HisabSys
    Public Class ColorsDisabled
        Inherits ComboColorManager

        Private BackColor_v As Color = SystemColors.Control
        ''' <summary>
        ''' The Color type converter turns the string "Control" into SystemColors.Control, matching
        ''' the initializer above.
        ''' </summary>
        <Description("Background color when disabled"), DefaultValue(GetType(Color), "Control")> _
        Public Overrides Property BackColor() As Color
            Get
                Return BackColor_v
            End Get
            Set(ByVal value As Color)
                BackColor_v = value
                ' The notification comes after the store, so anything reacting to it already reads
                ' the new color.
                OnColorChanged()
            End Set
        End Property

        Private ForeColor_v As Color = SystemColors.GrayText
        <Description("Forecolor when disabled")>
        <DefaultValue(GetType(Color), "GrayText")>
        Public Overrides Property ForeColor() As Color
            Get
                Return ForeColor_v
            End Get
            Set(ByVal value As Color)
                ForeColor_v = value
                OnColorChanged()
            End Set
        End Property

        Private Border_v As Color = Color.LightGray
        <Description("Border Color when disabled")>
        <DefaultValue(GetType(Color), "LightGray")>
        Public Overrides Property Border() As Color
            Get
                Return Border_v
            End Get
            Set(ByVal value As Color)
                Border_v = value
                ' Same order as the other setters: store first, then notify.
                OnColorChanged()
            End Set
        End Property

        Private Arrow_v As Color = Color.LightGray
        <Description("Arrow Color when disabled")>
        <DefaultValue(GetType(Color), "LightGray")>
        Public Overrides Property Arrow() As Color
            Get
                Return Arrow_v
            End Get
            Set(ByVal value As Color)
                Arrow_v = value
                OnColorChanged()
            End Set
        End Property

        Private ArrowBox_v As Color = SystemColors.Control
        <Description("ArrowBox Color when Disabled")>
        <DefaultValue(GetType(Color), "Control")>
        Public Overrides Property ArrowBox() As Color
            Get
                Return ArrowBox_v
            End Get
            Set(ByVal value As Color)
                ArrowBox_v = value
                OnColorChanged()
            End Set
        End Property
    End Class
End Namespace
