' Builds Visual Basic source text for a DOS-style text report from the choices made on the form,
' and writes it into TxtBox1 so it can be copied into a report routine. GenCode first checks the
' report name. It then appends, in a fixed order: a Sub or Function header, a page-settings With
' block, a Reports.DosTable constructor, a design-helper section, a titles band built from
' DataGridView1, a section of commented hints, a summary band built from DataGridView2, and the
' closing lines. Both grid walks use the same local state to track the current column master, how
' many of its columns have been seen, and the Cols.Add lines still waiting to be written. The
' summary walk resets that state before it starts.
Imports System.CodeDom.Compiler
Imports Microsoft.CSharp


Imports System.Drawing.Printing

Imports System.Drawing.Text

Namespace HisabSys
Partial Friend Class frmDosReport
    Inherits oFormBase

    '-------------------------
    Private Sub GenCode()
        '--- GEN CODE: 1 ---
        Dim RepoContent As String = ""
        ' ReportNm becomes the Sub or Function identifier in the generated code and also appears
        ' in its closing comment, so it is checked before anything is built.
        Dim ReportNm As String = ""
        ' The name is trimmed, so spaces at either end are dropped rather than rejected by the
        ' space check below.
        ReportNm = TxtBoxHint9.Text.Trim

        ' When the box still holds the C_REPORTNM prefix, the field nReportNm_counter is bumped
        ' and the box is rewritten as that prefix plus the counter. With the counter at 2, the box
        ' becomes the prefix followed by 3. Each run therefore proposes a fresh default name.
        If ReportNm.Contains(C_REPORTNM) Then '-- nReportNm_counter
            ' The counter lives on the form, so it keeps growing across calls for as long as the
            ' form is open.
            nReportNm_counter += 1
            TxtBoxHint9.Text = C_REPORTNM & nReportNm_counter.ToString
            ' The name is reread from the rewritten box so that the generated code and the box
            ' stay identical.
            ReportNm = TxtBoxHint9.Text.Trim
        End If

        ' An empty name stops generation before any output is produced, and TxtBox1 keeps its
        ' previous content.
        If IsEmpty(ReportNm) Then
            ' Focusing the box and selecting its text lets the user type over the bad name at
            ' once.
            TxtBoxHint9.Focus() : TxtBoxHint9.SelectAll()
            Exit Sub
        End If

        ' A space would split the generated Sub or Function name into two tokens, so such names
        ' are refused with a message.
        If ReportNm.Contains(" ") Then
            TxtBoxHint9.Focus() : TxtBoxHint9.SelectAll()
            HisabSys.ZENVAREX.Dialog.SplashMsg("Must not contains any space.")

            Exit Sub '<<<<<<<<<<<<<<<<<<<<<<<<<<<
        End If
        ' sp10 is the ten-space indent used for every nested line. nTags adds a leading dot, so
        ' the emitted line becomes a member access on whatever With block encloses it.
        Dim sp10 As String = Space(10)
        ' Lines written with nTags depend on the enclosing emitted With block, either pp1 or
        ' MkRpt, to be valid code.
        Dim nTags As String = sp10 & "."

        If chkFunction.Checked Then
            ' The Function form returns eRepoStatus. Its matching bRet/Return/End Function lines
            ' are appended at the end under the same chkFunction test.
            RepoContent = "Public Function " & ReportNm & "(param1,param2) As eRepoStatus" & vbNewLine
            ' bRet starts as eRepoStatus.NA in the generated code and is set to Success just
            ' before the generated Return.
            RepoContent &= sp10 & "Dim bRet = eRepoStatus.NA" & vbNewLine & vbNewLine
        Else
            ' The Sub form takes the same two placeholder parameters but has no return variable.
            RepoContent = "Public Sub " & ReportNm & "(param1,param2)" & vbNewLine & vbNewLine
        End If

        '-------------------------------
        Dim nMargin_Left As String = TxtBoxNum2.Text
        ' Left, top and right margins are copied as raw text from their numeric boxes. Only the
        ' bottom margin goes through CInt, which throws if its box holds text that is not a
        ' number.
        Dim nMargin_Top As String = TxtBoxNum4.Text
        ' These margin strings are written into the generated SetMargins call exactly as typed.
        Dim nMargin_Right As String = TxtBoxNum3.Text
        ' CInt rounds a fractional entry to the nearest integer, using banker's rounding at .5.
        Dim nMargin_Bottom As Integer = CInt(TxtBoxNum5.Text)
        '-----------------------
        RepoContent &= "Dim pp1 As New Reports.tPgSettings" & vbNewLine

        ' Everything between here and "End With '-- pp1" configures the page-settings object that
        ' is later passed to the DosTable constructor.
        RepoContent = RepoContent &
                "With pp1" & vbNewLine
        ' cMorePaper, when set, is written verbatim as the SetPaper argument. Otherwise the Cbo1
        ' text is used as a member name under .Papers, so it must match a member of that
        ' collection.
        If IsEmpty(cMorePaper) Then
            ' The combo text is trimmed because it becomes part of an identifier in the generated
            ' code.
            RepoContent = RepoContent & nTags & "SetPaper(.Papers." & Cbo1.Text.Trim & ")" & vbNewLine
        Else
            RepoContent = RepoContent & nTags & "SetPaper(" & cMorePaper & ")" & vbNewLine
        End If

        ' Under late binding, each margin is compared numerically with zero. Only when all four
        ' are zero is the shorter SetMarginsToZero call emitted.
        If nMargin_Left = 0 And nMargin_Top = 0 And nMargin_Right = 0 And nMargin_Bottom = 0 Then
            ' A single zero margin among non-zero ones still goes to the SetMargins branch.
            RepoContent = RepoContent & nTags & "SetMarginsToZero()" & vbNewLine
        Else
            ' The arguments are written in the order right, left, top, bottom. For example, left
            ' 5, top 2, right 3 and bottom 1 produce SetMargins(3, 5, 2, 1).
            RepoContent = RepoContent & nTags & "SetMargins(" & nMargin_Right.ToString & ", " & nMargin_Left.ToString & ", " & nMargin_Top.ToString & ", " & nMargin_Bottom.ToString & ")" & vbNewLine
        End If

        ' Boolean.ToString yields True or False, which are valid Visual Basic literals when pasted
        ' into the generated assignment.
        RepoContent = RepoContent & nTags & "AutoPgNo.SwithOn = " & AutoPgNo.Checked.ToString & vbNewLine
        RepoContent = RepoContent & nTags & "AutoPgNo.SkipPage1 = " & SkipPage1.Checked.ToString & vbNewLine
        ' The prefix text passes through ToQuote before it is emitted, so it lands as a string
        ' expression rather than bare words.
        RepoContent = RepoContent & nTags & "AutoPgNo.Prefix = " & ToQuote(TxtBox2.Text) & vbNewLine
        RepoContent = RepoContent & nTags & "PageSettings.Landscape = " & Landscape.Checked.ToString & vbNewLine

        ' This flag is copied straight from its checkbox, in the same way as the page-number and
        ' landscape flags above.
        RepoContent = RepoContent & nTags & "ClosePreviewAfterPrint = " & ClosePreviewAfterPrint.Checked.ToString & vbNewLine

        ' The trailing comment on End With names the block it closes, which the generated code
        ' keeps for readability.
        RepoContent = RepoContent & "End With '-- pp1" & vbNewLine & vbNewLine

        '---- To add the dot-pitch sizes:
        Dim mycpi As String = Cbo2.Text.ToString

        ' A CPI choice containing CPI10 omits the third constructor argument and relies on the
        ' constructor's default. Any other choice is emitted as an eDotPitch member named by the
        ' combo text.
        If mycpi.Contains("CPI10") Then
            ' The doubled quotes produce a string literal in the output that suggests ReportNm as
            ' the document name.
            RepoContent = RepoContent & "Dim MkRpt As New Reports.DosTable(""cReportDocName or e.g. " & ReportNm & """, pp1)" & vbNewLine
            RepoContent = RepoContent & sp10 & "'' NOTE: The 3rd. parameter is CPI: (Default) CPI10, i.e., 10 Characters Per Inch" & vbNewLine
        Else
            ' The combo text must be the exact eDotPitch member name, because it is pasted after
            ' the dot unchanged.
            RepoContent = RepoContent & "Dim MkRpt As New Reports.DosTable(""cReportDocName or e.g. " & ReportNm & """, pp1, eDotPitch." & mycpi & ")" & vbNewLine
        End If

        ' These three lines are emitted as comments documenting the constructor's optional
        ' trailing parameters. They do not change the generated call.
        RepoContent = RepoContent & sp10 & "'' NOTE: The last 2 more optional parameters:" & vbNewLine
        RepoContent = RepoContent & sp10 & "'' nCustomRptWidth As Integer - Default is 0, i.e., Page-width 80 characters" & vbNewLine
        RepoContent = RepoContent & sp10 & "'' nEjector As Integer - Default is 0, i.e., how many line(s) eject after print." & vbNewLine & vbNewLine

        ' All remaining generated statements up to "End With '-- MkRpt" use the leading-dot form,
        ' so they act on MkRpt.
        RepoContent = RepoContent & "With MkRpt" & vbNewLine & vbNewLine

        ' getRegion(name) and getRegion(name, True) bracket each generated section, and the same
        ' name is used for both calls.
        RepoContent = RepoContent & getRegion("Design Helper")
        ' The checkbox LineNoShow feeds the generated property LineNoPrint. The names differ
        ' between form and output.
        RepoContent = RepoContent & nTags & "LineNoPrint = " & LineNoShow.Checked.ToString & vbNewLine
        RepoContent = RepoContent & nTags & "PageBreakShow = " & PageBreakShow.Checked.ToString & vbNewLine
        ' Likewise, PreviewMarginBounds on the form maps to ShowMarginBoundsInPreview in the
        ' generated code.
        RepoContent = RepoContent & nTags & "ShowMarginBoundsInPreview = " & PreviewMarginBounds.Checked.ToString & vbNewLine
        RepoContent = RepoContent & nTags & "PreviewTextMode = " & PreviewTextMode.Checked.ToString & vbNewLine
        ' This closes the Design Helper section opened above, before the titles band begins.
        RepoContent &= getRegion("Design Helper", True)

        ' RegionNm names the current section. It is used both for getRegion and inside the
        ' generated per-item comments.
        Dim RegionNm As String = ""

        ' Rows of DataGridView1 become the titles band. Each ToTable call emitted below adds an
        ' item to the report table in grid order.
        RegionNm = "Titles Band"
        RepoContent = RepoContent & getRegion(RegionNm) & vbNewLine
        ''__TITLE_BAND___________________________________________________________________

        Dim prevRow As DataGridViewRow = Nothing
        ' myColsCount counts the columns seen under the current column master. It is compared with
        ' the master's column 5 value to detect that master's last column.
        Dim myColsCount As Integer = 0
        ' CmasterNm holds the name of the most recent column master row. It is used in the
        ' generated With, ToTable and bs loops.
        Dim CmasterNm As String = ""
        ' ColsAddedStr collects one Cols.Add line per column. It is written out in a single block
        ' once the master's last column has been reached.
        Dim ColsAddedStr As String = ""
        ' CmasterGenerated keeps the commented bs data-source sample to at most one copy per band
        ' walk.
        Dim CmasterGenerated As Boolean = False
        ' triggerCmasterAdd is set once a column master has been completed, and allows the
        ' commented bs sample to be emitted.
        Dim triggerCmasterAdd As Boolean = False
        ' bsCounter numbers the generated BindingSource variables bs1, bs2 and so on, so that
        ' several masters do not redeclare the same name.
        Dim bsCounter As Integer = 0 '--new bs1, bs2,... counter
        ' While isFirstLineGen is False, each ToTable line is followed by a commented
        ' ToTableRepeat alternative. Once it turns True, an extra blank line is emitted instead.
        Dim isFirstLineGen As Boolean = False

        ' Each row falls into one of five kinds: blank line, full line, label row (column 4
        ' checked), column master row (no Tag), or column row (Tag set to its master row).
        For Each row As DataGridViewRow In DataGridView1.Rows
            With row
                ' Column 6 holds the display text. When IsEmpty reports it as empty, the row name
                ' from column 0 is used as the text instead.
                Dim sValue As String = CStr(.Cells(6).Value)
                If IsEmpty(sValue) Then sValue = .Cells(0).Value.ToString

                ' The BANKLINE and LINE marker names in column 0 produce spacer rows instead of a
                ' named item.
                If .Cells(0).Value = BANKLINE Then
                    RepoContent = RepoContent & sp10 & "'Add a blank line ---" & vbNewLine
                    ' IIf evaluates both of its branches and only picks which string to append.
                    ' Here it adds a second newline once the first column group has been handled.
                    RepoContent = RepoContent & sp10 & ".ToTable(.GetNew) " & vbNewLine & IIf(isFirstLineGen = False, "", vbNewLine)
                    If False = isFirstLineGen Then
                        RepoContent = RepoContent & sp10 & "''Or may use single entry for both: ToTable as well as ToRepeat :-" & vbNewLine
                        RepoContent = RepoContent & sp10 & "'.ToTableRepeat(.GetNew)" & vbNewLine & vbNewLine
                    End If

                ' A LINE row emits .GetLine, which produces a full dotted line across the page.
                ElseIf .Cells(0).Value = LINE Then
                    RepoContent = RepoContent & sp10 & "'Add a full doted line ---" & vbNewLine
                    RepoContent = RepoContent & sp10 & ".ToTable(.GetLine) " & vbNewLine & IIf(isFirstLineGen = False, "", vbNewLine)
                    If False = isFirstLineGen Then
                        RepoContent = RepoContent & sp10 & "''Or may use single entry for both: ToTable as well as ToRepeat :-" & vbNewLine
                        RepoContent = RepoContent & sp10 & "'.ToTableRepeat(.GetLine)" & vbNewLine & vbNewLine
                    End If

                Else
                    ' Column 0 becomes the variable name in the generated Dim, so it must be a
                    ' valid identifier.
                    Dim cCellNm As String = ""
                    ' For column rows, this name is prefixed below with the master's name.
                    cCellNm = .Cells(0).Value.ToString

                    '-- IS LABEL DATA ROW
                    Dim IsCandChgd As Boolean = CBool(.Cells(4).Value)
                    ' A checked column 4 marks a standalone label. It gets its own .GetNew item,
                    ' and the master/column tracking state is left untouched.
                    If IsCandChgd Then
                        ''''_________________________

                        RepoContent = RepoContent & sp10 & "' " & RegionNm & " : " & cCellNm & " define ---" & vbNewLine
                        ' Each generated item is created with .GetNew on MkRpt, since the line
                        ' sits inside the MkRpt With block.
                        RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine

                        RepoContent = RepoContent & sp10 & "With " & cCellNm & vbNewLine
                        RepoContent = RepoContent & sp10 & sp10 & ".Text = " & ToQuote(sValue) & vbNewLine

                        If .Cells(1).Value < nPgWidth Then
                        End If

                        ' Column 2 holds the print style. Normal is treated as the default and
                        ' omitted, and any other value is emitted as an eEscPrint member of that
                        ' name.
                        If .Cells(2).Value <> "Normal" Then
                            RepoContent = RepoContent & sp10 & sp10 & ".EscCode = eEscPrint." & .Cells(2).Value.ToString & vbNewLine
                        End If
                        ' Column 7 holds the alignment. Left is the default and omitted, and any
                        ' other value becomes an eHoriAlign member.
                        If .Cells(7).Value <> "Left" Then
                            RepoContent = RepoContent & sp10 & sp10 & ".Align = eHoriAlign." & .Cells(7).Value.ToString & vbNewLine
                        End If

                        ' Closing the item's With block here means the ToTable call that follows
                        ' runs against MkRpt again.
                        RepoContent = RepoContent & sp10 & "End With '-- " & cCellNm & vbNewLine

                        ' The label is added to the table right after it is defined, so the output
                        ' order follows the grid's row order.
                        RepoContent = RepoContent & nTags & "ToTable(" & cCellNm & ")" & vbNewLine & IIf(isFirstLineGen = False, "", vbNewLine)
                        If False = isFirstLineGen Then
                            RepoContent = RepoContent & sp10 & "''Or may use single entry for both: ToTable as well as ToRepeat :-" & vbNewLine
                            RepoContent = RepoContent & sp10 & "'.ToTableRepeat(" & cCellNm & ")" & vbNewLine & vbNewLine
                        End If
                        ''''_________________________
                    Else
                        ' A column row's Tag points to its master row. A row without a Tag and
                        ' without column 4 checked is treated as a column master.
                        If Not row.Tag Is Nothing Then
                            ' prevRow holds the Tag of the last tracked row. A master row leaves
                            ' it as Nothing, so the first column after a master always takes this
                            ' branch and starts a fresh Cols.Add list.
                            If Not row.Tag Is prevRow Then
                                '-- CONTAINS ROW ITEMs OF MASTER col-grid
                                '' ===================
                                myColsCount += 1 '-- add on

                                ' Column variables are prefixed with the master's column 0 name to
                                ' keep them unique. A master d2 with a column qty yields d2_qty.
                                cCellNm = .Tag.Cells(0).Value.ToString & "_" & cCellNm

                                ' The generated comment numbers the column within its master, such
                                ' as "Column1 of d2".
                                RepoContent = RepoContent & vbNewLine & sp10 & "' " & RegionNm & " : Column" & myColsCount.ToString & " of " & CmasterNm & " define ---" & vbNewLine
                                RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine

                                RepoContent = RepoContent & sp10 & "With " & cCellNm & vbNewLine
                                ' With an empty text, the column falls back to a ColN caption. For
                                ' example, the third column becomes "Col3".
                                RepoContent = RepoContent & sp10 & sp10 & ".Text = " & IIf(IsEmpty(sValue), ToQuote("Col" & myColsCount.ToString), ToQuote(sValue)) & vbNewLine
                                ' Column 1 is written unquoted as the SetColumnAttribs argument,
                                ' so the cell must hold valid argument text.
                                RepoContent = RepoContent & sp10 & sp10 & ".SetColumnAttribs(" & .Cells(1).Value.ToString & ")" & vbNewLine

                                If .Cells(2).Value <> "Normal" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".EscCode = eEscPrint." & .Cells(2).Value.ToString & vbNewLine
                                End If
                                If .Cells(7).Value <> "Left" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".Align = eHoriAlign." & .Cells(7).Value.ToString & vbNewLine
                                End If

                                RepoContent = RepoContent & sp10 & "End With '-- " & cCellNm & vbNewLine
                                ' Plain assignment rather than appending starts this master's
                                ' Cols.Add list from this first column.
                                ColsAddedStr = sp10 & nTags & "Cols.Add(" & cCellNm & ")"
                            Else
                                '=========================
                                myColsCount += 1 '-- add on

                                ' Later columns of the same master use the same prefixing rule as
                                ' the first one.
                                cCellNm = .Tag.Cells(0).Value.ToString & "_" & cCellNm

                                ' myColsCount has already been incremented, so this comment shows
                                ' the column's 1-based position.
                                RepoContent = RepoContent & vbNewLine & sp10 & "' " & RegionNm & " : Column" & myColsCount.ToString & " of " & CmasterNm & " define ---" & vbNewLine
                                RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine

                                RepoContent = RepoContent & sp10 & "With " & cCellNm & vbNewLine
                                RepoContent = RepoContent & sp10 & sp10 & ".Text = " & IIf(IsEmpty(sValue), ToQuote("Col" & myColsCount.ToString), ToQuote(sValue)) & vbNewLine
                                RepoContent = RepoContent & sp10 & sp10 & ".SetColumnAttribs(" & .Cells(1).Value.ToString & ")" & vbNewLine

                                If .Cells(2).Value <> "Normal" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".EscCode = eEscPrint." & .Cells(2).Value.ToString & vbNewLine
                                End If
                                If .Cells(7).Value <> "Left" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".Align = eHoriAlign." & .Cells(7).Value.ToString & vbNewLine
                                End If

                                RepoContent = RepoContent & sp10 & "End With '-- " & cCellNm & vbNewLine
                                ' Each later column appends its Cols.Add line after a newline, so
                                ' the block is emitted as one line per column.
                                ColsAddedStr = ColsAddedStr & vbNewLine & sp10 & nTags & "Cols.Add(" & cCellNm & ")"
                                ''''What if columns added, then add .Cols.Add(C1)
                                ''''==> means add c1 adter endwith
                                If myColsCount = row.Tag.Cells(5).Value Then
                                    ' When the count reaches the master row's column 5 total, the
                                    ' pending Cols.Add lines are written inside "With master", and
                                    ' then its ToTable call follows. With a total of 3, this
                                    ' happens on the third column row.
                                    RepoContent = RepoContent & vbNewLine & sp10 & "' " & RegionNm & " : " & CmasterNm & ".Cols adding " & myColsCount.ToString & " columns ---" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "With " & CmasterNm & vbNewLine
                                    RepoContent = RepoContent & ColsAddedStr & vbNewLine
                                    RepoContent = RepoContent & sp10 & "End With '-- " & CmasterNm & vbNewLine

                                    ' The lines that follow are emitted as commented sample code
                                    ' showing how to change the print style of a single column.
                                    RepoContent = RepoContent & sp10 & "'' To change dos esc-print code of columns --- " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' For Each c As Reports.tDosTbl In " & CmasterNm & ".Cols" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "If " & CmasterNm & ".Cols.IndexOf(c) = 1 Then ' Only 2nd cols will be compressed " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & "c.EscCode = eEscPrint.Compressed" & sp10 & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "End If" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' Next c " & vbNewLine & vbNewLine


                                    ' The master is added to the table only after all of its
                                    ' columns have been attached.
                                    RepoContent = RepoContent & nTags & "ToTable(" & CmasterNm & ")" & vbNewLine & IIf(isFirstLineGen = False, "", vbNewLine)
                                    If False = isFirstLineGen Then
                                        RepoContent = RepoContent & sp10 & "''Or may use single entry for both: ToTable as well as ToRepeat :-" & vbNewLine
                                        RepoContent = RepoContent & sp10 & "'.ToTableRepeat(" & CmasterNm & ")" & vbNewLine & vbNewLine
                                    End If

                                    ' IndexOf yields the row's position in the grid, which is at
                                    ' most RowCount - 1, so completing a master here sets the
                                    ' trigger.
                                    If DataGridView1.Rows.IndexOf(row) <= (DataGridView1.RowCount - 1) Then
                                        triggerCmasterAdd = True
                                    End If
                                End If

                                ' From the first later-column row onward, the ToTableRepeat hints
                                ' are replaced by an extra blank line.
                                If False = isFirstLineGen Then isFirstLineGen = True

                                '''BS1 must added to data source:
                                If False = CmasterGenerated And triggerCmasterAdd Then
                                    ' Runs once per band walk, right after the first completed
                                    ' master. The sample loop is emitted entirely as comments and
                                    ' names that master.
                                    RepoContent = RepoContent & vbNewLine & sp10 & "''using bs as data source --- " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "'' You may define string variable(s) to store bs data for much formatting --- " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' Dim col1, col2, col3, col4, col5, col6, col7 As String" & vbNewLine & vbNewLine
                                    ' The sample refers to a variable bs and to fields such as MFG
                                    ' and qty, which exist only inside this commented example
                                    ' text.
                                    RepoContent = RepoContent & sp10 & "' For Each r As DataRow In bs.DataSource.Rows " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "If r(""MFG"").ToString.Length > 4 Then" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & "col1 = r(""MFG"").ToString.Substring(0, 4)" & sp10 & "' Truncate text after 4 characters " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "Else" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & "col1 = r(""MFG"").ToString" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "End If" & vbNewLine & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "col2 = r(""mybatch"").ToString" & vbNewLine
                                    ' The line continuation joins two literals, so the emitted
                                    ' comment is still a single line.
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "col3 = ""  "" +" &
                                            "Left(r(""nm"").ToString, 23)" & sp10 & "' Add pefix 2 space and truncate after 23 characters " & vbNewLine & vbNewLine

                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "If r(""expdt"").ToString <> """" Then" & vbNewLine
                                    ' The doubled quotes inside the string produce the literal
                                    ' "MM/yy" in the emitted sample.
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & "col4 = CDate(r(""expdt"")).ToString(""MM/yy"")" & sp10 & "' Format date type as 02/18 " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "Else" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & "col4 = """"" & sp10 & sp10 & "' Display balnk when date type data is null " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "End If" & vbNewLine & vbNewLine

                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "col5 = .FormatDec(r(""qty""), 1)" & sp10 & sp10 & "' Format numeric data as 1 decimal " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "col6 = .FormatDec(r(""mrp""), 2)" & sp10 & sp10 & "' Format numeric data as 2 decimal " & vbNewLine & vbNewLine

                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "col7 = .FormatDec(r(""qty"") * r(""rate""), 2)" & sp10 & "' Calculated numeric data, format 2 decimal " & vbNewLine & vbNewLine

                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "With " & CmasterNm & vbNewLine
                                    ' The sample fills columns 0 to 6 by index, matching the seven
                                    ' colN variables it declared.
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & ".Cols(0).Text = col1" & sp10 & sp10 & "' or may directly use: r(""MFG"").ToString" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & ".Cols(1).Text = col2" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & ".Cols(2).Text = col3" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & ".Cols(3).Text = col4" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & ".Cols(4).Text = col5" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & ".Cols(5).Text = col6" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & ".Cols(6).Text = col7" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "End With '-- " & CmasterNm & vbNewLine

                                    ' The sample ends each data row by adding the master to the
                                    ' table again, once per record.
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & ".ToTable(" & CmasterNm & ")" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' Next r " & vbNewLine & vbNewLine

                                    ' Setting the flag here keeps later masters in this band from
                                    ' repeating the sample.
                                    CmasterGenerated = True
                                End If
                                '
                                ''''_________________________
                                If Not row.Cells(0).Tag Is Nothing Then
                                    ' A column count stored in column 0's Tag, when greater than
                                    ' 1, produces a real (uncommented) bs loop that fills the
                                    ' master's columns from a query placeholder.
                                    Dim colCount As Integer = CInt(row.Cells(0).Tag)
                                    If colCount > 1 Then
                                        ' bsCounter grows only when a loop is actually emitted, so
                                        ' numbering stays contiguous: bs1, bs2.
                                        bsCounter += 1
                                        RepoContent = RepoContent & sp10 & "Dim bs" & bsCounter.ToString & " As New BindingSource" & vbNewLine
                                        ' The "yourSql" literal is a placeholder the user replaces
                                        ' in the generated code.
                                        RepoContent = RepoContent & sp10 & "bs" & bsCounter.ToString & ".DataSource = HisabSys.DataMaster.oSQL.openQuery(""yourSql"")" & vbNewLine & vbNewLine
                                        RepoContent = RepoContent & sp10 & "For Each r As DataRow In bs" & bsCounter.ToString & ".DataSource.Rows " & vbNewLine
                                        RepoContent = RepoContent & sp10 & sp10 & "With " & CmasterNm & vbNewLine
                                        Dim cc As Integer = 0
                                        ' With colCount 3, the loop emits .Cols(0) to .Cols(2),
                                        ' set from r("FieldNm1") to r("FieldNm3"), so the field
                                        ' index is the column index plus one.
                                        For cc = 0 To colCount - 1
                                            RepoContent = RepoContent & sp10 & sp10 & sp10 & ".Cols(" & cc.ToString & ").Text = r(""FieldNm" & (cc + 1).ToString & """).ToString" & vbNewLine
                                        Next cc

                                        RepoContent = RepoContent & sp10 & sp10 & "End With '-- " & CmasterNm & vbNewLine
                                        ' ToTable sits inside the generated For Each, so one table
                                        ' row is added per data record.
                                        RepoContent = RepoContent & sp10 & sp10 & ".ToTable(" & CmasterNm & ")" & vbNewLine
                                        RepoContent = RepoContent & sp10 & "Next r " & vbNewLine & vbNewLine
                                    End If
                                End If
                            End If
                        Else
                            '-- COLUMN MASTER ROW
                            myColsCount = 0
                            ' A new master resets the column count and the pending Cols.Add list,
                            ' so columns from an earlier master do not carry over.
                            CmasterNm = cCellNm
                            ColsAddedStr = ""
                            ' The master itself is only declared here. Its Cols.Add block and
                            ' ToTable call come after its last column.
                            RepoContent = RepoContent & sp10 & "' " & RegionNm & " : " & CmasterNm & " (Column Master) define ---" & vbNewLine
                            RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine
                        End If

                        ' For a master row this stores Nothing, and for a column row it stores the
                        ' master. Label and spacer rows never reach this line.
                        prevRow = row.Tag
                    End If
                End If
            End With '-- row
        Next row

        '''''''''''

        RepoContent &= getRegion(RegionNm, True)

        ' This section is fixed text. Every line in it is emitted as a comment, as usage hints for
        ' the report object.
        RegionNm = "More code hints"
        RepoContent = RepoContent & getRegion(RegionNm) & vbNewLine

        RepoContent = RepoContent & sp10 & "''To get a full doted line --- " & vbNewLine
        RepoContent = RepoContent & sp10 & "' .GetLine() " & vbNewLine

        RepoContent = RepoContent & sp10 & "''To get a 26 chracters long doted line --- " & vbNewLine
        RepoContent = RepoContent & sp10 & "' .GetLine(26) " & vbNewLine

        RepoContent = RepoContent & sp10 & "''Gets Rs. sysmbol --- " & vbNewLine
        RepoContent = RepoContent & sp10 & "'Dim Rs As String = .RsSymbol" & vbNewLine
        ' The hint assumes a variable d2, which exists only within this commented example.
        RepoContent = RepoContent & sp10 & "'d2.Cols(0).ToSumText(""Total ("" + Rs + ""):"",, True)" & vbNewLine & vbNewLine

        RepoContent = RepoContent & sp10 & "'' .NumSpell()    'Converts the specified number to words (Indian currency)" & vbNewLine & vbNewLine

        RepoContent = RepoContent & vbNewLine
        RepoContent = RepoContent & sp10 & "''=========================================" & vbNewLine
        RepoContent = RepoContent & sp10 & "''Each Reports.tDosTbl have the following featues to be used:" & vbNewLine
        RepoContent = RepoContent & sp10 & "''=========================================" & vbNewLine
        RepoContent = RepoContent & sp10 & "''Running total related ---" & vbNewLine
        RepoContent = RepoContent & sp10 & "''Specify to store Running total ---" & vbNewLine
        ' The doubled quotes inside the literal produce row("netamt") in the emitted comment.
        RepoContent = RepoContent & sp10 & "'.ToSum()  'For calculating numbers stored by variable/field. e.g., .Cols(13).ToSum(row(""netamt"")) " & vbNewLine
        RepoContent = RepoContent & sp10 & "'.ToSumText()  'For display any text with running total" & vbNewLine & vbNewLine

        RepoContent = RepoContent & sp10 & "''A COMPLETE CODE RELATING Running total ---" & vbNewLine
        ' The sample passes an empty middle argument to show that the second parameter can be
        ' skipped.
        RepoContent = RepoContent & sp10 & "'.Cols(6).ToSum(row(""mrpall""),, 10)" & vbNewLine

        RepoContent = RepoContent & vbNewLine & getRegion(RegionNm, True)

        ' Rows of DataGridView2 become the summary band. Here items go to ToSummaryBand instead of
        ' ToTable, and no ToTableRepeat hints, bs sample or bs loops are generated.
        RegionNm = "Summary Band"
        RepoContent = RepoContent & getRegion(RegionNm) & vbNewLine
        ''__SUMMARY_BAND___________________________________________________________________

        prevRow = Nothing
        ' All tracking state is reset so the titles-band walk cannot leak a master, count or
        ' pending Cols.Add list into the summary band.
        myColsCount = 0
        CmasterNm = ""
        ColsAddedStr = ""
        CmasterGenerated = False
        triggerCmasterAdd = False
        bsCounter = 0 '--new bs1, bs2,... counter

        ' Row kinds are recognized exactly as in the titles band, using the same column meanings.
        For Each row As DataGridViewRow In DataGridView2.Rows
            With row
                Dim sValue As String = CStr(.Cells(6).Value)
                If IsEmpty(sValue) Then sValue = .Cells(0).Value.ToString

                If .Cells(0).Value = BANKLINE Then
                    RepoContent = RepoContent & sp10 & "'Add a blank line ---" & vbNewLine
                    ' Summary spacer rows always end with a blank line, because isFirstLineGen
                    ' plays no part in this band.
                    RepoContent = RepoContent & sp10 & ".ToSummaryBand(.GetNew) " & vbNewLine & vbNewLine

                ElseIf .Cells(0).Value = LINE Then
                    RepoContent = RepoContent & sp10 & "'Add a full doted line ---" & vbNewLine
                    RepoContent = RepoContent & sp10 & ".ToSummaryBand(.GetLine) " & vbNewLine & vbNewLine

                Else
                    Dim cCellNm As String = ""
                    cCellNm = .Cells(0).Value.ToString
                    '-- IS LABEL DATA ROW
                    Dim IsCandChgd As Boolean = CBool(.Cells(4).Value)
                    ' Summary labels follow the same Normal and Left default-omission rules as
                    ' titles labels.
                    If IsCandChgd Then
                        ''''_________________________

                        RepoContent = RepoContent & sp10 & "' " & RegionNm & " : " & cCellNm & " define ---" & vbNewLine
                        RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine

                        RepoContent = RepoContent & sp10 & "With " & cCellNm & vbNewLine
                        RepoContent = RepoContent & sp10 & sp10 & ".Text = " & ToQuote(sValue) & vbNewLine

                        If .Cells(1).Value < nPgWidth Then
                        End If

                        If .Cells(2).Value <> "Normal" Then
                            RepoContent = RepoContent & sp10 & sp10 & ".EscCode = eEscPrint." & .Cells(2).Value.ToString & vbNewLine
                        End If
                        If .Cells(7).Value <> "Left" Then
                            RepoContent = RepoContent & sp10 & sp10 & ".Align = eHoriAlign." & .Cells(7).Value.ToString & vbNewLine
                        End If

                        RepoContent = RepoContent & sp10 & "End With '-- " & cCellNm & vbNewLine

                        ' Summary labels go straight to ToSummaryBand after they are defined.
                        RepoContent = RepoContent & nTags & "ToSummaryBand(" & cCellNm & ")" & vbNewLine & vbNewLine
                        ''''_________________________
                    Else
                        If Not row.Tag Is Nothing Then
                            ' As in the titles band, the first column after a master finds prevRow
                            ' as Nothing and starts a fresh Cols.Add list.
                            If Not row.Tag Is prevRow Then
                                '-- CONTAINS ROW ITEMs OF MASTER col-grid
                                '' ===================
                                myColsCount += 1 '-- add on

                                ' Column variables are named master_column here too, so the same
                                ' master name in both bands would generate duplicate declarations.
                                cCellNm = .Tag.Cells(0).Value.ToString & "_" & cCellNm

                                RepoContent = RepoContent & vbNewLine & sp10 & "' " & RegionNm & " : Column" & myColsCount.ToString & " of " & CmasterNm & " define ---" & vbNewLine
                                RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine

                                RepoContent = RepoContent & sp10 & "With " & cCellNm & vbNewLine
                                RepoContent = RepoContent & sp10 & sp10 & ".Text = " & IIf(IsEmpty(sValue), ToQuote("Col" & myColsCount.ToString), ToQuote(sValue)) & vbNewLine
                                RepoContent = RepoContent & sp10 & sp10 & ".SetColumnAttribs(" & .Cells(1).Value.ToString & ")" & vbNewLine

                                If .Cells(2).Value <> "Normal" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".EscCode = eEscPrint." & .Cells(2).Value.ToString & vbNewLine
                                End If
                                If .Cells(7).Value <> "Left" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".Align = eHoriAlign." & .Cells(7).Value.ToString & vbNewLine
                                End If

                                RepoContent = RepoContent & sp10 & "End With '-- " & cCellNm & vbNewLine
                                ' The first column starts the list, and later columns append to
                                ' it.
                                ColsAddedStr = sp10 & nTags & "Cols.Add(" & cCellNm & ")"
                            Else
                                '=========================
                                myColsCount += 1 '-- add on

                                cCellNm = .Tag.Cells(0).Value.ToString & "_" & cCellNm

                                RepoContent = RepoContent & vbNewLine & sp10 & "' " & RegionNm & " : Column" & myColsCount.ToString & " of " & CmasterNm & " define ---" & vbNewLine
                                RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine

                                RepoContent = RepoContent & sp10 & "With " & cCellNm & vbNewLine
                                RepoContent = RepoContent & sp10 & sp10 & ".Text = " & IIf(IsEmpty(sValue), ToQuote("Col" & myColsCount.ToString), ToQuote(sValue)) & vbNewLine
                                RepoContent = RepoContent & sp10 & sp10 & ".SetColumnAttribs(" & .Cells(1).Value.ToString & ")" & vbNewLine

                                If .Cells(2).Value <> "Normal" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".EscCode = eEscPrint." & .Cells(2).Value.ToString & vbNewLine
                                End If
                                If .Cells(7).Value <> "Left" Then
                                    RepoContent = RepoContent & sp10 & sp10 & ".Align = eHoriAlign." & .Cells(7).Value.ToString & vbNewLine
                                End If

                                RepoContent = RepoContent & sp10 & "End With '-- " & cCellNm & vbNewLine
                                ColsAddedStr = ColsAddedStr & vbNewLine & sp10 & nTags & "Cols.Add(" & cCellNm & ")"

                                ' Reaching the master's column 5 total writes its Cols.Add block,
                                ' followed by a ToSummaryBand call for the master.
                                If myColsCount = row.Tag.Cells(5).Value Then
                                    RepoContent = RepoContent & vbNewLine & sp10 & "' " & RegionNm & " : " & CmasterNm & ".Cols adding " & myColsCount.ToString & " columns ---" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "With " & CmasterNm & vbNewLine
                                    RepoContent = RepoContent & ColsAddedStr & vbNewLine
                                    RepoContent = RepoContent & sp10 & "End With '-- " & CmasterNm & vbNewLine

                                    RepoContent = RepoContent & sp10 & "'' To change dos esc-print code of columns --- " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' For Each c As Reports.tDosTbl In " & CmasterNm & ".Cols" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "If " & CmasterNm & ".Cols.IndexOf(c) = 1 Then ' Only 2nd cols will be compressed " & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & sp10 & "c.EscCode = eEscPrint.Compressed" & sp10 & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' " & sp10 & "End If" & vbNewLine
                                    RepoContent = RepoContent & sp10 & "' Next c " & vbNewLine & vbNewLine

                                    ' The master is added to the summary band only after all of
                                    ' its columns are attached.
                                    RepoContent = RepoContent & nTags & "ToSummaryBand(" & CmasterNm & ")" & vbNewLine & vbNewLine

                                    If DataGridView1.Rows.IndexOf(row) <= (DataGridView1.RowCount - 1) Then
                                        triggerCmasterAdd = True
                                    End If
                                End If
                            End If
                        Else
                            '-- COLUMN MASTER ROW
                            myColsCount = 0
                            ' Recording the name here lets the following column rows prefix their
                            ' variables and lets the Cols.Add block target this master.
                            CmasterNm = cCellNm
                            ColsAddedStr = ""
                            RepoContent = RepoContent & sp10 & "' " & RegionNm & " : " & CmasterNm & " (Column Master) define ---" & vbNewLine
                            RepoContent = RepoContent & sp10 & "Dim " & cCellNm & " = .GetNew" & vbNewLine
                        End If

                        ' As in the titles band, prevRow becomes Nothing after a master and
                        ' becomes the master after each of its columns.
                        prevRow = row.Tag
                    End If
                End If
            End With '-- row
        Next row


        '''''''''''

        RepoContent &= getRegion(RegionNm, True)

        ' TableStop follows both bands, so it is the last call made on MkRpt in the generated
        ' code.
        RepoContent = RepoContent & nTags & "TableStop()" & vbNewLine & vbNewLine

        ' This closes the "With MkRpt" opened before the Design Helper section.
        RepoContent &= "End With '-- MkRpt" & vbNewLine & vbNewLine


        ' The closing form is chosen by the same checkbox as the header, so the output is a
        ' well-formed Function or Sub.
        If chkFunction.Checked Then '-- FUNCTION_CODE
            RepoContent &= sp10 & "bRet = eRepoStatus.Success" & vbNewLine
            ' The generated function returns Success once all the report calls above it have run.
            RepoContent &= sp10 & "Return bRet '<your Return value>" & vbNewLine
            RepoContent &= "End Function '-- " & ReportNm & vbNewLine
        Else 'SUB_CODE
            RepoContent &= "End Sub '-- " & ReportNm & vbNewLine
        End If

        ' HEADER1_DT is placed before the generated routine, and the whole text replaces TxtBox1's
        ' previous content.
        TxtBox1.Text = HEADER1_DT & vbNewLine & RepoContent

    End Sub

    '=================


End Class
End Namespace
