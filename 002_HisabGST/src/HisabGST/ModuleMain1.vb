' Starts the application: Main registers global exception handlers, connects company and user
' lifecycle events from HisabSys.SystemEvents to handlers on LocalUsrRole and oCoDelete, then
' hands the status bar labels, strip, menu and the aMDIParent_SQL form itself to the HisabSys
' shared data before calling MainSql.Config. The handlers are attached before any form
' configuration, so errors raised during that setup already reach them. The module also holds
' account-head numbers and constants shared across the project, plus two small string helpers.
Imports System.Threading
Imports HisabSys.oLIB
Imports HisabGstES

Namespace HisabGST
Module ModuleMain1

    ''' <summary>
    ''' Each head has a fixed integer value from 1 to 41; code that stores or compares these numbers
    ''' depends on the values not being renumbered.
    ''' </summary>
    Public Enum eAccountHeads
        PrimaryGroups = 1

        LIABILITIES = 2
        ASSETS = 3
        Income = 4
        Expenses = 5

        OpeningBalance = 6

        CapitalAccount = 7
        Loans__Liability = 8
        CurrentLiabilities = 9
        FixedAssets = 10
        Investments = 11
        CurrentAssets = 12
        Branch_Divisions = 13
        Misc_Expenses__Assets = 14
        SuspenseAccount = 15
        Reserve_n_Surplus = 16
        Bank_OD_Accounts = 17
        SecuredLoans = 18
        UnsecuredLoans = 19
        Duties_n_Taxes = 20

        Provisions = 21

        SundryCreditors = 22
        Stock_in_Hand = 23
        Deposits__Assets = 24
        LoanAdvances__Assets = 25
        SundryDebtors = 26


        Cash = 27
        BankAccounts = 28

        SalesAccounts = 29
        PurchaseAccounts = 30

        DirectIncome = 31
        IndirectIncome = 32

        DirectExpenses = 33
        IndirectExpenses = 34

        Customer = 35
        Supplier = 36
        RoundOff = 37
        Student = 38
        Patient = 39
        Employee = 40
        CommisionAgent = 41

    End Enum
    ''' <summary>
    ''' Holds the same value as eAccountHeads.OpeningBalance.
    ''' </summary>
    Public Const AC_OPENINGBAL As Integer = 6

    Public Const AC_OPENSTOCK As Integer = 60

    Public Const AC_VAT As Integer = 51
    ''' <summary>
    ''' A single module-level instance, created when the module is first used and shared by all code
    ''' that reads it.
    ''' </summary>
    Public oOPTION1 As New oOption

    Sub Main()
        HisabSys.SystemData.Master.ApplicationLevelTwo = "HisabGstES"

        ' Application.ThreadException receives exceptions thrown on the Windows Forms UI thread,
        ' while the AppDomain handler below receives those not caught on other threads.
        AddHandler Application.ThreadException, AddressOf MYThreadHandler

        Dim currentDomain As AppDomain = AppDomain.CurrentDomain
        AddHandler currentDomain.UnhandledException, AddressOf MYExnHandler


        AddHandler HisabSys.SystemEvents.BeforeCloseCompany,
            AddressOf LocalUsrRole.OpenBackup

        AddHandler HisabSys.SystemEvents.AfterCompanyDeleted,
            AddressOf oCoDelete.DelBaks

        AddHandler HisabSys.SystemEvents.UserChanged,
            AddressOf LocalUsrRole.ResetByUser

        AddHandler HisabSys.SystemEvents.CompanyCodeChanged,
            AddressOf LocalUsrRole.ResetByCompanyChanged

        AddHandler HisabSys.SystemEvents.AfterCreateCompany,
           AddressOf LocalUsrRole.CompanyOptionOpen

        HisabSys.SystemData.Master.EnableVisualStyles = True


        ' The five labels are passed in the order the Config signature expects.
        HisabSys.SystemData.HisabStatusBar.Config(
             aMDIParent_SQL.StatBarLabel_Status,
             aMDIParent_SQL.StatBarLabel_DefaDt,
             aMDIParent_SQL.StatBarLabel_CO_CODE,
             aMDIParent_SQL.StatBarLabel_CO_NM,
             aMDIParent_SQL.StatBarLabel_CO_PERIOD)
        HisabSys.SystemData.HisabStatusBar.ConfigUsrDesc(aMDIParent_SQL.StatBarLabel_UsrDesc)
        HisabSys.SystemData.HisabStatusBar.ConfigDbfDesc(aMDIParent_SQL.StatBarLabel_ACCESS_MODE)

        HisabSys.SystemData.MainForm.SetStripStatus(aMDIParent_SQL.StatusStrip)

        HisabSys.SystemData.MainForm.SetStripMenu(aMDIParent_SQL.My_MenuStrip)

        HisabSys.SystemData.Master.SetMainForm(aMDIParent_SQL)

        HisabSys.SystemData.MainForm.WallColorsOn = True
        HisabSys.SystemData.MainForm.WallpaperOn = True

        ' Runs last, after the main form and status bar are registered with HisabSys.
        MainSql.Config()
    End Sub

    ''' <summary>
    ''' Casts the exception object, then shows its message and stack trace in a message box and
    ''' passes the same text to copyToClip.
    ''' </summary>
    Private Sub MYExnHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim myException As Exception = CType(e.ExceptionObject, Exception)
        MessageBox.Show("MyHandler caught : " + myException.Message _
               + Constants.vbCrLf + Constants.vbCrLf + myException.StackTrace.ToString, "AppDomain.UnhandledException")
        copyToClip("MyHandler caught : " + myException.Message _
              + Constants.vbCrLf + Constants.vbCrLf + myException.StackTrace.ToString)

    End Sub

    ''' <summary>
    ''' Builds the message the same way as MYExnHandler, with a different prefix and caption so the
    ''' two sources can be told apart.
    ''' </summary>
    Private Sub MYThreadHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        MessageBox.Show("MyThreadHandler caught : " + e.Exception.Message _
               + Constants.vbCrLf + Constants.vbCrLf + e.Exception.StackTrace, "Application.ThreadException")
        copyToClip("MyThreadHandler caught : " + e.Exception.Message _
             + Constants.vbCrLf + Constants.vbCrLf + e.Exception.StackTrace.ToString)
    End Sub

    Public Function AddBs(ByVal txt As String) As String
        Return HisabSys.oLIB.AddBs(txt)
    End Function

    ''' <summary>
    ''' Wraps the text in single quotes with one space on each side, so "abc" becomes " 'abc' ".
    ''' </summary>
    Public Function ToSave(ByVal txt As String) As String
        Return " '" + txt.ToString + "' "
    End Function

End Module
End Namespace
