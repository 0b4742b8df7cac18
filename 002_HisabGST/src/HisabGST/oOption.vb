' Loads one company's settings from its business database into private fields and passes them out
' through read-only properties. LoadOptions drives the load: it puts a status label on the MDI
' parent, then, only when a current company code exists, runs ReadGeneral, PreviousCompany and
' SetByBusinessOptions in that order. SetByBusinessOptions builds the wallpaper values from fill
' and picture fields that ReadGeneral sets, so it has to run last. Each private step catches and
' shows its own exceptions, so a failed step still lets the later ones run. SetMyPeriod can
' replace the working period between loads.
Imports HisabSys
Imports System.Math

Namespace HisabGST
''' <summary>
''' Holds one company's options as read from its GeneralOptions and PreviousCompany tables.
''' LoadOptions loads them, and everything else is exposed read-only. Until a load succeeds, numbers
''' and flags are zero or False, and most strings are Nothing.
''' </summary>
Public Class oOption


    ''''''''''''' visible ''''''''''''
    Public ReadOnly Property AutoBackup As eAutoBackup
        Get
            ' Keeps NoAutoBackup unless the GeneralOptions table has an auto_backup column and
            ' ReadGeneral reads a row.
            Return _AutoBackup
        End Get
    End Property


    ''' <summary>
    ''' The working period does not come from the GeneralOptions row. ReadGeneral copies it from
    ''' BusinessData.Options.Company opening and closing dates, and SetMyPeriod can replace it
    ''' later.
    ''' </summary>
    Public ReadOnly Property MyFromDt() As DateTime
        Get
            Return _MyFromDt
        End Get
    End Property
    Public ReadOnly Property MyToDt() As DateTime
        Get
            Return _MyToDt
        End Get
    End Property

    ''' <summary>
    ''' The six purchase and sales calculation flags are copied from GeneralOptions columns of the
    ''' same names. A DBNull in any of them makes the implicit Boolean conversion throw during
    ''' ReadGeneral.
    ''' </summary>
    Public ReadOnly Property TaxAfterDiscPurchase() As Boolean
        Get
            Return _TaxAfterDiscPurchase
        End Get
    End Property
    Public ReadOnly Property TaxonFreePurchase() As Boolean
        Get
            Return _TaxonFreePurchase
        End Get
    End Property
    Public ReadOnly Property TradeDisAfterIdisPurchase() As Boolean
        Get
            Return _TradeDisAfterIdisPurchase
        End Get
    End Property
    Public ReadOnly Property TaxAfterDiscSales() As Boolean
        Get
            Return _TaxAfterDiscSales
        End Get
    End Property
    Public ReadOnly Property TaxonFreeSales() As Boolean
        Get
            Return _TaxonFreeSales
        End Get
    End Property
    Public ReadOnly Property TradeDisAfterIdisSales() As Boolean
        Get
            Return _TradeDisAfterIdisSales
        End Get
    End Property

    ''' <summary>
    ''' Integer codes are stored exactly as the database holds them. Nothing in this class reads
    ''' meaning into them.
    ''' </summary>
    Public ReadOnly Property SaleRateType() As Integer
        Get
            Return _SaleRateType
        End Get
    End Property

    Public ReadOnly Property SaleTaxType() As Integer
        Get
            Return _SaleTaxType
        End Get
    End Property

    ''' <summary>
    ''' Decimal-place counts for quantities and amounts come straight from the DecimalQty and
    ''' DecimalAmt columns.
    ''' </summary>
    Public ReadOnly Property DecimalQty() As Integer
        Get
            Return _DecimalQty
        End Get
    End Property

    Public ReadOnly Property DecimalAmt() As Integer
        Get
            Return _DecimalAmt
        End Get
    End Property

    Public ReadOnly Property TaxPercent() As Integer
        Get
            Return _TaxPercent
        End Get
    End Property

    Public ReadOnly Property HideItemID() As Boolean
        Get
            Return _HideItemID
        End Get
    End Property
    Public ReadOnly Property HideAlias() As Boolean
        Get
            Return _HideAlias
        End Get
    End Property

    Public ReadOnly Property sal_round() As Boolean
        Get
            Return _sal_round
        End Get
    End Property
    Public ReadOnly Property pur_round() As Boolean
        Get
            Return _pur_round
        End Get
    End Property

    ''' <summary>
    ''' Stored as Decimal. LoadOptions also writes it into the status label's text.
    ''' </summary>
    Public ReadOnly Property BusinessType() As Decimal
        Get
            Return _BusinessType
        End Get
    End Property

    ''' <summary>
    ''' Unlike most other strings, the prefix and suffix are not trimmed. Spaces stored in the
    ''' database are kept, and DBNull becomes an empty string.
    ''' </summary>
    Public ReadOnly Property BillPrefix() As String
        Get
            Return _BillPrefix
        End Get
    End Property

    Public ReadOnly Property BillSuffix() As String
        Get
            Return _BillSuffix
        End Get
    End Property

    ''' <summary>
    ''' The screen and voucher integers from here down are copied from GeneralOptions columns of the
    ''' same names.
    ''' </summary>
    Public ReadOnly Property ItemScreen() As Integer
        Get
            Return _ItemScreen
        End Get
    End Property

    Public ReadOnly Property OpeningStockScreen() As Integer
        Get
            Return _OpeningStockScreen
        End Get
    End Property

    Public ReadOnly Property PurchaseScreen() As Integer
        Get
            Return _PurchaseScreen
        End Get
    End Property

    Public ReadOnly Property PurchaseDetailsScreen() As Integer
        Get
            Return _PurchaseDetailsScreen
        End Get
    End Property

    Public ReadOnly Property SalesScreen() As Integer
        Get
            Return _SalesScreen
        End Get
    End Property

    Public ReadOnly Property SalesDetailsScreen() As Integer
        Get
            Return _SalesDetailsScreen
        End Get
    End Property

    Public ReadOnly Property SalesReturn() As Integer
        Get
            Return _SalesReturn
        End Get
    End Property

    Public ReadOnly Property PurchaseReturn() As Integer
        Get
            Return _PurchaseReturn
        End Get
    End Property

    Public ReadOnly Property StockAdjustment() As Integer
        Get
            Return _StockAdjustment
        End Get
    End Property

    Public ReadOnly Property GoodsReceive() As Integer
        Get
            Return _GoodsReceive
        End Get
    End Property

    Public ReadOnly Property GoodsReceiveDetails() As Integer
        Get
            Return _GoodsReceiveDetails
        End Get
    End Property
    Public ReadOnly Property GoodsIssue() As Integer
        Get
            Return _GoodsIssue
        End Get
    End Property

    Public ReadOnly Property GoodsIssueDetails() As Integer
        Get
            Return _GoodsIssueDetails
        End Get
    End Property

    Public ReadOnly Property DefaultUnit() As Integer
        Get
            Return _DefaultUnit
        End Get
    End Property
    Public ReadOnly Property DefaultExpiry() As Decimal
        Get
            Return _DefaultExpiry
        End Get
    End Property

    ''' <summary>
    ''' LoadOptions copies the inverse of this value into SystemData.Master.CenturyOn.
    ''' </summary>
    Public ReadOnly Property CenturyOff() As Boolean
        Get
            Return _centuryOff_v
        End Get
    End Property

    Public ReadOnly Property LptPrinter() As String
        Get
            ' A non-empty LanGlobal.LptPrinter always takes precedence. The value stored for the
            ' company is used only when the global one is empty.
            If (LanGlobal.LptPrinter.ToString().Length > 0) Then
                Return LanGlobal.LptPrinter
            Else
                Return LptPrinter_v
            End If
        End Get
    End Property

    Public ReadOnly Property ItemListType() As Integer
        Get
            Return _ItemListType
        End Get
    End Property

    Public ReadOnly Property SundryListType() As Boolean
        Get
            Return _SundryListType
        End Get
    End Property
    Public ReadOnly Property max_bill() As Integer
        Get
            Return _max_bill
        End Get
    End Property

    Public ReadOnly Property dos_prn_model() As Integer
        Get
            Return _dos_prn_model
        End Get
    End Property

    ''' <summary>
    ''' Assigned straight from the reader without ToString, so a DBNull in SaleReturnDiscCalculation
    ''' makes ReadGeneral throw at that column.
    ''' </summary>
    Public ReadOnly Property SaleReturnDiscCalculation() As String
        Get
            Return _SaleReturnDiscCalculation
        End Get
    End Property
    Public ReadOnly Property SaleReturnTaxCalculation() As Boolean
        Get
            Return _SaleReturnTaxCalculation
        End Get
    End Property

    ''' <summary>
    ''' Filled from the SupportCESS column of GeneralOptions.
    ''' </summary>
    Public ReadOnly Property SupportCST() As Boolean
        Get
            Return _SupportCST
        End Get
    End Property
    Public ReadOnly Property SupportSufferedTax() As Boolean
        Get
            Return _SupportSufferedTax
        End Get
    End Property

    Public ReadOnly Property VATonPurchase() As Boolean
        Get
            Return _VATonPurchase
        End Get
    End Property

    Public ReadOnly Property ShowCustomerListByRoute() As Boolean
        Get
            Return _ShowCustomerListByRoute
        End Get
    End Property

    Public ReadOnly Property PrintBillOnSale() As Boolean
        Get
            Return _PrintBillOnSale
        End Get
    End Property
    Public ReadOnly Property PrintBalanceOnBill() As Boolean
        Get
            Return _PrintBalanceOnBill
        End Get
    End Property

    Public ReadOnly Property ExpiryWarningDays() As Integer
        Get
            Return _ExpiryWarningDays
        End Get
    End Property

    Public ReadOnly Property PrinterType() As String
        Get
            ' Same precedence as LptPrinter: a non-empty LanGlobal.PrinterType wins over the
            ' trimmed PrinterType column.
            If (LanGlobal.PrinterType.ToString().Length > 0) Then
                Return LanGlobal.PrinterType
            Else
                Return _PrinterType
            End If
        End Get
    End Property
    ''' <summary>
    ''' These bill-layout strings are trimmed after ToString, so a DBNull column gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property SaleBill() As String
        Get
            Return _SaleBill
        End Get
    End Property
    Public ReadOnly Property ApprovalSlip() As String
        Get
            Return _ApprovalSlip
        End Get
    End Property
    Public ReadOnly Property CrNote() As String
        Get
            Return _CrNote
        End Get
    End Property
    Public ReadOnly Property PurchaseBill() As String
        Get
            Return _PurchaseBill
        End Get
    End Property
    Public ReadOnly Property DrNote() As String
        Get
            Return _DrNote
        End Get
    End Property
    Public ReadOnly Property billRemarks() As String
        Get
            Return _billRemarks
        End Get
    End Property

    ''' <summary>
    ''' After a load this holds a full connection string built by PreviousCompany, not the bare
    ''' company code. It stays empty or Nothing when no code is stored.
    ''' </summary>
    Public ReadOnly Property ConnPreviousYear() As String
        Get
            Return _ConnPreviousYear
        End Get
    End Property
    Public ReadOnly Property ConnPreviousYear2() As String
        Get
            Return _ConnPreviousYear2
        End Get
    End Property
    Public ReadOnly Property ConnPreviousYear3() As String
        Get
            Return _ConnPreviousYear3
        End Get
    End Property
    Public ReadOnly Property ConnPreviousYear4() As String
        Get
            Return _ConnPreviousYear4
        End Get
    End Property

    ''' <summary>
    ''' TCSpercent and AutomaticDisc are read as Decimal with no null handling.
    ''' </summary>
    Public ReadOnly Property TCSpercent() As Decimal
        Get
            Return _TCSpercent
        End Get
    End Property

    Public ReadOnly Property AutomaticDisc() As Decimal
        Get
            Return _AutomaticDisc
        End Get
    End Property
    ''' <summary>
    ''' Assigned without ToString, so a DBNull MailServer value makes ReadGeneral throw.
    ''' </summary>
    Public ReadOnly Property MailServer() As String
        Get
            Return _MailServer
        End Get
    End Property
    Public ReadOnly Property CostCentre() As Boolean
        Get
            Return _CostCentre
        End Get
    End Property
    Public ReadOnly Property UseHiddenDiscount() As Boolean
        Get
            Return _UseHiddenDiscount
        End Get
    End Property
    Public ReadOnly Property UseBarcodeBilling() As Boolean
        Get
            Return _UseBarcodeBilling
        End Get
    End Property
    Public ReadOnly Property PrintIRN() As Boolean
        Get
            Return _PrintIRN
        End Get
    End Property

    Public Function LoadOptions() As Boolean
        Try
            ' The label is created on every call, even when no company is selected, and shows the
            ' business type once the load has run.
            Dim oLab As New HisabSys.Controls.Label
            With oLab
                ' Right-aligns the label against the working area: with a width of 1366 and a
                ' label width of 100, it sits at x = 1266, 25 pixels from the top.
                .Location = New Point(oLIB.Systems.WorkingArea.Width - .Width, 25)
                .BackColor = Color.White
                .TextAlign = ContentAlignment.MiddleCenter
                .Text = ""
            End With

            ' The label is added to the MDI parent form and brought to the front so other controls
            ' do not cover it.
            With aMDIParent_SQL
                .Controls.Add(oLab)
                oLab.BringToFront()
            End With


            ' The result is set before any reading. After this point it stays True whether or not
            ' a company code exists and whatever the steps below do, because each step catches its
            ' own exceptions.
            LoadOptions = True
            ' With an empty company code nothing is read, and every field keeps its previous
            ' value.
            If (SystemData.Company.Master.CurCode.Length > 0) Then
                ' ReadGeneral must run before SetByBusinessOptions, which uses the fill colours,
                ' picture path and layout that ReadGeneral sets.
                ReadGeneral()
                PreviousCompany()
                ' The text is taken from ModuleMain1.oOPTION1, not from Me, and the Decimal is
                ' converted implicitly to a string.
                oLab.Text = ModuleMain1.oOPTION1.BusinessType
                SetByBusinessOptions()
                ' Runs on every load that has a company code, after the other steps.
                SystemData.Master.CenturyOn = Not CenturyOff
            End If
        Catch ex As Exception
            ' Catches only what the label setup and the calls above let through. The error is
            ' shown and the function still returns its current value.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Function
    Private _BusiOpenDt As Date   'OLD 
    Private _BusiCloseDt As Date  'OLD
    Private _MyFromDt As DateTime
    Private _MyToDt As DateTime

    ''' <summary>
    ''' Raw wallpaper colour and fill settings from ReadGeneral, used only when SetByBusinessOptions
    ''' builds WallbackColor_v.
    ''' </summary>
    Private _FillColor, _FillColorA, _FillColorB, _FillColorC, _FillType, _FillTypeLinear As Integer

    Private _TaxAfterDiscPurchase, _TaxonFreePurchase, _TradeDisAfterIdisPurchase, _
            _TaxAfterDiscSales, _TaxonFreeSales, _TradeDisAfterIdisSales As Boolean


    Private _SaleRateType As Integer
    Private _SaleTaxType As Integer
    Private _DecimalQty As Integer
    Private _DecimalAmt As Integer

    Private _TaxPercent As Integer

    Private _HideItemID, _HideAlias As Boolean

    Private _sal_round As Boolean
    Private _pur_round As Boolean

    ''' <summary>
    ''' Declared with Dim, which inside a class gives Private access, like the fields around it.
    ''' </summary>
    Dim _BusinessType As Decimal

    Private _BillPrefix As String
    Private _BillSuffix As String

    Private _ItemScreen As Integer
    Private _OpeningStockScreen As Integer

    Private _PurchaseScreen As Integer
    Private _PurchaseDetailsScreen As Integer

    Private _SalesScreen As Integer
    Private _SalesDetailsScreen As Integer


    Private _SalesReturn As Integer
    Private _PurchaseReturn As Integer
    Private _StockAdjustment As Integer

    Private _GoodsReceive As Integer
    Private _GoodsReceiveDetails As Integer

    Private _GoodsIssue As Integer
    Private _GoodsIssueDetails As Integer

    Private _DefaultUnit As Integer
    Private _DefaultExpiry As Decimal
    Private _ItemListType As Integer

    Private _SundryListType As Boolean

    Private _max_bill As Integer
    Private _dos_prn_model As Integer
    Private _SaleReturnDiscCalculation As String
    Private _SaleReturnTaxCalculation As Boolean

    Private _SupportCST As Boolean
    Private _SupportSufferedTax As Boolean
    Private _VATonPurchase As Boolean

    Private _ShowCustomerListByRoute As Boolean
    Private _PrintBillOnSale As Boolean

    Private _ExpiryWarningDays As Integer
    Private _PrinterType As String
    Private _SaleBill As String
    Private _ApprovalSlip As String
    Private _CrNote As String
    Private _PurchaseBill As String
    Private _DrNote As String
    Private _billRemarks As String

    Private _ConnPreviousYear As String
    Private _ConnPreviousYear2 As String
    Private _ConnPreviousYear3 As String
    Private _ConnPreviousYear4 As String

    Private _PrintBalanceOnBill As Boolean
    Private _TCSpercent As Decimal
    Private _AutomaticDisc As Decimal
    Private _MailServer As String
    Private _CostCentre As Boolean
    Private _UseHiddenDiscount As Boolean
    Private _UseBarcodeBilling As Boolean
    Private _PrintIRN As Boolean
    ''' <summary>
    ''' The default holds until ReadGeneral finds an auto_backup column.
    ''' </summary>
    Private _AutoBackup As eAutoBackup = eAutoBackup.NoAutoBackup

    ''' <summary>
    ''' Set only by SetByBusinessOptions, so it keeps its default until a load with a company code
    ''' has run.
    ''' </summary>
    ReadOnly Property WallbackColor As HisabSys.tWallColor
        Get
            Return WallbackColor_v
        End Get
    End Property
    Private WallbackColor_v As HisabSys.tWallColor

    ReadOnly Property WallPaper As HisabSys.tWallPaper
        Get
            Return WallPaper_v
        End Get
    End Property
    Private WallPaper_v As HisabSys.tWallPaper
    Private Sub SetByBusinessOptions()
        Try
            ' Builds the colour value from the current company code and the six fill fields, then
            ' replaces it with whatever BusinessData.Options.WallBackColor returns for it.
            WallbackColor_v = New HisabSys.tWallColor(SystemData.Company.Master.CurCode, _FillType, _FillTypeLinear, _FillColor, _FillColorA, _FillColorB, _FillColorC)
            WallbackColor_v = BusinessData.Options.WallBackColor(WallbackColor_v)

            ' Same pattern for the wallpaper: path and layout from ReadGeneral go in, and the
            ' value returned by BusinessData.Options.WallPaper is kept.
            WallPaper_v = New HisabSys.tWallPaper(SystemData.Company.Master.CurCode, back_pic_v, _BackPicLayout)
            WallPaper_v = BusinessData.Options.WallPaper(WallPaper_v)
        Catch ex As Exception
            ' A failure here is shown and swallowed. Either property may then keep its old value
            ' or hold only the first assignment.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ReadGeneral()
        Try
            ' TOP 1 limits the result to one row, so the While loop below runs at most once.
            Dim sSQL As String = "SELECT TOP 1 * FROM [GeneralOptions] ;"
            Using oREAD As SqlClient.SqlDataReader = oSQL.Reader(sSQL, eConnString.BussinessOrData)
            ' With no rows, no field is touched and all keep their previous or default values.
            If oREAD.HasRows Then
                While oREAD.Read()
                    ' The reader's Object values are converted implicitly to each field's type.
                    ' The first column that fails conversion, for example a DBNull going into a
                    ' Boolean, jumps to the Catch. Fields assigned before it keep their new
                    ' values, and later ones keep their old values.
                    _TaxonFreePurchase = oREAD("TaxonFreePurchase")
                    _TaxAfterDiscPurchase = oREAD("TaxAfterDiscPurchase")
                    _TradeDisAfterIdisPurchase = oREAD("TradeDisAfterIdisPurchase")
                    _TaxAfterDiscSales = oREAD("TaxAfterDiscSales")
                    _TaxonFreeSales = oREAD("TaxonFreeSales")
                    _TradeDisAfterIdisSales = oREAD("TradeDisAfterIdisSales")

                    _SaleRateType = oREAD("SaleRateType")
                    _SaleTaxType = oREAD("SaleTaxType")
                    _DecimalQty = oREAD("DecimalQty")
                    _DecimalAmt = oREAD("DecimalAmt")
                    _TaxPercent = oREAD("TaxPercent")


                    _sal_round = oREAD("sal_round")
                    _pur_round = oREAD("pur_round")


                    _HideItemID = oREAD("HideItemID")
                    _HideAlias = oREAD("HideAlias")

                    _SundryListType = oREAD("SundryListType")
                    _BusinessType = oREAD("BusinessType")
                    _BillPrefix = oREAD("BillPrefix").ToString()
                    _BillSuffix = oREAD("BillSuffix").ToString()

                    _ItemScreen = oREAD("ItemScreen")
                    _OpeningStockScreen = oREAD("OpeningStockScreen")

                    _PurchaseScreen = oREAD("PurchaseScreen")
                    _PurchaseDetailsScreen = oREAD("PurchaseDetailsScreen")
                    _SalesScreen = oREAD("SalesScreen")
                    _SalesDetailsScreen = oREAD("SalesDetailsScreen")

                    _SalesReturn = oREAD("SalesReturn")
                    _PurchaseReturn = oREAD("PurchaseReturn")
                    _StockAdjustment = oREAD("StockAdjustment")

                    _GoodsReceive = oREAD("GoodsReceive")
                    _GoodsReceiveDetails = oREAD("GoodsReceiveDetails")

                    _GoodsIssue = oREAD("GoodsIssue")
                    _GoodsIssueDetails = oREAD("GoodsIssueDetails")

                    _DefaultUnit = oREAD("DefaultUnit")
                    _DefaultExpiry = oREAD("DefaultExpiry")

                    _ItemListType = oREAD("ItemListType")
                    _SundryListType = oREAD("SundryListType")
                    _max_bill = oREAD("max_bill")

                    _dos_prn_model = oREAD("dos_prn_model")
                    _SaleReturnDiscCalculation = oREAD("SaleReturnDiscCalculation")
                    _SaleReturnTaxCalculation = oREAD("SaleReturnTaxCalculation")

                    _SupportCST = oREAD("SupportCESS")
                    _SupportSufferedTax = oREAD("SupportSufferedTax")
                    _ShowCustomerListByRoute = oREAD("ShowCustomerListByRoute")
                    _PrintBillOnSale = oREAD("PrintBillOnSale")
                    _ExpiryWarningDays = oREAD("ExpiryWarningDays")

                    ' The period dates come from the company record, not from this row, but they
                    ' are set only when a row exists.
                    _MyFromDt = BusinessData.Options.Company.OpeningDt
                    _MyToDt = BusinessData.Options.Company.ClosingDt
                    ' ToString then Trim turns DBNull into an empty string and strips padding, so
                    ' these fields never hold Nothing after a successful read.
                    _PrinterType = oREAD("PrinterType").ToString().Trim
                    _SaleBill = oREAD("SaleBill").ToString().Trim
                    _ApprovalSlip = oREAD("ApprovalSlip").ToString().Trim
                    _CrNote = oREAD("CrNote").ToString().Trim
                    _PurchaseBill = oREAD("PurchaseBill").ToString().Trim
                    _DrNote = oREAD("DrNote").ToString().Trim
                    _billRemarks = oREAD("billRemarks").ToString().Trim

                    _PrintBalanceOnBill = oREAD("PrintBalanceOnBill")
                    _TCSpercent = oREAD("TCSpercent")
                    _AutomaticDisc = oREAD("AutomaticDisc")
                    _MailServer = oREAD("MailServer")
                    _CostCentre = oREAD("CostCentre")
                    _UseHiddenDiscount = oREAD("UseHiddenDiscount")
                    _UseBarcodeBilling = oREAD("UseBarcodeBilling")
                    _PrintIRN = oREAD("PrintIRN")


                    ' IIf evaluates both branches, so the default FillColorManager is read even
                    ' when the column has a value. A null solid colour falls back to that
                    ' default's ARGB value.
                    _FillColor = IIf(IsDBNull(oREAD("bk_coloSolid")), CType(SystemData.WallColors.Default, FillColorManager).FillColor.ToArgb, oREAD("bk_coloSolid"))
                    ' The three gradient colours have no null fallback, so a DBNull in any of them
                    ' throws.
                    _FillColorA = oREAD("bk_coloA")
                    _FillColorB = oREAD("bk_coloB")
                    _FillColorC = oREAD("bk_coloC")
                    _FillType = IIf(IsDBNull(oREAD("bk_fillType")), CType(SystemData.WallColors.Default, FillColorManager).FillType, oREAD("bk_fillType"))
                    _FillTypeLinear = IIf(IsDBNull(oREAD("bk_fillLinType")), CType(SystemData.WallColors.Default, FillColorManager).FillTypeLinear, oREAD("bk_fillLinType"))

                    ' A null picture path becomes an empty string before trimming.
                    back_pic_v = IIf(IsDBNull(oREAD("wall_pic")), "", oREAD("wall_pic")).ToString.Trim
                    ' The layout has no null check, so a DBNull throws and leaves the printer and
                    ' backup settings below unread.
                    _BackPicLayout = oREAD("wall_position")

                    LptPrinter_v = IIf(IsDBNull(oREAD("lpt_printer")), "", oREAD("lpt_printer")).ToString.Trim
                    ' This checks the LptPrinter property, not the field. When
                    ' LanGlobal.LptPrinter is non-empty, that global name is what gets checked,
                    ' and the stored name is cleared if the global one is not a valid printer.
                    If Not HisabSys.Reports.Printer.IsValidPrinter(LptPrinter) Then LptPrinter_v = ""
                    ' The column check lets older GeneralOptions tables without auto_backup load,
                    ' leaving AutoBackup at its current value.
                    If oSQL.CommaSeparatedList.IsColumnPresent("GeneralOptions", "auto_backup") Then
                        ' Null becomes 0, and Val parses the text to a number. For example, "2"
                        ' gives 2.0, which is converted implicitly to the eAutoBackup value 2.
                        _AutoBackup = Val(IIf(IsDBNull(oREAD("auto_backup")), 0, oREAD("auto_backup")).ToString.Trim)
                    End If
                End While
            End If
            End Using

        Catch ex As Exception
            ' Any conversion or database error ends the read at the failing column and is shown.
            ' LoadOptions then carries on with PreviousCompany.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the working period directly without checking that dt1 is on or before dt2. The next
    ''' LoadOptions run overwrites it with the company's own dates.
    ''' </summary>
    Public Sub SetMyPeriod(ByVal dt1 As DateTime, ByVal dt2 As DateTime)
        Try
            _MyFromDt = dt1
            _MyToDt = dt2
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    '' @RETURN FROM DB
    Private back_pic_v As String = ""
    ''' <summary>
    ''' Wallpaper layout code from the wall_position column, passed unchanged into tWallPaper.
    ''' </summary>
    Private _BackPicLayout As Integer = 0
    '' @RETURN FROM DB
    Private _centuryOff_v As Boolean
    ''' <summary>
    ''' Printer name stored for the company. The LptPrinter property returns it only when
    ''' LanGlobal.LptPrinter is empty.
    ''' </summary>
    Private LptPrinter_v As String = ""

    Private Sub PreviousCompany()
        Try
            ' Reads at most one row. Each of its four columns holds the code of an earlier year's
            ' company.
            Dim sSQL As String = "SELECT TOP 1 * FROM [PreviousCompany] ;"
            Using oREAD As SqlClient.SqlDataReader = oSQL.Reader(sSQL, eConnString.BussinessOrData)
            If oREAD.HasRows Then
                While oREAD.Read()
                    ' Nulls become empty strings and codes are trimmed. With no row, the fields
                    ' keep their previous values.
                    _ConnPreviousYear = IIf(IsDBNull(oREAD("co_code1")), "", oREAD("co_code1")).ToString.Trim
                    _ConnPreviousYear2 = IIf(IsDBNull(oREAD("co_code2")), "", oREAD("co_code2")).ToString.Trim
                    _ConnPreviousYear3 = IIf(IsDBNull(oREAD("co_code3")), "", oREAD("co_code3")).ToString.Trim
                    _ConnPreviousYear4 = IIf(IsDBNull(oREAD("co_code4")), "", oREAD("co_code4")).ToString.Trim
                End While
            End If
            End Using

            ' Each non-empty code becomes a connection string for a database named "hisab" plus
            ' the code, for example code 0012 gives hisab0012, using the user and password from
            ' BusinessData.Master. Len treats Nothing as 0, so fields that were never filled are
            ' skipped.
            If Len(_ConnPreviousYear) > 0 Then _ConnPreviousYear = oSQL.mkConnString("hisab" & _ConnPreviousYear.Trim, BusinessData.Master.UserId(HisabGstES.MainSql.s_go), BusinessData.Master.DataFilePwd(HisabGstES.MainSql.s_go))
            If Len(_ConnPreviousYear2) > 0 Then _ConnPreviousYear2 = oSQL.mkConnString("hisab" & _ConnPreviousYear2.Trim, BusinessData.Master.UserId(HisabGstES.MainSql.s_go), BusinessData.Master.DataFilePwd(HisabGstES.MainSql.s_go))
            If Len(_ConnPreviousYear3) > 0 Then _ConnPreviousYear3 = oSQL.mkConnString("hisab" & _ConnPreviousYear3.Trim, BusinessData.Master.UserId(HisabGstES.MainSql.s_go), BusinessData.Master.DataFilePwd(HisabGstES.MainSql.s_go))
            If Len(_ConnPreviousYear4) > 0 Then _ConnPreviousYear4 = oSQL.mkConnString("hisab" & _ConnPreviousYear4.Trim, BusinessData.Master.UserId(HisabGstES.MainSql.s_go), BusinessData.Master.DataFilePwd(HisabGstES.MainSql.s_go))

        Catch ex As Exception
            ' A failure while reading or building any connection string is shown. Fields already
            ' converted keep their connection strings, and the rest keep whatever they held.
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class

End Namespace
