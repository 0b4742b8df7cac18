' Event data for a hot preview of the item at Index, which is fixed at construction; handlers fill
' Info and Title, and TitleAlign defaults to top-left.
Namespace HisabSys
Public Class HotPreviewEventArgs
    Inherits EventArgs
    Private Index_v As Integer = -1
    '
    Public Info As String
    Public Title As String
    Public TitleAlign As System.Drawing.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
    '
    Public ReadOnly Property Index() As Integer
        Get
            Return Index_v
        End Get
    End Property
    '
    Public Sub New(ByVal index As Integer)
        MyBase.New()
        Me.Index_v = index
    End Sub
End Class
End Namespace
