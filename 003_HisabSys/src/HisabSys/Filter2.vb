' Constructs Filter2, running the base constructor before InitializeComponent.
Imports System.Windows.Forms

Namespace HisabSys
Friend Class Filter2
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
End Namespace
