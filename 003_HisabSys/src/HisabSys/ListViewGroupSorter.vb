' Wraps a LstView so that its groups can be reordered, and lets the wrapper stand in for that
' control. The = and <> operators compare by reference to the wrapped control, and Equals,
' GetHashCode and ToString are passed on to it. SortGroups copies the groups out, sorts the copy
' and puts it back.
Imports System.Windows.Forms
Imports System.Collections.Generic

Imports HisabSys

Namespace HisabSys
Friend Class ListViewGroupSorter

    '*** modify this for listview custom control
    Friend _listview As Controls.LstView


    ''' <summary>
    ''' True only when the list view is the very instance this sorter wraps.
    ''' </summary>
    Public Shared Operator =(ByVal listview As Controls.LstView, ByVal sorter As ListViewGroupSorter) As Boolean
        Return (listview Is sorter._listview)
    End Operator


    Public Shared Operator <>(ByVal listview As Controls.LstView, ByVal sorter As ListViewGroupSorter) As Boolean
        Return Not (listview Is sorter._listview)
    End Operator


    Public Shared Widening Operator CType(ByVal sorter As ListViewGroupSorter) As Controls.LstView
        Return sorter._listview
    End Operator


    Public Shared Widening Operator CType(ByVal listview As ListView) As ListViewGroupSorter
        Return New ListViewGroupSorter(listview)
    End Operator


    '*** modify this for listview custom control
    Friend Sub New(ByVal listview As Controls.LstView)

        _listview = listview

    End Sub

    Public Sub SortGroups(ByVal ascending As Boolean)
        ' Redrawing stays suspended while the groups are cleared and re-added, so the change
        ' appears as one step.
        _listview.BeginUpdate()

        Dim groups As List(Of ListViewGroup) = New List(Of ListViewGroup)
        ' The groups are copied out first because ListViewGroupCollection has no sort of its own.
        For Each grp As ListViewGroup In _listview.Groups
            groups.Add(grp)
        Next
        _listview.Groups.Clear()

        groups.Sort(New ListViewGroupHeaderSorter(ascending))

        _listview.Groups.AddRange(groups.ToArray)
        _listview.EndUpdate()
    End Sub


    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return _listview.Equals(obj)
    End Function


    Public Overrides Function GetHashCode() As Integer
        Return _listview.GetHashCode
    End Function


    Public Overrides Function ToString() As String
        Return _listview.ToString
    End Function

End Class
End Namespace
