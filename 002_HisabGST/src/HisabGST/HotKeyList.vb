' Collects every menu item that has a shortcut key on the main window into a two-column table of
' caption path and key text, and shows that table in the grid. Load starts one recursive walk per
' menu strip, and AddKeys carries the caption path down to each drop-down level.
Namespace HisabGST
''' <summary>
''' Hot Key: the short-cut keys of the main window's menus, one row per menu item that has one.
''' </summary>
Public Class HotKeyList

    Private Sub HotKeyList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim tbl As New DataTable
            tbl.Columns.Add("Menu", GetType(String))
            tbl.Columns.Add("Hot Key", GetType(String))
            ' Only the main window's direct child controls are looked at. Each MenuStrip among
            ' them starts its own walk with a blank path.
            For Each c As Control In aMDIParent_SQL.Controls
                If TypeOf c Is MenuStrip Then
                    For Each it As ToolStripItem In CType(c, MenuStrip).Items
                        AddKeys(tbl, it, "")
                    Next
                End If
            Next
            DataGridView1.DataSource = tbl
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Separators and other items that are not menu items are skipped, along with everything under
    ''' them. The path joins captions with " &gt; " after removing the &amp; access-key markers,
    ''' e.g. "&amp;File" then "&amp;Open" gives "File &gt; Open".
    ''' </summary>
    Private Sub AddKeys(ByVal tbl As DataTable, ByVal it As ToolStripItem, ByVal path As String)
        Dim mi As ToolStripMenuItem = TryCast(it, ToolStripMenuItem)
        If mi Is Nothing Then Return
        Dim nm As String = path & mi.Text.Replace("&", "")
        If mi.ShortcutKeys <> Keys.None Then
            ' A display string set on the item wins. Otherwise the key value is turned into text
            ' such as Ctrl+S.
            tbl.Rows.Add(nm, If(mi.ShortcutKeyDisplayString, New KeysConverter().ConvertToString(mi.ShortcutKeys)))
        ElseIf Not String.IsNullOrEmpty(mi.ShortcutKeyDisplayString) Then
            tbl.Rows.Add(nm, mi.ShortcutKeyDisplayString)
        End If
        For Each child As ToolStripItem In mi.DropDownItems
            AddKeys(tbl, child, nm & " > ")
        Next
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
