' Supplies the colors used when the combo is focused or under the mouse, and for the highlighted
' item of the open list, overriding four of the ComboColorManager color properties. Each setter
' stores the value and then calls OnColorChanged. Arrow is shadowed rather than overridden and is
' hidden from the designer, the editor and serialization. Its getter returns the base value and
' its setter ignores what it is given.
Imports System.ComponentModel
Namespace HisabSys
    Public Class ColorsFocusedManager
        Inherits ComboColorManager

        Private BackColor_v As Color = Color.FromArgb(193, 210, 238)
        <Description("Back Color of the item selected in the DropDownList")>
        <DefaultValue(GetType(Color), "193, 210, 238")>
        Public Overrides Property BackColor() As Color
            Get
                Return BackColor_v
            End Get
            Set(ByVal value As Color)
                BackColor_v = value
                OnColorChanged()
            End Set
        End Property

        Private ForeColor_v As Color = Color.Black
        <Description("Text Color of the item selected in the DropDownList")>
        <DefaultValue(GetType(Color), "Black")>
        Public Overrides Property ForeColor() As Color
            Get
                Return ForeColor_v
            End Get
            Set(ByVal value As Color)
                ForeColor_v = value
                OnColorChanged()
            End Set
        End Property

        Private ArrowBox_v As Color = Color.FromArgb(136, 169, 223)
        <Description("Background Color of the Arrow when the Dropdownlist is open")>
        <DefaultValue(GetType(Color), "136, 169, 223")>
        Public Overrides Property ArrowBox() As Color
            Get
                Return ArrowBox_v
            End Get
            Set(ByVal value As Color)
                ArrowBox_v = value
                OnColorChanged()
            End Set
        End Property

        Private Border_v As Color = Color.SteelBlue
        <Description("BorderColor when the combo is focused / the mouse is over")>
        <DefaultValue(GetType(Color), "SteelBlue")>
        Public Overrides Property Border() As Color
            Get
                Return Border_v
            End Get
            Set(ByVal value As Color)
                Border_v = value
                OnColorChanged()
            End Set
        End Property

        ''' <summary>
        ''' Together these three attributes keep Arrow out of the property grid, out of IntelliSense
        ''' and out of designer serialization.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Shadows Property Arrow() As Color
            Get
                ' Because Shadows hides the base member instead of overriding it, code that holds
                ' this object as a ComboColorManager reaches the base Arrow directly and never
                ' comes here.
                Return MyBase.Arrow
            End Get
            Set(ByVal value As Color)

            End Set
        End Property

    End Class
End Namespace
