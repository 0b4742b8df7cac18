Namespace HisabGST
''' <summary>
''' The account groups by their PrimaryLavelID in acclist, as oAccounts reads them.
''' </summary>
Public Class oLedgerLevel
    Public Enum FiedlID
        OpenBalance = 6
        CApitalAccount = 7
        Loans = 8
        CurrentLiabilities = 9
        SundryMiscExpense = 14
        ReservesSurplus = 16
        BankOAccounts = 17
        SecuredLoans = 18
        UnSecuredLoans = 19
        DutiesNdTaxes = 20
        Provisions = 21
        SundryCreditors = 22
        SundryDebtors = 26
        CashInHand = 27
        BankWebAccounts = 28
        Customers = 35
        Suppliers = 36
        RoundedOffAccount = 37
        Students = 38
        Patients = 39
    End Enum
End Class
End Namespace
