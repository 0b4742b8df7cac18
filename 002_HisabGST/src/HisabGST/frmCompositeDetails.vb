' Maintains the list of child items that make up one composite (master) item, whose hID is held in
' myItemID. Load binds RecNavigator1 to the CompositeItems rows for that master through obs, and
' the DE handler binds txtQty and fills the grid from a join with items. To add a row, the user
' picks an item in a search dialog, BeforeSave checks it and OnAddSave inserts it. Deleting
' removes the navigator's current row, and editing is always refused. Grid clicks and arrow keys
' move the navigator, and AfterNavigation writes the current row's item name into txtProductName.
Imports HisabSys

Namespace HisabGST
Public Class frmCompositeDetails
    ''' <summary>
    ''' obs holds the navigator's CompositeItems rows for this master, and obs1 holds the one joined
    ''' row that supplies the current item's name.
    ''' </summary>
    Private obs As New BindingSource
    Private obs1 As New BindingSource
    ''' <summary>
    ''' Child item chosen in add mode. Zero means nothing is selected, and BeforeSave rejects the
    ''' save in that case.
    ''' </summary>
    Private CurItemID As Integer = 0
    Private _myItemName As String = ""
    Public Property myItemName As String
        Get
            Return _myItemName
        End Get
        Set(value As String)
            _myItemName = value
        End Set
    End Property

    Private _myItemID As Integer = 0
    ''' <summary>
    ''' Master item hID used in every query filter and written as MasterItemHID on insert. It must
    ''' be set before the form loads, because Load builds the navigator filter from it.
    ''' </summary>
    Public Property myItemID As Integer
        Get
            Return _myItemID
        End Get
        Set(value As Integer)
            _myItemID = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the oAEM1 button modes and Esc handling, binds the quantity box, then fills the grid
    ''' with this master's children.
    ''' </summary>
    Private Sub frmCompositeDetails_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .setTagInvert(btnItem)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)
            End With
            ' qty is bound only when obs has rows, so an empty master leaves txtQty unbound.
            If obs.Count > 0 Then
                With txtQty
                    .EntryNumber.DecimalLength = oOPTION1.DecimalQty
                    .SetBind(obs, "qty")
                End With
            End If

            ' The master filter sits in the ON clause of an INNER JOIN, so it restricts rows just
            ' as a WHERE would. The columns come back as nm, qty, hID, matching the captions and
            ' widths set in Load.
            DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT items.nm, CompositeItems.qty, CompositeItems.hID
                FROM CompositeItems INNER JOIN
                items ON CompositeItems.ChildItemHID = items.hID and MasterItemHID = " & _myItemID.ToString())

            With DataGridView1
                ' The grid moves to its last row first, and the navigator is then refreshed.
                .GoRowBottom()
                RecNavigator1.DeRefresh()
                .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            End With

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmCompositeDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ZENVAREX.WaitWind.Stop()
        Try

            With RecNavigator1
                .SetConnString()
                ' The filter limits the parent table to this master, e.g. "MasterItemHID =5", and
                ' is set before SetPARENT links obs to CompositeItems keyed by hID.
                .TableParent.Filter = "MasterItemHID =" & _myItemID.ToString
                .SetPARENT(obs, "CompositeItems", "hID")
            End With

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 60
            End With

            With DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity,hid"
                ' A width of 0 hides the hID column while keeping it available to the Cells("hID")
                ' lookups in the click and key handlers.
                .WidthList = "250,80,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With

            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30
            If obs.Count > 0 Then
                Call DataGridView1.SetCellFormat("totQty", "n2")
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        ' The product name is never typed in; it comes from the search dialog or from navigation,
        ' so it stays disabled in every mode.
        txtProductName.Enabled = False
    End Sub

    Private Sub oAEM1_OnAddEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit
        Try
            If oAEM1.addmode Then
                txtProductName.Text = ""
                ' ShowListed returns the hID of the chosen item from items where is_ledger < 2.
                ' That hID is then used to look up the name shown in txtProductName.
                CurItemID = HisabSys.ZENVAREX.Dialogs.Search.ShowListed("items", "hID", "nm", "Item List",
                                                                "is_ledger < 2")
                txtProductName.Text = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT nm FROM items WHERE hID = " & CurItemID.ToString)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bol As Boolean = False
            ' Quantity is checked before the item selection. On either failure txtQty gets focus
            ' and e.Cancel stops the save.
            If txtQty.Value <= 0 Then
                HisabSys.oLIB.Msg.Show("Stock Blank or Negative", Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                bol = False
                txtQty.Focus()
            Else
                If CurItemID <= 0 Then
                    HisabSys.oLIB.Msg.Show("No Selected Item", Text, HisabSys.oLIB.Msg.eMsgBtns.OK, HisabSys.oLIB.Msg.eMsgIcon.StopIcon)
                    bol = False
                    txtQty.Focus()
                Else
                    bol = True
                End If
            End If
            e.Cancel = Not bol

        Catch ex As Exception
            MyError.ViewSingle(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave
        Try
            ' Values are joined as a comma list in column order. For example, master 5, child 12
            ' and qty 2.5 give "5,12,2.5".
            DataMaster.oSQL.Run.InsertCommand("CompositeItems", "MasterItemHID,ChildItemHID,qty",
                _myItemID.ToString & "," &
                CurItemID.ToString & "," & txtQty.Value.ToString)
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        ' The grid is reloaded after the Try block, so it runs even when the insert fails. The
        ' navigator is then refreshed and moved to its last record.
        DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT items.nm, CompositeItems.qty, CompositeItems.hID
                FROM CompositeItems INNER JOIN
                items ON CompositeItems.ChildItemHID = items.hID and MasterItemHID = " & _myItemID.ToString())
        RecNavigator1.DeRefresh()
        RecNavigator1.GotoBottom()
    End Sub

    Private Sub oAEM1_OnDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnDel
        Try
            Dim str As String = ""
            Dim ans As eYesNoANS
            ' Two blank lines separate the question from the item name in the confirmation box.
            str = vbNewLine & vbNewLine & "Name: " & txtProductName.Text.ToString
            HisabSys.oLIB.Msg.FontSize = 12
            HisabSys.oLIB.Msg.FillColor = Color.FromArgb(214, 227, 250)
            ans = HisabSys.oLIB.Msg.Show("Want to delete this record ?" & str, "CompositeItems", _
                              HisabSys.oLIB.Msg.eMsgBtns.YesNo, HisabSys.oLIB.Msg.eMsgIcon.Question, HisabSys.oLIB.Msg.eMsgBtnDefault.Button1)
            If ans = eYesNoANS.Yes Then
                ' The row deleted is the one current in obs, found by its hID, using the
                ' BussinessOrData connection.
                DataMaster.oSQL.Run.DeleteCommand("CompositeItems", HisabSys.oLIB.GetExpr("hID", obs.Current("hID")), HisabSys.eConnString.BussinessOrData)
            Else
                ' Answering No cancels the delete operation in oAEM1.
                e.Cancel = True
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
        ' The grid is reloaded whatever the answer was and whether or not the delete succeeded.
        DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT items.nm, CompositeItems.qty, CompositeItems.hID
                FROM CompositeItems INNER JOIN
                items ON CompositeItems.ChildItemHID = items.hID and MasterItemHID = " & _myItemID.ToString())
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub RecNavigator1_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' The query is keyed by both the navigator's current hID and the master, so it
                ' returns at most that one row, and its nm fills txtProductName.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT items.nm, CompositeItems.qty, CompositeItems.hID
                FROM CompositeItems INNER JOIN
                items ON CompositeItems.ChildItemHID = items.hID and CompositeItems.hID = " & RecNavigator1.IdCur.ToString _
                & " and MasterItemHID = " & _myItemID.ToString, -100)

                ' The grid follows the navigator to the same hID except in edit mode.
                If Not oAEM1.editmode Then DataGridView1.GoRow("hID", RecNavigator1.IdCur)
                txtProductName.Text = obs1.Current("nm")
            Else
                ' The condition 1 = 0 returns an empty result with the same columns, so both
                ' sources stay shaped but empty when the master has no children.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT items.nm, CompositeItems.qty, CompositeItems.hID
                FROM CompositeItems INNER JOIN
                items ON CompositeItems.ChildItemHID = items.hID and 1 = 0", -100)
                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT items.nm, CompositeItems.qty, CompositeItems.hID
                FROM CompositeItems INNER JOIN
                items ON CompositeItems.ChildItemHID = items.hID and 1 = 0")
                txtProductName.Text = ""
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' A click on the header row (index -1) is ignored.
            If e.RowIndex = -1 Then Exit Sub
            Dim objID As Object = DataGridView1.CurrentRow.Cells("hID").Value
            ' An hID above zero moves the navigator to that record, which in turn raises
            ' AfterNavigation and updates the name box.
            If objID > 0 Then
                With RecNavigator1
                    .GotoID(CInt(objID))
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
        Try
            If DataGridView1.RowCount > 0 Then
                ' Only keys that move the current row trigger a sync. KeyUp fires after the grid
                ' has moved, so CurrentRow is already the new row.
                If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.PageUp OrElse _
                    e.KeyCode = Keys.PageDown Then
                    Dim objID As Object = DataGridView1.CurrentRow.Cells("hID").Value
                    If objID > 0 Then
                        With RecNavigator1
                            .GotoID(CInt(objID))
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Try
            ' Opens the item form as a modal dialog so items can be managed, then disposes it.
            ' Refresh only repaints this form and does not reload the grid.
            With New frmItems1
                .ShowDialog()
                .Dispose()
            End With
            Me.Focus()
            Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        ' A user whose role lacks AddItem is stopped before add mode starts.
        If LocalUsrRole.AddItem = False Then
            MessageBox.Show("You are not authorised to add opening stock")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub oAEM1_BeforeEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' Editing is refused unconditionally, so a quantity can only be changed by deleting the
        ' row and adding it again.
        MessageBox.Show("Edit not possible")
        e.Cancel = True
    End Sub

    Private Sub oAEM1_BeforeDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        ' Permission is checked before record count, so an unauthorised user sees the permission
        ' message even when the list is empty.
        If LocalUsrRole.DeleteItem = False Then
            MessageBox.Show("You are not authorised to delete opening stock")
            e.Cancel = True
            Exit Sub
        End If
        If obs.Count = 0 Then
            MessageBox.Show("No record")
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub frmCompositeDetails_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Once the form is visible, the navigator moves to the last record, which also syncs the
        ' grid and the name box.
        RecNavigator1.GotoBottom()
    End Sub
End Class
End Namespace
