Namespace HisabGST
    ''' <summary>
    ''' The business type of the general options (GeneralOptions.BusinessType, the listValue of
    ''' ListMaster list 6). 9 and 11 are the seeded names; 2 and 4 follow the forms' numeric
    ''' branches. The others have no code in the seeded list and stand apart from it.
    ''' </summary>
    Public Enum eBusinessTypes
        Medical = 2
        MedicalWholeSaleStockist = 4
        Wholesale = 9
        Trading = 9
        Manufacturing = 11
        Retail = 101
        Restaurant = 102
        Hardware = 103
        Dairy = 104
        Hutment = 105
        Distributor = 106
        Marketing = 107
        Godown = 108
        KiranaStore = 109
        LiquorVends = 110
        Paint = 111
        TexMart = 112
        JariPatPaikKobalazat = 113
        modeBhejal = 114
        modeGola = 115
        modeBaler = 116
        AasterPartDeshic = 117
        AasterPartBideshi = 118
    End Enum

    ''' <summary>
    ''' How an item discount typed in a bill is kept (frmChoiceItemDiscountType.myChoice).
    ''' </summary>
    Public Enum eItemDisc
        FixedPerc = 1
        itemWiseCustomerWiseDisc = 2
    End Enum

    ''' <summary>
    ''' GeneralOptions.SaleTaxType: 1 shows no tax in the bill.
    ''' </summary>
    Public Enum eSaleTaxType
        HideInbill = 1
    End Enum

    ''' <summary>
    ''' GeneralOptions.PurchaseDetailsScreen, the index of cboPurchaseDetails.
    ''' </summary>
    Public Enum enumPurchaseDetails
        ScreenWithExpiry = 1
        RestConfig = 2
    End Enum

    ''' <summary>
    ''' How many past purchases of an item the purchase look-up lists.
    ''' </summary>
    Public Enum enumItemType
        GoodsItem = 6
    End Enum
End Namespace
