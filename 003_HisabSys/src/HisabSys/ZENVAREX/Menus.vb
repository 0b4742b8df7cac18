' Builds Windows Forms menus. Shared helpers create a context menu strip and add text items to it.
' An instance owns a SQL connection and command and fills a MenuItem tree from the MenuItems,
' MenuItems_Parent and MenuItems_Child tables. MainMenu_Items_Child opens the connection through
' open_connection, loads one level of children, closes it through close_connection, then calls
' itself for each child, so the connection stays open only for each single query. Dispose releases
' the connection and command.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Diagnostics.Debug
Imports System.Windows.Forms
Namespace HisabSys.ZENVAREX
Public Class Menus
    Implements IDisposable
    ''' <summary>
    ''' Used by open_connection, close_connection and each recursive query, and released by Dispose.
    ''' </summary>
    Public m_cn As New SqlConnection
    Public m_com As New SqlCommand
    Public sdr As SqlDataReader
    ''' <summary>
    ''' With disposing False only the references are cleared; the objects themselves are disposed
    ''' only on the True path that Dispose() takes.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (m_cn IsNot Nothing) Then
                m_cn.Dispose()
            End If
            If (m_com IsNot Nothing) Then
                m_com.Dispose()
            End If
        End If
        m_cn = Nothing
        m_com = Nothing
    End Sub
    Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Shared Function getNewContextMenuStrip() As ContextMenuStrip
        Dim cms As New ContextMenuStrip
        Return cms
    End Function
    ''' <summary>
    ''' Adds a new item with the given text at the end of the strip, then selects the first item in
    ''' the strip, which is not the new one when the strip already had items.
    ''' </summary>
    Public Shared Sub setNewMenuStripText(ByRef oContextMS As ContextMenuStrip, ByVal txt As String)
        Dim tempControl As Control = oContextMS.SourceControl
        Dim newMenuItem As New ToolStripMenuItem("The title to be add/remove")
        Dim cm1 As New ToolStripMenuItem(txt)
        oContextMS.Items.Add(cm1)
        oContextMS.Items(0).Select() 'creates 1st default item
    End Sub

    ''' <summary>
    ''' Follows the same steps as setNewMenuStripText but returns the added item, so the caller can
    ''' keep working with it.
    ''' </summary>
    Public Shared Function setNewMenuStripItem(ByRef oContextMS As ContextMenuStrip, ByVal txt As String) As ToolStripMenuItem
        Dim tempControl As Control = oContextMS.SourceControl
        Dim newMenuItem As New ToolStripMenuItem("The title to be add/remove")
        Dim cm1 As New ToolStripMenuItem(txt)
        oContextMS.Items.Add(cm1)
        oContextMS.Items(0).Select() 'creates 1st default item
        Return cm1
    End Function

    ''' <summary>
    ''' Attempts repeat for as long as the user chooses Retry. Cancel returns without the final
    ''' message below.
    ''' </summary>
    Public Sub open_connection()
        Dim x = 0
        m_cn.ConnectionString = ""
        While x < 1
            Try
                ' On success Exit Sub leaves the connection open, so each caller must call
                ' close_connection afterwards.
                m_cn.Open()
                Exit Sub
            Catch ex As Exception
                If MessageBox.Show("Unable to connect to Integrated Engineering Tool service. Do you want to retry?", "SQL Server Error", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = DialogResult.Retry Then
                    Continue While
                Else
                    Exit Sub
                End If
            End Try
        End While

        MessageBox.Show("Unable to connect to Integrated Engineering Tool service, please contact your systems administrator.", "SQL Server Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub close_connection()
        m_cn.Close()

    End Sub
    ''' <summary>
    ''' Fills parentmenuitem depth-first. The query returns the child items whose parent menu has
    ''' MenuName, ordered by ChildName, and each child is then passed back in as the next parent, so
    ''' recursion stops at items that have no child rows.
    ''' </summary>
    Public Sub MainMenu_Items_Child(MenuName As String, parentmenuitem As MenuItem)

        open_connection()

        Dim dt As DataTable
        Dim dr As DataRow

        Dim childAdapter As New SqlDataAdapter("SELECT MenuItems_1.MenuText AS ChildText, MenuItems_1.MenuName AS ChildName FROM MenuItems_Child LEFT OUTER JOIN MenuItems AS MenuItems_1 ON MenuItems_Child.MenuID = MenuItems_1.MenuID LEFT OUTER JOIN MenuItems_Parent ON MenuItems_Child.ParentMenuItemID = MenuItems_Parent.ParentMenuItemID LEFT OUTER JOIN MenuItems ON MenuItems_Parent.MenuID = MenuItems.MenuID WHERE MenuItems.MenuName = @MenuName ORDER BY ChildName", m_cn)
        ' A Nothing name is sent as an empty string, so the parameter always carries a value.
        childAdapter.SelectCommand.Parameters.AddWithValue("@MenuName", If(MenuName, String.Empty))
        Dim ds As New DataSet("ChildMenuItem")
        childAdapter.Fill(ds, "ChildItems")
        dt = ds.Tables("ChildItems")
        ' Closed before the loop because each recursive call opens this same connection again.
        close_connection()
        If dt.Rows.Count > 0 Then
            For Each dr In dt.Rows
                Dim newMenuItem As New MenuItem
                ' Column 0 is ChildText and column 1 is ChildName, as aliased in the query.
                newMenuItem.Text = dr(0)
                newMenuItem.Name = dr(1)
                parentmenuitem.MenuItems.Add(newMenuItem)
                Call MainMenu_Items_Child(Convert.ToString(dr(1)), newMenuItem)
            Next
        End If


    End Sub

End Class
End Namespace
