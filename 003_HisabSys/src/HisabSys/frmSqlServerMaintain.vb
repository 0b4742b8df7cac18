' Lets a user pick a source and a target SQL Server database, list their base tables or views,
' compare the two databases' collations and table structures, and copy tables, foreign keys or all
' absent objects from source to target. Editing either database box triggers the matching fill
' button, which binds ListBox1 or ListBox2 to schema rows and then refreshes that side's collation
' label. The table name box is shared by every single-table action and is filled by
' double-clicking any list. MkMismatchList fills ListBox3 with absent tables and ListBox4 with
' tables whose structure differs; CopyAllAbsentTables then feeds ListBox3 one name at a time
' through the btnCopy handler. OperationNo and OperationMsg hold a numbered log that is shown in
' txtOperation.
Namespace HisabSys
Friend Class frmSqlServerMaintain
    Inherits oFormBase

    ''' <summary>
    ''' Running log of copy operations, one "n] text" entry per line joined with CRLF, e.g. "1]
    ''' Copied table: A From X To Y" then "2] The target table: B already Present.". Only btnCopyAll
    ''' and Button1 reset it. Changing a database box clears txtOperation but not this field, so the
    ''' next logged operation shows the whole history again.
    ''' </summary>
    Dim OperationMsg As String = ""
    ''' <summary>
    ''' Counter that is incremented just before each entry is appended to OperationMsg, so entries
    ''' are numbered from 1 after each reset.
    ''' </summary>
    Dim OperationNo As Integer = 0

    ''' <summary>
    ''' Absent and mismatch totals from the latest MkMismatchList run; both are set to zero at the
    ''' start of each run.
    ''' </summary>
    Dim nAbsent As Integer = 0
    Dim nMismatch As Integer = 0


    ''' <summary>
    ''' Assigning the database boxes raises their TextChanged handlers whenever the new text differs
    ''' from the current text. Those handlers reload the list boxes and clear txtOperation, so the
    ''' log is written back after both boxes have been set.
    ''' </summary>
    Private Sub frmSqlServerMaintain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblExistSourceTbl.Text = ""
        lblExistTargetTbl.Text = ""
        lblStatus.Text = ""

        ' The source defaults to the business data catalog and the target to a fixed database
        ' name; the user can overwrite either one.
        txtSourceDb.Text = BusinessData.Master.DataCatalog
        txtTargetDb.Text = "hisab001"


        txtOperation.Text = OperationMsg

        ' The view/table toggle is shown only when SystemData.Master.z_user is True.
        chkViewList.Visible = SystemData.Master.z_user
        '============================================= Info Panel
        Dim xDataCatg As String = BusinessData.Master.DataCatalog
        Label8.Text = xDataCatg
        Label9.Text = ""
        Label11.Text = ""

        Label20.Text = ListBox1.Items.Count
        Label21.Text = ListBox2.Items.Count()

        Label22.Text = ""
        Label23.Text = ""

        ' Nothing in this form makes btnCreateCat visible again; btnCreateCat_Click hides it as
        ' well once the catalog exists.
        btnCreateCat.Visible = False

        'SourceDb catalog/data checks
        If xDataCatg.Length > 0 Then
            Dim xPresent As Boolean = False
            Label10.Text = xDataCatg & ".bak"
            If oSQL.IsDatabaseExist5(xDataCatg) Then
                Label9.Text = "Present."
            Else
                Label9.Text = "Absent."
                xPresent = True
            End If

            If (IO.File.Exists(SystemData.Master.RootDataPath + Label10.Text)) Then
                Label11.Text = "Present."
                If xPresent = True Then
                    xPresent = True
                Else
                    xPresent = False
                End If
            Else
                Label11.Text = "Absent."
                xPresent = False
            End If
        End If

        ' Centres the info panel on the form, e.g. a 800x600 form and a 400x200 panel give
        ' Location (200, 200).
        With Panel1
            .BringToFront()
            .Location = New Point((Width - .Width) / 2, (Height - .Height) / 2)
        End With

    End Sub

    ''' <summary>
    ''' If the database is missing, this clears the list's binding and returns before collate1Chk
    ''' runs. If the name is blank, binding is skipped but the collation check still runs.
    ''' </summary>
    Private Sub btnSourceFill1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSourceFill1.Click
        Dim xDb As String = txtSourceDb.Text
        If Not IsEmpty(xDb) Then
            If oSQL.IsDatabaseExist5(xDb) = False Then
                ListBox1.DataSource = Nothing
                Exit Sub
            End If
            Dim ConnStr As String = oSQL.ConnStringOfAnyBusiness(xDb)

            With ListBox1
                ' The schema result is used as a sortable, filterable data source. Rows are
                ' ordered by TABLE_NAME and filtered by table_type, so the list holds either views
                ' or base tables, never both.
                .DataSource = oSQL.GetSchemaBs(eSchemaTyp.Tables, ConnStr)
                .DataSource.Sort = "TABLE_NAME"

                Label26.Text = "Tables"
                If chkViewList.Checked Then
                    .DataSource.Filter = "table_type='VIEW'"
                    Label26.Text &= " and views"
                Else
                    .DataSource.Filter = "table_type='BASE TABLE'"
                End If
                Label26.Text &= ": "

                ' MkMismatchList reads each row through ValueMember, and FindStringExact matches
                ' the displayed text, so both members must stay on table_name.
                .DisplayMember = "table_name"
                .ValueMember = "table_name"
            End With

            ' Shows the position as "selected+1/count", e.g. index 2 of 10 shows "3/10", and no
            ' selection (-1) shows "0/10".
            Label20.Text = (ListBox1.SelectedIndex + 1).ToString & "/" & ListBox1.Items.Count.ToString
        End If
        collate1Chk()

    End Sub

    ''' <summary>
    ''' Mirror of btnSourceFill1_Click for the target list. It does not touch Label26 and ends with
    ''' the target collation check.
    ''' </summary>
    Private Sub btnTargetFill2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTargetFill2.Click
        Dim xDb As String = txtTargetDb.Text
        If Not (CInt(IsEmpty(xDb)) > 0) Then
            If oSQL.IsDatabaseExist5(xDb) = False Then
                ListBox2.DataSource = Nothing
                Exit Sub
            End If
            Dim ConnStr As String = oSQL.ConnStringOfAnyBusiness(xDb)

            With ListBox2
                .DataSource = oSQL.GetSchemaBs(eSchemaTyp.Tables, ConnStr)
                .DataSource.Sort = "TABLE_NAME"


                If chkViewList.Checked Then
                    .DataSource.Filter = "table_type='VIEW'"
                Else
                    .DataSource.Filter = "table_type='BASE TABLE'"
                End If

                If chkViewList.Checked Then
                End If
                .DisplayMember = "table_name"
                .ValueMember = "table_name"
            End With


            Label21.Text = (ListBox2.SelectedIndex + 1).ToString & "/" & ListBox2.Items.Count.ToString
        End If
        collate2Chk()

    End Sub

    ''' <summary>
    ''' Copies the clicked table name into txtTableNm, which every single-table action reads.
    ''' Setting it also raises txtTableNm_TextChanged, which clears the status labels.
    ''' </summary>
    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        txtTableNm.Text = ""
        If ListBox1.Items.Count > 0 Then
            With txtTableNm
                .Text = CStr(ListBox1.SelectedValue)
                .Refresh()
            End With
        End If
    End Sub

    Private Sub ListBox2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.MouseDoubleClick
        txtTableNm.Text = ""
        If ListBox2.Items.Count > 0 Then
            With txtTableNm
                .Text = CStr(ListBox2.SelectedValue)
                .Refresh()
            End With
        End If
    End Sub


    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Label20.Text = (ListBox1.SelectedIndex + 1).ToString & "/" & ListBox1.Items.Count.ToString
    End Sub

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        Label21.Text = (ListBox2.SelectedIndex + 1).ToString & "/" & ListBox2.Items.Count.ToString
    End Sub

    ''' <summary>
    ''' Delete removes the selected entry and selects the one above it. Example: deleting index 3 of
    ''' 6 leaves 5 items with index 2 selected. Deleting index 0 gives -1, so index 0 is selected
    ''' instead while any items remain.
    ''' </summary>
    Private Sub ListBox3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox3.KeyUp
        If ListBox3.Items.Count > 0 Then
            If e.KeyCode = Keys.Delete Then

                Dim xIndexNo As Integer = ListBox3.SelectedIndex
                ListBox3.Items.RemoveAt(ListBox3.SelectedIndex)

                ListBox3.Focus()

                xIndexNo -= 1
                If xIndexNo <= ListBox3.Items.Count - 1 AndAlso xIndexNo > -1 Then
                    ListBox3.SelectedIndex = xIndexNo
                Else
                    If ListBox3.Items.Count > 0 Then
                        ListBox3.SelectedIndex = 0
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' ListBox3 and ListBox4 hold plain strings added by MkMismatchList, so the selected text is
    ''' read through Text rather than SelectedValue.
    ''' </summary>
    Private Sub ListBox3_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox3.MouseDoubleClick
        txtTableNm.Text = ""
        If ListBox3.Items.Count > 0 Then
            With txtTableNm
                .Text = ListBox3.Text
                .Refresh()
            End With
        End If
    End Sub


    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
        Label22.Text = (ListBox3.SelectedIndex + 1).ToString & "/" & ListBox3.Items.Count.ToString

    End Sub

    Private Sub ListBox4_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox4.MouseDoubleClick
        txtTableNm.Text = ""
        If ListBox4.Items.Count > 0 Then
            With txtTableNm
                .Text = ListBox4.Text
                .Refresh()
            End With
        End If

    End Sub

    Private Sub ListBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox4.SelectedIndexChanged
        Label23.Text = (ListBox4.SelectedIndex + 1).ToString & "/" & ListBox4.Items.Count.ToString
    End Sub

    ''' <summary>
    ''' Refreshes both collation labels, then reports source database and table existence, then
    ''' target existence. If the source database is missing, it returns before the target check.
    ''' </summary>
    Private Sub btnSourceDb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSourceDb.Click
        collate1Chk()
        collate2Chk()

        Dim xDb As String = txtSourceDb.Text
        If oSQL.IsDatabaseExist5(xDb) = False Then
            lblExistSourceTbl.Text = "Not exist database: " & xDb
            Exit Sub
        End If
        Dim xTable As String = txtTableNm.Text

        If (IsEmpty(xDb) = False) AndAlso (IsEmpty(xTable) = False) Then
            Dim xConnStr As String = oSQL.ConnStringOfAnyBusiness(xDb)
            If oSQL.IsTableExist5(xTable, xConnStr) Then
                lblExistSourceTbl.Text = "Table: " & xTable & " Present"
            Else
                lblExistSourceTbl.Text = "Table: " & xTable & " Absent."
            End If
        End If

        targetTablePresentChk()
    End Sub

    ''' <summary>
    ''' Runs on every keystroke: reloads the source list and clears ListBox3 and ListBox4, because
    ''' their contents were computed for the previous database pair.
    ''' </summary>
    Private Sub txtSourceDb_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourceDb.TextChanged
        lblExistSourceTbl.Text = ""
        btnSourceFill1.PerformClick()
        lblStatus.Text = ""

        Label12.Text = "Source: " & txtSourceDb.Text

        ListBox3.Items.Clear()
        ListBox4.Items.Clear()

        txtOperation.Text = ""

        ' Overwrites the "i/n" text set by the fill with the bare item count.
        Label20.Text = CStr(ListBox1.Items.Count)
    End Sub

    Private Sub btnTargetDb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTargetDb.Click
        targetTablePresentChk()
    End Sub
    ''' <summary>
    ''' Sets lblExistTargetTbl from the target database and txtTableNm. When the table name is
    ''' blank, the label keeps whatever text it had.
    ''' </summary>
    Private Sub targetTablePresentChk()
        Dim xDb2 As String = txtTargetDb.Text
        If oSQL.IsDatabaseExist5(xDb2) = False Then
            lblExistTargetTbl.Text = "Not exist database: " & xDb2
            Exit Sub
        End If
        Dim xTable As String = txtTableNm.Text

        If (IsEmpty(xDb2) = False) AndAlso (IsEmpty(xTable) = False) Then
            Dim xConnStr As String = oSQL.ConnStringOfAnyBusiness(xDb2)

            If oSQL.IsTableExist5(xTable, xConnStr) Then
                lblExistTargetTbl.Text = "Table: " & xTable & " Present"
            Else
                lblExistTargetTbl.Text = "Table: " & xTable & " Absent."
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the source database is missing, the method returns without updating lblSourceCollate or
    ''' calling matchCollate. The match label then still reflects the last values compared.
    ''' </summary>
    Private Sub collate1Chk()
        Dim xDb1 As String = txtSourceDb.Text
        If oSQL.IsDatabaseExist5(xDb1) = False Then
            lblExistSourceTbl.Text = "Not exist database: " & xDb1
            Exit Sub
        End If

        Dim collate1 As String = ""

        If (IsEmpty(xDb1) = False) Then
            collate1 = oSQL.GetDbCollation(xDb1)
        End If
        lblSourceCollate.Text = collate1
        matchCollate()
    End Sub
    ''' <summary>
    ''' Compares the two collation label texts exactly, e.g. "Latin1_General_CI_AS" against
    ''' "SQL_Latin1_General_CP1_CI_AS" shows red "mis-matched". Two blank labels compare equal and
    ''' show green "matched".
    ''' </summary>
    Private Sub matchCollate()
        Dim matched As Boolean = False
        matched = CBool(If(lblSourceCollate.Text = lblTargetCollate.Text, True, False))

        Label27.Text = IIf(matched, "", "mis-") + "matched"
        If matched = False Then
            Label27.ForeColor = Color.Red
        Else
            Label27.ForeColor = Color.Green
        End If
    End Sub
    Private Sub collate2Chk()
        Dim xDb2 As String = txtTargetDb.Text
        If oSQL.IsDatabaseExist5(xDb2) = False Then
            lblExistTargetTbl.Text = "Not exist database: " & xDb2
            Exit Sub
        End If

        Dim collate2 As String
        collate2 = ""

        If (IsEmpty(xDb2) = False) Then
            collate2 = oSQL.GetDbCollation(xDb2)
        End If
        lblTargetCollate.Text = collate2
        matchCollate()
    End Sub
    Private Sub txtTargetDb_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTargetDb.TextChanged
        lblExistTargetTbl.Text = ""
        btnTargetFill2.PerformClick()
        lblStatus.Text = ""

        Label13.Text = "Target: " & txtTargetDb.Text

        ListBox3.Items.Clear()
        ListBox4.Items.Clear()

        txtOperation.Text = ""

        Label21.Text = CStr(ListBox2.Items.Count)
    End Sub
    ''' <summary>
    ''' The existence and status labels describe the previous table name, so they are blanked as
    ''' soon as the name changes.
    ''' </summary>
    Private Sub txtTableNm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTableNm.TextChanged
        lblExistSourceTbl.Text = ""
        lblExistTargetTbl.Text = ""
        lblStatus.Text = ""
    End Sub


    ''' <summary>
    ''' Checks run in a fixed order: source blank, source exists, target blank, target exists, same
    ''' database, table blank, source table exists, target table absent. Only when all pass is the
    ''' table copied. A target table that already exists is logged and left untouched; btnCopyData
    ''' is the handler that replaces it.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        lblStatus.Text = ""

        Dim xSourceDb As String = txtSourceDb.Text
        If xSourceDb.Length <= 0 Then
            lblStatus.Text = "Source database is blank!"
            txtSourceDb.Focus()
            Exit Sub
        End If
        If oSQL.IsDatabaseExist5(xSourceDb) = False Then
            lblExistSourceTbl.Text = "Not exist database: " & xSourceDb
            lblStatus.Text = "Not exist SourceDb database: " & xSourceDb
            Exit Sub
        End If
        '===========================================
        Dim xTargetDb As String = txtTargetDb.Text
        If xTargetDb.Length <= 0 Then
            lblStatus.Text = "Target database is blank!"
            txtTargetDb.Focus()
            Exit Sub
        End If

        If oSQL.IsDatabaseExist5(xTargetDb) = False Then
            lblExistTargetTbl.Text = "Not exist database: " & xTargetDb
            lblStatus.Text = "Not exist Target database: " & xTargetDb
            Exit Sub
        End If


        ' The comparison ignores case, so "HISAB001" and "hisab001" count as the same database.
        If xSourceDb.ToLower = xTargetDb.ToLower Then
            lblStatus.Text = "Source and Target databases are same!"
            txtSourceDb.Focus()
            Exit Sub
        End If


        Dim xTable1 As String
        xTable1 = txtTableNm.Text
        If xTable1.Length <= 0 Then
            lblStatus.Text = "Table name is blank!"
            txtTableNm.Focus()
            Exit Sub
        End If

        If xTable1.Length > 0 Then
            Dim xConnStr As String = oSQL.ConnStringOfAnyBusiness(xSourceDb)
            If oSQL.IsTableExist5(xTable1, xConnStr) = False Then
                lblStatus.Text = "The source table: " & xTable1 & " Absent."
                Exit Sub
            End If
            xConnStr = oSQL.ConnStringOfAnyBusiness(xTargetDb)
            If oSQL.IsTableExist5(xTable1, xConnStr) Then
                lblStatus.Text = "The target table: " & xTable1 & " already Present."

                OperationNo += 1
                OperationMsg += IIf(OperationMsg.Length > 0, vbCrLf, "") + OperationNo.ToString + "] The target table: " + xTable1 + " already Present."
                txtOperation.Text = OperationMsg

                Exit Sub
            End If
            lblStatus.Text = "Copying table " + xTable1 + " From " + xSourceDb + " To " + xTargetDb


            '' copy into target database
            Me.Enabled = False
            ' The form is disabled while the copy runs so that no other action can start. Only a
            ' True result logs the copy and asks both lists to reload; otherwise the "Copying
            ' table" status stays on screen.
            If oSQL.DDL.CopyTableFromDb1ToDb2(xTable1, xSourceDb, xTargetDb, True) Then
                lblStatus.Text = "Successfully copied table " + xTable1 + " From " + xSourceDb + " To " + xTargetDb

                OperationNo += 1
                OperationMsg += IIf(OperationMsg.Length > 0, vbCrLf, "") + OperationNo.ToString + "] Copied table: " + xTable1 + " From " + xSourceDb + " To " + xTargetDb
                txtOperation.Text = OperationMsg

                btnSourceFill1.PerformClick()
                btnTargetFill2.PerformClick()

            End If
            Me.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Fills the info panel labels from the current user's ZUser fields and the server name.
    ''' btnOnOff_Click calls it whenever the panel is shown.
    ''' </summary>
    Private Sub btnAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccess.Click
        Label2.Text = SystemData.Master.ZUser("z_code")
        Label3.Text = SystemData.Master.ZUser("z_PowerCode")

        Label4.Text = SystemData.Master.ZUser("cKeyValue")
        Label5.Text = SystemData.Master.ZUser("Permit_Dt")
        Label6.Text = SystemData.Master.MyServer

    End Sub

    ''' <summary>
    ''' Restores the data catalog from its backup with the form disabled, then re-checks the catalog
    ''' database. The button is hidden and Label9 updated only if the catalog database now exists.
    ''' </summary>
    Private Sub btnCreateCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateCat.Click
        Me.Enabled = False
        oSQL.DDL.CreateDataCatalogFromBak(True, 900)
        Dim xDataCatg As String = BusinessData.Master.DataCatalog
        If oSQL.IsDatabaseExist5(xDataCatg) Then
            btnCreateCat.Visible = False
            Label9.Text = "Present."
        End If
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the structure script of txtTableNm in the source database. It returns "" when the
    ''' database is missing, when either name is blank, or when the table does not exist.
    ''' </summary>
    Private Function MkSourceTblStruct()
        Dim TblStruct As String = ""
        Dim xDb As String = txtSourceDb.Text

        If oSQL.IsDatabaseExist5(xDb) = False Then
            Return TblStruct
        End If

        Dim xTable As String = txtTableNm.Text

        If (xDb.Length > 0) AndAlso (xTable.Length > 0) Then
            Dim xConnStr As String = oSQL.ConnStringOfAnyBusiness(xDb)
            If oSQL.IsTableExist5(xTable, xConnStr) Then
                TblStruct = oSQL.Scripts.AnyTableStructure(xTable, xConnStr)
            End If
        End If
        Return TblStruct
    End Function

    ''' <summary>
    ''' Same as MkSourceTblStruct but against the target database. lblTableNm_Click uses both to
    ''' place the two scripts side by side.
    ''' </summary>
    Private Function MkTargetTblStruct() As String
        Dim TblStruct As String = ""

        Dim xDb As String = txtTargetDb.Text

        If oSQL.IsDatabaseExist5(xDb) = False Then
            Return TblStruct
        End If

        Dim xTable As String = txtTableNm.Text

        If (xDb.Length > 0) AndAlso (xTable.Length > 0) Then
            Dim xConnStr As String = oSQL.ConnStringOfAnyBusiness(xDb)
            If oSQL.IsTableExist5(xTable, xConnStr) Then
                TblStruct = oSQL.Scripts.AnyTableStructure(xTable, xConnStr)
            End If
        End If

        Return TblStruct
    End Function


    ''' <summary>
    ''' Works on whatever ListBox1 and ListBox2 currently hold, so the view/table toggle decides
    ''' what is compared. Each source name missing from the target goes to ListBox3. Each name
    ''' present in both has its structure script fetched from both databases, and any difference
    ''' puts it in ListBox4. Example: source {A,B,C}, target {A,C}, with C's script differing, gives
    ''' ListBox3 {B}, ListBox4 {C} and the summary "Absents = 1 + Miss-match = 1".
    ''' </summary>
    Private Sub MkMismatchList()
        With Label15
            .Text = "Miss-match list:"
        End With
        Label22.Text = ""
        Label23.Text = ""

        Dim SourceTableExist As Boolean = ListBox1.Items.Count > 0
        Dim TargetTableExist As Boolean = ListBox2.Items.Count > 0

        If SourceTableExist = False OrElse TargetTableExist = False Then
            If SourceTableExist = False Then txtSourceDb.Focus()
            If TargetTableExist = False Then txtTargetDb.Focus()

            MessageBox.Show("Specify valid database.")
            Exit Sub
        End If
        Dim xSourceDb As String = txtSourceDb.Text
        Dim xTargetDb As String = txtTargetDb.Text
        If xSourceDb.ToLower = xTargetDb.ToLower Then
            txtSourceDb.Focus()
            MessageBox.Show("Source and Target database are same!")
            Exit Sub
        End If

        Dim iCount1, iCount2 As Integer
        iCount1 = 0
        iCount2 = 0
        iCount1 = ListBox1.Items.Count
        iCount2 = ListBox2.Items.Count
        txtOperation.Text = ""
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()

        nAbsent = 0
        nMismatch = 0

        Dim lbItem As Object
        For Each lbItem In ListBox1.Items
            ' FindStringExact ignores case, so "Orders" in the source matches "orders" in the
            ' target and is not reported as absent.
            Dim n As Integer = ListBox2.FindStringExact(lbItem(ListBox1.ValueMember).ToString)
            If n = -1 Then
                ListBox3.Items.Add(lbItem(ListBox1.ValueMember).ToString)

                txtOperation.Text &= IIf(txtOperation.Text.Length > 0, vbCrLf, "") & lbItem(ListBox1.ValueMember).ToString & " :Absent in Target Table"
                nAbsent += 1
                Continue For
            End If

            ' Selecting the matching target row also raises ListBox2_SelectedIndexChanged, which
            ' updates Label21 as the scan moves through the list.
            ListBox2.SetSelected(n, True)

            Dim xTable As String = lbItem(ListBox2.ValueMember).ToString

            Dim xConnStr As String = oSQL.ConnStringOfAnyBusiness(xTargetDb)
            Dim TblStruct2 As String = ""
            TblStruct2 = oSQL.Scripts.AnyTableStructure(xTable, xConnStr)


            xConnStr = oSQL.ConnStringOfAnyBusiness(xSourceDb)

            Dim TblStruct1 As String = ""
            TblStruct1 = oSQL.Scripts.AnyTableStructure(xTable, xConnStr)

            ' The two generated scripts are compared as whole strings, so any textual difference
            ' counts as a mismatch.
            If TblStruct1 <> TblStruct2 Then
                ListBox4.Items.Add(lbItem(ListBox2.ValueMember).ToString)
                txtOperation.Text &= IIf(txtOperation.Text.Length > 0, vbCrLf, "") & lbItem(ListBox2.ValueMember).ToString & " :Missmatch in Target Table"
                nMismatch += 1
            End If
        Next
        '------------------------------
        txtOperation.Text &= IIf(txtOperation.Text.Length > 0, vbCrLf & vbCrLf, "") _
        & "Tables in Source database: " + iCount1.ToString _
         & vbCrLf + "Tables in Target database: " + iCount2.ToString _
         & vbCrLf + "Absents = " + nAbsent.ToString + " + " + "Miss-match = " + nMismatch.ToString
        '
        '' set status message
        Label22.Text = ListBox3.Items.Count
        Label23.Text = ListBox4.Items.Count

    End Sub

    ''' <summary>
    ''' Scans in the reverse direction of MkMismatchList: each target name that FindStringExact
    ''' cannot find in ListBox1 goes into ListBox5 and the log. Example: source {A,B}, target
    ''' {A,B,X} gives ListBox5 {X} and Label29 "Extras In Target: 1".
    ''' </summary>
    Private Sub MkListOfExtraTableInTarget()
        With Label29
            .Text = "Extras In Target: "
        End With

        Dim SourceTableExist As Boolean = ListBox1.Items.Count > 0
        Dim TargetTableExist As Boolean = ListBox2.Items.Count > 0

        If SourceTableExist = False OrElse TargetTableExist = False Then
            If SourceTableExist = False Then txtSourceDb.Focus()
            If TargetTableExist = False Then txtTargetDb.Focus()

            MessageBox.Show("Specify valid database.")
            Exit Sub
        End If
        Dim xSourceDb As String = txtSourceDb.Text
        Dim xTargetDb As String = txtTargetDb.Text
        If xSourceDb.ToLower = xTargetDb.ToLower Then
            txtSourceDb.Focus()
            MessageBox.Show("Source and Target database are same!")
            Exit Sub
        End If

        Dim iCount1, iCount2 As Integer
        iCount1 = 0
        iCount2 = 0
        iCount1 = ListBox1.Items.Count
        iCount2 = ListBox2.Items.Count
        txtOperation.Text = ""

        If iCount1 < iCount2 Then
            ListBox5.Items.Clear()
            Dim lbItem As Object
            For Each lbItem In ListBox2.Items
                Dim n As Integer = ListBox1.FindStringExact(lbItem(ListBox2.ValueMember).ToString)
                If n = -1 Then
                    ListBox5.Items.Add(lbItem(ListBox2.ValueMember).ToString)
                    txtOperation.Text &= IIf(txtOperation.Text.Length > 0, vbCrLf, "") & lbItem(ListBox2.ValueMember).ToString & " :Extra in Target Table"
                End If
            Next
            txtOperation.Text &= IIf(txtOperation.Text.Length > 0, vbCrLf & vbCrLf, "") _
          & "Tables in Source database: " + iCount1.ToString _
           & vbCrLf + "Tables in Target database: " + iCount2.ToString
        Else

            ListBox5.Items.Clear()
            Dim lbItem As Object
            For Each lbItem In ListBox2.Items
                Dim n As Integer = ListBox1.FindStringExact(lbItem(ListBox2.ValueMember).ToString)
                If n = -1 Then
                    ListBox5.Items.Add(lbItem(ListBox2.ValueMember).ToString)
                    txtOperation.Text &= IIf(txtOperation.Text.Length > 0, vbCrLf, "") & lbItem(ListBox2.ValueMember).ToString & " :Extra in Target Table"
                End If
            Next
            txtOperation.Text &= IIf(txtOperation.Text.Length > 0, vbCrLf & vbCrLf, "") _
          & "Tables in Source database: " + iCount1.ToString _
           & vbCrLf + "Tables in Target database: " + iCount2.ToString
        End If

        '' set status message
        With Label29
            .Text &= ListBox5.Items.Count.ToString
        End With


    End Sub

    ''' <summary>
    ''' btnCopyAbsentAll is enabled only after an absent list has been built. Its own handler
    ''' disables it again, so each bulk copy needs a fresh comparison first.
    ''' </summary>
    Private Sub btnMkMisMachList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMkMisMachList.Click
        MkMismatchList()

        btnCopyAbsentAll.Enabled = True
    End Sub

    Private Sub btnReportExtrasTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportExtrasTarget.Click
        MkListOfExtraTableInTarget()
    End Sub

    ''' <summary>
    ''' Builds "USE [source]" followed by the source table script, three blank lines, then "USE
    ''' [target]" followed by the target table script. It puts the text on the clipboard and
    ''' displays it. A side whose table is missing contributes only its USE line.
    ''' </summary>
    Private Sub lblTableNm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTableNm.Click
        Dim strSourceDbName As String = txtSourceDb.Text
        Dim strTargetDbNm As String = txtTargetDb.Text
        Dim strTableNm As String = txtTableNm.Text

        Dim strAll As String

        strAll = "USE [" + strSourceDbName + "]"
        strAll += MkSourceTblStruct()
        strAll += vbCrLf + vbCrLf + vbCrLf
        strAll += "USE [" + strTargetDbNm + "]"
        strAll += MkTargetTblStruct()

        oLIB.copyToClip(strAll)
        MessageBox.Show("Clipped:" + vbCrLf + strAll)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default button. For each name in ListBox3 it selects
    ''' the name, puts it in txtTableNm and clicks btnCopy, so every table passes through btnCopy's
    ''' full validation and logging. The user's original table name is restored afterwards.
    ''' </summary>
    Private Sub CopyAllAbsentTables()
        If (ListBox3.Items.Count > 0) Then
            If (MessageBox.Show("Copy all absent tables into the Database: " + txtTargetDb.Text.ToString, "COPY TABLES IN TARGET DATABSE", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                Exit Sub
            End If
            Dim strTableName As String = txtTableNm.Text
            Dim OpPerformed As Boolean = False
            For i = 0 To (ListBox3.Items.Count - 1)
                ListBox3.SetSelected(i, True)
                txtTableNm.Text = (ListBox3.Text)
                ' A table that already exists in the target is logged by btnCopy and skipped, not
                ' replaced.
                btnCopy.PerformClick()
                OpPerformed = True

            Next
            txtTableNm.Text = strTableName
            '' set status message
            If OpPerformed Then
                ' OpPerformed is set on every pass through the loop, so this message appears
                ' whenever ListBox3 had entries.
                lblStatus.Text = "Successfully copied all the absent tables."
                btnSourceFill1.PerformClick()
                btnTargetFill2.PerformClick()
                MessageBox.Show(lblStatus.Text.ToString)
            End If
        End If

    End Sub

    Private Sub btnCopyAbsentAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyAbsentAll.Click
        ' Layout is suspended for the whole bulk copy and resumed after the button has been
        ' disabled.
        Me.SuspendLayout()

        CopyAllAbsentTables()

        btnCopyAbsentAll.Enabled = False
        Me.ResumeLayout()
    End Sub

    Private Sub btnOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOnOff.Click
        ' Shows the info panel, and refreshes its user details, only while the button text is
        ' "Off"; this handler does not change the button text.
        If (btnOnOff.Text = "Off") Then
            Panel1.Visible = True
            btnAccess.PerformClick()
        Else
            Panel1.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Same checks as btnCopy_Click, except that a target table that already exists can be
    ''' replaced. After the user confirms, its foreign keys, indexes and foreign key references are
    ''' dropped, the table is removed, and the source table is copied in its place.
    ''' </summary>
    Private Sub btnCopyData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyData.Click
        lblStatus.Text = ""

        Dim xSourceDb As String = txtSourceDb.Text
        If (xSourceDb.Length <= 0) Then
            lblStatus.Text = "Source database is blank!"
            txtSourceDb.Focus()
            Exit Sub
        End If
        If oSQL.IsDatabaseExist5(xSourceDb) = False Then
            lblExistSourceTbl.Text = "Not exist database: " & xSourceDb
            lblStatus.Text = "Not exist SourceDb database: " & xSourceDb
            Exit Sub
        End If

        '===========================================
        Dim xTargetDb As String = txtTargetDb.Text
        If (xTargetDb.Length <= 0) Then
            lblStatus.Text = "Target database is blank!"
            txtTargetDb.Focus()
            Exit Sub
        End If

        If oSQL.IsDatabaseExist5(xTargetDb) = False Then
            lblExistTargetTbl.Text = "Not exist database: " & xTargetDb
            lblStatus.Text = "Not exist Target database: " & xTargetDb
            Exit Sub
        End If


        If xSourceDb.ToLower = xTargetDb.ToLower Then
            lblStatus.Text = "Source and Target databases are same!"
            txtSourceDb.Focus()
            Exit Sub
        End If


        Dim xTable1 As String

        xTable1 = txtTableNm.Text
        If xTable1.Length <= 0 Then
            lblStatus.Text = "Table name is blank!"
            txtTableNm.Focus()
            Exit Sub
        End If

        If xTable1.Length > 0 Then
            Dim xConnStr As String = oSQL.ConnStringOfAnyBusiness(xSourceDb)
            If oSQL.IsTableExist5(xTable1, xConnStr) = False Then
                lblStatus.Text = "The source table: " & xTable1 & " Absent."
                Exit Sub
            End If

            xConnStr = oSQL.ConnStringOfAnyBusiness(xTargetDb)

            If oSQL.IsTableExist5(xTable1, xConnStr) Then
                '' remove record/table and copy table
                If MessageBox.Show("At target the table: " & xTable1 & " already Present." & vbCrLf & vbCrLf _
                & "Removing first and then copy table from source ?", "TABLE (Remove and Copy)", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    MessageBox.Show("Abandon the process by you.", "TABLE (Remove and Copy)", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' The foreign keys, indexes and foreign key references are dropped before
                ' RemoveTable because SQL Server refuses to drop a table that a foreign key still
                ' references.
                lblStatus.Text = "Removing The target table: " + xTable1 + " already Present."
                '' remove table and copy table
                '  remove table
                oSQL.DDL.MetaData.DropForeignKey(xTable1, xTargetDb)
                oSQL.DDL.MetaData.DropIndexes(xTable1, xTargetDb)
                oSQL.DDL.MetaData.DropForeignKeyRef(xTable1, xTargetDb)

                oSQL.DDL.RemoveTable(xTable1, xTargetDb, True)
            End If

            ' Re-checks with the target connection string. If the removal left the table in place,
            ' this is logged and nothing is copied.
            If oSQL.IsTableExist5(xTable1, xConnStr) Then
                lblStatus.Text = "The target table: " & xTable1 & " already Present."

                OperationNo += 1
                OperationMsg += IIf(OperationMsg.Length > 0, vbCrLf, "") + OperationNo.ToString + "] The target table: " + xTable1 + " already Present."
                txtOperation.Text = OperationMsg

                Exit Sub
            Else
                lblStatus.Text = "Copying table " + xTable1 + " From " + xSourceDb + " To " + xTargetDb


                '' copy into target database
                Me.Enabled = False
                ' Same copy, logging and list reload as in btnCopy_Click, run with the form
                ' disabled.
                If oSQL.DDL.CopyTableFromDb1ToDb2(xTable1, xSourceDb, xTargetDb, True) Then
                    lblStatus.Text = "Successfully copied table " + xTable1 + " From " + xSourceDb + " To " + xTargetDb

                    OperationNo += 1
                    OperationMsg += IIf(OperationMsg.Length > 0, vbCrLf, "") + OperationNo.ToString + "] Copied table: " + xTable1 + " From " + xSourceDb + " To " + xTargetDb
                    txtOperation.Text = OperationMsg

                    btnSourceFill1.PerformClick()
                    btnTargetFill2.PerformClick()

                End If
                Me.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads both lists so that the source and target always show the same kind of object, either
    ''' views or base tables.
    ''' </summary>
    Private Sub chkViewList_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViewList.CheckedChanged
        btnSourceFill1.PerformClick()
        btnTargetFill2.PerformClick()
    End Sub

    ''' <summary>
    ''' Replaces the target's foreign keys with the source's: first all target foreign keys are
    ''' dropped, then every source foreign key is added. The copy is logged and the lists reloaded
    ''' only when adding returns True.
    ''' </summary>
    Private Sub btnAllFK1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllFK1.Click
        lblStatus.Text = ""

        Dim xSourceDb As String = txtSourceDb.Text
        If xSourceDb.Length <= 0 Then
            lblStatus.Text = "Source database is blank!"
            txtSourceDb.Focus()
            Exit Sub
        End If
        If oSQL.IsDatabaseExist5(xSourceDb) = False Then
            lblExistSourceTbl.Text = "Not exist database: " & xSourceDb
            lblStatus.Text = "Not exist SourceDb database: " & xSourceDb
            Exit Sub
        End If
        '===========================================
        Dim xTargetDb As String = txtTargetDb.Text
        If (xTargetDb.Length <= 0) Then
            lblStatus.Text = "Target database is blank!"
            txtTargetDb.Focus()
            Exit Sub
        End If

        If oSQL.IsDatabaseExist5(xTargetDb) = False Then
            lblExistTargetTbl.Text = "Not exist database: " & xTargetDb
            lblStatus.Text = "Not exist Target database: " & xTargetDb
            Exit Sub
        End If


        If xSourceDb.ToLower = xTargetDb.ToLower Then
            lblStatus.Text = "Source and Target databases are same!"
            txtSourceDb.Focus()
            Exit Sub
        End If


        If xSourceDb.Length > 0 AndAlso xTargetDb.Length > 0 Then
            lblStatus.Text = "Copying table ForeignKeys From " + xSourceDb + " To " + xTargetDb

            Me.Enabled = False

            ' The drop runs before the add so that the target ends up with the source's set of
            ' keys rather than a mix of old and new ones.
            oSQL.DDL.MetaData.DropForeignKeyAll(xTargetDb)  ''<- first remove all 
            If oSQL.DDL.MetaData.AddForeignKeyAll(xSourceDb, xTargetDb, True) Then
                lblStatus.Text = "Successfully copied ForeignKeys From " + xSourceDb + " To " + xTargetDb

                OperationNo += 1
                OperationMsg += IIf(OperationMsg.Length > 0, vbCrLf, "") + OperationNo.ToString + "] Copied all ForeignKeys: " + " From " + xSourceDb + " To " + xTargetDb
                txtOperation.Text = OperationMsg

                btnSourceFill1.PerformClick()
                btnTargetFill2.PerformClick()

            End If
            Me.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Same database checks as the other copy handlers. It needs a non-empty source list and a
    ''' confirmation whose default button is No. The whole copy is then handed to
    ''' CopyAbsentObjAllFromDb1ToDb2, and the resulting OperationMsg is shown afterwards.
    ''' </summary>
    Private Sub btnCopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyAll.Click
        lblStatus.Text = ""

        Dim xSourceDb As String = txtSourceDb.Text
        If (xSourceDb.Length <= 0) Then
            lblStatus.Text = "Source database is blank!"
            txtSourceDb.Focus()
            Exit Sub
        End If
        If oSQL.IsDatabaseExist5(xSourceDb) = False Then
            lblExistSourceTbl.Text = "Not exist database: " & xSourceDb
            lblStatus.Text = "Not exist SourceDb database: " & xSourceDb
            Exit Sub
        End If
        '===========================================
        Dim xTargetDb As String = txtTargetDb.Text
        If (xTargetDb.Length <= 0) Then
            lblStatus.Text = "Target database is blank!"
            txtTargetDb.Focus()
            Exit Sub
        End If

        If oSQL.IsDatabaseExist5(xTargetDb) = False Then
            lblExistTargetTbl.Text = "Not exist database: " & xTargetDb
            lblStatus.Text = "Not exist Target database: " & xTargetDb
            Exit Sub
        End If


        If xSourceDb.ToLower = xTargetDb.ToLower Then
            lblStatus.Text = "Source and Target databases are same!"
            txtSourceDb.Focus()
            Exit Sub
        End If

        If xSourceDb.Length > 0 AndAlso xTargetDb.Length > 0 Then
            If (ListBox1.Items.Count > 0) Then

                If (MessageBox.Show("Copy all objects (tables,views,constraints,etc.): " + vbCrLf + "From Database: " + txtSourceDb.Text + " into Database:" + txtTargetDb.Text.ToString, "COPY ALL OBJECTS IN TARGET DATABSE", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                    Exit Sub
                End If

                '--------------------------------------------
                lblStatus.Text = "Start copying absent objects From " + xSourceDb + " To " + xTargetDb

                ' The log is reset so that txtOperation shows only this run's entries.
                OperationNo = 0
                OperationMsg = ""

                Me.Enabled = False
                oSQL.DDL.MetaData.CopyAbsentObjAllFromDb1ToDb2(xSourceDb, xTargetDb, OperationNo, OperationMsg)

                btnSourceFill1.PerformClick()
                btnTargetFill2.PerformClick()

                Me.Enabled = True

                txtOperation.Text = OperationMsg

            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a numbered script for the whole source-to-target transfer and puts it on the
    ''' clipboard. The drops come first: target foreign keys, then target triggers, then target
    ''' objects matching the source. The creates follow: tables, views, triggers, and foreign keys
    ''' last, so every table a key references already exists.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        lblStatus.Text = ""

        Dim xSourceDb As String = txtSourceDb.Text
        If xSourceDb.Length <= 0 Then
            lblStatus.Text = "Source database is blank!"
            txtSourceDb.Focus()
            Exit Sub
        End If
        If oSQL.IsDatabaseExist5(xSourceDb) = False Then
            lblExistSourceTbl.Text = "Not exist database: " & xSourceDb
            lblStatus.Text = "Not exist SourceDb database: " & xSourceDb
            Exit Sub
        End If
        '===========================================
        Dim xTargetDb As String = txtTargetDb.Text
        If (xTargetDb.Length <= 0) Then
            lblStatus.Text = "Target database is blank!"
            txtTargetDb.Focus()
            Exit Sub
        End If

        If oSQL.IsDatabaseExist5(xTargetDb) = False Then
            lblExistTargetTbl.Text = "Not exist database: " & xTargetDb
            lblStatus.Text = "Not exist Target database: " & xTargetDb
            Exit Sub
        End If


        If xSourceDb.ToLower = xTargetDb.ToLower Then
            lblStatus.Text = "Source and Target databases are same!"
            txtSourceDb.Focus()
            Exit Sub
        End If

        If xSourceDb.Length > 0 AndAlso xTargetDb.Length > 0 Then
            If (ListBox1.Items.Count > 0) Then

                If (MessageBox.Show("Create script of all objects (tables,views,constraints,etc.): " + vbCrLf + _
                                    txtSourceDb.Text + " into Database:" + txtTargetDb.Text.ToString, _
                                    "COPY ALL OBJECTS IN TARGET DATABSE", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No) Then
                    Exit Sub
                End If

                '--------------------------------------------
                Dim FinalScr1 As String = ""
                ' Header line naming both databases, followed by a blank line.
                FinalScr1 += "-- Script of all objects" + _
                " From Database: " + xSourceDb + " into Database: " + xTargetDb + vbCrLf + vbCrLf

                lblStatus.Text = "Copying table ForeignKeys From " + xSourceDb + " To " + xTargetDb

                Me.Enabled = False

                Dim xConnSrc As String = oSQL.ConnStringOfAnyBusiness(xSourceDb)
                Dim xConnTar As String = oSQL.ConnStringOfAnyBusiness(xTargetDb)

                lblStatus.Text = "Removing objects from the target database already Present."

                ' Foreign keys are dropped first so that later drops of the tables they reference
                ' are not blocked.
                FinalScr1 += "-- 1] DropForeignKeyAll" + " from: " + xTargetDb + vbCrLf
                FinalScr1 += oSQL.DDL.MetaData.ScriptForeignKeyDropAll(xTargetDb, True) + vbCrLf + vbCrLf

                FinalScr1 += "-- 2] (Remove Trigger one by one) DropTriggerAll" + " from: " + xTargetDb + vbCrLf
                FinalScr1 += oSQL.DDL.MetaData.ScriptDropTriggerAll(xTargetDb, True) + vbCrLf + vbCrLf

                FinalScr1 += "-- 3] ScriptDropMatchingObjs from: " + xSourceDb + " into: " + xTargetDb + vbCrLf
                FinalScr1 += oSQL.DDL.MetaData.ScriptDropMatchingObjs(xSourceDb, xTargetDb, True) + vbCrLf + vbCrLf

                Dim FinalScr2 As String = ""

                Dim ret As Boolean = False
                OperationNo = 0
                OperationMsg = ""
                ret = False


                ' 4] Add Table(s)
                Dim TableName As String = ""
                Dim objects As New BindingSource()
                ' Reads every row of the source's sys.objects. The filters below use its standard
                ' type codes: U for user table, V for view, TR for trigger and F for foreign key.
                objects.DataSource = oSQL.openQuery("SELECT OBJECT_NAME(o.parent_object_id) AS TableName,o.name,o.type FROM sys.objects o", xConnSrc, Nothing, -100)

                objects.Filter = "type = 'U'"

                FinalScr1 += "-- 4] Copying absent Table(s) from: " + xSourceDb + " into: " + xTargetDb + vbCrLf
                If objects.Count > 0 Then
                    Dim row As DataRowView
                    For Each row In objects
                        TableName = ""
                        ' Tables whose name starts with "_" are left out, e.g. "_tmp" produces no
                        ' script.
                        If row("name").ToString.Substring(0, 1) <> "_" Then
                            TableName = row("name").ToString
                            If TableName.Length > 0 Then
                                lblStatus.Text = "Copying table " + TableName + " From " + xSourceDb + " To " + xTargetDb
                                ' Appends one copy script per table, in the order the rows come
                                ' back from the query.
                                FinalScr1 += oSQL.DDL.MetaData.ScriptCopyTableFromDb1ToDb2(TableName, xSourceDb, xTargetDb, False)
                            End If
                        End If

                    Next row

                End If


                '----------------------------------------------
                ' 5] Add View(s)
                objects.Filter = "type = 'V'"

                FinalScr1 += "-- 5] Copying absent View(s) from: " + xSourceDb + " into: " + xTargetDb + vbCrLf
                ' Views are scripted after the tables they may select from.
                FinalScr1 += oSQL.DDL.MetaData.ScriptAddViewAll(xSourceDb, xTargetDb, False) + vbCrLf + vbCrLf


                ' 6] Primary Key(s)
                objects.Filter = "type = 'PK'"

                ' 7] Defaults (Constraint)
                objects.Filter = "type = 'D'"

                ' 8] Add Trigger(s)
                objects.Filter = "type = 'TR'"

                FinalScr1 += "-- 8] Add Trigger(s) all from: " + xSourceDb + " into: " + xTargetDb + vbCrLf
                ' Triggers are added after the tables and views they belong to.
                FinalScr1 += oSQL.DDL.MetaData.ScriptTriggerAddAll(xSourceDb) + vbCrLf + vbCrLf

                ' 9] Foreign Key(s)
                objects.Filter = "type = 'F'"

                FinalScr1 += "-- 9] Add ForeignKey(s) all from: " + xSourceDb + " into: " + xTargetDb + vbCrLf
                ' Foreign keys come last, once every table they reference has been scripted.
                FinalScr1 += oSQL.DDL.MetaData.ScriptForeignKeyAddAll(xSourceDb) + vbCrLf + vbCrLf

                ' OperationMsg was reset above and nothing in this handler appends to it, so
                ' txtOperation is left empty.
                txtOperation.Text = OperationMsg
                Me.Enabled = True
                ' The script is put on the clipboard and the user is told with a short message.
                oLIB.copyToClip(FinalScr1)
                MessageBox.Show("clipped!")

            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the table comparison form modally for the current database pair and disposes it once
    ''' it closes.
    ''' </summary>
    Private Sub btnTablesCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTablesCompare.Click
        Dim frm As New frmTableCompare()
        frm.cSourceDb = txtSourceDb.Text
        frm.cTargetDb = txtTargetDb.Text
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub
End Class
End Namespace
