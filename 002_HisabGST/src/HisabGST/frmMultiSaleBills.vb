' Lists the sale bills dated between DateFrom and DateTo in a grid, and for each row the user
' selects it either prints the GST invoice report, exports that report to PDF and mails it, or
' mails the bill through the client mail routines. Load, the email checkbox and the customer combo
' each rebuild the grid's table from the SalesWithJournalID view, so DateFrom and DateTo must be
' set before the form loads. Each button loops over the selected grid rows and passes the row's
' journalID to a per-bill routine. BillPrint and BillMailPdf reload the form-level binding sources
' and balance fields for that one bill, render two QR codes to PNG files, and hand a parameter
' list to GSTinvoice.rpt; those fields and the qrbill.png file are overwritten on every bill.
Imports DevExpress.XtraPrinting.BarCode
Imports HisabGST.ModuleMain1
Imports HisabSys.DataMaster
Imports System.IO
Imports System.IO.Compression
Imports System.Net.Mime.MediaTypeNames
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors

Namespace HisabGST
Public Class frmMultiSaleBills
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Date bounds kept as text and pasted between single quotes into every grid query's BETWEEN
    ''' clause, so they must be in a form the database reads as a date and must be set before Load
    ''' runs; BETWEEN includes both ends.
    ''' </summary>
    Private _DateFrom As String = ""
    Private _DateTo As String = ""

    ''' <summary>
    ''' obs holds the single journal row of the bill being processed and obs1 its journalDetails
    ''' rows; the QR, report and mail code read Current, which after rebinding is the first row.
    ''' </summary>
    Private obs As New BindingSource
    Private obs1 As New BindingSource
    Private obsReportItemLedger As New BindingSource
    ''' <summary>
    ''' Company master; only its first row, through Current, supplies the add2, add3, dl_no, reg_no,
    ''' tin and co_nm values.
    ''' </summary>
    Private obsCompany As New BindingSource
    Private oACC1 As New oAccounts
    ''' <summary>
    ''' Balance figures for the bill being processed; each per-bill routine assigns all three on
    ''' every call, with 0 when its query returns no row, so no value carries over from the previous
    ''' bill.
    ''' </summary>
    Dim nLedgerBal As Decimal = 0D
    Dim nPreviousDue As Decimal = 0D
    Dim nTodaysPayment As Decimal = 0D
    ''' <summary>
    ''' Scratch table reused by the three balance queries and set to Nothing after each one.
    ''' </summary>
    Dim tblCommAgent As DataTable = Nothing
    ''' <summary>
    ''' Latest Receive or Journal entry credited to the bill's account, refilled per bill before
    ''' being added to the report parameters.
    ''' </summary>
    Dim lastReceivedDt As Date = Now
    Dim lastReceiveAmt As Decimal = 0D
    Dim journalRemarks As String = ""

    ''' <summary>
    ''' Table bound to GridControl1; every reload clears it and then replaces it with a freshly
    ''' queried table, and the buttons read journalID from its rows through GridView1.
    ''' </summary>
    Private Bills As New DataTable

    Public Property DateFrom() As String
        Get
            Return _DateFrom
        End Get
        Set(ByVal value As String)
            _DateFrom = value
        End Set
    End Property

    Public Property DateTo() As String
        Get
            Return _DateTo
        End Get
        Set(ByVal value As String)
            _DateTo = value
        End Set
    End Property

    ''' <summary>
    ''' Runs on the base form's DE event; setting CancelButton makes the Esc key perform a click on
    ''' btnExit.
    ''' </summary>
    Private Sub frmMultiSaleBills_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the customer combo first, then lists the bills for the date range, honouring the email
    ''' checkbox's state at load time.
    ''' </summary>
    Private Sub frmMultiSaleBills_Load(sender As Object, e As EventArgs) Handles MyBase.Load

#Region "LOAD COMBO CUSTOMER"
        ' Customer list for the filter combo: nm is shown and hID kept as the value, limited to
        ' active rows with is_ledger below 2.
        With cboCrAc
            .DisplayMember = "nm"
            .ValueMember = "hID"
            ' SundryListType widens the filter from primary levels 35 and 27 to also include 36
            ' and 22.
            If oOPTION1.SundryListType = True Then
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=36 OR PrimaryLavelID=27 OR PrimaryLavelID=22) ORDER BY nm") 'Customers
            Else
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm") 'Customers
            End If
            ' No customer starts selected, so the combo shows its hint and cboCrAc_Validated then
            ' lists bills for every customer.
            .SelectedIndex = -1
        End With
#End Region


        Try
            ' The old table is emptied before being replaced; the grid is rebound to the new table
            ' below.
            Bills.Clear()
            Dim strQuery As String = ""
            ' With the checkbox set, only bills whose email column holds at least one character
            ' are listed; ISNULL turns a null email into empty text, whose length 0 fails the
            ' test.
            If ChkFilterValidEmail.Checked = True Then
                strQuery = "select journal_dt,voucher_id,GrossAmt,nm,identifier,journalID from SalesWithJournalID where journal_dt between '" & _DateFrom.ToString.Trim & "'" & " And " & "'" & _DateTo.ToString.Trim & "' and Len(ISNULL(email,'')) > 0 ORDER BY journal_dt, voucher_no"
            Else
                strQuery = "select journal_dt,voucher_id,GrossAmt,nm,identifier,journalID from SalesWithJournalID where journal_dt between '" & _DateFrom.ToString.Trim & "'" & " And " & "'" & _DateTo.ToString.Trim & "' ORDER BY journal_dt, voucher_no"
            End If
            ' Runs on the business data connection; journalID is selected so the buttons can read
            ' it from the grid, though the grid's columns decide which fields are shown.
            Bills = HisabSys.DataMaster.oSQL.openQuery(strQuery, HisabSys.eConnString.BussinessOrData)
            With GridControl1
                .DataSource = Bills
            End With
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim abc As New List(Of String)

        ' GetSelectedRows returns row handles; negative handles are not data rows, so only data
        ' rows reach BillPrint, one bill at a time in selection order.
        Dim rows() As Integer = GridView1.GetSelectedRows()
        Dim erows As Integer
        For Each erows In rows
            If erows >= 0 Then
                Dim journalIDValue As Object = GridView1.GetRowCellValue(erows, "journalID")
                BillPrint(CInt(journalIDValue))
            End If
        Next
        ' BillPrint catches its own errors, so this message appears once after the loop even when
        ' some bills failed.
        MessageBox.Show("Completed")
        Me.Select()
    End Sub

    ''' <summary>
    ''' Prints one sale bill identified by its journal hID. It reloads the journal, its details and
    ''' the company into the form's binding sources, then builds the parameter list in a fixed
    ''' order: five company fields, the summary QR image path, the T2 QR image path, ledger balance,
    ''' previous due, today's payment, creator and time, and the last receipt date, amount and
    ''' remarks. A missing journal row shows No record.
    ''' </summary>
    Private Sub BillPrint(ByVal myjournalID As Integer)
        Dim strGUIDString As String = ""
        ' The GUID is looked up first because the journalDetails query below is keyed by it rather
        ' than by hID.
        strGUIDString = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE hID = " & myjournalID.ToString)

        ' Item-ledger rows go to obsReportItemLedger on the business data connection, ordered by
        ' hID; the journal, details and company queries pass no connection argument.
        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE JournalID = " & myjournalID.ToString & " Order by hID", eConnString.BussinessOrData)
        obs.DataSource = oSQL.openQuery("SELECT * FROM journal WHERE hID = " & myjournalID.ToString)
        obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE JournalGUID = " & oLIB.Strings.ToSave(strGUIDString.ToString))
        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company")
        Try
            ' obs.Count is 0 when no journal row has this hID, which leads to the No record
            ' message.
            If obs.Count > 0 Then
                Dim params As New ArrayList
                Dim GstAdaDeduct As Decimal = 0D
                Dim toPay As Decimal = 0D

                If toPay.ToString.Length > 0 Then
                    obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company")
                    ' Company columns come from the first company row; a missing column or an
                    ' empty company table raises an error that the Catch below reports, and no
                    ' report is printed.
                    params.Add(obsCompany.Current("add2").ToString) ' Company Address1
                    params.Add(obsCompany.Current("add3").ToString) ' Company Address2
                    params.Add(obsCompany.Current("dl_no").ToString)
                    params.Add(obsCompany.Current("reg_no").ToString)
                    params.Add(obsCompany.Current("tin").ToString)

                    Dim QRIRN As New DevExpress.XtraEditors.BarCodeControl
                    QRIRN.Size = New System.Drawing.Size(150, 150)
                    QRIRN.AutoModule = True
                    QRIRN.ShowText = False
                    Dim concatQR As String = obsCompany.Current("co_nm").ToString().ToUpper.Trim

                    ' journal_dt is converted to DateTime here, so a null date raises an error
                    ' that the Catch reports.
                    Dim bDate As DateTime = obs.Current("journal_dt")

                    ' QR text joins the upper-cased company name, voucher id, short date and gross
                    ' amount with ' :: '; for example, company abc, voucher s/12 and a gross of
                    ' 1234.567 with DecimalAmt 2 give 'ABC :: S/12 :: <short date> :: 1234.57'.
                    ' The gross amount comes from the first journalDetails row.
                    QRIRN.Text = concatQR & " :: " &
                        obs.Current("voucher_id").ToString.ToUpper.Trim & " :: " &
                        bDate.ToShortDateString.ToString().ToUpper.Trim & " :: " &
                        Math.Round(obs1.Current("GrossAmt"), oOPTION1.DecimalAmt).ToString() ' bill amount (Grand total)

                    ' Byte compaction, error correction level Q and automatic version let the
                    ' symbol grow with the text; SaveQRtoPNG uses the same settings.
                    Dim QRGenerator As New DevExpress.XtraPrinting.BarCode.QRCodeGenerator
                    QRIRN.Symbology = QRGenerator
                    QRGenerator.CompactionMode = DevExpress.XtraPrinting.BarCode.QRCodeCompactionMode.Byte
                    QRGenerator.ErrorCorrectionLevel = DevExpress.XtraPrinting.BarCode.QRCodeErrorCorrectionLevel.Q
                    QRGenerator.Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.Auto
                    ' The control is never shown; DrawToBitmap renders it off screen into a bitmap
                    ' of its 150 by 150 size.
                    Dim bm1 As Bitmap = New Bitmap(QRIRN.Width, QRIRN.Height)
                    QRIRN.DrawToBitmap(bm1, QRIRN.ClientRectangle)
                    Dim g1 As Graphics = Graphics.FromImage(bm1)
                    Dim fname As String = ""
                    ' Fixed file name, so each bill overwrites the previous bill's image.
                    ' HisabHome must end in a backslash, because 'photos\' is appended to it
                    ' directly.
                    fname = SystemData.Master.HisabHome & "photos\" & "qrbill" & ".png"
                    bm1.Save(fname, Imaging.ImageFormat.Png)

                    params.Add(fname)
                    'QR code
                    Dim QRIRN1 As String = ""
                    ' Text from column T2 of the bill's item-ledger rows, trimmed in SQL and
                    ' selected by journalGUID rather than by journalID.
                    QRIRN1 = oSQL.Run.GetValue("Select ltrim(rtrim(T2)) From ItemLedgerForSaleBillPrint where journalGUID = " _
                                                & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString)
                                                )
                    ' Replaces the text with the path of its PNG, so the parameter added next is a
                    ' file path, not the QR text.
                    QRIRN1 = SaveQRtoPNG(QRIRN1)
                    params.Add(QRIRN1)
                    Dim BillAmount As Decimal = 0D
                    BillAmount = oSQL.Run.GetValue("Select dr_amt From journal where hID = " _
                                                & obs.Current("hID").ToString(), HisabSys.eConnString.BussinessOrData)

                    'ACCOUNT LEDGER BALANCE
                    tblCommAgent = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0")
                    ' Sum of amount for journal rows debiting the bill's credit account up to and
                    ' including the bill date. HAVING sum(amount)>0 returns no row when the sum is
                    ' zero or negative or there are no rows, so nLedgerBal is then 0; for example,
                    ' entries of 500 and -700 sum to -200 and give 0.
                    If tblCommAgent.Rows.Count > 0 Then
                        nLedgerBal = tblCommAgent.Rows(0)("amount")
                    Else
                        nLedgerBal = 0D
                    End If
                    tblCommAgent = Nothing
                    'PREVIOUS DUE
                    tblCommAgent = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0")
                    ' Same sum with a strict < on the date, so entries on the bill date are left
                    ' out; a bill dated the 10th counts entries up to the 9th.
                    If tblCommAgent.Rows.Count > 0 Then
                        nPreviousDue = tblCommAgent.Rows(0)("amount")
                    Else
                        nPreviousDue = 0D
                    End If
                    tblCommAgent = Nothing
                    'TODAY'S PAYMENT
                    tblCommAgent = oSQL.openQuery("select sum(amount) as amount from AccountsLedger where EntryType='Receive' and dr_side = 1 and CrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt = " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0")
                    ' Receipts from AccountsLedger with EntryType Receive and dr_side 1 crediting
                    ' the same account on exactly the bill date; no row or a non-positive total
                    ' gives 0.
                    If tblCommAgent.Rows.Count > 0 Then
                        nTodaysPayment = tblCommAgent.Rows(0)("amount")
                    Else
                        nTodaysPayment = 0D
                    End If
                    tblCommAgent = Nothing
                    ' The three sums are always added, with 0 for the no-row case, so the
                    ' positions of the parameters after them do not shift.
                    params.Add(nLedgerBal) 'p16
                    params.Add(nPreviousDue) 'p17
                    params.Add(nTodaysPayment) 'p18
                    Dim createUserID As Integer = 0
                    createUserID = oSQL.Run.GetValue("Select create_user From journal where hID = " _
                                                & obs.Current("hID").ToString(), HisabSys.eConnString.BussinessOrData)

                    Dim CrAt As DateTime = Now
                    CrAt = oSQL.Run.GetValue("Select createTime From journal where hID = " _
                                                & obs.Current("hID").ToString(), HisabSys.eConnString.BussinessOrData)


                    Dim creator_NAME As String = ""
                    ' The user name is read over the User connection, not the business data one,
                    ' so it takes its own query keyed by create_user.
                    creator_NAME = oSQL.Run.GetValue("Select user_name From usr where user_id = " _
                                                      & createUserID.ToString(), HisabSys.eConnString.User)
                    Dim the_CrAt As String = ""
                    ' A DateTime always formats to non-empty text, so the_CrAt is blank only when
                    ' no user name is found; otherwise it reads 'name :: short time'.
                    If String.IsNullOrEmpty(creator_NAME) Or String.IsNullOrEmpty(CrAt.ToString) Then
                        the_CrAt = ""
                    Else
                        the_CrAt = creator_NAME.ToString.Trim & " :: " & CrAt.ToShortTimeString.ToString
                    End If

                    'Get last payment received date from ACC NAME
                    '====================================================================

                    Using tbl91 = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where " &
                                                 "CrAccID=" _
                                                 & obs.Current("CrAccID").ToString() & " and " &
                                                 "(entryScreen='Receive' or entryScreen='Journal') " &
                                                 "order by journal_dt desc")
                        ' When no receipt row exists, lastReceivedDt, lastReceiveAmt and
                        ' journalRemarks are set to Now, 0 and empty.
                        If tbl91.Rows.Count > 0 Then
                            ' The date passes through text and back to Date; dr_amt passes through
                            ' Val, so a null amount becomes empty text and Val returns 0.
                            lastReceivedDt = tbl91.Rows(0)("journal_dt").ToString()
                            lastReceiveAmt = Val(tbl91.Rows(0)("dr_amt").ToString())
                            journalRemarks = tbl91.Rows(0)("journal_remarks").ToString()
                        Else
                            lastReceivedDt = Now
                            lastReceiveAmt = 0D
                            journalRemarks = ""
                        End If
                    End Using
                    ' Added after the three balance sums and before the receipt values, which
                    ' gives the same final order that BillMailPdf builds.
                    params.Add(the_CrAt)
                    params.Add(lastReceivedDt)
                    params.Add(lastReceiveAmt)
                    params.Add(journalRemarks)

                    Dim filter As New HisabSys.sCrystalAttribs

                    filter.SetDefault()
                    filter.WinTitle = "Sales"
                    filter.DisplayGroupTree = False
                    filter.ShowGroupTreeButton = False

                    ' The record selection formula limits the report to item-ledger rows of this
                    ' journal hID; params go with it in the order built above.
                    HisabSAP.Reports.Print("GSTinvoice.rpt", "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current("hID").ToString, params)
                Else
                    MessageBox.Show("No record")
                End If
            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps and parameter order as BillPrint, but exports GSTinvoice.rpt to a
    ''' PDF, mails it and then deletes it. The PDF is mailed only if the file exists after the
    ''' export. A missing journal row shows No record.
    ''' </summary>
    Private Sub BillMailPdf(ByVal myjournalID As Integer)
        Dim strGUIDString As String = ""
        strGUIDString = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE hID = " & myjournalID.ToString)
        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE JournalID = " & myjournalID.ToString & " Order by hID", eConnString.BussinessOrData)
        obs.DataSource = oSQL.openQuery("SELECT * FROM journal WHERE hID = " & myjournalID.ToString)
        obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE JournalGUID = " & oLIB.Strings.ToSave(strGUIDString.ToString))
        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company")
        Dim oWin As New HisabGST.oReports.WIN
        Try
            If obs.Count > 0 Then
                Dim params As New ArrayList
                Dim GstAdaDeduct As Decimal = 0D
                Dim toPay As Decimal = 0D

                If toPay.ToString.Length > 0 Then
                    obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company")
                    params.Add(obsCompany.Current("add2").ToString) ' Company Address1
                    params.Add(obsCompany.Current("add3").ToString) ' Company Address2
                    params.Add(obsCompany.Current("dl_no").ToString)
                    params.Add(obsCompany.Current("reg_no").ToString)
                    params.Add(obsCompany.Current("tin").ToString)

                    Dim QRIRN As New DevExpress.XtraEditors.BarCodeControl
                    QRIRN.Size = New System.Drawing.Size(150, 150)
                    QRIRN.AutoModule = True
                    QRIRN.ShowText = False
                    Dim concatQR As String = obsCompany.Current("co_nm").ToString().ToUpper.Trim

                    Dim bDate As DateTime = obs.Current("journal_dt")

                    QRIRN.Text = concatQR & " :: " &
                        obs.Current("voucher_id").ToString.ToUpper.Trim & " :: " &
                        bDate.ToShortDateString.ToString().ToUpper.Trim & " :: " &
                        Math.Round(obs1.Current("GrossAmt"), oOPTION1.DecimalAmt).ToString() ' bill amount (Grand total)

                    Dim QRGenerator As New DevExpress.XtraPrinting.BarCode.QRCodeGenerator
                    QRIRN.Symbology = QRGenerator
                    QRGenerator.CompactionMode = DevExpress.XtraPrinting.BarCode.QRCodeCompactionMode.Byte
                    QRGenerator.ErrorCorrectionLevel = DevExpress.XtraPrinting.BarCode.QRCodeErrorCorrectionLevel.Q
                    QRGenerator.Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.Auto
                    Dim bm1 As Bitmap = New Bitmap(QRIRN.Width, QRIRN.Height)
                    QRIRN.DrawToBitmap(bm1, QRIRN.ClientRectangle)
                    Dim g1 As Graphics = Graphics.FromImage(bm1)
                    Dim fname As String = ""
                    fname = SystemData.Master.HisabHome & "photos\" & "qrbill" & ".png"
                    bm1.Save(fname, System.Drawing.Imaging.ImageFormat.Png)

                    params.Add(fname)
                    'QR code
                    Dim QRIRN1 As String = ""
                    QRIRN1 = oSQL.Run.GetValue("Select ltrim(rtrim(T2)) From ItemLedgerForSaleBillPrint where journalGUID = " _
                                                & oLIB.Strings.ToSave(obs.Current("journalGUID").ToString)
                                                )
                    QRIRN1 = SaveQRtoPNG(QRIRN1)
                    params.Add(QRIRN1)
                    Dim BillAmount As Decimal = 0D
                    BillAmount = oSQL.Run.GetValue("Select dr_amt From journal where hID = " _
                                                & obs.Current("hID").ToString(), HisabSys.eConnString.BussinessOrData)

                    'ACCOUNT LEDGER BALANCE
                    tblCommAgent = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0")
                    If tblCommAgent.Rows.Count > 0 Then
                        nLedgerBal = tblCommAgent.Rows(0)("amount")
                    Else
                        nLedgerBal = 0D
                    End If
                    tblCommAgent = Nothing
                    'PREVIOUS DUE
                    tblCommAgent = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt < " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0")
                    If tblCommAgent.Rows.Count > 0 Then
                        nPreviousDue = tblCommAgent.Rows(0)("amount")
                    Else
                        nPreviousDue = 0D
                    End If
                    tblCommAgent = Nothing
                    'TODAY'S PAYMENT
                    tblCommAgent = oSQL.openQuery("select sum(amount) as amount from AccountsLedger where EntryType='Receive' and dr_side = 1 and CrAccID = " & obs.Current("CrAccID").ToString & " AND journal_dt = " & oLIB.Dates.ToSaveSql(obs.Current("journal_dt").ToLongDateString) & " having sum(amount)>0")
                    If tblCommAgent.Rows.Count > 0 Then
                        nTodaysPayment = tblCommAgent.Rows(0)("amount")
                    Else
                        nTodaysPayment = 0D
                    End If
                    tblCommAgent = Nothing
                    params.Add(nLedgerBal) 'p16
                    params.Add(nPreviousDue) 'p17
                    params.Add(nTodaysPayment) 'p18
                    Dim createUserID As Integer = 0
                    createUserID = oSQL.Run.GetValue("Select create_user From journal where hID = " _
                                                & obs.Current("hID").ToString(), HisabSys.eConnString.BussinessOrData)

                    Dim CrAt As DateTime = Now
                    CrAt = oSQL.Run.GetValue("Select createTime From journal where hID = " _
                                                & obs.Current("hID").ToString(), HisabSys.eConnString.BussinessOrData)

                    Dim creator_NAME As String = ""
                    creator_NAME = oSQL.Run.GetValue("Select user_name From usr where user_id = " _
                                                      & createUserID.ToString(), HisabSys.eConnString.User)
                    Dim the_CrAt As String = ""
                    If String.IsNullOrEmpty(creator_NAME) Or String.IsNullOrEmpty(CrAt.ToString) Then
                        the_CrAt = ""
                    Else
                        the_CrAt = creator_NAME.ToString.Trim & " :: " & CrAt.ToShortTimeString.ToString
                    End If
                    ' Added here, before the receipt lookup, yet the list still ends in
                    ' BillPrint's order: sums, creator, then receipt date, amount and remarks.
                    params.Add(the_CrAt)

                    'Get last payment received date from ACC NAME
                    '====================================================================

                    Using tbl91 = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where " &
                                                 "CrAccID=" _
                                                 & obs.Current("CrAccID").ToString() & " and " &
                                                 "(entryScreen='Receive' or entryScreen='Journal') " &
                                                 "order by journal_dt desc")
                        ' When no receipt row exists, the three fields are set to Now, 0 and empty.
                        If tbl91.Rows.Count > 0 Then
                            lastReceivedDt = tbl91.Rows(0)("journal_dt").ToString()
                            lastReceiveAmt = Val(tbl91.Rows(0)("dr_amt").ToString())
                            journalRemarks = tbl91.Rows(0)("journal_remarks").ToString()
                        Else
                            lastReceivedDt = Now
                            lastReceiveAmt = 0D
                            journalRemarks = ""
                        End If
                    End Using
                    params.Add(lastReceivedDt)
                    params.Add(lastReceiveAmt)
                    params.Add(journalRemarks)

                    Dim filter As New HisabSys.sCrystalAttribs

                    filter.SetDefault()
                    filter.WinTitle = "Sales"
                    filter.DisplayGroupTree = False
                    filter.ShowGroupTreeButton = False

                    ' Unlike the print path, the filter built above is passed to the export along
                    ' with the selection formula and params.
                    HisabSAP.Reports.ExportToPdf("GSTinvoice.rpt", filter, "", "", "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current("hID").ToString, params)
                    ' The exported PDF is looked for under ExportsPath with the fixed name
                    ' GSTinvoice.pdf; when it is absent, nothing is mailed and no message appears.
                    If System.IO.File.Exists(oLIB.AddBs(SystemData.Master.ExportsPath) & "GSTinvoice.pdf") Then
                        'mail here
                        MailToClient.clsMailToClient.MailPdfBillByHisabGmail(obs.Current("journalGUID").ToString, obs, obs1)
                        ' Deleting the file after mailing means the next bill's existence check
                        ' sees only its own export.
                        My.Computer.FileSystem.DeleteFile(oLIB.AddBs(SystemData.Master.ExportsPath) & "GSTinvoice.pdf")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Else
                MessageBox.Show("No record")
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same loop as btnPrint_Click, but each selected bill is exported and mailed as a PDF;
    ''' BillMailPdf catches its own errors, so Completed appears after the loop.
    ''' </summary>
    Private Sub btnMailPdf_Click(sender As Object, e As EventArgs) Handles btnMailPdf.Click
        Dim abc As New List(Of String)

        Dim rows() As Integer = GridView1.GetSelectedRows()
        Dim erows As Integer
        For Each erows In rows
            If erows >= 0 Then
                Dim journalIDValue As Object = GridView1.GetRowCellValue(erows, "journalID")
                BillMailPdf(CInt(journalIDValue))
            End If
        Next
        MessageBox.Show("Completed")
        Me.Select()
    End Sub

    ''' <summary>
    ''' Mails each selected bill through BillMailCSV; a failed send shows its own message and the
    ''' loop moves on to the next bill.
    ''' </summary>
    Private Sub btnMailCSV_Click(sender As Object, e As EventArgs) Handles btnMailCSV.Click
        Dim abc As New List(Of String)

        Dim rows() As Integer = GridView1.GetSelectedRows()
        Dim erows As Integer
        For Each erows In rows
            If erows >= 0 Then
                Dim journalIDValue As Object = GridView1.GetRowCellValue(erows, "journalID")
                BillMailCSV(CInt(journalIDValue))
            End If
        Next
        MessageBox.Show("Completed")
        Me.Select()
    End Sub

    ''' <summary>
    ''' Loads the bill's journal and details the same way as BillPrint, then hands the journal GUID
    ''' and both binding sources to the mail routines, which take what they need from them.
    ''' </summary>
    Private Sub BillMailCSV(ByVal myjournalID As Integer)
        Dim strGUIDString As String = ""
        strGUIDString = oSQL.Run.GetValue("SELECT journalGUID FROM journal WHERE hID = " & myjournalID.ToString)

        obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE JournalID = " & myjournalID.ToString & " Order by hID", eConnString.BussinessOrData)
        obs.DataSource = oSQL.openQuery("SELECT * FROM journal WHERE hID = " & myjournalID.ToString)
        obs1.DataSource = oSQL.openQuery("SELECT * FROM journalDetails WHERE JournalGUID = " & oLIB.Strings.ToSave(strGUIDString.ToString))
        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company")
        Try
            ' The configured mail server name picks the sender: one fixed host name, compared
            ' after trimming spaces, uses MailBillByHisabGmail, and any other name uses MailBill.
            If oOPTION1.MailServer.Trim = "mailhost.example" Then
                MailToClient.clsMailToClient.MailBillByHisabGmail(obs.Current("journalGUID").ToString, obs, obs1)
            Else
                MailToClient.clsMailToClient.MailBill(obs.Current("journalGUID").ToString, obs, obs1)
            End If
        Catch ex As Exception
            ' A send failure stops the wait window, reports a plain message instead of the
            ' exception details, and returns without the final focus call below.
            HisabSys.ZENVAREX.WaitWind.Stop()
            MessageBox.Show("Error in sending mail.")
            Me.Focus()
            Exit Sub
        Finally
        End Try
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Handles both leaving the customer combo and the Find button. It rebuilds the grid for the
    ''' date range, narrowed to one customer when the combo holds real text.
    ''' </summary>
    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated, btnFind.Click
        Try
            Bills.Clear()

            Dim strFilter As String = ""
            ' The default query lists every customer's bills in the range; the email checkbox
            ' takes no part in this query.
            strFilter = "select journal_dt,voucher_id,GrossAmt,nm,identifier,journalID from SalesWithJournalID where journal_dt " &
                        "between '" & _DateFrom.ToString.Trim & "'" & " And " & "'" & _DateTo.ToString.Trim & "' ORDER BY journal_dt, voucher_no"
            ' Len returns 0 for Nothing as well as for empty text; the hint shown while no customer is chosen names none.
            If Len(cboCrAc.Text) > 0 AndAlso Not cboCrAc.IsShownHint Then
                ' Matches nm exactly, with single quotes doubled so that a name containing an
                ' apostrophe stays one SQL string.
                strFilter = "select journal_dt,voucher_id,GrossAmt,nm,identifier,journalID from SalesWithJournalID where nm = '" & cboCrAc.Text.Trim.Replace("'", "''") & "' and journal_dt " &
                        "between '" & _DateFrom.ToString.Trim & "'" & " And " & "'" & _DateTo.ToString.Trim & "' ORDER BY journal_dt, voucher_no"
            End If
            Bills = HisabSys.DataMaster.oSQL.openQuery(strFilter, HisabSys.eConnString.BussinessOrData)
            With GridControl1
                .DataSource = Bills
            End With
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer form for the chosen account, then reloads the combo and restores the
    ''' choice, so edits made in that form show in the list.
    ''' </summary>
    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick
        Dim nID = 0
        ' SelectedValue is late-bound; with nothing chosen it is Nothing, which compares as 0, so
        ' nID stays 0.
        If cboCrAc.SelectedValue > 0 Then
            nID = cboCrAc.SelectedValue
        Else
            nID = 0
        End If
        Try
            Dim oFrm As New frmCustomer
            If cboCrAc.SelectedValue > 0 Then
                oFrm.myAccID = cboCrAc.SelectedValue
            End If
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
            ' This reload always uses primary levels 35 and 27, whatever SundryListType holds.
            cboCrAc.DataSource = HisabSys.DataMaster.oSQL.openQuery("Select nm, hID from accList WHERE is_ledger<2 And is_inactive = 'False' AND (PrimaryLavelID=35 OR PrimaryLavelID=27) ORDER BY nm") 'Customers
            If nID = 0 Then
                cboCrAc.SelectedIndex = -1
            Else
                cboCrAc.SelectedValue = nID
            End If
            cboCrAc.SelectedValue = nID
            Refresh()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reruns the Load query whenever the checkbox changes; any customer chosen in the combo is not
    ''' applied here.
    ''' </summary>
    Private Sub ChkFilterValidEmail_CheckedChanged(sender As Object, e As EventArgs) Handles ChkFilterValidEmail.CheckedChanged
        Try
            Bills.Clear()
            Dim strQuery As String = ""
            If ChkFilterValidEmail.Checked = True Then
                strQuery = "select journal_dt,voucher_id,GrossAmt,nm,identifier,journalID from SalesWithJournalID where journal_dt between '" & _DateFrom.ToString.Trim & "'" & " And " & "'" & _DateTo.ToString.Trim & "' and Len(ISNULL(email,'')) > 0 ORDER BY journal_dt, voucher_no"
            Else
                strQuery = "select journal_dt,voucher_id,GrossAmt,nm,identifier,journalID from SalesWithJournalID where journal_dt between '" & _DateFrom.ToString.Trim & "'" & " And " & "'" & _DateTo.ToString.Trim & "' ORDER BY journal_dt, voucher_no"
            End If
            Bills = HisabSys.DataMaster.oSQL.openQuery(strQuery, HisabSys.eConnString.BussinessOrData)
            With GridControl1
                .DataSource = Bills
            End With
            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the trimmed text as a QR code with the same settings as the bill summary code, saves
    ''' it as a PNG under HisabHome's photos folder named after the text itself, and returns that
    ''' path. The same text always maps to the same file, which is overwritten; characters not
    ''' allowed in file names make Save throw, and the calling routine's Catch reports the error.
    ''' </summary>
    Private Function SaveQRtoPNG(ByVal IRN As String) As String
        Dim QRIRN As New DevExpress.XtraEditors.BarCodeControl
        QRIRN.Size = New System.Drawing.Size(150, 150)
        QRIRN.AutoModule = True
        QRIRN.ShowText = False
        QRIRN.Text = IRN.Trim

        Dim QRGenerator As New DevExpress.XtraPrinting.BarCode.QRCodeGenerator
        QRIRN.Symbology = QRGenerator
        QRGenerator.CompactionMode = DevExpress.XtraPrinting.BarCode.QRCodeCompactionMode.Byte
        QRGenerator.ErrorCorrectionLevel = DevExpress.XtraPrinting.BarCode.QRCodeErrorCorrectionLevel.Q
        QRGenerator.Version = DevExpress.XtraPrinting.BarCode.QRCodeVersion.Auto
        Dim bm As Bitmap = New Bitmap(QRIRN.Width, QRIRN.Height)
        QRIRN.DrawToBitmap(bm, QRIRN.ClientRectangle)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim fname As String = ""
        fname = SystemData.Master.HisabHome & "photos\" & IRN.Trim & ".png"
        bm.Save(fname, Imaging.ImageFormat.Png)

        Return fname.Trim
    End Function

End Class
End Namespace
