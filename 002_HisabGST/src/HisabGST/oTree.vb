' Shared helpers that build TreeView nodes from a self-referencing DataTable and find a node by
' its text anywhere in a tree.
Imports System.Windows.Forms

Namespace HisabGST
Public Class oTree
    Shared Sub addNodes(oTABLE As DataTable, ByVal r1() As DataRow, ByVal nodes1 As TreeNodeCollection, txtField As String, txtSubField As String, idField As String)
        Try
            For Each r As DataRow In r1
                Dim n As TreeNode = nodes1.Add(r(txtField).ToString())
                ' Child rows are those whose parent column equals this row's id, and the id goes
                ' into the filter unquoted. For example, id 3 with parent column ParentID gives
                ' ParentID=3. Recursion ends at rows that have no children.
                Dim r2() As DataRow = oTABLE.Select(txtSubField & "=" & r(idField).ToString())
                addNodes(oTABLE, r2, n.Nodes, txtField, txtSubField, idField)
            Next
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Public Shared Function getNode(text As String, parentCollection As TreeNodeCollection) As TreeNode
        Try
            Dim matchingNode As TreeNode = Nothing
            ' Depth-first search that tests each node before its children. The first exact text
            ' match ends the loop, and Nothing is returned when no node matches.
            For Each node As TreeNode In parentCollection
                If node.Text = text Then
                    matchingNode = node
                ElseIf node.GetNodeCount(False) > 0 Then
                    matchingNode = getNode(text, node.Nodes)
                End If
                If matchingNode IsNot Nothing Then
                    Exit For
                End If
            Next

            Return matchingNode
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function

End Class
End Namespace
