' Stands in for DevExpress (DevExpress.LookAndFeel): skin settings that the designer code writes.
Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Flat = 0
    End Enum

    ''' <summary>Skin choice of a control; WinForms has no skins, so the values are kept only.</summary>
    Public Class UserLookAndFeel
        Public Property SkinName As String = ""
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Flat
    End Class

End Namespace
