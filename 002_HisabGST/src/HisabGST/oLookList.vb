' Opens pick-list dialogs over items, batch stock, sales and purchase history, routes and pending
' sales-return entries, and hands the chosen value back to the caller. Each method writes the
' settings of HisabSys.ZENVAREX.Dialogs.LookList: title, captions, column widths, window size,
' highlight colour and font size. Where it opens the list, it then calls Show with SQL text built
' from its arguments. These settings are reached through the type name, not an instance, so every
' method sets all of them before Show instead of relying on an earlier lookup. In every Show call
' the integer second argument falls inside the select list; read as a zero-based index, it names a
' column such as itemGUID (1 in lookList_AllItem) or referance (11 in lookList_BatchStockDetails).
' On any exception the error is shown through HisabError.clsCommon.ShowError and Nothing is
' returned, which arrives as Nothing from String methods and as 0 from Integer ones.
Namespace HisabGST
Public Class oLookList
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Lists every row of items by name, and returns the Show result unchanged when it has text. A
    ''' Nothing result gives an empty string, but an exception gives Nothing, so callers have to
    ''' test for both outcomes.
    ''' </summary>
    Public Function lookList_AllItem() As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Item List"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Name,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "500"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(500, 600)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' 1 is the zero-based position of itemGUID in the two selected columns nm and
            ' itemGUID.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT nm,itemGUID FROM items ORDER BY nm", 1, "ITEMSLIST", Nothing, 3)
            ' Nothing is tested before Length because Length on Nothing would throw. The net
            ' effect of the pair is only that a Nothing result comes back as the initial empty
            ' string.
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            ' The Return Nothing that follows signals failure to the caller, which is distinct
            ' from the empty string of a list that produced nothing.
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Follows the same flow as lookList_AllItem, but reads from ItemStock. SignedSaleQty goes
    ''' through SQL FORMAT with 'N1', so the stock column arrives as text with one decimal and group
    ''' separators; under an en-US style culture, 1234.56 shows as 1,234.6.
    ''' </summary>
    Public Function lookList_ItemStock() As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Item List"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Name,Stock,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "600"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(600, 600)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' 2 lines up with itemGUID, the third selected column.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT nm,format(SignedSaleQty,'N1'),itemGUID FROM ItemStock ORDER BY nm", 2, "ITEM STOCK LIST", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists the batches of one item that still have SaleQty above zero, soonest expiry first. MRP
    ''' and trade rate are formatted to two decimals and stock to one.
    ''' </summary>
    Public Function lookList_BatchStockRetail(ByVal ItemGUID As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,ExpDt,MRP,Trade,Stock,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "180,80,100,90,80,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(550, 200)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' Replace doubles every single quote, so the GUID stays one SQL string literal: a'b is
            ' sent as 'a''b'. The formatted expiry is aliased ExpDt1 so that ORDER BY ExpDt still
            ' sorts on the real date. Sorting on the 'MM/yy' text would order by month before
            ' year.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,FORMAT(ExpDt,'MM/yy') AS ExpDt1,format(mrpall,'N2'),format(TradeRate,'N2'),format(SaleQty,'N1'),itemGUID FROM BatchStock WHERE SaleQty>0 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY ExpDt", 0, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gives a per-entry view of the same positive-stock batches, read from BatchStockDetails. It
    ''' adds the voucher date, bill number, party and reference, with the earliest entry first.
    ''' </summary>
    Public Function lookList_BatchStockRetailDetails(ByVal ItemGUID As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,Stock,MRP,Trade,Date,Bill,Party,referance,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,60,90,90,80,100,150,0,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(800, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' 7 lines up with referance: batch is 0, party is 6, referance is 7. Stock uses 'N0',
            ' which rounds to whole numbers, so 12.6 shows as 13.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,format(SaleQty,'N0'),format(mrpall,'N2'),format(TradeRate,'N2'),FORMAT(journal_dt,'dd/MM/yy') AS journal_dt, voucher_id, crParty,referance,itemGUID FROM BatchStockDetails WHERE SaleQty>0 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY CONVERT(DATE, journal_dt)", 7, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Works like lookList_BatchStockRetailDetails but reads from BatchStockBinDetails and adds a
    ''' bin column after the party. That shifts referance and itemGUID one place to the right.
    ''' </summary>
    Public Function lookList_BatchStockByGodown(ByVal ItemGUID As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,Stock,MRP,Trade,Date,Bill,Party,Bin,referance,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,60,90,90,80,100,150,125,0,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(900, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' Here 9 lines up with itemGUID, the last column, not with referance at 8. When the
            ' select list changes, the index passed to Show has to be changed together with it.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,format(SaleQty,'N0'),format(mrpall,'N2'),format(TradeRate,'N2'),FORMAT(journal_dt,'dd/MM/yy') AS journal_dt, voucher_id, crParty,bin,referance,itemGUID FROM BatchStockBinDetails WHERE SaleQty>0 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY CONVERT(DATE, journal_dt)", 9, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists the batches of one item with expiry, MRP, trade rate, free quantity and whole-number
    ''' stock, read from BatchStock. Rows are ordered on the real ExpDt column, as in
    ''' lookList_BatchStockRetail.
    ''' </summary>
    Public Function lookList_BatchStock(ByVal ItemGUID As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,ExpDt,MRP,Trade,Free,Stock,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,70,90,90,50,80,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(550, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' 0 lines up with batch, the first selected column.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,FORMAT(ExpDt,'MM/yy') AS ExpDt1,format(mrpall,'N2'),format(TradeRate,'N2'),format(Free,'N2'),format(SaleQty,'N0'),itemGUID FROM BatchStock WHERE SaleQty>0 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY ExpDt", 0, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This is the widest single-item batch view: stock, expiry, rates, the three percentage
    ''' columns, and the voucher date, bill and party. The caption list, the 13 widths and the 13
    ''' selected columns match one to one. Adding a column means editing all three lists and
    ''' checking the index passed to Show.
    ''' </summary>
    Public Function lookList_BatchStockDetails(ByVal ItemGUID As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,Stock,ExpDt,MRP,Trade,idis%,Tdis%,Lot,Date,Bill,Party,referance,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,60,90,90,90,80,80,80,80,100,150,0,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1100, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' 11 lines up with referance; itemGUID follows at position 12.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,format(SaleQty,'N0'),FORMAT(ExpDt,'MM/yy') AS ExpDt1,format(mrpall,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(LotPercent,'N2'),FORMAT(journal_dt,'dd/MM/yy') AS journal_dt, voucher_id, crParty,referance,itemGUID FROM BatchStockDetails WHERE SaleQty>0 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY ExpDt", 11, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Uses the same columns, filter and expiry ordering as lookList_BatchStockRetail, but reads
    ''' from BatchStockAll.
    ''' </summary>
    Public Function lookList_BatchStockAll(ByVal ItemGUID As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,ExpDt,MRP,Trade,Stock,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,150,100,100,100,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(620, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,FORMAT(ExpDt,'MM/yy') AS ExpDt1,format(mrpall,'N2'),format(TradeRate,'N2'),format(SaleQty,'N1'),itemGUID FROM BatchStockAll WHERE SaleQty>0 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY ExpDt", 0, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Keyed by the integer ItemID rather than a GUID, so the value is spliced in through ToString
    ''' without quotes. A remarks column sits after the expiry, and the last selected column is
    ''' itemID.
    ''' </summary>
    Public Function lookList_BatchStockAllDetails(ByVal ItemID As Integer) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,Stock,ExpDt,remarks,MRP,Trade,idis%,Tdis%,Lot,Date,Bill,Party,referance,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,60,90,90,90,90,80,80,80,80,100,150,0,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1200, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' 12 lines up with referance. The 14 captions, 14 widths and 14 selected columns stay
            ' aligned.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,format(SaleQty,'N0'),FORMAT(ExpDt,'MM/yy') AS ExpDt1,remarks,format(mrpall,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(LotPercent,'N2'),FORMAT(journal_dt,'dd/MM/yy') AS journal_dt, voucher_id, crParty,referance,itemID FROM BatchStockAllDetails WHERE SaleQty>0 AND ItemID = " & ItemID.ToString & " ORDER BY ExpDt", 12, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists the positive-stock batches of an item for a sale dated JournalDt, with a computed
    ''' Remarks column. Remarks is 'valid' only when ExpDt is strictly later than JournalDt, so a
    ''' batch expiring on the journal date itself shows 'invalid'. Rows are labelled by this test,
    ''' not filtered out.
    ''' </summary>
    Public Function lookList_SalableBatchStockDetails(ByVal ItemID As Integer, ByVal JournalDt As Date) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,Stock,ExpDt,MRP,Trade,Idis%,Tdis%,Lot,Date,Bill,Party,Remarks,Bin,referance"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "130,65,70,70,90,60,60,50,80,110,170,80,80,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 360)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' JournalDt passes through ToLongDateString and then HisabSys.oLIB.Dates.ToSaveSql,
            ' and that output is spliced in as the right side of the ExpDt comparison. 13 lines up
            ' with referance, which follows Remarks at 11 and BinName at 12.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,format(SaleQty,'N0'),FORMAT(ExpDt,'MM/yy') AS ExpDt1,format(mrpall,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(LotPercent,'N2'),FORMAT(journal_dt,'dd/MM/yy') AS journal_dt, voucher_id, crParty,CASE WHEN ExpDt > " & HisabSys.oLIB.Dates.ToSaveSql(JournalDt.ToLongDateString) & " THEN 'valid' ELSE 'invalid' END AS Remarks,BinName,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & ItemID.ToString & " ORDER BY ExpDt", 13, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as lookList_SalableBatchStockDetails without the bin column. The dialog
    ''' title is the item name passed in rather than fixed text.
    ''' </summary>
    Public Function lookList_SalableBatchStockDetailsforSalesOrder(ByVal ItemID As Integer, ByVal JournalDt As Date, ByVal myItemName As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = myItemName
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,Stock,ExpDt,MRP,Trade,idis%,Tdis%,Lot,Date,Bill,Party,Remarks,referance"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,80,70,90,90,70,70,80,80,110,170,80,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 360)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' Dropping BinName moves referance from 13 to 12, which is the index passed here.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT batch,format(SaleQty,'N0'),FORMAT(ExpDt,'MM/yy') AS ExpDt1,format(mrpall,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(LotPercent,'N2'),FORMAT(journal_dt,'dd/MM/yy') AS journal_dt, voucher_id, crParty,CASE WHEN ExpDt > " & HisabSys.oLIB.Dates.ToSaveSql(JournalDt.ToLongDateString) & " THEN 'valid' ELSE 'invalid' END AS Remarks,referance FROM BatchStockDetails WHERE SaleQty>0 AND ItemID = " & ItemID.ToString & " ORDER BY ExpDt", 12, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists stock whose ExpDt is strictly earlier than JournalDt, grouped by item, reference and
    ''' MRP. Within a group the quantities are summed, and the batch and expiry shown are the
    ''' largest values. For example, two rows with one reference and one MRP and SaleQty 3 and 4
    ''' show as one row with stock 7.
    ''' </summary>
    Public Function lookList_ExpiryBatchStockDetails(ByVal ItemGUID As String, ByVal JournalDt As Date) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch wise expiry stock"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Batch,Stock,ExpDt,MRP,referance,itemGUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,80,90,90,0,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(430, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' Because of the GROUP BY, every column that is not grouped is wrapped in MAX or SUM.
            ' The SaleQty>0 test is applied to each row before summing. 4 lines up with referance.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT MAX(batch),format(SUM(SaleQty),'N0'),FORMAT(MAX(ExpDt),'MM/yy') AS ExpDt1,format(mrpall,'N2'),referance,itemGUID FROM BatchStockAllDetails WHERE ExpDt< " & HisabSys.oLIB.Dates.ToSaveSql(JournalDt.ToLongDateString) & " AND SaleQty>0 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "' GROUP BY itemGUID,referance,mrpall", 4, "BATCH WISE STOCK", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' With choice "all", at most five batches of the item are listed, whatever their quantity.
    ''' With "stock", every batch with Qty above zero is listed. Any other value never calls Show,
    ''' leaves myReturn empty, and returns an empty string.
    ''' </summary>
    Public Function lookList_Batch(ByVal ItemGUID As String, ByVal choice As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Batch List"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hid,Batch,Sale Qty,Expiry,MRP,Trade"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,150,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(610, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            If choice = "all" Then
                ' Both branches alias the formatted expiry as ExpDt. Text in yyyy-MM-dd form sorts
                ' in the same order as the date, so ORDER BY ExpDt gives the earliest expiry first
                ' whichever of the two it resolves to. 0 lines up with hid.
                myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(5) hid,batch,saleqty,FORMAT(ExpDt,'yyyy-MM-dd') AS ExpDt,mrpall,TradeRate FROM BatchDetails WHERE ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY ExpDt ", 0, "BATCH DETAILS", Nothing, 3)
            ElseIf choice = "stock" Then
                myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT hid,batch,saleqty,FORMAT(ExpDt,'yyyy-MM-dd') AS ExpDt,mrpall,TradeRate FROM BatchDetails WHERE ItemGUID = '" & Replace(ItemGUID, "'", "''") & "' AND Qty>0 ORDER BY ExpDt ", 0, "BATCH DETAILS", Nothing, 3)
            End If
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Shows the latest sales lines (dr_side 0) of one item to one customer, newest day first. The
    ''' method returns a String, but both locals are Integers. The Show result is converted to a
    ''' number, only a value above zero is kept, and it is returned as text, so a result of 0 or
    ''' Nothing comes back as "0".
    ''' </summary>
    Public Function lookList_CurrentSales(ByVal CustomerID As Integer, ByVal ItemID As Integer, ByVal choice As Integer) As String
        Try
            Dim myReturn As Integer = 0, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Party,Batch,Expiry,MRP,Net Purchase,Trade,idiscPercent,TradeDiscPercent,Qty,LotPercent,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,100,100,100,100,100,100,100,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' TOP(choice) caps the row count: choice 10 shows at most ten lines, and 0 shows none.
            ' CONVERT(DATE, journal_dt) drops any time part, so lines from the same day have no
            ' fixed order among themselves.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,Party,RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,mrpall,prate,TradeRate,idiscPercent,TradeDiscPercent,totSaleQty,LotPercent,LotPercentTxt FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & CustomerID.ToString & " AND ItemID = " & ItemID.ToString & " ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT SALES", Nothing, 3)
            If myReturn > 0 Then
                myResult = myReturn
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists sales of an item to a customer where either the batch or the MRP matches. A row with
    ''' another batch but the same MRP is therefore listed too. The returned hID is kept only when
    ''' its trimmed text is not empty.
    ''' </summary>
    Public Function lookList_CurrentSales_byBatch(ByVal CustomerID As Integer, ByVal ItemID As Integer, ByVal batch As String, ByVal mrp As Decimal, ByVal choice As Integer) As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Date, Bill No,Party,Qty,Batch,Expiry,MRP,P. Net,Trade,ID%,TD%,Lot%,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,90,70,210,100,100,60,70,70,70,70,70,70,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' batch goes through HisabSys.oLIB.Strings.ToSave and mrp through Decimal.ToString
            ' before being spliced in. CustomerID and ItemID are concatenated as plain numbers.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,FORMAT(journal_dt,'dd/MM/yy'), voucher_id,Party,format(totsaleqty,'N2'),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2'),format(prate,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),FORMAT(LotPercent,'N2'),LotPercentTxt FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & CustomerID & " AND ItemID = " & ItemID & " AND (batch =" & HisabSys.oLIB.Strings.ToSave(batch) & " OR mrpall = " & mrp.ToString & ")  ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT SALES", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.ToString.Trim.Length > 0 Then
                    ' myReturn is an Object, so this assignment converts at run time. Text such as
                    ' "57" becomes 57, while text that is not a number throws, and the handler
                    ' then returns 0.
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Uses the same columns as lookList_CurrentSales_byBatch without any batch or MRP filter, so
    ''' every sale of the item to the customer is a candidate.
    ''' </summary>
    Public Function lookList_CurrentSales_NoMRP(ByVal CustomerID As Integer, ByVal ItemID As Integer, ByVal choice As Integer) As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Date, Bill No,Party,Qty,Batch,Expiry,MRP,P. Net,Trade,ID%,TD%,Lot%,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,90,70,210,100,100,60,70,70,70,70,70,70,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' choice 100 means no limit: TOP 100 PERCENT returns every matching row. Any other
            ' value is a row count; 20 shows the twenty newest lines.
            If choice <> 100 Then
                myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,FORMAT(journal_dt,'dd/MM/yy'), voucher_id,Party,format(totsaleqty,'N2'),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2'),format(prate,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),FORMAT(LotPercent,'N2'),LotPercentTxt FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & CustomerID & " AND ItemID = " & ItemID & " ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT SALES", Nothing, 3)
            Else
                myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP 100 PERCENT hID,FORMAT(journal_dt,'dd/MM/yy'), voucher_id,Party,format(totsaleqty,'N2'),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2'),format(prate,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),FORMAT(LotPercent,'N2'),LotPercentTxt FROM CurrentItemTran WHERE dr_side=0 AND CrAccID = " & CustomerID & " AND ItemID = " & ItemID & " ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT SALES", Nothing, 3)
            End If
            If myReturn IsNot Nothing Then
                If myReturn.ToString.Trim.Length > 0 Then
                    ' The conversion from Object to Integer here behaves the same as in
                    ' lookList_CurrentSales_byBatch.
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists sales of the item to any party, since there is no CrAccID filter, where the batch or
    ''' the MRP matches. In this layout Qty moves behind the two discount columns and the bill
    ''' number column is wider.
    ''' </summary>
    Public Function lookList_CurrentSales_anyCustomer(ByVal ItemGUID As String, ByVal batch As String, ByVal mrp As Decimal, ByVal choice As Integer) As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Date, Bill No,Party,Batch,Expiry,MRP,P. Net,Trade,ID%,TD%,Qty,Lot%,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,90,120,210,100,70,70,70,70,70,70,70,70,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1200, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,FORMAT(journal_dt,'dd/MM/yy'), voucher_id,Party,RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2'),format(prate,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(totsaleqty,'N2'),FORMAT(LotPercent,'N2'),LotPercentTxt FROM CurrentItemTran WHERE dr_side=0 AND ItemID = '" & Replace(ItemGUID, "'", "''") & "' AND (batch =" & HisabSys.oLIB.Strings.ToSave(batch) & " OR mrpall = " & mrp.ToString & ") ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT SALES", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.ToString.Trim.Length > 0 Then
                    ' The chosen hID text becomes an Integer through the run-time conversion. If
                    ' the conversion fails, the handler returns 0.
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads CurrentItemTran from another database on the same server, named hisab followed by
    ''' PreviousCompany. For example, PreviousCompany "X" reads hisabX.dbo.CurrentItemTran.
    ''' </summary>
    Public Function lookList_PreviousSales(ByVal CustomerID As Integer, ByVal ItemID As Integer, ByVal PreviousCompany As String, ByVal choice As Integer) As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Party,Batch,Expiry,MRP,Net Purchase,Trade,idiscPercent,TradeDiscPercent,Qnty,LotPercent,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,100,100,100,100,100,100,100,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' The database name is built by plain concatenation, so PreviousCompany has to form an
            ' existing database name. An unknown name makes the query fail, and the handler then
            ' returns 0.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,Party,RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,mrpall,prate,TradeRate,idiscPercent,TradeDiscPercent,format(TotQty,'N1'),LotPercent,LotPercentTxt FROM hisab" & PreviousCompany & ".dbo.CurrentItemTran WHERE dr_side=0 AND CrAccID = " & CustomerID.ToString & " AND ItemID = " & ItemID.ToString & "  ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "PREVIOUS SALES", Nothing, 3)
            If myReturn IsNot Nothing Then
                If Len(myReturn.ToString) > 0 Then
                    myResult = Val(myReturn)
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    Public Function lookList_PreviousSales(ByVal CustomerID As Integer, ByVal ItemID As Integer, ByVal choice As Integer) As Integer
        Try
            Dim myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Party,Batch,Expiry,MRP,Net Purchase,Trade,idiscPercent,TradeDiscPercent,Qty,LotPercent,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,100,100,100,100,100,100,100,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This is the previous-company counterpart of lookList_CurrentSales_byBatch, using the same
    ''' hisab-plus-PreviousCompany database name. The selected text is turned into a number by CInt
    ''' at the return, so "57" becomes 57.
    ''' </summary>
    Public Function lookList_PreviousSales_byBatch(ByVal CustomerID As Integer, ByVal ItemID As Integer, ByVal batch As String, ByVal mrp As Decimal, ByVal PreviousCompany As String, ByVal choice As Integer) As Integer
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Date, Bill No,Party,Batch,Expiry,MRP,P. Net,Trade,ID%,TD%,Qty,Lot%,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,90,120,210,100,70,70,70,70,70,70,70,70,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1200, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' Matches on batch or MRP, as in the current-year version. 0 lines up with hID.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,FORMAT(journal_dt,'dd/MM/yy'), voucher_id,Party,RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2'),format(prate,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(totsaleqty,'N2'),FORMAT(LotPercent,'N2'),LotPercentTxt FROM hisab" & PreviousCompany & ".dbo.CurrentItemTran WHERE dr_side=0 AND CrAccID = " & CustomerID.ToString & " AND ItemID = " & ItemID & " AND (batch =" & HisabSys.oLIB.Strings.ToSave(batch) & " OR mrpall = " & mrp.ToString & ") ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "PREVIOUS SALES", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return CInt(myResult)
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists previous-company sales of the item to any party where the batch or the MRP matches,
    ''' newest day first. The chosen value goes through the same run-time conversion to Integer as
    ''' the current-year lists.
    ''' </summary>
    Public Function lookList_PreviousSales_anyCustomer(ByVal ItemID As Integer, ByVal batch As String, ByVal mrp As Decimal, ByVal PreviousCompany As String, ByVal choice As Integer) As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Sales History"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hGUID,Party,Batch,Expiry,MRP,Net Purchase,Trade,idiscPercent,TradeDiscPercent,Qty,LotPercent,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,100,100,100,100,100,100,100,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,Party,RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,mrpall,prate,TradeRate,idiscPercent,TradeDiscPercent,format(totsaleqty,'N2'),LotPercent,LotPercentTxt FROM hisab" & PreviousCompany & ".dbo.CurrentItemTran WHERE dr_side=0 AND ItemID = " & ItemID & " AND (batch =" & HisabSys.oLIB.Strings.ToSave(batch) & " OR mrpall = " & mrp.ToString & ") ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "PREVIOUS SALES", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.ToString.Trim.Length > 0 Then
                    ' A result made only of spaces is treated as no selection and leaves myResult
                    ' at 0.
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists the latest purchase lines (dr_side 1) of an item from one vendor. Vendor and item are
    ''' both matched by GUID with single quotes doubled. It returns the chosen hGUID text, or an
    ''' empty string when Show gives Nothing.
    ''' </summary>
    Public Function lookList_CurrentPurchase(ByVal VendorGUID As String, ByVal ItemGUID As String, ByVal choice As Integer) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Current Purchase"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hGUID,Party,Batch,Expiry,MRP,Net Purchase,Trade,idiscPercent,TradeDiscPercent,Qty,LotPercent,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,100,100,100,100,100,100,100,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' Party and batch are right-trimmed. Only the quantity column is formatted; MRP, rates
            ' and percentages come back as stored.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hGUID,RTRIM(Party),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,mrpall,prate,TradeRate,idiscPercent,TradeDiscPercent,format(totsaleqty,'N2'),LotPercent,LotPercentTxt FROM CurrentItemTran WHERE dr_side=1 AND CrAccGUID = '" & Replace(VendorGUID, "'", "''") & "' AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT PURCHASE", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This overload lists purchases of the item from any vendor and returns an Integer. The result
    ''' is held as an Object, so Length and the assignment to myResult are resolved at run time.
    ''' Text that is not a number ends in the handler and gives 0.
    ''' </summary>
    Public Function lookList_CurrentPurchase(ByVal ItemGUID As String, ByVal choice As Integer) As Integer
        Try
            Dim myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Current Purchase"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Party,Batch,Expiry,MRP,Net Purchase,Trade,idiscPercent,TradeDiscPercent,Qty,LotPercent,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,100,100,100,100,100,100,100,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            Dim myReturn As Object = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,RTRIM(Party),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,mrpall,prate,TradeRate,idiscPercent,TradeDiscPercent,format(totsaleqty,'N2'),LotPercent,LotPercentTxt FROM CurrentItemTran WHERE dr_side=1 AND ItemGUID = '" & Replace(ItemGUID, "'", "''") & "'  ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT PURCHASE", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists purchase lines of the item whose EntryType is 'Purchase' or NULL, newest day first and
    ''' then by batch descending. The chosen hID text is read with Val, so "305" gives 305 and text
    ''' with no leading digits gives 0.
    ''' </summary>
    Public Function lookList_CurrentPurchaseItemGUID(ByVal ItemID As Integer, ByVal choice As Integer) As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Current Purchase"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Date,Bill,Party,Batch,Expiry,MRP,P. Net,Trade,I.Disc%,T.Disc%,Qnty,Lot%,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,80,120,180,100,70,70,80,70,70,70,70,70,90"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' TotQty is shown with one decimal and each price and percentage with two. The date
            ' and bill number come before the party in this layout.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,FORMAT(journal_dt,'dd/MM/yy') as journal_dt,voucher_id,RTRIM(Party),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2'),format(prate,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(TotQty,'N1'),format(LotPercent,'N2'),LotPercentTxt FROM CurrentItemTran WHERE (EntryType='Purchase' OR EntryType IS NULL) AND dr_side=1  AND  ItemID = '" & ItemID.ToString & "'  ORDER BY CONVERT(DATE, journal_dt) DESC,BATCH DESC", 0, "CURRENT PURCHASE", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = Val(myReturn)
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists purchase lines of one item for exactly ThisBatch, newest first, with single quotes in
    ''' the batch doubled. The chosen hID is converted to Integer and returned as text, so "57"
    ''' comes back as "57". A failed conversion reaches the handler, which returns Nothing.
    ''' </summary>
    Public Function lookList_CurrentPurchaseBatch(ByVal ItemID As Integer, ByVal ThisBatch As String, ByVal choice As Integer) As String
        Try
            Dim myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Current Purchase"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Party,Batch,Expiry,MRP,Net Purchase,Trade,idiscPercent,TradeDiscPercent,Qty,LotPercent,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,150,100,100,100,100,100,100,100,100,100,100"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            Dim myReturn As Object = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,RTRIM(Party),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,mrpall,prate,TradeRate,idiscPercent,TradeDiscPercent,format(totsaleqty,'N2'),LotPercent,LotPercentTxt FROM CurrentItemTran WHERE dr_side=1 AND ItemID = " & ItemID.ToString & " AND batch = '" & Replace(ThisBatch, "'", "''") & "' ORDER BY CONVERT(DATE, journal_dt) DESC ", 0, "CURRENT PURCHASE", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Previous-year purchases from the database named hisab plus PreviousCompany. Unlike
    ''' lookList_CurrentPurchaseItemGUID there is no EntryType filter, so every dr_side 1 row of the
    ''' item is listed.
    ''' </summary>
    Public Function lookList_PreviousYearPurchase(ByVal ItemID As String, ByVal choice As Integer, ByVal PreviousCompany As String) As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Previous Purchase"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "hID,Date,Bill,Party,Batch,Expiry,MRP,P. Net,Trade,I.Disc%,T.Disc%,Qnty.,Lot%,Lot Ratio"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "0,80,120,180,100,70,70,80,70,70,70,70,70,90"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(1160, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' Rows are ordered newest day first and then by batch descending, as in
            ' lookList_CurrentPurchaseItemGUID.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT TOP(" & choice.ToString & ") hID,FORMAT(journal_dt,'dd/MM/yy') as journal_dt,voucher_id,RTRIM(Party),RTRIM(batch),FORMAT(ExpDt,'MM/yy') AS ExpDt,format(mrpall,'N2'),format(prate,'N2'),format(TradeRate,'N2'),format(idiscPercent,'N2'),format(TradeDiscPercent,'N2'),format(TotQty,'N1'),format(LotPercent,'N2'),LotPercentTxt FROM hisab" & PreviousCompany & ".dbo.CurrentItemTran WHERE dr_side=1 AND ItemID = " & ItemID & "  ORDER BY CONVERT(DATE, journal_dt) DESC,BATCH DESC", 0, "PREVIOUS PURCHASE", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    ' The Object result is converted to Integer at run time. If the conversion
                    ' fails, the handler runs and 0 is returned.
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists ListMaster rows whose underGroupID is 2, with names trimmed on both sides and sorted.
    ''' It returns the hID of the chosen row as an Integer.
    ''' </summary>
    Public Function lookList_Route() As Integer
        Try
            Dim myReturn As Object, myResult As Integer = 0
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Route List"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Route,hID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "250,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(290, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' 1 lines up with hID, the second column.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT LTRIM(RTRIM(nm)) AS nm,hID FROM ListMaster WHERE underGroupID=2 ORDER BY nm", 1, "ROUTE LIST", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    ' Val reads the leading digits of the text, so a chosen "12" gives 12 and
                    ' anything non-numeric gives 0.
                    myResult = Val(myReturn.ToString)
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists one party's journal rows with EntryType 'SalesReturn', dr_side 1, is_memo 1 and a
    ''' non-zero dr_amt, oldest first. It returns the chosen hGUID text.
    ''' </summary>
    Public Function lookList_PendingAdjustment(ByVal myCrAccGUID As String) As String
        Try
            Dim myReturn As String = "", myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Pending Adjustment"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Date,Cr Note,Amount,Remarks,GUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,150,150,200,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(660, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' myCrAccGUID.ToString throws when the argument is Nothing, so the call goes to the
            ' handler and returns Nothing. 4 lines up with hGUID.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT FORMAT(journal_dt,'dd/MM/yy') AS journal_dt,voucher_id,format(dr_amt,'N2'),RTRIM(LTRIM(journal_remarks)) AS Remarks,hGUID FROM journal WHERE EntryType='SalesReturn' AND dr_side=1 AND is_memo=1 AND dr_amt<>0 AND CrAccGUID = '" & Replace(myCrAccGUID.ToString, "'", "''") & "' ORDER BY CONVERT(DATE, journal_dt)", 4, "PENDING ADJUSTMENT", Nothing, 3)
            If myReturn IsNot Nothing Then
                If myReturn.Length > 0 Then
                    myResult = myReturn
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This variant is keyed by the integer account id. It joins journal to journalDetails on
    ''' JournalGUID and shows grossamt instead of dr_amt. A journal with several detail rows
    ''' therefore appears once for each detail row.
    ''' </summary>
    Public Function lookList_PendingAdjustmentWithGST(ByVal myCrAccID As Integer) As String
        Try
            Dim myReturn As Object, myResult As String = ""
            HisabSys.ZENVAREX.Dialogs.LookList.Title2 = "Pending Adjustment"
            HisabSys.ZENVAREX.Dialogs.LookList.CaptionList = "Date,Cr Note,Amount,Remarks,GUID"
            HisabSys.ZENVAREX.Dialogs.LookList.WidthList = "150,150,150,200,0"
            HisabSys.ZENVAREX.Dialogs.LookList.WindowSize = New Size(660, 300)
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterColor = Color.Plum
            HisabSys.ZENVAREX.Dialogs.LookList.FontSize = 12
            HisabSys.ZENVAREX.Dialogs.LookList.HighlighterCustom = False
            ' The comma join with the equality in WHERE works as an inner join, so a journal with
            ' no detail rows is not listed. JournalGUID is qualified with journal because both
            ' tables carry that column. 4 lines up with it.
            myReturn = HisabSys.ZENVAREX.Dialogs.LookList.Show("SELECT FORMAT(journal_dt,'dd/MM/yy') AS journal_dt,voucher_id,format(grossamt,'N2'),RTRIM(LTRIM(journal_remarks)) AS Remarks,journal.JournalGUID FROM journal,journalDetails WHERE journalDetails.JournalGUID=journal.JournalGUID and EntryType='SalesReturn' AND dr_side=1 AND is_memo=1 AND dr_amt<>0 AND CrAccID = " & myCrAccID.ToString & " ORDER BY CONVERT(DATE, journal_dt)", 4, "PENDING ADJUSTMENT", Nothing, 3)
            If myReturn IsNot Nothing Then
                ' The Object result is turned into text before the length test, so any non-empty
                ' value comes back as its string form.
                If myReturn.ToString.Length > 0 Then
                    myResult = myReturn.ToString
                End If
            End If
            Return myResult
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function

End Class
End Namespace
