' Keeps export settings in the ExportOption table and generates two delimited text exports from
' them. On load the form binds its controls to one shared BindingSource over that table, and on
' showing it re-reads the table and copies each column into its control, using blanks or a default
' date for nulls. Saving validates the required fields, inserts when no row is loaded or updates
' otherwise, and then re-queries. Generating reads the path and retailer ID from the current row,
' fills form-level fields with a file-name suffix and a version/vendor string, empties the export
' folder, and then writes a company file followed by an item file.
Imports System.Runtime.InteropServices.Marshal
Imports Classes
Imports System.IO
Imports DevExpress.XtraPrinting.Native.EmfReader
Imports System.Data.SqlClient
Imports DevExpress.XtraReports.UI.XRSummary
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
Public Class frmIQVIA

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If chkDataBeforeSave() Then
            ' An empty BindingSource means no settings row was read, so a new row is inserted;
            ' otherwise the existing row is updated.
            If obs.Count = 0 Then
                AddData()
            Else
                EditData()
            End If
            ' Re-querying lets obs see the row just inserted, so the next save goes to EditData
            ' instead of inserting a second row.
            obs.DataSource = oSQL.openQuery("SELECT * FROM ExportOption")
        Else

        End If
    End Sub

#Region "Data Entry Form"
    ''' <summary>
    ''' Shared by every handler on the form; the generate code reads ExportPath and RetailerID from
    ''' obs.Current, so a settings row must have been saved before generating.
    ''' </summary>
    Dim obs As BindingSource = New BindingSource()
    Private Sub frmIQVIA_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.CancelButton = btnExit

            obs.DataSource = oSQL.openQuery("SELECT * FROM ExportOption")

            CboFrequency.SetBind(obs, "DataFrequency")
            CboSAS.SetBind(obs, "SAS")
            CboSale.SetBind(obs, "Sale")
            CboPurchase.SetBind(obs, "Purchase")
            TxtRetailerID.SetBind(obs, "RetailerID")
            TxtLoginID.SetBind(obs, "LoginID")
            TxtPassword.SetBind(obs, "Password")
            dtFromDate.SetBind(obs, "FromDate")
            dtToDate.SetBind(obs, "ToDate")
            TxtPath.SetBind(obs, "ExportPath")
            TxtURL.SetBind(obs, "APIurl")

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmIQVIA_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        obs.DataSource = oSQL.openQuery("SELECT * FROM ExportOption")
        If obs.Count > 0 Then
            ' Or does not short-circuit, but DBNull's ToString returns an empty string, so the
            ' second test does not fail for a null column.
            If IsDBNull(obs.Current("DataFrequency")) = True Or obs.Current("DataFrequency").ToString.Trim = "" Then
                CboFrequency.Text = ""
            Else
                CboFrequency.Text = obs.Current("DataFrequency").ToString.Trim
            End If
            If IsDBNull(obs.Current("SAS")) = True Or obs.Current("SAS").ToString.Trim = "" Then
                CboSAS.Text = ""
            Else
                CboSAS.Text = obs.Current("SAS").ToString.Trim
            End If
            If IsDBNull(obs.Current("Sale")) = True Or obs.Current("Sale").ToString.Trim = "" Then
                CboSale.Text = ""
            Else
                CboSale.Text = obs.Current("Sale").ToString.Trim
            End If
            If IsDBNull(obs.Current("Purchase")) = True Or obs.Current("Purchase").ToString.Trim = "" Then
                CboPurchase.Text = ""
            Else
                CboPurchase.Text = obs.Current("Purchase").ToString.Trim
            End If
            If IsDBNull(obs.Current("RetailerID")) = True Or obs.Current("RetailerID").ToString.Trim = "" Then
                TxtRetailerID.Text = ""
            Else
                TxtRetailerID.Text = obs.Current("RetailerID")
            End If
            If IsDBNull(obs.Current("LoginID")) = True Or obs.Current("LoginID").ToString.Trim = "" Then
                TxtLoginID.Text = ""
            Else
                TxtLoginID.Text = obs.Current("LoginID")
            End If
            If IsDBNull(obs.Current("Password")) = True Or obs.Current("Password").ToString.Trim = "" Then
                TxtPassword.Text = ""
            Else
                TxtPassword.Text = obs.Current("Password")
            End If
            ' Date columns are only tested for null; a null date shows the system default date
            ' instead of being left empty.
            If IsDBNull(obs.Current("FromDate")) Then
                dtFromDate.Value = SystemData.Master.Default_dt
            Else
                dtFromDate.Text = obs.Current("FromDate")
            End If
            If IsDBNull(obs.Current("ToDate")) Then
                dtToDate.Value = SystemData.Master.Default_dt
            Else
                dtToDate.Text = obs.Current("ToDate")
            End If
            If IsDBNull(obs.Current("ExportPath")) = True Or obs.Current("ExportPath").ToString.Trim = "" Then
                TxtPath.Text = ""
            Else
                TxtPath.Text = obs.Current("ExportPath")
            End If
            If IsDBNull(obs.Current("APIurl")) = True Or obs.Current("APIurl").ToString.Trim = "" Then
                TxtURL.Text = ""
            Else
                TxtURL.Text = obs.Current("APIurl")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one insert from two parallel comma-separated lists, so the value order must match
    ''' mFields column for column; dates are stored as long date strings in the current culture's
    ''' format.
    ''' </summary>
    Private Sub AddData()
        Try
            Dim mTable As String = "ExportOption"
            Dim mFields As String = "DataFrequency,SAS,Sale,Purchase,RetailerID,LoginID,Password,FromDate,ToDate,ExportPath,APIurl"
            Dim mValues As String = _
                oLIB.Strings.ToSave(CboFrequency.Text.ToString.Trim) & "," & _
                oLIB.Strings.ToSave(CboSAS.Text.ToString) & "," & _
                oLIB.Strings.ToSave(CboSale.Text.ToString) & "," & _
                oLIB.Strings.ToSave(CboPurchase.Text.ToString) & "," & _
                oLIB.Strings.ToSave(TxtRetailerID.Text.ToString.Trim) & "," & _
                oLIB.Strings.ToSave(TxtLoginID.Text.ToString.Trim) & "," & _
                oLIB.Strings.ToSave(TxtPassword.Text.ToString.Trim) & "," & _
                oLIB.Strings.ToSave(dtFromDate.Value.ToLongDateString) & "," & _
                oLIB.Strings.ToSave(dtToDate.Value.ToLongDateString) & "," & _
                oLIB.Strings.ToSave(TxtPath.Text.ToString.Trim) & "," & _
                oLIB.Strings.ToSave(TxtURL.Text.ToString.Trim)
            Try
                oSQL.Run.InsertCommand(mTable, mFields, mValues, eConnString.BussinessOrData)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                MessageBox.Show("Stack Trace: " & vbNewLine & ex.StackTrace)
            Finally
                MessageBox.Show("Data Saved")
            End Try
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites every settings column from the controls; the update is sent only when obs holds at
    ''' least one row.
    ''' </summary>
    Private Sub EditData()
        Try
            If obs.Count > 0 Then
                Dim sc As sUpdateSQL
                sc = New sUpdateSQL
                sc.TABLEc = "ExportOption"
                sc.SETc = _
                    oLIB.GetExpr("DataFrequency", CboFrequency.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("SAS", CboSAS.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("Sale", CboSale.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("Purchase", CboPurchase.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("RetailerID", TxtRetailerID.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("LoginID", TxtLoginID.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("Password", TxtPassword.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("FromDate", dtFromDate.Value.ToLongDateString, eDataType.Strings) & "," &
                    oLIB.GetExpr("ToDate", dtToDate.Value.ToLongDateString, eDataType.Strings) & "," &
                    oLIB.GetExpr("ExportPath", TxtPath.Text.Trim, eDataType.Strings) & "," &
                    oLIB.GetExpr("APIurl", TxtURL.Text.Trim, eDataType.Strings)
                ' chkDataBeforeSave rejects a blank frequency, so any row saved through this form
                ' passes this filter. Every such row is updated, not just the current one.
                sc.WHEREc = "len(DataFrequency)>0"
                oSQL.Run.UpdateCommand(sc.GetSql, eConnString.BussinessOrData)
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        Finally
            MessageBox.Show("Data Saved")
        End Try
    End Sub

    ''' <summary>
    ''' No return type is declared, so the result is an Object. Returning 0 reads as False in
    ''' btnSave's If test. Fields are checked in screen order, and the first blank one gets the
    ''' message and the focus. Dates, path and URL are not checked.
    ''' </summary>
    Private Function chkDataBeforeSave()
        Dim x As Boolean = False
        If CboFrequency.Text.Trim = "" Then
            MessageBox.Show("Invalid Frequency")
            CboFrequency.Focus()
            x = False
            Return 0
        End If
        x = True
        If CboSAS.Text.Trim = "" Then
            MessageBox.Show("Invalid SAS Value")
            CboSAS.Focus()
            x = False
            Return 0
        End If
        x = True
        If CboSale.Text.Trim = "" Then
            MessageBox.Show("Invalid Sales Value")
            CboSale.Focus()
            x = False
            Return 0
        End If
        x = True
        If CboPurchase.Text.Trim = "" Then
            MessageBox.Show("Invalid Purchase Value")
            CboPurchase.Focus()
            x = False
            Return 0
        End If
        x = True
        If TxtRetailerID.Text.Trim = "" Then
            MessageBox.Show("Retailer ID blank")
            TxtRetailerID.Focus()
            x = False
            Return 0
        End If
        x = True
        If TxtLoginID.Text.Trim = "" Then
            MessageBox.Show("Login ID blank")
            TxtLoginID.Focus()
            x = False
            Return 0
        End If
        x = True
        If TxtPassword.Text.Trim = "" Then
            MessageBox.Show("Password blank")
            TxtPassword.Focus()
            x = False
            Return 0
        End If
        x = True
        Return x
    End Function
#End Region

    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles CButton1.Click
        ChooseFolder()
    End Sub

    ''' <summary>
    ''' The chosen folder gets a backslash added and is then passed through oLIB.AddBs before it is
    ''' stored in the bound path box.
    ''' </summary>
    Public Sub ChooseFolder()
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            TxtPath.Text = oLIB.AddBs(FolderBrowserDialog1.SelectedPath.ToString + "\")
        End If
    End Sub

    ''' <summary>
    ''' These fields carry state from btnGenerate_Click to the export methods, so they must be
    ''' filled before ExportDfile and ExportPfile run.
    ''' </summary>
    Dim filePath As String = ""
    Dim myRetailerID As String = ""
    Dim dayPart As String = ""
    Dim MonthPart As String = ""
    Dim YearPart As String = ""
    Dim DateNumberFormat As String = ""
    Dim FileLastPart As String = ""
    Dim finalPath As String = ""
    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        filePath = obs.Current("ExportPath").ToString.Trim
        myRetailerID = obs.Current("RetailerID").ToString.Trim
        ' The day, month and year parts are taken from fixed character positions 0, 3 and 6 of the
        ' short date string, two characters each. Their meaning therefore depends on the current
        ' culture's short date layout.
        dayPart = Today.ToShortDateString().Substring(0, 2)
        MonthPart = Today.ToShortDateString().Substring(3, 2)
        YearPart = Today.ToShortDateString().Substring(6, 2)
        DateNumberFormat = dayPart & MonthPart & YearPart
        ' The suffix is the retailer ID followed by those six date characters, and it is shared by
        ' both file names ("D" or "P" + suffix + ".txt").
        FileLastPart = myRetailerID & DateNumberFormat
        ' The version/vendor string is "1.1;" followed by the retailer ID and the adapter address
        ' with no separator. It is embedded as a literal in both export queries.
        mac = getMacAddress()
        myVER_VENDORID = "1.1;" & myRetailerID & mac
        Dim arrFiles() As String
        ' Every file directly inside the export folder is deleted before exporting; subfolders are
        ' left alone. A missing or blank ExportPath makes GetFiles throw here, before any export
        ' runs.
        arrFiles = System.IO.Directory.GetFiles(filePath, "*.*", IO.SearchOption.TopDirectoryOnly)
        For Each sFile As String In arrFiles
            File.Delete(sFile)
        Next
        ' The D export runs before the P export. Both reuse datatableMain and the suffix set
        ' above.
        ExportDfile()
        ExportPfile()
        MessageBox.Show("Text file exported")
    End Sub

    Dim datatableMain As New DataTable
    ''' <summary>
    ''' Exports one row per record in the company table. Retailer and version values are injected as
    ''' literals, and columns the table has no data for are emitted as empty strings, so the file
    ''' keeps a fixed column layout.
    ''' </summary>
    Private Sub ExportDfile()
        Dim fName As String = ""
        fName = "D" & FileLastPart & ".txt"
        Try
            Dim mySql As String = ""
            mySql = "SELECT " & oLIB.Strings.ToSave(myVER_VENDORID) & " As Ver_VendorID, " & oLIB.Strings.ToSave(obs.Current("RetailerID").ToString.Trim) & " As Retailer_ID, '1' as Code, '' as Data_Type,
                        ltrim(rtrim(co_nm)) as Name, ltrim(rtrim(add1)) as Address, ltrim(rtrim(add2)) as Address1,ltrim(rtrim(add3)) as Address2, ltrim(rtrim(add4)) as City, ltrim(rtrim(add4)) as State,
                        '' as Zip, '' as Mobile, '' as Email, '' as Telephone, tin as GSTN, ltrim(rtrim(reg_no)) as Dl_DrRG_HL_Id, '1' as Master_Type,
                        '' as Gender, '' as Age, '' as Dr_speciality, '' as Remark FROM company"
            datatableMain = oSQL.openQuery(mySql, eConnString.BussinessOrData)
            ' When the query returns no rows, nothing is written for this file. Query or export
            ' errors are shown as a warning instead of stopping the P export.
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                ' The same table is written through both the CSV and the Text exporters under the
                ' same file name.
                MyExcel.Exports.CSV("D", fName, datatableMain, True, True)
                MyExcel.Exports.Text(fName, datatableMain, True, True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as ExportDfile, but it reads ItemsList. The manufacturer fills both COMP_CODE
    ''' and COMP_NAME, and the item name fills both SALT_NAME and PROD_NAME.
    ''' </summary>
    Private Sub ExportPfile()
        Dim fName As String = ""
        fName = "P" & FileLastPart & ".txt"
        Try
            Dim mySql As String = ""
            mySql = "SELECT " & oLIB.Strings.ToSave(myVER_VENDORID) & " As VER_VENDORID, " & oLIB.Strings.ToSave(obs.Current("RetailerID").ToString.Trim) & " As RETAILER_ID, '' as DATA_TYPE, ltrim(rtrim(MfgBy)) as COMP_CODE,
                        ltrim(rtrim(MfgBy)) as COMP_NAME, ltrim(rtrim(nm)) as SALT_NAME, ltrim(rtrim(DrugType)) as DRUG_TYPE,'' as PROD_CODE, '' as BAR_CODE, ltrim(rtrim(nm)) as PROD_NAME,
                        ltrim(rtrim(packing)) as PACK_SIZE, ConversionRatio as CONVERSION, ltrim(rtrim(SaleUnit)) as UOM, '' as PUR_RATE, '' as MRP, hsn as HSNCODE, TaxPercent as GST,
                        '' as REMARK FROM ItemsList"
            datatableMain = oSQL.openQuery(mySql, eConnString.BussinessOrData)
            ' An empty result writes nothing for this file. Errors are shown as a warning and do
            ' not stop the message that btnGenerate_Click shows afterwards.
            If datatableMain Is Nothing Or datatableMain.Rows.Count = 0 Then
            Else
                MyExcel.Exports.CSV("P", fName, datatableMain, True, True)
                MyExcel.Exports.Text(fName, datatableMain, True, True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK)
        End Try
    End Sub
    Dim mac As String = ""
    Dim myVER_VENDORID As String = ""
    ''' <summary>
    ''' Returns the physical address of the first suitable network adapter, as an uppercase hex
    ''' string without separators. It returns an empty string when no adapter qualifies or when the
    ''' lookup throws.
    ''' </summary>
    Private Function getMacAddress()
        Try
            Dim nics As Net.NetworkInformation.NetworkInterface() = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim address As String = String.Empty

            For Each adapter As Net.NetworkInformation.NetworkInterface In nics

                ' PPP, loopback and tunnel adapters are skipped, and enumeration continues with
                ' the next adapter.
                Select Case adapter.NetworkInterfaceType
                    Case Net.NetworkInformation.NetworkInterfaceType.Ppp,
                     Net.NetworkInformation.NetworkInterfaceType.Loopback,
                     Net.NetworkInformation.NetworkInterfaceType.Tunnel
                        ' LOOP AGAIN

                    Case Else
                        ' An adapter is accepted only when its address is not empty and not the
                        ' one excluded constant; the first match ends the search, so the result
                        ' depends on the order the adapters are enumerated in.
                        If adapter.GetPhysicalAddress().ToString <> String.Empty And adapter.GetPhysicalAddress().ToString <> "00000000000000E0" Then
                            address = adapter.GetPhysicalAddress().ToString
                            Exit For ' Exit the ForEach loop.

                        End If

                End Select

            Next
            Return address
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Rewrites a single fixed CSV file in place, turning every comma into a pipe, including any
    ''' commas inside field values.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim myContent As String = ""
        myContent = File.ReadAllText("c:\iqvia\D99999010723.csv")
        File.WriteAllText("c:\iqvia\D99999010723.csv", myContent.Replace(",", "|"))
        MessageBox.Show("Complete")
    End Sub
End Class
End Namespace
