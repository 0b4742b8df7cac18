' Groups consecutive report rows that carry child columns into a block named by its first and last
' row index. Rows come in through Update, which keeps only rows with a table and columns, and
' widens the index range only while the column count matches the row before it in the list. FindDc
' finds the block that holds a given row by storing the row in a field and testing each block's
' Rows against it.
Option Strict Off
Option Explicit On
Imports System.Collections.ObjectModel
Namespace HisabSys.Reports
Public Class ColumnBlockInfo
    ''' <summary>
    ''' -1 means no row has set the range yet; Update checks for this before taking the first index.
    ''' </summary>
    Private IndexFirst_v As Integer = -1
    Private IndexLast_v As Integer = -1
    Private Rows_v As New List(Of tDocuTbl)
    ''' <summary>
    ''' Update may turn r away, but IndexFirst is still set to r.RowIndex, so a block always starts
    ''' at the row it was built from.
    ''' </summary>
    Public Sub New(ByVal r As tDocuTbl, ByVal pdList As List(Of tDocuTbl))
        Update(r, pdList)
        IndexFirst_v = r.RowIndex
        IndexLast_v = Math.Max(IndexLast, r.RowIndex)
    End Sub
    ''' <summary>
    ''' Empty until a row has been accepted; for example, rows 3 to 5 give "BLOCK.3.5".
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Dim nam As String = ""
            If Rows.Count > 0 Then
                nam = "BLOCK." & IndexFirst.ToString & "." & IndexLast.ToString

            End If

            Return nam
        End Get
    End Property
    Public ReadOnly Property IndexFirst As Integer
        Get
            Return IndexFirst_v
        End Get
    End Property
    Public ReadOnly Property IndexLast As Integer
        Get
            Return IndexLast_v
        End Get
    End Property
    Public ReadOnly Property RowLast As tDocuTbl
        Get
            Dim indx As Integer = Rows.Count - 1
            If indx >= 0 Then
                Return Rows.Item(indx)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property RowFirst As tDocuTbl
        Get
            If Rows.Count > 0 Then
                Return Rows.Item(0)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when index is past the last stored row; for example, with 2 rows, Row(2) is
    ''' Nothing.
    ''' </summary>
    Public Function Row(ByVal index As Integer) As tDocuTbl
        Dim indx As Integer = Rows.Count - 1
        If indx >= index Then
            Return Rows.Item(index)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Each read wraps the live list in a new read-only view, so callers see rows added later but
    ''' cannot add rows themselves.
    ''' </summary>
    Public ReadOnly Property Rows As ReadOnlyCollection(Of tDocuTbl)
        Get
            Return New ReadOnlyCollection(Of tDocuTbl)(Rows_v)
        End Get
    End Property

    ''' <summary>
    ''' pdList must be indexable by r.RowIndex, because the column count of that entry is compared
    ''' with the entry before it.
    ''' </summary>
    Friend Sub Update(ByVal r As tDocuTbl, ByVal pdList As List(Of tDocuTbl))
        If r Is Nothing Then Exit Sub
        If Not (r.WinTable IsNot Nothing And pdList.Count > 0) Then Exit Sub

        If Not (r.IsForColumn) Then Exit Sub

        Rows_v.Add(r)
        ' Row 0 has no predecessor and always extends the range. Later rows are still added to
        ' Rows, but they extend the range only when the previous row has the same column count.
        Dim prevInx As Integer = r.RowIndex - 1
        If prevInx >= 0 Then
            Dim canExtend As Boolean = pdList.Item(prevInx).Cols.Count = pdList.Item(r.RowIndex).Cols.Count
            If canExtend Then 'Col-Count is not Changed
                IndexFirst_v = IIf(IndexFirst = -1, r.RowIndex, IndexFirst)
                IndexLast_v = Math.Max(IndexLast, r.RowIndex)
            End If
        Else
            IndexFirst_v = IIf(IndexFirst = -1, r.RowIndex, IndexFirst)
            IndexLast_v = Math.Max(IndexLast, r.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Shared by FindDc and the predicate passed to List.Find, so FindDc must set it before calling
    ''' Find.
    ''' </summary>
    Private DCToFind As tDocuTbl = Nothing
    Private Function IsDcInColumnBlocks(ByVal bk As ColumnBlockInfo) As Boolean
        Return bk.Rows.Contains(DCToFind)
    End Function
    ''' <summary>
    ''' Returns Nothing for a null or empty collection, a null row, or when no block's Rows contains
    ''' dc; otherwise it returns the first block that does.
    ''' </summary>
    Public Function FindDc(ByVal dc As tDocuTbl, ByVal collection As List(Of ColumnBlockInfo)) As ColumnBlockInfo
        If collection Is Nothing Then Return Nothing
        If Not (collection.Count > 0) Then Return Nothing
        If dc Is Nothing Then Return Nothing
        DCToFind = dc
        Dim bk As ColumnBlockInfo = collection.Find(AddressOf IsDcInColumnBlocks)
        Return bk
    End Function
End Class
End Namespace
