' Adapts the general fill color manager for grid painting. It adds an orientation flag that raises
' the base change notification only when the flag actually changes. It also hides three
' mouse-related base properties from the property grid behind setters that discard assignments.
Imports System, System.Drawing, System.Drawing.Drawing2D
Imports System.ComponentModel, System.ComponentModel.Design

Namespace HisabSys
Public Class DgvFillColorManager : Inherits FillColorManager

    Public Sub New()
    End Sub

    <DefaultValue(True)>
    Public Property ColumnVerticalRowHorizontal As Boolean
        Get
            Return ColumnVerticalRowHorizontal_v
        End Get
        Set(ByVal value As Boolean)
            ' Skipping unchanged values keeps listeners, such as a ColHeader forwarding this
            ' event, from reacting to no-op sets.
            If ColumnVerticalRowHorizontal_v = value Then Exit Property
            ColumnVerticalRowHorizontal_v = value
            OnFillColorChanged(New EventArgs())
        End Set
    End Property
    Private ColumnVerticalRowHorizontal_v As Boolean = True

    ''' <summary>
    ''' Overloads hides the base property by signature. An assignment made through this type is
    ''' dropped and the getter keeps returning the base value. An assignment made through a
    ''' base-typed reference still reaches the base property. The two properties below work the same
    ''' way.
    ''' </summary>
    <Browsable(False)>
    Public Overloads Property MouseColor() As MouseColor
        Get
            Return MyBase.MouseColor
        End Get
        Set(ByVal value As MouseColor)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property MouseDimerClick As Integer
        Get
            Return MyBase.MouseDimerClick
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property MouseDimerHover As Integer
        Get
            Return MyBase.MouseDimerHover
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

End Class
End Namespace
