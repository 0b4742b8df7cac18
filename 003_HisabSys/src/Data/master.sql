-- Hisab: system tables of the SQL Server "master" catalog that HisabSys reads and does not create itself.
-- usr, company and dPERMIT are created by the code at start (DataMaster oSQL.QueriesTableScripts.vb CreateUsrTableInMasterDb,
-- CreateCompanyTableInMasterDb, CreateDpermitTableInMasterDb); Privilege (per-user rights, read and written by
-- HisabGST UserPrivilege / frmUserPrivilege through LocalUsrRole, one row per usr.user_id) is not.

IF NOT EXISTS (SELECT 1 FROM sys.tables WHERE name = 'Privilege')
BEGIN
CREATE TABLE [dbo].[Privilege](
	[user_id] [numeric](3, 0) NOT NULL PRIMARY KEY,
	[AddAcPayment] [bit] NULL DEFAULT (0),
	[AddAcReceive] [bit] NULL DEFAULT (0),
	[AddCustomer] [bit] NULL DEFAULT (0),
	[AddItem] [bit] NULL DEFAULT (0),
	[AddJournal] [bit] NULL DEFAULT (0),
	[AddLedger] [bit] NULL DEFAULT (0),
	[AddPurchase] [bit] NULL DEFAULT (0),
	[AddPurchaseReturn] [bit] NULL DEFAULT (0),
	[AddSales] [bit] NULL DEFAULT (0),
	[AddSalesDtBound] [bit] NULL DEFAULT (0),
	[AddSalesReturn] [bit] NULL DEFAULT (0),
	[AddUnits] [bit] NULL DEFAULT (0),
	[AddUser] [bit] NULL DEFAULT (0),
	[AdjustSalesReturn] [bit] NULL DEFAULT (0),
	[AnalysisReport] [bit] NULL DEFAULT (0),
	[CreateQuotation] [bit] NULL DEFAULT (0),
	[DataRestore] [bit] NULL DEFAULT (0),
	[DeleteAcPayment] [bit] NULL DEFAULT (0),
	[DeleteAcReceive] [bit] NULL DEFAULT (0),
	[DeleteCustomer] [bit] NULL DEFAULT (0),
	[DeleteItem] [bit] NULL DEFAULT (0),
	[DeleteJournal] [bit] NULL DEFAULT (0),
	[DeletePurchase] [bit] NULL DEFAULT (0),
	[DeletePurchaseReturn] [bit] NULL DEFAULT (0),
	[DeleteSales] [bit] NULL DEFAULT (0),
	[DeleteSalesReturn] [bit] NULL DEFAULT (0),
	[EditAcPayment] [bit] NULL DEFAULT (0),
	[EditAcReceive] [bit] NULL DEFAULT (0),
	[EditCustomer] [bit] NULL DEFAULT (0),
	[EditDiscountChart] [bit] NULL DEFAULT (0),
	[EditItem] [bit] NULL DEFAULT (0),
	[EditJournal] [bit] NULL DEFAULT (0),
	[EditOptions] [bit] NULL DEFAULT (0),
	[EditPurchase] [bit] NULL DEFAULT (0),
	[EditPurchaseReturn] [bit] NULL DEFAULT (0),
	[EditSales] [bit] NULL DEFAULT (0),
	[EditSalesDtBound] [bit] NULL DEFAULT (0),
	[EditSalesReturn] [bit] NULL DEFAULT (0),
	[FindPurchase] [bit] NULL DEFAULT (0),
	[FindPurchaseReturn] [bit] NULL DEFAULT (0),
	[FindSales] [bit] NULL DEFAULT (0),
	[FindSalesReturn] [bit] NULL DEFAULT (0),
	[ModiDataStructure] [bit] NULL DEFAULT (0),
	[ModiReport] [bit] NULL DEFAULT (0),
	[PrintAcLedger] [bit] NULL DEFAULT (0),
	[PrintAcPayment] [bit] NULL DEFAULT (0),
	[PrintAcReceive] [bit] NULL DEFAULT (0),
	[PrintFinalReports] [bit] NULL DEFAULT (0),
	[PrintItemLedger] [bit] NULL DEFAULT (0),
	[PrintJournal] [bit] NULL DEFAULT (0),
	[PrintOtherReports] [bit] NULL DEFAULT (0),
	[PrintPurchase] [bit] NULL DEFAULT (0),
	[PrintPurchaseReturn] [bit] NULL DEFAULT (0),
	[PrintSales] [bit] NULL DEFAULT (0),
	[PrintSalesReturn] [bit] NULL DEFAULT (0),
	[PurchaseOrder] [bit] NULL DEFAULT (0),
	[ViewSalesProfit] [bit] NULL DEFAULT (0),
	[CompanyOptionOpen] [bit] NULL DEFAULT (0),
	[OpenBackup] [bit] NULL DEFAULT (0),
	[SalesDtBound1] [datetime] NULL,
	[SalesDtBound2] [datetime] NULL
)
END
GO
-- Called on the master connection by HisabGST frmStatistics with the company database name; sessions of
-- the stand-in hold no locks, so it only reports success.
CREATE PROCEDURE [dbo].[usp_CloseConnection]
	@databasename varchar(100) = NULL,
	@IS_SUCCESS bit = 0 OUTPUT,
	@ERROR_CODE int = 0 OUTPUT,
	@ERROR_MSG varchar(100) = '' OUTPUT
AS
BEGIN
	IF @databasename IS NULL OR DB_ID(@databasename) IS NULL
	BEGIN
		SET @IS_SUCCESS = 0
		SET @ERROR_CODE = 1
		SET @ERROR_MSG = 'Database not found'
	END
	ELSE
	BEGIN
		SET @IS_SUCCESS = 1
		SET @ERROR_CODE = 0
		SET @ERROR_MSG = 'Closed'
	END
END
GO
