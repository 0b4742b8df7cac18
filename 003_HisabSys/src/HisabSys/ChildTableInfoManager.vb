Imports System.ComponentModel
Imports System.Windows.Forms

Namespace HisabSys

''' <summary>
''' Adds an optional label for the child table's record position. It defaults to Nothing, meaning no
''' label is chosen.
''' </summary>
Public Class ChildTableInfoManager : Inherits TableInfoManager

    <Description("Choose a Label where Child Table's record possion will be displayed")> _
    <DefaultValue(GetType(Label), "Nothing")> _
    Public Property RecPositionLabel() As Label
        Get
            Return RecPositionLabel_v
        End Get
        Set(ByVal value As Label)
            RecPositionLabel_v = value
        End Set
    End Property
    Dim RecPositionLabel_v As Label = Nothing

End Class

End Namespace
