-- Hisab: the template catalog "hisab" (SQL Server, T-SQL).
-- Each company's database hisabNNN is restored from hisab.bak, which is made from this script.
-- Written from the program's own SQL, bindings and stored-procedure callers.
-- Order: function, tables, views, stored procedures, starting rows.

CREATE FUNCTION [dbo].[gcd](@a int, @b int)
RETURNS int
AS
BEGIN
	DECLARE @t int
	IF @a IS NULL OR @b IS NULL RETURN 1
	IF @a < 0 SET @a = -@a
	IF @b < 0 SET @b = -@b
	WHILE @b <> 0
	BEGIN
		SET @t = @a % @b
		SET @a = @b
		SET @b = @t
	END
	IF @a = 0 SET @a = 1
	RETURN @a
END
GO
-- ---------------------------------------------------------------------------
-- Core tables: accounts, lists, items, units, vouchers (journal), item lines.
-- ---------------------------------------------------------------------------
CREATE TABLE [dbo].[company](
	[co_code] [nchar](3) NOT NULL,
	[co_nm] [nchar](40) NULL,
	[add1] [nchar](40) NULL,
	[add2] [nchar](40) NULL,
	[add3] [nchar](40) NULL,
	[add4] [char](40) NULL,
	[dl_no] [nchar](40) NULL,
	[dl_dt] [smalldatetime] NULL,
	[open_dt] [smalldatetime] NOT NULL,
	[close_dt] [smalldatetime] NOT NULL,
	[reg_no] [nchar](40) NULL,
	[reg_dt] [smalldatetime] NULL,
	[tin] [nchar](15) NULL,
	[tin_dt] [smalldatetime] NULL,
	[pwd] [char](10) NULL
)
GO
CREATE TABLE [dbo].[DataUpdate](
	[UpdatedOn] [datetime] NULL
)
GO
CREATE TABLE [dbo].[acclist](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[accGUID] [char](36) NULL DEFAULT (newid()),
	[nm] [nvarchar](100) NULL,
	[accAlias] [nvarchar](100) NULL,
	[identifier] [nvarchar](100) NULL,
	[underGroupID] [int] NULL,
	[underGroupGUID] [char](36) NULL,
	[PrimaryLavelID] [int] NULL,
	[is_ledger] [int] NULL DEFAULT (1),
	[is_inactive] [bit] NULL DEFAULT (0),
	[isBundle] [bit] NULL DEFAULT (0),
	[isReadonly] [bit] NULL DEFAULT (0),
	[GSTN] [nvarchar](20) NULL,
	[GSTNDT] [date] NULL,
	[StateCode] [int] NULL,
	[CreditLimit] [decimal](18, 2) NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[accdetails](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[accID] [int] NULL,
	[accGUID] [char](36) NULL,
	[T1] [nvarchar](200) NULL,
	[T2] [nvarchar](200) NULL,
	[T3] [nvarchar](200) NULL,
	[T4] [nvarchar](200) NULL,
	[T5] [nvarchar](200) NULL,
	[T6] [nvarchar](200) NULL,
	[T7] [nvarchar](200) NULL,
	[T8] [nvarchar](200) NULL,
	[T9] [nvarchar](200) NULL,
	[T10] [nvarchar](200) NULL,
	[T11] [nvarchar](200) NULL,
	[T12] [nvarchar](200) NULL,
	[T13] [nvarchar](200) NULL,
	[T14] [nvarchar](200) NULL,
	[T15] [nvarchar](200) NULL,
	[id1] [int] NULL,
	[id2] [int] NULL,
	[id3] [int] NULL,
	[ID4] [int] NULL,
	[ID5] [int] NULL,
	[N1] [int] NULL,
	[N2] [int] NULL,
	[N3] [int] NULL,
	[N4] [int] NULL,
	[N5] [int] NULL,
	[D1] [datetime] NULL,
	[D2] [datetime] NULL,
	[D3] [datetime] NULL,
	[D4] [datetime] NULL,
	[D5] [datetime] NULL,
	[YN1] [bit] NULL,
	[YN2] [bit] NULL,
	[YN3] [bit] NULL,
	[YN4] [bit] NULL,
	[YN5] [bit] NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[ListGroup](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[nm] [nvarchar](100) NULL,
	[underGroupID] [int] NULL,
	[PrimaryLavelID] [int] NULL,
	[is_inactive] [bit] NULL DEFAULT (0),
	[isReadonly] [bit] NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[ListMaster](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[nm] [nvarchar](100) NULL,
	[listValue] [decimal](18, 4) NULL DEFAULT (0),
	[underGroupID] [int] NULL,
	[underGroupGUID] [char](36) NULL,
	[ID1] [int] NULL,
	[is_inactive] [bit] NULL DEFAULT (0),
	[isReadonly] [bit] NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[Units](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UnitGUID] [char](36) NULL DEFAULT (newid()),
	[UnitName] [nvarchar](50) NULL,
	[UnitSymbol] [nvarchar](20) NULL,
	[UnitType] [nvarchar](20) NULL,
	[IsCompound] [bit] NULL DEFAULT (0),
	[FirstUnit] [int] NULL,
	[ConversionRatio] [decimal](18, 4) NULL DEFAULT (1),
	[SecondUnit] [int] NULL,
	[is_inactive] [bit] NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[items](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[itemGUID] [char](36) NULL DEFAULT (newid()),
	[nm] [nvarchar](100) NULL,
	[itemAlias] [nvarchar](100) NULL,
	[packing] [nvarchar](50) NULL,
	[hsn] [nvarchar](20) NULL,
	[sapcode] [nvarchar](50) NULL,
	[nccd] [decimal](6, 2) NULL DEFAULT (0),
	[cess] [decimal](6, 2) NULL DEFAULT (0),
	[AddlCess] [decimal](18, 4) NULL DEFAULT (0),
	[AddlCessOn] [nvarchar](20) NULL,
	[unitID] [int] NULL,
	[mfgID] [int] NULL,
	[mfgGUID] [char](36) NULL,
	[taxID] [int] NULL,
	[taxGUID] [char](36) NULL,
	[unitGUID] [char](36) NULL,
	[DrugType] [nvarchar](50) NULL,
	[is_inactive] [bit] NULL DEFAULT (0),
	[itemcode] [nvarchar](50) NULL,
	[BinID] [int] NULL,
	[underGroupID] [int] NULL,
	[PrimaryLavelID] [int] NULL,
	[maintainBatch] [bit] NULL DEFAULT (1),
	[hasComponent] [bit] NULL DEFAULT (0),
	[is_ledger] [tinyint] NULL DEFAULT (1),
	[isReadonly] [bit] NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[itemdetails](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[itemID] [int] NULL,
	[itemGUID] [char](36) NULL,
	[LastReceive] [datetime] NULL,
	[LastPurchaseRate] [decimal](18, 4) NULL,
	[LastTradeRate] [decimal](18, 4) NULL,
	[LastMRP] [decimal](18, 4) NULL,
	[LastIdisPer] [decimal](6, 2) NULL,
	[YN1] [bit] NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL,
	[LastExcise] [decimal](18, 4) NULL,
	[LastIssue] [datetime] NULL,
	[ABC_Cat] [nvarchar](10) NULL,
	[HML_Cat] [nvarchar](10) NULL,
	[VED_Cat] [nvarchar](10) NULL,
	[Catg] [nvarchar](50) NULL,
	[Rank_Val] [decimal](18, 4) NULL,
	[Ranking] [int] NULL,
	[Cum_VAL] [decimal](18, 4) NULL,
	[Cum_Per] [decimal](18, 4) NULL,
	[T1] [nvarchar](200) NULL,
	[T2] [nvarchar](200) NULL,
	[T3] [nvarchar](200) NULL,
	[T4] [nvarchar](200) NULL,
	[T5] [nvarchar](200) NULL,
	[T6] [nvarchar](200) NULL,
	[T7] [nvarchar](200) NULL,
	[T8] [nvarchar](200) NULL,
	[T9] [nvarchar](200) NULL,
	[T10] [nvarchar](200) NULL,
	[N1] [decimal](18, 4) NULL,
	[N2] [decimal](18, 4) NULL,
	[N3] [decimal](18, 4) NULL,
	[N4] [decimal](18, 4) NULL,
	[N5] [decimal](18, 4) NULL,
	[N6] [decimal](18, 4) NULL,
	[N7] [decimal](18, 4) NULL,
	[N8] [decimal](18, 4) NULL,
	[N9] [decimal](18, 4) NULL,
	[N10] [decimal](18, 4) NULL,
	[id1] [int] NULL,
	[id2] [int] NULL,
	[id3] [int] NULL,
	[id4] [int] NULL,
	[id5] [int] NULL,
	[D1] [datetime] NULL,
	[D2] [datetime] NULL,
	[D3] [datetime] NULL,
	[D4] [datetime] NULL,
	[D5] [datetime] NULL,
	[YN2] [bit] NULL,
	[YN3] [bit] NULL,
	[YN4] [bit] NULL,
	[YN5] [bit] NULL
)
GO
CREATE TABLE [dbo].[VoucherSerial](
	[salesbill] [int] NULL DEFAULT (0),
	[PurchaseBill] [int] NULL DEFAULT (0),
	[cashmemo] [int] NULL DEFAULT (0),
	[journal] [int] NULL DEFAULT (0),
	[salesreturn] [int] NULL DEFAULT (0),
	[purchasereturn] [int] NULL DEFAULT (0),
	[quotation] [int] NULL DEFAULT (0),
	[PurchaseOrder] [int] NULL DEFAULT (0),
	[MemoJournal] [int] NULL DEFAULT (0),
	[ItemReceive] [int] NULL DEFAULT (0),
	[ItemIssue] [int] NULL DEFAULT (0),
	[ReceiptVoucher] [int] NULL DEFAULT (0),
	[PaymentVoucher] [int] NULL DEFAULT (0),
	[contra] [int] NULL DEFAULT (0),
	[SalesOrder] [int] NULL DEFAULT (0),
	[StockTransfer] [int] NULL DEFAULT (0),
	[Manufacturing] [int] NULL DEFAULT (0)
)
GO
-- One voucher is two rows with the same journalGUID: the row as entered (DrAccID, CrAccID,
-- dr_side) and its mirror (accounts swapped, dr_side flipped). amount is signed for DrAccID,
-- so SUM(amount) WHERE DrAccID = x is the balance of x.
-- A bill (usp_AddPurchaseSale) has such a pair more for its GST (EntryType TAX) and one for its round-off (ROUNDOFF).
CREATE TABLE [dbo].[journal](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[journalGUID] [char](36) NULL,
	[GroupJournalGUID] [char](36) NULL,
	[journal_dt] [datetime] NULL,
	[voucher_no] [int] NULL,
	[voucher_id] [nvarchar](50) NULL,
	[EntryType] [nvarchar](50) NULL,
	[journal_remarks] [nvarchar](200) NULL,
	[DrAccID] [int] NULL,
	[CrAccID] [int] NULL,
	[DrAccGUID] [char](36) NULL,
	[CrAccGUID] [char](36) NULL,
	[dr_amt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [tinyint] NULL,
	[entryScreen] [nvarchar](50) NULL,
	[is_memo] [bit] NULL DEFAULT (0),
	[isprinted] [bit] NULL DEFAULT (0),
	[ItemsConsume] [decimal](18, 4) NULL DEFAULT (0),
	[ItemsProduce] [decimal](18, 4) NULL DEFAULT (0),
	[ManufacuringExpense] [decimal](18, 4) NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL,
	[amount] AS (case when [dr_side]=(1) then [dr_amt] else -[dr_amt] end)
)
GO
CREATE TABLE [dbo].[journalDetails](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[JournalID] [int] NULL,
	[journalGUID] [char](36) NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL,
	[EffectDate] [datetime] NULL,
	[EffectReferance] [nvarchar](50) NULL,
	[AddDescription] [nvarchar](100) NULL,
	[AddAmt] [decimal](18, 4) NULL DEFAULT (0),
	[LessDescription] [nvarchar](100) NULL,
	[LessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[RoundOffAmt] [decimal](18, 4) NULL DEFAULT (0),
	[GrossAmt] [decimal](18, 4) NULL DEFAULT (0),
	[tax_amt] [decimal](18, 4) NULL DEFAULT (0),
	[CessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[AddlCessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[TCSamount] [decimal](18, 4) NULL DEFAULT (0),
	[AdjDescription] [nvarchar](100) NULL,
	[AdjAmt] [decimal](18, 4) NULL DEFAULT (0),
	[AdjReferance] [nvarchar](50) NULL,
	[T1] [nvarchar](200) NULL,
	[T2] [nvarchar](200) NULL,
	[T3] [nvarchar](200) NULL,
	[T4] [nvarchar](200) NULL,
	[T5] [nvarchar](200) NULL,
	[T6] [nvarchar](200) NULL,
	[T7] [nvarchar](200) NULL,
	[T8] [nvarchar](200) NULL,
	[T9] [nvarchar](200) NULL,
	[T10] [nvarchar](200) NULL,
	[T11] [nvarchar](200) NULL,
	[T12] [nvarchar](200) NULL,
	[T13] [nvarchar](200) NULL,
	[T14] [nvarchar](200) NULL,
	[T15] [nvarchar](200) NULL,
	[id1] [int] NULL,
	[id2] [int] NULL,
	[id3] [int] NULL,
	[id4] [int] NULL,
	[id5] [int] NULL,
	[N1] [decimal](18, 4) NULL,
	[N2] [decimal](18, 4) NULL,
	[N3] [decimal](18, 4) NULL,
	[N4] [decimal](18, 4) NULL,
	[N5] [decimal](18, 4) NULL,
	[D1] [datetime] NULL,
	[D2] [datetime] NULL,
	[D3] [datetime] NULL,
	[D4] [datetime] NULL,
	[D5] [datetime] NULL,
	[YN1] [bit] NULL,
	[YN2] [bit] NULL,
	[YN3] [bit] NULL,
	[YN4] [bit] NULL,
	[YN5] [bit] NULL
)
GO
-- Item lines of a voucher. JournalID is the hID of the voucher row the entry screen shows.
-- Stock moves in with dr_side 1 and out with dr_side 0 (SignedSaleQty).
CREATE TABLE [dbo].[ItemTran](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[JournalID] [int] NULL,
	[journalGUID] [char](36) NULL,
	[JournalhGUID] [char](36) NULL,
	[ItemID] [int] NOT NULL,
	[ItemGUID] [char](36) NULL,
	[barcodeID] [nvarchar](50) NULL,
	[batch] [nvarchar](50) NOT NULL DEFAULT (''),
	[mybatch] [nvarchar](50) NULL,
	[expdt] [date] NULL,
	[qty] [decimal](18, 4) NULL DEFAULT (0),
	[freeqty] [decimal](18, 4) NULL DEFAULT (0),
	[totqty] [decimal](18, 4) NULL DEFAULT (0),
	[totSaleQty] [decimal](18, 4) NULL DEFAULT (0),
	[SaleUnitID] [int] NULL,
	[SaleUnitGuid] [char](36) NULL,
	[billqty] [decimal](18, 4) NULL DEFAULT (0),
	[billUnitID] [int] NULL,
	[billUnitGuid] [char](36) NULL,
	[billRate] [decimal](18, 4) NULL DEFAULT (0),
	[TaxRate] [decimal](18, 4) NULL DEFAULT (0),
	[prate] [decimal](18, 4) NULL DEFAULT (0),
	[mrpall] [decimal](18, 4) NULL DEFAULT (0),
	[mrpbeforetax] [decimal](18, 4) NULL DEFAULT (0),
	[MultiMRP] [int] NULL,
	[idiscPercent] [decimal](6, 2) NULL DEFAULT (0),
	[TradeDiscPercent] [decimal](6, 2) NULL DEFAULT (0),
	[SplDiscAmt] [decimal](18, 4) NULL DEFAULT (0),
	[TaxID] [int] NULL,
	[TaxGUID] [char](36) NULL,
	[TaxAfterDisc] [bit] NULL,
	[TaxonFree] [bit] NULL,
	[TaxPercent] [decimal](6, 2) NULL DEFAULT (0),
	[TaxAmt] [decimal](18, 4) NULL DEFAULT (0),
	[TaxSuff] [decimal](18, 4) NULL DEFAULT (0),
	[NCCDPercent] [decimal](6, 2) NULL DEFAULT (0),
	[NCCDAmt] [decimal](18, 4) NULL DEFAULT (0),
	[CessPercent] [decimal](6, 2) NULL DEFAULT (0),
	[CessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[AddlCessRt] [decimal](18, 4) NULL DEFAULT (0),
	[AddlCessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[cst_rt] [decimal](18, 4) NULL DEFAULT (0),
	[gross_amt] [decimal](18, 4) NULL DEFAULT (0),
	[TradeRate] [decimal](18, 4) NULL DEFAULT (0),
	[NetTradeRate] [decimal](18, 4) NULL DEFAULT (0),
	[NetRate] [decimal](18, 4) NULL DEFAULT (0),
	[PrevRate] [decimal](18, 4) NULL DEFAULT (0),
	[TaxableAmt] [decimal](18, 4) NULL DEFAULT (0),
	[NetAmt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [tinyint] NULL,
	[is_memo] [bit] NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL,
	[prodval] AS (case when [dr_side]=(0) then -(((1)*[prate])*[totsaleqty]) else [prate]*[totsaleqty] end),
	[LotPercent] AS (case when [qty]<>(0) AND [freeqty]<>(0) then CONVERT([decimal](8,4),([freeqty]/([freeqty]+[qty]))*(100),(0)) else (0) end),
	[LotPercentTxt] AS (case when [qty]<>(0) AND [freeqty]<>(0) then (ltrim(rtrim(str(CONVERT([int],[qty]*(10),(0))/[dbo].[gcd](CONVERT([int],[qty]*(10),(0)),CONVERT([int],[Freeqty]*(10),(0))))))+'  :  ')+ltrim(rtrim(str(CONVERT([int],[freeqty]*(10),(0))/[dbo].[gcd](CONVERT([int],[qty]*(10),(0)),CONVERT([int],[freeqty]*(10),(0)))))) else '' end),
	[SignedSaleQty] AS (case when [dr_side]=(0) then -((1)*[totSaleQty]) else [totSaleQty] end),
	[remarks] [nvarchar](50) NULL,
	[referance] [char](36) NULL,
	[isvalid] [bit] NULL DEFAULT (1),
	[binID] [int] NULL,
	[BinGUID] [char](36) NULL,
	[itemtype] [int] NULL,
	[Excise] [decimal](18, 4) NULL DEFAULT (0),
	[EDamt] [decimal](18, 4) NULL DEFAULT (0)
)
GO
CREATE TABLE [dbo].[GeneralOptions](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[TaxonFreePurchase] [bit] NULL DEFAULT (0), [TaxAfterDiscPurchase] [bit] NULL DEFAULT (1), [TradeDisAfterIdisPurchase] [bit] NULL DEFAULT (1),
	[TaxAfterDiscSales] [bit] NULL DEFAULT (1), [TaxonFreeSales] [bit] NULL DEFAULT (0), [TradeDisAfterIdisSales] [bit] NULL DEFAULT (1),
	[SaleRateType] [int] NULL DEFAULT (0), [SaleTaxType] [int] NULL DEFAULT (0), [DecimalQty] [int] NULL DEFAULT (2), [DecimalAmt] [int] NULL DEFAULT (2),
	[TaxPercent] [int] NULL DEFAULT (0), [sal_round] [bit] NULL DEFAULT (1), [pur_round] [bit] NULL DEFAULT (1), [HideItemID] [bit] NULL DEFAULT (0),
	[HideAlias] [bit] NULL DEFAULT (0), [SundryListType] [bit] NULL DEFAULT (0), [BusinessType] [decimal](18, 4) NULL DEFAULT (0),
	[BillPrefix] [nvarchar](20) NULL DEFAULT (''), [BillSuffix] [nvarchar](20) NULL DEFAULT (''),
	[QuotPrefix] [nvarchar](20) NULL DEFAULT (''), [QuotSufix] [nvarchar](20) NULL DEFAULT (''), [PoPrefix] [nvarchar](20) NULL DEFAULT (''), [PoSufix] [nvarchar](20) NULL DEFAULT (''),
	[ItemScreen] [int] NULL DEFAULT (0), [ItemDetailsScreen] [int] NULL DEFAULT (0), [OpeningStockScreen] [int] NULL DEFAULT (0), [PurchaseScreen] [int] NULL DEFAULT (0),
	[PurchaseDetailsScreen] [int] NULL DEFAULT (0), [SalesScreen] [int] NULL DEFAULT (0), [SalesDetailsScreen] [int] NULL DEFAULT (0),
	[SalesReturn] [int] NULL DEFAULT (0), [PurchaseReturn] [int] NULL DEFAULT (0), [StockAdjustment] [int] NULL DEFAULT (0),
	[GoodsReceive] [int] NULL DEFAULT (0), [GoodsReceiveDetails] [int] NULL DEFAULT (0), [GoodsIssue] [int] NULL DEFAULT (0), [GoodsIssueDetails] [int] NULL DEFAULT (0),
	[DefaultUnit] [int] NULL DEFAULT (0), [DefaultExpiry] [decimal](18, 2) NULL DEFAULT (0), [ItemListType] [int] NULL DEFAULT (0), [max_bill] [decimal](18, 2) NULL DEFAULT (0),
	[dos_prn_model] [int] NULL DEFAULT (0), [SaleReturnDiscCalculation] [nvarchar](50) NULL DEFAULT (''), [SaleReturnTaxCalculation] [bit] NULL DEFAULT (0),
	[SupportCESS] [bit] NULL DEFAULT (0), [SupportSufferedTax] [bit] NULL DEFAULT (0), [ShowCustomerListByRoute] [bit] NULL DEFAULT (0),
	[PrintBillOnSale] [bit] NULL DEFAULT (0), [ExpiryWarningDays] [int] NULL DEFAULT (0), [PrinterType] [nvarchar](50) NULL DEFAULT (''),
	[SaleBill] [nvarchar](100) NULL DEFAULT (''), [ApprovalSlip] [nvarchar](100) NULL DEFAULT (''), [CrNote] [nvarchar](100) NULL DEFAULT (''),
	[PurchaseBill] [nvarchar](100) NULL DEFAULT (''), [DrNote] [nvarchar](100) NULL DEFAULT (''), [billRemarks] [nvarchar](200) NULL DEFAULT (''),
	[PrintBalanceOnBill] [bit] NULL DEFAULT (0), [TCSpercent] [decimal](6, 3) NULL DEFAULT (0), [AutomaticDisc] [decimal](6, 2) NULL DEFAULT (0),
	[MailServer] [nvarchar](100) NULL DEFAULT (''), [CostCentre] [bit] NULL DEFAULT (0), [UseHiddenDiscount] [bit] NULL DEFAULT (0),
	[UseBarcodeBilling] [bit] NULL DEFAULT (0), [PrintIRN] [bit] NULL DEFAULT (0),
	[bk_coloSolid] [int] NULL, [bk_coloA] [int] NULL, [bk_coloB] [int] NULL, [bk_coloC] [int] NULL, [bk_fillType] [int] NULL, [bk_fillLinType] [int] NULL,
	[wall_pic] [nvarchar](200) NULL, [wall_position] [int] NULL DEFAULT (0), [lpt_printer] [nvarchar](100) NULL, [auto_backup] [bit] NULL DEFAULT (0)
)
GO
CREATE TABLE [dbo].[SalesOrderDetails](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[JournalID] [int] NULL,
	[journalGUID] [char](36) NULL,
	[JournalhGUID] [char](36) NULL,
	[ItemID] [int] NOT NULL,
	[ItemGUID] [char](36) NULL,
	[barcodeID] [nvarchar](50) NULL,
	[batch] [nvarchar](50) NOT NULL DEFAULT (''),
	[mybatch] [nvarchar](50) NULL,
	[expdt] [date] NULL,
	[qty] [decimal](18, 4) NULL DEFAULT (0),
	[freeqty] [decimal](18, 4) NULL DEFAULT (0),
	[totqty] [decimal](18, 4) NULL DEFAULT (0),
	[totSaleQty] [decimal](18, 4) NULL DEFAULT (0),
	[SaleUnitID] [int] NULL,
	[SaleUnitGuid] [char](36) NULL,
	[billqty] [decimal](18, 4) NULL DEFAULT (0),
	[billUnitID] [int] NULL,
	[billUnitGuid] [char](36) NULL,
	[billRate] [decimal](18, 4) NULL DEFAULT (0),
	[TaxRate] [decimal](18, 4) NULL DEFAULT (0),
	[prate] [decimal](18, 4) NULL DEFAULT (0),
	[mrpall] [decimal](18, 4) NULL DEFAULT (0),
	[mrpbeforetax] [decimal](18, 4) NULL DEFAULT (0),
	[MultiMRP] [int] NULL,
	[idiscPercent] [decimal](6, 2) NULL DEFAULT (0),
	[TradeDiscPercent] [decimal](6, 2) NULL DEFAULT (0),
	[SplDiscAmt] [decimal](18, 4) NULL DEFAULT (0),
	[TaxID] [int] NULL,
	[TaxGUID] [char](36) NULL,
	[TaxAfterDisc] [bit] NULL,
	[TaxonFree] [bit] NULL,
	[TaxPercent] [decimal](6, 2) NULL DEFAULT (0),
	[TaxAmt] [decimal](18, 4) NULL DEFAULT (0),
	[TaxSuff] [decimal](18, 4) NULL DEFAULT (0),
	[NCCDPercent] [decimal](6, 2) NULL DEFAULT (0),
	[NCCDAmt] [decimal](18, 4) NULL DEFAULT (0),
	[CessPercent] [decimal](6, 2) NULL DEFAULT (0),
	[CessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[AddlCessRt] [decimal](18, 4) NULL DEFAULT (0),
	[AddlCessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[cst_rt] [decimal](18, 4) NULL DEFAULT (0),
	[gross_amt] [decimal](18, 4) NULL DEFAULT (0),
	[TradeRate] [decimal](18, 4) NULL DEFAULT (0),
	[NetTradeRate] [decimal](18, 4) NULL DEFAULT (0),
	[NetRate] [decimal](18, 4) NULL DEFAULT (0),
	[PrevRate] [decimal](18, 4) NULL DEFAULT (0),
	[TaxableAmt] [decimal](18, 4) NULL DEFAULT (0),
	[NetAmt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [tinyint] NULL,
	[is_memo] [bit] NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL,
	[LotPercent] AS (case when [qty]<>(0) AND [freeqty]<>(0) then CONVERT([decimal](8,4),([freeqty]/([freeqty]+[qty]))*(100),(0)) else (0) end),
	[SignedSaleQty] AS (case when [dr_side]=(0) then -((1)*[totSaleQty]) else [totSaleQty] end),
	[remarks] [nvarchar](50) NULL,
	[referance] [char](36) NULL,
	[isvalid] [bit] NULL DEFAULT (1),
	[binID] [int] NULL,
	[BinGUID] [char](36) NULL,
	[itemtype] [int] NULL,
	[Excise] [decimal](18, 4) NULL DEFAULT (0),
	[EDamt] [decimal](18, 4) NULL DEFAULT (0)
)
GO
CREATE TABLE [dbo].[Contacts](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[nm] [nvarchar](200) NULL,
	[DOB] [date] NULL,
	[Email] [nvarchar](200) NULL,
	[Mobile] [nvarchar](200) NULL,
	[Designation] [nvarchar](200) NULL,
	[organization] [nvarchar](200) NULL,
	[OrgEmail] [nvarchar](200) NULL,
	[OrgMobile] [nvarchar](200) NULL,
	[OrgAddress1] [nvarchar](200) NULL,
	[City] [nvarchar](200) NULL,
	[PIN] [nvarchar](200) NULL,
	[StateCode] [int] NULL,
	[Distance] [int] NULL,
	[Notes] [nvarchar](200) NULL,
	[ContactSource] [nvarchar](200) NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[Discharge](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[CertificateNo] [nvarchar](100) NULL,
	[accID] [int] NULL,
	[PatientName] [nvarchar](200) NULL,
	[age] [nvarchar](200) NULL,
	[sex] [nvarchar](100) NULL,
	[Address] [nvarchar](100) NULL,
	[RegNo] [varchar](200) NULL,
	[BedNo] [varchar](200) NULL,
	[DateOfAdmission] [date] NULL,
	[DateOfDischarge] [date] NULL,
	[DoctorID] [nvarchar](100) NULL,
	[FinalDiagnosis] [nvarchar](200) NULL,
	[Treatment] [nvarchar](200) NULL,
	[TreatmentDate] [date] NULL,
	[Operation] [nvarchar](200) NULL,
	[CourseInHospital] [varchar](200) NULL,
	[RestFor] [varchar](200) NULL,
	[Advice] [nvarchar](200) NULL,
	[med1] [varchar](200) NULL,
	[dose1] [varchar](200) NULL,
	[adm1] [nvarchar](200) NULL,
	[days1] [nvarchar](200) NULL,
	[med2] [nvarchar](200) NULL,
	[dose2] [nvarchar](200) NULL,
	[adm2] [nvarchar](200) NULL,
	[days2] [varchar](200) NULL,
	[med3] [varchar](200) NULL,
	[dose3] [varchar](200) NULL,
	[adm3] [varchar](200) NULL,
	[days3] [nvarchar](200) NULL,
	[med4] [nvarchar](200) NULL,
	[dose4] [nvarchar](200) NULL,
	[adm4] [nvarchar](200) NULL,
	[days4] [varchar](200) NULL,
	[med5] [varchar](200) NULL,
	[dose5] [nvarchar](200) NULL,
	[adm5] [nvarchar](200) NULL,
	[days5] [nvarchar](200) NULL,
	[med6] [nvarchar](200) NULL,
	[dose6] [varchar](200) NULL,
	[adm6] [varchar](200) NULL,
	[days6] [nvarchar](200) NULL,
	[med7] [nvarchar](200) NULL,
	[dose7] [nvarchar](200) NULL,
	[adm7] [nvarchar](200) NULL,
	[days7] [varchar](200) NULL,
	[med8] [varchar](200) NULL,
	[dose8] [nvarchar](200) NULL,
	[adm8] [nvarchar](200) NULL,
	[days8] [nvarchar](200) NULL,
	[med9] [nvarchar](200) NULL,
	[dose9] [nvarchar](200) NULL,
	[adm9] [nvarchar](200) NULL,
	[days9] [varchar](200) NULL,
	[med10] [varchar](200) NULL,
	[dose10] [nvarchar](200) NULL,
	[adm10] [nvarchar](200) NULL,
	[days10] [nvarchar](200) NULL,
	[Liqu] [nvarchar](200) NULL,
	[Diet] [varchar](200) NULL,
	[Weeks] [int] NULL,
	[Review] [varchar](200) NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[Tasks](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[TaskTitle] [varchar](200) NULL,
	[ProposedStartDate] [date] NULL,
	[ContactsID] [int] NULL,
	[AssignedBy] [int] NULL,
	[AssignedTo] [int] NULL,
	[Requirement] [varchar](200) NULL,
	[Preparation] [varchar](200) NULL,
	[ActualStartDate] [date] NULL,
	[ActualStartTime] [decimal](18, 4) NULL DEFAULT (0),
	[ActualEndDate] [date] NULL,
	[ActualEndTime] [decimal](18, 4) NULL DEFAULT (0),
	[PresentStatus] [varchar](200) NULL,
	[Remarks] [varchar](200) NULL,
	[Subject] [varchar](200) NULL,
	[StartDate] [date] NULL,
	[DueDate] [date] NULL,
	[ReminderOnOff] [bit] NULL DEFAULT (0),
	[ReminderDate] [date] NULL,
	[DateCompleted] [date] NULL,
	[Status] [varchar](200) NULL,
	[Notes] [varchar](200) NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[ManufacturingDetails](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[journalGUID] [char](36) NULL,
	[ProductionID] [int] NULL,
	[PDate] [datetime] NULL,
	[Serial] [int] NULL,
	[RMatedialCode] [int] NULL,
	[RMaterialName] [nvarchar](200) NULL,
	[RQty] [decimal](18, 4) NULL DEFAULT (0),
	[Rrate] [decimal](18, 4) NULL DEFAULT (0),
	[RAmount] [decimal](18, 4) NULL DEFAULT (0),
	[FMaterialCode] [int] NULL,
	[FMaterialName] [nvarchar](200) NULL,
	[FQty] [decimal](18, 4) NULL DEFAULT (0),
	[Frate] [decimal](18, 4) NULL DEFAULT (0),
	[FAmount] [decimal](18, 4) NULL DEFAULT (0),
	[ExpenseID] [int] NULL,
	[ExpenseName] [nvarchar](200) NULL,
	[ExpenseAmount] [decimal](18, 4) NULL DEFAULT (0),
	[journal_remarks] [nvarchar](200) NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[StockTransferJournal](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[journal_dt] [datetime] NULL,
	[voucher_no] [int] NULL,
	[journal_remarks] [varchar](200) NULL,
	[ToLocation] [varchar](100) NULL,
	[FromLocation] [varchar](100) NULL,
	[EntryType] [varchar](100) NULL,
	[PreparedBy] [varchar](100) NULL,
	[journalGUID] [char](36) NULL,
	[CrAccGUID] [char](36) NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[BillWisePayments](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[journalGUID] [char](36) NULL,
	[AdjJournalGUId] [char](36) NULL,
	[AdjAmount] [decimal](18, 4) NULL DEFAULT (0),
	[remarks] [nvarchar](200) NULL
)
GO
CREATE TABLE [dbo].[CompositItem](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[ItemMasterGUID] [char](36) NULL,
	[QtyMaster] [decimal](18, 4) NULL DEFAULT (0),
	[itemGUID] [char](36) NULL,
	[Qty] [decimal](18, 4) NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[PurchaseOrderDetails](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[JournalID] [int] NULL,
	[journalGUID] [char](36) NULL,
	[ItemID] [int] NULL,
	[nm] [nvarchar](200) NULL,
	[qty] [decimal](18, 4) NULL DEFAULT (0),
	[freeqty] [decimal](18, 4) NULL DEFAULT (0),
	[billRate] [decimal](18, 4) NULL DEFAULT (0),
	[remarks] [varchar](100) NULL,
	[GST] [decimal](18, 4) NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[SalesOrder](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[journal_dt] [datetime] NULL,
	[voucher_id] [nvarchar](200) NULL,
	[EntryType] [varchar](100) NULL,
	[journal_remarks] [nvarchar](200) NULL,
	[DrAccID] [int] NULL,
	[CrAccID] [int] NULL,
	[dr_amt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [int] NULL,
	[entryScreen] [varchar](100) NULL,
	[isprinted] [bit] NULL DEFAULT (0),
	[AddDescription] [nvarchar](200) NULL,
	[LessDescription] [nvarchar](200) NULL,
	[AddAmt] [decimal](18, 4) NULL DEFAULT (0),
	[LessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[RoundOffAmt] [decimal](18, 4) NULL DEFAULT (0),
	[tax_amt] [decimal](18, 4) NULL DEFAULT (0),
	[ID1] [int] NULL,
	[T1] [nvarchar](200) NULL,
	[T11] [nvarchar](200) NULL,
	[is_memo] [bit] NULL DEFAULT (0),
	[AdjDescription] [nvarchar](200) NULL,
	[AdjAmt] [decimal](18, 4) NULL DEFAULT (0),
	[AdjReferance] [nvarchar](200) NULL,
	[CessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[T2] [nvarchar](200) NULL,
	[T3] [nvarchar](200) NULL,
	[D2] [nvarchar](200) NULL,
	[N2] [decimal](18, 4) NULL DEFAULT (0),
	[ID2] [int] NULL,
	[TCSamount] [decimal](18, 4) NULL DEFAULT (0),
	[ID3] [int] NULL,
	[BuyerOrderNo] [nvarchar](200) NULL,
	[BuyerOrderDate] [nvarchar](200) NULL,
	[BuyerRefNo] [nvarchar](200) NULL,
	[DeliveryDate] [nvarchar](200) NULL,
	[OurRefNo] [nvarchar](200) NULL,
	[ApprovedBy] [nvarchar](200) NULL,
	[ApprovedDate] [nvarchar](200) NULL,
	[journalGUID] [char](36) NULL,
	[voucher_no] [int] NULL,
	[AddlCessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[GrossAmt] [decimal](18, 4) NULL DEFAULT (0),
	[createTime] [datetime] NULL,
	[create_user] [int] NULL,
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL,
	[netamount] [decimal](18, 4) NULL DEFAULT (0)
)
GO
CREATE TABLE [dbo].[PurchaseOrder](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL DEFAULT (newid()),
	[journal_dt] [datetime] NULL,
	[voucher_id] [varchar](200) NULL,
	[journal_remarks] [varchar](200) NULL,
	[DrAccID] [int] NULL,
	[CrAccID] [int] NULL,
	[dr_amt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [int] NULL,
	[entryScreen] [varchar](100) NULL,
	[AddDescription] [varchar](100) NULL,
	[LessDescription] [varchar](100) NULL,
	[AddAmt] [decimal](18, 4) NULL DEFAULT (0),
	[LessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[RoundOffAmt] [decimal](18, 4) NULL DEFAULT (0),
	[OrderBasis] [varchar](100) NULL,
	[Salesbasis] [int] NULL,
	[journalGUID] [char](36) NULL,
	[voucher_no] [int] NULL,
	[EntryType] [nvarchar](200) NULL,
	[netamount] [decimal](18, 4) NULL DEFAULT (0),
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL,
	[is_memo] [bit] NULL DEFAULT (0),
	[GrossAmt] [decimal](18, 4) NULL DEFAULT (0)
)
GO
-- Further tables read by reports and screens (columns as the program's queries use them).
CREATE TABLE [dbo].[item_discount](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Customerid] [int] NULL,
	[ItemID] [int] NULL,
	[idiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[TradeDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[HiddenDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[vendorid] [int] NULL,
	[ReturnTradeDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[ReturnIDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[customerguid] [char](36) NULL,
	[ItemGUID] [char](36) NULL
)
GO
CREATE TABLE [dbo].[previouscompany](
	[co_code1] [nvarchar](200) NULL,
	[co_code2] [nvarchar](200) NULL,
	[co_code3] [nvarchar](200) NULL,
	[co_code4] [nvarchar](200) NULL
)
GO
CREATE TABLE [dbo].[mfg_discount](
	[TradeDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[customerID] [int] NULL,
	[mfgID] [int] NULL,
	[HiddenDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[VendorID] [int] NULL,
	[ReturnDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[customerguid] [char](36) NULL,
	[mfgGUID] [char](36) NULL
)
GO
CREATE TABLE [dbo].[trade_discount](
	[TradeDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[customerID] [int] NULL,
	[vendorid] [int] NULL,
	[ReturnDiscPercent] [decimal](18, 4) NULL DEFAULT (0)
)
GO
CREATE TABLE [dbo].[hidden_discount](
	[HiddenDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[customerID] [int] NULL
)
GO
CREATE TABLE [dbo].[costcentre](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[nm] [nvarchar](200) NULL,
	[PrimaryLavelID] [int] NULL
)
GO
CREATE TABLE [dbo].[compositeitems](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[qty] [decimal](18, 4) NULL DEFAULT (0),
	[ChildItemHID] [int] NULL,
	[MasterItemHID] [int] NULL
)
GO
CREATE TABLE [dbo].[itrandetails](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ItranID] [int] NULL,
	[PurchaseInvoice] [nvarchar](200) NULL,
	[PurchaseDate] [datetime] NULL,
	[brforegst] [decimal](18, 4) NULL DEFAULT (0),
	[JournalID] [int] NULL,
	[journalGUID] [char](36) NULL,
	[vendorid] [int] NULL,
	[create_user] [int] NULL,
	[createTime] [datetime] NULL DEFAULT (getdate()),
	[edit_user] [int] NULL,
	[editTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[openingitems](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[mrpall] [decimal](18, 4) NULL DEFAULT (0),
	[ID] [int] NULL,
	[nm] [nvarchar](200) NULL,
	[batch] [nvarchar](200) NULL,
	[billno] [nvarchar](200) NULL,
	[bill_date] [datetime] NULL,
	[vendor] [nvarchar](200) NULL,
	[referance] [char](36) NULL
)
GO
CREATE TABLE [dbo].[taxtype](
	[N1] [decimal](18, 4) NULL DEFAULT (0),
	[accGUID] [char](36) NULL,
	[nm] [nvarchar](200) NULL
)
GO
CREATE TABLE [dbo].[journaldocuments](
	[fileData] [nvarchar](200) NULL,
	[hGUID] [char](36) NULL
)
GO
CREATE TABLE [dbo].[supplierwisemfg](
	[MfgName] [nvarchar](200) NULL,
	[MfgID] [int] NULL,
	[vendorID] [int] NULL,
	[VendorName] [nvarchar](200) NULL
)
GO
CREATE TABLE [dbo].[billduestatus](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[DrAccID] [int] NULL,
	[CrAccID] [int] NULL,
	[journal_dt] [datetime] NULL,
	[voucher_id] [nvarchar](100) NULL,
	[dr_amt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [int] NULL,
	[Remarks] [nvarchar](200) NULL,
	[PartPaidAmt] [decimal](18, 4) NULL DEFAULT (0)
)
GO
CREATE TABLE [dbo].[pricelist](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[rate1] [decimal](18, 4) NULL DEFAULT (0),
	[itemID] [int] NULL,
	[rate2] [decimal](18, 4) NULL DEFAULT (0),
	[mrp] [decimal](18, 4) NULL DEFAULT (0),
	[rate3] [decimal](18, 4) NULL DEFAULT (0)
)
GO
CREATE TABLE [dbo].[compositeacchead](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[amount] [decimal](18, 4) NULL DEFAULT (0),
	[ChildAccHID] [int] NULL,
	[MasterAccHID] [int] NULL
)
GO
CREATE TABLE [dbo].[itemhsn](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[description] [nvarchar](200) NULL,
	[HSN] [nvarchar](200) NULL,
	[UnitGUID] [char](36) NULL,
	[taxGUID] [char](36) NULL,
	[gstpercent] [decimal](18, 4) NULL
)
GO
-- Other names of an item; Year Ending carries them to the new year whole (SELECT *), so no identity.
CREATE TABLE [dbo].[ItemAlias](
	[itemID] [int] NULL,
	[itemAlias] [nvarchar](100) NULL
)
GO
-- Layouts of purchase bill files to import: the title and data lines, and the column of each field. Year Ending
-- carries them to the new year, each with a new hID.
CREATE TABLE [dbo].[ImportMaster](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ImportType] [nvarchar](50) NULL,
	[ImportStyle] [nvarchar](50) NULL,
	[FileType] [nvarchar](20) NULL,
	[DateFormatChar] [nvarchar](20) NULL,
	[TitleLineNumber] [int] NULL,
	[DataStartFrom] [int] NULL,
	[DataEndSpecifier] [nvarchar](50) NULL,
	[InvoiceNumberRow] [int] NULL,
	[InvoiceNumberCol] [int] NULL,
	[InvoiceDateRow] [int] NULL,
	[InvoiceDateCol] [int] NULL,
	[ItemName] [int] NULL,
	[ItemPacking] [int] NULL,
	[Hsn] [int] NULL,
	[Batch] [int] NULL,
	[Expiry] [int] NULL,
	[MRP] [int] NULL,
	[Qty] [int] NULL,
	[Freeqty] [int] NULL,
	[TaxRate] [int] NULL,
	[sgst] [int] NULL,
	[BillRate] [int] NULL,
	[IDisc] [int] NULL,
	[TDisc] [int] NULL,
	[CessPercent] [int] NULL,
	[NccdPercent] [int] NULL,
	[SpecialDiscAmt] [int] NULL,
	[ExtraAddAmt] [int] NULL,
	[ExtraDiscAmt] [int] NULL,
	[SaleRate] [int] NULL
)
GO
CREATE TABLE [dbo].[marg_sales](
	[journalGUID] [char](36) NULL,
	[journal_dt] [datetime] NULL,
	[voucher_no] [int] NULL,
	[voucher_id] [nvarchar](100) NULL,
	[EntryType] [nvarchar](200) NULL,
	[journal_remarks] [nvarchar](200) NULL,
	[CrAccID] [int] NULL,
	[dr_amt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [int] NULL,
	[entryScreen] [nvarchar](200) NULL,
	[PartyName] [nvarchar](200) NULL,
	[DrAccID] [int] NULL
)
GO
CREATE TABLE [dbo].[olditemtran](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[journal_dt] [datetime] NULL,
	[voucher_id] [nvarchar](100) NULL,
	[DrAccID] [int] NULL,
	[CrAccID] [int] NULL,
	[itemid] [int] NULL,
	[batch] [nvarchar](200) NULL,
	[expdt] [datetime] NULL,
	[qty] [decimal](18, 4) NULL DEFAULT (0),
	[freeqty] [decimal](18, 4) NULL DEFAULT (0),
	[totqty] [decimal](18, 4) NULL DEFAULT (0),
	[totsaleqty] [decimal](18, 4) NULL DEFAULT (0),
	[saleunitid] [int] NULL,
	[billrate] [decimal](18, 4) NULL DEFAULT (0),
	[prate] [decimal](18, 4) NULL DEFAULT (0),
	[mrpall] [decimal](18, 4) NULL DEFAULT (0),
	[idiscpercent] [decimal](18, 4) NULL DEFAULT (0),
	[tradediscpercent] [decimal](18, 4) NULL DEFAULT (0),
	[spldiscamt] [decimal](18, 4) NULL DEFAULT (0),
	[taxid] [int] NULL,
	[taxpercent] [decimal](18, 4) NULL DEFAULT (0),
	[cst_rt] [decimal](18, 4) NULL DEFAULT (0),
	[excise] [decimal](18, 4) NULL DEFAULT (0),
	[edamt] [decimal](18, 4) NULL DEFAULT (0),
	[traderate] [decimal](18, 4) NULL DEFAULT (0),
	[nettraderate] [decimal](18, 4) NULL DEFAULT (0),
	[netrate] [decimal](18, 4) NULL DEFAULT (0),
	[netamt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_side] [int] NULL,
	[Party] [nvarchar](200) NULL,
	[EntryType] [nvarchar](200) NULL,
	[NCCDPercent] [decimal](18, 4) NULL DEFAULT (0),
	[NCCDAmt] [decimal](18, 4) NULL DEFAULT (0),
	[CessPercent] [decimal](18, 4) NULL DEFAULT (0),
	[CessAmt] [decimal](18, 4) NULL DEFAULT (0),
	[journalGUID] [char](36) NULL
)
GO
CREATE TABLE [dbo].[auditreportitemtranreport](
	[voucher_no] [int] NULL,
	[journal_dt] [datetime] NULL,
	[ActionType] [nvarchar](200) NULL,
	[edit_user] [nvarchar](200) NULL,
	[editTime] [datetime] NULL,
	[DrName] [nvarchar](200) NULL,
	[dr_amt] [decimal](18, 4) NULL DEFAULT (0),
	[dr_amt_edited] [nvarchar](200) NULL,
	[ItemName] [nvarchar](200) NULL,
	[mrpall] [decimal](18, 4) NULL DEFAULT (0),
	[qty] [decimal](18, 4) NULL DEFAULT (0),
	[freeqty] [decimal](18, 4) NULL DEFAULT (0),
	[PresentQty] [decimal](18, 4) NULL DEFAULT (0),
	[billRate] [decimal](18, 4) NULL DEFAULT (0),
	[idiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[TradeDiscPercent] [decimal](18, 4) NULL DEFAULT (0),
	[SplDiscAmt] [decimal](18, 4) NULL DEFAULT (0),
	[entryScreen] [nvarchar](200) NULL,
	[EntryType] [nvarchar](200) NULL
)
GO
CREATE TABLE [dbo].[inputoutputdifferentremarks](
	[inputremarks] [nvarchar](200) NULL,
	[ItemID] [int] NULL,
	[referance] [char](36) NULL
)
GO
CREATE TABLE [dbo].[gstinfo](
	[Gstin] [nvarchar](200) NULL,
	[LglNm] [nvarchar](200) NULL,
	[TrdNm] [nvarchar](200) NULL,
	[Addr1] [nvarchar](200) NULL,
	[Addr2] [nvarchar](200) NULL,
	[Loc] [nvarchar](200) NULL,
	[Pin] [nvarchar](200) NULL,
	[Stcd] [int] NULL,
	[Ph] [nvarchar](200) NULL,
	[Em] [nvarchar](200) NULL,
	[ExportPath] [nvarchar](200) NULL
)
GO
CREATE TABLE [dbo].[documents](
	[hID] [int] IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[hGUID] [char](36) NULL,
	[FileTitle] [nvarchar](200) NULL,
	[Ref_Table] [nvarchar](100) NULL,
	[Ref_Field] [nvarchar](100) NULL,
	[Ref_hID_Value] [int] NULL,
	[Ref_Field_Value] [nvarchar](100) NULL,
	[StorageLocation] [nvarchar](200) NULL,
	[FileType] [nvarchar](50) NULL,
	[FileExtension] [nvarchar](50) NULL,
	[UploadTime] [datetime] NULL
)
GO
CREATE TABLE [dbo].[exportoption](
	[DataFrequency] [nvarchar](200) NULL,
	[SAS] [nvarchar](200) NULL,
	[Sale] [nvarchar](200) NULL,
	[Purchase] [nvarchar](200) NULL,
	[RetailerID] [nvarchar](100) NULL,
	[LoginID] [nvarchar](100) NULL,
	[Password] [nvarchar](200) NULL,
	[FromDate] [datetime] NULL,
	[ToDate] [datetime] NULL,
	[ExportPath] [nvarchar](200) NULL,
	[APIurl] [nvarchar](200) NULL
)
GO
-- ---------------------------------------------------------------------------
-- Views read by the entry screens, ledgers and reports.
-- ---------------------------------------------------------------------------
CREATE VIEW [dbo].[AccountsLedger] AS
SELECT j.hID, j.hGUID, j.journalGUID, j.GroupJournalGUID, j.journal_dt, j.voucher_no, j.voucher_id,
	j.EntryType, j.entryScreen, j.journal_remarks, j.DrAccID, j.CrAccID,
	dr.accGUID AS DrAccGUID, cr.accGUID AS CrAccGUID, dr.nm AS DrAccNm, cr.nm AS CrAccNm,
	dr.identifier AS DrAccIdentifier, cr.identifier AS CrAccIdentifier,
	dr.PrimaryLavelID AS PrimaryLavelID, dr.PrimaryLavelID AS DrPrimaryLavelID, cr.PrimaryLavelID AS CrPrimaryLavelID, dr.underGroupID,
	j.dr_amt, j.dr_side, j.amount, j.is_memo, j.isprinted, j.create_user, j.createTime, j.edit_user, j.editTime,
	d.GrossAmt, d.GrossAmt AS NetAmt, d.AddAmt, d.LessAmt, d.RoundOffAmt, d.T1, d.T11
FROM journal j
	LEFT OUTER JOIN acclist dr ON j.DrAccID = dr.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
GO
CREATE VIEW [dbo].[AccountsList] AS
SELECT a.hID, a.accGUID, a.nm, a.accAlias, a.identifier, a.underGroupID, a.PrimaryLavelID, a.GSTN, a.GSTNDT, a.StateCode, a.is_inactive
FROM acclist a
WHERE a.is_ledger < 2
GO
CREATE VIEW [dbo].[AccLedgerList] AS
SELECT a.hID, a.hID AS CrAccID, a.accGUID, a.nm, a.identifier, a.PrimaryLavelID, g.nm AS UnderGroup,
	ISNULL((SELECT SUM(j.amount) FROM journal j WHERE j.DrAccID = a.hID), 0) AS NetBalance
FROM acclist a
	LEFT OUTER JOIN acclist g ON a.underGroupID = g.hID
WHERE a.is_ledger < 2
GO
CREATE VIEW [dbo].[AccBal] AS
SELECT a.hID AS accID, a.hID AS CrAccID, a.nm, a.PrimaryLavelID, a.CreditLimit, g.nm AS UnderGroup,
	ISNULL((SELECT SUM(j.amount) FROM journal j WHERE j.DrAccID = a.hID), 0) AS NetBalance
FROM acclist a
	LEFT OUTER JOIN acclist g ON a.underGroupID = g.hID
WHERE a.is_ledger < 2
GO
CREATE VIEW [dbo].[AccOpenBal] AS
SELECT a.hID, a.nm,
	CASE WHEN j.dr_side = 1 THEN j.dr_amt ELSE 0 END AS DrAmt,
	CASE WHEN j.dr_side = 0 THEN j.dr_amt ELSE 0 END AS CrAmt,
	j.amount
FROM journal j
	INNER JOIN acclist a ON j.DrAccID = a.hID
WHERE j.entryScreen = 'OpenBal' AND j.CrAccID = 6
GO
CREATE VIEW [dbo].[OpenBalanceAccounts] AS
SELECT a.hID, a.nm
FROM acclist a
WHERE a.is_ledger < 2 AND a.hID <> 6
GO
CREATE VIEW [dbo].[CustomerList] AS
SELECT a.hID, a.hID AS CrAccID, a.accGUID, a.nm, a.identifier, a.PrimaryLavelID, d.T3, d.T6, d.id1 AS ID1, d.N1
FROM acclist a
	LEFT OUTER JOIN accdetails d ON d.accID = a.hID
WHERE a.PrimaryLavelID = 35
GO
CREATE VIEW [dbo].[VendorList] AS
SELECT a.hID, a.accGUID, a.nm, a.identifier, a.PrimaryLavelID, d.T11
FROM acclist a
	LEFT OUTER JOIN accdetails d ON d.accID = a.hID
WHERE a.PrimaryLavelID = 36
GO
CREATE VIEW [dbo].[ItemsList] AS
SELECT i.hID, i.hID AS ItemID, i.itemGUID, i.nm, i.itemAlias, i.packing, i.hsn, i.sapcode, i.nccd, i.cess, i.AddlCess, i.AddlCessOn,
	i.unitID, i.unitID AS SaleUnitID, u.UnitGUID AS SaleUnitGUID, u.UnitSymbol AS SaleUnit, u.UnitSymbol,
	i.unitID AS PurchaseUnitID, u.UnitSymbol AS PurchaseUnit, ISNULL(u.ConversionRatio, 1) AS ConversionRatio,
	i.taxID, t.hGUID AS taxGUID, ISNULL(t.listValue, 0) AS TaxPercent,
	i.mfgID, m.nm AS MfgBy, i.DrugType, i.maintainBatch, i.hasComponent, i.BinID, b.hGUID AS BinGUID, b.nm AS BinName,
	i.is_inactive, i.itemcode, i.underGroupID, i.PrimaryLavelID, i.is_ledger, i.isReadonly
FROM items i
	LEFT OUTER JOIN Units u ON i.unitID = u.hID
	LEFT OUTER JOIN ListMaster t ON i.taxID = t.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN ListMaster b ON i.BinID = b.hID
GO
CREATE VIEW [dbo].[ItemLedger] AS
SELECT t.hID, t.hGUID, t.JournalID, t.journalGUID, t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, m.nm AS Mfgby, u.UnitSymbol,
	t.barcodeID, t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.SaleUnitID, t.billqty, t.billUnitID,
	t.billRate, t.TaxRate, t.prate, t.mrpall, t.mrpbeforetax, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxID, t.TaxPercent, t.TaxAmt, t.TaxSuff, t.NCCDPercent, t.NCCDAmt, t.CessPercent, t.CessAmt, t.AddlCessRt, t.AddlCessAmt,
	t.cst_rt, t.gross_amt, t.TradeRate, t.NetTradeRate, t.NetRate, t.PrevRate, t.TaxableAmt, t.NetAmt,
	t.LotPercent, t.LotPercentTxt, t.SignedSaleQty, t.prodval,
	CASE WHEN t.dr_side = 0 THEN -t.NetAmt ELSE t.NetAmt END AS SignedAmt,
	CASE WHEN t.dr_side = 0 THEN -t.TaxableAmt ELSE t.TaxableAmt END AS SignedTaxableAmt,
	t.dr_side, t.is_memo, t.remarks, t.referance, t.isvalid, t.binID, t.itemtype, t.Excise, t.EDamt,
	j.journal_dt, j.voucher_no, j.voucher_id, j.EntryType, j.entryScreen, j.DrAccID, j.CrAccID,
	dr.nm AS DrParty, cr.nm AS CrParty, cr.accGUID AS CrAccGUID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist dr ON j.DrAccID = dr.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
GO
CREATE VIEW [dbo].[ItemLedgerForSalePurchaseGrid] AS
SELECT t.hID, t.hGUID, t.JournalID, t.journalGUID, t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, m.nm AS Mfgby, u.UnitSymbol,
	t.barcodeID, t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.SaleUnitID, t.billqty, t.billUnitID,
	t.billRate, t.TaxRate, t.prate, t.mrpall, t.mrpbeforetax, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxID, t.TaxPercent, t.TaxAmt, t.TaxSuff, t.NCCDPercent, t.NCCDAmt, t.CessPercent, t.CessAmt, t.AddlCessRt, t.AddlCessAmt,
	t.cst_rt, t.gross_amt, t.TradeRate, t.NetTradeRate, t.NetRate, t.PrevRate, t.TaxableAmt, t.NetAmt,
	t.LotPercent, t.LotPercentTxt, t.SignedSaleQty, t.prodval,
	CASE WHEN t.dr_side = 0 THEN -t.NetAmt ELSE t.NetAmt END AS SignedAmt,
	CASE WHEN t.dr_side = 0 THEN -t.TaxableAmt ELSE t.TaxableAmt END AS SignedTaxableAmt,
	t.dr_side, t.is_memo, t.remarks, t.referance, t.isvalid, t.binID, t.itemtype, t.Excise, t.EDamt,
	j.journal_dt, j.voucher_no, j.voucher_id, j.EntryType, j.entryScreen, j.DrAccID, j.CrAccID,
	dr.nm AS DrParty, cr.nm AS CrParty, cr.accGUID AS CrAccGUID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist dr ON j.DrAccID = dr.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
GO
CREATE VIEW [dbo].[ItemLedgerForFinalReports] AS
SELECT t.hID, t.hGUID, t.JournalID, t.journalGUID, t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, m.nm AS Mfgby, u.UnitSymbol,
	t.barcodeID, t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.SaleUnitID, t.billqty, t.billUnitID,
	t.billRate, t.TaxRate, t.prate, t.mrpall, t.mrpbeforetax, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxID, t.TaxPercent, t.TaxAmt, t.TaxSuff, t.NCCDPercent, t.NCCDAmt, t.CessPercent, t.CessAmt, t.AddlCessRt, t.AddlCessAmt,
	t.cst_rt, t.gross_amt, t.TradeRate, t.NetTradeRate, t.NetRate, t.PrevRate, t.TaxableAmt, t.NetAmt,
	t.LotPercent, t.LotPercentTxt, t.SignedSaleQty, t.prodval,
	CASE WHEN t.dr_side = 0 THEN -t.NetAmt ELSE t.NetAmt END AS SignedAmt,
	CASE WHEN t.dr_side = 0 THEN -t.TaxableAmt ELSE t.TaxableAmt END AS SignedTaxableAmt,
	t.dr_side, t.is_memo, t.remarks, t.referance, t.isvalid, t.binID, t.itemtype, t.Excise, t.EDamt,
	j.journal_dt, j.voucher_no, j.voucher_id, j.EntryType, j.entryScreen, j.DrAccID, j.CrAccID,
	dr.nm AS DrParty, cr.nm AS CrParty, cr.accGUID AS CrAccGUID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist dr ON j.DrAccID = dr.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
GO
CREATE VIEW [dbo].[ItemLedgerForValidGoods] AS
SELECT t.hID, t.hGUID, t.JournalID, t.journalGUID, t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, m.nm AS Mfgby, u.UnitSymbol,
	t.barcodeID, t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.SaleUnitID, t.billqty, t.billUnitID,
	t.billRate, t.TaxRate, t.prate, t.mrpall, t.mrpbeforetax, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxID, t.TaxPercent, t.TaxAmt, t.TaxSuff, t.NCCDPercent, t.NCCDAmt, t.CessPercent, t.CessAmt, t.AddlCessRt, t.AddlCessAmt,
	t.cst_rt, t.gross_amt, t.TradeRate, t.NetTradeRate, t.NetRate, t.PrevRate, t.TaxableAmt, t.NetAmt,
	t.LotPercent, t.LotPercentTxt, t.SignedSaleQty, t.prodval,
	CASE WHEN t.dr_side = 0 THEN -t.NetAmt ELSE t.NetAmt END AS SignedAmt,
	CASE WHEN t.dr_side = 0 THEN -t.TaxableAmt ELSE t.TaxableAmt END AS SignedTaxableAmt,
	t.dr_side, t.is_memo, t.remarks, t.referance, t.isvalid, t.binID, t.itemtype, t.Excise, t.EDamt,
	j.journal_dt, j.voucher_no, j.voucher_id, j.EntryType, j.entryScreen, j.DrAccID, j.CrAccID,
	dr.nm AS DrParty, cr.nm AS CrParty, cr.accGUID AS CrAccGUID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist dr ON j.DrAccID = dr.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
GO
CREATE VIEW [dbo].[ServiceLedger] AS
SELECT t.hID, t.hGUID, t.JournalID, t.journalGUID, t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, m.nm AS Mfgby, u.UnitSymbol,
	t.barcodeID, t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.SaleUnitID, t.billqty, t.billUnitID,
	t.billRate, t.TaxRate, t.prate, t.mrpall, t.mrpbeforetax, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxID, t.TaxPercent, t.TaxAmt, t.TaxSuff, t.NCCDPercent, t.NCCDAmt, t.CessPercent, t.CessAmt, t.AddlCessRt, t.AddlCessAmt,
	t.cst_rt, t.gross_amt, t.TradeRate, t.NetTradeRate, t.NetRate, t.PrevRate, t.TaxableAmt, t.NetAmt,
	t.LotPercent, t.LotPercentTxt, t.SignedSaleQty, t.prodval,
	CASE WHEN t.dr_side = 0 THEN -t.NetAmt ELSE t.NetAmt END AS SignedAmt,
	CASE WHEN t.dr_side = 0 THEN -t.TaxableAmt ELSE t.TaxableAmt END AS SignedTaxableAmt,
	t.dr_side, t.is_memo, t.remarks, t.referance, t.isvalid, t.binID, t.itemtype, t.Excise, t.EDamt,
	j.journal_dt, j.voucher_no, j.voucher_id, j.EntryType, j.entryScreen, j.DrAccID, j.CrAccID,
	dr.nm AS DrParty, cr.nm AS CrParty, cr.accGUID AS CrAccGUID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist dr ON j.DrAccID = dr.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
GO
CREATE VIEW [dbo].[CurrentItemTran] AS
SELECT j.journal_dt, j.voucher_no, j.voucher_id, j.DrAccID, j.CrAccID, cr.accGUID AS CrAccGUID, t.ItemID, t.ItemGUID, t.batch, t.expdt,
	t.qty, t.freeqty, t.totqty, t.totSaleQty, t.SaleUnitID, t.billRate, t.idiscPercent, t.TradeDiscPercent, t.LotPercent, t.LotPercentTxt,
	t.dr_side, t.prate, t.mrpall, t.hID, t.hGUID, t.TradeRate, t.NetTradeRate, ISNULL(cr.nm, '') AS Party, t.NetRate, t.journalGUID, j.EntryType,
	t.TaxPercent, t.Excise, t.EDamt, t.NCCDPercent, t.NCCDAmt, t.CessPercent, t.CessAmt, t.cst_rt, t.itemtype,
	0 AS PrevYear, 0 AS IdReplaced, t.referance, t.SignedSaleQty, t.is_memo, t.isvalid, t.SplDiscAmt
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
GO
CREATE VIEW [dbo].[ItemTranGroupByJournalGUID] AS
SELECT t.JournalID, t.journalGUID, t.dr_side,
	SUM(t.NetAmt) AS NetAmt, SUM(t.gross_amt) AS TotGross, SUM(t.TaxableAmt) AS TotTaxable, SUM(t.TaxAmt) AS TotTax,
	SUM(t.CessAmt) AS TotCess, SUM(t.AddlCessAmt) AS TotAddlCess, SUM(t.NCCDAmt) AS TotNccd, SUM(t.TaxSuff) AS TotTaxSuff,
	SUM(t.mrpall * t.totqty) AS TotMRP, SUM(t.TradeRate * t.qty) AS TotTrade, SUM(t.NetTradeRate * t.totqty) AS TotNetTrade,
	SUM(t.prate * t.totSaleQty) AS TotPrate, SUM(t.TaxableAmt - t.prate * t.totSaleQty) AS TotProfit,
	SUM(t.billRate * t.qty * t.idiscPercent / 100) AS TotIDISC, SUM(t.SplDiscAmt) AS TotSpDisc,
	SUM((t.billRate * t.qty - t.billRate * t.qty * t.idiscPercent / 100) * t.TradeDiscPercent / 100) AS TotTdisAfteIdis,
	SUM(t.billRate * t.qty * t.TradeDiscPercent / 100) AS TotTDiscNormal
FROM ItemTran t
GROUP BY t.JournalID, t.journalGUID, t.dr_side
GO
CREATE VIEW [dbo].[BatchStock] AS
SELECT t.ItemID, MAX(t.ItemGUID) AS ItemGUID, t.referance, MAX(t.batch) AS batch, MAX(t.expdt) AS ExpDt, MAX(t.mrpall) AS mrpall,
	MAX(t.TradeRate) AS TradeRate, SUM(t.SignedSaleQty) AS SaleQty, SUM(CASE WHEN t.dr_side = 1 THEN t.freeqty ELSE 0 END) AS Free
FROM ItemTran t
GROUP BY t.ItemID, t.referance
GO
CREATE VIEW [dbo].[BatchStockAll] AS
SELECT t.ItemID, MAX(t.ItemGUID) AS ItemGUID, t.referance, MAX(t.batch) AS batch, MAX(t.expdt) AS ExpDt, MAX(t.mrpall) AS mrpall,
	MAX(t.TradeRate) AS TradeRate, SUM(t.SignedSaleQty) AS SaleQty
FROM ItemTran t
GROUP BY t.ItemID, t.referance
GO
-- A batch's stock with its expiry, which the expiry write-off (frmExpiryAdjustmant) lists up to a date.
CREATE VIEW [dbo].[ExpiryStockAll] AS
SELECT t.ItemID, t.referance, MAX(t.batch) AS batch, MAX(t.expdt) AS ExpDt, MAX(t.mrpall) AS mrpall, SUM(t.SignedSaleQty) AS SaleQty
FROM ItemTran t
GROUP BY t.ItemID, t.referance
GO
-- One row a batch (ItemID, referance): its stock left, with the batch, rates, date, bill, party and bin of the line that
-- brought it in (its first purchase-side line). The same for BatchStockAllDetails and BatchStockBinDetails.
CREATE VIEW [dbo].[BatchStockDetails] AS
SELECT t.ItemID, t.ItemGUID, t.referance, t.batch, t.expdt AS ExpDt, t.mrpall, t.TradeRate, t.idiscPercent, t.TradeDiscPercent, t.LotPercent,
	(SELECT SUM(x.SignedSaleQty) FROM ItemTran x WHERE x.ItemID = t.ItemID AND x.referance = t.referance) AS SaleQty, t.remarks, j.journal_dt, j.voucher_id, cr.nm AS crParty, b.nm AS BinName, b.nm AS bin, i.hID AS ChildItemHID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
	LEFT OUTER JOIN ListMaster b ON t.binID = b.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
WHERE t.hID = (SELECT ISNULL(MIN(CASE WHEN x.dr_side = 1 THEN x.hID END), MIN(x.hID)) FROM ItemTran x WHERE x.ItemID = t.ItemID AND x.referance = t.referance)
GO
CREATE VIEW [dbo].[BatchStockAllDetails] AS
SELECT t.ItemID, t.ItemGUID, t.referance, t.batch, t.expdt AS ExpDt, t.mrpall, t.TradeRate, t.idiscPercent, t.TradeDiscPercent, t.LotPercent,
	(SELECT SUM(x.SignedSaleQty) FROM ItemTran x WHERE x.ItemID = t.ItemID AND x.referance = t.referance) AS SaleQty, t.remarks, j.journal_dt, j.voucher_id, cr.nm AS crParty, b.nm AS BinName, b.nm AS bin, i.hID AS ChildItemHID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
	LEFT OUTER JOIN ListMaster b ON t.binID = b.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
WHERE t.hID = (SELECT ISNULL(MIN(CASE WHEN x.dr_side = 1 THEN x.hID END), MIN(x.hID)) FROM ItemTran x WHERE x.ItemID = t.ItemID AND x.referance = t.referance)
GO
CREATE VIEW [dbo].[BatchStockBinDetails] AS
SELECT t.ItemID, t.ItemGUID, t.referance, t.batch, t.expdt AS ExpDt, t.mrpall, t.TradeRate, t.idiscPercent, t.TradeDiscPercent, t.LotPercent,
	(SELECT SUM(x.SignedSaleQty) FROM ItemTran x WHERE x.ItemID = t.ItemID AND x.referance = t.referance) AS SaleQty, t.remarks, j.journal_dt, j.voucher_id, cr.nm AS crParty, b.nm AS BinName, b.nm AS bin, i.hID AS ChildItemHID
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN acclist cr ON j.CrAccID = cr.hID
	LEFT OUTER JOIN ListMaster b ON t.binID = b.hID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
WHERE t.hID = (SELECT ISNULL(MIN(CASE WHEN x.dr_side = 1 THEN x.hID END), MIN(x.hID)) FROM ItemTran x WHERE x.ItemID = t.ItemID AND x.referance = t.referance)
GO
CREATE VIEW [dbo].[ItemStock] AS
SELECT i.hID, i.itemGUID, i.nm, i.packing, i.itemAlias, i.itemcode, m.nm AS mfg,
	(SELECT SUM(t.SignedSaleQty) FROM ItemTran t WHERE t.ItemID = i.hID) AS SignedSaleQty
FROM items i
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
GO
CREATE VIEW [dbo].[ItemStockAll] AS
SELECT i.hID, i.itemGUID, i.nm, i.packing, i.itemAlias, i.itemcode, m.nm AS mfg,
	(SELECT SUM(t.SignedSaleQty) FROM ItemTran t WHERE t.ItemID = i.hID) AS SignedSaleQty
FROM items i
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
GO
CREATE VIEW [dbo].[ItemListMfgStock] AS
SELECT i.hID, i.itemGUID, i.nm, i.packing, i.itemAlias, i.itemcode, m.nm AS mfg,
	(SELECT SUM(t.SignedSaleQty) FROM ItemTran t WHERE t.ItemID = i.hID) AS SignedSaleQty
FROM items i
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
GO
CREATE VIEW [dbo].[ItemListMfgStockAll] AS
SELECT i.hID, i.itemGUID, i.nm, i.packing, i.itemAlias, i.itemcode, m.nm AS mfg,
	(SELECT SUM(t.SignedSaleQty) FROM ItemTran t WHERE t.ItemID = i.hID) AS SignedSaleQty
FROM items i
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
GO
CREATE VIEW [dbo].[ItemStockForSaleList] AS
SELECT i.hID, i.itemGUID, i.nm, i.packing, i.itemAlias, i.itemcode, m.nm AS mfg,
	(SELECT SUM(t.SignedSaleQty) FROM ItemTran t WHERE t.ItemID = i.hID) AS SignedSaleQty
FROM items i
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
GO
CREATE VIEW [dbo].[ItemStockAlias] AS
SELECT i.hID, i.itemGUID, i.nm, i.packing, i.itemAlias, i.itemcode, m.nm AS mfg,
	(SELECT SUM(t.SignedSaleQty) FROM ItemTran t WHERE t.ItemID = i.hID) AS SignedSaleQty
FROM items i
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
GO
CREATE VIEW [dbo].[SalesOrderItemTran] AS
SELECT d.hID, d.JournalID, d.journalGUID, d.ItemID, i.nm AS ItemNm, u.UnitSymbol, d.batch, d.qty, d.freeqty, d.totqty, d.billRate, d.mrpall,
	d.idiscPercent, d.TradeDiscPercent, d.TaxPercent, d.NetAmt, s.GrossAmt, d.dr_side, s.is_memo,
	s.journal_dt, s.voucher_no, s.voucher_id, s.CrAccID, s.T1, s.T11, s.ID1, r.nm AS Route
FROM SalesOrderDetails d
	INNER JOIN SalesOrder s ON d.journalGUID = s.journalGUID
	LEFT OUTER JOIN items i ON d.ItemID = i.hID
	LEFT OUTER JOIN Units u ON d.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist a ON s.CrAccID = a.hID
	LEFT OUTER JOIN accdetails ad ON ad.accID = s.CrAccID
	LEFT OUTER JOIN ListMaster r ON ad.id1 = r.hID
GO
CREATE VIEW [dbo].[SalesOrderGroupByJournalGUID] AS
SELECT d.journalGUID, SUM(d.gross_amt) AS TotGross, SUM(d.TaxAmt) AS TotTax, SUM(d.CessAmt) AS TotCess, SUM(d.NetAmt) AS NetAmt
FROM SalesOrderDetails d
GROUP BY d.journalGUID
GO
-- ---------------------------------------------------------------------------
-- Report views over the vouchers. A voucher's entered row is the journal row whose hID is
-- journalDetails.JournalID (and ItemTran.JournalID); the accounts fix its kind:
-- sale DrAccID 29 dr_side 0, sales return 29/1, purchase 30/1, purchase return 30/0,
-- service provided 47/0, service received 48/1.
-- ---------------------------------------------------------------------------
CREATE VIEW [dbo].[Sales] AS
SELECT j.hID AS journalID, j.journalGUID, j.journal_dt,
	CONVERT(varchar(4), DATEPART(year, j.journal_dt)) + RIGHT('0' + CONVERT(varchar(2), DATEPART(month, j.journal_dt)), 2) AS ym,
	j.voucher_no, j.voucher_id, j.dr_amt, ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt, ISNULL(d.TCSamount, 0) AS TCSamount,
	j.CrAccID AS CustomerID, a.nm, a.identifier, d.id1 AS RootID, j.is_memo, j.entryScreen
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 29 AND j.dr_side = 0
GO
CREATE VIEW [dbo].[SalesReturn] AS
SELECT j.hID AS journalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, j.dr_amt, ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt,
	j.CrAccID AS CustomerID, a.nm, a.identifier, j.is_memo, j.entryScreen
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 29 AND j.dr_side = 1
GO
CREATE VIEW [dbo].[Purchase] AS
SELECT j.hID AS journalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, j.dr_amt, ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt,
	j.CrAccID AS VendorID, a.nm, a.identifier, j.is_memo, j.entryScreen
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 30 AND j.dr_side = 1
GO
CREATE VIEW [dbo].[PurchaseReturn] AS
SELECT j.hID AS journalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, j.dr_amt, ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt,
	j.CrAccID AS VendorID, a.nm, a.identifier, j.is_memo, j.entryScreen
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 30 AND j.dr_side = 0
GO
CREATE VIEW [dbo].[SalesWithJournalID] AS
SELECT j.hID AS journalID, j.journal_dt, j.voucher_no, j.voucher_id, j.dr_amt, ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt,
	j.CrAccID, a.nm, a.identifier, ad.T8 AS email
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN accdetails ad ON ad.accID = j.CrAccID
WHERE j.DrAccID = 29 AND j.dr_side = 0
GO
CREATE VIEW [dbo].[PuschaseReturnJournalID] AS
SELECT j.hID AS journalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, j.dr_amt, ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt,
	j.CrAccID, a.nm, a.identifier
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 30 AND j.dr_side = 0
GO
-- Sales = taxable value of the bill's lines, Pvalue = their purchase value (prate x quantity).
CREATE VIEW [dbo].[SalesProfit] AS
SELECT j.hID AS journalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, a.nm, ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt,
	ISNULL((SELECT SUM(t.TaxableAmt) FROM ItemTran t WHERE t.JournalID = j.hID), 0) AS Sales,
	ISNULL((SELECT SUM(t.prate * t.totSaleQty) FROM ItemTran t WHERE t.JournalID = j.hID), 0) AS Pvalue,
	ISNULL((SELECT SUM(t.TaxableAmt - t.prate * t.totSaleQty) FROM ItemTran t WHERE t.JournalID = j.hID), 0) AS Profit
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 29 AND j.dr_side = 0
GO
-- One row a sale bill's item line (the grid shows the view's own column names; the low/high profit report filters
-- {InventoryProfit.Profit Percent} and {InventoryProfit.Date}); profit as in SalesProfit, its percent on the sale value.
CREATE VIEW [dbo].[InventoryProfit] AS
SELECT j.journal_dt AS [Date], j.voucher_id AS [Bill No], a.nm AS [Party], i.nm AS [Item Name], t.batch AS [Batch], t.totSaleQty AS [Qty],
	t.TaxableAmt AS [Sale Value], t.prate * t.totSaleQty AS [Purchase Value], t.TaxableAmt - t.prate * t.totSaleQty AS [Profit],
	CASE WHEN t.TaxableAmt = 0 THEN 0 ELSE (t.TaxableAmt - t.prate * t.totSaleQty) * 100 / t.TaxableAmt END AS [Profit Percent]
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	INNER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 29 AND j.dr_side = 0
GO
-- Totals of a voucher's item lines by JournalID (the program's own ItemLedgerTotal has the same form).
CREATE VIEW [dbo].[ItemTranSummary] AS
SELECT t.JournalID, SUM(t.NetAmt) AS netAmount, SUM(t.gross_amt) AS GrossAmt, SUM(t.TaxAmt) AS TaxAmount, SUM(t.TaxableAmt) AS TaxableAmt
FROM ItemTran t
GROUP BY t.JournalID
GO
-- Bill printing: one row a line of the voucher, with the voucher's totals and the party's details
-- (accdetails T1 = phone, T5 = PIN; the party's state is its ListMaster row "NN-Name").
-- The sale bill's own print also reads the line's remarks, drug type, Excise and MultiMRP, the bill's route and the
-- name and address on it (journalDetails id1, T1, T11), the party's registration no (accdetails T4, as the party
-- windows keep it) and OtherState: 1 where the party's state is not the company's (GSTinfo.Stcd; the code's own
-- default 19 where unset).
CREATE VIEW [dbo].[ItemLedgerForSaleBillPrint] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.voucher_no, j.voucher_id, j.journal_dt, j.EntryType, j.entryScreen, j.is_memo, j.CrAccID,
	t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, i.mfgID, m.nm AS MFG, u.UnitSymbol, i.DrugType,
	t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.billRate, t.mrpall, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxRate, t.TaxPercent, t.TaxAmt, t.CessPercent, t.CessAmt, t.AddlCessAmt, t.gross_amt, t.TaxableAmt, t.NetAmt, t.NetRate, t.LotPercent, t.remarks, t.Excise, t.MultiMRP,
	d.AddDescription, d.AddAmt, d.LessDescription, d.LessAmt, d.AdjDescription, d.AdjAmt, d.AdjReferance, d.RoundOffAmt, d.TCSamount,
	d.GrossAmt AS GrossTotal, d.T1, d.T2, d.T3, d.id1, d.id1 AS RouteID, ISNULL(r.nm, '') AS RouteName, d.T1 AS NameAtBill, d.T11 AS AddressAtBill,
	a.nm AS CrAcNm, a.identifier AS CrAcAddress, a.GSTN AS CrAcGSTN, st.nm AS CrAcStateCode, ad.T5 AS PIN, ad.T1 AS Phone, ISNULL(ad.T4, '') AS RegNo,
	CASE WHEN a.StateCode <> ISNULL((SELECT TOP 1 g.Stcd FROM GSTinfo g), 19) THEN 1 ELSE 0 END AS OtherState
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN accdetails ad ON ad.accID = j.CrAccID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
	LEFT OUTER JOIN ListMaster r ON d.id1 = r.hID
WHERE (j.DrAccID = 29 OR j.DrAccID = 47) AND j.dr_side = 0
GO
CREATE VIEW [dbo].[ItemLedgerForSaleReturnPrint] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.voucher_no, j.voucher_id, j.journal_dt, j.EntryType, j.entryScreen, j.is_memo, j.CrAccID,
	t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, i.mfgID, m.nm AS MFG, u.UnitSymbol,
	t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.billRate, t.mrpall, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxRate, t.TaxPercent, t.TaxAmt, t.CessPercent, t.CessAmt, t.AddlCessAmt, t.gross_amt, t.TaxableAmt, t.NetAmt, t.NetRate, t.LotPercent,
	d.AddDescription, d.AddAmt, d.LessDescription, d.LessAmt, d.AdjDescription, d.AdjAmt, d.AdjReferance, d.RoundOffAmt, d.TCSamount,
	d.GrossAmt AS GrossTotal, d.T1, d.T2, d.T3, d.id1,
	a.nm AS CrAcNm, a.identifier AS CrAcAddress, a.GSTN AS CrAcGSTN, st.nm AS CrAcStateCode, ad.T5 AS PIN, ad.T1 AS Phone
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN accdetails ad ON ad.accID = j.CrAccID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
WHERE j.DrAccID = 29 AND j.dr_side = 1
GO
CREATE VIEW [dbo].[ItemLedgerForPurchaseBillPrint] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.voucher_no, j.voucher_id, j.journal_dt, j.EntryType, j.entryScreen, j.is_memo, j.CrAccID,
	t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, i.mfgID, m.nm AS MFG, u.UnitSymbol,
	t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.billRate, t.mrpall, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxRate, t.TaxPercent, t.TaxAmt, t.CessPercent, t.CessAmt, t.AddlCessAmt, t.gross_amt, t.TaxableAmt, t.NetAmt, t.NetRate, t.LotPercent,
	d.AddDescription, d.AddAmt, d.LessDescription, d.LessAmt, d.AdjDescription, d.AdjAmt, d.AdjReferance, d.RoundOffAmt, d.TCSamount,
	d.GrossAmt AS GrossTotal, d.T1, d.T2, d.T3, d.id1,
	a.nm AS CrAcNm, a.identifier AS CrAcAddress, a.GSTN AS CrAcGSTN, st.nm AS CrAcStateCode, ad.T5 AS PIN, ad.T1 AS Phone
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN accdetails ad ON ad.accID = j.CrAccID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
WHERE (j.DrAccID = 30 OR j.DrAccID = 48) AND j.dr_side = 1
GO
CREATE VIEW [dbo].[ItemLedgerForPurchaseReturnPrint] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.voucher_no, j.voucher_id, j.journal_dt, j.EntryType, j.entryScreen, j.is_memo, j.CrAccID,
	t.ItemID, i.itemGUID, i.nm, i.packing, i.hsn, i.mfgID, m.nm AS MFG, u.UnitSymbol,
	t.batch, t.mybatch, t.expdt, t.qty, t.freeqty, t.totqty, t.totSaleQty, t.billRate, t.mrpall, t.idiscPercent, t.TradeDiscPercent, t.SplDiscAmt,
	t.TaxRate, t.TaxPercent, t.TaxAmt, t.CessPercent, t.CessAmt, t.AddlCessAmt, t.gross_amt, t.TaxableAmt, t.NetAmt, t.NetRate, t.LotPercent,
	d.AddDescription, d.AddAmt, d.LessDescription, d.LessAmt, d.AdjDescription, d.AdjAmt, d.AdjReferance, d.RoundOffAmt, d.TCSamount,
	d.GrossAmt AS GrossTotal, d.T1, d.T2, d.T3, d.id1,
	a.nm AS CrAcNm, a.identifier AS CrAcAddress, a.GSTN AS CrAcGSTN, st.nm AS CrAcStateCode, ad.T5 AS PIN, ad.T1 AS Phone
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN accdetails ad ON ad.accID = j.CrAccID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
WHERE j.DrAccID = 30 AND j.dr_side = 0
GO
-- Outstanding bills: the bill's amount less what payments/receipts adjusted against it
-- (BillWisePayments.AdjJournalGUId = the bill's journalGUID).
-- Sales bills by customer: the customer's row of the voucher (DrAccID = customer).
CREATE VIEW [dbo].[BillDueList] AS
SELECT j.hID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, j.DrAccID, j.dr_amt,
	ISNULL(d.GrossAmt, j.dr_amt) - ISNULL((SELECT SUM(b.AdjAmount) FROM BillWisePayments b WHERE b.AdjJournalGUId = j.journalGUID), 0) AS due
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
WHERE j.CrAccID = 29 AND j.dr_side = 1
GO
-- Purchase bills by supplier (CrAccID = supplier).
CREATE VIEW [dbo].[BillPaymentList] AS
SELECT j.hID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, j.CrAccID, j.dr_amt,
	ISNULL(d.GrossAmt, j.dr_amt) - ISNULL((SELECT SUM(b.AdjAmount) FROM BillWisePayments b WHERE b.AdjJournalGUId = j.journalGUID), 0) AS due
FROM journal j
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
WHERE j.DrAccID = 30 AND j.dr_side = 1
GO
-- The bills a payment/receipt (journalGUID) was adjusted against.
CREATE VIEW [dbo].[BillWisePaymentList] AS
SELECT b.hID, b.journalGUID, b.AdjJournalGUId, b.AdjAmount, j.journal_dt AS Journal_dt, j.voucher_id, j.voucher_no,
	ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt, j.entryScreen
FROM BillWisePayments b
	INNER JOIN journalDetails d ON d.journalGUID = b.AdjJournalGUId
	INNER JOIN journal j ON j.hID = d.JournalID
GO
-- The sale bill that adjusted a sales return: the sale's journalDetails.AdjReferance holds the
-- return's journalGUID.
CREATE VIEW [dbo].[AdjustedReturn] AS
SELECT d.AdjReferance AS journalGUID, j.voucher_id AS BillNo, j.journal_dt AS BillDate, j.journalGUID AS BillJournalGUID, d.AdjAmt
FROM journalDetails d
	INNER JOIN journal j ON j.hID = d.JournalID
WHERE d.AdjReferance IS NOT NULL AND d.AdjReferance <> ''
GO
-- GST returns: one row a line. Same state as the company (GSTinfo.Stcd, a state's ListMaster hID)
-- or no state: CGST + SGST halves; another state: IGST. Returns carry negative amounts.
CREATE VIEW [dbo].[GSTR1] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, a.nm, a.GSTN, a.GSTNDT, st.nm AS StateName,
	ISNULL(d.GrossAmt, j.dr_amt) AS grossamt, i.hsn AS HSN, i.itemcode, t.totSaleQty, t.TaxPercent, t.TaxableAmt, t.TaxAmt, t.CessAmt, t.AddlCessAmt,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN t.TaxAmt / 2 ELSE 0 END AS CGST,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN t.TaxAmt / 2 ELSE 0 END AS SGST,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN 0 ELSE t.TaxAmt END AS IGST
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
WHERE (j.DrAccID = 29 OR j.DrAccID = 47) AND j.dr_side = 0
GO
CREATE VIEW [dbo].[GSTR1Return] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, a.nm, a.GSTN, a.GSTNDT, st.nm AS StateName,
	-ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt, i.hsn AS HSN, i.itemcode, -t.totSaleQty AS totSaleQty, t.TaxPercent,
	-t.TaxableAmt AS TaxableAmt, -t.TaxAmt AS TaxAmt, -t.CessAmt AS CessAmt, -t.AddlCessAmt AS AddlCessAmt,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN -t.TaxAmt / 2 ELSE 0 END AS CGST,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN -t.TaxAmt / 2 ELSE 0 END AS SGST,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN 0 ELSE -t.TaxAmt END AS IGST
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
WHERE j.DrAccID = 29 AND j.dr_side = 1
GO
CREATE VIEW [dbo].[GSTR2] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, a.nm, a.GSTN, a.GSTNDT, st.nm AS StateName,
	ISNULL(d.GrossAmt, j.dr_amt) AS grossamt, i.hsn, i.itemcode, t.totSaleQty, t.TaxPercent, t.TaxableAmt, t.TaxAmt, t.CessAmt, t.AddlCessAmt,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN t.TaxAmt / 2 ELSE 0 END AS CGST,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN t.TaxAmt / 2 ELSE 0 END AS SGST,
	CASE WHEN a.StateCode IS NULL OR a.StateCode = ISNULL((SELECT TOP 1 CONVERT(int, g.Stcd) FROM GSTinfo g), a.StateCode) THEN 0 ELSE t.TaxAmt END AS IGST
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
WHERE (j.DrAccID = 30 OR j.DrAccID = 48) AND j.dr_side = 1
GO
CREATE VIEW [dbo].[GSTR2Return] AS
SELECT t.hID, t.JournalID, j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, a.nm, a.GSTN, a.GSTNDT, st.nm AS StateName,
	-ISNULL(d.GrossAmt, j.dr_amt) AS GrossAmt, i.hsn, i.itemcode, -t.totSaleQty AS totSaleQty, t.TaxPercent,
	-t.TaxableAmt AS TaxableAmt, -t.TaxAmt AS TaxAmt, -t.CessAmt AS CessAmt, -t.AddlCessAmt AS AddlCessAmt
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
	LEFT OUTER JOIN ListMaster st ON a.StateCode = st.hID
WHERE j.DrAccID = 30 AND j.dr_side = 0
GO
-- GST Reports' Periodic Waybill to CSV: the sale bills of GSTR1, a bill a row, and their lines, in the columns of
-- the e-invoice upload; what the books do not hold (pin, phone, state cess ...) is blank or 0.
CREATE VIEW [dbo].[WayBill_Invoice] AS
SELECT 'B2B' AS [Supply Type Code], 'No' AS [IGST on Intra], 'INV' AS [Document Type], g.voucher_id AS [Document Number], g.journal_dt AS [Document Date],
	g.GSTN AS [Buyer GSTIN], g.nm AS [Buyer Legal Name], g.nm AS [Buyer Trade Name], a.StateCode AS [Buyer POS], a.identifier AS [Buyer Addr1], '' AS [Buyer Addr2],
	'' AS [Buyer Location], '' AS [Buyer Pin code], a.StateCode AS [Buyer State], '' AS [Buyer Phone Number], '' AS [Buyer Email Id],
	SUM(g.TaxableAmt) AS [Total Taxable Value], SUM(g.SGST) AS [Sgst Amt], SUM(g.CGST) AS [Cgst Amt], SUM(g.IGST) AS [Igst Amt],
	SUM(g.CessAmt + g.AddlCessAmt) AS [Cess Amount], 0 AS [State Cess Amt], 0 AS Discount, 0 AS [Other Charges], MAX(d.RoundOffAmt) AS [Round Off],
	SUM(g.TaxableAmt + g.TaxAmt + g.CessAmt + g.AddlCessAmt) + MAX(d.RoundOffAmt) AS [Total Invoice value]
FROM GSTR1 g
	INNER JOIN journal j ON j.hID = g.JournalID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = g.journalGUID
	LEFT OUTER JOIN acclist a ON a.hID = j.CrAccID
GROUP BY g.JournalID, g.voucher_id, g.journal_dt, g.GSTN, g.nm, a.StateCode, a.identifier
GO
CREATE VIEW [dbo].[WayBill_Items] AS
SELECT 'INV' AS [Document Type], g.voucher_id AS [Document Number], g.journal_dt AS [Document Date], i.nm AS [Product Description], g.HSN AS [HSN Code],
	t.billqty AS Quantity, u.UnitSymbol AS Unit, t.billRate AS [Unit Price], t.gross_amt AS [Gross Amount], t.gross_amt - t.TaxableAmt AS Discount,
	t.TaxableAmt AS [Pre Tax Value], t.TaxableAmt AS [Taxable Value], t.TaxPercent AS [GST Rate%], g.SGST AS [Sgst Amt], g.CGST AS [Cgst Amt], g.IGST AS [Igst Amt],
	t.CessPercent AS [Cess Rate], t.CessAmt AS [Cess Amt], t.AddlCessAmt AS [Non Adval], 0 AS [State Cess Rate], 0 AS [State Cess Amt], 0 AS [State Non Adval],
	0 AS [Other Charges], t.TaxableAmt + t.TaxAmt + t.CessAmt + t.AddlCessAmt AS [Item Total], g.GSTN AS [Buyer GSTIN]
FROM GSTR1 g
	INNER JOIN ItemTran t ON t.hID = g.hID
	LEFT OUTER JOIN items i ON i.hID = t.ItemID
	LEFT OUTER JOIN Units u ON u.hID = t.billUnitID
GO
-- Stock valuation: average purchase rate of an item per sale unit over its inward lines.
CREATE VIEW [dbo].[PurchaseRates] AS
SELECT t.ItemID, MAX(t.ItemGUID) AS itemGUID,
	CASE WHEN SUM(t.totSaleQty) = 0 THEN 0 ELSE SUM(t.prate * t.totSaleQty) / SUM(t.totSaleQty) END AS AvgPurchaseRt
FROM ItemTran t
WHERE t.dr_side = 1
GROUP BY t.ItemID
GO
CREATE VIEW [dbo].[StockSummary] AS
SELECT i.hID AS ItemID, i.itemGUID, i.nm AS ItemName, s.SaleQty,
	CASE WHEN ISNULL(u.ConversionRatio, 0) = 0 THEN s.SaleQty ELSE s.SaleQty / u.ConversionRatio END AS Qty,
	ISNULL(p.AvgPurchaseRt, 0) AS AvgPurchaseRt, s.SaleQty * ISNULL(p.AvgPurchaseRt, 0) AS Amount
FROM items i
	INNER JOIN (SELECT t.ItemID, SUM(t.SignedSaleQty) AS SaleQty FROM ItemTran t GROUP BY t.ItemID) s ON s.ItemID = i.hID
	LEFT OUTER JOIN PurchaseRates p ON p.ItemID = i.hID
	LEFT OUTER JOIN Units u ON i.unitID = u.hID
GO
-- Batches of an item (a batch is the purchase line its referance names) with their stock.
CREATE VIEW [dbo].[BatchDetails] AS
SELECT MIN(t.hID) AS hID, t.ItemID, MAX(t.ItemGUID) AS ItemGUID, t.referance, MAX(t.batch) AS batch, MAX(t.expdt) AS ExpDt,
	MAX(t.mrpall) AS mrpall, MAX(t.TradeRate) AS TradeRate, SUM(t.SignedSaleQty) AS saleqty, SUM(t.SignedSaleQty) AS Qty
FROM ItemTran t
GROUP BY t.ItemID, t.referance
GO
CREATE VIEW [dbo].[ItemsStockWithReferance] AS
SELECT t.referance, MAX(t.ItemID) AS ItemID, MAX(t.expdt) AS ExpDt, SUM(t.SignedSaleQty) AS SaleQty
FROM ItemTran t
GROUP BY t.referance
HAVING SUM(t.SignedSaleQty) > 0
GO
-- The item lines with their signed stock and purchase rate, which Year Ending nets per item and referance.
CREATE VIEW [dbo].[ItemStockByReferance] AS
SELECT t.ItemID, t.SignedSaleQty, t.prate, t.referance
FROM ItemTran t
GO
CREATE VIEW [dbo].[RouteMfgItemSales] AS
SELECT t.hID, t.JournalID, j.journal_dt, j.voucher_id AS Voucher_id, a.nm AS CrParty, r.nm AS Route, r.hGUID AS RouteGUID, d.id1 AS RouteID,
	m.nm AS MFG, i.mfgID, i.nm, t.totqty AS TotQty, t.NetAmt
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN ListMaster m ON i.mfgID = m.hID
	LEFT OUTER JOIN ListMaster r ON d.id1 = r.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 29 AND j.dr_side = 0
GO
-- Sales of items that carry a drug type (journalDetails.id1 is the doctor on a retail sale).
CREATE VIEW [dbo].[SchDrugSalesRegister] AS
SELECT t.hID, j.journal_dt, j.voucher_id, a.nm AS Customer, a.identifier AS Address, dr.nm AS Doctor, i.nm, t.mybatch, t.expdt,
	i.DrugType AS DrgType, t.totqty, u.UnitSymbol AS saleunit
FROM ItemTran t
	INNER JOIN journal j ON t.JournalID = j.hID
	LEFT OUTER JOIN journalDetails d ON d.journalGUID = j.journalGUID
	LEFT OUTER JOIN items i ON t.ItemID = i.hID
	LEFT OUTER JOIN Units u ON t.SaleUnitID = u.hID
	LEFT OUTER JOIN ListMaster dr ON d.id1 = dr.hID
	LEFT OUTER JOIN acclist a ON j.CrAccID = a.hID
WHERE j.DrAccID = 29 AND j.dr_side = 0 AND i.DrugType IS NOT NULL AND i.DrugType <> ''
GO
CREATE VIEW [dbo].[CustomerListByRoute] AS
SELECT a.hID, a.accGUID, a.nm, a.identifier, a.PrimaryLavelID, d.id1 AS ID1
FROM acclist a
	LEFT OUTER JOIN accdetails d ON d.accID = a.hID
WHERE a.is_ledger < 2
GO
CREATE VIEW [dbo].[ItemListForImportBill] AS
SELECT i.hID, i.itemGUID, i.nm, i.packing
FROM items i
WHERE i.is_ledger < 2
GO
CREATE VIEW [dbo].[ListMasterGroup] AS
SELECT m.hID, m.nm, g.nm AS groupname, m.underGroupID
FROM ListMaster m
	LEFT OUTER JOIN ListGroup g ON m.underGroupID = g.hID
GO
CREATE VIEW [dbo].[CompositItemDetails] AS
SELECT c.hID, c.ItemMasterGUID, c.itemGUID, i.nm AS ItemName, c.Qty, u.UnitSymbol
FROM CompositItem c
	LEFT OUTER JOIN items i ON c.itemGUID = i.itemGUID
	LEFT OUTER JOIN Units u ON i.unitID = u.hID
GO
CREATE VIEW [dbo].[POSearch] AS
SELECT p.hID, p.journalGUID, p.voucher_no, p.journal_dt, a.nm AS Nm
FROM PurchaseOrder p
	LEFT OUTER JOIN acclist a ON p.CrAccID = a.hID
GO
-- Purchase order fill (frmFillPO): the item ledger's lines with the voucher's parties (a sale's DrParty is 'Sales Accounts')
-- and the item's manufacturer.
CREATE VIEW [dbo].[StockSaleByManufacturer] AS
SELECT l.ItemID, l.nm, i.mfgID, l.Mfgby, l.SignedSaleQty, l.journal_dt, l.DrParty, l.CrParty
FROM ItemLedger l
	LEFT OUTER JOIN items i ON l.ItemID = i.hID
GO
-- The items of each party (CrAccID) of this year's item lines, with the average purchase rate and the stock.
CREATE VIEW [dbo].[PurchaseOrderListCurrent] AS
SELECT s.ItemID, k.SignedSaleQty AS Stock, i.nm, s.VendorID, p.AvgPurchaseRt AS Rate, i.mfgID
FROM (SELECT c.CrAccID AS VendorID, c.ItemID FROM CurrentItemTran c WHERE c.CrAccID > 0 GROUP BY c.ItemID, c.CrAccID) s
	INNER JOIN items i ON s.ItemID = i.hID
	LEFT OUTER JOIN PurchaseRates p ON p.ItemID = i.hID
	LEFT OUTER JOIN ItemStock k ON k.hID = i.hID
GO
CREATE VIEW [dbo].[TasksDetailsView] AS
SELECT t.hID, t.ProposedStartDate, t.TaskTitle, t.AssignedBy, t.AssignedTo, b.nm AS AssignedByNm, e.nm AS AssignedToNm, t.PresentStatus,
	t.Status, t.DueDate, t.ContactsID
FROM Tasks t
	LEFT OUTER JOIN acclist b ON t.AssignedBy = b.hID
	LEFT OUTER JOIN acclist e ON t.AssignedTo = e.hID
GO
CREATE VIEW [dbo].[OldItemTranDetails] AS
SELECT o.hID, o.journal_dt, o.voucher_id, o.Party AS party, i.nm AS Itemname, o.batch, o.qty, o.freeqty, o.totqty, o.billrate AS billRate,
	o.prate, o.mrpall, o.idiscpercent AS idiscPercent, o.tradediscpercent AS TradeDiscPercent, o.taxpercent AS TaxPercent, o.edamt AS EDamt,
	o.netrate AS NetRate,
	CASE WHEN o.qty <> 0 AND o.freeqty <> 0 THEN CONVERT(decimal(8,4), (o.freeqty / (o.freeqty + o.qty)) * 100) ELSE 0 END AS LotPercent,
	o.dr_side
FROM OldItemTran o
	LEFT OUTER JOIN items i ON o.itemid = i.hID
GO
-- ---------------------------------------------------------------------------
-- Stored procedures called by the entry screens.
-- ---------------------------------------------------------------------------
CREATE PROCEDURE [dbo].[usp_AddCompoundUnit]
	@UnitName nvarchar(200) = NULL,
	@UnitSymbol nvarchar(200) = NULL,
	@UnitType nvarchar(200) = NULL,
	@IsCompound bit = NULL,
	@FirstUnit int = NULL,
	@ConversionRatio decimal(18, 4) = NULL,
	@SecondUnit int = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO Units (UnitName, UnitSymbol, UnitType, IsCompound, FirstUnit, ConversionRatio, SecondUnit, create_user, createTime)
	VALUES (@UnitName, @UnitSymbol, @UnitType, @IsCompound, @FirstUnit, @ConversionRatio, @SecondUnit, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_AddContacts]
	@nm nvarchar(200) = NULL,
	@DOB date = NULL,
	@Email nvarchar(200) = NULL,
	@Mobile nvarchar(200) = NULL,
	@Designation nvarchar(200) = NULL,
	@organization nvarchar(200) = NULL,
	@OrgEmail nvarchar(200) = NULL,
	@OrgMobile nvarchar(200) = NULL,
	@OrgAddress1 nvarchar(200) = NULL,
	@City nvarchar(200) = NULL,
	@PIN nvarchar(200) = NULL,
	@StateCode int = NULL,
	@Distance int = NULL,
	@Notes nvarchar(200) = NULL,
	@ContactSource nvarchar(200) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO Contacts (nm, DOB, Email, Mobile, Designation, organization, OrgEmail, OrgMobile, OrgAddress1, City, PIN, StateCode, Distance, Notes, ContactSource, create_user, createTime)
	VALUES (@nm, @DOB, @Email, @Mobile, @Designation, @organization, @OrgEmail, @OrgMobile, @OrgAddress1, @City, @PIN, @StateCode, @Distance, @Notes, @ContactSource, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_AddCustomerVendor]
	@nm nvarchar(200) = NULL,
	@underGroupID int = NULL,
	@PrimaryLavelID int = NULL,
	@accAlias nvarchar(200) = NULL,
	@identifier nvarchar(200) = NULL,
	@GSTN nvarchar(200) = NULL,
	@GSTNDT date = NULL,
	@StateCode int = NULL,
	@is_ledger int = NULL,
	@create_user int = NULL,
	@T1 varchar(200) = NULL,
	@T2 varchar(200) = NULL,
	@T3 varchar(200) = NULL,
	@T4 varchar(200) = NULL,
	@T5 varchar(200) = NULL,
	@T6 varchar(200) = NULL,
	@T7 varchar(200) = NULL,
	@T8 varchar(200) = NULL,
	@N1 int = NULL,
	@N2 int = NULL,
	@N3 int = NULL,
	@id1 int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @nm IS NULL OR LTRIM(RTRIM(@nm)) = ''
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Name is blank'
	END
	ELSE
	BEGIN
	INSERT INTO acclist (nm, underGroupID, PrimaryLavelID, accAlias, identifier, GSTN, GSTNDT, StateCode, is_ledger, create_user, createTime)
	VALUES (@nm, @underGroupID, @PrimaryLavelID, @accAlias, @identifier, @GSTN, @GSTNDT, @StateCode, @is_ledger, @create_user, GETDATE())
	DECLARE @aid int
	SET @aid = @@IDENTITY
	INSERT INTO accdetails (accID, accGUID, T1, T2, T3, T4, T5, T6, T7, T8, N1, N2, N3, id1)
	VALUES (@aid, (SELECT accGUID FROM acclist WHERE hID = @aid), @T1, @T2, @T3, @T4, @T5, @T6, @T7, @T8, @N1, @N2, @N3, @id1)
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_AddDischarge]
	@CertificateNo nvarchar(100) = NULL,
	@accID int = NULL,
	@PatientName nvarchar(200) = NULL,
	@age nvarchar(200) = NULL,
	@sex nvarchar(100) = NULL,
	@Address nvarchar(100) = NULL,
	@RegNo varchar(200) = NULL,
	@BedNo varchar(200) = NULL,
	@DateOfAdmission date = NULL,
	@DateOfDischarge date = NULL,
	@DoctorID nvarchar(100) = NULL,
	@FinalDiagnosis nvarchar(200) = NULL,
	@Treatment nvarchar(200) = NULL,
	@TreatmentDate date = NULL,
	@Operation nvarchar(200) = NULL,
	@CourseInHospital varchar(200) = NULL,
	@RestFor varchar(200) = NULL,
	@Advice nvarchar(200) = NULL,
	@med1 varchar(200) = NULL,
	@dose1 varchar(200) = NULL,
	@adm1 nvarchar(200) = NULL,
	@days1 nvarchar(200) = NULL,
	@med2 nvarchar(200) = NULL,
	@dose2 nvarchar(200) = NULL,
	@adm2 nvarchar(200) = NULL,
	@days2 varchar(200) = NULL,
	@med3 varchar(200) = NULL,
	@dose3 varchar(200) = NULL,
	@adm3 varchar(200) = NULL,
	@days3 nvarchar(200) = NULL,
	@med4 nvarchar(200) = NULL,
	@dose4 nvarchar(200) = NULL,
	@adm4 nvarchar(200) = NULL,
	@days4 varchar(200) = NULL,
	@med5 varchar(200) = NULL,
	@dose5 nvarchar(200) = NULL,
	@adm5 nvarchar(200) = NULL,
	@days5 nvarchar(200) = NULL,
	@med6 nvarchar(200) = NULL,
	@dose6 varchar(200) = NULL,
	@adm6 varchar(200) = NULL,
	@days6 nvarchar(200) = NULL,
	@med7 nvarchar(200) = NULL,
	@dose7 nvarchar(200) = NULL,
	@adm7 nvarchar(200) = NULL,
	@days7 varchar(200) = NULL,
	@med8 varchar(200) = NULL,
	@dose8 nvarchar(200) = NULL,
	@adm8 nvarchar(200) = NULL,
	@days8 nvarchar(200) = NULL,
	@med9 nvarchar(200) = NULL,
	@dose9 nvarchar(200) = NULL,
	@adm9 nvarchar(200) = NULL,
	@days9 varchar(200) = NULL,
	@med10 varchar(200) = NULL,
	@dose10 nvarchar(200) = NULL,
	@adm10 nvarchar(200) = NULL,
	@days10 nvarchar(200) = NULL,
	@Liqu nvarchar(200) = NULL,
	@Diet varchar(200) = NULL,
	@Weeks int = NULL,
	@Review varchar(200) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO Discharge (CertificateNo, accID, PatientName, age, sex, Address, RegNo, BedNo, DateOfAdmission, DateOfDischarge, DoctorID, FinalDiagnosis, Treatment, TreatmentDate, Operation, CourseInHospital, RestFor, Advice, med1, dose1, adm1, days1, med2, dose2, adm2, days2, med3, dose3, adm3, days3, med4, dose4, adm4, days4, med5, dose5, adm5, days5, med6, dose6, adm6, days6, med7, dose7, adm7, days7, med8, dose8, adm8, days8, med9, dose9, adm9, days9, med10, dose10, adm10, days10, Liqu, Diet, Weeks, Review, create_user, createTime)
	VALUES (@CertificateNo, @accID, @PatientName, @age, @sex, @Address, @RegNo, @BedNo, @DateOfAdmission, @DateOfDischarge, @DoctorID, @FinalDiagnosis, @Treatment, @TreatmentDate, @Operation, @CourseInHospital, @RestFor, @Advice, @med1, @dose1, @adm1, @days1, @med2, @dose2, @adm2, @days2, @med3, @dose3, @adm3, @days3, @med4, @dose4, @adm4, @days4, @med5, @dose5, @adm5, @days5, @med6, @dose6, @adm6, @days6, @med7, @dose7, @adm7, @days7, @med8, @dose8, @adm8, @days8, @med9, @dose9, @adm9, @days9, @med10, @dose10, @adm10, @days10, @Liqu, @Diet, @Weeks, @Review, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_AddItems]
	@nm nvarchar(200) = NULL,
	@itemAlias nvarchar(200) = NULL,
	@packing nvarchar(200) = NULL,
	@hsn nvarchar(200) = NULL,
	@sapcode nvarchar(200) = NULL,
	@nccd decimal(18, 4) = NULL,
	@cess decimal(18, 4) = NULL,
	@unitID int = NULL,
	@mfgID int = NULL,
	@taxID int = NULL,
	@DrugType nvarchar(200) = NULL,
	@is_inactive bit = NULL,
	@itemcode nvarchar(200) = NULL,
	@BinID int = NULL,
	@create_user int = NULL,
	@underGroupID int = NULL,
	@PrimaryLavelID int = NULL,
	@maintainBatch bit = NULL,
	@hasComponent bit = NULL,
	@is_ledger int = NULL,
	@isReadonly bit = NULL,
	@AddlCess decimal(18, 4) = NULL,
	@AddlCessOn nvarchar(200) = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @nm IS NULL OR LTRIM(RTRIM(@nm)) = ''
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Item name is blank'
	END
	ELSE
	BEGIN
	INSERT INTO items (nm, itemAlias, packing, hsn, sapcode, nccd, cess, unitID, mfgID, taxID, DrugType, is_inactive, itemcode, BinID, underGroupID, PrimaryLavelID, maintainBatch, hasComponent, is_ledger, isReadonly, AddlCess, AddlCessOn, create_user, createTime)
	VALUES (@nm, @itemAlias, @packing, @hsn, @sapcode, @nccd, @cess, @unitID, @mfgID, @taxID, @DrugType, @is_inactive, @itemcode, @BinID, @underGroupID, @PrimaryLavelID, @maintainBatch, @hasComponent, @is_ledger, @isReadonly, @AddlCess, @AddlCessOn, @create_user, GETDATE())
	DECLARE @iid int
	SET @iid = @@IDENTITY
	UPDATE items SET mfgGUID = (SELECT hGUID FROM ListMaster WHERE ListMaster.hID = items.mfgID) WHERE hID = @iid
	INSERT INTO itemdetails (itemID, itemGUID) VALUES (@iid, (SELECT itemGUID FROM items WHERE hID = @iid))
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_AddManufacturing]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@create_user int = NULL,
	@is_memo bit = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@isprinted bit = NULL,
	@edit_user int = NULL,
	@ItemsConsume decimal(18, 4) = NULL,
	@ItemsProduce decimal(18, 4) = NULL,
	@ManufacuringExpense decimal(18, 4) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @DrAccID IS NULL OR @CrAccID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Account not selected'
	END
	ELSE
	BEGIN
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'Sales' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @dr_side IS NULL SET @dr_side = 1
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, ItemsConsume, ItemsProduce, ManufacuringExpense, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @DrAccID, @CrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @DrAccID), (SELECT accGUID FROM acclist WHERE hID = @CrAccID),
		ISNULL(@dr_amt, 0), @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0),
		ISNULL(@ItemsConsume, 0), ISNULL(@ItemsProduce, 0), ISNULL(@ManufacuringExpense, 0), @create_user, GETDATE())
	DECLARE @jid int
	SET @jid = @@IDENTITY
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, ItemsConsume, ItemsProduce, ManufacuringExpense, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @CrAccID, @DrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @CrAccID), (SELECT accGUID FROM acclist WHERE hID = @DrAccID),
		ISNULL(@dr_amt, 0), 1 - @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0),
		ISNULL(@ItemsConsume, 0), ISNULL(@ItemsProduce, 0), ISNULL(@ManufacuringExpense, 0), @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_AddManufacturingDetails]
	@journalGUID varchar(50) = NULL,
	@ProductionID int = NULL,
	@PDate datetime = NULL,
	@Serial int = NULL,
	@RMatedialCode int = NULL,
	@RMaterialName nvarchar(200) = NULL,
	@RQty decimal(18, 4) = NULL,
	@Rrate decimal(18, 4) = NULL,
	@RAmount decimal(18, 4) = NULL,
	@FMaterialCode int = NULL,
	@FMaterialName nvarchar(200) = NULL,
	@FQty decimal(18, 4) = NULL,
	@Frate decimal(18, 4) = NULL,
	@FAmount decimal(18, 4) = NULL,
	@ExpenseID int = NULL,
	@ExpenseName nvarchar(200) = NULL,
	@ExpenseAmount decimal(18, 4) = NULL,
	@journal_remarks nvarchar(200) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO ManufacturingDetails (journalGUID, ProductionID, PDate, Serial, RMatedialCode, RMaterialName, RQty, Rrate, RAmount, FMaterialCode, FMaterialName, FQty, Frate, FAmount, ExpenseID, ExpenseName, ExpenseAmount, journal_remarks, create_user, createTime)
	VALUES (@journalGUID, @ProductionID, @PDate, @Serial, @RMatedialCode, @RMaterialName, @RQty, @Rrate, @RAmount, @FMaterialCode, @FMaterialName, @FQty, @Frate, @FAmount, @ExpenseID, @ExpenseName, @ExpenseAmount, @journal_remarks, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_AddManufacturingExpense]
	@journal_dt datetime = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@create_user int = NULL,
	@EntryType varchar(50) = NULL,
	@GroupjournalGUID varchar(50) = NULL,
	@voucher_no int = NULL,
	@voucher_id nvarchar(50) = NULL,
	@journalGUID varchar(50) = NULL,
	@is_memo bit = NULL,
	@isprinted bit = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @EntryType IS NULL SET @EntryType = @entryScreen
	IF @DrAccID IS NULL OR @CrAccID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Account not selected'
	END
	ELSE
	BEGIN
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'Sales' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @dr_side IS NULL SET @dr_side = 1
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO journal (journalGUID, GroupJournalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @GroupjournalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @DrAccID, @CrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @DrAccID), (SELECT accGUID FROM acclist WHERE hID = @CrAccID),
		ISNULL(@dr_amt, 0), @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	DECLARE @jid int
	SET @jid = @@IDENTITY
	INSERT INTO journal (journalGUID, GroupJournalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @GroupjournalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @CrAccID, @DrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @CrAccID), (SELECT accGUID FROM acclist WHERE hID = @DrAccID),
		ISNULL(@dr_amt, 0), 1 - @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_AddOpeningBalance]
	@journal_dt datetime = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@voucher_id nvarchar(50) = NULL,
	@journalGUID varchar(50) = NULL,
	@is_memo bit = NULL,
	@isprinted bit = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @EntryType IS NULL SET @EntryType = 'OpenBal'
	IF @EntryType IS NULL SET @EntryType = @entryScreen
	IF @DrAccID IS NULL OR @CrAccID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Account not selected'
	END
	ELSE
	BEGIN
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'Sales' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @dr_side IS NULL SET @dr_side = 1
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @DrAccID, @CrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @DrAccID), (SELECT accGUID FROM acclist WHERE hID = @CrAccID),
		ISNULL(@dr_amt, 0), @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	DECLARE @jid int
	SET @jid = @@IDENTITY
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @CrAccID, @DrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @CrAccID), (SELECT accGUID FROM acclist WHERE hID = @DrAccID),
		ISNULL(@dr_amt, 0), 1 - @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_AddPurchaseSale]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks nvarchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@isprinted bit = NULL,
	@AddDescription nvarchar(200) = NULL,
	@LessDescription nvarchar(200) = NULL,
	@create_user int = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@tax_amt decimal(18, 4) = NULL,
	@ID1 int = NULL,
	@T1 nvarchar(200) = NULL,
	@T11 nvarchar(200) = NULL,
	@is_memo bit = NULL,
	@AdjDescription nvarchar(200) = NULL,
	@AdjAmt decimal(18, 4) = NULL,
	@AdjReferance varchar(50) = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@T2 nvarchar(200) = NULL,
	@T3 nvarchar(200) = NULL,
	@D2 nvarchar(200) = NULL,
	@N2 decimal(18, 4) = NULL,
	@ID2 int = NULL,
	@ID3 int = NULL,
	@TCSamount decimal(18, 4) = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@journalGUID varchar(50) = NULL,
	@voucher_no int = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @DrAccID IS NULL OR @CrAccID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Account not selected'
	END
	ELSE
	BEGIN
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'Sales' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @dr_side IS NULL SET @dr_side = 1
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @DrAccID, @CrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @DrAccID), (SELECT accGUID FROM acclist WHERE hID = @CrAccID),
		ISNULL(@dr_amt, 0), @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	DECLARE @jid int
	SET @jid = @@IDENTITY
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @CrAccID, @DrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @CrAccID), (SELECT accGUID FROM acclist WHERE hID = @DrAccID),
		ISNULL(@dr_amt, 0), 1 - @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	INSERT INTO journalDetails (JournalID, journalGUID, create_user, createTime, GrossAmt, AddDescription, LessDescription, AddAmt, LessAmt, RoundOffAmt, tax_amt, id1, T1, T11, AdjDescription, AdjAmt, AdjReferance, CessAmt, T2, T3, D2, N2, id2, id3, TCSamount, AddlCessAmt)
	VALUES (@jid, @journalGUID, @create_user, GETDATE(), ISNULL(@dr_amt, 0) + ISNULL(@tax_amt, 0) + ISNULL(@CessAmt, 0) + ISNULL(@AddAmt, 0) + ISNULL(@LessAmt, 0)
		+ ISNULL(@AdjAmt, 0) + ISNULL(@RoundOffAmt, 0) + ISNULL(@TCSamount, 0) + CASE WHEN @EntryType = 'Purchase' THEN ISNULL(@AddlCessAmt, 0) ELSE 0 END, @AddDescription, @LessDescription, ISNULL(@AddAmt, 0), ISNULL(@LessAmt, 0), ISNULL(@RoundOffAmt, 0), ISNULL(@tax_amt, 0), @ID1, @T1, @T11, @AdjDescription, ISNULL(@AdjAmt, 0), @AdjReferance, ISNULL(@CessAmt, 0), @T2, @T3, @D2, ISNULL(@N2, 0), @ID2, @ID3, ISNULL(@TCSamount, 0), ISNULL(@AddlCessAmt, 0))
	-- The bill's GST and round-off reach the party as pairs of the voucher of their own, EntryType TAX on the VAT account
	-- (51, AC_VAT) and ROUNDOFF on Round Off (37), which the bill windows and the audit list tell apart by EntryType.
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	SELECT j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, x.EntryType, j.journal_remarks, CASE WHEN j.dr_side = @dr_side THEN x.acc ELSE j.DrAccID END,
		CASE WHEN j.dr_side = @dr_side THEN j.CrAccID ELSE x.acc END, x.amt, j.dr_side, j.entryScreen, j.is_memo, j.isprinted, j.create_user, GETDATE()
	FROM journal j, (SELECT 'TAX' AS EntryType, 51 AS acc, tax_amt AS amt FROM journalDetails WHERE journalGUID = @journalGUID
		UNION ALL SELECT 'ROUNDOFF', 37, RoundOffAmt FROM journalDetails WHERE journalGUID = @journalGUID) x
	WHERE j.journalGUID = @journalGUID AND x.amt <> 0
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID AND DrAccGUID IS NULL
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_AddSalesOrder]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks nvarchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@isprinted bit = NULL,
	@AddDescription nvarchar(200) = NULL,
	@LessDescription nvarchar(200) = NULL,
	@create_user int = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@tax_amt decimal(18, 4) = NULL,
	@ID1 int = NULL,
	@T1 nvarchar(200) = NULL,
	@T11 nvarchar(200) = NULL,
	@is_memo bit = NULL,
	@AdjDescription nvarchar(200) = NULL,
	@AdjAmt decimal(18, 4) = NULL,
	@AdjReferance varchar(50) = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@T2 nvarchar(200) = NULL,
	@T3 nvarchar(200) = NULL,
	@D2 nvarchar(200) = NULL,
	@N2 decimal(18, 4) = NULL,
	@ID2 int = NULL,
	@TCSamount decimal(18, 4) = NULL,
	@ID3 int = NULL,
	@BuyerOrderNo nvarchar(200) = NULL,
	@BuyerOrderDate nvarchar(200) = NULL,
	@BuyerRefNo nvarchar(200) = NULL,
	@DeliveryDate nvarchar(200) = NULL,
	@OurRefNo nvarchar(200) = NULL,
	@ApprovedBy nvarchar(200) = NULL,
	@ApprovedDate nvarchar(200) = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @EntryType IS NULL SET @EntryType = 'SalesOrder'
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'x' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO SalesOrder (journalGUID, voucher_no, voucher_id, EntryType, journal_dt, journal_remarks, DrAccID, CrAccID, dr_amt, dr_side, entryScreen, isprinted, AddDescription, LessDescription, AddAmt, LessAmt, RoundOffAmt, tax_amt, ID1, T1, T11, is_memo, AdjDescription, AdjAmt, AdjReferance, CessAmt, T2, T3, D2, N2, ID2, TCSamount, ID3, BuyerOrderNo, BuyerOrderDate, BuyerRefNo, DeliveryDate, OurRefNo, ApprovedBy, ApprovedDate, create_user, createTime)
	VALUES (@journalGUID, @vno, @voucher_id, @EntryType, @journal_dt, @journal_remarks, @DrAccID, @CrAccID, @dr_amt, @dr_side, @entryScreen, @isprinted, @AddDescription, @LessDescription, @AddAmt, @LessAmt, @RoundOffAmt, @tax_amt, @ID1, @T1, @T11, @is_memo, @AdjDescription, @AdjAmt, @AdjReferance, @CessAmt, @T2, @T3, @D2, @N2, @ID2, @TCSamount, @ID3, @BuyerOrderNo, @BuyerOrderDate, @BuyerRefNo, @DeliveryDate, @OurRefNo, @ApprovedBy, @ApprovedDate, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_AddSimpleUnit]
	@UnitName nvarchar(200) = NULL,
	@UnitSymbol nvarchar(200) = NULL,
	@UnitType nvarchar(200) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO Units (UnitName, UnitSymbol, UnitType, IsCompound, ConversionRatio, create_user, createTime)
	VALUES (@UnitName, @UnitSymbol, @UnitType, 0, 1, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_AddStockTransfer]
	@hGUID varchar(50) = NULL,
	@journalGUID varchar(50) = NULL,
	@journal_dt datetime = NULL,
	@voucher_no int = NULL,
	@voucher_id nvarchar(50) = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccGUID varchar(50) = NULL,
	@CrAccGUID varchar(50) = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@AddDescription varchar(100) = NULL,
	@LessDescription varchar(100) = NULL,
	@create_user int = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@tax_amt decimal(18, 4) = NULL,
	@ID1 varchar(100) = NULL,
	@T1 varchar(200) = NULL,
	@T11 varchar(200) = NULL,
	@is_memo bit = NULL,
	@isprinted bit = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	DECLARE @DrAccID int
	DECLARE @CrAccID int
	DECLARE @EntryType varchar(50)
	SET @DrAccID = (SELECT hID FROM acclist WHERE accGUID = @DrAccGUID)
	SET @CrAccID = (SELECT hID FROM acclist WHERE accGUID = @CrAccGUID)
	SET @EntryType = ISNULL(@entryScreen, 'StockTransfer')
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'Sales' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @dr_side IS NULL SET @dr_side = 1
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @DrAccID, @CrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @DrAccID), (SELECT accGUID FROM acclist WHERE hID = @CrAccID),
		ISNULL(@dr_amt, 0), @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	DECLARE @jid int
	SET @jid = @@IDENTITY
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @CrAccID, @DrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @CrAccID), (SELECT accGUID FROM acclist WHERE hID = @DrAccID),
		ISNULL(@dr_amt, 0), 1 - @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	INSERT INTO journalDetails (JournalID, journalGUID, create_user, createTime, GrossAmt, AddDescription, LessDescription, AddAmt, LessAmt, RoundOffAmt, tax_amt, T1, T11)
	VALUES (@jid, @journalGUID, @create_user, GETDATE(), ISNULL(@dr_amt, 0), @AddDescription, @LessDescription, ISNULL(@AddAmt, 0), ISNULL(@LessAmt, 0), ISNULL(@RoundOffAmt, 0), ISNULL(@tax_amt, 0), @T1, @T11)
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_AddTasks]
	@TaskTitle varchar(200) = NULL,
	@ProposedStartDate date = NULL,
	@ContactsID int = NULL,
	@AssignedBy int = NULL,
	@AssignedTo int = NULL,
	@Requirement varchar(200) = NULL,
	@Preparation varchar(200) = NULL,
	@ActualStartDate date = NULL,
	@ActualStartTime decimal(18, 4) = NULL,
	@ActualEndDate date = NULL,
	@ActualEndTime decimal(18, 4) = NULL,
	@PresentStatus varchar(200) = NULL,
	@Remarks varchar(100) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO Tasks (TaskTitle, ProposedStartDate, ContactsID, AssignedBy, AssignedTo, Requirement, Preparation, ActualStartDate, ActualStartTime, ActualEndDate, ActualEndTime, PresentStatus, Remarks, create_user, createTime)
	VALUES (@TaskTitle, @ProposedStartDate, @ContactsID, @AssignedBy, @AssignedTo, @Requirement, @Preparation, @ActualStartDate, @ActualStartTime, @ActualEndDate, @ActualEndTime, @PresentStatus, @Remarks, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_DeleteJournal]
	@edit_user int = NULL,
	@journalGUID varchar(50) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM journal WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Voucher not found'
	END
	ELSE
	BEGIN
	DELETE FROM BillWisePayments WHERE journalGUID = @journalGUID OR AdjJournalGUId = @journalGUID
	DELETE FROM ItemTran WHERE journalGUID = @journalGUID
	DELETE FROM journalDetails WHERE journalGUID = @journalGUID
	DELETE FROM journal WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Deleted'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_DeletePurchaseOrder]
	@edit_user int = NULL,
	@journalGUID varchar(50) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	DELETE FROM PurchaseOrderDetails WHERE journalGUID = @journalGUID
	DELETE FROM PurchaseOrder WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Deleted'
END
GO
CREATE PROCEDURE [dbo].[usp_DeleteSalesOrder]
	@edit_user int = NULL,
	@journalGUID varchar(50) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	DELETE FROM SalesOrderDetails WHERE journalGUID = @journalGUID
	DELETE FROM SalesOrder WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Deleted'
END
GO
CREATE PROCEDURE [dbo].[usp_EditManufacturing]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@edit_user int = NULL,
	@is_memo bit = NULL,
	@journalGUID varchar(50) = NULL,
	@voucher_no int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@create_user int = NULL,
	@ItemsConsume decimal(18, 4) = NULL,
	@ItemsProduce decimal(18, 4) = NULL,
	@ManufacuringExpense decimal(18, 4) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM journal WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Voucher not found'
	END
	ELSE
	BEGIN
	DECLARE @side int
	SET @side = @dr_side
	IF @side IS NULL SET @side = (SELECT MIN(dr_side) FROM journal WHERE journalGUID = @journalGUID AND hID = (SELECT MIN(hID) FROM journal WHERE journalGUID = @journalGUID))
	UPDATE journal SET
		DrAccID = CASE WHEN dr_side = @side THEN ISNULL(@DrAccID, DrAccID) ELSE ISNULL(@CrAccID, DrAccID) END,
		CrAccID = CASE WHEN dr_side = @side THEN ISNULL(@CrAccID, CrAccID) ELSE ISNULL(@DrAccID, CrAccID) END,
		journal_dt = ISNULL(@journal_dt, journal_dt), voucher_id = ISNULL(@voucher_id, voucher_id), voucher_no = ISNULL(@voucher_no, voucher_no),
		EntryType = ISNULL(@EntryType, EntryType), entryScreen = ISNULL(@entryScreen, entryScreen), journal_remarks = ISNULL(@journal_remarks, journal_remarks),
		dr_amt = ISNULL(@dr_amt, dr_amt), is_memo = ISNULL(@is_memo, is_memo),
		ItemsConsume = ISNULL(@ItemsConsume, ItemsConsume), ItemsProduce = ISNULL(@ItemsProduce, ItemsProduce),
		ManufacuringExpense = ISNULL(@ManufacuringExpense, ManufacuringExpense),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_EditPurchaseOrder]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@AddDescription varchar(100) = NULL,
	@LessDescription varchar(100) = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@create_user int = NULL,
	@OrderBasis varchar(100) = NULL,
	@Salesbasis int = NULL,
	@journalGUID varchar(50) = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM PurchaseOrder WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Order not found'
	END
	ELSE
	BEGIN
	UPDATE PurchaseOrder SET journal_dt = ISNULL(@journal_dt, journal_dt),
		voucher_id = ISNULL(@voucher_id, voucher_id),
		journal_remarks = ISNULL(@journal_remarks, journal_remarks),
		DrAccID = ISNULL(@DrAccID, DrAccID),
		CrAccID = ISNULL(@CrAccID, CrAccID),
		dr_amt = ISNULL(@dr_amt, dr_amt),
		dr_side = ISNULL(@dr_side, dr_side),
		entryScreen = ISNULL(@entryScreen, entryScreen),
		AddDescription = ISNULL(@AddDescription, AddDescription),
		LessDescription = ISNULL(@LessDescription, LessDescription),
		AddAmt = ISNULL(@AddAmt, AddAmt),
		LessAmt = ISNULL(@LessAmt, LessAmt),
		RoundOffAmt = ISNULL(@RoundOffAmt, RoundOffAmt),
		OrderBasis = ISNULL(@OrderBasis, OrderBasis),
		Salesbasis = ISNULL(@Salesbasis, Salesbasis),
		edit_user = ISNULL(@create_user, edit_user), editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_EditPurchaseSale]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks nvarchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@AddDescription nvarchar(200) = NULL,
	@LessDescription nvarchar(200) = NULL,
	@edit_user int = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@tax_amt decimal(18, 4) = NULL,
	@ID1 int = NULL,
	@T1 nvarchar(200) = NULL,
	@T11 nvarchar(200) = NULL,
	@is_memo bit = NULL,
	@AdjDescription nvarchar(200) = NULL,
	@AdjAmt decimal(18, 4) = NULL,
	@AdjReferance varchar(50) = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@journalGUID varchar(50) = NULL,
	@T2 nvarchar(200) = NULL,
	@T3 nvarchar(200) = NULL,
	@D2 nvarchar(200) = NULL,
	@N2 decimal(18, 4) = NULL,
	@ID2 int = NULL,
	@TCSamount decimal(18, 4) = NULL,
	@ID3 int = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@voucher_no int = NULL,
	@create_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM journal WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Voucher not found'
	END
	ELSE
	BEGIN
	IF @edit_user IS NULL SET @edit_user = @create_user
	DELETE FROM journal WHERE journalGUID = @journalGUID AND EntryType IN ('TAX', 'ROUNDOFF')
	DECLARE @side int
	SET @side = @dr_side
	IF @side IS NULL SET @side = (SELECT MIN(dr_side) FROM journal WHERE journalGUID = @journalGUID AND hID = (SELECT MIN(hID) FROM journal WHERE journalGUID = @journalGUID))
	UPDATE journal SET
		DrAccID = CASE WHEN dr_side = @side THEN ISNULL(@DrAccID, DrAccID) ELSE ISNULL(@CrAccID, DrAccID) END,
		CrAccID = CASE WHEN dr_side = @side THEN ISNULL(@CrAccID, CrAccID) ELSE ISNULL(@DrAccID, CrAccID) END,
		journal_dt = ISNULL(@journal_dt, journal_dt), voucher_id = ISNULL(@voucher_id, voucher_id), voucher_no = ISNULL(@voucher_no, voucher_no),
		EntryType = ISNULL(@EntryType, EntryType), entryScreen = ISNULL(@entryScreen, entryScreen), journal_remarks = ISNULL(@journal_remarks, journal_remarks),
		dr_amt = ISNULL(@dr_amt, dr_amt), is_memo = ISNULL(@is_memo, is_memo),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID
	UPDATE journalDetails SET
		AddDescription = ISNULL(@AddDescription, AddDescription), LessDescription = ISNULL(@LessDescription, LessDescription),
		AddAmt = ISNULL(@AddAmt, AddAmt), LessAmt = ISNULL(@LessAmt, LessAmt), RoundOffAmt = ISNULL(@RoundOffAmt, RoundOffAmt),
		tax_amt = ISNULL(@tax_amt, tax_amt), id1 = ISNULL(@ID1, id1), T1 = ISNULL(@T1, T1), T11 = ISNULL(@T11, T11),
		AdjDescription = ISNULL(@AdjDescription, AdjDescription), AdjAmt = ISNULL(@AdjAmt, AdjAmt), AdjReferance = ISNULL(@AdjReferance, AdjReferance),
		CessAmt = ISNULL(@CessAmt, CessAmt), T2 = ISNULL(@T2, T2), T3 = ISNULL(@T3, T3), D2 = ISNULL(@D2, D2), N2 = ISNULL(@N2, N2),
		id2 = ISNULL(@ID2, id2), id3 = ISNULL(@ID3, id3), TCSamount = ISNULL(@TCSamount, TCSamount), AddlCessAmt = ISNULL(@AddlCessAmt, AddlCessAmt),
		GrossAmt = (SELECT dr_amt FROM journal WHERE journal.hID = journalDetails.JournalID) + ISNULL(@tax_amt, tax_amt) + ISNULL(@CessAmt, CessAmt) + ISNULL(@AddAmt, AddAmt)
			+ ISNULL(@LessAmt, LessAmt) + ISNULL(@AdjAmt, AdjAmt) + ISNULL(@RoundOffAmt, RoundOffAmt) + ISNULL(@TCSamount, TCSamount)
			+ CASE WHEN @EntryType = 'Purchase' THEN ISNULL(@AddlCessAmt, AddlCessAmt) ELSE 0 END, edit_user = @edit_user, editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	-- The bill's GST and round-off reach the party as pairs of the voucher of their own, EntryType TAX on the VAT account
	-- (51, AC_VAT) and ROUNDOFF on Round Off (37), which the bill windows and the audit list tell apart by EntryType.
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	SELECT j.journalGUID, j.journal_dt, j.voucher_no, j.voucher_id, x.EntryType, j.journal_remarks, CASE WHEN j.dr_side = @side THEN x.acc ELSE j.DrAccID END,
		CASE WHEN j.dr_side = @side THEN j.CrAccID ELSE x.acc END, x.amt, j.dr_side, j.entryScreen, j.is_memo, j.isprinted, j.create_user, GETDATE()
	FROM journal j, (SELECT 'TAX' AS EntryType, 51 AS acc, tax_amt AS amt FROM journalDetails WHERE journalGUID = @journalGUID
		UNION ALL SELECT 'ROUNDOFF', 37, RoundOffAmt FROM journalDetails WHERE journalGUID = @journalGUID) x
	WHERE j.journalGUID = @journalGUID AND x.amt <> 0
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID AND DrAccGUID IS NULL
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_EditSalesOrder]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks nvarchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@AddDescription nvarchar(200) = NULL,
	@LessDescription nvarchar(200) = NULL,
	@edit_user int = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@tax_amt decimal(18, 4) = NULL,
	@ID1 int = NULL,
	@T1 nvarchar(200) = NULL,
	@T11 nvarchar(200) = NULL,
	@is_memo bit = NULL,
	@AdjDescription nvarchar(200) = NULL,
	@AdjAmt decimal(18, 4) = NULL,
	@AdjReferance varchar(50) = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@journalGUID varchar(50) = NULL,
	@T2 nvarchar(200) = NULL,
	@T3 nvarchar(200) = NULL,
	@D2 nvarchar(200) = NULL,
	@N2 decimal(18, 4) = NULL,
	@ID2 int = NULL,
	@TCSamount decimal(18, 4) = NULL,
	@ID3 int = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@BuyerOrderNo nvarchar(200) = NULL,
	@BuyerOrderDate nvarchar(200) = NULL,
	@BuyerRefNo nvarchar(200) = NULL,
	@DeliveryDate nvarchar(200) = NULL,
	@OurRefNo nvarchar(200) = NULL,
	@ApprovedBy nvarchar(200) = NULL,
	@ApprovedDate nvarchar(200) = NULL,
	@GrossAmt decimal(18, 4) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM SalesOrder WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Order not found'
	END
	ELSE
	BEGIN
	UPDATE SalesOrder SET journal_dt = ISNULL(@journal_dt, journal_dt),
		voucher_id = ISNULL(@voucher_id, voucher_id),
		EntryType = ISNULL(@EntryType, EntryType),
		journal_remarks = ISNULL(@journal_remarks, journal_remarks),
		DrAccID = ISNULL(@DrAccID, DrAccID),
		CrAccID = ISNULL(@CrAccID, CrAccID),
		dr_amt = ISNULL(@dr_amt, dr_amt),
		dr_side = ISNULL(@dr_side, dr_side),
		entryScreen = ISNULL(@entryScreen, entryScreen),
		AddDescription = ISNULL(@AddDescription, AddDescription),
		LessDescription = ISNULL(@LessDescription, LessDescription),
		AddAmt = ISNULL(@AddAmt, AddAmt),
		LessAmt = ISNULL(@LessAmt, LessAmt),
		RoundOffAmt = ISNULL(@RoundOffAmt, RoundOffAmt),
		tax_amt = ISNULL(@tax_amt, tax_amt),
		ID1 = ISNULL(@ID1, ID1),
		T1 = ISNULL(@T1, T1),
		T11 = ISNULL(@T11, T11),
		is_memo = ISNULL(@is_memo, is_memo),
		AdjDescription = ISNULL(@AdjDescription, AdjDescription),
		AdjAmt = ISNULL(@AdjAmt, AdjAmt),
		AdjReferance = ISNULL(@AdjReferance, AdjReferance),
		CessAmt = ISNULL(@CessAmt, CessAmt),
		T2 = ISNULL(@T2, T2),
		T3 = ISNULL(@T3, T3),
		D2 = ISNULL(@D2, D2),
		N2 = ISNULL(@N2, N2),
		ID2 = ISNULL(@ID2, ID2),
		TCSamount = ISNULL(@TCSamount, TCSamount),
		ID3 = ISNULL(@ID3, ID3),
		AddlCessAmt = ISNULL(@AddlCessAmt, AddlCessAmt),
		BuyerOrderNo = ISNULL(@BuyerOrderNo, BuyerOrderNo),
		BuyerOrderDate = ISNULL(@BuyerOrderDate, BuyerOrderDate),
		BuyerRefNo = ISNULL(@BuyerRefNo, BuyerRefNo),
		DeliveryDate = ISNULL(@DeliveryDate, DeliveryDate),
		OurRefNo = ISNULL(@OurRefNo, OurRefNo),
		ApprovedBy = ISNULL(@ApprovedBy, ApprovedBy),
		ApprovedDate = ISNULL(@ApprovedDate, ApprovedDate),
		GrossAmt = ISNULL(@GrossAmt, GrossAmt),
		edit_user = ISNULL(@edit_user, edit_user), editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_EditStockTransfer]
	@hGUID varchar(50) = NULL,
	@journalGUID varchar(50) = NULL,
	@journal_dt datetime = NULL,
	@voucher_no int = NULL,
	@voucher_id nvarchar(50) = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccGUID varchar(50) = NULL,
	@CrAccGUID varchar(50) = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@AddDescription varchar(100) = NULL,
	@LessDescription varchar(100) = NULL,
	@create_user int = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@tax_amt decimal(18, 4) = NULL,
	@ID1 varchar(100) = NULL,
	@T1 varchar(100) = NULL,
	@T11 varchar(100) = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM journal WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Voucher not found'
	END
	ELSE
	BEGIN
	DECLARE @DrAccID int
	DECLARE @CrAccID int
	SET @DrAccID = (SELECT hID FROM acclist WHERE accGUID = @DrAccGUID)
	SET @CrAccID = (SELECT hID FROM acclist WHERE accGUID = @CrAccGUID)
	IF @edit_user IS NULL SET @edit_user = @create_user
	DECLARE @side int
	SET @side = @dr_side
	IF @side IS NULL SET @side = (SELECT MIN(dr_side) FROM journal WHERE journalGUID = @journalGUID AND hID = (SELECT MIN(hID) FROM journal WHERE journalGUID = @journalGUID))
	UPDATE journal SET
		DrAccID = CASE WHEN dr_side = @side THEN ISNULL(@DrAccID, DrAccID) ELSE ISNULL(@CrAccID, DrAccID) END,
		CrAccID = CASE WHEN dr_side = @side THEN ISNULL(@CrAccID, CrAccID) ELSE ISNULL(@DrAccID, CrAccID) END,
		journal_dt = ISNULL(@journal_dt, journal_dt), voucher_id = ISNULL(@voucher_id, voucher_id), voucher_no = ISNULL(@voucher_no, voucher_no),
		journal_remarks = ISNULL(@journal_remarks, journal_remarks), dr_amt = ISNULL(@dr_amt, dr_amt),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID
	UPDATE journalDetails SET GrossAmt = ISNULL(@dr_amt, GrossAmt), AddDescription = @AddDescription, LessDescription = @LessDescription,
		AddAmt = ISNULL(@AddAmt, AddAmt), LessAmt = ISNULL(@LessAmt, LessAmt), RoundOffAmt = ISNULL(@RoundOffAmt, RoundOffAmt), T1 = @T1, T11 = @T11
	WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_InsertAcclist]
	@nm nvarchar(200) = NULL,
	@accAlias nvarchar(200) = NULL,
	@identifier nvarchar(200) = NULL,
	@underGroupID int = NULL,
	@is_ledger int = NULL,
	@PrimaryLavelID int = NULL,
	@create_user int = NULL,
	@GSTN nvarchar(200) = NULL,
	@GSTNDT date = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @nm IS NULL OR LTRIM(RTRIM(@nm)) = ''
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Name is blank'
	END
	ELSE
	BEGIN
	INSERT INTO acclist (nm, accAlias, identifier, underGroupID, is_ledger, PrimaryLavelID, GSTN, GSTNDT, create_user, createTime)
	VALUES (@nm, @accAlias, @identifier, @underGroupID, @is_ledger, @PrimaryLavelID, @GSTN, @GSTNDT, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_InsertBillWisePayment]
	@journalGUID varchar(50) = NULL,
	@AdjJournalGUId varchar(50) = NULL,
	@AdjAmount decimal(18, 4) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO BillWisePayments (journalGUID, AdjJournalGUId, AdjAmount)
	VALUES (@journalGUID, @AdjJournalGUId, @AdjAmount)
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_InsertCompositItem]
	@ItemMasterGUID varchar(50) = NULL,
	@QtyMaster decimal(18, 4) = NULL,
	@itemGUID varchar(50) = NULL,
	@Qty decimal(18, 4) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO CompositItem (ItemMasterGUID, QtyMaster, itemGUID, Qty, create_user, createTime)
	VALUES (@ItemMasterGUID, @QtyMaster, @itemGUID, @Qty, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_InsertItemTran]
	@JournalID int = NULL,
	@journalGUID varchar(50) = NULL,
	@ItemID int = NULL,
	@barcodeID nvarchar(200) = NULL,
	@batch nvarchar(200) = NULL,
	@mybatch varchar(200) = NULL,
	@expdt date = NULL,
	@qty decimal(18, 4) = NULL,
	@freeqty decimal(18, 4) = NULL,
	@totqty decimal(18, 4) = NULL,
	@totSaleQty decimal(18, 4) = NULL,
	@SaleUnitID int = NULL,
	@billqty decimal(18, 4) = NULL,
	@billUnitID int = NULL,
	@billRate decimal(18, 4) = NULL,
	@TaxRate decimal(18, 4) = NULL,
	@prate decimal(18, 4) = NULL,
	@mrpall decimal(18, 4) = NULL,
	@mrpbeforetax decimal(18, 4) = NULL,
	@idiscPercent decimal(18, 4) = NULL,
	@TradeDiscPercent decimal(18, 4) = NULL,
	@SplDiscAmt decimal(18, 4) = NULL,
	@TaxID int = NULL,
	@TaxAfterDisc bit = NULL,
	@TaxonFree bit = NULL,
	@TaxPercent decimal(18, 4) = NULL,
	@TaxAmt decimal(18, 4) = NULL,
	@cst_rt decimal(18, 4) = NULL,
	@gross_amt decimal(18, 4) = NULL,
	@NCCDPercent decimal(18, 4) = NULL,
	@NCCDAmt decimal(18, 4) = NULL,
	@CessPercent decimal(18, 4) = NULL,
	@TradeRate decimal(18, 4) = NULL,
	@NetTradeRate decimal(18, 4) = NULL,
	@NetRate decimal(18, 4) = NULL,
	@PrevRate decimal(18, 4) = NULL,
	@TaxableAmt decimal(18, 4) = NULL,
	@NetAmt decimal(18, 4) = NULL,
	@BinID int = NULL,
	@dr_side int = NULL,
	@create_user int = NULL,
	@is_memo bit = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@remarks varchar(100) = NULL,
	@referance varchar(100) = NULL,
	@isvalid bit = NULL,
	@itemtype int = NULL,
	@Excise decimal(18, 4) = NULL,
	@EDamt decimal(18, 4) = NULL,
	@AddlCessRt decimal(18, 4) = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@MultiMRP int = NULL,
	@JournalhGUID varchar(50) = NULL,
	@ItemGUID varchar(50) = NULL,
	@SaleUnitGuid varchar(50) = NULL,
	@billUnitGuid varchar(50) = NULL,
	@TaxGUID varchar(50) = NULL,
	@TaxSuff decimal(18, 4) = NULL,
	@BinGUID varchar(50) = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = ''
		SET @journalGUID = (SELECT journalGUID FROM journal WHERE hID = @JournalID)
	IF @JournalID IS NULL OR @JournalID = 0
		SET @JournalID = (SELECT MIN(hID) FROM journal WHERE journalGUID = @journalGUID)
	IF @ItemID IS NULL AND @ItemGUID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Item not selected'
	END
	ELSE
	BEGIN
	IF @ItemID IS NULL SET @ItemID = (SELECT hID FROM items WHERE itemGUID = @ItemGUID)
	DECLARE @ig char(36)
	SET @ig = (SELECT itemGUID FROM items WHERE hID = @ItemID)
	INSERT INTO ItemTran (JournalID, journalGUID, ItemID, barcodeID, batch, mybatch, expdt, qty, freeqty, totqty, totSaleQty, SaleUnitID, billqty, billUnitID, billRate, TaxRate, prate, mrpall, mrpbeforetax, idiscPercent, TradeDiscPercent, SplDiscAmt, TaxID, TaxAfterDisc, TaxonFree, TaxPercent, TaxAmt, cst_rt, gross_amt, NCCDPercent, NCCDAmt, CessPercent, TradeRate, NetTradeRate, NetRate, PrevRate, TaxableAmt, NetAmt, binID, dr_side, is_memo, CessAmt, remarks, referance, isvalid, itemtype, Excise, EDamt, AddlCessRt, AddlCessAmt, MultiMRP, JournalhGUID, ItemGUID, SaleUnitGuid, billUnitGuid, TaxGUID, TaxSuff, BinGUID, create_user, createTime)
	VALUES (@JournalID, @journalGUID, @ItemID, @barcodeID, ISNULL(@batch, ''), @mybatch, @expdt, ISNULL(@qty, 0), ISNULL(@freeqty, 0), ISNULL(@totqty, 0), ISNULL(@totSaleQty, 0), @SaleUnitID, ISNULL(@billqty, 0), @billUnitID, ISNULL(@billRate, 0), ISNULL(@TaxRate, 0), ISNULL(@prate, 0), ISNULL(@mrpall, 0), ISNULL(@mrpbeforetax, 0), ISNULL(@idiscPercent, 0), ISNULL(@TradeDiscPercent, 0), ISNULL(@SplDiscAmt, 0), @TaxID, @TaxAfterDisc, @TaxonFree, ISNULL(@TaxPercent, 0), ISNULL(@TaxAmt, 0), ISNULL(@cst_rt, 0), ISNULL(@gross_amt, 0), ISNULL(@NCCDPercent, 0), ISNULL(@NCCDAmt, 0), ISNULL(@CessPercent, 0), ISNULL(@TradeRate, 0), ISNULL(@NetTradeRate, 0), ISNULL(@NetRate, 0), ISNULL(@PrevRate, 0), ISNULL(@TaxableAmt, 0), ISNULL(@NetAmt, 0), @BinID, @dr_side, ISNULL(@is_memo, 0), ISNULL(@CessAmt, 0), @remarks, @referance, ISNULL(@isvalid, 1), @itemtype, ISNULL(@Excise, 0), ISNULL(@EDamt, 0), ISNULL(@AddlCessRt, 0), ISNULL(@AddlCessAmt, 0), @MultiMRP, @JournalhGUID, @ItemGUID, @SaleUnitGuid, @billUnitGuid, @TaxGUID, ISNULL(@TaxSuff, 0), @BinGUID, @create_user, GETDATE())
	-- a purchase line is its own stock referance; a sale line without one takes the item's batch
	DECLARE @newid int
	SET @newid = @@IDENTITY
	UPDATE ItemTran SET ItemGUID = ISNULL(ItemGUID, @ig) WHERE hID = @newid
	IF @referance IS NULL OR LTRIM(RTRIM(@referance)) = ''
	BEGIN
		IF ISNULL(@dr_side, 0) = 1
			UPDATE ItemTran SET referance = hGUID WHERE hID = @newid
		ELSE
			UPDATE ItemTran SET referance = (SELECT MAX(p.referance) FROM ItemTran p WHERE p.ItemID = @ItemID AND p.dr_side = 1 AND p.batch = ISNULL(@batch, '')) WHERE hID = @newid
	END
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_InsertItem_discount]
	@customerid varchar(100) = NULL,
	@itemid varchar(100) = NULL,
	@TradeDiscPercent decimal(18, 4) = NULL,
	@IDiscPercent decimal(18, 4) = NULL,
	@ReturnTradeDiscPercent decimal(18, 4) = NULL,
	@ReturnIDiscPercent decimal(18, 4) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	DELETE FROM Item_discount WHERE Customerid = @customerid AND ItemID = @itemid
	INSERT INTO Item_discount (Customerid, ItemID, TradeDiscPercent, IDiscPercent, ReturnTradeDiscPercent, ReturnIDiscPercent)
	VALUES (@customerid, @itemid, ISNULL(@TradeDiscPercent, 0), ISNULL(@IDiscPercent, 0), ISNULL(@ReturnTradeDiscPercent, 0), ISNULL(@ReturnIDiscPercent, 0))
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_InsertJournal]
	@journal_dt datetime = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@create_user int = NULL,
	@EntryType varchar(50) = NULL,
	@voucher_no int = NULL,
	@voucher_id nvarchar(50) = NULL,
	@journalGUID varchar(50) = NULL,
	@is_memo bit = NULL,
	@isprinted bit = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @EntryType IS NULL SET @EntryType = @entryScreen
	IF @DrAccID IS NULL OR @CrAccID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Account not selected'
	END
	ELSE
	BEGIN
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'Sales' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @dr_side IS NULL SET @dr_side = 1
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @DrAccID, @CrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @DrAccID), (SELECT accGUID FROM acclist WHERE hID = @CrAccID),
		ISNULL(@dr_amt, 0), @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	DECLARE @jid int
	SET @jid = @@IDENTITY
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @CrAccID, @DrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @CrAccID), (SELECT accGUID FROM acclist WHERE hID = @DrAccID),
		ISNULL(@dr_amt, 0), 1 - @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_InsertMFG_discount]
	@customerid varchar(100) = NULL,
	@mfgID varchar(100) = NULL,
	@TradeDiscPercent decimal(18, 4) = NULL,
	@ReturnDiscPercent decimal(18, 4) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	DELETE FROM MFG_discount WHERE customerID = @customerid AND mfgID = @mfgID
	INSERT INTO MFG_discount (customerID, mfgID, TradeDiscPercent, ReturnDiscPercent)
	VALUES (@customerid, @mfgID, ISNULL(@TradeDiscPercent, 0), ISNULL(@ReturnDiscPercent, 0))
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_InsertPurchaseOrder]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@journal_remarks varchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@AddDescription varchar(100) = NULL,
	@LessDescription varchar(100) = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@create_user int = NULL,
	@OrderBasis varchar(100) = NULL,
	@Salesbasis int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@edit_user int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @EntryType IS NULL SET @EntryType = 'PurchaseOrder'
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'x' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO PurchaseOrder (journalGUID, voucher_no, voucher_id, EntryType, journal_dt, journal_remarks, DrAccID, CrAccID, dr_amt, dr_side, entryScreen, AddDescription, LessDescription, AddAmt, LessAmt, RoundOffAmt, OrderBasis, Salesbasis, create_user, createTime)
	VALUES (@journalGUID, @vno, @voucher_id, @EntryType, @journal_dt, @journal_remarks, @DrAccID, @CrAccID, @dr_amt, @dr_side, @entryScreen, @AddDescription, @LessDescription, @AddAmt, @LessAmt, @RoundOffAmt, @OrderBasis, @Salesbasis, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_InsertPurchaseOrderDetails]
	@JournalID int = NULL,
	@journalGUID varchar(50) = NULL,
	@ItemID int = NULL,
	@nm nvarchar(200) = NULL,
	@qty decimal(18, 4) = NULL,
	@freeqty decimal(18, 4) = NULL,
	@billRate decimal(18, 4) = NULL,
	@remarks varchar(100) = NULL,
	@GST decimal(18, 4) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO PurchaseOrderDetails (JournalID, journalGUID, ItemID, nm, qty, freeqty, billRate, remarks, GST, create_user, createTime)
	VALUES (@JournalID, @journalGUID, @ItemID, @nm, @qty, @freeqty, @billRate, @remarks, @GST, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_InsertSalesOrderTran]
	@JournalID int = NULL,
	@journalGUID varchar(50) = NULL,
	@ItemID int = NULL,
	@barcodeID nvarchar(200) = NULL,
	@batch nvarchar(200) = NULL,
	@mybatch varchar(200) = NULL,
	@expdt date = NULL,
	@qty decimal(18, 4) = NULL,
	@freeqty decimal(18, 4) = NULL,
	@totqty decimal(18, 4) = NULL,
	@totSaleQty decimal(18, 4) = NULL,
	@SaleUnitID int = NULL,
	@billqty decimal(18, 4) = NULL,
	@billUnitID int = NULL,
	@billRate decimal(18, 4) = NULL,
	@TaxRate decimal(18, 4) = NULL,
	@prate decimal(18, 4) = NULL,
	@mrpall decimal(18, 4) = NULL,
	@mrpbeforetax decimal(18, 4) = NULL,
	@idiscPercent decimal(18, 4) = NULL,
	@TradeDiscPercent decimal(18, 4) = NULL,
	@SplDiscAmt decimal(18, 4) = NULL,
	@TaxID int = NULL,
	@TaxAfterDisc bit = NULL,
	@TaxonFree bit = NULL,
	@TaxPercent decimal(18, 4) = NULL,
	@TaxAmt decimal(18, 4) = NULL,
	@cst_rt decimal(18, 4) = NULL,
	@gross_amt decimal(18, 4) = NULL,
	@NCCDPercent decimal(18, 4) = NULL,
	@NCCDAmt decimal(18, 4) = NULL,
	@CessPercent decimal(18, 4) = NULL,
	@TradeRate decimal(18, 4) = NULL,
	@NetTradeRate decimal(18, 4) = NULL,
	@NetRate decimal(18, 4) = NULL,
	@PrevRate decimal(18, 4) = NULL,
	@TaxableAmt decimal(18, 4) = NULL,
	@NetAmt decimal(18, 4) = NULL,
	@BinID int = NULL,
	@dr_side int = NULL,
	@create_user int = NULL,
	@is_memo bit = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@remarks varchar(100) = NULL,
	@referance varchar(100) = NULL,
	@isvalid bit = NULL,
	@itemtype int = NULL,
	@Excise decimal(18, 4) = NULL,
	@EDamt decimal(18, 4) = NULL,
	@MultiMRP int = NULL,
	@AddlCessRt decimal(18, 4) = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = ''
		SET @journalGUID = (SELECT journalGUID FROM SalesOrder WHERE hID = @JournalID)
	IF @JournalID IS NULL OR @JournalID = 0
		SET @JournalID = (SELECT MIN(hID) FROM SalesOrder WHERE journalGUID = @journalGUID)
	IF @ItemID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Item not selected'
	END
	ELSE
	BEGIN
	INSERT INTO SalesOrderDetails (JournalID, journalGUID, ItemID, barcodeID, batch, mybatch, expdt, qty, freeqty, totqty, totSaleQty, SaleUnitID, billqty, billUnitID, billRate, TaxRate, prate, mrpall, mrpbeforetax, idiscPercent, TradeDiscPercent, SplDiscAmt, TaxID, TaxAfterDisc, TaxonFree, TaxPercent, TaxAmt, cst_rt, gross_amt, NCCDPercent, NCCDAmt, CessPercent, TradeRate, NetTradeRate, NetRate, PrevRate, TaxableAmt, NetAmt, binID, dr_side, is_memo, CessAmt, remarks, referance, isvalid, itemtype, Excise, EDamt, AddlCessRt, AddlCessAmt, MultiMRP, create_user, createTime)
	VALUES (@JournalID, @journalGUID, @ItemID, @barcodeID, ISNULL(@batch, ''), @mybatch, @expdt, ISNULL(@qty, 0), ISNULL(@freeqty, 0), ISNULL(@totqty, 0), ISNULL(@totSaleQty, 0), @SaleUnitID, ISNULL(@billqty, 0), @billUnitID, ISNULL(@billRate, 0), ISNULL(@TaxRate, 0), ISNULL(@prate, 0), ISNULL(@mrpall, 0), ISNULL(@mrpbeforetax, 0), ISNULL(@idiscPercent, 0), ISNULL(@TradeDiscPercent, 0), ISNULL(@SplDiscAmt, 0), @TaxID, @TaxAfterDisc, @TaxonFree, ISNULL(@TaxPercent, 0), ISNULL(@TaxAmt, 0), ISNULL(@cst_rt, 0), ISNULL(@gross_amt, 0), ISNULL(@NCCDPercent, 0), ISNULL(@NCCDAmt, 0), ISNULL(@CessPercent, 0), ISNULL(@TradeRate, 0), ISNULL(@NetTradeRate, 0), ISNULL(@NetRate, 0), ISNULL(@PrevRate, 0), ISNULL(@TaxableAmt, 0), ISNULL(@NetAmt, 0), @BinID, @dr_side, ISNULL(@is_memo, 0), ISNULL(@CessAmt, 0), @remarks, @referance, ISNULL(@isvalid, 1), @itemtype, ISNULL(@Excise, 0), ISNULL(@EDamt, 0), ISNULL(@AddlCessRt, 0), ISNULL(@AddlCessAmt, 0), @MultiMRP, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_InsertStockTransferJournal]
	@journal_dt datetime = NULL,
	@voucher_no int = NULL,
	@journal_remarks varchar(200) = NULL,
	@ToLocation varchar(100) = NULL,
	@FromLocation varchar(100) = NULL,
	@EntryType varchar(50) = NULL,
	@PreparedBy varchar(100) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	DECLARE @journalGUID varchar(36)
	SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO StockTransferJournal (journalGUID, journal_dt, voucher_no, journal_remarks, ToLocation, FromLocation, EntryType, PreparedBy, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @voucher_no, @journal_remarks, @ToLocation, @FromLocation, @EntryType, @PreparedBy, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_InsertTasks]
	@Subject varchar(200) = NULL,
	@StartDate date = NULL,
	@DueDate date = NULL,
	@ReminderOnOff bit = NULL,
	@ReminderDate date = NULL,
	@DateCompleted date = NULL,
	@Status varchar(200) = NULL,
	@Notes varchar(200) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	INSERT INTO Tasks (Subject, StartDate, DueDate, ReminderOnOff, ReminderDate, DateCompleted, Status, Notes, create_user, createTime)
	VALUES (@Subject, @StartDate, @DueDate, @ReminderOnOff, @ReminderDate, @DateCompleted, @Status, @Notes, @create_user, GETDATE())
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_Opening_N_Closing_Stock]
	@DateFrom date = NULL,
	@DateTo date = NULL,
	@OpeningStock money = 0 OUTPUT,
	@ClosingStock money = 0 OUTPUT,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	SET @OpeningStock = ISNULL((SELECT SUM(t.prodval) FROM ItemTran t INNER JOIN journal j ON t.JournalID = j.hID WHERE j.journal_dt < @DateFrom AND ISNULL(t.is_memo, 0) = 0), 0)
	SET @ClosingStock = ISNULL((SELECT SUM(t.prodval) FROM ItemTran t INNER JOIN journal j ON t.JournalID = j.hID WHERE j.journal_dt <= @DateTo AND ISNULL(t.is_memo, 0) = 0), 0)
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
-- A sales order's bill (Convert Sales Order to Sales): on success @ERROR_MSG is the new bill's journalGUID, which
-- frmSaleOrderList.AddToSales takes to add the order's lines to it.
CREATE PROCEDURE [dbo].[usp_SalesOrderToSales]
	@journal_dt datetime = NULL,
	@voucher_id nvarchar(50) = NULL,
	@EntryType varchar(50) = NULL,
	@journal_remarks nvarchar(200) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@entryScreen varchar(50) = NULL,
	@isprinted bit = NULL,
	@AddDescription nvarchar(200) = NULL,
	@LessDescription nvarchar(200) = NULL,
	@create_user int = NULL,
	@AddAmt decimal(18, 4) = NULL,
	@LessAmt decimal(18, 4) = NULL,
	@RoundOffAmt decimal(18, 4) = NULL,
	@tax_amt decimal(18, 4) = NULL,
	@ID1 int = NULL,
	@T1 nvarchar(200) = NULL,
	@T11 nvarchar(200) = NULL,
	@is_memo bit = NULL,
	@AdjDescription nvarchar(200) = NULL,
	@AdjAmt decimal(18, 4) = NULL,
	@AdjReferance varchar(50) = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@T2 nvarchar(200) = NULL,
	@T3 nvarchar(200) = NULL,
	@D2 nvarchar(200) = NULL,
	@N2 decimal(18, 4) = NULL,
	@ID2 int = NULL,
	@TCSamount decimal(18, 4) = NULL,
	@ID3 int = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @DrAccID IS NULL OR @CrAccID IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Account not selected'
	END
	ELSE
	BEGIN
	DECLARE @vno int
	SET @vno = @voucher_no
	IF @vno IS NULL OR @vno = 0
	BEGIN
		IF NOT EXISTS (SELECT 1 FROM VoucherSerial)
			INSERT INTO VoucherSerial (salesbill) VALUES (0)
		IF @EntryType = 'Sales' OR @EntryType = 'ServiceOutward'
		BEGIN
			UPDATE VoucherSerial SET salesbill = ISNULL(salesbill, 0) + 1
			SET @vno = (SELECT TOP 1 salesbill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Purchase' OR @EntryType = 'ServiceInward'
		BEGIN
			UPDATE VoucherSerial SET PurchaseBill = ISNULL(PurchaseBill, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseBill FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesReturn' OR @EntryType = 'ServiceOutwardReturn'
		BEGIN
			UPDATE VoucherSerial SET salesreturn = ISNULL(salesreturn, 0) + 1
			SET @vno = (SELECT TOP 1 salesreturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseReturn' OR @EntryType = 'ServiceInwardReturn'
		BEGIN
			UPDATE VoucherSerial SET purchasereturn = ISNULL(purchasereturn, 0) + 1
			SET @vno = (SELECT TOP 1 purchasereturn FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Receive'
		BEGIN
			UPDATE VoucherSerial SET ReceiptVoucher = ISNULL(ReceiptVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 ReceiptVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Payment'
		BEGIN
			UPDATE VoucherSerial SET PaymentVoucher = ISNULL(PaymentVoucher, 0) + 1
			SET @vno = (SELECT TOP 1 PaymentVoucher FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Contra'
		BEGIN
			UPDATE VoucherSerial SET contra = ISNULL(contra, 0) + 1
			SET @vno = (SELECT TOP 1 contra FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'SalesOrder'
		BEGIN
			UPDATE VoucherSerial SET SalesOrder = ISNULL(SalesOrder, 0) + 1
			SET @vno = (SELECT TOP 1 SalesOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'PurchaseOrder'
		BEGIN
			UPDATE VoucherSerial SET PurchaseOrder = ISNULL(PurchaseOrder, 0) + 1
			SET @vno = (SELECT TOP 1 PurchaseOrder FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'Manufacturing'
		BEGIN
			UPDATE VoucherSerial SET Manufacturing = ISNULL(Manufacturing, 0) + 1
			SET @vno = (SELECT TOP 1 Manufacturing FROM VoucherSerial)
		END
		ELSE IF @EntryType = 'StockTransfer'
		BEGIN
			UPDATE VoucherSerial SET StockTransfer = ISNULL(StockTransfer, 0) + 1
			SET @vno = (SELECT TOP 1 StockTransfer FROM VoucherSerial)
		END
		ELSE
		BEGIN
			UPDATE VoucherSerial SET journal = ISNULL(journal, 0) + 1
			SET @vno = (SELECT TOP 1 journal FROM VoucherSerial)
		END
	END
	IF @voucher_id IS NULL OR LTRIM(RTRIM(@voucher_id)) = ''
		SET @voucher_id = CONVERT(varchar(20), @vno)
	IF @dr_side IS NULL SET @dr_side = 1
	IF @journalGUID IS NULL OR LTRIM(RTRIM(@journalGUID)) = '' SET @journalGUID = CONVERT(varchar(36), NEWID())
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @DrAccID, @CrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @DrAccID), (SELECT accGUID FROM acclist WHERE hID = @CrAccID),
		ISNULL(@dr_amt, 0), @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	DECLARE @jid int
	SET @jid = @@IDENTITY
	INSERT INTO journal (journalGUID, journal_dt, voucher_no, voucher_id, EntryType, journal_remarks, DrAccID, CrAccID, DrAccGUID, CrAccGUID,
		dr_amt, dr_side, entryScreen, is_memo, isprinted, create_user, createTime)
	VALUES (@journalGUID, @journal_dt, @vno, @voucher_id, @EntryType, @journal_remarks, @CrAccID, @DrAccID,
		(SELECT accGUID FROM acclist WHERE hID = @CrAccID), (SELECT accGUID FROM acclist WHERE hID = @DrAccID),
		ISNULL(@dr_amt, 0), 1 - @dr_side, ISNULL(@entryScreen, @EntryType), ISNULL(@is_memo, 0), ISNULL(@isprinted, 0), @create_user, GETDATE())
	INSERT INTO journalDetails (JournalID, journalGUID, create_user, createTime, GrossAmt, AddDescription, LessDescription, AddAmt, LessAmt, RoundOffAmt, tax_amt, id1, T1, T11, AdjDescription, AdjAmt, AdjReferance, CessAmt, T2, T3, D2, N2, id2, id3, TCSamount, AddlCessAmt)
	VALUES (@jid, @journalGUID, @create_user, GETDATE(), ISNULL(@dr_amt, 0), @AddDescription, @LessDescription, ISNULL(@AddAmt, 0), ISNULL(@LessAmt, 0), ISNULL(@RoundOffAmt, 0), ISNULL(@tax_amt, 0), @ID1, @T1, @T11, @AdjDescription, ISNULL(@AdjAmt, 0), @AdjReferance, ISNULL(@CessAmt, 0), @T2, @T3, @D2, ISNULL(@N2, 0), @ID2, @ID3, ISNULL(@TCSamount, 0), ISNULL(@AddlCessAmt, 0))
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = @journalGUID
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateCompositItem]
	@hGUID varchar(50) = NULL,
	@QtyMaster decimal(18, 4) = NULL,
	@itemGUID varchar(50) = NULL,
	@Qty decimal(18, 4) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM CompositItem WHERE hGUID = @hGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Record not found'
	END
	ELSE
	BEGIN
	UPDATE CompositItem SET QtyMaster = ISNULL(@QtyMaster, QtyMaster),
		itemGUID = ISNULL(@itemGUID, itemGUID),
		Qty = ISNULL(@Qty, Qty),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hGUID = @hGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateCompoundUnit]
	@UnitName nvarchar(200) = NULL,
	@UnitSymbol nvarchar(200) = NULL,
	@UnitType nvarchar(200) = NULL,
	@IsCompound bit = NULL,
	@FirstUnit int = NULL,
	@ConversionRatio decimal(18, 4) = NULL,
	@SecondUnit int = NULL,
	@edit_user int = NULL,
	@hID int = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM Units WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Record not found'
	END
	ELSE
	BEGIN
	UPDATE Units SET UnitName = ISNULL(@UnitName, UnitName),
		UnitSymbol = ISNULL(@UnitSymbol, UnitSymbol),
		UnitType = ISNULL(@UnitType, UnitType),
		IsCompound = ISNULL(@IsCompound, IsCompound),
		FirstUnit = ISNULL(@FirstUnit, FirstUnit),
		ConversionRatio = ISNULL(@ConversionRatio, ConversionRatio),
		SecondUnit = ISNULL(@SecondUnit, SecondUnit),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateContacts]
	@nm nvarchar(200) = NULL,
	@DOB date = NULL,
	@Email nvarchar(200) = NULL,
	@Mobile nvarchar(200) = NULL,
	@Designation nvarchar(200) = NULL,
	@organization nvarchar(200) = NULL,
	@OrgEmail nvarchar(200) = NULL,
	@OrgMobile nvarchar(200) = NULL,
	@OrgAddress1 nvarchar(200) = NULL,
	@City nvarchar(200) = NULL,
	@PIN nvarchar(200) = NULL,
	@StateCode int = NULL,
	@Distance int = NULL,
	@Notes nvarchar(200) = NULL,
	@ContactSource nvarchar(200) = NULL,
	@hID int = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM Contacts WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Record not found'
	END
	ELSE
	BEGIN
	UPDATE Contacts SET nm = ISNULL(@nm, nm),
		DOB = ISNULL(@DOB, DOB),
		Email = ISNULL(@Email, Email),
		Mobile = ISNULL(@Mobile, Mobile),
		Designation = ISNULL(@Designation, Designation),
		organization = ISNULL(@organization, organization),
		OrgEmail = ISNULL(@OrgEmail, OrgEmail),
		OrgMobile = ISNULL(@OrgMobile, OrgMobile),
		OrgAddress1 = ISNULL(@OrgAddress1, OrgAddress1),
		City = ISNULL(@City, City),
		PIN = ISNULL(@PIN, PIN),
		StateCode = ISNULL(@StateCode, StateCode),
		Distance = ISNULL(@Distance, Distance),
		Notes = ISNULL(@Notes, Notes),
		ContactSource = ISNULL(@ContactSource, ContactSource),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateCustomerVendor]
	@hID int = NULL,
	@nm nvarchar(200) = NULL,
	@underGroupID int = NULL,
	@PrimaryLavelID int = NULL,
	@accAlias nvarchar(200) = NULL,
	@identifier nvarchar(200) = NULL,
	@GSTN nvarchar(200) = NULL,
	@GSTNDT date = NULL,
	@StateCode int = NULL,
	@is_ledger int = NULL,
	@edit_user int = NULL,
	@T1 varchar(200) = NULL,
	@T2 varchar(200) = NULL,
	@T3 varchar(200) = NULL,
	@T4 varchar(200) = NULL,
	@T5 varchar(200) = NULL,
	@T6 varchar(200) = NULL,
	@T7 varchar(200) = NULL,
	@T8 varchar(200) = NULL,
	@N1 int = NULL,
	@N2 int = NULL,
	@N3 int = NULL,
	@id1 int = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM acclist WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Account not found'
	END
	ELSE
	BEGIN
	UPDATE acclist SET nm = ISNULL(@nm, nm),
		underGroupID = ISNULL(@underGroupID, underGroupID),
		PrimaryLavelID = ISNULL(@PrimaryLavelID, PrimaryLavelID),
		accAlias = ISNULL(@accAlias, accAlias),
		identifier = ISNULL(@identifier, identifier),
		GSTN = ISNULL(@GSTN, GSTN),
		GSTNDT = ISNULL(@GSTNDT, GSTNDT),
		StateCode = ISNULL(@StateCode, StateCode),
		is_ledger = ISNULL(@is_ledger, is_ledger),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	IF NOT EXISTS (SELECT 1 FROM accdetails WHERE accID = @hID)
		INSERT INTO accdetails (accID, accGUID) VALUES (@hID, (SELECT accGUID FROM acclist WHERE hID = @hID))
	UPDATE accdetails SET T1 = @T1, T2 = @T2, T3 = @T3, T4 = @T4, T5 = @T5, T6 = @T6, T7 = @T7, T8 = @T8, N1 = @N1, N2 = @N2, N3 = @N3, id1 = @id1
	WHERE accID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateDischarge]
	@CertificateNo nvarchar(100) = NULL,
	@accID int = NULL,
	@PatientName nvarchar(200) = NULL,
	@age nvarchar(200) = NULL,
	@sex nvarchar(100) = NULL,
	@Address nvarchar(100) = NULL,
	@RegNo varchar(200) = NULL,
	@BedNo varchar(200) = NULL,
	@DateOfAdmission date = NULL,
	@DateOfDischarge date = NULL,
	@DoctorID nvarchar(100) = NULL,
	@FinalDiagnosis nvarchar(200) = NULL,
	@Treatment nvarchar(200) = NULL,
	@TreatmentDate date = NULL,
	@Operation nvarchar(200) = NULL,
	@CourseInHospital varchar(200) = NULL,
	@RestFor varchar(200) = NULL,
	@Advice nvarchar(200) = NULL,
	@med1 varchar(200) = NULL,
	@dose1 varchar(200) = NULL,
	@adm1 nvarchar(200) = NULL,
	@days1 nvarchar(200) = NULL,
	@med2 nvarchar(200) = NULL,
	@dose2 nvarchar(200) = NULL,
	@adm2 nvarchar(200) = NULL,
	@days2 varchar(200) = NULL,
	@med3 varchar(200) = NULL,
	@dose3 varchar(200) = NULL,
	@adm3 varchar(200) = NULL,
	@days3 nvarchar(200) = NULL,
	@med4 nvarchar(200) = NULL,
	@dose4 nvarchar(200) = NULL,
	@adm4 nvarchar(200) = NULL,
	@days4 varchar(200) = NULL,
	@med5 varchar(200) = NULL,
	@dose5 nvarchar(200) = NULL,
	@adm5 nvarchar(200) = NULL,
	@days5 nvarchar(200) = NULL,
	@med6 nvarchar(200) = NULL,
	@dose6 varchar(200) = NULL,
	@adm6 varchar(200) = NULL,
	@days6 nvarchar(200) = NULL,
	@med7 nvarchar(200) = NULL,
	@dose7 nvarchar(200) = NULL,
	@adm7 nvarchar(200) = NULL,
	@days7 varchar(200) = NULL,
	@med8 varchar(200) = NULL,
	@dose8 nvarchar(200) = NULL,
	@adm8 nvarchar(200) = NULL,
	@days8 nvarchar(200) = NULL,
	@hID int = NULL,
	@med9 nvarchar(200) = NULL,
	@dose9 nvarchar(200) = NULL,
	@adm9 nvarchar(200) = NULL,
	@days9 varchar(200) = NULL,
	@med10 varchar(200) = NULL,
	@dose10 nvarchar(200) = NULL,
	@adm10 nvarchar(200) = NULL,
	@days10 nvarchar(200) = NULL,
	@Liqu nvarchar(200) = NULL,
	@Diet varchar(200) = NULL,
	@Weeks int = NULL,
	@Review varchar(200) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM Discharge WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Record not found'
	END
	ELSE
	BEGIN
	UPDATE Discharge SET CertificateNo = ISNULL(@CertificateNo, CertificateNo),
		accID = ISNULL(@accID, accID),
		PatientName = ISNULL(@PatientName, PatientName),
		age = ISNULL(@age, age),
		sex = ISNULL(@sex, sex),
		Address = ISNULL(@Address, Address),
		RegNo = ISNULL(@RegNo, RegNo),
		BedNo = ISNULL(@BedNo, BedNo),
		DateOfAdmission = ISNULL(@DateOfAdmission, DateOfAdmission),
		DateOfDischarge = ISNULL(@DateOfDischarge, DateOfDischarge),
		DoctorID = ISNULL(@DoctorID, DoctorID),
		FinalDiagnosis = ISNULL(@FinalDiagnosis, FinalDiagnosis),
		Treatment = ISNULL(@Treatment, Treatment),
		TreatmentDate = ISNULL(@TreatmentDate, TreatmentDate),
		Operation = ISNULL(@Operation, Operation),
		CourseInHospital = ISNULL(@CourseInHospital, CourseInHospital),
		RestFor = ISNULL(@RestFor, RestFor),
		Advice = ISNULL(@Advice, Advice),
		med1 = ISNULL(@med1, med1),
		dose1 = ISNULL(@dose1, dose1),
		adm1 = ISNULL(@adm1, adm1),
		days1 = ISNULL(@days1, days1),
		med2 = ISNULL(@med2, med2),
		dose2 = ISNULL(@dose2, dose2),
		adm2 = ISNULL(@adm2, adm2),
		days2 = ISNULL(@days2, days2),
		med3 = ISNULL(@med3, med3),
		dose3 = ISNULL(@dose3, dose3),
		adm3 = ISNULL(@adm3, adm3),
		days3 = ISNULL(@days3, days3),
		med4 = ISNULL(@med4, med4),
		dose4 = ISNULL(@dose4, dose4),
		adm4 = ISNULL(@adm4, adm4),
		days4 = ISNULL(@days4, days4),
		med5 = ISNULL(@med5, med5),
		dose5 = ISNULL(@dose5, dose5),
		adm5 = ISNULL(@adm5, adm5),
		days5 = ISNULL(@days5, days5),
		med6 = ISNULL(@med6, med6),
		dose6 = ISNULL(@dose6, dose6),
		adm6 = ISNULL(@adm6, adm6),
		days6 = ISNULL(@days6, days6),
		med7 = ISNULL(@med7, med7),
		dose7 = ISNULL(@dose7, dose7),
		adm7 = ISNULL(@adm7, adm7),
		days7 = ISNULL(@days7, days7),
		med8 = ISNULL(@med8, med8),
		dose8 = ISNULL(@dose8, dose8),
		adm8 = ISNULL(@adm8, adm8),
		days8 = ISNULL(@days8, days8),
		med9 = ISNULL(@med9, med9),
		dose9 = ISNULL(@dose9, dose9),
		adm9 = ISNULL(@adm9, adm9),
		days9 = ISNULL(@days9, days9),
		med10 = ISNULL(@med10, med10),
		dose10 = ISNULL(@dose10, dose10),
		adm10 = ISNULL(@adm10, adm10),
		days10 = ISNULL(@days10, days10),
		Liqu = ISNULL(@Liqu, Liqu),
		Diet = ISNULL(@Diet, Diet),
		Weeks = ISNULL(@Weeks, Weeks),
		Review = ISNULL(@Review, Review),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateItemTran]
	@hID int = NULL,
	@journalGUID varchar(50) = NULL,
	@ItemID int = NULL,
	@barcodeID nvarchar(200) = NULL,
	@batch nvarchar(200) = NULL,
	@mybatch varchar(200) = NULL,
	@expdt date = NULL,
	@qty decimal(18, 4) = NULL,
	@freeqty decimal(18, 4) = NULL,
	@totqty decimal(18, 4) = NULL,
	@totSaleQty decimal(18, 4) = NULL,
	@SaleUnitID int = NULL,
	@billqty decimal(18, 4) = NULL,
	@billUnitID int = NULL,
	@billRate decimal(18, 4) = NULL,
	@TaxRate decimal(18, 4) = NULL,
	@prate decimal(18, 4) = NULL,
	@mrpall decimal(18, 4) = NULL,
	@mrpbeforetax decimal(18, 4) = NULL,
	@idiscPercent decimal(18, 4) = NULL,
	@TradeDiscPercent decimal(18, 4) = NULL,
	@SplDiscAmt decimal(18, 4) = NULL,
	@TaxID int = NULL,
	@TaxAfterDisc bit = NULL,
	@TaxonFree bit = NULL,
	@TaxPercent decimal(18, 4) = NULL,
	@TaxAmt decimal(18, 4) = NULL,
	@cst_rt decimal(18, 4) = NULL,
	@gross_amt decimal(18, 4) = NULL,
	@NCCDPercent decimal(18, 4) = NULL,
	@NCCDAmt decimal(18, 4) = NULL,
	@CessPercent decimal(18, 4) = NULL,
	@TradeRate decimal(18, 4) = NULL,
	@NetTradeRate decimal(18, 4) = NULL,
	@NetRate decimal(18, 4) = NULL,
	@PrevRate decimal(18, 4) = NULL,
	@TaxableAmt decimal(18, 4) = NULL,
	@NetAmt decimal(18, 4) = NULL,
	@BinID int = NULL,
	@dr_side int = NULL,
	@edit_user int = NULL,
	@is_memo bit = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@remarks varchar(100) = NULL,
	@referance varchar(100) = NULL,
	@isvalid bit = NULL,
	@itemtype int = NULL,
	@AddlCessRt decimal(18, 4) = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@Excise decimal(18, 4) = NULL,
	@EDamt decimal(18, 4) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM ItemTran WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Item line not found'
	END
	ELSE
	BEGIN
	UPDATE ItemTran SET journalGUID = ISNULL(@journalGUID, journalGUID),
		ItemID = ISNULL(@ItemID, ItemID),
		barcodeID = ISNULL(@barcodeID, barcodeID),
		batch = ISNULL(@batch, batch),
		mybatch = ISNULL(@mybatch, mybatch),
		expdt = ISNULL(@expdt, expdt),
		qty = ISNULL(@qty, qty),
		freeqty = ISNULL(@freeqty, freeqty),
		totqty = ISNULL(@totqty, totqty),
		totSaleQty = ISNULL(@totSaleQty, totSaleQty),
		SaleUnitID = ISNULL(@SaleUnitID, SaleUnitID),
		billqty = ISNULL(@billqty, billqty),
		billUnitID = ISNULL(@billUnitID, billUnitID),
		billRate = ISNULL(@billRate, billRate),
		TaxRate = ISNULL(@TaxRate, TaxRate),
		prate = ISNULL(@prate, prate),
		mrpall = ISNULL(@mrpall, mrpall),
		mrpbeforetax = ISNULL(@mrpbeforetax, mrpbeforetax),
		idiscPercent = ISNULL(@idiscPercent, idiscPercent),
		TradeDiscPercent = ISNULL(@TradeDiscPercent, TradeDiscPercent),
		SplDiscAmt = ISNULL(@SplDiscAmt, SplDiscAmt),
		TaxID = ISNULL(@TaxID, TaxID),
		TaxAfterDisc = ISNULL(@TaxAfterDisc, TaxAfterDisc),
		TaxonFree = ISNULL(@TaxonFree, TaxonFree),
		TaxPercent = ISNULL(@TaxPercent, TaxPercent),
		TaxAmt = ISNULL(@TaxAmt, TaxAmt),
		cst_rt = ISNULL(@cst_rt, cst_rt),
		gross_amt = ISNULL(@gross_amt, gross_amt),
		NCCDPercent = ISNULL(@NCCDPercent, NCCDPercent),
		NCCDAmt = ISNULL(@NCCDAmt, NCCDAmt),
		CessPercent = ISNULL(@CessPercent, CessPercent),
		TradeRate = ISNULL(@TradeRate, TradeRate),
		NetTradeRate = ISNULL(@NetTradeRate, NetTradeRate),
		NetRate = ISNULL(@NetRate, NetRate),
		PrevRate = ISNULL(@PrevRate, PrevRate),
		TaxableAmt = ISNULL(@TaxableAmt, TaxableAmt),
		NetAmt = ISNULL(@NetAmt, NetAmt),
		binID = ISNULL(@BinID, binID),
		dr_side = ISNULL(@dr_side, dr_side),
		is_memo = ISNULL(@is_memo, is_memo),
		CessAmt = ISNULL(@CessAmt, CessAmt),
		remarks = ISNULL(@remarks, remarks),
		referance = ISNULL(@referance, referance),
		isvalid = ISNULL(@isvalid, isvalid),
		itemtype = ISNULL(@itemtype, itemtype),
		Excise = ISNULL(@Excise, Excise),
		EDamt = ISNULL(@EDamt, EDamt),
		AddlCessRt = ISNULL(@AddlCessRt, AddlCessRt),
		AddlCessAmt = ISNULL(@AddlCessAmt, AddlCessAmt),
		ItemGUID = (SELECT itemGUID FROM items WHERE items.hID = ISNULL(@ItemID, ItemTran.ItemID)), edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateItems]
	@nm nvarchar(200) = NULL,
	@itemAlias nvarchar(200) = NULL,
	@packing nvarchar(200) = NULL,
	@hsn nvarchar(200) = NULL,
	@sapcode nvarchar(200) = NULL,
	@nccd decimal(18, 4) = NULL,
	@cess decimal(18, 4) = NULL,
	@unitID int = NULL,
	@mfgID int = NULL,
	@taxID int = NULL,
	@DrugType nvarchar(200) = NULL,
	@is_inactive bit = NULL,
	@itemcode nvarchar(200) = NULL,
	@BinID int = NULL,
	@edit_user int = NULL,
	@underGroupID int = NULL,
	@PrimaryLavelID int = NULL,
	@maintainBatch bit = NULL,
	@hasComponent bit = NULL,
	@is_ledger int = NULL,
	@isReadonly bit = NULL,
	@hID int = NULL,
	@AddlCess decimal(18, 4) = NULL,
	@AddlCessOn nvarchar(200) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM items WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Item not found'
	END
	ELSE
	BEGIN
	UPDATE items SET nm = ISNULL(@nm, nm),
		itemAlias = ISNULL(@itemAlias, itemAlias),
		packing = ISNULL(@packing, packing),
		hsn = ISNULL(@hsn, hsn),
		sapcode = ISNULL(@sapcode, sapcode),
		nccd = ISNULL(@nccd, nccd),
		cess = ISNULL(@cess, cess),
		unitID = ISNULL(@unitID, unitID),
		mfgID = ISNULL(@mfgID, mfgID),
		taxID = ISNULL(@taxID, taxID),
		DrugType = ISNULL(@DrugType, DrugType),
		is_inactive = ISNULL(@is_inactive, is_inactive),
		itemcode = ISNULL(@itemcode, itemcode),
		BinID = ISNULL(@BinID, BinID),
		underGroupID = ISNULL(@underGroupID, underGroupID),
		PrimaryLavelID = ISNULL(@PrimaryLavelID, PrimaryLavelID),
		maintainBatch = ISNULL(@maintainBatch, maintainBatch),
		hasComponent = ISNULL(@hasComponent, hasComponent),
		is_ledger = ISNULL(@is_ledger, is_ledger),
		isReadonly = ISNULL(@isReadonly, isReadonly),
		AddlCess = ISNULL(@AddlCess, AddlCess),
		AddlCessOn = ISNULL(@AddlCessOn, AddlCessOn),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	UPDATE items SET mfgGUID = (SELECT hGUID FROM ListMaster WHERE ListMaster.hID = items.mfgID) WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateJournal]
	@journalGUID varchar(50) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@edit_user int = NULL,
	@journal_dt datetime = NULL,
	@journal_remarks varchar(200) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM journal WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Voucher not found'
	END
	ELSE
	BEGIN
	DECLARE @side int
	SET @side = (SELECT dr_side FROM journal WHERE hID = (SELECT MIN(hID) FROM journal WHERE journalGUID = @journalGUID))
	UPDATE journal SET
		DrAccID = CASE WHEN dr_side = @side THEN ISNULL(@DrAccID, DrAccID) ELSE ISNULL(@CrAccID, DrAccID) END,
		CrAccID = CASE WHEN dr_side = @side THEN ISNULL(@CrAccID, CrAccID) ELSE ISNULL(@DrAccID, CrAccID) END,
		dr_amt = ISNULL(@dr_amt, dr_amt), journal_dt = ISNULL(@journal_dt, journal_dt), journal_remarks = ISNULL(@journal_remarks, journal_remarks),
		dr_side = CASE WHEN @dr_side IS NULL THEN dr_side WHEN dr_side = @side THEN @dr_side ELSE 1 - @dr_side END,
		edit_user = @edit_user, editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateLastPurchaseatItemDetails]
	@ItemGUID varchar(50) = NULL,
	@LastReceive nvarchar(200) = NULL,
	@LastPurchaseRate decimal(18, 4) = NULL,
	@LastTradeRate decimal(18, 4) = NULL,
	@LastMRP decimal(18, 4) = NULL,
	@LastIdisPer decimal(18, 4) = NULL,
	@create_user int = NULL,
	@edit_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM itemdetails WHERE itemGUID = @ItemGUID)
		INSERT INTO itemdetails (itemID, itemGUID) VALUES ((SELECT hID FROM items WHERE itemGUID = @ItemGUID), @ItemGUID)
	UPDATE itemdetails SET LastReceive = @LastReceive, LastPurchaseRate = @LastPurchaseRate, LastTradeRate = @LastTradeRate,
		LastMRP = @LastMRP, LastIdisPer = @LastIdisPer
	WHERE itemGUID = @ItemGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateManufacturingExpense]
	@journalGUID varchar(50) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@edit_user int = NULL,
	@journal_dt datetime = NULL,
	@journal_remarks varchar(200) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM journal WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Voucher not found'
	END
	ELSE
	BEGIN
	DECLARE @side int
	SET @side = (SELECT dr_side FROM journal WHERE hID = (SELECT MIN(hID) FROM journal WHERE journalGUID = @journalGUID))
	UPDATE journal SET
		DrAccID = CASE WHEN dr_side = @side THEN ISNULL(@DrAccID, DrAccID) ELSE ISNULL(@CrAccID, DrAccID) END,
		CrAccID = CASE WHEN dr_side = @side THEN ISNULL(@CrAccID, CrAccID) ELSE ISNULL(@DrAccID, CrAccID) END,
		dr_amt = ISNULL(@dr_amt, dr_amt), journal_dt = ISNULL(@journal_dt, journal_dt), journal_remarks = ISNULL(@journal_remarks, journal_remarks),
		dr_side = CASE WHEN @dr_side IS NULL THEN dr_side WHEN dr_side = @side THEN @dr_side ELSE 1 - @dr_side END,
		edit_user = @edit_user, editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateOpeningBalance]
	@journalGUID varchar(50) = NULL,
	@DrAccID int = NULL,
	@CrAccID int = NULL,
	@dr_amt decimal(18, 4) = NULL,
	@dr_side int = NULL,
	@edit_user int = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM journal WHERE journalGUID = @journalGUID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Voucher not found'
	END
	ELSE
	BEGIN
	DECLARE @side int
	SET @side = (SELECT dr_side FROM journal WHERE hID = (SELECT MIN(hID) FROM journal WHERE journalGUID = @journalGUID))
	UPDATE journal SET
		DrAccID = CASE WHEN dr_side = @side THEN ISNULL(@DrAccID, DrAccID) ELSE ISNULL(@CrAccID, DrAccID) END,
		CrAccID = CASE WHEN dr_side = @side THEN ISNULL(@CrAccID, CrAccID) ELSE ISNULL(@DrAccID, CrAccID) END,
		dr_amt = ISNULL(@dr_amt, dr_amt),
		dr_side = CASE WHEN @dr_side IS NULL THEN dr_side WHEN dr_side = @side THEN @dr_side ELSE 1 - @dr_side END,
		edit_user = @edit_user, editTime = GETDATE()
	WHERE journalGUID = @journalGUID
	UPDATE journal SET DrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.DrAccID),
		CrAccGUID = (SELECT accGUID FROM acclist WHERE acclist.hID = journal.CrAccID)
	WHERE journalGUID = @journalGUID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateSalesOrderTran]
	@hID int = NULL,
	@journalGUID varchar(50) = NULL,
	@ItemID int = NULL,
	@barcodeID nvarchar(200) = NULL,
	@batch nvarchar(200) = NULL,
	@mybatch varchar(200) = NULL,
	@expdt date = NULL,
	@qty decimal(18, 4) = NULL,
	@freeqty decimal(18, 4) = NULL,
	@totqty decimal(18, 4) = NULL,
	@totSaleQty decimal(18, 4) = NULL,
	@SaleUnitID int = NULL,
	@billqty decimal(18, 4) = NULL,
	@billUnitID int = NULL,
	@billRate decimal(18, 4) = NULL,
	@TaxRate decimal(18, 4) = NULL,
	@prate decimal(18, 4) = NULL,
	@mrpall decimal(18, 4) = NULL,
	@mrpbeforetax decimal(18, 4) = NULL,
	@idiscPercent decimal(18, 4) = NULL,
	@TradeDiscPercent decimal(18, 4) = NULL,
	@SplDiscAmt decimal(18, 4) = NULL,
	@TaxID int = NULL,
	@TaxAfterDisc bit = NULL,
	@TaxonFree bit = NULL,
	@TaxPercent decimal(18, 4) = NULL,
	@TaxAmt decimal(18, 4) = NULL,
	@cst_rt decimal(18, 4) = NULL,
	@gross_amt decimal(18, 4) = NULL,
	@NCCDPercent decimal(18, 4) = NULL,
	@NCCDAmt decimal(18, 4) = NULL,
	@CessPercent decimal(18, 4) = NULL,
	@TradeRate decimal(18, 4) = NULL,
	@NetTradeRate decimal(18, 4) = NULL,
	@NetRate decimal(18, 4) = NULL,
	@PrevRate decimal(18, 4) = NULL,
	@TaxableAmt decimal(18, 4) = NULL,
	@NetAmt decimal(18, 4) = NULL,
	@BinID int = NULL,
	@dr_side int = NULL,
	@edit_user int = NULL,
	@is_memo bit = NULL,
	@CessAmt decimal(18, 4) = NULL,
	@remarks varchar(100) = NULL,
	@referance varchar(100) = NULL,
	@isvalid bit = NULL,
	@itemtype int = NULL,
	@AddlCessRt decimal(18, 4) = NULL,
	@AddlCessAmt decimal(18, 4) = NULL,
	@Excise decimal(18, 4) = NULL,
	@EDamt decimal(18, 4) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM SalesOrderDetails WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Item line not found'
	END
	ELSE
	BEGIN
	UPDATE SalesOrderDetails SET journalGUID = ISNULL(@journalGUID, journalGUID),
		ItemID = ISNULL(@ItemID, ItemID),
		barcodeID = ISNULL(@barcodeID, barcodeID),
		batch = ISNULL(@batch, batch),
		mybatch = ISNULL(@mybatch, mybatch),
		expdt = ISNULL(@expdt, expdt),
		qty = ISNULL(@qty, qty),
		freeqty = ISNULL(@freeqty, freeqty),
		totqty = ISNULL(@totqty, totqty),
		totSaleQty = ISNULL(@totSaleQty, totSaleQty),
		SaleUnitID = ISNULL(@SaleUnitID, SaleUnitID),
		billqty = ISNULL(@billqty, billqty),
		billUnitID = ISNULL(@billUnitID, billUnitID),
		billRate = ISNULL(@billRate, billRate),
		TaxRate = ISNULL(@TaxRate, TaxRate),
		prate = ISNULL(@prate, prate),
		mrpall = ISNULL(@mrpall, mrpall),
		mrpbeforetax = ISNULL(@mrpbeforetax, mrpbeforetax),
		idiscPercent = ISNULL(@idiscPercent, idiscPercent),
		TradeDiscPercent = ISNULL(@TradeDiscPercent, TradeDiscPercent),
		SplDiscAmt = ISNULL(@SplDiscAmt, SplDiscAmt),
		TaxID = ISNULL(@TaxID, TaxID),
		TaxAfterDisc = ISNULL(@TaxAfterDisc, TaxAfterDisc),
		TaxonFree = ISNULL(@TaxonFree, TaxonFree),
		TaxPercent = ISNULL(@TaxPercent, TaxPercent),
		TaxAmt = ISNULL(@TaxAmt, TaxAmt),
		cst_rt = ISNULL(@cst_rt, cst_rt),
		gross_amt = ISNULL(@gross_amt, gross_amt),
		NCCDPercent = ISNULL(@NCCDPercent, NCCDPercent),
		NCCDAmt = ISNULL(@NCCDAmt, NCCDAmt),
		CessPercent = ISNULL(@CessPercent, CessPercent),
		TradeRate = ISNULL(@TradeRate, TradeRate),
		NetTradeRate = ISNULL(@NetTradeRate, NetTradeRate),
		NetRate = ISNULL(@NetRate, NetRate),
		PrevRate = ISNULL(@PrevRate, PrevRate),
		TaxableAmt = ISNULL(@TaxableAmt, TaxableAmt),
		NetAmt = ISNULL(@NetAmt, NetAmt),
		binID = ISNULL(@BinID, binID),
		dr_side = ISNULL(@dr_side, dr_side),
		is_memo = ISNULL(@is_memo, is_memo),
		CessAmt = ISNULL(@CessAmt, CessAmt),
		remarks = ISNULL(@remarks, remarks),
		referance = ISNULL(@referance, referance),
		isvalid = ISNULL(@isvalid, isvalid),
		itemtype = ISNULL(@itemtype, itemtype),
		Excise = ISNULL(@Excise, Excise),
		EDamt = ISNULL(@EDamt, EDamt),
		AddlCessRt = ISNULL(@AddlCessRt, AddlCessRt),
		AddlCessAmt = ISNULL(@AddlCessAmt, AddlCessAmt),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateSimpleUnit]
	@hID int = NULL,
	@UnitName nvarchar(200) = NULL,
	@UnitSymbol nvarchar(200) = NULL,
	@UnitType nvarchar(200) = NULL,
	@edit_user int = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM Units WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Record not found'
	END
	ELSE
	BEGIN
	UPDATE Units SET UnitName = ISNULL(@UnitName, UnitName),
		UnitSymbol = ISNULL(@UnitSymbol, UnitSymbol),
		UnitType = ISNULL(@UnitType, UnitType),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
CREATE PROCEDURE [dbo].[usp_UpdateTasks]
	@TaskTitle varchar(200) = NULL,
	@ProposedStartDate date = NULL,
	@ContactsID int = NULL,
	@AssignedBy int = NULL,
	@AssignedTo int = NULL,
	@Requirement varchar(200) = NULL,
	@Preparation varchar(200) = NULL,
	@ActualStartDate date = NULL,
	@ActualStartTime decimal(18, 4) = NULL,
	@ActualEndDate date = NULL,
	@ActualEndTime decimal(18, 4) = NULL,
	@PresentStatus varchar(200) = NULL,
	@Remarks varchar(100) = NULL,
	@hID int = NULL,
	@Subject varchar(200) = NULL,
	@StartDate date = NULL,
	@DueDate date = NULL,
	@ReminderOnOff bit = NULL,
	@ReminderDate date = NULL,
	@DateCompleted date = NULL,
	@Status varchar(200) = NULL,
	@Notes varchar(200) = NULL,
	@edit_user int = NULL,
	@hGUID varchar(50) = NULL,
	@create_user int = NULL,
	@voucher_no int = NULL,
	@journalGUID varchar(50) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF NOT EXISTS (SELECT 1 FROM Tasks WHERE hID = @hID)
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Record not found'
	END
	ELSE
	BEGIN
	UPDATE Tasks SET TaskTitle = ISNULL(@TaskTitle, TaskTitle),
		ProposedStartDate = ISNULL(@ProposedStartDate, ProposedStartDate),
		ContactsID = ISNULL(@ContactsID, ContactsID),
		AssignedBy = ISNULL(@AssignedBy, AssignedBy),
		AssignedTo = ISNULL(@AssignedTo, AssignedTo),
		Requirement = ISNULL(@Requirement, Requirement),
		Preparation = ISNULL(@Preparation, Preparation),
		ActualStartDate = ISNULL(@ActualStartDate, ActualStartDate),
		ActualStartTime = ISNULL(@ActualStartTime, ActualStartTime),
		ActualEndDate = ISNULL(@ActualEndDate, ActualEndDate),
		ActualEndTime = ISNULL(@ActualEndTime, ActualEndTime),
		PresentStatus = ISNULL(@PresentStatus, PresentStatus),
		Remarks = ISNULL(@Remarks, Remarks),
		Subject = ISNULL(@Subject, Subject),
		StartDate = ISNULL(@StartDate, StartDate),
		DueDate = ISNULL(@DueDate, DueDate),
		ReminderOnOff = ISNULL(@ReminderOnOff, ReminderOnOff),
		ReminderDate = ISNULL(@ReminderDate, ReminderDate),
		DateCompleted = ISNULL(@DateCompleted, DateCompleted),
		Status = ISNULL(@Status, Status),
		Notes = ISNULL(@Notes, Notes),
		edit_user = @edit_user, editTime = GETDATE()
	WHERE hID = @hID
	SET @IS_SUCCESS = 1
	SET @ERROR_CODE = 0
	SET @ERROR_MSG = 'Saved'
	END
END
GO
-- ---------------------------------------------------------------------------
-- Starting rows of a new company.
-- ---------------------------------------------------------------------------
INSERT INTO DataUpdate (UpdatedOn) VALUES (GETDATE())
GO
INSERT INTO VoucherSerial (salesbill, PurchaseBill, cashmemo, journal, salesreturn, purchasereturn, quotation, PurchaseOrder, MemoJournal, ItemReceive, ItemIssue, ReceiptVoucher, PaymentVoucher, contra, SalesOrder, StockTransfer, Manufacturing)
VALUES (0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0)
GO
-- The one row frmPreviousCompany edits (it adds none) and the options read: no earlier year linked yet.
INSERT INTO previouscompany (co_code1, co_code2, co_code3, co_code4) VALUES (NULL, NULL, NULL, NULL)
GO
-- The values the program's own repair step (frmRunPrograms) gives a company whose options are unset; the wall colours
-- and fill are SystemData.WallColors.Default's (AppWorkspace, White, Silver, Gray; GradientLinear, Horizontal); a bill
-- takes up to 20 lines (max_bill, as the line-entry forms' notes give it; 0 would refuse every line).
INSERT INTO GeneralOptions (BusinessType, SaleBill, ApprovalSlip, CrNote, PurchaseBill, DrNote, AutomaticDisc, CostCentre, TCSpercent,
	UseHiddenDiscount, UseBarcodeBilling, auto_backup, bk_coloA, bk_coloB, bk_coloC, bk_coloSolid, bk_fillType, bk_fillLinType, max_bill)
VALUES (1, 'SaleBill1', 'ApprovalSlip1', 'CrNote1', 'PurchaseBill1', 'DrNote1', 0, 0, 0, 0, 0, 0, -1, -4144960, -8355712, -5526613, 1, 0, 20)
GO
-- Chart of accounts the code addresses by id (ModuleMain1.eAccountHeads 1-41, AC_OPENINGBAL 6, AC_VAT 51,
-- AC_OPENSTOCK 60; sales 29 and purchase 30 ledgers; 42-46 read by the profit and loss; 47/48 the service
-- screens; 50/56-59 manufacturing; 53/54 TCS; 55 additional cess; 65 stock journal; 67 transporters; 68
-- bundles). is_ledger: 0 ledger only, 1 group and ledger, 2 group only. A group's PrimaryLavelID is its own
-- hID; a ledger takes its group's. Rows the user adds start above 100.
SET IDENTITY_INSERT acclist ON
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (1, 'Primary Groups', 0, 1, 2, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (2, 'Liabilities', 1, 2, 2, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (3, 'Assets', 1, 3, 2, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (4, 'Income', 1, 4, 2, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (5, 'Expenses', 1, 5, 2, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (6, 'Opening Balance', 1, 6, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (7, 'Capital Account', 2, 7, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (8, 'Loans (Liability)', 2, 8, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (9, 'Current Liabilities', 2, 9, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (10, 'Fixed Assets', 3, 10, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (11, 'Investments', 3, 11, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (12, 'Current Assets', 3, 12, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (13, 'Branch / Divisions', 2, 13, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (14, 'Misc. Expenses (Assets)', 3, 14, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (15, 'Suspense Account', 2, 15, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (16, 'Reserves & Surplus', 7, 16, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (17, 'Bank OD Accounts', 8, 17, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (18, 'Secured Loans', 8, 18, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (19, 'Unsecured Loans', 8, 19, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (20, 'Duties & Taxes', 9, 20, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (21, 'Provisions', 9, 21, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (22, 'Sundry Creditors', 9, 22, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (23, 'Stock-in-Hand', 12, 23, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (24, 'Deposits (Assets)', 12, 24, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (25, 'Loans & Advances (Assets)', 12, 25, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (26, 'Sundry Debtors', 12, 26, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (27, 'Cash', 12, 27, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (28, 'Bank Accounts', 12, 28, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (29, 'Sales Accounts', 4, 29, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (30, 'Purchase Accounts', 5, 30, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (31, 'Direct Income', 4, 31, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (32, 'Indirect Income', 4, 32, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (33, 'Direct Expenses', 5, 33, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (34, 'Indirect Expenses', 5, 34, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (35, 'Customer', 26, 35, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (36, 'Supplier', 22, 36, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (37, 'Round Off', 34, 37, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (38, 'Student', 26, 38, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (39, 'Patient', 26, 39, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (40, 'Employee', 9, 40, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (41, 'Commission Agent', 9, 41, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (42, 'Transportation', 33, 42, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (43, 'Other Operating Income', 32, 43, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (44, 'Discount Received', 32, 44, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (45, 'Discount Allowed', 34, 45, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (46, 'Other Operating Expense', 34, 46, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (47, 'Service Provided', 31, 31, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (48, 'Service Received', 33, 33, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (50, 'Manufacturing Journal', 23, 23, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (51, 'VAT', 20, 20, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (53, 'TCS Paid', 12, 53, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (54, 'TCS Received', 9, 54, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (55, 'Addl CESS Payable/Recevable', 20, 20, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (56, 'Manufacturing', 33, 33, 1, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (57, 'Raw Materials Consumed', 56, 33, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (58, 'Finished Product Produced', 56, 33, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (59, 'Manufacturing Expences', 56, 33, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (60, 'Opening Stock', 23, 23, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (65, 'Stock Journal', 23, 23, 0, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (67, 'Transporter', 22, 67, 2, 0, 0, 1)
INSERT INTO acclist (hID, nm, underGroupID, PrimaryLavelID, is_ledger, is_inactive, isBundle, isReadonly) VALUES (68, 'Accounts Head Bundle', 15, 15, 2, 0, 0, 1)
SET IDENTITY_INSERT acclist OFF
-- the seeded party ledgers hold their details row, as each party made in the program does (no grace days, no credit limit)
INSERT INTO accdetails (accID, accGUID, N1, N2, N3) SELECT hID, accGUID, 0, 0, 0 FROM acclist WHERE hID IN (35, 36)
GO
DBCC CHECKIDENT ('acclist', RESEED, 100)
GO
-- items 1-20 are reserved as the item windows list hID > 20 only
DBCC CHECKIDENT ('items', RESEED, 100)
GO
-- List groups the code addresses by id: 2 route, 3 manufacturer, 4 bin, 6 business type (listValue =
-- GeneralOptions.BusinessType), 7 doctor, 8 tax (listValue = percent), 9 state, 12 sales man.
SET IDENTITY_INSERT ListGroup ON
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (1, NEWID(), 'Primary', 0, 1, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (2, 'AF45DB2F-E505-436D-B139-3127D931BBB1', 'Route', 1, 2, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (3, 'EA2D36E9-0F58-4569-95A5-F68B23313526', 'Manufacturer', 1, 3, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (4, '55554536-465D-4094-BBBF-C877F2B1E9C0', 'Bin', 1, 4, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (6, NEWID(), 'Business Type', 1, 6, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (7, NEWID(), 'Doctor', 1, 7, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (8, NEWID(), 'Tax', 1, 8, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (9, NEWID(), 'State', 1, 9, 0, 1)
INSERT INTO ListGroup (hID, hGUID, nm, underGroupID, PrimaryLavelID, is_inactive, isReadonly) VALUES (12, NEWID(), 'Sales Man', 1, 12, 0, 1)
SET IDENTITY_INSERT ListGroup OFF
GO
DBCC CHECKIDENT ('ListGroup', RESEED, 100)
GO
-- List rows the code addresses by id: states 1-37 ("NN-Name", hID = GST state code), taxes (named rate first: the
-- line windows take the rate as Val of the name), business types 69-76 (69 the new company's type 1), route 77
-- COUNTER, bin 78, manufacturer 79 (manufactured items), doctors 80 and 90 N/A (names apart from the manufacturers',
-- which Create Supplier Wise Manufacturer matches by name).
SET IDENTITY_INSERT ListMaster ON
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (1, '01-Jammu and Kashmir', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (2, '02-Himachal Pradesh', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (3, '03-Punjab', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (4, '04-Chandigarh', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (5, '05-Uttarakhand', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (6, '06-Haryana', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (7, '07-Delhi', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (8, '08-Rajasthan', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (9, '09-Uttar Pradesh', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (10, '10-Bihar', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (11, '11-Sikkim', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (12, '12-Arunachal Pradesh', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (13, '13-Nagaland', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (14, '14-Manipur', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (15, '15-Mizoram', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (16, '16-Tripura', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (17, '17-Meghalaya', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (18, '18-Assam', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (19, '19-West Bengal', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (20, '20-Jharkhand', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (21, '21-Orissa', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (22, '22-Chhattisgarh', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (23, '23-Madhya Pradesh', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (24, '24-Gujarat', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (25, '25-Daman and Diu', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (26, '26-Dadra and Nagar Haveli', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (27, '27-Maharashtra', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (28, '28-Andhra Pradesh (Old)', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (29, '29-Karnataka', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (30, '30-Goa', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (31, '31-Lakshadweep', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (32, '32-Kerala', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (33, '33-Tamil Nadu', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (34, '34-Puducherry', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (35, '35-Andaman and Nicobar Islands', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (36, '36-Telangana', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (37, '37-Andhra Pradesh', 0, 9, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (38, '0% GST', 0, 8, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (42, '5% GST', 5, 8, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (43, '12% GST', 12, 8, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (44, '18% GST', 18, 8, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (45, '28% GST', 28, 8, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (69, 'General GST', 1, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (70, 'Nursing Home', 6, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (71, 'General Wholsale With Positive Discount', 7, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (72, 'General Wholsale With Unsigned Discount', 8, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (73, 'General Trading GST', 9, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (74, 'Educational Institution', 10, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (75, 'Manufacturing', 11, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (76, 'Commission Agent', 12, 6, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (77, 'COUNTER', 0, 2, 'AF45DB2F-E505-436D-B139-3127D931BBB1', 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (78, 'General', 0, 4, '55554536-465D-4094-BBBF-C877F2B1E9C0', 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (79, 'Self', 0, 3, 'EA2D36E9-0F58-4569-95A5-F68B23313526', 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (80, 'Self Referred', 0, 7, NULL, 0, 1)
INSERT INTO ListMaster (hID, nm, listValue, underGroupID, underGroupGUID, is_inactive, isReadonly) VALUES (90, 'N/A', 0, 7, NULL, 0, 1)
SET IDENTITY_INSERT ListMaster OFF
-- the stock transfer's tax list: each rate (N1) with the tax row's hGUID (an item's taxGUID)
INSERT INTO taxtype (N1, accGUID, nm) SELECT listValue, hGUID, nm FROM ListMaster WHERE underGroupID = 8
GO
DBCC CHECKIDENT ('ListMaster', RESEED, 100)
GO
