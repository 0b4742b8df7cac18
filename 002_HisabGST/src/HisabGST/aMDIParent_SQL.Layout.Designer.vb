Namespace HisabGST
Partial Class aMDIParent_SQL
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(aMDIParent_SQL))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.Exit0ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolBarToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.StatBarLabel_Logo = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_UsrDesc = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_CO_NM = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_CO_CODE = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_CO_PERIOD = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_ACCESS_MODE = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_Clock = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_DefaDt = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBarLabel_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatBar_ProgrsBar = New System.Windows.Forms.ToolStripProgressBar
        Me.My_MenuStrip = New System.Windows.Forms.MenuStrip
        Me.SystemMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateNewCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1_1 = New System.Windows.Forms.ToolStripSeparator
        Me.CompanyInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GeneralOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScreenOptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPreviousCompany = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1_2 = New System.Windows.Forms.ToolStripSeparator
        Me.UserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UserManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1_3 = New System.Windows.Forms.ToolStripSeparator
        Me.PrivilegeManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LanGlobalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolbarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1_4 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutHISABToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemVersion = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1_5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EntrylevelMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PurchaseRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalesRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CashBookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReceiptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PaymentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.JournalProperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalesReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PurchaseReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StockJournalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PurchaseOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalesOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StockTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportPurchaseBillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DischargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.JournalByBundleACToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ServiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ServiceReceiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ServiceProvideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ServiceReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ServiceReceiveReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManufacturingJournalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintlevelMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.LedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ItemLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FinalReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TrialBalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProfitLossToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BalanceSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AnalysisReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OtherReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BatchSearchToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FullItemLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GSTReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodicSalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodicPurchaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintCombinedLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodicSalesReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MulticompanyLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MultipleBillPrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodicSalesOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PurchaseWiseSalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListtablesMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.AccountHeadsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SuppliersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PatientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StudentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4_1 = New System.Windows.Forms.ToolStripSeparator
        Me.ListGrSubGrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4_2 = New System.Windows.Forms.ToolStripSeparator
        Me.InventoryUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SimpleInventoryUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompoundInventoryUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4_3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ItemGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ItemsProductsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManufacturingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ServicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4_4 = New System.Windows.Forms.ToolStripSeparator
        Me.OpeningBalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpeningStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4_5 = New System.Windows.Forms.ToolStripSeparator
        Me.HSNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDrugList = New System.Windows.Forms.ToolStripMenuItem
        Me.HSNAndDescriptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OthersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuCustDiscount = New System.Windows.Forms.ToolStripMenuItem
        Me.TransactionImportModelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateSupplierWiseManufacturerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransporterToolStripMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.AccountsHeadBundleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemActvateTax = New System.Windows.Forms.ToolStripMenuItem
        Me.GSTInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContactListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TaskManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintBarcodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewlevelMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripHotKey = New System.Windows.Forms.ToolStripMenuItem
        Me.AccountsTreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AccountsAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InventoryAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InventoryWiseProfitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AccountImportErrorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TaxWiseItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MFGWiseRouteWiseSalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MFGwiseSalesSummaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MFGWiseItemWiseSalesSummaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DrugTypeWiseSalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpiryAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodicChangeOfDiscountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaleBillWiseProfitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangeLampsumChangeInPReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpiryAdjustAtATimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DashBoardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditedAuditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PriceListUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditedAcoountsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ForMeMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MentenanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReserialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UtilityMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupRestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromAnotherHisabDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromOldHISABToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportFromOldEBAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportNewTransactionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToIQVIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9_1 = New System.Windows.Forms.ToolStripSeparator
        Me.ModifyReportFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9_2 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IncludeExistingCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.ChangeEntryDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuSetPeriod = New System.Windows.Forms.ToolStripMenuItem
        Me.CalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalculatorSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.ViewOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9_4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuUpdateCatalog = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuUpdateData = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9_6 = New System.Windows.Forms.ToolStripSeparator
        Me.YearEndingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QueryAnaliserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RunProgrmsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConvertSalesOrderToSalesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateEInvoiceJSONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.pBOX_HISAB1 = New System.Windows.Forms.PictureBox
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.My_MenuStrip.SuspendLayout()
        CType(Me.pBOX_HISAB1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.ToolsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 49)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1018, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        Me.MenuStrip.Visible = False
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.Exit0ToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(143, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(143, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PrintSetupToolStripMenuItem.Text = "Print Setup"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(143, 6)
        '
        'Exit0ToolStripMenuItem
        '
        Me.Exit0ToolStripMenuItem.Name = "Exit0ToolStripMenuItem"
        Me.Exit0ToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.Exit0ToolStripMenuItem.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator6, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator7, Me.SelectAllToolStripMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(39, 20)
        Me.EditMenu.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Image = CType(resources.GetObject("UndoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UndoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.UndoToolStripMenuItem.Text = "&Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Image = CType(resources.GetObject("RedoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RedoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RedoToolStripMenuItem.Text = "&Redo"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(161, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(161, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem2, Me.StatusBarToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(44, 20)
        Me.ViewMenu.Text = "&View"
        '
        'ToolBarToolStripMenuItem2
        '
        Me.ToolBarToolStripMenuItem2.Checked = True
        Me.ToolBarToolStripMenuItem2.CheckOnClick = True
        Me.ToolBarToolStripMenuItem2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem2.Name = "ToolBarToolStripMenuItem2"
        Me.ToolBarToolStripMenuItem2.Size = New System.Drawing.Size(126, 22)
        Me.ToolBarToolStripMenuItem2.Text = "&Toolbar"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.StatusBarToolStripMenuItem.Text = "&Status Bar"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(46, 20)
        Me.ToolsMenu.Text = "&Tools"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(68, 20)
        Me.WindowsMenu.Text = "&Windows"
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.NewWindowToolStripMenuItem.Text = "&New Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CloseAllToolStripMenuItem.Text = "C&lose All"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Arrange Icons"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Image = CType(resources.GetObject("IndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Image = CType(resources.GetObject("SearchToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SearchToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.SearchToolStripMenuItem.Text = "&Search"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(165, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.ToolStripSeparator1, Me.PrintToolStripButton, Me.PrintPreviewToolStripButton, Me.ToolStripSeparator2, Me.HelpToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1018, 25)
        Me.ToolStrip.TabIndex = 1
        Me.ToolStrip.Text = "ToolStrip"
        Me.ToolStrip.Visible = False
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "New"
        Me.NewToolStripButton.Visible = False
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "Open"
        Me.OpenToolStripButton.ToolTipText = "Open company"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "Save"
        Me.SaveToolStripButton.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "Print"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Image = CType(resources.GetObject("PrintPreviewToolStripButton.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        Me.PrintPreviewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewToolStripButton.Text = "Print Preview"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Help"
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.Color.LightBlue
        Me.StatusStrip.Dock = System.Windows.Forms.DockStyle.Top
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatBarLabel_Logo, Me.StatBarLabel_UsrDesc, Me.StatBarLabel_CO_NM, Me.StatBarLabel_CO_CODE, Me.StatBarLabel_CO_PERIOD, Me.StatBarLabel_ACCESS_MODE, Me.StatBarLabel_Clock, Me.StatBarLabel_DefaDt, Me.StatBarLabel_Status, Me.StatBar_ProgrsBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 24)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1264, 25)
        Me.StatusStrip.TabIndex = 9
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'StatBarLabel_Logo
        '
        Me.StatBarLabel_Logo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatBarLabel_Logo.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.StatBarLabel_Logo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatBarLabel_Logo.Name = "StatBarLabel_Logo"
        Me.StatBarLabel_Logo.Size = New System.Drawing.Size(4, 20)
        Me.StatBarLabel_Logo.Visible = False
        '
        'StatBarLabel_UsrDesc
        '
        Me.StatBarLabel_UsrDesc.AutoSize = False
        Me.StatBarLabel_UsrDesc.BackColor = System.Drawing.Color.SteelBlue
        Me.StatBarLabel_UsrDesc.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatBarLabel_UsrDesc.ForeColor = System.Drawing.Color.LightGoldenrodYellow
        Me.StatBarLabel_UsrDesc.Name = "StatBarLabel_UsrDesc"
        Me.StatBarLabel_UsrDesc.Size = New System.Drawing.Size(125, 20)
        Me.StatBarLabel_UsrDesc.Text = "_SoftUsrDescription"
        Me.StatBarLabel_UsrDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatBarLabel_UsrDesc.ToolTipText = "User"
        '
        'StatBarLabel_CO_NM
        '
        Me.StatBarLabel_CO_NM.AutoSize = False
        Me.StatBarLabel_CO_NM.BackColor = System.Drawing.Color.SteelBlue
        Me.StatBarLabel_CO_NM.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StatBarLabel_CO_NM.ForeColor = System.Drawing.Color.LightGoldenrodYellow
        Me.StatBarLabel_CO_NM.Name = "StatBarLabel_CO_NM"
        Me.StatBarLabel_CO_NM.Size = New System.Drawing.Size(200, 20)
        Me.StatBarLabel_CO_NM.Text = "Co Name"
        Me.StatBarLabel_CO_NM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatBarLabel_CO_NM.ToolTipText = "Company name"
        '
        'StatBarLabel_CO_CODE
        '
        Me.StatBarLabel_CO_CODE.AutoSize = False
        Me.StatBarLabel_CO_CODE.BackColor = System.Drawing.Color.SteelBlue
        Me.StatBarLabel_CO_CODE.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StatBarLabel_CO_CODE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatBarLabel_CO_CODE.ForeColor = System.Drawing.Color.Yellow
        Me.StatBarLabel_CO_CODE.Name = "StatBarLabel_CO_CODE"
        Me.StatBarLabel_CO_CODE.Size = New System.Drawing.Size(50, 20)
        Me.StatBarLabel_CO_CODE.Text = "Co Code"
        Me.StatBarLabel_CO_CODE.ToolTipText = "Company code"
        '
        'StatBarLabel_CO_PERIOD
        '
        Me.StatBarLabel_CO_PERIOD.AutoSize = False
        Me.StatBarLabel_CO_PERIOD.BackColor = System.Drawing.Color.SteelBlue
        Me.StatBarLabel_CO_PERIOD.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StatBarLabel_CO_PERIOD.ForeColor = System.Drawing.Color.LightGoldenrodYellow
        Me.StatBarLabel_CO_PERIOD.Name = "StatBarLabel_CO_PERIOD"
        Me.StatBarLabel_CO_PERIOD.Size = New System.Drawing.Size(150, 20)
        Me.StatBarLabel_CO_PERIOD.Text = "Co Period"
        Me.StatBarLabel_CO_PERIOD.ToolTipText = "Company period"
        '
        'StatBarLabel_ACCESS_MODE
        '
        Me.StatBarLabel_ACCESS_MODE.AutoSize = False
        Me.StatBarLabel_ACCESS_MODE.BackColor = System.Drawing.Color.SteelBlue
        Me.StatBarLabel_ACCESS_MODE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatBarLabel_ACCESS_MODE.ForeColor = System.Drawing.Color.PaleGoldenrod
        Me.StatBarLabel_ACCESS_MODE.Name = "StatBarLabel_ACCESS_MODE"
        Me.StatBarLabel_ACCESS_MODE.Size = New System.Drawing.Size(40, 20)
        Me.StatBarLabel_ACCESS_MODE.Text = "ACCESS_MODE"
        '
        'StatBarLabel_Clock
        '
        Me.StatBarLabel_Clock.BackColor = System.Drawing.Color.SteelBlue
        Me.StatBarLabel_Clock.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StatBarLabel_Clock.ForeColor = System.Drawing.Color.LightGoldenrodYellow
        Me.StatBarLabel_Clock.Name = "StatBarLabel_Clock"
        Me.StatBarLabel_Clock.Size = New System.Drawing.Size(82, 20)
        Me.StatBarLabel_Clock.Text = "Clock Display"
        '
        'StatBarLabel_DefaDt
        '
        Me.StatBarLabel_DefaDt.AutoToolTip = True
        Me.StatBarLabel_DefaDt.BackColor = System.Drawing.Color.Gainsboro
        Me.StatBarLabel_DefaDt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatBarLabel_DefaDt.ForeColor = System.Drawing.Color.DarkRed
        Me.StatBarLabel_DefaDt.Name = "StatBarLabel_DefaDt"
        Me.StatBarLabel_DefaDt.Size = New System.Drawing.Size(61, 20)
        Me.StatBarLabel_DefaDt.Text = "DefaultDt"
        Me.StatBarLabel_DefaDt.ToolTipText = "Click to change the entry date"
        '
        'StatBarLabel_Status
        '
        Me.StatBarLabel_Status.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatBarLabel_Status.Name = "StatBarLabel_Status"
        Me.StatBarLabel_Status.Size = New System.Drawing.Size(43, 20)
        Me.StatBarLabel_Status.Text = "Status"
        Me.StatBarLabel_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatBarLabel_Status.ToolTipText = "Status"
        '
        'StatBar_ProgrsBar
        '
        Me.StatBar_ProgrsBar.Name = "StatBar_ProgrsBar"
        Me.StatBar_ProgrsBar.Size = New System.Drawing.Size(100, 19)
        Me.StatBar_ProgrsBar.Value = 30
        '
        'My_MenuStrip
        '
        Me.My_MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SystemMenu, Me.EntrylevelMenu, Me.PrintlevelMenu, Me.ListtablesMenu, Me.ViewlevelMenu, Me.ForMeMenu, Me.UtilityMenu})
        Me.My_MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.My_MenuStrip.Name = "My_MenuStrip"
        Me.My_MenuStrip.Size = New System.Drawing.Size(1264, 24)
        Me.My_MenuStrip.TabIndex = 0
        Me.My_MenuStrip.Text = "MenuStrip1"
        '
        'SystemMenu
        '
        Me.SystemMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenCompanyToolStripMenuItem, Me.CloseCompanyToolStripMenuItem, Me.CreateNewCompanyToolStripMenuItem, Me.ToolStripSeparator1_1, Me.CompanyInfoToolStripMenuItem, Me.GeneralOptionsToolStripMenuItem, Me.ScreenOptionToolStripMenuItem, Me.mnuPreviousCompany, Me.ToolStripSeparator1_2, Me.UserToolStripMenuItem, Me.UserManagerToolStripMenuItem, Me.ToolStripSeparator1_3, Me.PrivilegeManagerToolStripMenuItem, Me.LanGlobalToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolStripSeparator1_4, Me.AboutHISABToolStripMenuItem, Me.ToolStripMenuItemVersion, Me.HelpToolStripMenuItem, Me.ToolStripSeparator1_5, Me.ExitToolStripMenuItem})
        Me.SystemMenu.Name = "SystemMenu"
        Me.SystemMenu.Size = New System.Drawing.Size(57, 20)
        Me.SystemMenu.Text = "System"
        '
        'OpenCompanyToolStripMenuItem
        '
        Me.OpenCompanyToolStripMenuItem.Name = "OpenCompanyToolStripMenuItem"
        Me.OpenCompanyToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.OpenCompanyToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.OpenCompanyToolStripMenuItem.Text = "&Open Company..."
        Me.OpenCompanyToolStripMenuItem.ToolTipText = "Open company"
        '
        'CloseCompanyToolStripMenuItem
        '
        Me.CloseCompanyToolStripMenuItem.Name = "CloseCompanyToolStripMenuItem"
        Me.CloseCompanyToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.CloseCompanyToolStripMenuItem.Text = "Close Company"
        '
        'CreateNewCompanyToolStripMenuItem
        '
        Me.CreateNewCompanyToolStripMenuItem.Name = "CreateNewCompanyToolStripMenuItem"
        Me.CreateNewCompanyToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.CreateNewCompanyToolStripMenuItem.Text = "Create New Company..."
        '
        'ToolStripSeparator1_1
        '
        Me.ToolStripSeparator1_1.Name = "ToolStripSeparator1_1"
        Me.ToolStripSeparator1_1.Size = New System.Drawing.Size(219, 6)
        '
        'CompanyInfoToolStripMenuItem
        '
        Me.CompanyInfoToolStripMenuItem.Name = "CompanyInfoToolStripMenuItem"
        Me.CompanyInfoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.CompanyInfoToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.CompanyInfoToolStripMenuItem.Text = "&Company Info..."
        '
        'GeneralOptionsToolStripMenuItem
        '
        Me.GeneralOptionsToolStripMenuItem.Name = "GeneralOptionsToolStripMenuItem"
        Me.GeneralOptionsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.GeneralOptionsToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.GeneralOptionsToolStripMenuItem.Text = "&General/Options..."
        '
        'ScreenOptionToolStripMenuItem
        '
        Me.ScreenOptionToolStripMenuItem.Name = "ScreenOptionToolStripMenuItem"
        Me.ScreenOptionToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.ScreenOptionToolStripMenuItem.Text = "Screen Options"
        '
        'mnuPreviousCompany
        '
        Me.mnuPreviousCompany.Name = "mnuPreviousCompany"
        Me.mnuPreviousCompany.Size = New System.Drawing.Size(222, 22)
        Me.mnuPreviousCompany.Text = "Previous Company"
        '
        'ToolStripSeparator1_2
        '
        Me.ToolStripSeparator1_2.Name = "ToolStripSeparator1_2"
        Me.ToolStripSeparator1_2.Size = New System.Drawing.Size(219, 6)
        '
        'UserToolStripMenuItem
        '
        Me.UserToolStripMenuItem.Name = "UserToolStripMenuItem"
        Me.UserToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.UserToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.UserToolStripMenuItem.Text = "User..."
        '
        'UserManagerToolStripMenuItem
        '
        Me.UserManagerToolStripMenuItem.Name = "UserManagerToolStripMenuItem"
        Me.UserManagerToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.UserManagerToolStripMenuItem.Text = "User &Manager..."
        '
        'ToolStripSeparator1_3
        '
        Me.ToolStripSeparator1_3.Name = "ToolStripSeparator1_3"
        Me.ToolStripSeparator1_3.Size = New System.Drawing.Size(219, 6)
        '
        'PrivilegeManagerToolStripMenuItem
        '
        Me.PrivilegeManagerToolStripMenuItem.Name = "PrivilegeManagerToolStripMenuItem"
        Me.PrivilegeManagerToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.PrivilegeManagerToolStripMenuItem.Text = "Privilege Manager"
        '
        'LanGlobalToolStripMenuItem
        '
        Me.LanGlobalToolStripMenuItem.Name = "LanGlobalToolStripMenuItem"
        Me.LanGlobalToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.LanGlobalToolStripMenuItem.Text = "LanGlobal..."
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'ToolbarToolStripMenuItem
        '
        Me.ToolbarToolStripMenuItem.CheckOnClick = True
        Me.ToolbarToolStripMenuItem.Name = "ToolbarToolStripMenuItem"
        Me.ToolbarToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.ToolbarToolStripMenuItem.Text = "Toolbar"
        '
        'ToolStripSeparator1_4
        '
        Me.ToolStripSeparator1_4.Name = "ToolStripSeparator1_4"
        Me.ToolStripSeparator1_4.Size = New System.Drawing.Size(219, 6)
        '
        'AboutHISABToolStripMenuItem
        '
        Me.AboutHISABToolStripMenuItem.Enabled = False
        Me.AboutHISABToolStripMenuItem.Name = "AboutHISABToolStripMenuItem"
        Me.AboutHISABToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.AboutHISABToolStripMenuItem.Text = "&About HISAB..."
        '
        'ToolStripMenuItemVersion
        '
        Me.ToolStripMenuItemVersion.Name = "ToolStripMenuItemVersion"
        Me.ToolStripMenuItemVersion.Size = New System.Drawing.Size(222, 22)
        Me.ToolStripMenuItemVersion.Text = "Version Information"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ToolStripSeparator1_5
        '
        Me.ToolStripSeparator1_5.Name = "ToolStripSeparator1_5"
        Me.ToolStripSeparator1_5.Size = New System.Drawing.Size(219, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit..."
        Me.ExitToolStripMenuItem.ToolTipText = "Quit from this application"
        '
        'EntrylevelMenu
        '
        Me.EntrylevelMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PurchaseRegisterToolStripMenuItem, Me.SalesRegisterToolStripMenuItem, Me.CashBookToolStripMenuItem, Me.JournalProperToolStripMenuItem, Me.SalesReturnToolStripMenuItem, Me.PurchaseReturnToolStripMenuItem, Me.StockJournalToolStripMenuItem, Me.PurchaseOrderToolStripMenuItem, Me.SalesOrderToolStripMenuItem, Me.StockTransferToolStripMenuItem, Me.ImportPurchaseBillToolStripMenuItem, Me.DischargeToolStripMenuItem, Me.JournalByBundleACToolStripMenuItem, Me.ServiceToolStripMenuItem, Me.ManufacturingJournalToolStripMenuItem})
        Me.EntrylevelMenu.Name = "EntrylevelMenu"
        Me.EntrylevelMenu.Size = New System.Drawing.Size(75, 20)
        Me.EntrylevelMenu.Text = "&Entry-level"
        '
        'PurchaseRegisterToolStripMenuItem
        '
        Me.PurchaseRegisterToolStripMenuItem.Name = "PurchaseRegisterToolStripMenuItem"
        Me.PurchaseRegisterToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.PurchaseRegisterToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.PurchaseRegisterToolStripMenuItem.Text = "&Purchase Register..."
        Me.PurchaseRegisterToolStripMenuItem.Visible = False
        '
        'SalesRegisterToolStripMenuItem
        '
        Me.SalesRegisterToolStripMenuItem.Name = "SalesRegisterToolStripMenuItem"
        Me.SalesRegisterToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.SalesRegisterToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.SalesRegisterToolStripMenuItem.Text = "&Sales Register..."
        Me.SalesRegisterToolStripMenuItem.Visible = False
        '
        'CashBookToolStripMenuItem
        '
        Me.CashBookToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReceiptToolStripMenuItem, Me.PaymentToolStripMenuItem, Me.ContraToolStripMenuItem})
        Me.CashBookToolStripMenuItem.Name = "CashBookToolStripMenuItem"
        Me.CashBookToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.CashBookToolStripMenuItem.Text = "Cash Book"
        '
        'ReceiptToolStripMenuItem
        '
        Me.ReceiptToolStripMenuItem.Name = "ReceiptToolStripMenuItem"
        Me.ReceiptToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.ReceiptToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ReceiptToolStripMenuItem.Text = "Receipt"
        '
        'PaymentToolStripMenuItem
        '
        Me.PaymentToolStripMenuItem.Name = "PaymentToolStripMenuItem"
        Me.PaymentToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.PaymentToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PaymentToolStripMenuItem.Text = "Payment"
        '
        'ContraToolStripMenuItem
        '
        Me.ContraToolStripMenuItem.Name = "ContraToolStripMenuItem"
        Me.ContraToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.ContraToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ContraToolStripMenuItem.Text = "Contra"
        '
        'JournalProperToolStripMenuItem
        '
        Me.JournalProperToolStripMenuItem.Name = "JournalProperToolStripMenuItem"
        Me.JournalProperToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.JournalProperToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.JournalProperToolStripMenuItem.Text = "&Journal Proper..."
        Me.JournalProperToolStripMenuItem.Visible = False
        '
        'SalesReturnToolStripMenuItem
        '
        Me.SalesReturnToolStripMenuItem.Name = "SalesReturnToolStripMenuItem"
        Me.SalesReturnToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.SalesReturnToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.SalesReturnToolStripMenuItem.Text = "Sales Return"
        '
        'PurchaseReturnToolStripMenuItem
        '
        Me.PurchaseReturnToolStripMenuItem.Name = "PurchaseReturnToolStripMenuItem"
        Me.PurchaseReturnToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.PurchaseReturnToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.PurchaseReturnToolStripMenuItem.Text = "Purchase Return"
        '
        'StockJournalToolStripMenuItem
        '
        Me.StockJournalToolStripMenuItem.Name = "StockJournalToolStripMenuItem"
        Me.StockJournalToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.StockJournalToolStripMenuItem.Text = "Stock Journal"
        '
        'PurchaseOrderToolStripMenuItem
        '
        Me.PurchaseOrderToolStripMenuItem.Name = "PurchaseOrderToolStripMenuItem"
        Me.PurchaseOrderToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.PurchaseOrderToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.PurchaseOrderToolStripMenuItem.Text = "Purchase Order"
        '
        'SalesOrderToolStripMenuItem
        '
        Me.SalesOrderToolStripMenuItem.Name = "SalesOrderToolStripMenuItem"
        Me.SalesOrderToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.SalesOrderToolStripMenuItem.Text = "Sales Order"
        '
        'StockTransferToolStripMenuItem
        '
        Me.StockTransferToolStripMenuItem.Name = "StockTransferToolStripMenuItem"
        Me.StockTransferToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.StockTransferToolStripMenuItem.Text = "Stock Transfer / Binning"
        '
        'ImportPurchaseBillToolStripMenuItem
        '
        Me.ImportPurchaseBillToolStripMenuItem.Name = "ImportPurchaseBillToolStripMenuItem"
        Me.ImportPurchaseBillToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.ImportPurchaseBillToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.ImportPurchaseBillToolStripMenuItem.Text = "Import Purchase Bill"
        '
        'DischargeToolStripMenuItem
        '
        Me.DischargeToolStripMenuItem.Name = "DischargeToolStripMenuItem"
        Me.DischargeToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.DischargeToolStripMenuItem.Text = "Discharge"
        '
        'JournalByBundleACToolStripMenuItem
        '
        Me.JournalByBundleACToolStripMenuItem.Name = "JournalByBundleACToolStripMenuItem"
        Me.JournalByBundleACToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.JournalByBundleACToolStripMenuItem.Text = "Journal by Bundle A/C"
        '
        'ServiceToolStripMenuItem
        '
        Me.ServiceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ServiceReceiveToolStripMenuItem, Me.ServiceProvideToolStripMenuItem, Me.ServiceReturnToolStripMenuItem, Me.ServiceReceiveReturnToolStripMenuItem})
        Me.ServiceToolStripMenuItem.Name = "ServiceToolStripMenuItem"
        Me.ServiceToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.ServiceToolStripMenuItem.Text = "Service"
        '
        'ServiceReceiveToolStripMenuItem
        '
        Me.ServiceReceiveToolStripMenuItem.Name = "ServiceReceiveToolStripMenuItem"
        Me.ServiceReceiveToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ServiceReceiveToolStripMenuItem.Text = "Service Receive"
        '
        'ServiceProvideToolStripMenuItem
        '
        Me.ServiceProvideToolStripMenuItem.Name = "ServiceProvideToolStripMenuItem"
        Me.ServiceProvideToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ServiceProvideToolStripMenuItem.Text = "Service Provide"
        '
        'ServiceReturnToolStripMenuItem
        '
        Me.ServiceReturnToolStripMenuItem.Name = "ServiceReturnToolStripMenuItem"
        Me.ServiceReturnToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ServiceReturnToolStripMenuItem.Text = "Service Provide Return"
        '
        'ServiceReceiveReturnToolStripMenuItem
        '
        Me.ServiceReceiveReturnToolStripMenuItem.Name = "ServiceReceiveReturnToolStripMenuItem"
        Me.ServiceReceiveReturnToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ServiceReceiveReturnToolStripMenuItem.Text = "Service Receive Return"
        '
        'ManufacturingJournalToolStripMenuItem
        '
        Me.ManufacturingJournalToolStripMenuItem.Name = "ManufacturingJournalToolStripMenuItem"
        Me.ManufacturingJournalToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.ManufacturingJournalToolStripMenuItem.Text = "Manufacturing Journal"
        '
        'PrintlevelMenu
        '
        Me.PrintlevelMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LedgerToolStripMenuItem, Me.ItemLedgerToolStripMenuItem, Me.FinalReportsToolStripMenuItem, Me.AnalysisReportsToolStripMenuItem, Me.OtherReportsToolStripMenuItem, Me.BatchSearchToolStripMenuItem1, Me.FullItemLedgerToolStripMenuItem, Me.GSTReportsToolStripMenuItem, Me.PeriodicSalesToolStripMenuItem, Me.PeriodicPurchaseToolStripMenuItem, Me.PrintCombinedLedgerToolStripMenuItem, Me.PeriodicSalesReturnToolStripMenuItem, Me.MulticompanyLedgerToolStripMenuItem, Me.MultipleBillPrintToolStripMenuItem, Me.PeriodicSalesOrderToolStripMenuItem, Me.PurchaseWiseSalesToolStripMenuItem})
        Me.PrintlevelMenu.Name = "PrintlevelMenu"
        Me.PrintlevelMenu.Size = New System.Drawing.Size(73, 20)
        Me.PrintlevelMenu.Text = "&Print-level"
        '
        'LedgerToolStripMenuItem
        '
        Me.LedgerToolStripMenuItem.Name = "LedgerToolStripMenuItem"
        Me.LedgerToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.LedgerToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.LedgerToolStripMenuItem.Text = "Ledger..."
        Me.LedgerToolStripMenuItem.Visible = False
        '
        'ItemLedgerToolStripMenuItem
        '
        Me.ItemLedgerToolStripMenuItem.Name = "ItemLedgerToolStripMenuItem"
        Me.ItemLedgerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.ItemLedgerToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ItemLedgerToolStripMenuItem.Text = "Item Ledger..."
        Me.ItemLedgerToolStripMenuItem.Visible = False
        '
        'FinalReportsToolStripMenuItem
        '
        Me.FinalReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TrialBalanceToolStripMenuItem, Me.ProfitLossToolStripMenuItem, Me.BalanceSheetToolStripMenuItem})
        Me.FinalReportsToolStripMenuItem.Name = "FinalReportsToolStripMenuItem"
        Me.FinalReportsToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.FinalReportsToolStripMenuItem.Text = "Final Reports.."
        Me.FinalReportsToolStripMenuItem.Visible = False
        '
        'TrialBalanceToolStripMenuItem
        '
        Me.TrialBalanceToolStripMenuItem.Name = "TrialBalanceToolStripMenuItem"
        Me.TrialBalanceToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.TrialBalanceToolStripMenuItem.Text = "Trial Balance"
        '
        'ProfitLossToolStripMenuItem
        '
        Me.ProfitLossToolStripMenuItem.Name = "ProfitLossToolStripMenuItem"
        Me.ProfitLossToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ProfitLossToolStripMenuItem.Text = "Profit & Loss"
        '
        'BalanceSheetToolStripMenuItem
        '
        Me.BalanceSheetToolStripMenuItem.Name = "BalanceSheetToolStripMenuItem"
        Me.BalanceSheetToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.BalanceSheetToolStripMenuItem.Text = "Balance Sheet"
        '
        'AnalysisReportsToolStripMenuItem
        '
        Me.AnalysisReportsToolStripMenuItem.Name = "AnalysisReportsToolStripMenuItem"
        Me.AnalysisReportsToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AnalysisReportsToolStripMenuItem.Text = "Analysis Reports"
        '
        'OtherReportsToolStripMenuItem
        '
        Me.OtherReportsToolStripMenuItem.Name = "OtherReportsToolStripMenuItem"
        Me.OtherReportsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.OtherReportsToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.OtherReportsToolStripMenuItem.Text = "Other Reports.."
        Me.OtherReportsToolStripMenuItem.Visible = False
        '
        'BatchSearchToolStripMenuItem1
        '
        Me.BatchSearchToolStripMenuItem1.Name = "BatchSearchToolStripMenuItem1"
        Me.BatchSearchToolStripMenuItem1.Size = New System.Drawing.Size(198, 22)
        Me.BatchSearchToolStripMenuItem1.Text = "Batch Search"
        '
        'FullItemLedgerToolStripMenuItem
        '
        Me.FullItemLedgerToolStripMenuItem.Name = "FullItemLedgerToolStripMenuItem"
        Me.FullItemLedgerToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.FullItemLedgerToolStripMenuItem.Text = "Full Item Ledger"
        '
        'GSTReportsToolStripMenuItem
        '
        Me.GSTReportsToolStripMenuItem.Name = "GSTReportsToolStripMenuItem"
        Me.GSTReportsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.GSTReportsToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.GSTReportsToolStripMenuItem.Text = "GST Reports"
        '
        'PeriodicSalesToolStripMenuItem
        '
        Me.PeriodicSalesToolStripMenuItem.Name = "PeriodicSalesToolStripMenuItem"
        Me.PeriodicSalesToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PeriodicSalesToolStripMenuItem.Text = "Periodic Sales"
        '
        'PeriodicPurchaseToolStripMenuItem
        '
        Me.PeriodicPurchaseToolStripMenuItem.Name = "PeriodicPurchaseToolStripMenuItem"
        Me.PeriodicPurchaseToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PeriodicPurchaseToolStripMenuItem.Text = "Periodic Purchase"
        '
        'PrintCombinedLedgerToolStripMenuItem
        '
        Me.PrintCombinedLedgerToolStripMenuItem.Name = "PrintCombinedLedgerToolStripMenuItem"
        Me.PrintCombinedLedgerToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PrintCombinedLedgerToolStripMenuItem.Text = "Print Combined Ledger"
        '
        'PeriodicSalesReturnToolStripMenuItem
        '
        Me.PeriodicSalesReturnToolStripMenuItem.Name = "PeriodicSalesReturnToolStripMenuItem"
        Me.PeriodicSalesReturnToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PeriodicSalesReturnToolStripMenuItem.Text = "Periodic Sales Return"
        '
        'MulticompanyLedgerToolStripMenuItem
        '
        Me.MulticompanyLedgerToolStripMenuItem.Name = "MulticompanyLedgerToolStripMenuItem"
        Me.MulticompanyLedgerToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.MulticompanyLedgerToolStripMenuItem.Text = "Multicompany Ledger"
        '
        'MultipleBillPrintToolStripMenuItem
        '
        Me.MultipleBillPrintToolStripMenuItem.Name = "MultipleBillPrintToolStripMenuItem"
        Me.MultipleBillPrintToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.MultipleBillPrintToolStripMenuItem.Text = "Multiple Bill Print"
        '
        'PeriodicSalesOrderToolStripMenuItem
        '
        Me.PeriodicSalesOrderToolStripMenuItem.Name = "PeriodicSalesOrderToolStripMenuItem"
        Me.PeriodicSalesOrderToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PeriodicSalesOrderToolStripMenuItem.Text = "Periodic Sales Order"
        '
        'PurchaseWiseSalesToolStripMenuItem
        '
        Me.PurchaseWiseSalesToolStripMenuItem.Name = "PurchaseWiseSalesToolStripMenuItem"
        Me.PurchaseWiseSalesToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PurchaseWiseSalesToolStripMenuItem.Text = "Purchase wise Sales"
        '
        'ListtablesMenu
        '
        Me.ListtablesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccountHeadsToolStripMenuItem, Me.SuppliersToolStripMenuItem, Me.CustomersToolStripMenuItem, Me.PatientToolStripMenuItem, Me.StudentToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripSeparator4_1, Me.ListGrSubGrToolStripMenuItem, Me.ListMasterToolStripMenuItem, Me.ToolStripSeparator4_2, Me.InventoryUnitsToolStripMenuItem, Me.ToolStripSeparator4_3, Me.ToolStripMenuItem1, Me.ToolStripSeparator4_4, Me.OpeningBalanceToolStripMenuItem, Me.OpeningStockToolStripMenuItem, Me.ToolStripSeparator4_5, Me.HSNToolStripMenuItem, Me.OthersToolStripMenuItem, Me.PrintBarcodeToolStripMenuItem})
        Me.ListtablesMenu.Name = "ListtablesMenu"
        Me.ListtablesMenu.Size = New System.Drawing.Size(73, 20)
        Me.ListtablesMenu.Text = "&List-tables"
        '
        'AccountHeadsToolStripMenuItem
        '
        Me.AccountHeadsToolStripMenuItem.Name = "AccountHeadsToolStripMenuItem"
        Me.AccountHeadsToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.AccountHeadsToolStripMenuItem.Text = "Accounts Heads..."
        Me.AccountHeadsToolStripMenuItem.Visible = False
        '
        'SuppliersToolStripMenuItem
        '
        Me.SuppliersToolStripMenuItem.Name = "SuppliersToolStripMenuItem"
        Me.SuppliersToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.SuppliersToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SuppliersToolStripMenuItem.Text = "Suppliers..."
        Me.SuppliersToolStripMenuItem.Visible = False
        '
        'CustomersToolStripMenuItem
        '
        Me.CustomersToolStripMenuItem.Name = "CustomersToolStripMenuItem"
        Me.CustomersToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CustomersToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.CustomersToolStripMenuItem.Text = "Customers..."
        Me.CustomersToolStripMenuItem.Visible = False
        '
        'PatientToolStripMenuItem
        '
        Me.PatientToolStripMenuItem.Name = "PatientToolStripMenuItem"
        Me.PatientToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.PatientToolStripMenuItem.Text = "Patient"
        '
        'StudentToolStripMenuItem
        '
        Me.StudentToolStripMenuItem.Name = "StudentToolStripMenuItem"
        Me.StudentToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.StudentToolStripMenuItem.Text = "Student"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.ToolStripMenuItem2.Text = "Employee"
        '
        'ToolStripSeparator4_1
        '
        Me.ToolStripSeparator4_1.Name = "ToolStripSeparator4_1"
        Me.ToolStripSeparator4_1.Size = New System.Drawing.Size(197, 6)
        '
        'ListGrSubGrToolStripMenuItem
        '
        Me.ListGrSubGrToolStripMenuItem.Name = "ListGrSubGrToolStripMenuItem"
        Me.ListGrSubGrToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ListGrSubGrToolStripMenuItem.Text = "List Group/Sub Group..."
        Me.ListGrSubGrToolStripMenuItem.Visible = False
        '
        'ListMasterToolStripMenuItem
        '
        Me.ListMasterToolStripMenuItem.Name = "ListMasterToolStripMenuItem"
        Me.ListMasterToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ListMasterToolStripMenuItem.Text = "List Master..."
        Me.ListMasterToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4_2
        '
        Me.ToolStripSeparator4_2.Name = "ToolStripSeparator4_2"
        Me.ToolStripSeparator4_2.Size = New System.Drawing.Size(197, 6)
        '
        'InventoryUnitsToolStripMenuItem
        '
        Me.InventoryUnitsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SimpleInventoryUnitsToolStripMenuItem, Me.CompoundInventoryUnitsToolStripMenuItem})
        Me.InventoryUnitsToolStripMenuItem.Name = "InventoryUnitsToolStripMenuItem"
        Me.InventoryUnitsToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.InventoryUnitsToolStripMenuItem.Text = "Inventory Units"
        Me.InventoryUnitsToolStripMenuItem.Visible = False
        '
        'SimpleInventoryUnitsToolStripMenuItem
        '
        Me.SimpleInventoryUnitsToolStripMenuItem.Name = "SimpleInventoryUnitsToolStripMenuItem"
        Me.SimpleInventoryUnitsToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.SimpleInventoryUnitsToolStripMenuItem.Text = "Simple..."
        '
        'CompoundInventoryUnitsToolStripMenuItem
        '
        Me.CompoundInventoryUnitsToolStripMenuItem.Name = "CompoundInventoryUnitsToolStripMenuItem"
        Me.CompoundInventoryUnitsToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CompoundInventoryUnitsToolStripMenuItem.Text = "Compound..."
        '
        'ToolStripSeparator4_3
        '
        Me.ToolStripSeparator4_3.Name = "ToolStripSeparator4_3"
        Me.ToolStripSeparator4_3.Size = New System.Drawing.Size(197, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ItemGroupToolStripMenuItem, Me.ItemsProductsToolStripMenuItem, Me.ManufacturingToolStripMenuItem, Me.ServicesToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(200, 22)
        Me.ToolStripMenuItem1.Text = "Items"
        '
        'ItemGroupToolStripMenuItem
        '
        Me.ItemGroupToolStripMenuItem.Name = "ItemGroupToolStripMenuItem"
        Me.ItemGroupToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ItemGroupToolStripMenuItem.Text = "Item Group..."
        Me.ItemGroupToolStripMenuItem.Visible = False
        '
        'ItemsProductsToolStripMenuItem
        '
        Me.ItemsProductsToolStripMenuItem.Name = "ItemsProductsToolStripMenuItem"
        Me.ItemsProductsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ItemsProductsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ItemsProductsToolStripMenuItem.Text = "&Items/Products..."
        Me.ItemsProductsToolStripMenuItem.Visible = False
        '
        'ManufacturingToolStripMenuItem
        '
        Me.ManufacturingToolStripMenuItem.Name = "ManufacturingToolStripMenuItem"
        Me.ManufacturingToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ManufacturingToolStripMenuItem.Text = "Manufacturing"
        '
        'ServicesToolStripMenuItem
        '
        Me.ServicesToolStripMenuItem.Name = "ServicesToolStripMenuItem"
        Me.ServicesToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ServicesToolStripMenuItem.Text = "Services"
        '
        'ToolStripSeparator4_4
        '
        Me.ToolStripSeparator4_4.Name = "ToolStripSeparator4_4"
        Me.ToolStripSeparator4_4.Size = New System.Drawing.Size(197, 6)
        '
        'OpeningBalanceToolStripMenuItem
        '
        Me.OpeningBalanceToolStripMenuItem.Name = "OpeningBalanceToolStripMenuItem"
        Me.OpeningBalanceToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OpeningBalanceToolStripMenuItem.Text = "Opening Balance..."
        Me.OpeningBalanceToolStripMenuItem.Visible = False
        '
        'OpeningStockToolStripMenuItem
        '
        Me.OpeningStockToolStripMenuItem.Name = "OpeningStockToolStripMenuItem"
        Me.OpeningStockToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpeningStockToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OpeningStockToolStripMenuItem.Text = "Opening Stock..."
        Me.OpeningStockToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4_5
        '
        Me.ToolStripSeparator4_5.Name = "ToolStripSeparator4_5"
        Me.ToolStripSeparator4_5.Size = New System.Drawing.Size(197, 6)
        '
        'HSNToolStripMenuItem
        '
        Me.HSNToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDrugList, Me.HSNAndDescriptionToolStripMenuItem})
        Me.HSNToolStripMenuItem.Name = "HSNToolStripMenuItem"
        Me.HSNToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.HSNToolStripMenuItem.Text = "HSN"
        '
        'mnuDrugList
        '
        Me.mnuDrugList.Name = "mnuDrugList"
        Me.mnuDrugList.Size = New System.Drawing.Size(222, 22)
        Me.mnuDrugList.Text = "HSN and Schedule Drug List"
        '
        'HSNAndDescriptionToolStripMenuItem
        '
        Me.HSNAndDescriptionToolStripMenuItem.Name = "HSNAndDescriptionToolStripMenuItem"
        Me.HSNAndDescriptionToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.HSNAndDescriptionToolStripMenuItem.Text = "HSN and Description"
        '
        'OthersToolStripMenuItem
        '
        Me.OthersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuCustDiscount, Me.TransactionImportModelToolStripMenuItem, Me.CreateSupplierWiseManufacturerToolStripMenuItem, Me.TransporterToolStripMenu, Me.AccountsHeadBundleToolStripMenuItem, Me.ToolStripMenuItemActvateTax, Me.GSTInformationToolStripMenuItem, Me.ContactListToolStripMenuItem, Me.TaskManagerToolStripMenuItem})
        Me.OthersToolStripMenuItem.Name = "OthersToolStripMenuItem"
        Me.OthersToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OthersToolStripMenuItem.Text = "Others"
        '
        'ToolStripMenuCustDiscount
        '
        Me.ToolStripMenuCustDiscount.Name = "ToolStripMenuCustDiscount"
        Me.ToolStripMenuCustDiscount.Size = New System.Drawing.Size(257, 22)
        Me.ToolStripMenuCustDiscount.Text = "Customer Discount Chart"
        '
        'TransactionImportModelToolStripMenuItem
        '
        Me.TransactionImportModelToolStripMenuItem.Name = "TransactionImportModelToolStripMenuItem"
        Me.TransactionImportModelToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.TransactionImportModelToolStripMenuItem.Text = "Transaction Import Model"
        '
        'CreateSupplierWiseManufacturerToolStripMenuItem
        '
        Me.CreateSupplierWiseManufacturerToolStripMenuItem.Name = "CreateSupplierWiseManufacturerToolStripMenuItem"
        Me.CreateSupplierWiseManufacturerToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.CreateSupplierWiseManufacturerToolStripMenuItem.Text = "Create Supplier Wise Manufacturer"
        '
        'TransporterToolStripMenu
        '
        Me.TransporterToolStripMenu.Name = "TransporterToolStripMenu"
        Me.TransporterToolStripMenu.Size = New System.Drawing.Size(257, 22)
        Me.TransporterToolStripMenu.Text = "Transporter"
        '
        'AccountsHeadBundleToolStripMenuItem
        '
        Me.AccountsHeadBundleToolStripMenuItem.Name = "AccountsHeadBundleToolStripMenuItem"
        Me.AccountsHeadBundleToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.AccountsHeadBundleToolStripMenuItem.Text = "Accounts Head Bundle"
        '
        'ToolStripMenuItemActvateTax
        '
        Me.ToolStripMenuItemActvateTax.Name = "ToolStripMenuItemActvateTax"
        Me.ToolStripMenuItemActvateTax.Size = New System.Drawing.Size(257, 22)
        Me.ToolStripMenuItemActvateTax.Text = "Activate Tax"
        '
        'GSTInformationToolStripMenuItem
        '
        Me.GSTInformationToolStripMenuItem.Name = "GSTInformationToolStripMenuItem"
        Me.GSTInformationToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.GSTInformationToolStripMenuItem.Text = "GST Information"
        '
        'ContactListToolStripMenuItem
        '
        Me.ContactListToolStripMenuItem.Name = "ContactListToolStripMenuItem"
        Me.ContactListToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ContactListToolStripMenuItem.Text = "Contact List"
        '
        'TaskManagerToolStripMenuItem
        '
        Me.TaskManagerToolStripMenuItem.Name = "TaskManagerToolStripMenuItem"
        Me.TaskManagerToolStripMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.TaskManagerToolStripMenuItem.Text = "Task Manager"
        '
        'PrintBarcodeToolStripMenuItem
        '
        Me.PrintBarcodeToolStripMenuItem.Name = "PrintBarcodeToolStripMenuItem"
        Me.PrintBarcodeToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.PrintBarcodeToolStripMenuItem.Text = "Print Barcode"
        '
        'ViewlevelMenu
        '
        Me.ViewlevelMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripHotKey, Me.AccountsTreeToolStripMenuItem, Me.AccountsAnalysisToolStripMenuItem, Me.InventoryAnalysisToolStripMenuItem, Me.InventoryWiseProfitToolStripMenuItem, Me.AccountImportErrorToolStripMenuItem, Me.TaxWiseItemsToolStripMenuItem, Me.MFGWiseRouteWiseSalesToolStripMenuItem, Me.MFGwiseSalesSummaryToolStripMenuItem, Me.MFGWiseItemWiseSalesSummaryToolStripMenuItem, Me.DrugTypeWiseSalesToolStripMenuItem, Me.ExpiryAnalysisToolStripMenuItem, Me.PeriodicChangeOfDiscountToolStripMenuItem, Me.SaleBillWiseProfitToolStripMenuItem, Me.ChangeLampsumChangeInPReturnToolStripMenuItem, Me.ExpiryAdjustAtATimeToolStripMenuItem, Me.DashBoardToolStripMenuItem, Me.EditedAuditToolStripMenuItem, Me.PriceListUpdateToolStripMenuItem, Me.EditedAcoountsToolStripMenuItem})
        Me.ViewlevelMenu.Name = "ViewlevelMenu"
        Me.ViewlevelMenu.Size = New System.Drawing.Size(73, 20)
        Me.ViewlevelMenu.Text = "&View-level"
        Me.ViewlevelMenu.Visible = False
        '
        'ToolStripHotKey
        '
        Me.ToolStripHotKey.Name = "ToolStripHotKey"
        Me.ToolStripHotKey.Size = New System.Drawing.Size(279, 22)
        Me.ToolStripHotKey.Text = "Hot Key"
        '
        'AccountsTreeToolStripMenuItem
        '
        Me.AccountsTreeToolStripMenuItem.Name = "AccountsTreeToolStripMenuItem"
        Me.AccountsTreeToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.AccountsTreeToolStripMenuItem.Text = "Accounts Tree"
        Me.AccountsTreeToolStripMenuItem.Visible = False
        '
        'AccountsAnalysisToolStripMenuItem
        '
        Me.AccountsAnalysisToolStripMenuItem.Name = "AccountsAnalysisToolStripMenuItem"
        Me.AccountsAnalysisToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.AccountsAnalysisToolStripMenuItem.Text = "Accounts Analysis"
        '
        'InventoryAnalysisToolStripMenuItem
        '
        Me.InventoryAnalysisToolStripMenuItem.Name = "InventoryAnalysisToolStripMenuItem"
        Me.InventoryAnalysisToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.InventoryAnalysisToolStripMenuItem.Text = "Inventory Analysis"
        Me.InventoryAnalysisToolStripMenuItem.Visible = False
        '
        'InventoryWiseProfitToolStripMenuItem
        '
        Me.InventoryWiseProfitToolStripMenuItem.Name = "InventoryWiseProfitToolStripMenuItem"
        Me.InventoryWiseProfitToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.InventoryWiseProfitToolStripMenuItem.Text = "Inventory Wise Profit"
        '
        'AccountImportErrorToolStripMenuItem
        '
        Me.AccountImportErrorToolStripMenuItem.Name = "AccountImportErrorToolStripMenuItem"
        Me.AccountImportErrorToolStripMenuItem.ShowShortcutKeys = False
        Me.AccountImportErrorToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.AccountImportErrorToolStripMenuItem.Text = "Account Import Error"
        '
        'TaxWiseItemsToolStripMenuItem
        '
        Me.TaxWiseItemsToolStripMenuItem.Name = "TaxWiseItemsToolStripMenuItem"
        Me.TaxWiseItemsToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.TaxWiseItemsToolStripMenuItem.Text = "Taxwise Items"
        '
        'MFGWiseRouteWiseSalesToolStripMenuItem
        '
        Me.MFGWiseRouteWiseSalesToolStripMenuItem.Name = "MFGWiseRouteWiseSalesToolStripMenuItem"
        Me.MFGWiseRouteWiseSalesToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.MFGWiseRouteWiseSalesToolStripMenuItem.Text = "MFG wise Sales Details"
        '
        'MFGwiseSalesSummaryToolStripMenuItem
        '
        Me.MFGwiseSalesSummaryToolStripMenuItem.Name = "MFGwiseSalesSummaryToolStripMenuItem"
        Me.MFGwiseSalesSummaryToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.MFGwiseSalesSummaryToolStripMenuItem.Text = "MFG wise Sales Summary"
        '
        'MFGWiseItemWiseSalesSummaryToolStripMenuItem
        '
        Me.MFGWiseItemWiseSalesSummaryToolStripMenuItem.Name = "MFGWiseItemWiseSalesSummaryToolStripMenuItem"
        Me.MFGWiseItemWiseSalesSummaryToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.MFGWiseItemWiseSalesSummaryToolStripMenuItem.Text = "MFG wise Item wise Sales Summary"
        '
        'DrugTypeWiseSalesToolStripMenuItem
        '
        Me.DrugTypeWiseSalesToolStripMenuItem.Name = "DrugTypeWiseSalesToolStripMenuItem"
        Me.DrugTypeWiseSalesToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.DrugTypeWiseSalesToolStripMenuItem.Text = "DrugType Wise Sales"
        '
        'ExpiryAnalysisToolStripMenuItem
        '
        Me.ExpiryAnalysisToolStripMenuItem.Name = "ExpiryAnalysisToolStripMenuItem"
        Me.ExpiryAnalysisToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ExpiryAnalysisToolStripMenuItem.Text = "Expiry Analysis"
        '
        'PeriodicChangeOfDiscountToolStripMenuItem
        '
        Me.PeriodicChangeOfDiscountToolStripMenuItem.Name = "PeriodicChangeOfDiscountToolStripMenuItem"
        Me.PeriodicChangeOfDiscountToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.PeriodicChangeOfDiscountToolStripMenuItem.Text = "Periodic Change of discount"
        '
        'SaleBillWiseProfitToolStripMenuItem
        '
        Me.SaleBillWiseProfitToolStripMenuItem.Name = "SaleBillWiseProfitToolStripMenuItem"
        Me.SaleBillWiseProfitToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.SaleBillWiseProfitToolStripMenuItem.Text = "Sale Bill Wise Profit"
        '
        'ChangeLampsumChangeInPReturnToolStripMenuItem
        '
        Me.ChangeLampsumChangeInPReturnToolStripMenuItem.Name = "ChangeLampsumChangeInPReturnToolStripMenuItem"
        Me.ChangeLampsumChangeInPReturnToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ChangeLampsumChangeInPReturnToolStripMenuItem.Text = "Change Lampsum Change in P. Return"
        Me.ChangeLampsumChangeInPReturnToolStripMenuItem.Visible = False
        '
        'ExpiryAdjustAtATimeToolStripMenuItem
        '
        Me.ExpiryAdjustAtATimeToolStripMenuItem.Name = "ExpiryAdjustAtATimeToolStripMenuItem"
        Me.ExpiryAdjustAtATimeToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ExpiryAdjustAtATimeToolStripMenuItem.Text = "Expiry Adjust at a time"
        '
        'DashBoardToolStripMenuItem
        '
        Me.DashBoardToolStripMenuItem.Name = "DashBoardToolStripMenuItem"
        Me.DashBoardToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.DashBoardToolStripMenuItem.Text = "Dash Board"
        '
        'EditedAuditToolStripMenuItem
        '
        Me.EditedAuditToolStripMenuItem.Name = "EditedAuditToolStripMenuItem"
        Me.EditedAuditToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.EditedAuditToolStripMenuItem.Text = "Edited Audit"
        '
        'PriceListUpdateToolStripMenuItem
        '
        Me.PriceListUpdateToolStripMenuItem.Name = "PriceListUpdateToolStripMenuItem"
        Me.PriceListUpdateToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.PriceListUpdateToolStripMenuItem.Text = "PriceListUpdate"
        '
        'EditedAcoountsToolStripMenuItem
        '
        Me.EditedAcoountsToolStripMenuItem.Name = "EditedAcoountsToolStripMenuItem"
        Me.EditedAcoountsToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.EditedAcoountsToolStripMenuItem.Text = "Edited Accounts"
        '
        'ForMeMenu
        '
        Me.ForMeMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestToolStripMenuItem, Me.MentenanceToolStripMenuItem, Me.ReserialToolStripMenuItem})
        Me.ForMeMenu.Name = "ForMeMenu"
        Me.ForMeMenu.Size = New System.Drawing.Size(56, 20)
        Me.ForMeMenu.Text = "For Me"
        Me.ForMeMenu.Visible = False
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.TestToolStripMenuItem.Text = "Test"
        '
        'MentenanceToolStripMenuItem
        '
        Me.MentenanceToolStripMenuItem.Name = "MentenanceToolStripMenuItem"
        Me.MentenanceToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.MentenanceToolStripMenuItem.Text = "Mentenance"
        '
        'ReserialToolStripMenuItem
        '
        Me.ReserialToolStripMenuItem.Name = "ReserialToolStripMenuItem"
        Me.ReserialToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ReserialToolStripMenuItem.Text = "Reserial"
        '
        'UtilityMenu
        '
        Me.UtilityMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupRestoreToolStripMenuItem, Me.ToolStripSeparator9, Me.ImportToolStripMenuItem, Me.ToolStripSeparator9_1, Me.ModifyReportFileToolStripMenuItem, Me.ToolStripSeparator9_2, Me.DeleteCompanyToolStripMenuItem, Me.IncludeExistingCompanyToolStripMenuItem, Me.ToolStripMenuItem12, Me.ChangeEntryDateToolStripMenuItem, Me.ToolStripMenuSetPeriod, Me.CalculatorToolStripMenuItem, Me.CalculatorSystemToolStripMenuItem, Me.ToolStripMenuItem13, Me.ViewOptionsToolStripMenuItem, Me.ToolStripSeparator9_4, Me.ToolStripMenuUpdateCatalog, Me.ToolStripMenuUpdateData, Me.ToolStripSeparator9_6, Me.YearEndingToolStripMenuItem, Me.QueryAnaliserToolStripMenuItem, Me.RunProgrmsToolStripMenuItem, Me.ConvertSalesOrderToSalesToolStripMenuItem, Me.CreateEInvoiceJSONToolStripMenuItem})
        Me.UtilityMenu.Name = "UtilityMenu"
        Me.UtilityMenu.Size = New System.Drawing.Size(50, 20)
        Me.UtilityMenu.Text = "&Utility"
        '
        'BackupRestoreToolStripMenuItem
        '
        Me.BackupRestoreToolStripMenuItem.Name = "BackupRestoreToolStripMenuItem"
        Me.BackupRestoreToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.BackupRestoreToolStripMenuItem.Text = "Backup/Restore..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(218, 6)
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportFromAnotherHisabDatabaseToolStripMenuItem, Me.ImportFromOldHISABToolStripMenuItem1, Me.ImportFromOldEBAToolStripMenuItem, Me.ImportNewTransactionToolStripMenuItem, Me.ExportToIQVIAToolStripMenuItem})
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'ImportFromAnotherHisabDatabaseToolStripMenuItem
        '
        Me.ImportFromAnotherHisabDatabaseToolStripMenuItem.Name = "ImportFromAnotherHisabDatabaseToolStripMenuItem"
        Me.ImportFromAnotherHisabDatabaseToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.ImportFromAnotherHisabDatabaseToolStripMenuItem.Text = "Import From Another Hisab Database"
        '
        'ImportFromOldHISABToolStripMenuItem1
        '
        Me.ImportFromOldHISABToolStripMenuItem1.Name = "ImportFromOldHISABToolStripMenuItem1"
        Me.ImportFromOldHISABToolStripMenuItem1.Size = New System.Drawing.Size(271, 22)
        Me.ImportFromOldHISABToolStripMenuItem1.Text = "Import From Old HISAB"
        '
        'ImportFromOldEBAToolStripMenuItem
        '
        Me.ImportFromOldEBAToolStripMenuItem.Name = "ImportFromOldEBAToolStripMenuItem"
        Me.ImportFromOldEBAToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.ImportFromOldEBAToolStripMenuItem.Text = "Import from Old EBA"
        '
        'ImportNewTransactionToolStripMenuItem
        '
        Me.ImportNewTransactionToolStripMenuItem.Name = "ImportNewTransactionToolStripMenuItem"
        Me.ImportNewTransactionToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.ImportNewTransactionToolStripMenuItem.Text = "Import New Transaction"
        '
        'ExportToIQVIAToolStripMenuItem
        '
        Me.ExportToIQVIAToolStripMenuItem.Name = "ExportToIQVIAToolStripMenuItem"
        Me.ExportToIQVIAToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.ExportToIQVIAToolStripMenuItem.Text = "Export to IQVIA"
        '
        'ToolStripSeparator9_1
        '
        Me.ToolStripSeparator9_1.Name = "ToolStripSeparator9_1"
        Me.ToolStripSeparator9_1.Size = New System.Drawing.Size(218, 6)
        '
        'ModifyReportFileToolStripMenuItem
        '
        Me.ModifyReportFileToolStripMenuItem.Name = "ModifyReportFileToolStripMenuItem"
        Me.ModifyReportFileToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ModifyReportFileToolStripMenuItem.Text = "Modify Report File..."
        '
        'ToolStripSeparator9_2
        '
        Me.ToolStripSeparator9_2.Name = "ToolStripSeparator9_2"
        Me.ToolStripSeparator9_2.Size = New System.Drawing.Size(218, 6)
        '
        'DeleteCompanyToolStripMenuItem
        '
        Me.DeleteCompanyToolStripMenuItem.Name = "DeleteCompanyToolStripMenuItem"
        Me.DeleteCompanyToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DeleteCompanyToolStripMenuItem.Text = "Delete Company..."
        '
        'IncludeExistingCompanyToolStripMenuItem
        '
        Me.IncludeExistingCompanyToolStripMenuItem.Name = "IncludeExistingCompanyToolStripMenuItem"
        Me.IncludeExistingCompanyToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.IncludeExistingCompanyToolStripMenuItem.Text = "Include Existing Company..."
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(218, 6)
        '
        'ChangeEntryDateToolStripMenuItem
        '
        Me.ChangeEntryDateToolStripMenuItem.Name = "ChangeEntryDateToolStripMenuItem"
        Me.ChangeEntryDateToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.ChangeEntryDateToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ChangeEntryDateToolStripMenuItem.Text = "Change Entry Date..."
        '
        'ToolStripMenuSetPeriod
        '
        Me.ToolStripMenuSetPeriod.Name = "ToolStripMenuSetPeriod"
        Me.ToolStripMenuSetPeriod.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.ToolStripMenuSetPeriod.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuSetPeriod.Text = "Set Period"
        '
        'CalculatorToolStripMenuItem
        '
        Me.CalculatorToolStripMenuItem.Name = "CalculatorToolStripMenuItem"
        Me.CalculatorToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.CalculatorToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.CalculatorToolStripMenuItem.Text = "Calculator"
        '
        'CalculatorSystemToolStripMenuItem
        '
        Me.CalculatorSystemToolStripMenuItem.Name = "CalculatorSystemToolStripMenuItem"
        Me.CalculatorSystemToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.CalculatorSystemToolStripMenuItem.Text = "Calculator (System)"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(218, 6)
        '
        'ViewOptionsToolStripMenuItem
        '
        Me.ViewOptionsToolStripMenuItem.Name = "ViewOptionsToolStripMenuItem"
        Me.ViewOptionsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.ViewOptionsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ViewOptionsToolStripMenuItem.Text = "View Options..."
        '
        'ToolStripSeparator9_4
        '
        Me.ToolStripSeparator9_4.Name = "ToolStripSeparator9_4"
        Me.ToolStripSeparator9_4.Size = New System.Drawing.Size(218, 6)
        '
        'ToolStripMenuUpdateCatalog
        '
        Me.ToolStripMenuUpdateCatalog.Name = "ToolStripMenuUpdateCatalog"
        Me.ToolStripMenuUpdateCatalog.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuUpdateCatalog.Text = "Update Catalog Database"
        '
        'ToolStripMenuUpdateData
        '
        Me.ToolStripMenuUpdateData.Name = "ToolStripMenuUpdateData"
        Me.ToolStripMenuUpdateData.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuUpdateData.Text = "Update Database"
        '
        'ToolStripSeparator9_6
        '
        Me.ToolStripSeparator9_6.Name = "ToolStripSeparator9_6"
        Me.ToolStripSeparator9_6.Size = New System.Drawing.Size(218, 6)
        '
        'YearEndingToolStripMenuItem
        '
        Me.YearEndingToolStripMenuItem.Name = "YearEndingToolStripMenuItem"
        Me.YearEndingToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.YearEndingToolStripMenuItem.Text = "Year Ending"
        '
        'QueryAnaliserToolStripMenuItem
        '
        Me.QueryAnaliserToolStripMenuItem.Name = "QueryAnaliserToolStripMenuItem"
        Me.QueryAnaliserToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.QueryAnaliserToolStripMenuItem.Text = "Query Analiser"
        '
        'RunProgrmsToolStripMenuItem
        '
        Me.RunProgrmsToolStripMenuItem.Name = "RunProgrmsToolStripMenuItem"
        Me.RunProgrmsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.RunProgrmsToolStripMenuItem.Text = "Run Programs"
        '
        'ConvertSalesOrderToSalesToolStripMenuItem
        '
        Me.ConvertSalesOrderToSalesToolStripMenuItem.Name = "ConvertSalesOrderToSalesToolStripMenuItem"
        Me.ConvertSalesOrderToSalesToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ConvertSalesOrderToSalesToolStripMenuItem.Text = "Convert Sales Order to Sales"
        '
        'CreateEInvoiceJSONToolStripMenuItem
        '
        Me.CreateEInvoiceJSONToolStripMenuItem.Name = "CreateEInvoiceJSONToolStripMenuItem"
        Me.CreateEInvoiceJSONToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.CreateEInvoiceJSONToolStripMenuItem.Text = "Create E-Invoice JSON"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MonthCalendar1.Location = New System.Drawing.Point(835, 77)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.ShowToday = False
        Me.MonthCalendar1.TabIndex = 0
        Me.MonthCalendar1.TitleBackColor = System.Drawing.Color.DarkGreen
        Me.MonthCalendar1.Visible = False
        '
        'pBOX_HISAB1
        '
        Me.pBOX_HISAB1.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.pBOX_HISAB1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pBOX_HISAB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pBOX_HISAB1.Location = New System.Drawing.Point(906, 594)
        Me.pBOX_HISAB1.Name = "pBOX_HISAB1"
        Me.pBOX_HISAB1.Size = New System.Drawing.Size(100, 105)
        Me.pBOX_HISAB1.TabIndex = 13
        Me.pBOX_HISAB1.TabStop = False
        Me.pBOX_HISAB1.Visible = False
        '
        'aMDIParent_SQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1264, 681)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.pBOX_HISAB1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.My_MenuStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.My_MenuStrip
        Me.MaximizeBox = False
        Me.Name = "aMDIParent_SQL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "aMDIParent_MAIN"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.My_MenuStrip.ResumeLayout(False)
        Me.My_MenuStrip.PerformLayout()
        CType(Me.pBOX_HISAB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
