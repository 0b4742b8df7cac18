' Sends sales bills and purchase orders by e-mail, built from journal records. Each public method
' runs the same steps on its own. It reads the voucher date, voucher number and credit account,
' then looks up the recipient in accDetails.T8. If that address cannot be parsed, it returns
' quietly. The CSV senders then build a string DataTable of header and item rows, empty the
' Reports\EXPORTS folder under HisabHome, export the table as CSV and attach that file. The PDF
' sender attaches a GSTinvoice.pdf that must already exist in the exports path. The methods keep
' no fields; the CSV senders share only that folder on disk, and any failure after the address
' check reaches the caller as error 516.
Imports System.IO
Imports System.Net.Mail
Imports HisabSys
Imports VB = Microsoft.VisualBasic

Namespace HisabGST.MailToClient
''' <summary>
''' Holds only Shared methods, so each call builds its own SmtpClient, MailMessage and tables. Two
''' senders, MailBill and MailPurchaseOrder, use a fixed relay host with the BillMail settings. The
''' other three use the Gmail SMTP host with the InfoMail settings.
''' </summary>
Public Class clsMailToClient


#Region "Mail Bill with attachment"
    ''' <summary>
    ''' Purpose : Mails the bill's item details as a CSV attachment to the party's e-mail address
    ''' </summary>
    ''' <param name="journalGUID">Need Journal GUID</param>
    Public Shared Sub MailBill(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource)
        ' Takes the bill header from the current row of BsMaster and the totals from the current
        ' row of BsTran. It queries the item lines by journalGUID, writes them to a CSV named
        ' after the company, bill date and voucher, and mails that file. BsMaster must be non-null
        ' and positioned on the bill, because its current row is read for the file name before any
        ' Nothing check. Every exception except an unparsable recipient address surfaces as error
        ' 516.
        Try
            Dim smtp As New SmtpClient
            Dim Mail As New MailMessage()
            ' UseDefaultCredentials is set to False before Credentials is assigned, because in
            ' System.Net.Mail setting it to False clears Credentials. Swapping these two lines
            ' would send with no login.
            smtp.UseDefaultCredentials = False
            smtp.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("BillMailUser"), System.Configuration.ConfigurationManager.AppSettings("BillMailPassword"))
            ' Port 587 with EnableSsl True makes SmtpClient connect in plain text and upgrade with
            ' STARTTLS before authenticating. SmtpClient does not support implicit TLS on port
            ' 465, so 587 is the port that works with this setting.
            smtp.Port = 587
            smtp.EnableSsl = True
            smtp.Host = "smtp.mailer-service.example"

            ' Party keeps the first 12 characters of the company name, trimmed, with spaces and
            ' slashes removed so it can start a file name. For 'AB CD/EFGHIJKL', Left gives 'AB
            ' CD/EFGHIJ' and the two replaces give 'ABCDEFGHIJ'. Names shorter than 12 characters
            ' are taken whole.
            Dim Party = Left(HisabSys.BusinessData.Options.Company.Name, 12).ToString().Trim()
            Party = Party.Replace(" ", "")
            Party = Party.Replace("/", "")
            Dim invDate As String = ""
            ' invDate is day_month_year from journal_dt with no zero padding, so day 5 of month 3
            ' gives '5_3_' followed by the year. Day, Month and Year need a date value, so a null
            ' journal_dt throws here and ends as error 516.
            invDate = VB.Day(BsMaster.Current("journal_dt"))
            invDate = invDate & "_" & VB.Month(BsMaster.Current("journal_dt"))
            invDate = invDate & "_" & VB.Year(BsMaster.Current("journal_dt"))
            Dim VoucherNO = BsMaster.Current("voucher_id").ToString().Trim()
            ' filename joins Party, invDate and the trimmed voucher_id, for example
            ' 'ABCDEFGHIJ_5_3_<year>_S/12'. It is later cleaned in the export step and then serves
            ' as both the mail subject and the CSV name.
            Dim filename = Party & "_" & invDate & "_" & VoucherNO
            ' The recipient is the T8 column of the accDetails row whose accID equals the bill's
            ' CrAccID, read over the business-data connection. The id is concatenated into the SQL
            ' text, so CrAccID must render as a plain number for the query to run.
            Dim MailToOrders As String = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT T8 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID"), HisabSys.eConnString.BussinessOrData)
            Dim address As MailAddress
            ' Parsing the trimmed value with MailAddress serves as a check. If it throws (empty,
            ' malformed, or Nothing, which fails on ToString), the method returns without sending,
            ' without touching the exports folder and without raising error 516. To the caller,
            ' this case looks the same as a successful send.
            Try
                address = New MailAddress(MailToOrders.ToString().Trim())
            Catch ex As Exception
                Exit Sub
            End Try

            Dim Amount As Decimal = 0
            Dim Bill_No As String = ""
            Dim Bill_Dt As String = ""
            Dim Billing_Dt As String = ""
            Dim Remarks As String = ""
            If Not BsMaster Is Nothing Then
                If BsMaster.Count > 0 Then
                    Amount = BsMaster.Current("dr_amt")
                    Bill_No = BsMaster.Current("voucher_id")
                    ' Bill_Dt is the DTOC form of journal_dt. The mail body and every CSV item row
                    ' show this form as the bill date.
                    Bill_Dt = oLIB.Dates.DTOC(BsMaster.Current("journal_dt")).ToString
                    Billing_Dt = CDate(BsMaster.Current("journal_dt")).ToString(HisabSys.oLIB.Dates.Formats.yyyyMMdd)
                    ' journal_remarks is assigned to a String and later inserted into the HTML
                    ' body as it stands. A DBNull value here fails the String conversion and ends
                    ' as error 516.
                    Remarks = BsMaster.Current("journal_remarks")
                End If
            End If
            Dim D1 = ""
            Dim D11 = ""
            Dim AddDescription = ""
            Dim LessDescription = ""
            Dim AdjDescription = ""
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim AdjAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim GrossAmt As Decimal = 0

            ' Only the current row of BsTran is read, so GrossAmt comes from whichever transaction
            ' row it is positioned on. When BsTran is Nothing or empty, GrossAmt stays 0 and the
            ' mail states an amount of 0.00.
            If Not BsTran Is Nothing Then
                If BsTran.Count > 0 Then
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    AdjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    GrossAmt = BsTran.Current("GrossAmt")
                    D1 = BsTran.Current("T1")
                    D11 = BsTran.Current("T11")
                    AddDescription = BsTran.Current("AddDescription")
                    LessDescription = BsTran.Current("LessDescription")
                    AdjDescription = BsTran.Current("AdjDescription")
                End If
            End If
            ' The HTML body shows GrossAmt with N2, which adds thousands separators and two
            ' decimals under the current culture: 1234.5 becomes '1,234.50' under an English
            ' culture. Then come the bill number, date, remarks, and the company's name and first
            ' address line, separated by <br /> tags.
            Dim body As String = "An invoice has been raised of rupees " & GrossAmt.ToString("N2") & "<br />Invoice Number - " & Bill_No & "<br />Date - " & Bill_Dt & "<br />" & Remarks & "<br />Yours faithfully.<br /><b>" & HisabSys.BusinessData.Options.Company.Name & "</b><br />" & HisabSys.BusinessData.Options.Company.Address1

            Try
                ' rpt is a HisabSys.Reports.WinTable, used here for its FormatDec method on
                ' numeric item fields. Each use names rpt explicitly.
                Dim rpt As New HisabSys.Reports.WinTable
                With rpt
                    Try
                        ' The export table has 20 string columns that allow nulls: colRowType,
                        ' colC1 to colC3, cx, then c1 to c15. Every stored value is text, which is
                        ' why numbers are converted or formatted before assignment.
                        Dim tblExl As New DataTable
                        Dim Col As New DataColumn
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colRowType" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colC1" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colC2" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colC3" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "cx" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c1" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c2" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c3" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c4" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c5" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c6" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c7" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c8" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c9" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c10" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c11" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c12" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c13" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c14" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c15" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)

                        Dim dr As DataRow
                        dr = tblExl.NewRow
                        ' The first row added is a header row marked 'H' in colRowType, holding a
                        ' caption for each of the 20 columns. Item rows are marked 'T', so the two
                        ' kinds of row can be told apart in the CSV.
                        dr = tblExl.NewRow : dr("colRowType") = "H" : dr("colC1") = "Seller" : dr("colC2") = "Bill_No" : dr("colC3") = "Bill_Dt" : dr("cx") = "Bill_amt" : dr("c1") = "Item_nm" : dr("c2") = "Packing" : dr("c3") = "Qty" : dr("c4") = "Free" : dr("c5") = "HSN" : dr("c6") = "Batch" : dr("c7") = "ExpDt" : dr("c8") = "MRP" : dr("c9") = "TradeRt" : dr("c10") = "Rate" : dr("c11") = "I_Disc" : dr("c12") = "T_Disc" : dr("c13") = "Tax_Rate" : dr("c14") = "GST" : dr("c15") = "Amount" : tblExl.Rows.Add(dr)
                        Dim oBs As New BindingSource
                        ' Item lines come from ItemLedgerForSaleBillPrint, filtered by the journal
                        ' GUID (turned into a SQL literal by Strings.ToSave) and ordered by hid.
                        ' SQL FORMAT already turns the expiry date into dd/MM/yyyy text before it
                        ' reaches DTOC below.
                        oBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,packing,qty,freeqty,hsn,mybatch,FORMAT(expdt,'dd/MM/yyyy') AS expdt,
                        mrpall,billRate,idiscPercent,TradeDiscPercent,TaxRate,
                        TaxPercent,NetAmt from ItemLedgerForSaleBillPrint WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " order by hid")
                        If oBs.Count > 0 Then
                            Dim i As Integer = 0
                            ' Each item becomes one 'T' row that repeats the company name, bill
                            ' number, bill date and gross amount, so every CSV line can be read on
                            ' its own. With no item rows, the table holds only the header, and
                            ' that header-only file is still exported and mailed.
                            For Each Wr As DataRow In oBs.DataSource.Rows
                                dr = tblExl.NewRow
                                i = i + 1
                                dr("colRowType") = "T"
                                dr("colC1") = HisabSys.BusinessData.Options.Company.Name
                                dr("colC2") = Bill_No
                                dr("colC3") = Bill_Dt
                                ' cx uses GrossAmt.ToString without a format, unlike the N2 in the
                                ' body, so it carries no thousands separator: 1234.50 is written
                                ' as '1234.50', not '1,234.50'.
                                dr("cx") = GrossAmt.ToString
                                ' Commas in the item name and packing are replaced by spaces so
                                ' they cannot act as field separators in the CSV. 'Tab, 10s'
                                ' becomes 'Tab  10s' with two spaces.
                                dr("c1") = Wr("nm").ToString.Replace(",", " ")
                                dr("c2") = Wr("packing").ToString.Replace(",", " ")
                                ' FormatDec receives 1 for quantity; 2 for MRP, rates, tax rate
                                ' and net amount; and 0 for the GST percent. Free quantity, HSN,
                                ' batch and discounts are written with plain ToString.
                                dr("c3") = rpt.FormatDec(Wr("qty"), 1)
                                dr("c4") = Wr("freeqty").ToString
                                dr("c5") = Wr("hsn").ToString
                                dr("c6") = Wr("mybatch").ToString.Trim
                                dr("c7") = oLIB.Dates.DTOC(Wr("expdt")).ToString
                                dr("c8") = rpt.FormatDec(Wr("mrpall"), 2)
                                dr("c9") = rpt.FormatDec(Wr("billRate"), 2)
                                ' TradeRt (c9) and Rate (c10) are both filled from billRate with
                                ' two decimals, so in every item row the two columns carry the
                                ' same text.
                                dr("c10") = rpt.FormatDec((Wr("billRate")), 2)
                                ' Discount percentages are written as absolute values: a stored -5
                                ' becomes '5', while 5 and 0 are written unchanged. The same rule
                                ' applies to the trade discount below.
                                If Wr("idiscPercent") < 0 Then
                                    dr("c11") = (Wr("idiscPercent") * -1).ToString
                                Else
                                    dr("c11") = Wr("idiscPercent").ToString
                                End If
                                If Wr("TradeDiscPercent") < 0 Then
                                    dr("c12") = (Wr("TradeDiscPercent") * -1).ToString
                                Else
                                    dr("c12") = Wr("TradeDiscPercent").ToString
                                End If
                                dr("c13") = rpt.FormatDec(Wr("TaxRate"), 2)
                                dr("c14") = rpt.FormatDec(Wr("TaxPercent"), 0).ToString
                                dr("c15") = rpt.FormatDec((Wr("NetAmt")), 2)
                                tblExl.Rows.Add(dr)
                            Next
                        End If
                        ' The header row was added before this check, so Rows.Count is at least 1
                        ' and the Else branch runs whenever execution reaches here.
                        If tblExl Is Nothing = True Or tblExl.Rows.Count = 0 Then
                        Else
                            HisabSys.ZENVAREX.WaitWind.Stop()
                            ' Every file directly inside Reports\EXPORTS is deleted, not only
                            ' earlier CSVs, so the folder holds only this export afterwards. A
                            ' locked file makes File.Delete throw, which shows the message below
                            ' and ends as error 516. HisabHome is concatenated directly, so it
                            ' must end with a path separator.
                            Dim aFiles() As String = Directory.GetFiles(SystemData.Master.HisabHome & "Reports\EXPORTS\", "*.*", SearchOption.TopDirectoryOnly)
                            For Each FileLst As String In aFiles
                                File.Delete(FileLst)
                            Next
                            ' voucher_id was not cleaned earlier, so the name is cleaned here.
                            ' Spaces are dropped and '/' becomes '-', turning
                            ' 'ABCDEFGHIJ_5_3_<year>_S/12' into '..._S-12'. The subject and
                            ' attachment path below use this cleaned value.
                            filename = filename.Replace(" ", "")
                            filename = filename.Replace("/", "-")
                            ' The attachment step opens HisabHome plus Reports\EXPORTS\ plus this
                            ' same name and '.csv'. This call and that path must stay in step if
                            ' either changes.
                            HisabSys.MyExcel.Exports.CSV(filename, filename & ".csv", tblExl)
                        End If

                    Catch Ex As Exception
                        ' A failure while building or exporting the table shows this message and
                        ' then ends in error 516, so a CSV left from an earlier send is not mailed.
                        MessageBox.Show("Error in making datatable")
                        Throw
                    End Try
                End With
            Catch ex As Exception
                ' Rethrowing unchanged passes any table or export failure to the outer handler,
                ' which replaces it with error 516.
                Throw
            End Try
            Dim AttachmentPath As String = SystemData.Master.HisabHome + "Reports\EXPORTS\"
            Mail = New MailMessage()
            Mail.From = New MailAddress("billtomail@mailer-service.example")
            Mail.[To].Add(MailToOrders)
            ' The subject reuses the cleaned file name, so the mail and its CSV carry the same
            ' company, date and voucher identifier.
            Mail.Subject = filename
            ' IsBodyHtml is required because body uses <br /> and <b> tags; without it, those tags
            ' would appear as literal text.
            Mail.IsBodyHtml = True
            Mail.Body = body
            ' The CSV is read from Reports\EXPORTS\ under the cleaned file name. If no file by that
            ' name exists, the constructor throws, and the outer handler raises error 516 rather
            ' than sending without an attachment.
            Dim attach As New Attachment(AttachmentPath + filename & ".csv", "application/octet-stream")
            Mail.Attachments.Add(attach)
            ' Send runs synchronously on the client configured at the top. SMTP, TLS and
            ' authentication failures are caught below and reported only as 516.
            smtp.Send(Mail)
            ' Disposing the MailMessage also disposes its Attachment, which releases the open CSV
            ' file so the next call's delete loop can remove it.
            Mail.Dispose()
        Catch ex As Exception
            ' Err.Raise replaces whatever exception occurred with Visual Basic error 516. Callers
            ' see one number for connection, credential, query and file failures alike, and the
            ' original message is lost.
            Err.Raise(516)
        End Try
    End Sub

    ''' <summary>
    ''' Purpose : Mails the bill's item details as a CSV attachment to the party's e-mail address through Gmail
    ''' </summary>
    ''' <param name="journalGUID">Need Journal GUID</param>
    Public Shared Sub MailBillByHisabGmail(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource)
        ' Follows the same steps as MailBill: header from BsMaster, totals from BsTran, items to
        ' CSV, then the CSV is mailed. This version sends through the Gmail SMTP host with the
        ' InfoMail credentials and its own fixed sender, and also strips backslashes from the
        ' company prefix.
        Try
            ' The host is given to the constructor, but port, SSL, delivery method and credentials
            ' are set only just before Send, after the CSV is written. None of those settings
            ' affect the steps in between.
            Dim smtp As New SmtpClient("smtp.gmail.com")
            Dim Mail As New MailMessage()

            Dim Party = Left(HisabSys.BusinessData.Options.Company.Name, 12).ToString().Trim()
            Party = Party.Replace(" ", "")
            Party = Party.Replace("/", "")
            ' Backslashes are removed as well, so a company name containing '\' cannot add a
            ' folder level to the CSV path.
            Party = Party.Replace("\", "")
            Dim invDate As String = ""
            invDate = VB.Day(BsMaster.Current("journal_dt"))
            invDate = invDate & "_" & VB.Month(BsMaster.Current("journal_dt"))
            invDate = invDate & "_" & VB.Year(BsMaster.Current("journal_dt"))
            Dim VoucherNO = BsMaster.Current("voucher_id").ToString().Trim()
            Dim filename = Party & "_" & invDate & "_" & VoucherNO
            ' The recipient lookup is the same accDetails.T8 query by CrAccID used in every method
            ' here. Changing where recipient addresses are stored means changing each of them.
            Dim MailToOrders As String = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT T8 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID"), HisabSys.eConnString.BussinessOrData)
            Dim address As MailAddress
            Try
                ' As in MailBill, an address that cannot be parsed ends the method quietly, before
                ' the exports folder is cleared.
                address = New MailAddress(MailToOrders.ToString().Trim())
            Catch ex As Exception
                Exit Sub
            End Try

            Dim Amount As Decimal = 0
            Dim Bill_No As String = ""
            Dim Bill_Dt As String = ""
            Dim Billing_Dt As String = ""
            Dim Remarks As String = ""
            If Not BsMaster Is Nothing Then
                If BsMaster.Count > 0 Then
                    Amount = BsMaster.Current("dr_amt")
                    Bill_No = BsMaster.Current("voucher_id")
                    Bill_Dt = oLIB.Dates.DTOC(BsMaster.Current("journal_dt")).ToString
                    Billing_Dt = CDate(BsMaster.Current("journal_dt")).ToString(HisabSys.oLIB.Dates.Formats.yyyyMMdd)
                    Remarks = BsMaster.Current("journal_remarks")
                End If
            End If
            Dim D1 = ""
            Dim D11 = ""
            Dim AddDescription = ""
            Dim LessDescription = ""
            Dim AdjDescription = ""
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim AdjAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim GrossAmt As Decimal = 0

            If Not BsTran Is Nothing Then
                If BsTran.Count > 0 Then
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    AdjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    GrossAmt = BsTran.Current("GrossAmt")
                    D1 = BsTran.Current("T1")
                    D11 = BsTran.Current("T11")
                    AddDescription = BsTran.Current("AddDescription")
                    LessDescription = BsTran.Current("LessDescription")
                    AdjDescription = BsTran.Current("AdjDescription")
                End If
            End If
            ' The body wording is identical to MailBill's, so both senders deliver the same
            ' message text and differ only in transport and sender.
            Dim body As String = "An invoice has been raised of rupees " & GrossAmt.ToString("N2") & "<br />Invoice Number - " & Bill_No & "<br />Date - " & Bill_Dt & "<br />" & Remarks & "<br />Yours faithfully.<br /><b>" & HisabSys.BusinessData.Options.Company.Name & "</b><br />" & HisabSys.BusinessData.Options.Company.Address1

            Try
                Dim rpt As New HisabSys.Reports.WinTable
                With rpt
                    Try
                        ' Builds the same 20-column layout and header captions as MailBill, so a
                        ' CSV from either sender has the same shape.
                        Dim tblExl As New DataTable
                        Dim Col As New DataColumn
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colRowType" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colC1" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colC2" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "colC3" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "cx" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c1" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c2" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c3" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c4" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c5" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c6" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c7" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c8" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c9" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c10" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c11" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c12" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c13" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c14" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c15" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)

                        Dim dr As DataRow
                        dr = tblExl.NewRow
                        dr = tblExl.NewRow : dr("colRowType") = "H" : dr("colC1") = "Seller" : dr("colC2") = "Bill_No" : dr("colC3") = "Bill_Dt" : dr("cx") = "Bill_amt" : dr("c1") = "Item_nm" : dr("c2") = "Packing" : dr("c3") = "Qty" : dr("c4") = "Free" : dr("c5") = "HSN" : dr("c6") = "Batch" : dr("c7") = "ExpDt" : dr("c8") = "MRP" : dr("c9") = "TradeRt" : dr("c10") = "Rate" : dr("c11") = "I_Disc" : dr("c12") = "T_Disc" : dr("c13") = "Tax_Rate" : dr("c14") = "GST" : dr("c15") = "Amount" : tblExl.Rows.Add(dr)
                        Dim oBs As New BindingSource
                        oBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,packing,qty,freeqty,hsn,mybatch,FORMAT(expdt,'dd/MM/yyyy') AS expdt,
                        mrpall,billRate,idiscPercent,TradeDiscPercent,TaxRate,
                        TaxPercent,NetAmt from ItemLedgerForSaleBillPrint WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " order by hid")
                        If oBs.Count > 0 Then
                            Dim i As Integer = 0
                            ' The item-row mapping matches MailBill column for column. A change to
                            ' one method's mapping has to be mirrored in the other to keep the
                            ' files alike.
                            For Each Wr As DataRow In oBs.DataSource.Rows
                                dr = tblExl.NewRow
                                i = i + 1
                                dr("colRowType") = "T"
                                dr("colC1") = HisabSys.BusinessData.Options.Company.Name
                                dr("colC2") = Bill_No
                                dr("colC3") = Bill_Dt
                                dr("cx") = GrossAmt.ToString
                                dr("c1") = Wr("nm").ToString.Replace(",", " ")
                                dr("c2") = Wr("packing").ToString.Replace(",", " ")
                                dr("c3") = rpt.FormatDec(Wr("qty"), 1)
                                dr("c4") = Wr("freeqty").ToString
                                dr("c5") = Wr("hsn").ToString
                                dr("c6") = Wr("mybatch").ToString.Trim
                                dr("c7") = oLIB.Dates.DTOC(Wr("expdt")).ToString
                                dr("c8") = rpt.FormatDec(Wr("mrpall"), 2)
                                dr("c9") = rpt.FormatDec(Wr("billRate"), 2)
                                dr("c10") = rpt.FormatDec((Wr("billRate")), 2)
                                ' Negative discounts are flipped with * -1, so -2.5 becomes '2.5'.
                                ' I_Disc and T_Disc therefore never carry a minus sign.
                                If Wr("idiscPercent") < 0 Then
                                    dr("c11") = (Wr("idiscPercent") * -1).ToString
                                Else
                                    dr("c11") = Wr("idiscPercent").ToString
                                End If
                                If Wr("TradeDiscPercent") < 0 Then
                                    dr("c12") = (Wr("TradeDiscPercent") * -1).ToString
                                Else
                                    dr("c12") = Wr("TradeDiscPercent").ToString
                                End If
                                dr("c13") = rpt.FormatDec(Wr("TaxRate"), 2)
                                dr("c14") = rpt.FormatDec(Wr("TaxPercent"), 0).ToString
                                dr("c15") = rpt.FormatDec((Wr("NetAmt")), 2)
                                tblExl.Rows.Add(dr)
                            Next
                        End If
                        If tblExl Is Nothing = True Or tblExl.Rows.Count = 0 Then
                        Else
                            HisabSys.ZENVAREX.WaitWind.Stop()
                            ' Clearing the whole exports folder also removes any CSV left by
                            ' MailBill or a purchase-order call, since all CSV senders use this
                            ' folder.
                            Dim aFiles() As String = Directory.GetFiles(SystemData.Master.HisabHome & "Reports\EXPORTS\", "*.*", SearchOption.TopDirectoryOnly)
                            For Each FileLst As String In aFiles
                                File.Delete(FileLst)
                            Next
                            filename = filename.Replace(" ", "")
                            filename = filename.Replace("/", "-")
                            HisabSys.MyExcel.Exports.CSV(filename, filename & ".csv", tblExl)
                        End If

                    Catch Ex As Exception
                        ' MessageBox.Show is modal, so the failure does not reach the caller until
                        ' the user closes the 'Error in making datatable' box.
                        MessageBox.Show("Error in making datatable")
                        Throw
                    End Try
                End With
            Catch ex As Exception
                Throw
            End Try
            ' This path must name the folder that was just cleared and written. HisabHome is used
            ' as a prefix with no separator added.
            Dim AttachmentPath As String = SystemData.Master.HisabHome + "Reports\EXPORTS\"
            Mail = New MailMessage()
            Mail.From = New MailAddress("info@mailer.example")
            Mail.[To].Add(MailToOrders)
            Mail.Subject = filename
            Mail.IsBodyHtml = True
            Mail.Body = body
            ' UseDefaultCredentials is turned off before Credentials is assigned; setting it to
            ' False afterwards would null the credentials.
            smtp.UseDefaultCredentials = False
            smtp.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("InfoMailUser"), System.Configuration.ConfigurationManager.AppSettings("InfoMailPassword"))
            smtp.EnableSsl = True
            ' DeliveryMethod Network sends over an SMTP connection rather than to a pickup
            ' directory. It is also SmtpClient's default value.
            smtp.DeliveryMethod = SmtpDeliveryMethod.Network
            smtp.Port = 587
            ' If the export step did not produce this exact file, the Attachment constructor
            ' throws and no mail is sent.
            Dim attach As New Attachment(AttachmentPath + filename & ".csv", "application/octet-stream")
            Mail.Attachments.Add(attach)
            smtp.Send(Mail)
            Mail.Dispose()
        Catch ex As Exception
            ' Failures in configuration, queries, export and the SMTP exchange all end here as
            ' error 516.
            Err.Raise(516)
        End Try
    End Sub
#End Region

#Region "Mail Bill with GSTPDF attachment"

    ''' <summary>
    ''' Purpose : Mails the exported GST invoice PDF to the party's e-mail address through Gmail
    ''' </summary>
    ''' <param name="journalGUID">Need Journal GUID</param>
    Public Shared Sub MailPdfBillByHisabGmail(ByVal journalGUID As String, ByVal BsMaster As BindingSource, ByVal BsTran As BindingSource)
        ' Mails a ready-made GST invoice PDF instead of building a CSV. It reads the same header
        ' values and recipient as the bill senders and attaches GSTinvoice.pdf from the exports
        ' path. The PDF must already exist before this call; this method never creates, renames or
        ' clears it.
        Try


            Dim smtp As New SmtpClient("smtp.gmail.com")

            Dim Mail As New MailMessage()
            Dim Party = Left(HisabSys.BusinessData.Options.Company.Name, 12).ToString().Trim()
            Party = Party.Replace(" ", "")
            Party = Party.Replace("/", "")
            Party = Party.Replace("\", "")
            Dim invDate As String = ""
            invDate = VB.Day(BsMaster.Current("journal_dt"))
            invDate = invDate & "_" & VB.Month(BsMaster.Current("journal_dt"))
            invDate = invDate & "_" & VB.Year(BsMaster.Current("journal_dt"))
            Dim VoucherNO = BsMaster.Current("voucher_id").ToString().Trim()
            ' filename serves only as the subject here and is never cleaned afterwards. A '/' in
            ' voucher_id therefore stays in the subject, as in '..._S/12'.
            Dim filename = Party & "_" & invDate & "_" & VoucherNO
            Dim MailToOrders As String = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT T8 FROM accDetails WHERE accID = " & BsMaster.Current("CrAccID"), HisabSys.eConnString.BussinessOrData)
            Dim address As MailAddress
            Try
                address = New MailAddress(MailToOrders.ToString().Trim())
            Catch ex As Exception
                Exit Sub
            End Try

            Dim Amount As Decimal = 0
            Dim Bill_No As String = ""
            Dim Bill_Dt As String = ""
            Dim Billing_Dt As String = ""
            Dim Remarks As String = ""
            If Not BsMaster Is Nothing Then
                If BsMaster.Count > 0 Then
                    Amount = BsMaster.Current("dr_amt")
                    Bill_No = BsMaster.Current("voucher_id")
                    Bill_Dt = oLIB.Dates.DTOC(BsMaster.Current("journal_dt")).ToString
                    Billing_Dt = CDate(BsMaster.Current("journal_dt")).ToString(HisabSys.oLIB.Dates.Formats.yyyyMMdd)
                    Remarks = BsMaster.Current("journal_remarks")
                End If
            End If
            Dim D1 = ""
            Dim D11 = ""
            Dim AddDescription = ""
            Dim LessDescription = ""
            Dim AdjDescription = ""
            Dim AddAmt As Decimal = 0
            Dim LessAmt As Decimal = 0
            Dim AdjAmt As Decimal = 0
            Dim RoundOffAmt As Decimal = 0
            Dim GrossAmt As Decimal = 0
            If Not BsTran Is Nothing Then
                If BsTran.Count > 0 Then
                    AddAmt = BsTran.Current("AddAmt")
                    LessAmt = BsTran.Current("LessAmt")
                    AdjAmt = BsTran.Current("AdjAmt")
                    RoundOffAmt = BsTran.Current("RoundOffAmt")
                    GrossAmt = BsTran.Current("GrossAmt")
                    D1 = BsTran.Current("T1")
                    D11 = BsTran.Current("T11")
                    AddDescription = BsTran.Current("AddDescription")
                    LessDescription = BsTran.Current("LessDescription")
                    AdjDescription = BsTran.Current("AdjDescription")
                End If
            End If
            ' The body repeats the sale-bill wording, with GrossAmt taken from BsTran's current
            ' row, or 0.00 when BsTran is Nothing or empty.
            Dim body As String = "An invoice has been raised of rupees " & GrossAmt.ToString("N2") & "<br />Invoice Number - " & Bill_No & "<br />Date - " & Bill_Dt & "<br />" & Remarks & "<br />Yours faithfully.<br /><b>" & HisabSys.BusinessData.Options.Company.Name & "</b><br />" & HisabSys.BusinessData.Options.Company.Address1

            ' AttachmentPath comes from ExportsPath passed through oLIB.AddBs, not from
            ' HisabHome\Reports\EXPORTS as in the CSV senders. The PDF's location is therefore set
            ' by that option.
            Dim AttachmentPath As String = oLIB.AddBs(SystemData.Master.ExportsPath)
            Mail = New MailMessage()
            Mail.From = New MailAddress("info@mailer.example")
            Mail.[To].Add(MailToOrders)
            Mail.Subject = filename
            Mail.IsBodyHtml = True
            Mail.Body = body
            smtp.UseDefaultCredentials = False
            smtp.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("InfoMailUser"), System.Configuration.ConfigurationManager.AppSettings("InfoMailPassword"))
            smtp.EnableSsl = True
            smtp.DeliveryMethod = SmtpDeliveryMethod.Network
            smtp.Port = 587
            ' The attachment has the fixed name 'GSTinvoice.pdf', so the recipient receives that
            ' name for every bill. A missing file makes the constructor throw, and the call ends
            ' as error 516.
            Dim attach As New Attachment(AttachmentPath + "GSTinvoice.pdf", "application/octet-stream")
            Mail.Attachments.Add(attach)
            smtp.Send(Mail)
            ' Dispose closes the PDF stream held by the attachment, so another process can
            ' overwrite the file for the next invoice.
            Mail.Dispose()
        Catch ex As Exception
            Err.Raise(516)
        End Try
    End Sub


#End Region

#Region "Purchase Order"

    ''' <summary>
    ''' Purpose : Mails the purchase order's items as a CSV attachment to the vendor's e-mail address
    ''' </summary>
    ''' <param name="journalGUID">Need Journal GUID</param>
    Public Shared Sub MailPurchaseOrder(ByVal journalGUID As String)
        ' Mails a purchase order as a CSV. Unlike the bill senders, it loads its own header from
        ' PurchaseOrder by journalGUID, takes vendor details from VendorList and builds a
        ' ten-column item file. It uses the same relay host, BillMail credentials and fixed sender
        ' as MailBill.
        Try

            Dim smtp As New SmtpClient
            Dim Mail As New MailMessage()
            smtp.UseDefaultCredentials = False
            smtp.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("BillMailUser"), System.Configuration.ConfigurationManager.AppSettings("BillMailPassword"))
            smtp.Port = 587
            smtp.EnableSsl = True
            smtp.Host = "smtp.mailer-service.example"

            Dim MasterBs As New BindingSource
            Dim TrnBs As New BindingSource
            Dim AddrBs As New BindingSource
            ' Only PurchaseOrder rows with dr_side = 1 for this GUID are loaded, and
            ' MasterBs.Current is the first of them. If none match, Current is Nothing, the first
            ' field read throws, and the call ends as error 516.
            MasterBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * from PurchaseOrder WHERE dr_side = 1 AND journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID))
            TrnBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * from PurchaseOrderDetails WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID))
            Dim Party = Left(HisabSys.BusinessData.Options.Company.Name, 12).ToString().Trim()
            Party = Party.Replace(" ", "")
            Party = Party.Replace("/", "")
            Dim invDate As String = ""
            invDate = VB.Day(MasterBs.Current("journal_dt"))
            invDate = invDate & "_" & VB.Month(MasterBs.Current("journal_dt"))
            invDate = invDate & "_" & VB.Year(MasterBs.Current("journal_dt"))
            Dim VoucherNO = MasterBs.Current("voucher_id").ToString().Trim()
            Dim filename = Party & "_" & invDate & "_" & VoucherNO
            ' The same CrAccID selects both the recipient address (accDetails.T8) and, further
            ' down, the vendor record (VendorList.hID).
            Dim MailToOrders As String = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT T8 FROM accDetails WHERE accID = " & MasterBs.Current("CrAccID"), HisabSys.eConnString.BussinessOrData)
            Dim address As MailAddress
            Try
                address = New MailAddress(MailToOrders.ToString().Trim())
            Catch ex As Exception
                Exit Sub
            End Try


            Dim VoucherId As String = ""
            Dim AuthorizedBy As String = ""
            Dim b5 As String = ""
            Dim Billing_Dt As String = ""
            If Not MasterBs Is Nothing Then
                If MasterBs.Count > 0 Then
                    ' AuthorizedBy receives the DTOC form of journal_dt, and the body and every
                    ' CSV row show it under 'Date'. b5 holds journal_remarks and fills the
                    ' Narration column.
                    VoucherId = MasterBs.Current("voucher_id")
                    AuthorizedBy = oLIB.Dates.DTOC(MasterBs.Current("journal_dt")).ToString
                    Billing_Dt = CDate(MasterBs.Current("journal_dt")).ToString(HisabSys.oLIB.Dates.Formats.yyyyMMdd)
                    b5 = MasterBs.Current("journal_remarks")
                End If
            End If

            Dim VendorName As String = ""
            Dim c1 = 0
            Dim v7 As String = ""
            Dim vT11 As String = ""
            ' c1 starts as 0, so it is typed Integer. Assigning CrAccID converts it, which means a
            ' non-numeric account id throws here.
            c1 = MasterBs.Current("CrAccID")

            ' Vendor name, identifier and T11 come from the first VendorList row whose hID equals
            ' the account id. With no match they stay empty, and the body and CSV show blank
            ' vendor fields.
            AddrBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * from VendorList WHERE hID = " & c1.ToString())

            If Not AddrBs Is Nothing Then
                If AddrBs.Count > 0 Then
                    VendorName = AddrBs.Current("nm").ToString
                    v7 = AddrBs.Current("identifier").ToString
                    vT11 = AddrBs.Current("T11").ToString
                End If
            End If
            ' The body lists the vendor name, order number, date and remarks, followed by the
            ' ordering company's name and first address line.
            Dim body As String = "Purchase Order<br />To - <br />" & VendorName & "<br />Purchase Order Number - " & VoucherId & "<br />Date - " & AuthorizedBy & "<br />" & b5 & "<br />Yours faithfully.<br /><b>" & HisabSys.BusinessData.Options.Company.Name & "</b><br />" & HisabSys.BusinessData.Options.Company.Address1

            Try
                Dim rpt As New HisabSys.Reports.WinTable
                With rpt
                    Try
                        ' Ten string columns, c1 to c10, whose captions come from the header row
                        ' below: Item Name, Qty, Free, Remarks, Date, Voucher, Narration,
                        ' Supplier, Address, Customer.
                        Dim tblExl As New DataTable
                        Dim Col As New DataColumn
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c1" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c2" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c3" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c4" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c5" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c6" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c7" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c8" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c9" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c10" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)

                        Dim dr As DataRow
                        dr = tblExl.NewRow
                        dr = tblExl.NewRow : dr("c1") = "Item Name" : dr("c2") = "Qty" : dr("c3") = "Free" : dr("c4") = "Remarks" : dr("c5") = "Date" : dr("c6") = "Voucher" : dr("c7") = "Narration" : dr("c8") = "Supplier" : dr("c9") = "Address" : dr("c10") = "Customer" : tblExl.Rows.Add(dr)
                        Dim oBs As New BindingSource
                        ' Item lines come from PurchaseOrderDetails for the GUID, ordered by hid.
                        oBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,qty,freeqty,remarks from PurchaseOrderDetails WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " order by hid")
                        If oBs.Count > 0 Then
                            Dim i As Integer = 0
                            ' Each item row repeats the order's date, voucher, narration, vendor
                            ' name, vendor identifier (under 'Address') and company name (under
                            ' 'Customer'). qty and freeqty go through FormatDec with 1, and
                            ' remarks are written as text.
                            For Each Wr As DataRow In oBs.DataSource.Rows
                                dr = tblExl.NewRow
                                i = i + 1
                                dr("c1") = Wr("nm").ToString.Replace(",", " ")
                                dr("c2") = rpt.FormatDec(Wr("qty"), 1)
                                dr("c3") = rpt.FormatDec((Wr("freeqty")), 1).ToString
                                dr("c4") = Wr("remarks").ToString
                                dr("c5") = AuthorizedBy
                                dr("c6") = VoucherId
                                dr("c7") = b5
                                dr("c8") = VendorName
                                dr("c9") = v7
                                dr("c10") = HisabSys.BusinessData.Options.Company.Name
                                tblExl.Rows.Add(dr)
                            Next
                        End If
                        If tblExl Is Nothing = True Or tblExl.Rows.Count = 0 Then
                        Else
                            HisabSys.ZENVAREX.WaitWind.Stop()
                            ' Uses the same folder wipe as the bill senders. The order CSV follows
                            ' the same name pattern (company prefix, date, voucher), so a bill and
                            ' an order with equal date and voucher number produce the same file
                            ' name.
                            Dim aFiles() As String = Directory.GetFiles(SystemData.Master.HisabHome & "Reports\EXPORTS\", "*.*", SearchOption.TopDirectoryOnly)
                            For Each FileLst As String In aFiles
                                File.Delete(FileLst)
                            Next
                            ' Slashes in voucher_id become '-' here, so 'PO/7' gives '..._PO-7',
                            ' and the subject below shows this form.
                            filename = filename.Replace(" ", "")
                            filename = filename.Replace("/", "-")
                            HisabSys.MyExcel.Exports.CSV(filename, filename & ".csv", tblExl)
                        End If

                    Catch Ex As Exception
                        MessageBox.Show("Error in making datatable")
                        Throw
                    End Try
                End With
            Catch ex As Exception
                Throw
            End Try

            Dim AttachmentPath As String = SystemData.Master.HisabHome + "Reports\EXPORTS\"
            Mail = New MailMessage()
            Mail.From = New MailAddress("billtomail@mailer-service.example")
            Mail.[To].Add(MailToOrders)
            Mail.Subject = filename
            Mail.IsBodyHtml = True
            Mail.Body = body
            ' The CSV must exist under this name in Reports\EXPORTS. Attachment opens it here and
            ' holds it open until Dispose.
            Dim attach As New Attachment(AttachmentPath + filename & ".csv", "application/octet-stream")
            Mail.Attachments.Add(attach)
            smtp.Send(Mail)
            Mail.Dispose()
        Catch ex As Exception
            ' Any failure, including the table error already shown in a message box, reaches the
            ' caller only as error 516.
            Err.Raise(516)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Works like MailPurchaseOrder, with the same queries, columns and file naming, but sends
    ''' through the Gmail SMTP host using the InfoMail settings and sender. It builds the company
    ''' prefix before loading the order and also strips backslashes from it, so a '\' in the company
    ''' name cannot add a folder level to the CSV path.
    ''' </summary>
    Public Shared Sub MailPurchaseOrderByHisabGmail(ByVal journalGUID As String)
        Try

            Dim smtp As New SmtpClient("smtp.gmail.com")
            Dim Mail As New MailMessage()
            Dim Party = Left(HisabSys.BusinessData.Options.Company.Name, 12).ToString().Trim()
            Party = Party.Replace(" ", "")
            Party = Party.Replace("/", "")
            Party = Party.Replace("\", "")
            Dim MasterBs As New BindingSource
            Dim TrnBs As New BindingSource
            Dim AddrBs As New BindingSource
            ' MasterBs, TrnBs and AddrBs are new on each call, so nothing carries over between
            ' orders. The order header is the first dr_side = 1 row for the GUID.
            MasterBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * from PurchaseOrder WHERE dr_side = 1 AND journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID))
            TrnBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * from PurchaseOrderDetails WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID))

            Dim invDate As String = ""
            invDate = VB.Day(MasterBs.Current("journal_dt"))
            invDate = invDate & "_" & VB.Month(MasterBs.Current("journal_dt"))
            invDate = invDate & "_" & VB.Year(MasterBs.Current("journal_dt"))
            Dim VoucherNO = MasterBs.Current("voucher_id").ToString().Trim()
            Dim filename = Party & "_" & invDate & "_" & VoucherNO
            Dim MailToOrders As String = HisabSys.DataMaster.oSQL.Run.GetValue("SELECT T8 FROM accDetails WHERE accID = " & MasterBs.Current("CrAccID"), HisabSys.eConnString.BussinessOrData)
            Dim address As MailAddress
            Try
                address = New MailAddress(MailToOrders.ToString().Trim())
            Catch ex As Exception
                Exit Sub
            End Try


            Dim VoucherId As String = ""
            Dim AuthorizedBy As String = ""
            Dim b5 As String = ""
            Dim Billing_Dt As String = ""
            If Not MasterBs Is Nothing Then
                If MasterBs.Count > 0 Then
                    VoucherId = MasterBs.Current("voucher_id")
                    AuthorizedBy = oLIB.Dates.DTOC(MasterBs.Current("journal_dt")).ToString
                    Billing_Dt = CDate(MasterBs.Current("journal_dt")).ToString(HisabSys.oLIB.Dates.Formats.yyyyMMdd)
                    b5 = MasterBs.Current("journal_remarks")
                End If
            End If

            Dim VendorName As String = ""
            Dim c1 = 0
            Dim v7 As String = ""
            Dim vT11 As String = ""
            ' The account id read here selects the VendorList row. It is the same CrAccID that
            ' chose the recipient address above.
            c1 = MasterBs.Current("CrAccID")

            AddrBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * from VendorList WHERE hID = " & c1.ToString())

            If Not AddrBs Is Nothing Then
                If AddrBs.Count > 0 Then
                    VendorName = AddrBs.Current("nm").ToString
                    v7 = AddrBs.Current("identifier").ToString
                    vT11 = AddrBs.Current("T11").ToString
                End If
            End If
            Dim body As String = "Purchase Order<br />To - <br />" & VendorName & "<br />Purchase Order Number - " & VoucherId & "<br />Date - " & AuthorizedBy & "<br />" & b5 & "<br />Yours faithfully.<br /><b>" & HisabSys.BusinessData.Options.Company.Name & "</b><br />" & HisabSys.BusinessData.Options.Company.Address1

            Try
                Dim rpt As New HisabSys.Reports.WinTable
                With rpt
                    Try
                        Dim tblExl As New DataTable
                        Dim Col As New DataColumn
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c1" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c2" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c3" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c4" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c5" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c6" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c7" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c8" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c9" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)
                        Col = New DataColumn
                        With Col : .DataType = Type.GetType("System.String") : .ColumnName = "c10" : .AllowDBNull = True : End With : tblExl.Columns.Add(Col)

                        Dim dr As DataRow
                        dr = tblExl.NewRow
                        ' The header captions match MailPurchaseOrder exactly, so either sender
                        ' produces the same file layout.
                        dr = tblExl.NewRow : dr("c1") = "Item Name" : dr("c2") = "Qty" : dr("c3") = "Free" : dr("c4") = "Remarks" : dr("c5") = "Date" : dr("c6") = "Voucher" : dr("c7") = "Narration" : dr("c8") = "Supplier" : dr("c9") = "Address" : dr("c10") = "Customer" : tblExl.Rows.Add(dr)
                        Dim oBs As New BindingSource
                        oBs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,qty,freeqty,remarks from PurchaseOrderDetails WHERE journalGUID = " & HisabSys.oLIB.Strings.ToSave(journalGUID) & " order by hid")
                        If oBs.Count > 0 Then
                            Dim i As Integer = 0
                            For Each Wr As DataRow In oBs.DataSource.Rows
                                dr = tblExl.NewRow
                                i = i + 1
                                dr("c1") = Wr("nm").ToString.Replace(",", " ")
                                dr("c2") = rpt.FormatDec(Wr("qty"), 1)
                                ' freeqty goes through FormatDec with 1 here, whereas the bill
                                ' senders write free quantity with plain ToString.
                                dr("c3") = rpt.FormatDec((Wr("freeqty")), 1).ToString
                                dr("c4") = Wr("remarks").ToString
                                dr("c5") = AuthorizedBy
                                dr("c6") = VoucherId
                                dr("c7") = b5
                                dr("c8") = VendorName
                                dr("c9") = v7
                                dr("c10") = HisabSys.BusinessData.Options.Company.Name
                                tblExl.Rows.Add(dr)
                            Next
                        End If
                        If tblExl Is Nothing = True Or tblExl.Rows.Count = 0 Then
                        Else
                            HisabSys.ZENVAREX.WaitWind.Stop()
                            ' Sends that share one HisabHome must not overlap, because each call
                            ' empties the folder another call reads its attachment from.
                            Dim aFiles() As String = Directory.GetFiles(SystemData.Master.HisabHome & "Reports\EXPORTS\", "*.*", SearchOption.TopDirectoryOnly)
                            For Each FileLst As String In aFiles
                                File.Delete(FileLst)
                            Next
                            filename = filename.Replace(" ", "")
                            filename = filename.Replace("/", "-")
                            HisabSys.MyExcel.Exports.CSV(filename, filename & ".csv", tblExl)
                        End If

                    Catch Ex As Exception
                        MessageBox.Show("Error in making datatable")
                        Throw
                    End Try
                End With
            Catch ex As Exception
                Throw
            End Try

            Dim AttachmentPath As String = SystemData.Master.HisabHome + "Reports\EXPORTS\"
            Mail = New MailMessage()
            Mail.From = New MailAddress("info@mailer.example")
            Mail.[To].Add(MailToOrders)
            Mail.Subject = filename
            Mail.IsBodyHtml = True
            Mail.Body = body
            ' Credentials and SSL are set after the message is built and before Send. Among these
            ' settings, only the order of UseDefaultCredentials relative to Credentials matters.
            smtp.UseDefaultCredentials = False
            smtp.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("InfoMailUser"), System.Configuration.ConfigurationManager.AppSettings("InfoMailPassword"))
            smtp.EnableSsl = True
            smtp.DeliveryMethod = SmtpDeliveryMethod.Network
            smtp.Port = 587
            ' The attachment path and name mirror the export call above. Renaming one without the
            ' other makes this constructor throw.
            Dim attach As New Attachment(AttachmentPath + filename & ".csv", "application/octet-stream")
            Mail.Attachments.Add(attach)
            smtp.Send(Mail)
            ' Dispose releases the CSV so a later call can delete it from the shared folder.
            Mail.Dispose()
        Catch ex As Exception
            ' Every failure past the address check, including the table error already shown to the
            ' user, reaches the caller as error 516.
            Err.Raise(516)
        End Try
    End Sub
End Class
End Namespace
