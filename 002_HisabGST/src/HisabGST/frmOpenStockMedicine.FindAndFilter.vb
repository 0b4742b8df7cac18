' Runs the opening-stock screen: searching, opening the item dialog, permission checks before add,
' edit and delete, and filtering by item. Every query and filter is limited to the opening-stock
' journal GUID. The BeforeEdit and BeforeDel handlers read the current row's ItemID and referance
' into form-level fields. BeforeEdit also stores the quantity before editing in base units. The
' filter button switches between all journal rows and the current item's rows, and keeps the
' navigator and the grid on the same record.
Imports System.ComponentModel

Imports HisabSys.DataMaster
Imports HisabSys.AEM
Imports HisabSys.Controls
Imports HisabSys.oLIB.Strings
Imports HisabSys.Report
Imports HisabSys.Print2
Imports HisabSys.oLIB
Imports HisabSys.Dwh
Imports HisabSys.oDatabase
Imports HisabSys.ZENVAREX
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys.Enum1
Imports BrightIdeasSoftware
Imports HelperClass
Imports System.Math
Namespace HisabGST
Partial Public Class frmOpenStockMedicine
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Every lookup, filter and grid query in this file uses this GUID, so only rows from the
    ''' opening-stock journal appear.
    ''' </summary>
    Private Const JurOpenStockGUID As String = "bfa6b923-4e67-4b0c-9e3d-da592ddfca7d"

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ListBrow.WindowSize = New System.Drawing.Size(600, 500)
            ListBrow.CaptionList = "Item Name,Batch,ID"
            ' A width of 0 hides the ID column, but hID still comes back as the key of the chosen
            ' row.
            ListBrow.WidthList = "400,200,0"
            ListBrow.CloseSupportForFilteredBlank = True
            Dim tmpBow = ListBrow.Show("SELECT dbo.items.nm, dbo.ItemTran.batch,dbo.ItemTran.hID FROM dbo.ItemTran INNER JOIN dbo.items ON dbo.ItemTran.ItemID = dbo.items.hID WHERE journalGUID = " + ToSave(JurOpenStockGUID), "hID", "nm", "Item List")
            If tmpBow Is Nothing Then
                Exit Sub
            Else
                ' The navigator jumps only for a positive ID, so a result of zero or less leaves
                ' the current record unchanged.
                If tmpBow > 0 Then
                    With RecNavigator1
                        .GotoID(CInt(tmpBow))
                    End With
                End If
            End If
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItem.Click
        Try
            Dim fAdd As New frmItems1
            fAdd.ShowDialog()
            fAdd.Dispose()
            fAdd = Nothing
            ' Focus and Refresh return the form to the front after the modal item dialog is closed
            ' and disposed.
            Focus()
            Refresh()
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeAdd(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeAdd
        ' If user not admin and do not have right
        If Not LocalUsrRole.AddItem Then
            MessageBox.Show("You are not authorised to add opening stock")
            ' Setting Cancel to True stops the add before the record leaves its current state.
            e.Cancel = True
            Exit Sub
        Else

        End If
    End Sub

    Private Sub oAEM1_BeforeEdit(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeEdit
        ' If user not admin and do not have right
        If Not LocalUsrRole.EditItem Then
            MessageBox.Show("You are not authorised to edit opening stock")
            e.Cancel = True
            Exit Sub
        Else
            tmpItemID = obs.Current("ItemID")
            ' The old stock is kept in base units, so 5 units with a conversion ratio of 10 are
            ' stored as 50.
            StockBeforeEdit = txtTotQty.Value * lnConversionRatio
            ' The referance value links this ItemTran row to its batch rows, which the sum on the
            ' next line reads.
            myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " + obs.Current("hID").ToString)
            Dim tmpSaleQty = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStock WHERE itemID = " + tmpItemID.ToString + " AND referance = " + ToSave(myReferance).ToString)
        End If
    End Sub

    Private Sub oAEM1_BeforeDel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeDel
        ' If user not admin and do not have right
        If Not LocalUsrRole.DeleteItem Then
            MessageBox.Show("You are not authorised to delete opening stock")
            e.Cancel = True
        Else
            tmpItemID = obs.Current("ItemID")
            myReferance = oSQL.Run.GetValue("SELECT referance FROM ItemTran WHERE hID = " + obs.Current("hID").ToString)
            Dim tmpSaleQty = oSQL.Run.GetValue("SELECT sum(saleQty) FROM BatchStockAll WHERE itemID = " + tmpItemID.ToString + " AND referance = " + ToSave(myReferance).ToString)
            ' The delete is blocked when the record's quantity in base units is more than the
            ' summed saleQty for this item and referance. For example, 4 × 10 = 40 against a sum
            ' of 30 cancels the delete.
            If txtTotQty.Value * lnConversionRatio > tmpSaleQty Then
                oLIB.Msg.Show("Adequete stock not available", Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.StopIcon)
                txtQty.Focus()
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click

        ' The button caption holds the toggle state, so the next click always does the opposite
        ' action.
        If btnFilter.Text = "Filter" Then
            ' Without a current row there is no item to filter by, so the caption stays unchanged.
            If obs.Current Is Nothing Then Exit Sub
            btnFilter.Text = "Remove Filter"
            With RecNavigator1
                .TableParent.Filter = "journalGUID =" + ToSave(JurOpenStockGUID) + " AND itemID = " + obs.Current("itemID").ToString
                ' Both branches point the navigator at obs again after the filter changes.
                .SetPARENT(obs, "ItemTran", "hID")
            End With
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " + ToSave(JurOpenStockGUID) + " AND itemID = " + obs.Current("itemID").ToString)
            ' GoRow moves the grid to the record the navigator now shows, so the two views stay in
            ' line.
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
        Else
            btnFilter.Text = "Filter"
            With RecNavigator1
                .TableParent.Filter = "journalGUID =" + ToSave(JurOpenStockGUID)
                .SetPARENT(obs, "ItemTran", "hID")
            End With
            DataGridView1.DataSource = oSQL.openQuery("select nm, totQty, netAmt,hID from ItemLedger WHERE journalGUID = " + ToSave(JurOpenStockGUID))
            DataGridView1.GoRow("hid", RecNavigator1.IdCur)
        End If
    End Sub

    Private Sub frmOpenStockMedicine_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The form opens on the last opening-stock record.
        RecNavigator1.GotoBottom()
    End Sub
End Class
End Namespace
