' Event handlers for a report-layout designer form, which build two grids of layout rows:
' DataGridView1 holds the title area and DataGridView2 the summary area. Each row has the same
' cell layout: cell 0 is a label or a BANKLINE/LINE marker, cell 1 is the width, cell 4 is the
' centered flag and cell 5 is the column count of a columnar parent. Columnar bars add one
' untagged parent row followed by child rows whose Tag points back to that parent, and
' rectifyDgvWidth depends on that order when it recomputes widths after nPgWidth changes. Paper,
' margin and orientation choices go into pp1 through pageSetCurrent, which btnDos_Click runs
' before it hands pp1 and both grids to the DOS preview.
Imports HisabSys.Reports
Imports System.Drawing.Printing

Namespace HisabSys
Partial Friend Class frmDosReport
    Inherits oFormBase


    ''' <summary>
    ''' Delegates straight to GenCode, whose result is read back later by the clip button from
    ''' TxtBox1.
    ''' </summary>
    Private Sub btnCode2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCode2.Click
        GenCode()
    End Sub

    ''' <summary>
    ''' Adds one full-width title bar to the title grid and flips the radio pair to the single-bar
    ''' mode.
    ''' </summary>
    Private Sub btnAddTitleBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTitleBar1.Click
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        Dim newRowIndex As Integer = DataGridView1.Rows.Add()
        ' The counter takes the new row index the first time and then counts up by one. For
        ' example, on an empty grid it becomes 0 and the label ends in "1", and a second bar gives
        ' "2". IIf evaluates both branches before choosing, which is harmless here.
        nLastSingleTileBar = IIf(nLastSingleTileBar = -1, newRowIndex, nLastSingleTileBar + 1)
        With DataGridView1.Rows(newRowIndex)
            With .Cells
                .Item(0).Value = C_TITLE & (nLastSingleTileBar + 1).ToString
                .Item(1).Value = nPgWidth
                ' Single bars take the second entry of the column-2 combo list, while columnar
                ' parents and their children take the first.
                .Item(2).Value = DirectCast(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(1)
                .Item(3).Value = False '-> from here always zero-based index
                ' A True centered flag makes rectifyDgvWidth always reset this row to the full
                ' page width instead of treating it as a column.
                .Item(4).Value = True
                .Item(5).Value = 0
                .Item(7).Value = "Left"
            End With
            With .DefaultCellStyle
                .BackColor = Color.Silver
                .SelectionBackColor = Color.Silver
                .SelectionForeColor = Color.OrangeRed
            End With
        End With

    End Sub

    ''' <summary>
    ''' A blank line also advances the title counter, so the next title bar's number skips past it.
    ''' The drawn line below leaves the counter alone.
    ''' </summary>
    Private Sub btnBankline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlankline.Click
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        Dim newRowIndex As Integer = DataGridView1.Rows.Add()
        nLastSingleTileBar = IIf(nLastSingleTileBar = -1, newRowIndex, nLastSingleTileBar + 1)
        With DataGridView1.Rows(newRowIndex)
            With .Cells
                ' rectifyDgvWidth recognises this marker in cell 0 and forces the row to the full
                ' page width.
                .Item(0).Value = BANKLINE
            End With
            .ReadOnly = True 'through row.cell we receive properties of cell
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(64, 64, 64)
                .ForeColor = Color.Yellow
                .SelectionBackColor = Color.FromArgb(64, 64, 64)
                .SelectionForeColor = Color.Gainsboro
            End With
        End With
    End Sub

    ''' <summary>
    ''' Adds a drawn-line row to the title grid. It is marked by LINE and, unlike the blank line, it
    ''' does not touch the title counter.
    ''' </summary>
    Private Sub btnDrawALine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawALine.Click
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        Dim newRowIndex As Integer = DataGridView1.Rows.Add()
        With DataGridView1.Rows(newRowIndex)
            With .Cells
                .Item(0).Value = LINE
            End With
            .ReadOnly = True 'through row.cell we receive properties of cell
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(64, 64, 64)
                .ForeColor = Color.Lime
                .SelectionBackColor = Color.FromArgb(64, 64, 64)
                .SelectionForeColor = Color.Gainsboro
            End With
        End With
    End Sub

    Private Sub btnAddTitleBar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTitleBar2.Click
        forColumnnarDgv()
    End Sub
    ''' <summary>
    ''' Builds a columnar title bar: one gray parent row carrying the column count, then one child
    ''' row per column, with the widths splitting nPgWidth exactly. bAddBs only adds a marker on the
    ''' last child.
    ''' </summary>
    Private Sub forColumnnarDgv(Optional bAddBs As Boolean = False)
        Dim nCols As Integer = Convert.ToInt32(txtNumCols.Value)
        ' Fewer than two columns ends the method before any row is added or any radio button
        ' changes.
        If Convert.ToInt32(txtNumCols.Value) < 2 Then Return
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        If nCols >= 2 Then
            '===============FORMING BLANK===================================
            Dim newRowIndex As Integer = DataGridView1.Rows.Add()
            nLastSingleTileBar = IIf(nLastSingleTileBar = -1, newRowIndex, nLastSingleTileBar + 1)
            With DataGridView1.Rows(newRowIndex)
                With .Cells
                    .Item(0).Value = C_TITLE & (nLastSingleTileBar + 1).ToString
                    ' The parent's width, combo, flag and the two trailing cells are locked, so
                    ' only the column count and labels describe the group.
                    .Item(1).Value = nPgWidth : .Item(1).ReadOnly = True
                    .Item(2).Value = DirectCast(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(0)
                    .Item(2).ReadOnly = True
                    .Item(3).Value = False : .Item(3).ReadOnly = True
                    ' The parent's centered flag stays False so that rectifyDgvWidth reaches its
                    ' untagged branch, which resets the per-group child counter before the
                    ' children are read.
                    .Item(4).Value = False
                    ' The column count is stored on the parent, and rectifyDgvWidth reads it
                    ' through each child's Tag to divide the page and spot the last column.
                    .Item(5).Value = nCols
                    .Item(6).ReadOnly = True : .Item(7).ReadOnly = True
                End With
                With .DefaultCellStyle
                    .BackColor = Color.Gray
                    .SelectionBackColor = Color.Gray
                    .SelectionForeColor = Color.DimGray
                End With
            End With
            '==============TIL HERE FOR BLANK LINE============================
            '==============COLUMNN CONTENT GETTING FORMED===================
            Dim oParentRow As DataGridViewRow = DataGridView1.Rows(newRowIndex)
            Dim strParentRowFlagOnChildren As String = ""
            If newRowIndex >= 0 Then strParentRowFlagOnChildren = DataGridView1.Rows(newRowIndex).Cells(0).Value.ToString
            ' Assigning the Double quotient to an Integer rounds it. For example, 80 / 3 = 26.67
            ' gives 27.
            Dim nColWidth As Integer = nPgWidth / nCols
            Dim nTotalColWid As Integer = 0 'apna track rakh
            For j = 0 To nCols - 1
                newRowIndex = DataGridView1.Rows.Add()
                With DataGridView1.Rows(newRowIndex)
                    ' The Tag holds the parent row object itself, and rectifyDgvWidth compares
                    ' these references to tell where one column group ends and the next begins.
                    .Tag = oParentRow 'mark a parent

                    With .Cells
                        .Item(0).Value = "C" & (j + 1).ToString
                        .Item(1).Value = nColWidth
                        ' The last column takes whatever width is left. For example, with 80 and 3
                        ' columns the widths are 27 and 27, and the last gets 80 - 54 = 26, so
                        ' they add up to 80.
                        If j = nCols - 1 Then .Item(1).Value = nPgWidth - nTotalColWid
                        nTotalColWid = nTotalColWid + nColWidth
                        ' Only in the BS variant does the last child's first cell get a Tag equal
                        ' to the column count.
                        If bAddBs Then If j = nCols - 1 Then .Item(0).Tag = nCols
                        .Item(2).Value = DirectCast(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(0)
                        .Item(3).Value = False : .Item(3).ReadOnly = True
                        .Item(4).Value = False
                        .Item(5).Value = 0
                        .Item(7).Value = "Left"
                    End With
                End With
            Next 'dos row in this exact order from Title of text(0) Col-width(1) then detail stuffs

        Else
            Dim newRowIndexF As Integer = DataGridView1.Rows.Add()
            nLastSingleTileBar = IIf(nLastSingleTileBar = -1, newRowIndexF, nLastSingleTileBar + 1)
            With DataGridView1.Rows(newRowIndexF)
                With .Cells
                    .Item(0).Value = C_TITLE & (nLastSingleTileBar + 1).ToString
                    .Item(1).Value = nPgWidth
                    .Item(2).Value = DirectCast(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(0)
                    .Item(3).Value = False '-> from here always zero-based index
                    .Item(4).Value = True
                    .Item(5).Value = 0
                    .Item(7).Value = "Left"
                End With
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same columnar bar as btnAddTitleBar2, but with the last-column Tag marker switched on.
    ''' </summary>
    Private Sub btnAddTitleBar2BS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTitleBar2BS.Click
        forColumnnarDgv(True)
    End Sub

    ''' <summary>
    ''' Applies the catalogue paper picked in Cbo1 plus preset margins to pp1, then shows pp1's
    ''' margins in the four boxes. pageSetCurrent later reads those boxes back as top, left, right
    ''' and bottom.
    ''' </summary>
    Private Sub pageSet()
        If Cbo1.SelectedIndex = -1 Then Return
        With pp1
            .SetPaper(tPapers.Papers(Cbo1.SelectedIndex))
            ' The argument order matches pageSetCurrent's call, top first, then left, right and
            ' bottom.
            .SetMargins(0, 100, 50, 0)
            TxtBoxNum2.Text = CStr(.Margins.Left)
            TxtBoxNum4.Text = CStr(.Margins.Right)

            TxtBoxNum3.Text = CStr(.Margins.Top)
            TxtBoxNum5.Text = CStr(.Margins.Bottom)
        End With
    End Sub

    Private Sub TxtBoxNum4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBoxNum5.Validated, TxtBoxNum4.Validated, TxtBoxNum3.Validated, TxtBoxNum2.Validated
    End Sub

    ''' <summary>
    ''' Maps the Cbo2 choice to a page width of 80, 96, 120 or 136. Any other index, including no
    ''' selection (-1), falls back to 80.
    ''' </summary>
    Private Sub pgWdthSet()
        Dim newPgWidth As Integer = 80
        Select Case Cbo2.SelectedIndex
            Case 0
                newPgWidth = 80
            Case 1
                newPgWidth = 96
            Case 2
                newPgWidth = 120
            Case 3
                newPgWidth = 136
            Case Else
                newPgWidth = 80
        End Select
        ' Only stores the width, so existing grid rows keep their old widths until rectifyDgvWidth
        ' runs.
        nPgWidth = newPgWidth
    End Sub
    ''' <summary>
    ''' Choosing a catalogue paper switches pageSetCurrent back to the Paper source and clears the
    ''' custom size string.
    ''' </summary>
    Private Sub Cbo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo1.SelectedIndexChanged
        PaperCurUsed = PaperUsed.Paper
        cMorePaper = ""
        pageSet()
    End Sub
    Private Sub btnPgReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPgReset.Click
        pageSet()
    End Sub

    ''' <summary>
    ''' Four zero margins make pageSetCurrent call SetMarginsToZero instead of SetMargins.
    ''' </summary>
    Private Sub btnPgResetZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPgResetZero.Click
        TxtBoxNum2.Text = CStr(0)
        TxtBoxNum4.Text = CStr(0)
        TxtBoxNum3.Text = CStr(0)
        TxtBoxNum5.Text = CStr(0)
    End Sub
    ''' <summary>
    ''' Copies the generated code in TxtBox1 to the clipboard. An empty box skips the copy but still
    ''' shows a message.
    ''' </summary>
    Private Sub btnClip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClip.Click
        Dim sCode As String = ""
        sCode = TxtBox1.Text
        Dim sMsg As String = "No code present to clip."
        ' The jump leaves sMsg at its "no code" text, so the single MessageBox call serves both
        ' outcomes.
        If IsEmpty(sCode) Then GoTo A01
        oLIB.copyToClip(sCode)
        sMsg = "Successfully clip the code."
A01:    MessageBox.Show(sMsg, "Windows Report Maker", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Summary-grid twin of btnAddTitleBar1. It uses DataGridView2, the S_TITLE prefix, its own
    ''' counter and the RadioButton3/4 pair.
    ''' </summary>
    Private Sub btnAddSumryBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSumryBar1.Click
        RadioButton3.Checked = True
        RadioButton4.Checked = False
        Dim newRowIndex As Integer = DataGridView2.Rows.Add()
        nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, newRowIndex, nLastSingleSumryBar + 1)
        With DataGridView2.Rows(newRowIndex)
            With .Cells
                .Item(0).Value = S_TITLE & (nLastSingleSumryBar + 1).ToString
                .Item(1).Value = nPgWidth
                .Item(2).Value = DirectCast(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(1)
                .Item(3).Value = False '-> from here always zero-based index
                .Item(4).Value = True
                .Item(5).Value = 0
                .Item(7).Value = "Left"
            End With
            With .DefaultCellStyle
                .BackColor = Color.Silver
                .SelectionBackColor = Color.Silver
                .SelectionForeColor = Color.OrangeRed
            End With
        End With
    End Sub

    ''' <summary>
    ''' Adds a drawn-line row to the summary grid. It does not advance the summary counter.
    ''' </summary>
    Private Sub btnDrawSLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawSLine.Click
        '------ COPIED FROM ABOVE FOR SUMMARY BAR
        RadioButton3.Checked = True
        RadioButton4.Checked = False
        Dim newRowIndex As Integer = DataGridView2.Rows.Add()
        With DataGridView2.Rows(newRowIndex)
            With .Cells
                .Item(0).Value = LINE
            End With
            .ReadOnly = True 'through row.cell we receive properties of cell
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(64, 64, 64)
                .ForeColor = Color.Lime
                .SelectionBackColor = Color.FromArgb(64, 64, 64)
                .SelectionForeColor = Color.Gainsboro
            End With
        End With
    End Sub

    ''' <summary>
    ''' As in the title grid, a summary blank line advances nLastSingleSumryBar and so shifts the
    ''' numbering of later summary bars.
    ''' </summary>
    Private Sub btnBlankline_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlankline_2.Click
        '-------COPIED FROM ABOVE FOR SUMMARY BAR
        RadioButton3.Checked = True
        RadioButton4.Checked = False
        Dim newRowIndex As Integer = DataGridView2.Rows.Add()
        nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, newRowIndex, nLastSingleSumryBar + 1)
        With DataGridView2.Rows(newRowIndex)
            With .Cells
                .Item(0).Value = BANKLINE
            End With
            .ReadOnly = True 'through row.cell we receive properties of cell
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(64, 64, 64)
                .ForeColor = Color.Yellow
                .SelectionBackColor = Color.FromArgb(64, 64, 64)
                .SelectionForeColor = Color.Gainsboro
            End With
        End With
    End Sub

    ''' <summary>
    ''' Summary-grid twin of the columnar title bar. It builds a parent row plus nCols_2 child rows
    ''' tagged with it and has no last-column marker variant.
    ''' </summary>
    Private Sub btnAddSumryBar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSumryBar2.Click
        If Convert.ToInt32(txtNumCols_2.Value) < 2 Then Return
        Dim nCols_2 As Integer = Convert.ToInt32(txtNumCols_2.Value)
        RadioButton3.Checked = False
        RadioButton4.Checked = True

        If nCols_2 >= 2 Then
            '===============FORMING BLANK===================================
            Dim newRowIndex As Integer = DataGridView2.Rows.Add()
            nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, newRowIndex, nLastSingleSumryBar + 1)
            With DataGridView2.Rows(newRowIndex)
                With .Cells
                    .Item(0).Value = S_TITLE & (nLastSingleSumryBar + 1).ToString
                    .Item(1).Value = nPgWidth : .Item(1).ReadOnly = True
                    .Item(2).Value = DirectCast(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(0)
                    .Item(2).ReadOnly = True
                    .Item(3).Value = False : .Item(3).ReadOnly = True
                    .Item(4).Value = False
                    .Item(5).Value = nCols_2
                    .Item(6).ReadOnly = True : .Item(7).ReadOnly = True
                End With
                With .DefaultCellStyle
                    .BackColor = Color.Gray
                    .SelectionBackColor = Color.Gray
                    .SelectionForeColor = Color.DimGray
                End With
            End With
            '==============TIL HERE FOR BLANK LINE============================
            '==============COLUMNN CONTENT GETTING FORMED===================
            Dim oParentRow As DataGridViewRow = DataGridView2.Rows(newRowIndex)
            Dim strParentRowFlagOnChildren As String = ""
            If newRowIndex >= 0 Then strParentRowFlagOnChildren = DataGridView2.Rows(newRowIndex).Cells(0).Value.ToString
            ' Same rounding as the title grid. For example, 96 / 5 = 19.2 gives 19.
            Dim nColWidth As Integer = nPgWidth / nCols_2
            Dim nTotalColWid As Integer = 0 'apna track rakh
            For j = 0 To nCols_2 - 1
                newRowIndex = DataGridView2.Rows.Add()
                With DataGridView2.Rows(newRowIndex)
                    .Tag = oParentRow 'mark a parent

                    With .Cells
                        .Item(0).Value = "C" & (j + 1).ToString
                        .Item(1).Value = nColWidth
                        ' The last column takes the rest of the width. For example, with 96 and 5
                        ' columns the widths are 19, 19, 19 and 19, and the last gets 96 - 76 =
                        ' 20.
                        If j = nCols_2 - 1 Then .Item(1).Value = nPgWidth - nTotalColWid
                        nTotalColWid = nTotalColWid + nColWidth
                        .Item(2).Value = DirectCast(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(0)
                        .Item(3).Value = False : .Item(3).ReadOnly = True
                        .Item(4).Value = False
                        .Item(5).Value = 0
                        .Item(7).Value = "Left"
                    End With
                End With
            Next
        Else
            Dim newRowIndexF As Integer = DataGridView2.Rows.Add()
            nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, newRowIndexF, nLastSingleSumryBar + 1)

            With DataGridView2.Rows(newRowIndexF)
                With .Cells
                    .Item(0).Value = S_TITLE & (nLastSingleSumryBar + 1).ToString
                    .Item(1).Value = nPgWidth
                    .Item(2).Value = DirectCast(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(0)
                    .Item(3).Value = False '-> from here always zero-based index
                    .Item(4).Value = True
                    .Item(5).Value = 0
                    .Item(7).Value = "Left"
                End With
            End With
        End If
    End Sub

    Private Sub TxtBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBox1.TextChanged
        ' The clip button is enabled only while IsEmpty reports the code text as non-empty.
        btnClip.Enabled = Not IsEmpty(TxtBox1.Text.ToString)
    End Sub

    ''' <summary>
    ''' The width must be stored before rectifyDgvWidth runs, because every row width it writes is
    ''' derived from nPgWidth.
    ''' </summary>
    Private Sub Cbo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo2.SelectedIndexChanged
        pgWdthSet()
        rectifyDgvWidth()
    End Sub
    ''' <summary>
    ''' Walks each grid in row order and rewrites cell 1 widths for the current nPgWidth. Marker and
    ''' centered rows get the full width, and each run of children tagged with the same parent
    ''' splits the width, with the remainder going to the last column. Tag and cell access are
    ''' late-bound.
    ''' </summary>
    Private Sub rectifyDgvWidth()
        If DataGridView1.RowCount > 0 Then
            Dim oLastParentRow As DataGridViewRow = Nothing
            Dim nLastPColNo As Integer = 0
            Dim nLastPColWid As Integer = 0
            Dim nTotalColLen As Integer = 0 'm in the bottom area to remove confusion

            For Each row As DataGridViewRow In DataGridView1.Rows
                Dim oRow As DataGridViewRow = row
                '========================
                If oRow.Cells(0).Value = BANKLINE Then oRow.Cells(1).Value = nPgWidth : GoTo NextItr
                If oRow.Cells(0).Value = LINE Then oRow.Cells(1).Value = nPgWidth : GoTo NextItr
                Dim bIsCentered As Boolean = CBool(oRow.Cells(4).Value)
                ' Single title bars (centered flag True) are always full width, and they too skip
                ' the group bookkeeping.
                If bIsCentered Then oRow.Cells(1).Value = nPgWidth : GoTo NextItr
                ' Untagged rows, such as a columnar parent, keep this full width. Child rows
                ' overwrite it below.
                oRow.Cells(1).Value = nPgWidth
                If row.Tag IsNot Nothing Then
                    ' A Tag different from the previous row's starts a new group. The running
                    ' total restarts, and the share is the page width divided by the parent's
                    ' column count.
                    If row.Tag IsNot oLastParentRow Then
                        nLastPColNo = nLastPColNo + 1
                        nTotalColLen = 0
                        ' For example, 96 / 5 rounds to 19, so each child in the group starts with
                        ' width 19.
                        nLastPColWid = nPgWidth / row.Tag.Cells(5).Value
                        nTotalColLen = nTotalColLen + nLastPColWid
                        oRow.Cells(1).Value = nLastPColWid
                    Else
                        nLastPColNo = nLastPColNo + 1
                        nTotalColLen = nTotalColLen + nLastPColWid
                        oRow.Cells(1).Value = nLastPColWid
                        ' On the child whose position equals the parent's column count, the
                        ' leftover is added. For example, the total reaches 95 after five
                        ' children, so the last becomes 19 + 1 = 20.
                        If nLastPColNo = row.Tag.Cells(5).Value Then
                            nLastPColWid = nLastPColWid + (nPgWidth - nTotalColLen)
                            oRow.Cells(1).Value = nLastPColWid
                        End If
                    End If
                Else
                    ' The untagged parent row that comes before every group resets the position
                    ' counter, so each group counts its children from 1.
                    nLastPColNo = 0
                End If
                ' Remembering the tag lets the next row decide whether it continues this group.
                ' For untagged rows it becomes Nothing.
                oLastParentRow = CType(row.Tag, DataGridViewRow)
                '=========================
NextItr:        oRow = Nothing
            Next
        End If
        ' Same pass over the summary grid, with its own counters and label.
        If DataGridView2.RowCount > 0 Then
            'copied from above
            Dim oLastParentRow As DataGridViewRow = Nothing
            Dim nLastPColNo As Integer = 0
            Dim nLastPColWid As Integer = 0
            Dim nTotalColLen As Integer = 0 'm in the bottom area to remove confusion

            For Each row As DataGridViewRow In DataGridView2.Rows
                Dim oRow As DataGridViewRow = row
                '========================
                If oRow.Cells(0).Value = BANKLINE Then oRow.Cells(1).Value = nPgWidth : GoTo NextItr2
                If oRow.Cells(0).Value = LINE Then oRow.Cells(1).Value = nPgWidth : GoTo NextItr2
                Dim bIsCentered As Boolean = CBool(oRow.Cells(4).Value)
                If bIsCentered Then oRow.Cells(1).Value = nPgWidth : GoTo NextItr2
                oRow.Cells(1).Value = nPgWidth
                If row.Tag IsNot Nothing Then
                    If row.Tag IsNot oLastParentRow Then
                        nLastPColNo = nLastPColNo + 1
                        nTotalColLen = 0
                        nLastPColWid = nPgWidth / row.Tag.Cells(5).Value
                        nTotalColLen = nTotalColLen + nLastPColWid
                        oRow.Cells(1).Value = nLastPColWid
                    Else
                        nLastPColNo = nLastPColNo + 1
                        nTotalColLen = nTotalColLen + nLastPColWid
                        oRow.Cells(1).Value = nLastPColWid
                        If nLastPColNo = row.Tag.Cells(5).Value Then
                            nLastPColWid = nLastPColWid + (nPgWidth - nTotalColLen)
                            oRow.Cells(1).Value = nLastPColWid
                        End If
                    End If
                Else
                    nLastPColNo = 0
                End If
                oLastParentRow = CType(row.Tag, DataGridViewRow)
NextItr2:       oRow = Nothing
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the DOS table from the current page setup and the flags chosen in the options, then
    ''' gives it to the preview together with both layout grids.
    ''' </summary>
    Private Sub btnDos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDos.Click
        ' pp1 must hold the current paper, margins and orientation before it is passed to the
        ' DosTable constructor.
        pageSetCurrent()
        Dim oFrm As DosTable = New DosTable("DosTableDesign", pp1, Cbo2.SelectedIndex, 0, 0)
        With oFrm
            .LineNoPrint = LineNoShow.Checked
            .PageBreakShow = PageBreakShow.Checked
            .ShowMarginBoundsInPreview = PreviewMarginBounds.Checked
            .PreviewTextMode = PreviewTextMode.Checked
        End With
        Dim oPreview As PreviewByDgvDOS = New PreviewByDgvDOS(DataGridView1, DataGridView2, oFrm)
    End Sub
    ''' <summary>
    ''' Pushes the current paper source, the margin boxes and the orientation into pp1.
    ''' </summary>
    Private Sub pageSetCurrent()
        With pp1
            ' The catalogue paper is applied only when Cbo1 has a selection, and the custom source
            ' uses the size built by PageSetupCustomDialog.
            Select Case PaperCurUsed
                Case PaperUsed.Paper
                    If Not Cbo1.SelectedIndex = -1 Then .SetPaper(tPapers.Papers(Cbo1.SelectedIndex))
                Case PaperUsed.Custom
                    .SetPaper(cPaperSize)
            End Select
            Dim n1 As String = TxtBoxNum2.Text
            Dim n2 As String = TxtBoxNum4.Text
            Dim t As String = TxtBoxNum3.Text
            ' CInt throws on non-numeric text in the bottom box. The other three stay strings and
            ' are converted during the late-bound comparisons below.
            Dim b As Integer = CInt(TxtBoxNum5.Text)
            'THIS IS NOT SUFFICIENT TO FIND OUT WHETHER DEFAULT SET BY SOFTWARE OR NOT ELSE PRINTER DEFAULT OR PRINTER HAS ZERO PRINTERMARGINAS,  DEVICE PORTION
            If n1 = 0 And n2 = 0 And t = 0 And b = 0 Then .SetMarginsToZero() : GoTo A01
            .SetMargins(t, n1, n2, b)
' Orientation is applied on both paths, because the zero-margin jump lands here.
A01:        .PageSettings.Landscape = Landscape.Checked
        End With
    End Sub
    ''' <summary>
    ''' Tells pageSetCurrent whether pp1 should take the Cbo1 catalogue paper or the custom
    ''' cPaperSize.
    ''' </summary>
    Private Enum PaperUsed
        Paper
        Custom
    End Enum
    ''' <summary>
    ''' Switches the paper source to Custom before asking for the size, so the next pageSetCurrent
    ''' uses the custom size.
    ''' </summary>
    Private Sub btnCustomPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomPage.Click
        PaperCurUsed = PaperUsed.Custom
        PageSetupCustomDialog()
    End Sub
    ''' <summary>
    ''' Asks for a custom width and height, starting from the last custom size or 800 x 1200. It
    ''' clamps each value to zero or more and stores the result as cPaperSize, cPaperKind and the
    ''' cMorePaper text.
    ''' </summary>
    Private Sub PageSetupCustomDialog()
        Dim nWidth As Integer = 800
        Dim nHeight As Integer = 1200
        If cPaperSize IsNot Nothing Then
            nWidth = cPaperSize.Width
            nHeight = cPaperSize.Height
        End If
        Dim str As String = "PaperSize: (" & nWidth.ToString & " x " & nHeight.ToString & ")"
        ' Val reads the leading number of the reply, so "850" gives 850, while text with no
        ' leading digits, or a cancelled prompt, gives 0.
        nWidth = Val(InputBox("Width (e.g. 1 inch = 100)" & vbCrLf & str, "Custom Page Width: " & nWidth.ToString, nWidth))
        If Not IsNumeric(nWidth) Then nWidth = 0
        ' Negative entries become 0.
        If nWidth < 0 Then nWidth = 0
        ' The height prompt shows the newly entered width alongside the old height.
        str = "PaperSize: (" & nWidth.ToString & " x " & nHeight.ToString & ")"
        nHeight = Val(InputBox("Height (e.g. 1 inch = 100)" & vbCrLf & str, "Custom Page Height:" & nHeight.ToString, nHeight))
        If Not IsNumeric(nHeight) Then nHeight = 0
        If nHeight < 0 Then nHeight = 0

        ' cMorePaper keeps the size as "width,height", for example "850,1100".
        cMorePaper = nWidth.ToString & "," & nHeight.ToString
        cPaperKind = PaperKind.Custom
        ' PaperSize measures in hundredths of an inch, which matches the "1 inch = 100" hint in
        ' the prompts.
        cPaperSize = New PaperSize("Custom", nWidth, nHeight)
    End Sub

End Class
End Namespace
