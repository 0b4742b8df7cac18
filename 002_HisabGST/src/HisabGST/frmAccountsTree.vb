' Shows the active accounts as a tree in TreeView1, built once when the form opens. The load
' handler reads the rows into a BindingSource and walks them in query order. The first row becomes
' the only root, and each later row is hung under the node whose key matches its underGroupID,
' found through SearchNode. KeyPreview lets the form see Escape before any control does, so Escape
' closes it.
Imports HisabSys
Namespace HisabGST
Public Class frmAccountsTree
    Dim obs As New BindingSource
    Private Sub frmAccountsTree_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.KeyPreview = True
            ' Row order decides the tree. A row is attached only if its parent group was added
            ' earlier, so a child that comes before its parent is dropped silently.
            obs.DataSource = oSQL.openQuery("SELECT hID,nm,PrimaryLavelID,underGroupID from acclist where is_inactive=0 ORDER BY is_ledger DESC,PrimaryLavelID,nm", -100)
            TreeView1.Nodes.Clear()
            obs.MoveFirst()
            Dim i As Integer, u As String, nd As TreeNode
            For i = 0 To obs.Count - 1
                u = Nothing
                If i = 0 Then
                    ' The tree was just cleared, so this lookup finds nothing and the first row is
                    ' always added as the root.
                    If SearchNode(obs.Current("hID").ToString()) IsNot Nothing Then
                    Else
                        ' Nodes are keyed by their hID text so that SearchNode can later find them
                        ' as parents of later rows.
                        TreeView1.Nodes.Add(obs.Current("hID").ToString(), obs.Current("nm").ToString())
                    End If
                Else
                    u = obs.Current("underGroupID").ToString()
                    nd = SearchNode(u)
                    If (nd IsNot Nothing) Then
                        nd.Nodes.Add(obs.Current("hID").ToString(), obs.Current("nm").ToString())
                    End If
                End If
                obs.MoveNext()
            Next
            TreeView1.ExpandAll()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmAccountsTree_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then Me.Close()
    End Sub
    ''' <summary>
    ''' Searches the whole tree, nested levels included, and returns the first node with that key.
    ''' It returns Nothing when no node has the key or when the search throws.
    ''' </summary>
    Private Function SearchNode(nodeKey As String) As TreeNode
        Try
            Dim treeNodeCollection = TreeView1.Nodes.Find(nodeKey, True)

            If treeNodeCollection IsNot Nothing AndAlso treeNodeCollection.Length > 0 Then
                Return treeNodeCollection(0)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        Return Nothing
    End Function
End Class
End Namespace
