' Carries the details of a drag over one tree item: the standard drag data, the index of the item
' under the pointer, the insert effect to show, the item and text bounds, and a free Tag. ItemRect
' and TextRect are set only through the constructor. ItemIndex, InsertEffect and Tag can be
' written after construction.
Namespace HisabSys.FastTreeNS
    Public Class DragOverItemEventArgs
        Inherits DragEventArgs

        Private privateItemIndex As Integer
        Private privateInsertEffect As InsertEffect
        Private privateItemRect As Rectangle
        Private privateTextRect As Rectangle
        Private privateTag As Object

        Public Property ItemIndex() As Integer
            Get
                Return privateItemIndex
            End Get
            Set(ByVal value As Integer)
                privateItemIndex = value
            End Set
        End Property

        Public Property InsertEffect() As InsertEffect
            Get
                Return privateInsertEffect
            End Get
            Set(ByVal value As InsertEffect)
                privateInsertEffect = value
            End Set
        End Property

        Public Property ItemRect() As Rectangle
            Get
                Return privateItemRect
            End Get
            Private Set(ByVal value As Rectangle)
                privateItemRect = value
            End Set
        End Property

        Public Property TextRect() As Rectangle
            Get
                Return privateTextRect
            End Get
            Private Set(ByVal value As Rectangle)
                privateTextRect = value
            End Set
        End Property

        Public Property Tag() As Object
            Get
                Return privateTag
            End Get
            Set(ByVal value As Object)
                privateTag = value
            End Set
        End Property

        ''' <summary>
        ''' Passes the six drag arguments to DragEventArgs unchanged. ItemIndex stays 0 and
        ''' InsertEffect stays at its default value until something assigns them.
        ''' </summary>
        Public Sub New(ByVal data As IDataObject, ByVal keyState As Integer, ByVal x As Integer, ByVal y As Integer, ByVal allowedEffects As DragDropEffects, ByVal effect As DragDropEffects, ByVal itemBounds As Rectangle, ByVal textBounds As Rectangle)
            MyBase.New(data, keyState, x, y, allowedEffects, effect)
            ItemRect = itemBounds
            TextRect = textBounds
        End Sub
    End Class
End Namespace
