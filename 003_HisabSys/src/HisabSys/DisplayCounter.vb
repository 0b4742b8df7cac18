Imports System.ComponentModel

Namespace HisabSys

''' <summary>
''' Font size and colour of the record label. The setters push changes straight to the label given
''' to the constructor, which must not be Nothing.
''' </summary>
<Description("Appearance management system of the record diaplay label.")> _
<TypeConverterAttribute(GetType(DisplayCounterConverter))> _
Public Class DisplayCounter

    Public Sub New(ByRef lblDispl As Label)
        lblDisplay = lblDispl
    End Sub
    Dim lblDisplay As Label

    <DefaultValue(GetType(Single), "7")> _
    Public Property FontSize() As Single
        Get
            Return FontSize_v
        End Get
        Set(ByVal value As Single)
            ' Sizes below 7 are raised to 7, so 5 becomes 7. The label font is rebuilt only when
            ' its size differs, keeping its family and style.
            If value < 7 Then value = 7
            FontSize_v = value
            If lblDisplay.Font.Size <> FontSize_v Then With lblDisplay : .Font = New Font(.Font.FontFamily, FontSize_v, .Font.Style) : End With
        End Set
    End Property
    Dim FontSize_v As Single = 7

    <DefaultValue(GetType(Color), "DarkOliveGreen")> _
    Public Property ForeColor() As Color
        Get
            Return ForeColor_v
        End Get
        Set(ByVal value As Color)
            ForeColor_v = value
            If lblDisplay.ForeColor <> ForeColor_v Then With lblDisplay : .ForeColor = ForeColor_v : End With
        End Set
    End Property
    Dim ForeColor_v As Color = Color.DarkOliveGreen

End Class

End Namespace
