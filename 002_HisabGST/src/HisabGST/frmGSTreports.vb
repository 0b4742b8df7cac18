Imports System.IO
Imports HisabSys
Imports System.Runtime.InteropServices
Imports HisabSys.Controls
Imports Microsoft.Office.Interop
Imports HisabSys.ZENVAREX
Imports HisabSys.MyExcel
Imports HisabSys.MyExcel.Exports
Imports HisabGST.HisabError


Namespace HisabGST
Public Class frmGSTreports
    Private _myDateFrom As String
    Private _myDateTo As String

    Public Property myDateFrom() As String
        Get
            Return _myDateFrom
        End Get
        Set(ByVal value As String)
            _myDateFrom = value
        End Set
    End Property

    Public Property myDateTo() As String
        Get
            Return _myDateTo
        End Get
        Set(ByVal value As String)
            _myDateTo = value
        End Set
    End Property

    Dim oLookList1 As New oLookList
    Dim datatableMain As New DataTable

    Private Sub frmGSTreports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oAEM1.CancelByEsc = True
            Me.CancelButton = btnExit

            With cboCrAc
                .DataSource = oSQL.openQuery("SELECT DISTINCT (left(DATENAME(MONTH,journal_dt),3) +' '+ Str(YEAR(journal_dt),4,0)) AS cMonth," &
                               "(Str(YEAR(journal_dt),4,0) +REPLACE(STR(month(journal_dt), 2), SPACE(1), '0')) as ym FROM Sales order by ym", eConnString.BussinessOrData, -100)
                .DisplayMember = "cMonth"
                .ValueMember = "ym"
                .SelectedIndex = -1
            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnPrintGSTR1_Click(sender As Object, e As EventArgs) Handles btnPrintGSTR1.Click, ListBoxGstr1.DoubleClick
        Dim oCryAttrib As New sCrystalAttribs
        oCryAttrib.SetDefault()
        oCryAttrib.WinTitle = "GSTR"
        oCryAttrib.DisplayGroupTree = False
        oCryAttrib.ShowGroupTreeButton = False
        Dim dateFrom As Date = Nothing
        Dim dateTo As Date = Nothing

        ''''''''''''''''''''''''''''''select the month'''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim dt As Date = Now
        Dim frm As New MonthPicker()
        frm.ShowDialog()
        frm.Dispose()
        dt = frm.myChoice


        Dim strDate As Date = #1/1/2099# 'indicating the date
        Dim irString As Integer = DateTime.Compare(strDate, dt)
        ''''''''''''''''''''''''''''get the first and last date of the month'''''''''''''''''''''''''''''''''
        Dim lastDate As Integer = DateTime.DaysInMonth(dt.Year, dt.Month)
        Dim CDate3 As New DateTime(dt.Year, dt.Month, 1)
        Dim CDate4 As New DateTime(dt.Year, dt.Month, lastDate)
        dateFrom = CDate3
        dateTo = CDate4

        Dim myArray As New ArrayList
        myArray.Add(dateFrom)
        myArray.Add(dateTo)

        Try
            Select Case ListBoxGstr1.SelectedIndex
                Case 0 'GSTR3b summary
                    Try
                        If ListBoxGstr1.SelectedIndex = 0 Then
                            HisabSAP.Reports.Preview("GSTR3B.rpt", oCryAttrib, "", myArray, Nothing)
                            Me.Focus()
                        End If
                    Catch ex As Exception

                    End Try
                Case 1 'Purchase Summary
                    HisabSAP.Reports.Preview("GSTR2.rpt", oCryAttrib, "{Bill_Wise_TAX_Details.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(dateFrom) & ") AND {Bill_Wise_TAX_Details.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(dateTo) & ")" + " AND {Bill_Wise_TAX_Details.EntryType}='Purchase' ", myArray, Nothing)
                    Me.Focus()
                Case 2 'Purchase Details
                    HisabSAP.Reports.Preview("GSTR2details.rpt", oCryAttrib, "{Bill_Wise_TAX_Details.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(dateFrom) & ") AND {Bill_Wise_TAX_Details.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(dateTo) & ")" + " AND {Bill_Wise_TAX_Details.EntryType}='Purchase' ", myArray, Nothing)
                    Me.Focus()
                Case 3 'Gst Sales Details
                    HisabSAP.Reports.Preview("GSTR1SalesDetails.rpt", oCryAttrib, "{Bill_Wise_TAX_Details.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(dateFrom) & ") AND {Bill_Wise_TAX_Details.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(dateTo) & ")" + " AND {Bill_Wise_TAX_Details.EntryType}='Sales' ", myArray, Nothing)
                    Me.Focus()
                Case 4
                    Dim strCust As String = ""
                    strCust = ShowCustomerList()
                    If Len(strCust) > 0 Then
                        HisabSAP.Reports.Preview("GSTR1SalesDetails.rpt", oCryAttrib, "{Bill_Wise_TAX_Details.journal_dt} >= DateTime(" & oLIB.Dates.ToSaveSql(dateFrom) & ") AND {Bill_Wise_TAX_Details.journal_dt} <= DateTime(" & oLIB.Dates.ToSaveSql(dateTo) & ")" + " AND {Bill_Wise_TAX_Details.EntryType}='Sales' " +
                                            " AND {Bill_Wise_TAX_Details.DrAccID}=" & strCust, myArray, Nothing)

                    Else
                        MessageBox.Show("No customer selected")
                    End If

                    Me.Focus()

                Case 5
                    'HSN wise purchase
                    Dim FromDate As Date = oOPTION1.MyFromDt
                    Dim ToDate As Date = oOPTION1.MyToDt
                    ZENVAREX.DialogTo.Periodx(FromDate, ToDate, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)
                    'delete previous files
                    Dim location1 As String = HisabSys.SystemData.Master.HisabHome & "Reports\EXPORTS\"
                    Dim fileList1 As String() = Directory.GetFiles(location1, "*.*", SearchOption.TopDirectoryOnly)
                    For Each listFile As String In fileList1
                        File.Delete(listFile)
                    Next
                    datatableMain = oSQL.openQuery("select hsn, sum(totSaleQty) as Qty, 'UNIT' as Unit,max(TaxPercent) as Taxpercent ,sum(TaxableAmt) as TaxableAmt, 
                                        sum(TaxAmt) as TaxAmt, sum(CGST) as CGST, sum(SGST) as SGST, sum(IGST) IGST, sum(TaxableAmt+TaxAmt) as TotalAmt
                                        from GSTR2 where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " group by hsn", eConnString.BussinessOrData, -100)
                    'export to CSV Reports
                    Me.Focus()
                    If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
                    Else
                        CSV("HSNwiseb2b", "HSNwiseb2b.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
                    End If
                    Me.Focus()

            End Select
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub BtnExit2_Click(sender As Object, e As EventArgs) Handles BtnExit1.Click
        Me.Close()
    End Sub
    Private Function ShowMFGList() As String
        Try
            Dim frm As New frmMFG_List
            frm.ShowDialog()
            frm.Dispose()
            Return frm.myChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function

    Private Function ShowMultiMFGList() As String
        Try
            Dim frm As New frmMFG_MultiList
            frm.ShowDialog()
            frm.Dispose()
            Return frm.myChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function

    Private Sub ListBoxGstr1_KeyDown(sender1 As Object, e As KeyEventArgs) Handles ListBoxGstr1.KeyDown
        Try
            If e.KeyCode = Keys.Return Then
                btnPrintGSTR1.PerformClick()
            End If
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmGSTreports_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub ReleaseObject(ByVal o As Object)
        Try
            While System.Runtime.InteropServices.Marshal.ReleaseComObject(o) > 0
            End While
        Catch
        Finally
            o = Nothing
        End Try
    End Sub
    Private Sub CButton6_Click(sender1 As Object, e As EventArgs) Handles btnCheck.Click
        Try
            Dim frm As New CheckGSTN
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub ConvertToCsv(ByVal path As String, ByVal filename As String, ByVal extension As String)
        Dim excelApp As New Excel.Application()
        Dim excelCsv As Excel.Workbook = excelApp.Workbooks.Open(path & filename & "." & extension)
        excelCsv.SaveAs(path & filename & ".csv", FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlCSV)
        excelCsv.Close()
        excelApp.Quit()
    End Sub

    Public Sub CloseExcelFile()
        Dim ProcApp() As Process = System.Diagnostics.Process.GetProcessesByName("EXCEL")
        For Each p As Process In ProcApp
            p.Kill()
            Exit For
        Next
    End Sub

    Private Sub btnExportCSV_Click(sender As Object, e As EventArgs) Handles btnExportCSV.Click
        'prepare for export
        oSQL.Run.NonQuery("UPDATE acclist SET GSTNDT='2017-07-01 12:00:00 AM' WHERE GSTNDT is null AND GSTN IS NOT NULL AND LEN(LTRIM(RTRIM(GSTN))) = 15", 5000)
        Dim location As String = HisabSys.SystemData.Master.HisabHome & "Reports\EXPORTS\"
        Dim fileList As String() = Directory.GetFiles(location, "*.*", SearchOption.TopDirectoryOnly)
        For Each listFile As String In fileList
            File.Delete(listFile)
        Next
        Dim path As String = ""
        path = HisabSys.SystemData.Master.HisabHome & "Documents\"
        Dim filename As String = ""
        Dim source As String = ""
        Dim tmpMonth As String
        Dim tmpYear As String

        If cboCrAc.SelectedIndex < 0 Then
            MessageBox.Show("Choose Period")
            Exit Sub
        End If

        If Len(cboCrAc.SelectedValue.ToString) = 6 Then
            tmpYear = cboCrAc.SelectedValue.ToString.Substring(0, 4)
            tmpMonth = cboCrAc.SelectedValue.ToString.Substring(4, 2)
            '!! B2B
            filename = "b2b.csv"
            source = path & filename
            ExportB2bToCSV(filename, tmpMonth, tmpYear)

            filename = "b2b1.csv"
            source = path & filename
            ExportB2b1ToCSV(filename, tmpMonth, tmpYear)

            '!! B2CS
            filename = "b2cs.csv"
            source = path & filename
            ExportB2csToCSV(filename, tmpMonth, tmpYear)

            filename = "b2cs1.csv"
            source = path & filename
            ExportB2cs1ToCSV(filename, tmpMonth, tmpYear)

            filename = "b2csLessAllSalesReturn.csv"
            source = path & filename
            ExportB2cs2ToCSV(filename, tmpMonth, tmpYear)

            '!! CDNR
            filename = "cdnr.csv"
            source = path & filename
            ExportCDNRToCSV(filename, tmpMonth, tmpYear)

            filename = "debitnote.csv"
            source = path & filename
            ExportDebitNoteToCSV(filename, tmpMonth, tmpYear)

            filename = "docs.csv"
            source = path & filename
            ExportDOCStoCSV(filename, tmpMonth, tmpYear)

            filename = "HSNComb.csv"
            source = path & filename
            ExportHSNCombToCSV(filename, tmpMonth, tmpYear)

            MessageBox.Show("Completed successfully")

            Exit Sub
        End If

    End Sub
    Private Sub ExportB2bToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try

            datatableMain = oSQL.openQuery("select gstn as 'GSTIN/UIN of Recipient',nm as 'Receiver Name',ltrim(rtrim(voucher_id)) as 'Invoice Number',CONVERT(NVARCHAR, journal_dt, 106) as 'Invoice date',grossamt as 'Invoice Value',StateName as 'Place Of Supply','N' as 'Reverse Charge','' as 'Applicable % of Tax Rate','Regular B2B' as 'Invoice Type','' as 'E-Commerce GSTIN',taxpercent as Rate,sum(taxableamt) as 'Taxable Value',sum(CessAmt + AddlCessAmt) as 'Cess Amount'  from GSTR1 where year(journal_dt)=" + tmpYear + " and month(journal_dt)=" + Val(tmpMonth).ToString + " and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT GROUP BY gstn,nm,voucher_id,journal_dt,grossamt,taxpercent,StateName order by journal_dt,voucher_id", eConnString.BussinessOrData, -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("b2b", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportB2b1ToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select gstn as 'GSTIN/UIN of Recipient',nm as 'Receiver Name',ltrim(rtrim(voucher_id)) as 'Invoice Number',CONVERT(NVARCHAR, journal_dt, 106) as 'Invoice date',ROUND(MAX(A.InvoiceValue),0) as 'Invoice Value',StateName as 'Place Of Supply','N' as 'Reverse Charge','' as 'Applicable % of Tax Rate','Regular B2B' as 'Invoice Type','' as 'E-Commerce GSTIN',taxpercent as Rate,sum(taxableamt) as 'Taxable Value',sum(CessAmt + AddlCessAmt) as 'Cess Amount'  from GSTR1  LEFT OUTER JOIN (SELECT SUM(TaxableAmt + TaxableAmt * TaxPercent * 0.01) AS InvoiceValue, JournalID
                                           FROM dbo.GSTR1 AS GSTR1_2
                                           GROUP BY JournalID) AS A ON dbo.GSTR1.JournalID = A.JournalID
                                            where year(journal_dt)=" + tmpYear + " and month(journal_dt)=" + Val(tmpMonth).ToString + " and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT GROUP BY gstn,nm,voucher_id,journal_dt,grossamt,taxpercent,StateName order by journal_dt,voucher_id", eConnString.BussinessOrData, -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("b2b1", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportB2csToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        'NON GSTN
        Try
            datatableMain = oSQL.openQuery("select 'OE' as Type,'19-West Bengal' as 'Place Of Supply',taxpercent as Rate,'' as 'Applicable % of Tax Rate',sum(taxableamt) as 'Taxable Value',sum(CessAmt + AddlCessAmt) as 'Cess Amount','' as 'E-Commerce GSTIN' from GSTR1 where year(journal_dt)=" + tmpYear + " and month(journal_dt)=" + Val(tmpMonth).ToString + " and (GSTN IS NULL or len(LTRIM(RTRIM(GSTN)))=0 OR len(LTRIM(RTRIM(GSTN)))<>15 OR GSTNDT IS NULL OR GSTNDT>journal_dt) GROUP BY taxpercent order by taxpercent", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("b2cs", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub
    Private Sub ExportB2cs1ToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select 'OE' as Type,'19-West Bengal' as 'Place Of Supply',taxpercent as Rate,'' as 'Applicable % of Tax Rate',sum(taxableamt) as 'Taxable Value',sum(CessAmt) as 'Cess Amount','' as 'E-Commerce GSTIN' from (select journal_dt,TaxableAmt,TaxPercent,(CessAmt + AddlCessAmt) AS CessAmt from GSTR1 where year(journal_dt)=" + tmpYear + " and month(journal_dt)=" + Val(tmpMonth).ToString + " and (GSTN IS NULL or len(LTRIM(RTRIM(GSTN)))=0 OR len(LTRIM(RTRIM(GSTN)))<>15 OR GSTNDT IS NULL OR GSTNDT>journal_dt) union all Select journal_dt,TaxableAmt,TaxPercent,(CessAmt + AddlCessAmt) as CessAmt from GSTR1Return where year(journal_dt)=" + tmpYear + " And month(journal_dt)=" + Val(tmpMonth).ToString + " and (GSTN IS NULL or len(LTRIM(RTRIM(GSTN)))=0 OR len(LTRIM(RTRIM(GSTN)))<>15 OR GSTNDT IS NULL OR GSTNDT>journal_dt)) a  GROUP BY taxpercent order by taxpercent", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("b2cs1", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportB2cs2ToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select 'OE' as Type,'19-West Bengal' as 'Place Of Supply',taxpercent as Rate,'' as 'Applicable % of Tax Rate',sum(taxableamt) as 'Taxable Value',sum(CessAmt) as 'Cess Amount','' as 'E-Commerce GSTIN' from (select TaxableAmt,TaxPercent,(CessAmt + AddlCessAmt) as CessAmt from GSTR1 where year(journal_dt)=" + tmpYear + " and month(journal_dt)=" + Val(tmpMonth).ToString + " and (GSTN IS NULL or len(LTRIM(RTRIM(GSTN)))=0 OR len(LTRIM(RTRIM(GSTN)))<>15 OR GSTNDT IS NULL OR GSTNDT>journal_dt) union all Select TaxableAmt,TaxPercent, (CessAmt + AddlCessAmt) as CessAmt from GSTR1Return where year(journal_dt)=" + tmpYear + " And month(journal_dt)=" + Val(tmpMonth).ToString + " ) a  GROUP BY taxpercent order by taxpercent", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("b2csLessAllSalesReturn", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportHSNToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select GSTR1.HSN,ItemHSN.description as 'Description','UNT-UNITS' as 'UQC',sum(totSaleQty) as 'Total Quantity',round(SUM(TaxableAmt+TaxAmt+CessAmt+AddlCessAmt),2) as 'Total Value', round(sum(taxableamt),2) As 'Taxable Value',round(SUM(IGST),2) as 'Integrated Tax Amount',round(SUM(CGST),2) As 'Central Tax Amount',round(SUM(SGST),2) As 'State/UT Tax Amount','' as 'Cess Amount' from GSTR1 left outer join ItemHSN on gstr1.hsn=ItemHSN.hsn where year(journal_dt)=" + tmpYear + " And month(journal_dt)=" + Val(tmpMonth).ToString + " Group by GSTR1.hsn,TaxPercent,ItemHSN.description order by GSTR1.hsn", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("HSN", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportHSNReturnToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select a.HSN,ItemHSN.description as 'Description','UNT-UNITS' as 'UQC',sum(totSaleQty) as 'Total Quantity',SUM(TOTVAL) as 'Total Value', sum(taxableamt) As 'Taxable Value',round(SUM(IGST),2) as 'Integrated Tax Amount',SUM(CGST) As 'Central Tax Amount',SUM(SGST) As 'State/UT Tax Amount','' as 'Cess Amount' from( Select TaxPercent,itemcode As 'HSN',sum(totSaleQty) as totSaleQty,sum(taxableamt)+(sum(taxableamt)*max(TaxPercent)*0.01) as 'TOTVAL', sum(taxableamt) As taxableamt, CASE When sum(taxableamt) * max(TaxPercent) * 0.01 = 0 Then 0 Else (sum(taxableamt)*max(TaxPercent)*0.01)/2 End As CGST, CASE WHEN sum(taxableamt)*max(TaxPercent)*0.01 = 0 THEN 0 ELSE (sum(taxableamt)*max(TaxPercent)*0.01)/2 END AS SGST from GSTR1Return where year(journal_dt)=" + tmpYear + " And month(journal_dt)=" + Val(tmpMonth).ToString + " Group BY itemcode,TaxPercent) as a left outer join ItemHSN on a.hsn=ItemHSN.hsn  group by a.hsn order by a.hsn", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("HSNReturn", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportHSNCombToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("SELECT A.hsn AS 'HSN',A.Description,A.UQC,SUM(A.[Total Quantity]) as 'Total Quantity',round(SUM(A.[Total Value]),2) as 'Total Value',
                                                        round(SUM(A.[Taxable Value]),2) as 'Taxable Value',round(SUM(A.[Integrated Tax Amount]),2) as 'Integrated Tax Amount',round(SUM(A.[Central Tax Amount]),2) as 'Central Tax Amount',
                                                        round(SUM(A.[State/UT Tax Amount]),2) as 'State/UT Tax Amount',round(SUM(A.[Cess Amount]),2) as 'Cess Amount',A.Rate as 'Rate' from 
                                                        ((select HSN AS 'HSN','' as 'Description','UNT-UNITS' as 'UQC',sum(totSaleQty) as 'Total Quantity',round(SUM(TaxableAmt+TaxAmt+CessAmt+AddlCessAmt),2) as 'Total Value',
                                                        round(sum(taxableamt),2) As 'Taxable Value',round(SUM(IGST),2) as 'Integrated Tax Amount',round(SUM(CGST),2) As 'Central Tax Amount',round(SUM(SGST),2) As 'State/UT Tax Amount',round(SUM(CessAmt + AddlCessAmt),2) as 'Cess Amount',TaxPercent as 'Rate'
                                                        from GSTR1 Where Year(journal_dt) = " + tmpYear + " And month(journal_dt)=" + Val(tmpMonth).ToString + " Group by hsn,TaxPercent)
                                                        UNION
                                                        (select HSN AS 'HSN','' as 'Description','UNT-UNITS' as 'UQC',sum(totSaleQty) as 'Total Quantity',round(SUM(TaxableAmt+TaxAmt+CessAmt+AddlCessAmt),2) as 'Total Value',
                                                        round(sum(taxableamt),2) As 'Taxable Value',round(SUM(IGST),2) as 'Integrated Tax Amount',round(SUM(CGST),2) As 'Central Tax Amount',round(SUM(SGST),2) As 'State/UT Tax Amount',round(SUM(CessAmt + AddlCessAmt),2) as 'Cess Amount',TaxPercent as 'Rate'
                                                        from GSTR1Return Where Year(journal_dt) = " + tmpYear + " And month(journal_dt)=" + Val(tmpMonth).ToString + " Group by hsn,TaxPercent)) AS A
                                                        GROUP BY A.hsn,A.Description,A.UQC,A.Rate", -100)
            If datatableMain.Rows.Count > 0 Then
                'fill description
                Dim tmp1 As String = ""
                Dim tmp2 As String = ""
                For A As Integer = 0 To datatableMain.Rows.Count - 1
                    tmp1 = datatableMain.Rows(A).Item("hsn").ToString
                    tmp2 = oSQL.Run.GetValue("SELECT description FROM ItemHSN WHERE hsn=" & oLIB.Strings.ToSave(tmp1.ToString), eConnString.BussinessOrData)
                    datatableMain.Rows(A).Item("Description") = tmp2
                Next
            End If
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("HSNComb", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportHSNCheckToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("Select TaxPercent,GSTR1.hsn As 'HSN',ItemHSN.description as 'Description','UNT-UNITS' as 'UQC',sum(totSaleQty) as 'Total Quantity',sum(TaxableAmt+(TaxableAmt*0.01*TaxPercent)+CessAmt+AddlCessAmt) as 'Total Value', sum(taxableamt) As 'Taxable Value',sum(IGST) as 'Integrated Tax Amount', SUM(CGST) As 'Central Tax Amount', SUM(SGST) AS 'State/UT Tax Amount',sum(CessAmt+AddlCessAmt) as 'Cess Amount' from GSTR1 left outer join ItemHSN on GSTR1.hsn=ItemHSN.hsn where year(journal_dt)=" + tmpYear + " and month(journal_dt)=" + Val(tmpMonth).ToString + " GROUP BY GSTR1.hsn,ItemHSN.description,TaxPercent ORDER BY GSTR1.hsn,TaxPercent", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("hsnCheck", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub ExportCDNRToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select GSTN as 'GSTIN/UIN of Recipient',nm as 'Receiver Name',
                                                        voucher_id as 'Note Number',journal_dt as 'Note Date',
                                                        'C' AS 'Note Type',StateName as 'Place Of Supply','N' as 'Reverse Charge','Regular B2B' as 'Note Supply Type',
                                                        max(GrossAmt)*(-1) as 'Note Value','' as 'Applicable % of Tax Rate',TaxPercent as 'Rate',
                                                        sum(TaxableAmt)*(-1) as 'Taxable Value',
                                                        sum(CessAmt+AddlCessAmt)*(-1) as 'Cess Amount'
                                                         From GSTR1Return Where Year(journal_dt) = " + tmpYear + "
                                                         And Month(journal_dt) = " + Val(tmpMonth).ToString + "
                                                         and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT
                                                         group by GSTN,nm,voucher_id,voucher_no,journal_dt,StateName,TaxPercent
                                                         Order By journal_dt, voucher_no", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("cdnr", fileName, datatableMain, True, True, True, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try

    End Sub

    Private Sub ExportDebitNoteToCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select GSTN as 'GSTIN/UIN of Recipient',nm as 'Receiver Name',
                                                        voucher_id as 'Note Number',journal_dt as 'Note Date',
                                                        'D' AS 'Note Type',StateName as 'Place Of Supply','N' as 'Reverse Charge','Regular B2B' as 'Note Supply Type',
                                                        max(GrossAmt)*(-1) as 'Note Value','' as 'Applicable % of Tax Rate',TaxPercent as 'Rate',
                                                        sum(TaxableAmt)*(-1) as 'Taxable Value',
                                                        sum(CessAmt+AddlCessAmt)*(-1) as 'Cess Amount'
                                                         From GSTR2RETURN Where Year(journal_dt) = " + tmpYear + "
                                                         And Month(journal_dt) = " + Val(tmpMonth).ToString + "
                                                         and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT
                                                         group by GSTN,nm,voucher_id,voucher_no,journal_dt,StateName,TaxPercent
                                                         Order By journal_dt, voucher_no", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("debitnote", fileName, datatableMain, True, True, True, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try

    End Sub
    Private Sub ExportDOCStoCSV(fileName As String, tmpMonth As String, tmpYear As String)
        Try
            datatableMain = oSQL.openQuery("select 'Invoices for outward supply' as 'Nature of Document','" & oOPTION1.BillPrefix.Trim.Replace("'", "''") & "'+LTRIM(RTRIM(cast(min(voucher_no) as varchar)))+'" & oOPTION1.BillSuffix.Trim.Replace("'", "''") & "' as 'Sr. No. From','" & oOPTION1.BillPrefix.Trim.Replace("'", "''") & "'+LTRIM(RTRIM(cast(max(voucher_no) as varchar)))+'" & oOPTION1.BillSuffix.Trim.Replace("'", "''") & "' as 'Sr. No. To',count(voucher_no) as 'Total Number',max(voucher_no)-min(voucher_no)+1-count(voucher_no) as 'Cancelled' from journal where dr_side=1 and (EntryType='Sales' or EntryType='ServiceOutward') and is_memo=0 and Year(journal_dt) = " + tmpYear + " And Month(journal_dt) = " + Val(tmpMonth).ToString, eConnString.BussinessOrData, -100)
            CSV("docs", fileName, datatableMain, True, True, False, False, eCsv.CsvWindow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub btnFillGstnDt_Click(sender As Object, e As EventArgs)
        Try
            oSQL.Run.NonQuery("UPDATE acclist SET GSTNDT='2017-07-01 12:00:00 AM' WHERE GSTNDT is null AND GSTN IS NOT NULL AND LEN(LTRIM(RTRIM(GSTN))) = 15", 5000)
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
        MessageBox.Show("Completed Successfully")
    End Sub

    Private Sub btnPeriodicGST_Click(sender As Object, e As EventArgs) Handles btnPeriodicGST.Click
        'prepare for export
        oSQL.Run.NonQuery("UPDATE acclist SET GSTNDT='2017-07-01 12:00:00 AM' WHERE GSTNDT is null AND GSTN IS NOT NULL AND LEN(LTRIM(RTRIM(GSTN))) = 15", 5000)

        Dim location1 As String = HisabSys.SystemData.Master.HisabHome & "Reports\EXPORTS\"
        Dim fileList1 As String() = Directory.GetFiles(location1, "*.*", SearchOption.TopDirectoryOnly)
        For Each listFile As String In fileList1
            File.Delete(listFile)
        Next

        Dim FromDate As Date = oOPTION1.MyFromDt
        Dim ToDate As Date = oOPTION1.MyToDt
        ZENVAREX.DialogTo.Periodx(FromDate, ToDate, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)

        Try
            Dim oCryAttrib As New sCrystalAttribs
            oCryAttrib.SetDefault()
            oCryAttrib.WinTitle = "GSTR"
            oCryAttrib.DisplayGroupTree = False
            oCryAttrib.ShowGroupTreeButton = False
            Dim dtArray As New ArrayList
            dtArray.Add(FromDate)
            dtArray.Add(ToDate)
            HisabSAP.Reports.Preview("GSTR3B.rpt", oCryAttrib, "", dtArray, Nothing)
        Catch ex As Exception

        End Try


        datatableMain = oSQL.openQuery("select gstn as 'GSTIN/UIN of Recipient',nm as 'Receiver Name',ltrim(rtrim(voucher_id)) as 'Invoice Number',CONVERT(NVARCHAR, journal_dt, 106) as 'Invoice date',grossamt as 'Invoice Value',StateName as 'Place Of Supply','N' as 'Reverse Charge','' as 'Applicable % of Tax Rate','Regular B2B' as 'Invoice Type','' as 'E-Commerce GSTIN',taxpercent as Rate,sum(taxableamt) as 'Taxable Value',sum(CessAmt+AddlCessAmt) as 'Cess Amount'  from GSTR1 where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT GROUP BY gstn,nm,voucher_id,journal_dt,grossamt,taxpercent,StateName order by journal_dt,voucher_id", eConnString.BussinessOrData, -100)
        Me.Focus()
        If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
        Else
            CSV("b2b", "b2b.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
        End If

        Try
            datatableMain = oSQL.openQuery("select gstn as 'GSTIN/UIN of Recipient',nm as 'Receiver Name',ltrim(rtrim(voucher_id)) as 'Invoice Number',CONVERT(NVARCHAR, journal_dt, 106) as 'Invoice date',ROUND(MAX(A.InvoiceValue),0) as 'Invoice Value',StateName as 'Place Of Supply','N' as 'Reverse Charge','' as 'Applicable % of Tax Rate','Regular B2B' as 'Invoice Type','' as 'E-Commerce GSTIN',taxpercent as Rate,sum(taxableamt) as 'Taxable Value',sum(CessAmt + AddlCessAmt) as 'Cess Amount'  from GSTR1  LEFT OUTER JOIN (SELECT SUM(TaxableAmt + TaxableAmt * TaxPercent * 0.01) AS InvoiceValue, JournalID
                                           FROM dbo.GSTR1 AS GSTR1_2
                                           GROUP BY JournalID) AS A ON dbo.GSTR1.JournalID = A.JournalID
                                            where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT GROUP BY gstn,nm,voucher_id,journal_dt,grossamt,taxpercent,StateName order by journal_dt,voucher_id", eConnString.BussinessOrData, -100)
            Me.Focus()
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("b2b1", "b2b1.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try

        datatableMain = oSQL.openQuery("select 'OE' as Type,'19-West Bengal' as 'Place Of Supply',taxpercent as Rate,'' as 'Applicable % of Tax Rate',sum(taxableamt) as 'Taxable Value',sum(CessAmt) as 'Cess Amount','' as 'E-Commerce GSTIN' from (select journal_dt,TaxableAmt,TaxPercent,(CessAmt+AddlCessAmt) as CessAmt from GSTR1 where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " and (GSTN IS NULL or len(LTRIM(RTRIM(GSTN)))=0 OR len(LTRIM(RTRIM(GSTN)))<>15 OR GSTNDT IS NULL OR GSTNDT>journal_dt) union all Select journal_dt,TaxableAmt,TaxPercent,(CessAmt+AddlCessAmt) as CessAmt from GSTR1Return where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " and (GSTN IS NULL or len(LTRIM(RTRIM(GSTN)))=0 OR len(LTRIM(RTRIM(GSTN)))<>15 OR GSTNDT IS NULL OR GSTNDT>journal_dt)) a  GROUP BY taxpercent order by taxpercent", -100)
        Me.Focus()
        If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
        Else
            CSV("b2cs1", "b2cs1.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
        End If

        datatableMain = oSQL.openQuery("select 'OE' as Type,'19-West Bengal' as 'Place Of Supply',taxpercent as Rate,'' as 'Applicable % of Tax Rate',sum(taxableamt) as 'Taxable Value',sum(CessAmt) as 'Cess Amount','' as 'E-Commerce GSTIN' from (select TaxableAmt,TaxPercent,(CessAmt+AddlCessAmt) as CessAmt from GSTR1 where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " and journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " and (GSTN IS NULL or len(LTRIM(RTRIM(GSTN)))=0 OR len(LTRIM(RTRIM(GSTN)))<>15 OR GSTNDT IS NULL OR GSTNDT>journal_dt) union all Select TaxableAmt,TaxPercent,(CessAmt+AddlCessAmt) as CessAmt from GSTR1Return where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " and journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " ) a  GROUP BY taxpercent order by taxpercent", -100)
        If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
        Else
            CSV("b2csLessAllSalesReturn", "b2csLessAllSalesReturn.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
        End If
        'Update HSN to Description
        Try
            datatableMain = oSQL.openQuery("SELECT A.hsn AS 'HSN',A.Description,A.UQC,SUM(A.[Total Quantity]) as 'Total Quantity',round(SUM(A.[Total Value]),2) as 'Total Value',
                                                        round(SUM(A.[Taxable Value]),2) as 'Taxable Value',round(SUM(A.[Integrated Tax Amount]),2) as 'Integrated Tax Amount',round(SUM(A.[Central Tax Amount]),2) as 'Central Tax Amount',
                                                        round(SUM(A.[State/UT Tax Amount]),2) as 'State/UT Tax Amount',round(SUM(A.[Cess Amount]),2) as 'Cess Amount',A.Rate as 'Rate' from 
                                                        ((select HSN AS 'HSN','' as 'Description','UNT-UNITS' as 'UQC',sum(totSaleQty) as 'Total Quantity',round(SUM(TaxableAmt+TaxAmt+CessAmt+AddlCessAmt),2) as 'Total Value',
                                                        round(sum(taxableamt),2) As 'Taxable Value',round(SUM(IGST),2) as 'Integrated Tax Amount',round(SUM(CGST),2) As 'Central Tax Amount',round(SUM(SGST),2) As 'State/UT Tax Amount',round(SUM(CessAmt+AddlCessAmt),2) as 'Cess Amount',TaxPercent as 'Rate'
                                                        from GSTR1 Where journal_dt >=" & oLIB.Dates.ToSaveSql(FromDate) & " And journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " Group by hsn,TaxPercent)                                                     
                                                        UNION
                                                        (select HSN AS 'HSN','' as 'Description','UNT-UNITS' as 'UQC',sum(totSaleQty) as 'Total Quantity',round(SUM(TaxableAmt+TaxAmt+CessAmt+AddlCessAmt),2) as 'Total Value',
                                                        round(sum(taxableamt),2) As 'Taxable Value',round(SUM(IGST),2) as 'Integrated Tax Amount',round(SUM(CGST),2) As 'Central Tax Amount',round(SUM(SGST),2) As 'State/UT Tax Amount',round(SUM(CessAmt+AddlCessAmt),2) as 'Cess Amount',TaxPercent as 'Rate'
                                                        from GSTR1Return where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " And journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " Group by hsn,TaxPercent)) AS A
                                                        GROUP BY A.hsn,A.Description,A.UQC,A.Rate", -100)
            If datatableMain.Rows.Count > 0 Then
                'fill description
                Dim tmp1 As String = ""
                Dim tmp2 As String = ""
                For A As Integer = 0 To datatableMain.Rows.Count - 1
                    tmp1 = datatableMain.Rows(A).Item("hsn").ToString
                    tmp2 = oSQL.Run.GetValue("SELECT description FROM ItemHSN WHERE hsn=" & oLIB.Strings.ToSave(tmp1.ToString), eConnString.BussinessOrData)
                    datatableMain.Rows(A).Item("Description") = tmp2
                Next
            End If
            Me.Focus()
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("HSNComb", "HSNComb.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try

        Try
            datatableMain = oSQL.openQuery("select GSTN as 'GSTIN/UIN of Recipient',nm as 'Receiver Name',
                                                        voucher_id as 'Note Number',journal_dt as 'Note Date',
                                                        'C' AS 'Note Type',StateName as 'Place Of Supply','N' as 'Reverse Charge','Regular B2B' as 'Note Supply Type',
                                                        max(GrossAmt)*(-1) as 'Note Value','' as 'Applicable % of Tax Rate',TaxPercent as 'Rate',
                                                        sum(TaxableAmt)*(-1) as 'Taxable Value',
                                                        sum(CessAmt+AddlCessAmt)*(-1) as 'Cess Amount'
                                                         From GSTR1Return Where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & "
                                                         And journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & "
                                                         and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT
                                                         group by GSTN,nm,voucher_id,voucher_no,journal_dt,StateName,TaxPercent
                                                         Order By journal_dt, voucher_no", -100)
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("cdnr", "cdnr.csv", datatableMain, True, True, True, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try

        'B2B PUrchases
        Try
            datatableMain = oSQL.openQuery("select gstn as 'GSTIN of Supplier',nm as 'Supplier Name',ltrim(rtrim(voucher_id)) as 'Invoice Number',CONVERT(NVARCHAR, journal_dt, 106) as 'Invoice date',ROUND(MAX(A.InvoiceValue),0) as 'Invoice Value',StateName as 'Place Of Supply','N' as 'Reverse Charge','Regular B2B' as 'Invoice Type',taxpercent as Rate,sum(taxableamt) as 'Taxable Value',sum(IGST) as 'Integrated Tax Paid',sum(CGST) as 'Central Tax Paid',sum(SGST) as 'State/UT Tax Paid',sum(CessAmt+AddlCessAmt) as 'Cess Amount' ,'Ineligible' as 'Eligibility For ITC'  from GSTR2  LEFT OUTER JOIN (SELECT SUM(TaxableAmt + TaxableAmt * TaxPercent * 0.01) AS InvoiceValue, JournalID
                                           FROM dbo.GSTR2 AS GSTR2_1
                                           GROUP BY JournalID) AS A ON dbo.GSTR2.JournalID = A.JournalID
                                            where journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate) & " and (GSTN IS NOT NULL AND len(LTRIM(RTRIM(GSTN)))=15) and journal_dt>=GSTNDT GROUP BY gstn,nm,voucher_id,journal_dt,grossamt,taxpercent,StateName order by journal_dt,voucher_id", eConnString.BussinessOrData, -100)
            Me.Focus()
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("b2bpurchase", "b2bpurchase.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try

        'Documents Issued DOC
        Try
            datatableMain = oSQL.openQuery("select 'Invoices for outward supply' as 'Nature of Document','" & oOPTION1.BillPrefix.Trim.Replace("'", "''") & "'+LTRIM(RTRIM(cast(min(voucher_no) as varchar)))+'" & oOPTION1.BillSuffix.Trim.Replace("'", "''") & "' as 'Sr. No. From','" & oOPTION1.BillPrefix.Trim.Replace("'", "''") & "'+LTRIM(RTRIM(cast(max(voucher_no) as varchar)))+'" & oOPTION1.BillSuffix.Trim.Replace("'", "''") & "' as 'Sr. No. To',count(voucher_no) as 'Total Number',max(voucher_no)-min(voucher_no)+1-count(voucher_no) as 'Cancelled' from journal where dr_side=1 and (EntryType='Sales' or EntryType='ServiceOutward') and is_memo=0 and
                            journal_dt >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND journal_dt <= " & oLIB.Dates.ToSaveSql(ToDate), eConnString.BussinessOrData, -100)
            Me.Focus()
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("docs", "docs.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
        MessageBox.Show("Completed successfully")
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    Private Function ShowCustomerList() As String
        Try
            Dim frm As New CustomerListRoute
            frm.myEntryMode = "Sales Return"
            frm.ShowDialog()
            frm.Close()
            Return frm.myChoice
        Catch ex As Exception
            clsCommon.ShowError(ex)
            Return Nothing
        End Try
    End Function

    Private Sub btnPreriodicWaybill_Click(sender As Object, e As EventArgs) Handles btnPreriodicWaybill.Click
        'delete previous files
        Dim location1 As String = HisabSys.SystemData.Master.HisabHome & "Reports\EXPORTS\"
        Dim fileList1 As String() = Directory.GetFiles(location1, "*.*", SearchOption.TopDirectoryOnly)
        For Each listFile As String In fileList1
            File.Delete(listFile)
        Next
        Dim FromDate As Date = oOPTION1.MyFromDt
        Dim ToDate As Date = oOPTION1.MyToDt
        ZENVAREX.DialogTo.Periodx(FromDate, ToDate, ePeriodSpan.DefaultToDefault, eSpanRestrict.NoRestrict, True, True)
        Try
            datatableMain = oSQL.openQuery("select [Supply Type Code],[IGST on Intra],[Document Type],[Document Number],
            CONVERT(NVARCHAR, [Document Date], 103) as 'Document Date',[Buyer GSTIN],[Buyer Legal Name],
            [Buyer Trade Name],[Buyer POS],[Buyer Addr1],[Buyer Addr2],[Buyer Location],[Buyer Pin code],
            [Buyer State],[Buyer Phone Number],[Buyer Email Id],[Total Taxable Value],
            [Sgst Amt],[Cgst Amt],[Igst Amt],[Cess Amount],[State Cess Amt],Discount,[Other Charges],
            [Round Off],[Total Invoice value] from WayBill_Invoice where [Document Date] >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND [Document Date] <= " & oLIB.Dates.ToSaveSql(ToDate) & " And ([Buyer GSTIN] Is Not Null And Len(LTrim(RTrim([Buyer GSTIN]))) = 15)", eConnString.BussinessOrData, -100)
            Me.Focus()
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("eInvoice", "eInvoice.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try

        Try
            datatableMain = oSQL.openQuery("select [Document Type], [Document Number], CONVERT(NVARCHAR, [Document Date], 103) as 'Document Date', 1 AS [Sl No], [Product Description], [HSN Code], Quantity, Unit, [Unit Price],
                         [Gross Amount], Discount, [Pre Tax Value], [Taxable Value], [GST Rate%], 
                         [Sgst Amt], [Cgst Amt], [Igst Amt], [Cess Rate], [Cess Amt], 
                         [Non Adval], [State Cess Rate], [State Cess Amt], [State Non Adval], 
                         [Other Charges], [Item Total] from WayBill_Items
                         where [Document Date] >= " & oLIB.Dates.ToSaveSql(FromDate) & " AND [Document Date] <= " & oLIB.Dates.ToSaveSql(ToDate) & " And ([Buyer GSTIN] Is Not Null And Len(LTrim(RTrim([Buyer GSTIN]))) = 15)", eConnString.BussinessOrData, -100)
            Me.Focus()
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                CSV("eItems", "eItems.csv", datatableMain, True, True, False, False, eCsv.CsvWindow)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
        MessageBox.Show("Completed successfully")
        Me.Activate()
        Me.Focus()
    End Sub

End Class
End Namespace
