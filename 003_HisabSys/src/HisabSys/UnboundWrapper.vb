' Presents locally held extra items followed by the items of a wrapped IList as one IList.
' Positions below the extra count map to the extras, and the rest map to the source shifted down
' by that count, so with 2 extras, wrapper index 5 is source index 3. Extras change only through
' AddExtraData and RemoveExtraData; the IList members that change contents work on the source and
' refuse positions inside the extras. The enumerator walks the same combined view by index.
Namespace HisabSys
Public Class UnboundWrapper
    Implements IEnumerable
    Implements IList
    Private _dataSource As IList
    Private _extra As ArrayList
    '
    Public Sub New()
        ' The default source is an empty String array, which is fixed-size, so Add, Insert and
        ' Remove on it throw NotSupportedException.
        Dim strArr(-1) As String
        _dataSource = strArr
        _extra = New ArrayList()
    End Sub
    '
    Public Sub New(ByVal dataSource As IList)
        _dataSource = dataSource
        _extra = New ArrayList()
    End Sub
    '
    Public Sub AddExtraData(ByVal extraItem As Object)
        _extra.Add(extraItem)
    End Sub
    '
    Public Sub RemoveExtraData(ByVal extraItem As Object)
        _extra.Remove(extraItem)
    End Sub
    '
    Public ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        Get
            Return _dataSource.IsReadOnly
        End Get
    End Property
    '
    Default Public Property Item(ByVal index As Integer) As Object Implements IList.Item
        Get
            ' Returns each element's ToString text, not the element itself, for both extras and
            ' source items.
            Dim obj As String
            If index < _extra.Count Then
                obj = _extra(index).ToString()
            Else
                obj = _dataSource(index - _extra.Count).ToString()
            End If
            '
            Return obj
        End Get
        Set(ByVal value As Object)
            _dataSource(index - _extra.Count) = value
        End Set
    End Property
    '
    Public Sub RemoveAt(ByVal index As Integer) Implements IList.RemoveAt
        ' Positions inside the extras cannot be removed this way; RemoveExtraData is the only way
        ' to drop an extra.
        If index < _extra.Count Then
            Throw New InvalidOperationException()
        Else
            _dataSource.RemoveAt(index - _extra.Count)
        End If
    End Sub
    '
    Public Sub Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
        If index < _extra.Count Then
            Throw New InvalidOperationException()
        End If
        _dataSource.Insert((index - _extra.Count), value)
    End Sub
    '
    Public Sub Remove(ByVal value As Object) Implements IList.Remove
        ' Remove, Contains, Clear and Add act on the source alone; extras are neither searched nor
        ' cleared.
        _dataSource.Remove(value)
    End Sub
    '
    Public Function Contains(ByVal value As Object) As Boolean Implements IList.Contains
        Contains = _dataSource.Contains(value)
    End Function
    '
    Public Sub Clear() Implements IList.Clear
        _dataSource.Clear()
    End Sub
    '
    Public Function IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
        ' Extras are searched first, so a value present in both places reports its extra position.
        If _extra.Contains(value) Then
            IndexOf = _extra.IndexOf(value)
        Else
            Dim sourceIndex As Integer = _dataSource.IndexOf(value)
            ' For example, with 3 extras, a value at source index 0 is reported at 3; a value
            ' found nowhere gives -1.
            If sourceIndex < 0 Then IndexOf = -1 Else IndexOf = sourceIndex + _extra.Count
        End If
    End Function
    '
    Public Function Add(ByVal value As Object) As Integer Implements IList.Add
        ' Returns the source's own index, which is lower than the item's wrapper position by the
        ' extra count.
        Add = _dataSource.Add(value)
    End Function
    '
    Public ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            Return _dataSource.IsFixedSize
        End Get
    End Property
    '
    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return _dataSource.IsSynchronized
        End Get
    End Property
    '
    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            Return (_dataSource.Count + _extra.Count)
        End Get
    End Property
    '
    Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
        ' Copies the extras first and the source right after them, matching the index order.
        _extra.CopyTo(array, index)
        _dataSource.CopyTo(array, index + _extra.Count)
    End Sub
    '
    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            Return _dataSource.SyncRoot
        End Get
    End Property
    '
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return New UnboundWrapperEnumerator(Me)
    End Function
End Class
'
Friend Class UnboundWrapperEnumerator
    Implements IEnumerator
    Private _wrapper As UnboundWrapper
    Private _index As Integer
    '
    Public Sub New(ByVal wrapper As UnboundWrapper)
        _index = -1
        _wrapper = wrapper
    End Sub
    '
    Public Sub Reset() Implements IEnumerator.Reset
        _index = -1
    End Sub
    '
    Public ReadOnly Property Current() As Object Implements IEnumerator.Current
        Get
            ' Reads through the wrapper's indexer, so it yields strings; there is no change check,
            ' so edits made during enumeration show up or shift positions.
            Return _wrapper(_index)
        End Get
    End Property
    '
    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        ' Advances while a next position exists under the wrapper's Count, which is read fresh on
        ' each call.
        If _index < (_wrapper.Count - 1) Then
            _index += 1
            Return True
        Else
            Return False
        End If
    End Function
End Class
End Namespace
