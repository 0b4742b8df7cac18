' Builds a PDF of the GST sales invoice for the selected bill from the GSTinvoice.rpt report.
' CreatePdfBill checks the bill and loads its item lines. It then gathers company details, account
' balances, creator details and last-receipt details into an ordered parameter list. It renders
' two QR images to PNG files, one of them through SaveQRtoPNG, and passes the list to ExportToPdf
' with a selection formula on the bill's journal ID. CreateQRCodeBarCode, SHA256 and
' GetFinancialYear work on their arguments alone and share no state with it.
Imports HisabSys.oLIB.Publics.Sign
Imports HisabSys.oLIB.Publics
Imports HisabSys.SystemData
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.File
Imports HisabSys.oLIB
Imports HisabSys.oLIB.Sql
Imports HisabSys
Imports HisabSAP.Reports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting.BarCode
Imports HisabGST.HisabError

Namespace HisabGST
Partial Public Class SalesGST
    Inherits HisabSys.oFormBase


    Private Sub CreatePdfBill()
        ' When the report file is absent the method returns silently, with no message and no query
        ' run.
        If System.IO.File.Exists(AddBs(Master.ReportsPath) & "GSTinvoice.rpt") Then
            Dim grsSales As Decimal = 0D
            grsSales = Val(txtGrossSales.Value)
            ' A bill is exported only when a current row exists, its CrAccID is positive and the
            ' gross sales box parses to more than zero; Val yields 0 for non-numeric text, so such
            ' text is rejected too.
            If obs.Count > 0 Then
                If obs.Current!CrAccID <= 0 Then MessageBox.Show("No record") : Exit Sub
                If grsSales <= 0 Then MessageBox.Show("Bill value zero") : Exit Sub
            Else
                MessageBox.Show("No record") : Exit Sub
            End If

            ' Item lines of this bill are matched by journalGUID and ordered by hID, so they print
            ' in entry order.
            obsReportItemLedger.DataSource = oSQL.openQuery("select * from ItemLedgerForSaleBillPrint WHERE journalGUID = " & obs.Current!journalGUID.ToString.ToSave & " Order by hID", eConnString.BussinessOrData)

            ' For business type 12 the three balances are computed here as well; the block inside
            ' Try computes them again before they are added to the list.
            If oOPTION1.BusinessType = 12 Then
                Dim tbl As DataTable = Nothing
                ' The HAVING clause returns no row when the total is zero or negative, so a
                ' customer whose entries sum to -500 gets a previous due of 0. CDate of the long
                ' date string drops the time part, and the strict less-than excludes entries dated
                ' on the bill day.
                tbl = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current!CrAccID.ToString & " AND journal_dt < " & CDate(obs.Current!journal_dt.ToLongDateString).ToSaveSql & " having sum(amount)>0")
                If tbl.Rows.Count > 0 Then
                    nPreviousDue = tbl.Rows(0)!amount
                Else
                    nPreviousDue = 0D
                End If
                tbl = Nothing
                tbl = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current!CrAccID.ToString & " AND journal_dt <= " & CDate(obs.Current!journal_dt.ToLongDateString).ToSaveSql & " having sum(amount)>0")
                If tbl.Rows.Count > 0 Then
                    nLedgerBal = tbl.Rows(0)!amount
                Else
                    nLedgerBal = 0D
                End If
                tbl = Nothing
                ' The day's payment is the sum of 'Receive' entries on the debit side credited to
                ' this customer on the bill date; the result is 0 when the sum is not positive.
                tbl = oSQL.openQuery("select sum(amount) as amount from AccountsLedger where EntryType='Receive' and dr_side = 1 and CrAccID = " & obs.Current!CrAccID.ToString & " AND journal_dt = " & CDate(obs.Current!journal_dt.ToLongDateString).ToSaveSql & " having sum(amount)>0")
                If tbl.Rows.Count > 0 Then
                    nTodaysPayment = tbl.Rows(0)!amount
                Else
                    nTodaysPayment = 0D
                End If
                tbl = Nothing
            End If

            Try
                If obs.Count > 0 Then
                    ' Items are read by position, as the ordinal comments below mark. The list
                    ' holds 14 entries in a fixed order, so inserting one shifts every later
                    ' position.
                    Dim arylist As New ArrayList
                    Dim dtot As Decimal = 0D
                    If grsSales.ToString.Length > 0 Then
                        obsCompany.DataSource = oSQL.openQuery("SELECT * FROM company")
                        arylist.Add(obsCompany.Current!add2.ToString)
                        arylist.Add(obsCompany.Current!add3.ToString)
                        arylist.Add(obsCompany.Current!dl_no.ToString)
                        arylist.Add(obsCompany.Current!reg_no.ToString) '4th
                        arylist.Add(obsCompany.Current!tin.ToString) '5th
                        ' The control is 150 by 150 pixels, and that size is the size of the PNG
                        ' it is drawn into below.
                        Dim barCodeText As BarCodeControl = New BarCodeControl()
                        barCodeText.Size = New Size(150, 150)
                        barCodeText.AutoModule = True
                        barCodeText.ShowText = False

                        Dim CompanyName As String = obsCompany.Current!co_nm.ToString.ToUpper.Trim
                        Dim billdt As Date = obs.Current!journal_dt
                        ' The QR text joins company name, voucher ID, short bill date and gross
                        ' amount with " :: ". Math.Round rounds half to even, so with DecimalAmt 2
                        ' a GrossAmt of 1234.567 becomes 1234.57 and 2.345 becomes 2.34.
                        barCodeText.Text = CompanyName & " :: " & obs.Current!voucher_id.ToString.ToUpper.Trim & " :: " & billdt.ToShortDateString.ToString.ToUpper.Trim & " :: " & Math.Round(obs1.Current!GrossAmt, oOPTION1.DecimalAmt).ToString() '6th

                        ' Byte compaction accepts the mixed letters, digits and separators of the
                        ' text above, and AutoVersion lets the generator choose the symbol size.
                        Dim u As New QRCodeGenerator
                        barCodeText.Symbology = u
                        u.CompactionMode = QRCodeCompactionMode.Byte
                        u.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.Q
                        u.Version = QRCodeVersion.AutoVersion
                        Dim bitmap As New Bitmap(barCodeText.Width, barCodeText.Height)
                        barCodeText.DrawToBitmap(bitmap, barCodeText.ClientRectangle)
                        Dim g As Graphics = Graphics.FromImage(bitmap)
                        Dim bkImage As String
                        bkImage = ""
                        ' The file name is fixed, so each export overwrites the previous image.
                        ' HisabHome must end with a path separator for the file to land inside its
                        ' photos folder.
                        bkImage = Master.HisabHome & "photos\zenlalor.png"
                        bitmap.Save(bkImage, Imaging.ImageFormat.Png)
                        g.Dispose()
                        bitmap.Dispose()
                        barCodeText.Dispose()
                        arylist.Add(bkImage)

                        Dim E_Invoice_QR As String
                        E_Invoice_QR = ""
                        ' The T2 text of the bill's item rows, trimmed, is drawn as the second QR
                        ' image; an exception raised here or in SaveQRtoPNG ends in the Catch
                        ' below.
                        E_Invoice_QR = oSQL.Run.GetValue("Select ltrim(rtrim(T2)) From ItemLedgerForSaleBillPrint where journalGUID = " & obs.Current!journalGUID.ToString.ToSave)
                        E_Invoice_QR = SaveQRtoPNG(E_Invoice_QR)
                        arylist.Add(E_Invoice_QR)

                        Dim billAmt As Decimal = 0D
                        billAmt = oSQL.Run.GetValue("Select dr_amt From journal where hID = " & obs.Current!hID.ToString, eConnString.BussinessOrData)

                        ' Ledger balance uses less-than-or-equal on the bill date while previous
                        ' due below uses strict less-than, so the two differ by entries dated at
                        ' the bill date.
                        tblCommAgent = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current!CrAccID.ToString & " AND journal_dt <= " & CDate(obs.Current!journal_dt.ToLongDateString).ToSaveSql & " having sum(amount)>0")
                        If tblCommAgent.Rows.Count > 0 Then
                            nLedgerBal = tblCommAgent.Rows(0)!amount
                        Else
                            nLedgerBal = 0D
                        End If
                        tblCommAgent = Nothing
                        tblCommAgent = oSQL.openQuery("select SUM(amount) as amount FROM journal WHERE DrAccID = " & obs.Current!CrAccID.ToString & " AND journal_dt < " & CDate(obs.Current!journal_dt.ToLongDateString).ToSaveSql & " having sum(amount)>0")
                        If tblCommAgent.Rows.Count > 0 Then
                            nPreviousDue = tblCommAgent.Rows(0)!amount
                        Else
                            nPreviousDue = 0D
                        End If
                        tblCommAgent = Nothing
                        tblCommAgent = oSQL.openQuery("select sum(amount) as amount from AccountsLedger where EntryType='Receive' and dr_side = 1 and CrAccID = " & obs.Current!CrAccID.ToString & " AND journal_dt = " & CDate(obs.Current!journal_dt.ToLongDateString).ToSaveSql & " having sum(amount)>0")
                        If tblCommAgent.Rows.Count > 0 Then
                            nTodaysPayment = tblCommAgent.Rows(0)!amount
                        Else
                            nTodaysPayment = 0D
                        End If
                        tblCommAgent = Nothing
                        ' These three entries take positions 8, 9 and 10 in the list, after the
                        ' two image paths.
                        arylist.Add(nLedgerBal)
                        arylist.Add(nPreviousDue)
                        arylist.Add(nTodaysPayment)

                        Dim user_id As Integer = 0
                        user_id = oSQL.Run.GetValue("Select create_user From journal where hID = " & obs.Current!hID.ToString, eConnString.BussinessOrData)
                        Dim create_Time As Date
                        create_Time = Now
                        create_Time = oSQL.Run.GetValue("Select createTime From journal where hID = " & obs.Current!hID.ToString, eConnString.BussinessOrData)

                        Dim created_by As String
                        created_by = ""
                        created_by = oSQL.Run.GetValue("Select user_name From usr where user_id = " & user_id.ToString, eConnString.User)

                        Dim created_info As String
                        created_info = ""
                        ' The creator text is "name :: short time", left empty when the user name
                        ' lookup returns nothing.
                        If String.IsNullOrEmpty(created_by) Or String.IsNullOrEmpty(create_Time.ToString) Then
                            created_info = ""
                        Else
                            created_info = created_by.ToString.Trim & " :: " & create_Time.ToShortTimeString.ToString
                        End If
                        arylist.Add(created_info)
                        ' The latest 'Receive' or 'Journal' entry credited to this customer, by
                        ' journal date, supplies the last-receipt date, amount and remarks.
                        Using tbl_lastReceipt As DataTable = oSQL.openQuery("select top(1) journal_dt,dr_amt,journal_remarks from journal where CrAccID=" & obs.Current!CrAccID.ToString & " and (entryScreen='Receive' or entryScreen='Journal') order by journal_dt desc")
                            If tbl_lastReceipt.Rows.Count > 0 Then
                                lastReceivedDt = tbl_lastReceipt.Rows(0)!journal_dt.ToString
                                lastReceiveAmt = Val(tbl_lastReceipt.Rows(0)!dr_amt.ToString)
                                journalRemarks = tbl_lastReceipt.Rows(0)!journal_remarks.ToString
                            Else
                                ' Without such an entry the current time stands in as the date,
                                ' with amount 0 and empty remarks.
                                lastReceivedDt = Now
                                lastReceiveAmt = 0D
                                journalRemarks = ""
                            End If
                        End Using
                        arylist.Add(lastReceivedDt)
                        arylist.Add(lastReceiveAmt)
                        arylist.Add(journalRemarks)
                        ' SetDefault runs first so the later settings override its defaults rather
                        ' than being reset by it.
                        Dim xCrystal As New sCrystalAttribs
                        xCrystal.SetDefault()
                        xCrystal.WinTitle = "Sales"
                        xCrystal.DisplayGroupTree = False
                        xCrystal.ShowGroupTreeButton = False
                        ' The selection formula restricts the report to item rows whose journalID
                        ' equals this bill's hID.
                        ExportToPdf("GSTinvoice.rpt", xCrystal, "", "", "{ItemLedgerForSaleBillPrint.journalID} = " & obs.Current!hID.ToString, arylist, Nothing)
                    Else
                        MessageBox.Show("No record")
                    End If
                Else
                    MessageBox.Show("No record")
                End If
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns a new report barcode of 400 by 150 with a QR symbology; the caller must place it on
    ''' a report band.
    ''' </summary>
    Public Function CreateQRCodeBarCode(BarCodeText As String) As XRBarCode
        Dim qrCodeBarCode As XRBarCode = New XRBarCode()
        qrCodeBarCode.Symbology = New QRCodeGenerator()
        qrCodeBarCode.Text = BarCodeText
        qrCodeBarCode.Width = 400
        qrCodeBarCode.Height = 150
        qrCodeBarCode.AutoModule = True
        ' Numeric compaction is set here, unlike the byte mode used for the PNG images in this
        ' class.
        CType(qrCodeBarCode.Symbology, QRCodeGenerator).CompactionMode = QRCodeCompactionMode.Numeric
        CType(qrCodeBarCode.Symbology, QRCodeGenerator).ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.Q
        CType(qrCodeBarCode.Symbology, QRCodeGenerator).Version = QRCodeVersion.AutoVersion
        Return qrCodeBarCode
    End Function

    ''' <summary>
    ''' Hashes the ASCII bytes of the text and returns the digest as lowercase hex. Characters
    ''' outside ASCII become '?', so two inputs differing only there hash alike.
    ''' </summary>
    Private Function SHA256(content As String) As String
        Dim sha256Provider As System.Security.Cryptography.SHA256 = New System.Security.Cryptography.SHA256CryptoServiceProvider()
        Dim result As Byte() = sha256Provider.ComputeHash(System.Text.Encoding.ASCII.GetBytes(content))
        Dim sb As String = Nothing
        ' Each of the 32 digest bytes adds two hex digits, giving 64 characters even for empty
        ' input. Adding to a string that starts as Nothing works because VB treats Nothing as
        ' empty in concatenation.
        For Each b As Byte In result
            sb += b.ToString("x2")
        Next
        Return sb
    End Function

    ''' <summary>
    ''' Financial years run April to March and are labelled as the start year plus the end year's
    ''' last two digits.
    ''' </summary>
    Private Function GetFinancialYear(content As Date) As String
        Dim strFinancialYear As String = ""
        Dim y As Integer = 0

        y = Year(content)
        ' With y = 2024, months 1 to 3 give "2023-24", and months 4 to 12 give "2024-25".
        If Month(content) <= 3 Then
            strFinancialYear = (y - 1).ToString & "-" & y.ToString.Substring(2)
        Else
            strFinancialYear = y.ToString & "-" & (y + 1).ToString.ToString.Substring(2)
        End If
        Return strFinancialYear.Trim
    End Function

    ''' <summary>
    ''' Draws the trimmed text as a 150 by 150 byte-mode QR code and saves it as a PNG; the saved
    ''' path is returned.
    ''' </summary>
    Private Function SaveQRtoPNG(IRN As String) As String
        Dim barCodeText As BarCodeControl = New BarCodeControl()
        barCodeText.Size = New Size(150, 150)
        barCodeText.AutoModule = True
        barCodeText.ShowText = False
        barCodeText.Text = IRN.Trim
        Dim u As New QRCodeGenerator
        barCodeText.Symbology = u
        u.CompactionMode = QRCodeCompactionMode.Byte
        u.ErrorCorrectionLevel = QRCodeErrorCorrectionLevel.Q
        u.Version = QRCodeVersion.AutoVersion
        Dim bitmap As New Bitmap(barCodeText.Width, barCodeText.Height)
        barCodeText.DrawToBitmap(bitmap, barCodeText.ClientRectangle)
        Dim g As Graphics = Graphics.FromImage(bitmap)
        Dim bkImage As String
        bkImage = ""
        ' The trimmed text becomes the file name, so equal inputs overwrite the same file.
        ' Characters not allowed in file names make Save throw.
        bkImage = Master.HisabHome & "photos\" & IRN.Trim & ".png"
        bitmap.Save(bkImage, Imaging.ImageFormat.Png)
        g.Dispose()
        bitmap.Dispose()
        barCodeText.Dispose()
        Return bkImage.Trim
    End Function

End Class
End Namespace
