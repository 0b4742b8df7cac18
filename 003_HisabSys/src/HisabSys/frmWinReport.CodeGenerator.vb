' Builds the Visual Basic source of a report routine from the form's settings and the rows of two
' design grids, and writes it into TxtBox1. GenCode first checks the routine name, then writes a
' page-settings block and a WinTable block. DataGridView1 supplies the titles band and
' DataGridView2 the summary band, and both are walked by the same row-state logic. In each grid a
' master row opens a table, the column rows whose Tag points to it follow it, and a single row
' stands alone. Hint comments are added between the sections, and the text is closed to match the
' chosen Function or Sub header.
Imports System.Drawing.Printing
Imports System.Windows.Forms

Imports HisabSys.ZENVAREX.Core
Imports HisabSys.DataMaster
Imports HisabSys.Reports

Namespace HisabSys
Partial Class frmWinReport
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Each output line is added to one growing string; nothing is written to TxtBox1 until every
    ''' section is built, so an early Exit Sub leaves the previous output in place.
    ''' </summary>
    Private Sub GenCode()

        ' sCode accumulates the generated source; sMaster is the routine name, used in the header,
        ' the footer and the closing-line comments.
        Dim sCode As String = "" : Dim sMaster As String = ""

        sMaster = TxtBoxHint9.Text.Trim

        ' When the name still contains the default report-name constant, the counter is bumped and
        ' the box is rewritten as constant plus counter, so repeated runs give distinct names;
        ' with the counter at 2 the name becomes the constant followed by "3".
        If sMaster.Contains(C_REPORTNM) Then
            nReportNm_counter += 1
            TxtBoxHint9.Text = C_REPORTNM + nReportNm_counter.ToString
            sMaster = TxtBoxHint9.Text.Trim
        End If

        ' An empty name puts focus back on the name box and stops quietly; a name with a space
        ' also shows a short splash message, because it becomes an identifier in "Public Sub
        ' <name>".
        If IsEmpty(sMaster) Then
            TxtBoxHint9.Focus() : TxtBoxHint9.SelectAll() : Exit Sub
        ElseIf sMaster.Contains(" ") Then
            TxtBoxHint9.Focus() : TxtBoxHint9.SelectAll()
            ZENVAREX.Dialog.SplashMsg("Must not contains any space.", New System.Drawing.Size(250, 50), 1, "") : Exit Sub
        End If

        ' c1 is the 10-space indent used for every body line; c2 adds a dot so that a line such as
        ' c2 + "SetPaper(...)" becomes a member call inside the enclosing generated With block.
        Dim c1 As String = Space(10)
        Dim c2 As String = c1 + "."

        ' A checked chkFunction produces a Function returning eRepoStatus with a bRet local, which
        ' the footer later sets to Success and returns; otherwise a Sub with the same two
        ' parameters is produced.
        If chkFunction.Checked Then
            sCode = "Public Function " + sMaster + "(param1,param2) As eRepoStatus" + vbCrLf
            sCode = sCode + c1 + "Dim bRet = eRepoStatus.NA" + vbCrLf + vbCrLf
        Else
            sCode = "Public Sub " + sMaster + "(param1,param2)" + vbCrLf + vbCrLf
        End If

        ' pp1 is the page-settings object passed to the WinTable constructor further down, so its
        ' With block must be closed before MkRpt is declared.
        sCode = sCode + "Dim pp1 As New Reports.tPgSettings" + vbCrLf
        sCode = sCode + "With pp1" + vbCrLf

        ' A non-empty cMorePaper is written as the SetPaper argument as it stands; otherwise the
        ' combo text is written as a member of .Papers.
        If IsEmpty(cMorePaper) Then
            sCode = sCode + c2 + "SetPaper(.Papers." + Cbo1.Text.Trim + ")" + vbCrLf
        Else
            sCode = sCode + c2 + "SetPaper(" + cMorePaper + ")" + vbCrLf
        End If

        ' Left, right and top are kept as the raw box text, while bottom goes through CInt, which
        ' raises an exception when the box text isn't a whole number.
        Dim mnLeft As String = TxtBoxNum2.Text
        Dim mnRight As String = TxtBoxNum4.Text
        Dim mnTop As String = TxtBoxNum3.Text
        Dim mnBottom As Integer = CInt(TxtBoxNum5.Text)

        ' When all four margins are zero, the one call SetMarginsToZero is emitted.
        If mnLeft = 0 And mnRight = 0 And mnTop = 0 And mnBottom = 0 Then
            sCode = sCode + c2 + "SetMarginsToZero()" + vbCrLf
        Else
            ' The arguments are written in top, left, right, bottom order, not in the order they
            ' were read; left 10, right 5, top 20, bottom 15 gives SetMargins(20, 10, 5, 15).
            sCode = sCode + c2 + "SetMargins(" + mnTop.ToString + ", " + mnLeft.ToString + ", " + mnRight.ToString + ", " + mnBottom.ToString + ")" + vbCrLf
        End If

        ' Boolean.ToString gives "True" or "False", which are valid VB literals, so each checkbox
        ' state can be pasted straight into an assignment.
        sCode = sCode + c2 + "AutoPgNo.SwithOn = " + AutoPgNo.Checked.ToString + vbCrLf
        sCode = sCode + c2 + "AutoPgNo.SkipPage1 = " + SkipPage1.Checked.ToString + vbCrLf
        sCode = sCode + c2 + "AutoPgNo.Prefix = " + ToQuote(TxtBox2.Text) + vbCrLf

        sCode = sCode + c2 + "PageSettings.Landscape = " + Landscape.Checked.ToString + vbCrLf
        sCode = sCode + c2 + "ClosePreviewAfterPrint = " + ClosePreviewAfterPrint.Checked.ToString + vbCrLf

        sCode = sCode + "End With '-- pp1" + vbCrLf + vbCrLf
        sCode = sCode + "Dim MkRpt As New Reports.WinTable(pp1)" + vbCrLf
        sCode = sCode + "With MkRpt" + vbCrLf + vbCrLf
        ' getRegion is called with False before a section and with True after it, and each
        ' section's calls come in such a pair.
        sCode = sCode + getRegion("Design Helper", False)
        sCode = sCode + c2 + "LineNoShow = " + LineNoShow.Checked.ToString + vbCrLf
        sCode = sCode + c2 + "PageBreakShow = " + PageBreakShow.Checked.ToString + vbCrLf
        sCode = sCode + c2 + "BottomAlign = " + BottomAlign.Checked.ToString + vbCrLf
        sCode = sCode + c2 + "CellBorderAssignH = " + CellBorderAssignH.Checked.ToString + vbCrLf
        sCode = sCode + getRegion("Design Helper", True)
        sCode = sCode + getRegion("Fonts", False)
        ' font holds the WinTable default font, and fontTitle is derived from it: size 11 bold
        ' when FontTitle1 is checked, otherwise size 12.
        sCode = sCode + c1 + "Dim font = .FontDefault" + vbCrLf


        If FontTitle1.Checked Then
            sCode = sCode + c1 + "Dim fontTitle = .Font2Font(font, 11, FontStyle.Bold)" + vbCrLf
        Else
            sCode = sCode + c1 + "Dim fontTitle = .Font2Font(font, 12)" + vbCrLf
        End If

        ' Each string in oFONTS is added as its own indented line, as it stands, after a blank
        ' separator line.
        If oFONTS.Count > 0 Then
            sCode = sCode + vbCrLf
            For Each s As String In oFONTS
                sCode = sCode + c1 + s + vbCrLf
            Next
        End If

        sCode = sCode + getRegion("Fonts", True)

        ' sRegion names the current section both in the region markers and in the "' <region> :
        ' ..." comments written above each definition.
        Dim sRegion As String = ""
        sRegion = "Titles Band"
        sCode = sCode + getRegion(sRegion, False) + vbCrLf

        ' row remembers the Tag of the last non-single row handled, that is, its master row or
        ' Nothing; comparing it with the current row's Tag tells the first column of a table from
        ' the later ones.
        Dim row As DataGridViewRow = Nothing
        ' nCol counts the columns emitted for the current table, nTbl holds that table's master
        ' name, and nCols gathers its indented "Cols.Add(...)" lines until the table is complete.
        Dim nCol As Int32 = 0
        Dim nTbl As String = ""
        Dim nCols As String = ""
        ' bSingle makes sure the sample bs data-loop comment block is written at most once, and
        ' bDetail turns true once a table's columns are complete and its ToTable call has been
        ' written.
        Dim bSingle As Boolean = False
        Dim bDetail As Boolean = False
        ' nBs numbers the generated BindingSource variables, bs1, bs2 and so on, so that each data
        ' loop gets its own name.
        Dim nBs As Integer = 0
        ' bWrapCmt stays False until the first column row past a table's first column is handled;
        ' until then, each blank, single or completed-table entry also gets the commented
        ' ToTableRepeat alternative.
        Dim bWrapCmt As Boolean = False

        ' Grid cells as read here: 0 name, 1 width, 2 font expression, 3 image flag, 4 single-line
        ' flag, 5 column count (read from a master row), 6 text, 7 alignment; a row's Tag refers
        ' to its master row.
        For Each dgvRow As DataGridViewRow In DataGridView1.Rows
            With dgvRow
                ' A null or empty text cell becomes "", so the ToQuote and IsEmpty checks below
                ' always get a string.
                Dim sText As String = CStr(.Cells(6).Value)
                If IsEmpty(sText) Then sText = ""

                ' A row whose name cell equals BANKLINE emits a blank-line call instead of a
                ' definition.
                If .Cells(0).Value = BANKLINE Then
                    sCode = sCode + c1 + ".ToBlank() " + vbCrLf + vbCrLf

                    If Not bWrapCmt Then
                        sCode = sCode + c1 + "''Or may use single entry for both: ToTable as well as ToRepeat :-" + vbCrLf
                        sCode = sCode + c1 + "'.ToTableRepeatBlank()" + vbCrLf + vbCrLf
                    End If
                Else
                    Dim s As String = ""
                    ' The name cell becomes the generated variable name, so it must be a valid
                    ' identifier for the output to compile.
                    s = .Cells(0).Value.ToString 'Column Variable = Cell Name (Column)
                    Dim b As Boolean = CBool(.Cells(4).Value) ' Single Line Flag set

                    ' A single row defines one stand-alone cell, written with GetNew, a With block
                    ' and its own ToTable call, and takes no part in the master and column state.
                    If b Then
                        Dim bImg As Boolean = CBool(.Cells(3).Value)

                        sCode = sCode + c1 + "' " + sRegion + " : " + s +
                            " (Single" + IIf(bImg, " with Image", "") +
                            ") define ---" + vbCrLf
                        sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                        sCode = sCode + c1 + "With " + s + vbCrLf
                        sCode = sCode + c1 + c1 + ".Text = " + ToQuote(sText) + vbCrLf
                        ' The width is written only when it is below nPgWidth; a width at or above
                        ' the page width is left out of the generated code.
                        If .Cells(1).Value < nPgWidth Then
                            sCode = sCode + c1 + c1 + ".Width = " + .Cells(1).Value.ToString + vbCrLf
                        End If
                        sCode = sCode + c1 + c1 + ".Font = " + .Cells(2).Value.ToString + vbCrLf
                        ' Alignment is written only when it differs from "Left", and the cell
                        ' value is added as an eHoriAlign member name.
                        If .Cells(7).Value <> "Left" Then sCode = sCode + c1 + c1 + ".Align = eHoriAlign." + .Cells(7).Value.ToString + vbCrLf
                        sCode = sCode + c1 + "End With '-- " + s + vbCrLf

                        ' With the image flag set, a plain ToTable is still emitted, followed by a
                        ' commented template with <IMAGE> and <LOCATION> placeholders to edit.
                        If bImg Then
                            sCode = sCode + c2 + "ToTable(" + s + ")  'NOTE: To use image" + vbCrLf
                            sCode = sCode + c1 + "'Just replace it by edit the following code line :-" + vbCrLf
                            sCode = sCode + c1 + "'.ToTable(" + s + ",<IMAGE>,<LOCATION e.g.290>)" + vbCrLf + vbCrLf

                            If Not bWrapCmt Then
                                sCode = sCode + c1 + "''Or may use single entry for both: ToTable as well as ToRepeat :-" + vbCrLf
                                sCode = sCode + c1 + "'.ToTableRepeat(" + s + ")  'NOTE: To use image" + vbCrLf
                                sCode = sCode + c1 + "'.ToTableRepeat(" + s + ",<IMAGE>,<LOCATION e.g.290>)" + vbCrLf + vbCrLf
                            End If
                        Else
                            sCode = sCode + c2 + "ToTable(" + s + ")" + vbCrLf + vbCrLf

                            If Not bWrapCmt Then
                                sCode = sCode + c1 + "''Or may use single entry for both: ToTable as well as ToRepeat :-" + vbCrLf
                                sCode = sCode + c1 + "'.ToTableRepeat(" + s + ")" + vbCrLf + vbCrLf
                            End If
                        End If
                    Else
                        ' A non-single row with a Tag is a column of the table named by that Tag;
                        ' one without a Tag is a master row that starts a new table.
                        If dgvRow.Tag IsNot Nothing Then
                            ' The Tag differs from row only on the first column after its master
                            ' row, because the master row set row to its own Nothing Tag; this
                            ' branch starts nCols afresh instead of appending.
                            If dgvRow.Tag IsNot row Then
                                nCol += 1
                                ' The column variable is prefixed with its master's name; master
                                ' "d2" and column "c1" give "d2_c1", which keeps names from
                                ' clashing across tables.
                                s = .Tag.Cells(0).Value.ToString + "_" + s
                                sCode = sCode + vbCrLf + c1 + "' " + sRegion + " : Column" + nCol.ToString + " of " + nTbl + " define ---" + vbCrLf
                                sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                                sCode = sCode + c1 + "With " + s + vbCrLf

                                ' An empty text falls back to "Col" plus the column's position, so
                                ' the third column of a table reads "Col3".
                                sCode = sCode + c1 + c1 + ".Text = " + IIf(IsEmpty(sText), ToQuote("Col" + nCol.ToString), ToQuote(sText)) + vbCrLf
                                sCode = sCode + c1 + c1 + ".Width = " + .Cells(1).Value.ToString + vbCrLf
                                sCode = sCode + c1 + c1 + ".Font = " + .Cells(2).Value.ToString + vbCrLf
                                If .Cells(7).Value <> "Left" Then sCode = sCode + c1 + c1 + ".Align = eHoriAlign." + .Cells(7).Value.ToString + vbCrLf

                                sCode = sCode + c1 + "End With '-- " + s + vbCrLf

                                nCols = c1 + c2 + "Cols.Add(" + s + ")"
                            Else
                                ' Later columns of the same table repeat the definition and append
                                ' to nCols; only this branch checks whether the table is complete.
                                nCol += 1
                                s = .Tag.Cells(0).Value.ToString + "_" + s
                                sCode = sCode + vbCrLf + c1 + "' " + sRegion + " : Column" + nCol.ToString + " of " + nTbl + " define ---" + vbCrLf
                                sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                                sCode = sCode + c1 + "With " + s + vbCrLf

                                sCode = sCode + c1 + c1 + ".Text = " + IIf(IsEmpty(sText), ToQuote("Col" + nCol.ToString), ToQuote(sText)) + vbCrLf
                                sCode = sCode + c1 + c1 + ".Width = " + .Cells(1).Value.ToString + vbCrLf
                                sCode = sCode + c1 + c1 + ".Font = " + .Cells(2).Value.ToString + vbCrLf

                                If .Cells(7).Value <> "Left" Then sCode = sCode + c1 + c1 + ".Align = eHoriAlign." + .Cells(7).Value.ToString + vbCrLf

                                sCode = sCode + c1 + "End With '-- " + s + vbCrLf

                                ' Each Cols.Add line gets its own line break and a double indent
                                ' (c1 + c2), so it sits inside the "With <table>" block written at
                                ' completion.
                                nCols = nCols + vbCrLf + c1 + c2 + "Cols.Add(" + s + ")"

                                ' Completion is reached when the running column count equals the
                                ' count in the master row's cell 5; with a count of 4, the fourth
                                ' column row writes the With block, the font-style hint and
                                ' ToTable(<table>).
                                If nCol = dgvRow.Tag.Cells(5).Value Then
                                    sCode = sCode + vbCrLf + c1 + "' " + sRegion + " : " + nTbl + ".Cols adding " + nCol.ToString + " columns ---" + vbCrLf
                                    sCode = sCode + c1 + "With " + nTbl + vbCrLf
                                    sCode = sCode + nCols + vbCrLf
                                    sCode = sCode + c1 + "End With '-- " + nTbl + vbCrLf

                                    sCode = sCode + c1 + "'' To change font size and font styles of columns --- " + vbCrLf
                                    sCode = sCode + c1 + "' For Each c As Reports.tDocuTbl In " + nTbl + ".Cols" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "c.FontSize = 12" + c1 + c1 + "' Font size of all columns will be 12 " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "If " + nTbl + ".Cols.IndexOf(c) = 1 Then ' Only 2nd cols will be bold " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + "c.Bold = True" + c1 + "' Others are: c.Italic, c.Underline, c.Strikeout" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "End If" + vbCrLf
                                    sCode = sCode + c1 + "' Next c " + vbCrLf + vbCrLf

                                    sCode = sCode + c2 + "ToTable(" + nTbl + ")" + vbCrLf
                                    sCode = sCode + c1 + "'.ToTable(" + nTbl + ", eCellBorder.Grid)" + c1 + "' Or may use it for grid cell border, etc." + vbCrLf + vbCrLf

                                    If Not bWrapCmt Then
                                        sCode = sCode + c1 + "''Or may use single entry for both: ToTable as well as ToRepeat :-" + vbCrLf
                                        sCode = sCode + c1 + "'.ToTableRepeat(" + nTbl + ")" + vbCrLf
                                        sCode = sCode + c1 + "'.ToTableRepeat(" + nTbl + ", eCellBorder.Grid)" + c1 + "' Or may use it for grid cell border, etc." + vbCrLf + vbCrLf
                                    End If

                                    ' This marks that a complete table has been written, which
                                    ' allows the one-time sample data-loop hint below.
                                    If DataGridView1.Rows.IndexOf(dgvRow) <= DataGridView1.RowCount - 1 Then bDetail = True
                                End If

                                ' After the first column row that reaches this branch, the
                                ' ToTableRepeat alternatives are no longer written for any later
                                ' row in this grid.
                                If Not bWrapCmt Then bWrapCmt = True

                                ' The sample loop over bs.DataSource is written only once per run,
                                ' after the first completed table, and bSingle then blocks any
                                ' repeat.
                                If Not bSingle And bDetail Then
                                    sCode = sCode + vbCrLf + c1 + "''using bs as data source --- " + vbCrLf
                                    sCode = sCode + c1 + "'' You may define string variable(s) to store bs data for much formatting --- " + vbCrLf
                                    sCode = sCode + c1 + "' Dim col1, col2, col3, col4, col5, col6, col7 As String" + vbCrLf + vbCrLf
                                    sCode = sCode + c1 + "' For Each r As DataRow In bs.DataSource.Rows " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "If r(""MFG"").ToString.Length > 4 Then" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + "col1 = r(""MFG"").ToString.Substring(0, 4)" + c1 + "' Truncate text after 4 characters " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "Else" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + "col1 = r(""MFG"").ToString" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "End If" + vbCrLf + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "col2 = r(""mybatch"").ToString" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "col3 = ""  "" +Left(r(""nm"").ToString, 23)" + c1 + "' Add pefix 2 space and truncate after 23 characters " + vbCrLf + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "If r(""expdt"").ToString <> """" Then" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + "col4 = CDate(r(""expdt"")).ToString(""MM/yy"")" + c1 + "' Format date type as 02/18 " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "Else" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + "col4 = """"" + c1 + c1 + "' Display balnk when date type data is null " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "End If" + vbCrLf + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "col5 = .FormatDec(r(""qty""), 1)" + c1 + c1 + "' Format numeric data as 1 decimal " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "col6 = .FormatDec(r(""mrp""), 2)" + c1 + c1 + "' Format numeric data as 2 decimal " + vbCrLf + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "col7 = .FormatDec(r(""qty"") * r(""rate""), 2)" + c1 + "' Calculated numeric data, format 2 decimal " + vbCrLf + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "With " + nTbl + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + ".Cols(0).Text = col1" + c1 + c1 + "' or may directly use: r(""MFG"").ToString" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + ".Cols(1).Text = col2" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + ".Cols(2).Text = col3" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + ".Cols(3).Text = col4" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + ".Cols(4).Text = col5" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + ".Cols(5).Text = col6" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + ".Cols(6).Text = col7" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "End With '-- " + nTbl + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + ".ToTable(" + nTbl + ")" + vbCrLf
                                    sCode = sCode + c1 + "' Next r " + vbCrLf + vbCrLf
                                    bSingle = True
                                End If

                                ' Cell 0's Tag, when set, holds a field count; above 1 it produces
                                ' a live (uncommented) data loop that binds a BindingSource to a
                                ' placeholder query and fills one column per field.
                                If dgvRow.Cells(0).Tag IsNot Nothing Then
                                    Dim nCurCount As Int32 = CInt(dgvRow.Cells(0).Tag)
                                    If nCurCount > 1 Then
                                        nBs += 1
                                        sCode = sCode + c1 + "Dim bs" + nBs.ToString + " As New BindingSource" + vbCrLf
                                        sCode = sCode + c1 + "bs" + nBs.ToString + ".DataSource = HisabSys.DataMaster.oSQL.openQuery(" + """yourSql""" + ")" + vbCrLf + vbCrLf
                                        sCode = sCode + c1 + "For Each r As DataRow In bs" + nBs.ToString + ".DataSource.Rows " + vbCrLf
                                        sCode = sCode + c1 + c1 + "With " + nTbl + vbCrLf
                                        ' Fields are numbered from 1 while columns are indexed
                                        ' from 0; a count of 3 writes .Cols(0) to .Cols(2) filled
                                        ' from "FieldNm1" to "FieldNm3".
                                        For i As Int32 = 0 To nCurCount - 1
                                            sCode = sCode + c1 + c1 + c1 + ".Cols(" + i.ToString + ").Text = r(""FieldNm" + (i + 1).ToString + """).ToString" + vbCrLf
                                        Next
                                        sCode = sCode + c1 + c1 + "End With '-- " + nTbl + vbCrLf
                                        sCode = sCode + c1 + c1 + ".ToTable(" + nTbl + ")" + vbCrLf
                                        sCode = sCode + c1 + "Next r " + vbCrLf + vbCrLf
                                    End If
                                End If
                            End If
                        Else
                            ' A master row resets the column counter, the table name and the
                            ' pending Cols.Add lines, so the columns that follow belong to this
                            ' table alone.
                            nCol = 0
                            nTbl = s
                            nCols = ""
                            sCode = sCode + c1 + "' " + sRegion + " : " + nTbl + " (Column Master) define ---" + vbCrLf
                            sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                        End If
                        ' row is updated after every non-single row, so that the next row's Tag
                        ' can be compared with it.
                        row = .Tag
                    End If
                End If
            End With
        Next

        ' The titles region is closed before the hint section opens, since each region is opened
        ' and closed in turn.
        sCode = sCode + getRegion(sRegion, True)

        ' The "More code hints" region is made up entirely of commented sample calls, so it
        ' changes nothing when the generated routine runs.
        sRegion = "More code hints"
        sCode = sCode + getRegion(sRegion, False) + vbCrLf

        sCode = sCode + c1 + "''Sets company name as water mark --- " + vbCrLf
        sCode = sCode + c1 + "' .SetWaterMark = BusinessData.Options.Company.Name " + vbCrLf
        sCode = sCode + c1 + "''Gets Rs. sysmbol --- " + vbCrLf
        sCode = sCode + c1 + "'Dim Rs As String = .RsSymbol" + vbCrLf
        sCode = sCode + c1 + "'d2.Cols(0).ToSumText(""Total ("" + Rs + ""):"",, True)" + vbCrLf + vbCrLf
        sCode = sCode + c1 + "'' .NumSpell()    'Converts the specified number to words (Indian currency)" + vbCrLf + vbCrLf
        sCode = sCode + c1 + "''Running total related objects available from WinTable ---" + vbCrLf
        sCode = sCode + c1 + "'.SumBlocks  'Collection of ColumnBlockInfo for ColumnBlocks which have same number of columns" + vbCrLf
        sCode = sCode + c1 + "'.SumRowIndexFirst  'The Row Index that poses the Sum" + vbCrLf
        sCode = sCode + c1 + "'.SumRowIndexLast  'The Row Index that poses the Sum" + vbCrLf
        sCode = sCode + c1 + "'.SumRows  'The Row Collection that poses the Sum object(s)" + vbCrLf + vbCrLf
        sCode = sCode + c1 + "'.BalanceBf()  'To display any Single balance b/f with adjusting width, at a specified x co-ordinate" + vbCrLf
        sCode = sCode + c1 + "'.ToSumPrint()  'print all Sum(s) ony of a row where you call it" + vbCrLf

        sCode = sCode + vbCrLf + c1 + "''=========================================" + vbCrLf
        sCode = sCode + c1 + "''Each Reports.tDocuTbl have the following featues to be used:" + vbCrLf
        sCode = sCode + c1 + "''=========================================" + vbCrLf
        sCode = sCode + c1 + "''Treat any number as string and not apply auto right alignment, numeric format ---" + vbCrLf
        sCode = sCode + c1 + "'.SkipAsNumber = True" + vbCrLf
        sCode = sCode + c1 + "''Draw a box around ---" + vbCrLf
        sCode = sCode + c1 + "'.Box = True" + vbCrLf
        sCode = sCode + c1 + "''To metioned the Width as a percent of page-width ---" + vbCrLf
        sCode = sCode + c1 + "'.IsPercentW = True" + vbCrLf
        sCode = sCode + c1 + "''To wrap text when not fit within the metioned Width ---" + vbCrLf
        sCode = sCode + c1 + "'.WrapText = True" + vbCrLf
        sCode = sCode + c1 + "''Or when WrapText = False and not fit within the Width, to apply the text Ellipsis ---" + vbCrLf
        sCode = sCode + c1 + "'.Ellipsis = True" + vbCrLf
        sCode = sCode + c1 + "''Put ""0"" to not suppress Zero. Or the other character will be used to supress zero (0) ---" + vbCrLf
        sCode = sCode + c1 + "'.ZeroSuppressChar = "" - "" ' Displays - for zero (0)" + vbCrLf + vbCrLf
        sCode = sCode + c1 + " ''You may also use: .Ellipsis, .GetCasing(), .InsertComma()" + vbCrLf
        sCode = sCode + c1 + " ''Following ReadOnly properties are also avaliable: .RowIndex, .ColumnIndex, .ParentIndex" + vbCrLf + vbCrLf

        sCode = sCode + c1 + "''Running total related ---" + vbCrLf
        sCode = sCode + c1 + "''Specify to store Running total ---" + vbCrLf
        sCode = sCode + c1 + "'.ToSum()  'For calculating numbers stored by variable/field. e.g., .Cols(13).ToSum(row(""netamt"")) " + vbCrLf
        sCode = sCode + c1 + "'.ToSumText()  'For display any text with running total" + vbCrLf + vbCrLf
        sCode = sCode + c1 + "''A COMPLETE CODE RELATING Running total ---" + vbCrLf
        sCode = sCode + c1 + "'.Cols(6).ToSum(row(""mrpall""),, 10)" + vbCrLf
        sCode = sCode + c1 + "'If .SumBlocks.Count > 0 Then" + vbCrLf
        sCode = sCode + c1 + "'" + c1 + ".ToBlank()" + vbCrLf
        sCode = sCode + c1 + "'" + c1 + ".ToSumPrint(.SumBlocks(0).RowLast, eCellBorder.TopBottom)" + vbCrLf
        sCode = sCode + c1 + "'" + c1 + ".SetCurrentCellBorder(eCellBorder.Grid, ""6,  13"")" + vbCrLf
        sCode = sCode + c1 + "'End If '-- .SumBlocks.Count > 0" + vbCrLf

        sCode = sCode + vbCrLf + getRegion(sRegion, True)

        ' The summary band repeats the titles-band logic on DataGridView2, writing ToSummary and
        ' ToBlankSummary in place of ToTable and ToBlank, with no repeat hints and no data loops.
        sRegion = "Summary Band"
        sCode = sCode + getRegion(sRegion, False) + vbCrLf

        ' The table state is reset so that a table left open in the titles grid cannot carry its
        ' name, column count or Cols.Add lines into the summary band; bWrapCmt isn't reset because
        ' the summary loop doesn't read it.
        row = Nothing
        nCol = 0
        nTbl = ""
        nCols = ""
        bSingle = False
        bDetail = False
        nBs = 0

        ' Cell meanings, the master-row Tag links and the completion rule (cell 5) are the same as
        ' in DataGridView1.
        For Each dgvRow As DataGridViewRow In DataGridView2.Rows
            With dgvRow
                Dim sText As String = CStr(.Cells(6).Value)
                If IsEmpty(sText) Then sText = ""

                ' Blank summary lines emit ToBlankSummary, with no repeat hint.
                If .Cells(0).Value = BANKLINE Then
                    sCode = sCode + c1 + ".ToBlankSummary() " + vbCrLf + vbCrLf
                Else
                    Dim s As String = ""
                    s = .Cells(0).Value.ToString
                    Dim b As Boolean = CBool(.Cells(4).Value) ' Single Line Flag set

                    ' A single summary row is written like a single title row but is placed with
                    ' ToSummary.
                    If b Then
                        Dim bImg As Boolean = CBool(.Cells(3).Value)

                        sCode = sCode + c1 + "' " + sRegion + " : " + s + " (Single" + IIf(bImg, " with Image", "") + ") define ---" + vbCrLf
                        sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                        sCode = sCode + c1 + "With " + s + vbCrLf

                        sCode = sCode + c1 + c1 + ".Text = " + ToQuote(sText) + vbCrLf
                        If .Cells(1).Value < nPgWidth Then
                            sCode = sCode + c1 + c1 + ".Width = " + .Cells(1).Value.ToString + vbCrLf
                        End If
                        sCode = sCode + c1 + c1 + ".Font = " + .Cells(2).Value.ToString + vbCrLf
                        If .Cells(7).Value <> "Left" Then sCode = sCode + c1 + c1 + ".Align = eHoriAlign." + .Cells(7).Value.ToString + vbCrLf
                        sCode = sCode + c1 + "End With '-- " + s + vbCrLf

                        ' As in the titles band, the image case still places the cell without an
                        ' image and adds a commented <IMAGE>/<LOCATION> template.
                        If bImg Then
                            sCode = sCode + c2 + "ToSummary(" + s + ")  'NOTE: To use image" + vbCrLf
                            sCode = sCode + c1 + "'Just replace it by edit the following code line :-" + vbCrLf
                            sCode = sCode + c1 + "'.ToSummary(" + s + ",<IMAGE>,<LOCATION e.g.290>)" + vbCrLf + vbCrLf
                        Else
                            sCode = sCode + c2 + "ToSummary(" + s + ")" + vbCrLf + vbCrLf
                        End If
                    Else
                        ' Master and column rows follow the same first-column and later-column
                        ' split, prefixed names and Col<n> fallback as the titles loop.
                        If dgvRow.Tag IsNot Nothing Then
                            If dgvRow.Tag IsNot row Then
                                nCol += 1
                                s = .Tag.Cells(0).Value.ToString + "_" + s
                                sCode = sCode + vbCrLf + c1 + "' " + sRegion + " : Column" + nCol.ToString + " of " + nTbl + " define ---" + vbCrLf
                                sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                                sCode = sCode + c1 + "With " + s + vbCrLf

                                sCode = sCode + c1 + c1 + ".Text = " + IIf(IsEmpty(sText), ToQuote("Col" + nCol.ToString), ToQuote(sText)) + vbCrLf
                                sCode = sCode + c1 + c1 + ".Width = " + .Cells(1).Value.ToString + vbCrLf
                                sCode = sCode + c1 + c1 + ".Font = " + .Cells(2).Value.ToString + vbCrLf
                                If .Cells(7).Value <> "Left" Then sCode = sCode + c1 + c1 + ".Align = eHoriAlign." + .Cells(7).Value.ToString + vbCrLf

                                sCode = sCode + c1 + "End With '-- " + s + vbCrLf

                                nCols = c1 + c2 + "Cols.Add(" + s + ")"
                            Else
                                nCol += 1
                                s = .Tag.Cells(0).Value.ToString + "_" + s
                                sCode = sCode + vbCrLf + c1 + "' " + sRegion + " : Column" + nCol.ToString + " of " + nTbl + " define ---" + vbCrLf
                                sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                                sCode = sCode + c1 + "With " + s + vbCrLf

                                sCode = sCode + c1 + c1 + ".Text = " + IIf(IsEmpty(sText), ToQuote("Col" + nCol.ToString), ToQuote(sText)) + vbCrLf
                                sCode = sCode + c1 + c1 + ".Width = " + .Cells(1).Value.ToString + vbCrLf
                                sCode = sCode + c1 + c1 + ".Font = " + .Cells(2).Value.ToString + vbCrLf

                                If .Cells(7).Value <> "Left" Then sCode = sCode + c1 + c1 + ".Align = eHoriAlign." + .Cells(7).Value.ToString + vbCrLf

                                sCode = sCode + c1 + "End With '-- " + s + vbCrLf

                                nCols = nCols + vbCrLf + c1 + c2 + "Cols.Add(" + s + ")"

                                ' When the column count reaches the master's cell 5 value, the
                                ' table's Cols.Add block and its ToSummary call are written.
                                If nCol = dgvRow.Tag.Cells(5).Value Then
                                    sCode = sCode + vbCrLf + c1 + "' " + sRegion + " : " + nTbl + ".Cols adding " + nCol.ToString + " columns ---" + vbCrLf
                                    sCode = sCode + c1 + "With " + nTbl + vbCrLf
                                    sCode = sCode + nCols + vbCrLf
                                    sCode = sCode + c1 + "End With '-- " + nTbl + vbCrLf

                                    sCode = sCode + c1 + "'' To change font size and font styles of columns --- " + vbCrLf
                                    sCode = sCode + c1 + "' For Each c As Reports.tDocuTbl In " + nTbl + ".Cols" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "c.FontSize = 12" + c1 + c1 + "' Font size of all columns will be 12 " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "If " + nTbl + ".Cols.IndexOf(c) = 1 Then ' Only 2nd cols will be bold " + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + c1 + "c.Bold = True" + c1 + "' Others are: c.Italic, c.Underline, c.Strikeout" + vbCrLf
                                    sCode = sCode + c1 + "' " + c1 + "End If" + vbCrLf
                                    sCode = sCode + c1 + "' Next c " + vbCrLf + vbCrLf

                                    sCode = sCode + c2 + "ToSummary(" + nTbl + ")" + vbCrLf
                                    sCode = sCode + c1 + "'.ToSummary(" + nTbl + ", eCellBorder.Grid)" + c1 + "' Or may use it for grid cell border, etc." + vbCrLf + vbCrLf

                                    If DataGridView1.Rows.IndexOf(dgvRow) <= DataGridView1.RowCount - 1 Then bDetail = True
                                End If
                            End If
                        Else
                            nCol = 0
                            nTbl = s
                            nCols = ""
                            sCode = sCode + c1 + "' " + sRegion + " : " + nTbl + " (Column Master) define ---" + vbCrLf
                            sCode = sCode + c1 + "Dim " + s + " = .GetNew" + vbCrLf
                        End If
                        ' As in the titles loop, row tracks the last master Tag, so the next
                        ' column row can tell whether it continues the same table.
                        row = .Tag
                    End If
                End If
            End With
        Next
        ' TableStop() is written after both bands and just before the MkRpt With block closes, so
        ' it is the last call made on the WinTable.
        sCode = sCode + getRegion(sRegion, True)
        sCode = sCode + c2 + "TableStop()" + vbCrLf + vbCrLf

        sCode = sCode + "End With '-- MkRpt" + vbCrLf + vbCrLf

        ' The footer must match the header chosen from chkFunction, and the Function form sets
        ' bRet to Success before returning it.
        If chkFunction.Checked Then
            sCode = sCode + c1 + "bRet = eRepoStatus.Success" + vbCrLf
            sCode = sCode + c1 + "Return bRet '<your Return value>" + vbCrLf
            sCode = sCode + "End Function '-- " + sMaster + vbCrLf
        Else
            sCode = sCode + "End Sub '-- " + sMaster + vbCrLf
        End If

        ' HEADER1_DT is put in front of the generated routine, and the whole text replaces
        ' whatever TxtBox1 held before.
        TxtBox1.Text = HEADER1_DT + vbCrLf + sCode

    End Sub

End Class
End Namespace
