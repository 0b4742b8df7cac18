' Keeps a list that holds only ConditionColumn items on top of CollectionBase. The typed indexer,
' Add, Insert, Remove, IndexOf and Contains all go through List, which calls OnValidate before
' changing the list, so any other type is rejected with an ArgumentException.
Namespace HisabSys.DGV
''' <summary>
''' A typed list of ConditionColumn items for the designer. Capacity and Count are hidden from the
''' property grid.
''' </summary>
<ComponentModel.TypeConverter(GetType(ConditionalStyleCollectionConverter))>
Public Class ConditionColumnCollection
    Inherits CollectionBase
    <ComponentModel.Browsable(False)>
    Public Shadows Property Capacity() As Integer
        Get
            Return MyBase.Capacity
        End Get
        Set(ByVal value As Integer)
            MyBase.Capacity = value
        End Set
    End Property
    <ComponentModel.Browsable(False)>
    Public Shadows ReadOnly Property Count() As Integer
        Get
            Return MyBase.Count
        End Get
    End Property
    ''' <summary>
    ''' The indexer is read-only, so entries change only through Add, Insert and Remove, and an
    ''' out-of-range index throws from the underlying list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As ConditionColumn
        Get
            Return CType(List(index), ConditionColumn)
        End Get
    End Property
    ''' <summary>
    ''' Returns the index at which the item was placed.
    ''' </summary>
    Public Function Add(ByVal value As ConditionColumn) As Integer
        Return (List.Add(value))
    End Function
    Public Function IndexOf(ByVal value As ConditionColumn) As Integer
        Return (List.IndexOf(value))
    End Function
    Public Sub Insert(ByVal index As Integer, ByVal value As ConditionColumn)
        List.Insert(index, value)
    End Sub
    Public Sub Remove(ByVal value As ConditionColumn)
        List.Remove(value)
    End Sub
    Public Function Contains(ByVal value As ConditionColumn) As Boolean
        Return (List.Contains(value))
    End Function
    ''' <summary>
    ''' CollectionBase calls this before each insert, set or remove made through List, and
    ''' IsAssignableFrom also accepts types derived from ConditionColumn.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)
        If (Not GetType(ConditionColumn).IsAssignableFrom(value.GetType())) Then
            Throw New ArgumentException("value must be of type ConditionColumn.", "value")
        End If
    End Sub
End Class
End Namespace
