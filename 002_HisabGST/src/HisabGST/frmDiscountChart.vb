' A per-customer discount editor with two grids, one for manufacturer discounts and one for item
' discounts, plus two boxes for a customer-wide trade and return discount. Load and the delete
' handlers show only rows already stored for the customer. The create buttons widen a grid to
' every manufacturer in one list group, or to every item, so new values can be typed in. Each save
' button deletes the customer's stored rows, reinserts what the grid holds through a stored
' procedure, and then sets the sign of every stored percentage from the business type. The grid
' shows each stored value multiplied by -1. Every query depends on myCustomerid, so it must be set
' before the form loads.
Imports System.Data
Imports System.Data.SqlClient
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.DGVPrinterHelper
Imports DevExpress
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.PivotGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Namespace HisabGST
Public Class frmDiscountChart
    ''' <summary>
    ''' Customer key pasted into every SQL string in this form. It defaults to 0 until myCustomerid
    ''' is assigned.
    ''' </summary>
    Private _myCustomerid As Int32 = 0

    ''' <summary>
    ''' Set by the caller before the form is shown, because the Load handler already reads the value
    ''' to fill both grids.
    ''' </summary>
    Public Property myCustomerid() As Integer
        Get
            Return _myCustomerid
        End Get
        Set(value As Integer)
            _myCustomerid = value
        End Set
    End Property

    Private Sub frmDiscountChart_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' The inner join lists only manufacturers that already have a row for this customer. Each
        ' percentage is multiplied by -1, so a stored -5 shows as 5. The save handlers rely on
        ' this sign flip.
        dgvMFGdiscount.DataSource() =
             oSQL.openQuery("SELECT nm,(-1)*TradeDiscPercent,(-1)*ReturnDiscPercent,mfgID from dbo.mfg_discount INNER JOIN ListMaster ON mfg_discount.mfgID = ListMaster.hID WHERE customerid=" _
             & Me._myCustomerid.ToString & " ORDER BY nm", eConnString.BussinessOrData, -100)
        With dgvMFGdiscount.ColDisplay
            ' The last entry in each list gives the mfgID column zero width. The save handler
            ' still reads that column by index 3 to know which manufacturer a row belongs to.
            .CaptionList = "MFG, Trade, Return,mfgID"
            .WidthList = "260,70,70,0"
        End With
        dgvMFGdiscount.Font = New Font(dgvMFGdiscount.Font.FontFamily, 12)
        dgvMFGdiscount.ColHeades.HeadersHeight = 30
        dgvMFGdiscount.Columns(0).ReadOnly = True

        dgvMFGdiscount.Columns(1).DefaultCellStyle.Format = "n1"
        dgvMFGdiscount.Columns(2).DefaultCellStyle.Format = "n1"

        ' Column order is item name, four negated percentages, then the item key.
        ' btnSaveItemDiscount reads the percentages from indexes 1 to 4 and the key from index 5.
        dgvItemDiscount.DataSource() =
             oSQL.openQuery("SELECT nm,(-1)*TradeDiscPercent,(-1)*IDiscPercent,(-1)*ReturnTradeDiscPercent,(-1)*ReturnIDiscPercent,items.hID from item_discount INNER JOIN items ON item_discount.itemID = items.hID WHERE customerid=" _
             & Me._myCustomerid.ToString & " ORDER BY nm", eConnString.BussinessOrData, -100)
        With dgvItemDiscount.ColDisplay
            .CaptionList = "Item, TDis,IDis,Ret TDis, Ret IDis,hID"
            .WidthList = "200,60,60,100,100,0"
        End With
        dgvItemDiscount.Font = New Font(dgvItemDiscount.Font.FontFamily, 12)
        dgvItemDiscount.ColHeades.HeadersHeight = 30
        dgvItemDiscount.Columns(0).ReadOnly = True
        dgvItemDiscount.Columns(1).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(2).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(3).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(4).DefaultCellStyle.Format = "n1"

        ' A count is taken first so the customer-wide boxes are filled only when a trade_discount
        ' row exists. With no row, the boxes keep their values and the label explains why.
        Dim cnt = oSQL.Run.GetValue("SELECT count(customerid) FROM trade_discount WHERE customerid=" _
                                    & Me._myCustomerid.ToString, eConnString.BussinessOrData)
        If cnt > 0 Then
            ' The IS NOT NULL filter matters because InsertTradeDiscount may store a row with only
            ' one of the two percentages set.
            Me.txtTradeDiscount.Text = oSQL.Run.GetValue("SELECT TradeDiscPercent FROM trade_discount WHERE TradeDiscPercent is not null and customerid=" _
                                    & Me._myCustomerid.ToString, eConnString.BussinessOrData)
            Me.txtReturnDisc.Text = oSQL.Run.GetValue("SELECT ReturnDiscPercent FROM trade_discount WHERE ReturnDiscPercent is not null and customerid=" _
                                    & Me._myCustomerid.ToString, eConnString.BussinessOrData)
            Label1.Text = ".."
        Else
            Label1.Text = "There is no trade discount for all manufacturers"
        End If

    End Sub

    Private Sub btnReCreateMFGdisc_Click(sender As Object, e As EventArgs) Handles btnReCreateMFGdisc.Click

        Dim sqlStr As String = ""
        ' With saved rows, a left join pairs every manufacturer in list group 3 with this
        ' customer's values. Unsaved manufacturers get NULL, which shows as blank. With no saved
        ' rows, every manufacturer is listed with empty-string placeholders.
        Dim cnt = oSQL.Run.GetValue("SELECT count(customerid) FROM mfg_discount WHERE customerid=" _
                                & Me._myCustomerid.ToString, eConnString.BussinessOrData)
        If cnt > 0 Then
            sqlStr = "select a.nm,b.TradeDiscPercent*(-1),b.ReturnDiscPercent*(-1),a.hID from " _
                   & "(select dbo.ListMaster.nm, ListMaster.hID FROM dbo.ListMaster WHERE  " _
                   & "dbo.ListMaster.underGroupID=3) as a Left Join " _
                   & "(SELECT mfgID, TradeDiscPercent, ReturnDiscPercent FROM dbo.mfg_discount WHERE (customerid=" _
                   & Me._myCustomerid.ToString & ")) as b on a.hID=b.mfgID"
        Else
            sqlStr = "select dbo.ListMaster.nm, '' AS TradeDiscPercent, '' AS ReturnDiscPercent,ListMaster.hID FROM dbo.ListMaster WHERE dbo.ListMaster.underGroupID=3" _
                     & "ORDER BY dbo.ListMaster.nm"
        End If
        ' The grid gets the same captions, widths and formats as in Load. This keeps the column
        ' indexes that the save handler uses the same.
        dgvMFGdiscount.DataSource() = oSQL.openQuery(sqlStr, eConnString.BussinessOrData, -100)
        With dgvMFGdiscount.ColDisplay
            .CaptionList = "MFG, Trade, Return,mfgID"
            .WidthList = "260,70,70,0"
        End With


        dgvMFGdiscount.Font = New Font(dgvMFGdiscount.Font.FontFamily, 12)
        dgvMFGdiscount.ColHeades.HeadersHeight = 30
        dgvMFGdiscount.Columns(0).ReadOnly = True

        dgvMFGdiscount.Columns(1).DefaultCellStyle.Format = "n1"
        dgvMFGdiscount.Columns(2).DefaultCellStyle.Format = "n1"

    End Sub

    Private Sub btnSaveMFGdiscount_Click(sender As Object, e As EventArgs) Handles btnSaveMFGdiscount.Click

        Try
            Dim TradeDiscPercent As Decimal = 0
            Dim i As Integer
            Dim TDis As String = ""
            Dim RDis As String = ""
            'remove the empty entry in dgvMFGdiscount
            dgvMFGdiscount.CurrentCell = Nothing
            ' The loop runs backwards so that deleting a row does not shift the rows not yet
            ' visited. DBNull converts to an empty string, so NULL and empty-string cells both
            ' count as blank. A row is dropped only when both its Trade and Return cells are
            ' blank.
            For i = dgvMFGdiscount.Rows.Count - 1 To 0 Step -1
                TDis = dgvMFGdiscount.Rows(i).Cells(1).Value.ToString
                RDis = dgvMFGdiscount.Rows(i).Cells(2).Value.ToString
                If Len(TDis) = 0 And Len(RDis) = 0 Then
                    CType(dgvMFGdiscount.Rows(i).DataBoundItem, DataRowView).Delete()
                End If
            Next
            dgvMFGdiscount.Refresh()

            ' Saving replaces everything. All of this customer's manufacturer rows are deleted
            ' before the grid contents are inserted again, so rows removed from the grid disappear
            ' from the table.
            oSQL.Run.NonQuery("delete from mfg_discount where customerid=" _
                              & _myCustomerid.ToString, eConnString.BussinessOrData, -100)

            If dgvMFGdiscount.RowCount > 0 Then

                For idx As Integer = 0 To dgvMFGdiscount.RowCount - 1
                    ' A blank side is sent as 0. For example, Trade "5" with Return blank goes
                    ' through the second branch as (5, 0). A row where both are blank was already
                    ' removed above, so every remaining row matches one branch.
                    If Len(dgvMFGdiscount(1, idx).Value.ToString) > 0 And Len(dgvMFGdiscount(2, idx).Value.ToString) > 0 Then
                        InsertDetails(_myCustomerid, CInt(dgvMFGdiscount(3, idx).Value), CDec(dgvMFGdiscount(1, idx).Value), CDec(dgvMFGdiscount(2, idx).Value))
                    ElseIf Len(dgvMFGdiscount(1, idx).Value.ToString) > 0 And Len(dgvMFGdiscount(2, idx).Value.ToString) = 0 Then
                        InsertDetails(_myCustomerid, CInt(dgvMFGdiscount(3, idx).Value), CDec(dgvMFGdiscount(1, idx).Value), 0)
                    ElseIf Len(dgvMFGdiscount(1, idx).Value.ToString) = 0 And Len(dgvMFGdiscount(2, idx).Value.ToString) > 0 Then
                        InsertDetails(_myCustomerid, CInt(dgvMFGdiscount(3, idx).Value), 0, CDec(dgvMFGdiscount(2, idx).Value))
                    End If
                Next
            End If
            ' These updates have no customer filter, so they normalise the sign of every row in
            ' mfg_discount. Rows that already have the target sign are left unchanged. When
            ' BusinessType is not 8, a stored 5 becomes -5 and is shown again as 5. When it is 8,
            ' stored values are made positive and are shown negated.
            If Not oOPTION1.BusinessType = 8 Then
                oSQL.Run.NonQuery("update mfg_discount set TradeDiscPercent=(-1)*TradeDiscPercent where TradeDiscPercent>0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update mfg_discount set ReturnDiscPercent=(-1)*ReturnDiscPercent where ReturnDiscPercent>0", eConnString.BussinessOrData, -100)
            Else
                oSQL.Run.NonQuery("update mfg_discount set TradeDiscPercent=(-1)*TradeDiscPercent where TradeDiscPercent<0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update mfg_discount set ReturnDiscPercent=(-1)*ReturnDiscPercent where ReturnDiscPercent<0", eConnString.BussinessOrData, -100)
            End If
            dgvMFGdiscount.DataSource() =
                oSQL.openQuery("SELECT nm,(-1)*TradeDiscPercent,(-1)*ReturnDiscPercent,mfgID from dbo.mfg_discount INNER JOIN ListMaster ON mfg_discount.mfgID = ListMaster.hID WHERE customerid=" _
                 & Me._myCustomerid.ToString & " ORDER BY nm", eConnString.BussinessOrData, -100)
            ' After a save the grid is disabled, so no further edits can be made to the reloaded
            ' rows from this handler.
            dgvMFGdiscount.Enabled = False

            ' The customer-wide discount is also replaced: it is deleted, then reinserted only
            ' when at least one of the two boxes is nonzero. This guarantees that
            ' InsertTradeDiscount never sees both values at zero.
            oSQL.Run.NonQuery("delete from trade_discount where customerid=" _
                              & _myCustomerid.ToString, eConnString.BussinessOrData, -100)
            If Me.txtTradeDiscount.Value <> 0 Or Me.txtReturnDisc.Value <> 0 Then
                InsertTradeDiscount()
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Inserts one manufacturer row through usp_InsertMFG_discount. Exceptions are caught and shown
    ''' here, so one failing row does not stop the save loop from trying the remaining rows.
    ''' </summary>
    Private Sub InsertDetails(customerid As Integer, mfgID As Integer, TradeDiscPercent As Decimal, ReturnDiscPercent As Decimal)
        Try


            ' Parameters are added in a fixed order, because the result check below reads them
            ' back by position, indexes 0 and 2.
            Dim Paramertic = oSQL.Paramertic.MkParam3Collection()
            Dim parm_customerid = oSQL.Paramertic.MkParam("@customerid", System.Data.SqlDbType.Char, customerid)
            Dim parm_mfgID = oSQL.Paramertic.MkParam("@mfgID", System.Data.SqlDbType.Char, mfgID)
            Dim parm_TradeDiscPercent = oSQL.Paramertic.MkParam("@TradeDiscPercent", System.Data.SqlDbType.Decimal, TradeDiscPercent)
            Dim parm_ReturnDiscPercent = oSQL.Paramertic.MkParam("@ReturnDiscPercent", System.Data.SqlDbType.Decimal, ReturnDiscPercent)

            Paramertic.Add(parm_customerid)
            Paramertic.Add(parm_mfgID)
            Paramertic.Add(parm_TradeDiscPercent)
            Paramertic.Add(parm_ReturnDiscPercent)
            oSQL.Paramertic.RunStored("usp_InsertMFG_discount", eConnString.BussinessOrData, Paramertic)

            ' After the stored procedure runs, the value of the first parameter is compared with
            ' SqlBoolean.False. When they are equal, the value of the third parameter is shown as
            ' a message; otherwise nothing is reported.
            Dim outResult = Paramertic(0).SqlValue
            If outResult = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(Paramertic(2).Value.ToString)
            Else
                'it ends here when no error
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a plain insert for trade_discount with only the nonzero percentages. A zero box
    ''' leaves its column out, so that column stays NULL. This is why Load filters with IS NOT NULL.
    ''' </summary>
    Private Sub InsertTradeDiscount()
        Dim tblStr As String = "trade_discount"
        Dim ColStr As String = ""
        Dim ValStr As String = ""
        ' The branches cover both-nonzero, return-only and trade-only. The caller skips the call
        ' when both are zero, so ColStr and ValStr are always filled.
        If Me.txtTradeDiscount.Value <> 0 And Me.txtReturnDisc.Value <> 0 Then
            ColStr = "customerid,TradeDiscPercent,ReturnDiscPercent"
            ' InvariantCulture keeps the decimal point as ".". Without it, a comma-decimal locale
            ' would turn 2.5 into "2,5", which would split into an extra value in the
            ' comma-separated list.
            ValStr = _myCustomerid.ToString + "," + Me.txtTradeDiscount.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + "," + Me.txtReturnDisc.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ElseIf Me.txtTradeDiscount.Value = 0 And Me.txtReturnDisc.Value <> 0 Then
            ColStr = "customerid,ReturnDiscPercent"
            ValStr = _myCustomerid.ToString + "," + Me.txtReturnDisc.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ElseIf Me.txtTradeDiscount.Value <> 0 And Me.txtReturnDisc.Value = 0 Then
            ColStr = "customerid,TradeDiscPercent"
            ValStr = _myCustomerid.ToString + "," + Me.txtTradeDiscount.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        Try
            Try
                ' Errors from this insert are shown as two message boxes, with the message and the
                ' stack trace, and are not passed to the caller's error handler.
                oSQL.Run.InsertCommand(tblStr, ColStr, ValStr, eConnString.BussinessOrData)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " + ControlChars.CrLf + ex.StackTrace)
            End Try
        Finally
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes all of this customer's manufacturer discounts. Because the reload uses an inner
    ''' join, the grid is then empty until the create button repopulates it.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        oSQL.Run.NonQuery("delete from mfg_discount where customerid = " _
                          & _myCustomerid.ToString, eConnString.BussinessOrData, -100)
        dgvMFGdiscount.DataSource() =
                oSQL.openQuery("SELECT nm,(-1)*TradeDiscPercent,(-1)*ReturnDiscPercent,mfgid from dbo.mfg_discount INNER JOIN ListMaster ON mfg_discount.mfgID = ListMaster.hID WHERE customerid = " _
                 & Me._myCustomerid.ToString & " ORDER BY nm", eConnString.BussinessOrData, -100)

        With dgvMFGdiscount.ColDisplay
            .CaptionList = "MFG, Trade, Return,mfgid"
            .WidthList = "260,70,70,0"
        End With
        dgvMFGdiscount.Font = New Font(dgvMFGdiscount.Font.FontFamily, 12)
        dgvMFGdiscount.ColHeades.HeadersHeight = 30
        dgvMFGdiscount.Columns(0).ReadOnly = True

        dgvMFGdiscount.Columns(1).DefaultCellStyle.Format = "n1"
        dgvMFGdiscount.Columns(2).DefaultCellStyle.Format = "n1"
    End Sub

    ''' <summary>
    ''' Does the same for item discounts: the customer's rows are deleted and the grid is reloaded,
    ''' so it ends up empty.
    ''' </summary>
    Private Sub btnDeleteItemDisc_Click(sender As Object, e As EventArgs) Handles btnDeleteItemDisc.Click

        oSQL.Run.NonQuery("delete from item_discount where customerid = " _
                          & _myCustomerid.ToString, eConnString.BussinessOrData, -100)
        dgvItemDiscount.DataSource() =
                oSQL.openQuery("SELECT nm,(-1)*TradeDiscPercent,(-1)*IDiscPercent,(-1)*ReturnTradeDiscPercent,(-1)*ReturnIDiscPercent,items.hID from item_discount INNER JOIN items ON item_discount.itemID = items.hID WHERE customerid = " _
                 & Me._myCustomerid.ToString & " ORDER BY nm", eConnString.BussinessOrData, -100)
        With dgvItemDiscount.ColDisplay
            .CaptionList = "Item, TDis,IDis,Ret TDis, Ret IDis,hID"
            .WidthList = "200,60,60,100,100,0"
        End With
        dgvItemDiscount.Font = New Font(dgvItemDiscount.Font.FontFamily, 12)
        dgvItemDiscount.ColHeades.HeadersHeight = 30
        dgvItemDiscount.Columns(0).ReadOnly = True
        dgvItemDiscount.Columns(1).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(2).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(3).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(4).DefaultCellStyle.Format = "n1"
    End Sub

    Private Sub btnCreateItemDisc_Click(sender As Object, e As EventArgs) Handles btnCreateItemDisc.Click

        Dim sqlStr As String = ""
        ' Lists every item with this customer's saved values, if any. Items with no discount row
        ' come back as NULL and show blank. Unless a value is typed in, they are dropped by the
        ' empty-row pass on save.
        sqlStr = "select dbo.items.nm, a.TradeDiscPercent*(-1),a.IDiscPercent*(-1), a.ReturnTradeDiscPercent*(-1),a.ReturnIDiscPercent*(-1),items.hID FROM dbo.items LEFT OUTER JOIN " _
                & "(SELECT itemID, TradeDiscPercent,IDiscPercent, ReturnTradeDiscPercent,ReturnIDiscPercent FROM dbo.item_discount WHERE customerid = " _
                & Me._myCustomerid.ToString & ") AS a ON dbo.items.hID = a.itemID ORDER BY dbo.items.nm"

        dgvItemDiscount.DataSource() = oSQL.openQuery(sqlStr, eConnString.BussinessOrData, -100)
        With dgvItemDiscount.ColDisplay
            .CaptionList = "Item, TDis,IDis,Ret TDis, Ret IDis,hID"
            .WidthList = "200,60,60,100,100,0"
        End With


        dgvItemDiscount.Font = New Font(dgvItemDiscount.Font.FontFamily, 12)
        dgvItemDiscount.ColHeades.HeadersHeight = 30
        dgvItemDiscount.Columns(0).ReadOnly = True

        dgvItemDiscount.Columns(1).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(2).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(3).DefaultCellStyle.Format = "n1"
        dgvItemDiscount.Columns(4).DefaultCellStyle.Format = "n1"
    End Sub

    Private Sub btnSaveItemDisc_Click(sender As Object, e As EventArgs) Handles btnSaveItemDisc.Click
        Try
            Dim TradeDiscPercent As Decimal = 0
            Dim TDis As String = ""
            Dim RDis As String = ""
            Dim IDis As String = ""
            Dim i As Integer
            Dim RtIDis As String = ""
            'remove the empty entry in dgvItemDiscount
            dgvItemDiscount.CurrentCell = Nothing
            ' The loop runs backwards so that deletions do not shift rows not yet checked. A row
            ' is removed only when all four percentage cells, at indexes 1 to 4, are blank. A row
            ' with any single value is kept.
            For i = dgvItemDiscount.Rows.Count - 1 To 0 Step -1
                TDis = dgvItemDiscount.Rows(i).Cells(1).Value.ToString
                RDis = dgvItemDiscount.Rows(i).Cells(2).Value.ToString
                IDis = dgvItemDiscount.Rows(i).Cells(3).Value.ToString
                RtIDis = dgvItemDiscount.Rows(i).Cells(4).Value.ToString
                If Len(TDis) = 0 And Len(RDis) = 0 And Len(IDis) = 0 And Len(RtIDis) = 0 Then
                    CType(dgvItemDiscount.Rows(i).DataBoundItem, DataRowView).Delete()
                End If
            Next
            dgvItemDiscount.Refresh()

            ' As with manufacturers, saving deletes every item row for this customer and reinserts
            ' the rows left in the grid.
            oSQL.Run.NonQuery("delete from item_discount where customerid = " _
                              & _myCustomerid.ToString, eConnString.BussinessOrData, -100)

            If dgvItemDiscount.RowCount > 0 Then
                Dim tDisc As Decimal
                Dim iDisc As Decimal
                Dim rtDisc As Decimal
                Dim riDisc As Decimal
                ' Each percentage is converted on its own, and a blank cell becomes 0. For
                ' example, cells "3", blank, blank, "1" are sent as (3, 0, 0, 1), with the item
                ' key taken from column 5.
                For idx As Integer = 0 To dgvItemDiscount.RowCount - 1
                    If Len(dgvItemDiscount(1, idx).Value.ToString) > 0 Then
                        tDisc = CDec(dgvItemDiscount(1, idx).Value)
                    Else
                        tDisc = 0
                    End If
                    If Len(dgvItemDiscount(2, idx).Value.ToString) > 0 Then
                        iDisc = CDec(dgvItemDiscount(2, idx).Value)
                    Else
                        iDisc = 0
                    End If
                    If Len(dgvItemDiscount(3, idx).Value.ToString) > 0 Then
                        rtDisc = CDec(dgvItemDiscount(3, idx).Value)
                    Else
                        rtDisc = 0
                    End If
                    If Len(dgvItemDiscount(4, idx).Value.ToString) > 0 Then
                        riDisc = CDec(dgvItemDiscount(4, idx).Value)
                    Else
                        riDisc = 0
                    End If
                    InsertItemDiscountDetails(_myCustomerid, CInt(dgvItemDiscount(5, idx).Value), tDisc, iDisc, rtDisc, riDisc)
                Next
            End If

            ' These are table-wide sign updates, the same as for mfg_discount, applied to all four
            ' percentage columns. They run after the inserts, so the values just saved are
            ' normalised as well.
            If Not oOPTION1.BusinessType = 8 Then
                oSQL.Run.NonQuery("update item_discount set TradeDiscPercent=(-1)*TradeDiscPercent where TradeDiscPercent>0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update item_discount set IDiscPercent=(-1)*IDiscPercent where IDiscPercent>0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update item_discount set ReturnTradeDiscPercent=(-1)*ReturnTradeDiscPercent where ReturnTradeDiscPercent>0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update item_discount set ReturnIDiscPercent=(-1)*ReturnIDiscPercent where ReturnIDiscPercent>0", eConnString.BussinessOrData, -100)
            Else
                oSQL.Run.NonQuery("update item_discount set TradeDiscPercent=(-1)*TradeDiscPercent where TradeDiscPercent<0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update item_discount set IDiscPercent=(-1)*IDiscPercent where IDiscPercent<0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update item_discount set ReturnTradeDiscPercent=(-1)*ReturnTradeDiscPercent where ReturnTradeDiscPercent<0", eConnString.BussinessOrData, -100)
                oSQL.Run.NonQuery("update item_discount set ReturnIDiscPercent=(-1)*ReturnIDiscPercent where ReturnIDiscPercent<0", eConnString.BussinessOrData, -100)
            End If

            ' The reload uses the inner-join query, so only items that were actually saved remain
            ' visible.
            dgvItemDiscount.DataSource() =
                oSQL.openQuery("SELECT nm,(-1)*TradeDiscPercent,(-1)*IDiscPercent,(-1)*ReturnTradeDiscPercent,(-1)*ReturnIDiscPercent,items.hID from item_discount INNER JOIN items ON item_discount.itemID = items.hID WHERE customerid=" _
                 & Me._myCustomerid.ToString & " ORDER BY nm", eConnString.BussinessOrData, -100)
            With dgvItemDiscount.ColDisplay
                .CaptionList = "Item, TDis,IDis,Ret TDis, Ret IDis,hID"
                .WidthList = "200,60,60,100,100,0"
            End With
            dgvItemDiscount.Font = New Font(dgvItemDiscount.Font.FontFamily, 12)
            dgvItemDiscount.ColHeades.HeadersHeight = 30
            dgvItemDiscount.Columns(0).ReadOnly = True
            dgvItemDiscount.Columns(1).DefaultCellStyle.Format = "n1"
            dgvItemDiscount.Columns(2).DefaultCellStyle.Format = "n1"
            dgvItemDiscount.Columns(3).DefaultCellStyle.Format = "n1"
            dgvItemDiscount.Columns(4).DefaultCellStyle.Format = "n1"
            ' The item grid is disabled after saving, in the same way as the manufacturer grid.
            dgvItemDiscount.Enabled = False
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one item row through usp_InsertItem_discount. It catches and shows its own errors,
    ''' so the save loop continues with the next item.
    ''' </summary>
    Private Sub InsertItemDiscountDetails(customerid As Integer, itemid As Integer, TradeDiscPercent As Decimal, IDiscPercent As Decimal, ReturnTradeDiscPercent As Decimal, ReturnIDiscPercent As Decimal)
        Try


            ' The parameter order must be kept, because the result check reads positions 0 and 2
            ' after the call.
            Dim Paramertic = oSQL.Paramertic.MkParam3Collection()
            Dim parm_customerid = oSQL.Paramertic.MkParam("@customerid", System.Data.SqlDbType.Char, customerid)
            Dim parm_itemid = oSQL.Paramertic.MkParam("@itemid", System.Data.SqlDbType.Char, itemid)
            Dim parm_TradeDiscPercent = oSQL.Paramertic.MkParam("@TradeDiscPercent", System.Data.SqlDbType.Decimal, TradeDiscPercent)
            Dim parm_IDiscPercent = oSQL.Paramertic.MkParam("@IDiscPercent", System.Data.SqlDbType.Decimal, IDiscPercent)
            Dim parm_ReturnTradeDiscPercent = oSQL.Paramertic.MkParam("@ReturnTradeDiscPercent", System.Data.SqlDbType.Decimal, ReturnTradeDiscPercent)
            Dim parm_ReturnIDiscPercent = oSQL.Paramertic.MkParam("@ReturnIDiscPercent", System.Data.SqlDbType.Decimal, ReturnIDiscPercent)

            Paramertic.Add(parm_customerid)
            Paramertic.Add(parm_itemid)
            Paramertic.Add(parm_TradeDiscPercent)
            Paramertic.Add(parm_IDiscPercent)
            Paramertic.Add(parm_ReturnTradeDiscPercent)
            Paramertic.Add(parm_ReturnIDiscPercent)
            oSQL.Paramertic.RunStored("usp_InsertItem_discount", eConnString.BussinessOrData, Paramertic)

            ' The value of the first parameter is compared with SqlBoolean.False; on a match, the
            ' value of the third parameter is shown.
            Dim outResult = Paramertic(0).SqlValue
            If outResult = SqlTypes.SqlBoolean.False Then
                MessageBox.Show(Paramertic(2).Value.ToString)
            Else
                'it ends here when no error
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
