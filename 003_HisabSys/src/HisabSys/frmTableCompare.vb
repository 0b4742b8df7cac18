' Compares the schema of a source database (cSourceDb, set by the caller before the form loads)
' with a target database typed into txtTargetDb, and can bring the target's structure in line with
' the source. Load lists the source's base tables; each target edit runs mkTargetList, which lists
' the target's tables, fills DataGridView3 with objects the target lacks and refreshes both object
' grids through bothObjectListUpdate. MkMismatchList compares the CREATE TABLE scripts of tables
' present on both sides and writes the differences to the shared ActionReport. btnModiTableStruct
' starts ProgressThread1, whose TaskManaged runs a fixed sequence of DDL steps; TaskFinish and
' TaskFinishAfter then refresh the grid and show the report, marshalling to the UI thread where
' needed.
Imports HisabSys.DataMaster
Imports HisabSys.oLIB.Enums
Imports HisabSys.ZENVAREX

Namespace HisabSys
Public Class frmTableCompare
    Inherits oFormBase
    ''' <summary>
    ''' Name of the source database; the connection string, left list and every comparison are built
    ''' from it, so it must be set before Load runs.
    ''' </summary>
    Public cSourceDb As String = ""
    ''' <summary>
    ''' Name of the target database. mkTargetList sets it only after confirming the database exists
    ''' and clears it otherwise, so the other methods can treat an empty value as meaning no target.
    ''' </summary>
    Public cTargetDb As String = ""
    ''' <summary>
    ''' Delegate that lets SetLavelVisible call itself through Invoke when it is reached from a
    ''' non-UI thread.
    ''' </summary>
    Public Delegate Sub SetLabelVisibleCallback(ByVal c As Control, ByVal bVisible As Boolean)
    Public bApplyIntelligence As Boolean = False

    ''' <summary>
    ''' A Nothing image clears a PictureBox, which marks a step as not yet run.
    ''' </summary>
    Private IMAGE_NA0 As System.Drawing.Image = Nothing
    Private IMAGE_OK1 As System.Drawing.Image = My.Resources.r_ok
    Private IMAGE_FAIL2 As System.Drawing.Image = My.Resources.r_cross

    Private bs1 As New BindingSource
    Private bs2 As New BindingSource
    ''' <summary>
    ''' Number of tables whose source and target CREATE scripts differ; MkMismatchList resets it on
    ''' each run.
    ''' </summary>
    Private nMismatch As Integer = 0


    Private Sub frmTableCompare_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The connection string targets the source database, so ListBox1 always shows the source's
        ' tables.
        Dim cConnStr As String = oSQL.ConnStringOfAnyBusiness(cSourceDb)
        '.........................LEFT LIST BOX SOURCE DATABASE.........................
        '1. load tables list to the listbox --------------------------------------------------------------------------------------
        Label16.Text &= "[" & cSourceDb & "]"
        With ListBox1
            ' GetSchemaBs returns a binding source, so Sort and Filter are set late-bound on
            ' DataSource; the filter keeps base tables and leaves out views.
            .DataSource = oSQL.GetSchemaBs(eSchemaTyp.Tables, cConnStr)
            .DataSource.Sort = "TABLE_NAME"
            .DataSource.Filter = "table_type='BASE TABLE'"
            .DisplayMember = "table_name"
            .ValueMember = "table_name"

            '--- statics info ------------------------------
            Label20.Text = CStr(.Items.Count)                                          ' count of total items first loaded
        End With

        '2. load the target db names --------------------------------------------------------------------------------------------
        txtTargetDb.Text = cTargetDb
        mkTargetList()
        '------------------------------------------------------------------------------------------------------------------------
    End Sub
    
    Private Sub ListBox1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDoubleClick
        txtTableNm.Text = ""
        If ListBox1.Items.Count > 0 Then
            txtTableNm.Text = CStr(ListBox1.SelectedValue)
            txtTableNm.Refresh()
        End If
    End Sub
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is zero-based and is -1 when nothing is selected, so selecting the third
        ' of 12 tables shows "3/12", and no selection shows "0/12".
        Label20.Text = (ListBox1.SelectedIndex + 1).ToString & "/" & ListBox1.Items.Count.ToString
    End Sub
    ''' <summary>
    ''' Runs on every keystroke in txtTargetDb, so each edit queries the server for the database. An
    ''' empty name, "hisab" or the source's name, in any case, clears the target.
    ''' </summary>
    Private Sub mkTargetList()
        lblCompanyNm.Text = ""
        '..........................RIGHT LIST TARGET DATABASE...........................
        Dim cDatabaseNm As String = txtTargetDb.Text
        ' The target name is compared with the source name in lowercase, so "Shop" and "shop"
        ' count as the same database and the target is cleared.
        If (Not IsEmpty(cDatabaseNm)) And (Not cDatabaseNm.ToLower = "hisab") And (Not cSourceDb.ToLower = cDatabaseNm.ToLower) Then
            ' determines if db exist and see if to continue -----
            If Not oSQL.IsDatabaseExist5(cDatabaseNm) Then
                ListBox2.DataSource = Nothing
                cTargetDb = ""  'global
                Label19.Text = "Target Database:"
                Exit Sub
            End If
            ' The name is stored only after the existence check passes, so the Else branch and the
            ' early exit above both leave cTargetDb empty.
            cTargetDb = cDatabaseNm  'global

            '2. load tables list to the listbox -------------------------------------------------------------
            Dim cConnStr As String = oSQL.ConnStringOfAnyBusiness(cDatabaseNm)
            Label19.Text = "Target Database: [" & cDatabaseNm & "]"

            With ListBox2
                .DataSource = oSQL.GetSchemaBs(eSchemaTyp.Tables, cConnStr)
                .DataSource.Sort = "TABLE_NAME"
                .DataSource.Filter = "table_type='BASE TABLE'"
                .DisplayMember = "table_name"
                .ValueMember = "table_name"

                '--- statics info ------------------------------
                Label21.Text = CStr(.Items.Count)                                          ' count of total items first loaded
            End With

            ' IsDbCollationMatched is negated, so bHvTargetColl is True when the two collations
            ' differ; the flag is passed to ObjectList so it can take the difference into account.
            Dim bHvTargetColl As Boolean = Not oSQL.IsDbCollationMatched(cDatabaseNm, False)
            ' Lists the objects in the source that the target lacks (TargetMissingsOnly).
            DataGridView3.DataSource = oSQL.DDL.MetaData.TwoDBs.ObjectList(cSourceDb, cTargetDb, eSqlJoin.TargetMissingsOnly, "", bHvTargetColl)

            'Status() ================================================================ 
            LabelSp1.Visible = False
            LabelSp2.Visible = False
            LabelSp3.Visible = False
            LabelSp4.Visible = False
            LabelSp5.Visible = False
            LabelSp6.Visible = False
            LabelSp7.Visible = False
            LabelSp8.Visible = False
            LabelSp9.Visible = False

            PictureBox1.Image = IMAGE_NA0
            PictureBox2.Image = IMAGE_NA0

            PictureBox3.Image = IMAGE_NA0
            PictureBox4.Image = IMAGE_NA0

            PictureBox5.Image = IMAGE_NA0
            PictureBox6.Image = IMAGE_NA0
            '=========================================================================
        Else
            ListBox2.DataSource = Nothing
            cTargetDb = ""  'global
            Label19.Text = "Target Database:"
        End If
        ' Runs on both branches, so the object grids follow the target name even when it is
        ' cleared; DataGridView2 is emptied when cTargetDb is blank.
        bothObjectListUpdate()
    End Sub
    Private Sub txtTargetDb_TextChanged(sender As Object, e As EventArgs) Handles txtTargetDb.TextChanged
        mkTargetList()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim str As String = ""
        ' Builds a column-alter script for one fixed table, shows it and copies it to the
        ' clipboard.
        str = oSQL.DDL.MetaData.Scripts.ColumnsAlter("itemtran", cSourceDb, cTargetDb, 0)
        MessageBox.Show(str)
        oLIB.copyToClip(str)
    End Sub
    Private Sub MkMismatchList() '.......................................................................
        Label15.Text = "Miss-match list:"
        Label23.Text = ""

        ' Both lists need items, and the source and target names must differ, before a comparison
        ' means anything.
        Dim bLeft As Boolean = ListBox1.Items.Count > 0
        Dim bRight As Boolean = ListBox2.Items.Count > 0
        If Not (bLeft And bRight) Then
            'nothing to compare
            MessageBox.Show("Specify valid database.")
            Exit Sub
        End If

        Dim cSrc As String = cSourceDb
        Dim cTarg As String = cTargetDb

        If cSrc.ToLower = cTarg.ToLower Then
            ' nothing to compare
            MessageBox.Show("Source and Target database are same!")
            Exit Sub
        End If
        Dim nLeftItems As Integer = 0
        Dim nRightItems As Integer = 0
        nLeftItems = ListBox1.Items.Count
        nRightItems = ListBox2.Items.Count

        ListBox5.Items.Clear()
        nMismatch = 0

        oSQL.DDL.MetaData.ActionReport.Reset()
        oSQL.DDL.MetaData.ActionReport.Header = lblCompanyNm.Text.ToString()
        oSQL.DDL.MetaData.ActionReport.Header = "Mismatched tables :" & vbCrLf

        ' Walks the source tables. FindStringExact ignores case, so a table whose name differs
        ' only in case on the target still counts as present.
        For Each oItem In ListBox1.Items   'ListBoxLeft
            ' is the table in the target database? ----------------------------------------------------------
            Dim n As Integer = ListBox2.FindStringExact(oItem(ListBox1.ValueMember).ToString)
            If n <> -1 Then
                ' Moving the selection in ListBox2 also updates Label21 through
                ' ListBox2_SelectedIndexChanged.
                ListBox2.SetSelected(n, True)    ' selection indicator from left list to right listbox
                Dim cTbl As String = oItem(ListBox2.ValueMember).ToString
                '-create table script in target ------------------
                Dim cConnStr As String = oSQL.ConnStringOfAnyBusiness(cTarg)

                Dim cDDLTarg As String = ""
                cDDLTarg = oSQL.DDL.MetaData.Scripts.CreateTable(cTbl, cTargetDb, True)
                '-create table script in source -----------------
                cConnStr = oSQL.ConnStringOfAnyBusiness(cSrc)


                Dim cDDLSrc As String = ""
                ' Both scripts come from the same CreateTable call with the same flag, so any text
                ' difference between them, whitespace included, marks the table as mismatched.
                cDDLSrc = oSQL.DDL.MetaData.Scripts.CreateTable(cTbl, cSourceDb, True)

                Dim b As Boolean = False
                If Not cDDLSrc = cDDLTarg Then
                    ListBox5.Items.Add(oItem(ListBox2.ValueMember).ToString)
                    oSQL.DDL.MetaData.ActionReport.MessageAppend = vbCrLf & "TABLE : " & cTbl & vbCrLf
                    ' Line counts are taken by splitting on LF; they are compared after the loop
                    ' to detect extra lines in the target.
                    Dim nL As Integer = cDDLSrc.Split(vbLf).Length
                    Dim nR As Integer = cDDLTarg.Split(vbLf).Length

                    ' 1-based line positions in the source and target scripts; when a line matches
                    ' but its positions differ, the field is reported as out of order.
                    Dim col_position_Left As Integer = 1
                    Dim col_position_Right As Integer = 1
                    Dim cMissingSrcLine As String = ""
                    Dim dfn3 = cDDLSrc.Split(ControlChars.Lf)
                    For Each s In dfn3    ' one source line at a time
                        col_position_Right = 1
                        cMissingSrcLine = ""
                        Dim dfn4 = cDDLTarg.Split(ControlChars.Lf)
                        For Each a In dfn4    ' against the target lines
                            ' Matches lines by the part PartBetween takes from between "[" and
                            ' "]", in lowercase, and stops at the first match. col_position_Right
                            ' is then that line's position: for example, a match on the fifth
                            ' target line leaves it at 5.
                            If oLIB.Strings.PartBetween(a, "[", "]", False).ToLower = oLIB.Strings.PartBetween(s, "[", "]", False).ToLower Then 'FIND IF SOURCE LINE EXISTS AT TARGET?
                                cMissingSrcLine = a
                                Exit For
                            End If
                            col_position_Right += 1
                        Next

                        ' A source line with no match in the target adds nothing to the report.
                        If Not IsEmpty(cMissingSrcLine) Then
                            If s.CompareTo(cMissingSrcLine) = 0 Then
                                'same structure ...........

                            Else
                                ' Lines for the opening and closing parentheses are passed over
                                ' without a report, but still advance the source position.
                                If cMissingSrcLine.Trim.ToLower = "(" Then
                                    col_position_Left += 1
                                    Continue For
                                ElseIf s.Trim.ToLower = ")" Then
                                    col_position_Left += 1
                                    Continue For
                                Else
                                    If s.Trim.ToLower = cMissingSrcLine.Trim.ToLower Then 'it matches ignoring CRLF characters 
                                        If Not col_position_Left = col_position_Right Then
                                            oSQL.DDL.MetaData.ActionReport.MessageAppend = oLIB.Strings.PartBetween(s, "[", "]", False) & " - " & "Mis-match due to field order diff." & vbCrLf
                                        Else
                                            oSQL.DDL.MetaData.ActionReport.MessageAppend = s & vbCrLf & cMissingSrcLine & vbCrLf
                                        End If
                                        col_position_Left += 1
                                        ' Continue For resumes the outer loop over source lines,
                                        ' so the increment at the end of the loop is skipped here
                                        ' because it was already done above.
                                        Continue For
                                    Else
                                        'line differs
                                        oSQL.DDL.MetaData.ActionReport.MessageAppend = s & vbCrLf & cMissingSrcLine & vbCrLf
                                        b = True
                                    End If
                                End If
                            End If
                        End If
                        col_position_Left += 1
                    Next

                    ' Only a target with more lines than the source is reported here; for example,
                    ' source 10 lines and target 12 gives the extra-field message.
                    If Not nL = nR Then
                        If nL < nR Then  ' left has less lines than Right
                            oSQL.DDL.MetaData.ActionReport.MessageAppend = "Mis-match due to extra field(s) in target table." & vbCrLf
                            b = True
                        End If
                    End If

                    nMismatch += 1
                End If
            End If
        Next
        ' Replaces the header with the final count before the report is shown.
        oSQL.DDL.MetaData.ActionReport.Header = "Mismatched tables : " & nMismatch.ToString
        oSQL.DDL.MetaData.ActionReport.EndAndShow()

        Label23.Text = CStr(ListBox5.Items.Count)
    End Sub

    Private Sub ListBox5_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListBox5.MouseDoubleClick
        If ListBox5.Items.Count > 0 Then
            txtTableNm.Text = ListBox5.Text
            txtTableNm.Refresh()
            ' Double-clicking a mismatched table loads both of its scripts into the side-by-side
            ' panel.
            LoadTableStructures()
        End If
    End Sub
    Private Sub SetLavelVisible(ByVal c As Control, ByVal bVisible As Boolean)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If c.InvokeRequired Then
            ' The delegate points back at this method, so the call made through Invoke runs on the
            ' UI thread, where InvokeRequired is False and the Else branch sets Visible.
            Dim d As New SetLabelVisibleCallback(AddressOf SetLavelVisible)
            Me.Invoke(d, New Object() {c, bVisible})
        Else
            c.Visible = bVisible
        End If
    End Sub

    Private Sub SetPictureImage(ByVal p As PictureBox, ByVal img As System.Drawing.Image)
        If p.InvokeRequired Then
            ' Same marshalling as SetLavelVisible, with an inline lambda instead of a named
            ' delegate.
            p.Invoke(New MethodInvoker(Sub() p.Image = img))
        Else
            p.Image = img
        End If
    End Sub


    ''' <summary>
    ''' May run off the UI thread, which is why every label and picture update goes through
    ''' SetLavelVisible or SetPictureImage. The steps run in a fixed order against one ActionReport:
    ''' functions, column alters, missing tables, then default, primary key and foreign key
    ''' constraints, views dropped and recreated, and stored procedures dropped and recreated. Each
    ''' Header assignment labels the section that follows it in the report.
    ''' </summary>
    Private Sub ProgressThread1_TaskManaged(sender As Object, e As ProgressEventArgs) Handles ProgressThread1.TaskManaged
        If Not e.Cancel Then
            '1# ......................................missing functions
            oSQL.DDL.MetaData.ActionReport.Reset(cTargetDb)
            oSQL.DDL.MetaData.ActionReport.Header = "Copies absent Function(s):"
            ' The results of the function, default, primary key and foreign key steps drive no
            ' indicator; only their report sections record what happened.
            If (oSQL.DDL.MetaData.Creates.FnMissingAll(cSourceDb, cTargetDb, e)) Then
            End If
            '2# ......................................missing tables
            SetLavelVisible(LabelSp1, True)
            SetLavelVisible(LabelSp2, True)
            oSQL.DDL.MetaData.ActionReport.Header = "TABLES"
            ' PictureBox1 shows whether the column-alter step for existing target tables returned
            ' True.
            If (oSQL.DDL.MetaData.ModiStructure.ColumnsAlterAll(cTargetDb, 2, e)) Then
                SetPictureImage(PictureBox1, IMAGE_OK1)
            Else
                SetPictureImage(PictureBox1, IMAGE_FAIL2)
            End If

            SetLavelVisible(LabelSp3, True)
            oSQL.DDL.MetaData.ActionReport.Header = "Copies absent Table(s):"
            If (oSQL.DDL.MetaData.Creates.MissingTables(cSourceDb, cTargetDb, e)) Then
                SetPictureImage(PictureBox2, IMAGE_OK1)
            Else
                SetPictureImage(PictureBox2, IMAGE_FAIL2)
            End If

            oSQL.DDL.MetaData.ActionReport.Header = "DefaultConstraint(s):"
            If (oSQL.DDL.MetaData.Creates.MissingDFAll(cSourceDb, cTargetDb, e)) Then
            End If
            oSQL.DDL.MetaData.ActionReport.Header = "Primary Key Constraint(s):"
            ' Primary keys are created before foreign keys because SQL Server requires a foreign
            ' key to reference an existing primary key or unique constraint.
            If (oSQL.DDL.MetaData.Creates.MissingPKAll(cSourceDb, cTargetDb, e)) Then
            End If
            oSQL.DDL.MetaData.ActionReport.Header = "Foreign Key Constraint(s):"
            If (oSQL.DDL.MetaData.Creates.MissingFKAll(cSourceDb, cTargetDb, e)) Then
            End If

            '3# ......................................views
            SetLavelVisible(LabelSp4, True)
            SetLavelVisible(LabelSp5, True)
            oSQL.DDL.MetaData.ActionReport.Header = "Drop all existing Views:"
            If (oSQL.DDL.MetaData.Creates.DropViewsAll(cSourceDb, cTargetDb, e)) Then
                SetPictureImage(PictureBox3, IMAGE_OK1)
            Else
                SetPictureImage(PictureBox3, IMAGE_FAIL2)
            End If

            SetLavelVisible(LabelSp6, True)
            oSQL.DDL.MetaData.ActionReport.Header = "Recreates all Views:"
            If (oSQL.DDL.MetaData.Creates.CopyViewsAll(cSourceDb, cTargetDb, e)) Then
                SetPictureImage(PictureBox4, IMAGE_OK1)
            Else
                SetPictureImage(PictureBox4, IMAGE_FAIL2)
            End If

            '4# ......................................stored procedures
            SetLavelVisible(LabelSp7, True)
            SetLavelVisible(LabelSp8, True)
            oSQL.DDL.MetaData.ActionReport.Header = "Drop all existing StoredProcedures:"
            If (oSQL.DDL.MetaData.Creates.DropStoredProceduresAll(cSourceDb, cTargetDb, e)) Then
                SetPictureImage(PictureBox5, IMAGE_OK1)
            Else
                SetPictureImage(PictureBox5, IMAGE_FAIL2)
            End If

            SetLavelVisible(LabelSp9, True)
            oSQL.DDL.MetaData.ActionReport.Header = "Creates all StoredProcedures:"
            If (oSQL.DDL.MetaData.Creates.CopyStoredProceduresAll(cSourceDb, cTargetDb, e)) Then
                SetPictureImage(PictureBox6, IMAGE_OK1)
            Else
                SetPictureImage(PictureBox6, IMAGE_FAIL2)
            End If
            ' Closes the report. Unlike MkMismatchList, it is not shown here; TaskFinishAfter
            ' opens it in frmActionReport.
            oSQL.DDL.MetaData.ActionReport.End()
        End If

    End Sub

    Private Sub ProgressThread1_TaskFinish(sender As Object, e As ProgressFinishEventArgs) Handles ProgressThread1.TaskFinish
        ' The target is recorded as updated only when the task finished without an error; the
        ' status bar message is shown in both cases.
        If Not e.Error Is Nothing Then
            MessageBox.Show(e.Error.Message)
        Else
            'sets the last update of the business database
            oSQL.DDL.MetaData.BakFileInfo.isBusinessDbUpdated(cTargetDb, True)
        End If
        SystemData.HisabStatusBar.SetMsgText("Modify Table(s) Structure is completed.", False)

        ' Refreshes the missing-objects grid after the changes, through Invoke when called off the
        ' UI thread; unlike mkTargetList, it passes False for the collation flag.
        If DataGridView3.InvokeRequired Then
            DataGridView3.Invoke(New MethodInvoker(
                    Sub()
                        DataGridView3.DataSource = oSQL.DDL.MetaData.TwoDBs.ObjectList(cSourceDb, cTargetDb, eSqlJoin.TargetMissingsOnly, "", False)
                    End Sub)
             )
        Else
            DataGridView3.DataSource = oSQL.DDL.MetaData.TwoDBs.ObjectList(cSourceDb, cTargetDb, eSqlJoin.TargetMissingsOnly, "", False)
        End If
    End Sub

    Private Sub ProgressThread1_TaskFinishAfter(sender As Object, e As EventArgs) Handles ProgressThread1.TaskFinishAfter
        ' The report dialog must be created and shown on the UI thread, so the call is marshalled
        ' through Invoke when needed.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(
                   Sub()
                       Dim frm As New frmActionReport
                       frm.ShowDialog()
                       frm.Dispose()
                       frm = Nothing
                   End Sub)
                )
        Else
            Dim frm As New frmActionReport
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
        End If
    End Sub

    Private Sub btnModiTableStruct_Click(sender As Object, e As EventArgs) Handles btnModiTableStruct.Click
        ' Both database names must be set. The indicators are reset before the thread starts, so
        ' only steps that run in this pass show a result.
        If Not IsEmpty(cSourceDb) And Not IsEmpty(cTargetDb) Then

            'Status() ================================================================ 
            LabelSp1.Visible = False
            LabelSp2.Visible = False
            LabelSp3.Visible = False
            LabelSp4.Visible = False
            LabelSp5.Visible = False
            LabelSp6.Visible = False
            LabelSp7.Visible = False
            LabelSp8.Visible = False
            LabelSp9.Visible = False

            PictureBox1.Image = IMAGE_NA0
            PictureBox2.Image = IMAGE_NA0

            PictureBox3.Image = IMAGE_NA0
            PictureBox4.Image = IMAGE_NA0

            PictureBox5.Image = IMAGE_NA0
            PictureBox6.Image = IMAGE_NA0
            '=========================================================================

            ProgressThread1.Start(Nothing, "")
        End If
    End Sub

    Private Sub btnDropAllViews_Click(sender As Object, e As EventArgs) Handles btnDropAllViews.Click
        MessageBox.Show(oSQL.DDL.MatchDbCollate("master", "hisabxp").ToString)
    End Sub

    Private Sub btnCopyAbsentViews_Click(sender As Object, e As EventArgs) Handles btnCopyAbsentViews.Click
        MessageBox.Show("complete")
    End Sub


    Private Sub btnLoadObjectsBoth_Click(sender As Object, e As EventArgs) Handles btnLoadObjectsBoth.Click
        bothObjectListUpdate()
    End Sub
    Private Sub bothObjectListUpdate()
        ' TxtBox1 holds the object type codes passed to ObjectList to choose which kinds of object
        ' both grids list.
        Dim cObjectTypeCodes As String = TxtBox1.Text

        DataGridView1.DataSource = oSQL.DDL.MetaData.GetAsBs.ObjectList(cSourceDb, cObjectTypeCodes)
        ' Writes the row count into the grid's ShowRecPosition control.
        DataGridView1.ShowRecPosition.Text = DataGridView1.RowCount.ToString

        With DataGridView1
            With .ColDisplay
                ' Captions and widths are given as comma-separated lists, one entry per column in
                ' order.
                .CaptionList = "Object,Table,Schema,Name,Type"
                .WidthList = "150,100,55,,40"
            End With
        End With

        '-----------------------------------------------------------------------------------------
        If Not IsEmpty(cTargetDb) Then
            DataGridView2.DataSource = oSQL.DDL.MetaData.GetAsBs.ObjectList(cTargetDb, cObjectTypeCodes)
            DataGridView2.ShowRecPosition.Text = DataGridView2.RowCount.ToString
        Else

            'because target db is not yet set
            DataGridView2.DataSource = Nothing
            DataGridView2.ShowRecPosition.Text = DataGridView2.RowCount.ToString
        End If
    End Sub

    Private Sub btnActionReport_Click(sender As Object, e As EventArgs) Handles btnActionReport.Click
        Dim frm As New frmActionReport
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    Private Sub lblMismatchTable_Click(sender As Object, e As EventArgs) Handles lblMismatchTable.Click
        MkMismatchList()
    End Sub

    Private Sub btnCopyAbsentTables_Click(sender As Object, e As EventArgs) Handles btnCopyAbsentTables.Click
        MessageBox.Show(oSQL.DDL.MetaData.BakFileInfo.LastWriteDate.ToString)
        MessageBox.Show(oSQL.DDL.MetaData.Catalog.ActionReport, "ActionReport")
        oLIB.copyToClip(oSQL.DDL.MetaData.Catalog.ActionReport)
    End Sub

    Private Sub Label3_MouseClick(sender As Object, e As MouseEventArgs) Handles Label3.MouseClick
        If Not IsEmpty(cSourceDb) And Not IsEmpty(cTargetDb) Then
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' Left click asks to apply the source's collation to the target; right click asks
                ' to apply master's. Button2 (No) is the default answer.
                If MessageBox.Show(cSourceDb & " to " & cTargetDb, "Collate Change", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    oSQL.DDL.MatchDbCollate(cSourceDb, cTargetDb)
                End If

            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                If MessageBox.Show("master to " & cTargetDb, "Collate Change", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    oSQL.DDL.MatchDbCollate("master", cTargetDb)
                End If
            End If
        End If
    End Sub
    Private Sub btnOnOff_Click(sender As Object, e As EventArgs) Handles btnOnOff.Click
        Panel1.Visible = False
    End Sub
    Private Sub LoadTableStructures()
        '  ....................................
        Panel1.Location = New Point(192, 80)
        If Not Panel1.Visible Then Panel1.Visible = True

        ListBox3.DataSource = Nothing
        ListBox4.DataSource = Nothing
        ListBox6.Items.Clear()
        ListBox7.Items.Clear()

        Dim t As String = txtTableNm.Text.ToString
        If Not IsEmpty(t) Then
            Dim cDdl As String = ""
            cDdl = oSQL.DDL.MetaData.Scripts.CreateTable(t, cSourceDb, True)
            ' Each element is one line of the CREATE script; ListBox3 holds the source's lines,
            ' ListBox4 the target's, and the labels show each line count.
            Dim cDdlSep As String() = cDdl.Split(vbLf)

            '(LEFT) source
            With ListBox3
                .DataSource = cDdlSep
                Label14.Text = .Items.Count.ToString

            End With
            cDdl = ""
            cDdl = oSQL.DDL.MetaData.Scripts.CreateTable(t, cTargetDb, True)

            cDdlSep = cDdl.Split(vbLf)

            '(Right) target
            With ListBox4
                .DataSource = cDdlSep
                Label5.Text = .Items.Count.ToString

            End With
        End If
    End Sub
    ''' <summary>
    ''' Uses the lines that LoadTableStructures loaded, so LoadTableStructures must run first.
    ''' Source lines found in the target go to ListBox6 and the rest to ListBox7.
    ''' </summary>
    Private Sub DoTableStructures()
        '  ....................................

        Dim t As String = txtTableNm.Text.ToString
        If Not IsEmpty(t) Then
            If ListBox3.Items.Count > 0 And ListBox4.Items.Count > 0 Then
                ListBox6.Items.Clear()
                ListBox7.Items.Clear()
                For Each oItem In ListBox3.Items   'ListBoxLeft
                    Dim t1 As String = oItem.ToString

                    ' is the line in the target table? ----------------------------------------------------------
                    Dim n As Integer = ListBox4.FindStringExact(t1)
                    If n <> -1 Then
                        ListBox4.SetSelected(n, True) ' shows the match at right
                        ListBox6.Items.Add(t1.ToString)
                    Else
                        ListBox7.Items.Add(t1.ToString)
                    End If
                Next
            End If

            ' Set outside the count check, so when either script list is empty both labels show
            ' the counts left from the cleared or earlier lists.
            Label18.Text = ListBox6.Items.Count.ToString
            Label22.Text = ListBox7.Items.Count.ToString

        End If

    End Sub


    Private Sub btnCompareTblStruct_Click(sender As Object, e As EventArgs) Handles btnCompareTblStruct.Click
        DoTableStructures()
    End Sub


    Private Sub ListBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox2.SelectedIndexChanged
        Label21.Text = (ListBox2.SelectedIndex + 1).ToString & "/" & ListBox2.Items.Count.ToString
    End Sub
    Private Sub ListBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox5.SelectedIndexChanged
        ' Shows the selected mismatched table's position out of the total, for example "2/4".
        Label23.Text = (ListBox5.SelectedIndex + 1).ToString & "/" & ListBox5.Items.Count.ToString
    End Sub
End Class
End Namespace
