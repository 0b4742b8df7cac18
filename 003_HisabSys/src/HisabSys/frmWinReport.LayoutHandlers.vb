' Lets the user lay out a report's title and summary sections as rows in two grids, set up the
' page, and then preview or copy the result. Title rows go into DataGridView1 and summary rows
' into DataGridView2. A multi-column bar is stored as one gray parent row followed by child rows,
' and each child's Tag points back to its parent. Page changes recompute the printable width
' nPgWidth, and any real change to that width runs rectifyDgvWidth, which rewrites every row's
' width cell. The paper, margin and landscape settings live in pp1, which both pageSet and
' pageSetCurrent rebuild before the width is recomputed.
Imports HisabSys.Reports

Namespace HisabSys
Partial Class frmWinReport
    Inherits oFormBase

    Private Sub btnCode2_Click(sender As Object, e As EventArgs) Handles btnCode2.Click
        ' Delegates to the shared code generator; its text ends up in TxtBox1, whose contents the
        ' clip button copies.
        GenCode()
    End Sub

    ''' <summary>
    ''' Printable width shared by every handler that writes cell 1. Assigning an equal value does
    ''' nothing, so grids are only re-laid out when the width really moves.
    ''' </summary>
    Private Property nPgWidth As Integer
        Get
            Return PgWidth_v
        End Get
        Set(value As Integer)
            ' Compare before storing, because rectifyDgvWidth reads the new value through the
            ' getter.
            Dim bChanged As Boolean = False
            bChanged = Not (PgWidth_v = value)
            PgWidth_v = value
            If bChanged Then rectifyDgvWidth()
        End Set
    End Property

    Private Sub btnAddTitleBar1_Click(sender As Object, e As EventArgs) Handles btnAddTitleBar1.Click
        RadioButton1.Checked = True : RadioButton2.Checked = False
        Dim nRow As Integer, drRow As DataGridViewRow
        nRow = DataGridView1.Rows.Add
        ' The counter seeds from the new row's index on first use and then just counts up. For
        ' example, with two rows already present it becomes 2 and the title gets suffix 3; a third
        ' add later would give suffix 4.
        nLastSingleTileBar = IIf(nLastSingleTileBar = -1, nRow, nLastSingleTileBar + 1)
        drRow = DataGridView1.Rows(nRow)
        With drRow
            .Cells(0).Value = C_TITLE & CStr(nLastSingleTileBar + 1)
            ' A single title bar spans the full printable width; rectifyDgvWidth keeps it there
            ' because cell 4 is True.
            .Cells(1).Value = nPgWidth
            .Cells(2).Value = CType(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(1)
            .Cells(3).Value = False
            .Cells(4).Value = True
            .Cells(5).Value = 0 '"Lit"
            .Cells(7).Value = "Left"
            With .DefaultCellStyle
                .BackColor = Color.Silver
                .SelectionBackColor = .BackColor
                .SelectionForeColor = Color.OrangeRed
            End With
        End With
    End Sub

    ''' <summary>
    ''' Blank rows are read-only and full-width, and they still advance the title counter so that
    ''' later title suffixes keep counting past them.
    ''' </summary>
    Private Sub btnBankline_Click(sender As Object, e As EventArgs) Handles btnBlankline.Click
        RadioButton1.Checked = True : RadioButton2.Checked = False
        Dim nRow As Integer, drRow As DataGridViewRow
        nRow = DataGridView1.Rows.Add
        nLastSingleTileBar = IIf(nLastSingleTileBar = -1, nRow, nLastSingleTileBar + 1)
        drRow = DataGridView1.Rows(nRow)
        With drRow
            ' rectifyDgvWidth recognises blank rows by this cell 0 value and resets them to the
            ' page width.
            .Cells(0).Value = BANKLINE
            .Cells(1).Value = nPgWidth
            .ReadOnly = True
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(64, 64, 64)
                .ForeColor = Color.Yellow
                .SelectionBackColor = .BackColor
                .SelectionForeColor = Color.Gainsboro
            End With
        End With
    End Sub

    ''' <summary>
    ''' Same as the plain title bar, but cell 3 is True and the row is shaded lighter.
    ''' </summary>
    Private Sub btnAddImgTitleBar0_Click(sender As Object, e As EventArgs) Handles btnAddImgTitleBar0.Click
        Dim nRow As Integer, drRow As DataGridViewRow
        nRow = DataGridView1.Rows.Add
        nLastSingleTileBar = IIf(nLastSingleTileBar = -1, nRow, nLastSingleTileBar + 1)
        RadioButton1.Checked = True : RadioButton2.Checked = False
        drRow = DataGridView1.Rows(nRow)
        With drRow
            .Cells(0).Value = C_TITLE & CStr(nLastSingleTileBar + 1)
            .Cells(1).Value = nPgWidth
            .Cells(2).Value = CType(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(1)
            .Cells(3).Value = True
            .Cells(4).Value = True
            .Cells(5).Value = 0 '"Lit"
            .Cells(7).Value = "Left"
            With .DefaultCellStyle
                .BackColor = Color.Gainsboro
                .SelectionBackColor = .BackColor
                .SelectionForeColor = Color.OrangeRed
            End With
        End With
    End Sub

    Private Sub btnAddTitleBar2_Click(sender As Object, e As EventArgs) Handles btnAddTitleBar2.Click
        ' Plain multi-column bar; the BS variant passes True to tag the last child column.
        forColumnnarDgv()
    End Sub
    ''' <summary>
    ''' Adds a parent row holding the column count in cell 5, then one child row per column with
    ''' widths that add up exactly to nPgWidth.
    ''' </summary>
    Private Sub forColumnnarDgv(Optional bAddBs As Boolean = False)
        Dim nCols As Integer
        Dim nRow As Integer, drRow As DataGridViewRow
        nCols = CInt(txtNumCols.Value) 'Title Bar 2 : Number of Columns
        ' Fewer than two columns adds nothing, so the row layout always gets a parent with at
        ' least two children.
        If CInt(txtNumCols.Value) < 2 Then Exit Sub
        RadioButton1.Checked = False : RadioButton2.Checked = True
        If nCols >= 2 Then

            nRow = DataGridView1.Rows.Add       'Add Super Section
            nLastSingleTileBar = IIf(nLastSingleTileBar = -1, nRow, nLastSingleTileBar + 1)
            drRow = DataGridView1.Rows(nRow)
            With drRow
                .Cells(0).Value = C_TITLE & CStr(nLastSingleTileBar + 1)
                .Cells(1).Value = nPgWidth
                ' The parent's width, type and flags are locked; only its children are meant to be
                ' edited.
                .Cells(1).ReadOnly = True
                .Cells(2).Value = CType(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(0)
                .Cells(2).ReadOnly = True
                .Cells(3).Value = False
                .Cells(3).ReadOnly = True
                .Cells(4).Value = False
                ' Cell 5 of the parent is the divisor rectifyDgvWidth uses to re-split this group.
                .Cells(5).Value = nCols
                .Cells(6).ReadOnly = True
                .Cells(7).ReadOnly = True

                With .DefaultCellStyle
                    .BackColor = Color.Gray
                    .SelectionBackColor = .BackColor
                    .SelectionForeColor = Color.DimGray
                End With
            End With
            ' oBs is kept so every child below can point back to this parent through its Tag.
            Dim oBs As DataGridViewRow = drRow, sChildTitle As String = ""
            If nRow >= 0 Then sChildTitle = DataGridView1.Rows(nRow).Cells(0).Value.ToString

            ' The division gives a Double that is rounded into the Integer. Example: 650 / 3 =
            ' 216.67, so the width is 217.
            Dim nWidth As Integer = nPgWidth / nCols, nTotal As Integer = 0
            For nAllCols As Integer = 0 To nCols - 1
                nRow = DataGridView1.Rows.Add
                drRow = DataGridView1.Rows(nRow) 'Add Columnar
                ' The Tag link is the only thing that groups children under their parent for
                ' rectifyDgvWidth.
                drRow.Tag = oBs

                With drRow
                    .Cells(0).Value = "C" & CStr(nAllCols + 1)
                    .Cells(1).Value = nWidth
                    ' The last column takes whatever is left so that the sum is exact. With 650
                    ' and 3 columns the widths are 217, 217 and 650 − 434 = 216.
                    If nAllCols = nCols - 1 Then .Cells(1).Value = nPgWidth - nTotal
                    nTotal += nWidth
                    If bAddBs Then
                        ' Only the BS variant marks the last child, storing the column count in
                        ' that cell's Tag.
                        If nAllCols = nCols - 1 Then .Cells(0).Tag = nCols
                    End If
                    .Cells(2).Value = CType(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(0)
                    .Cells(2).ReadOnly = True
                    .Cells(3).Value = False
                    .Cells(3).ReadOnly = True
                    .Cells(4).Value = False
                    .Cells(5).Value = 0 '"Lit"
                    .Cells(7).Value = "Left"
                End With
            Next
        Else

            nRow = DataGridView1.Rows.Add
            nLastSingleTileBar = IIf(nLastSingleTileBar = -1, nRow, nLastSingleTileBar + 1)
            drRow = DataGridView1.Rows(nRow)
            With drRow
                .Cells(0).Value = C_TITLE & CStr(nLastSingleTileBar + 1)
                .Cells(1).Value = nPgWidth
                .Cells(2).Value = CType(DataGridView1.Columns(2), DataGridViewComboBoxColumn).Items(0)
                .Cells(3).Value = False
                .Cells(4).Value = True
                .Cells(5).Value = 0 '"Lit"
                .Cells(7).Value = "Left"
            End With
        End If
    End Sub

    Private Sub btnAddTitleBar2BS_Click(sender As Object, e As EventArgs) Handles btnAddTitleBar2BS.Click
        forColumnnarDgv(True)
    End Sub

    ''' <summary>
    ''' Applies the paper source picked by PaperCurUsed, then orientation, then recomputes the
    ''' printable width. Finally it copies pp1's current margins into the four margin boxes.
    ''' </summary>
    Private Sub pageSet()
        With pp1
            Select Case PaperCurUsed
                Case PaperUsed.Paper
                    .SetPaper(tPapers.Papers(Cbo1.SelectedIndex))
                Case PaperUsed.More
                    .SetPaper(cPaperSize)
                Case PaperUsed.Custom
                    .SetPaper(cPaperSize)

            End Select
            .PageSettings.Landscape = Landscape.Checked
            ' Going through the nPgWidth setter re-lays out both grids if the width changed.
            nPgWidth = pp1.PageSettings.Bounds.Width - pp1.PageSettings.Margins.Left - pp1.PageSettings.Margins.Right
            TxtBoxNum2.Text = .Margins.Left
            TxtBoxNum4.Text = .Margins.Right
            TxtBoxNum3.Text = .Margins.Top
            TxtBoxNum5.Text = .Margins.Bottom
        End With
    End Sub

    Private Sub Cbo1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo1.SelectedIndexChanged
        ' Choosing from the combo switches back to the listed papers and drops any paper picked
        ' through the "more" dialog.
        PaperCurUsed = PaperUsed.Paper
        cMorePaper = ""
        pageSet()
    End Sub

    ''' <summary>
    ''' Sets all four margins to 100 in both the text boxes and pp1, so the two stay in step without
    ''' a Validated event.
    ''' </summary>
    Private Sub btnPgReset_Click(sender As Object, e As EventArgs) Handles btnPgReset.Click
        TxtBoxNum2.Text = 100
        TxtBoxNum4.Text = 100
        TxtBoxNum3.Text = 100
        TxtBoxNum5.Text = 100
        With pp1
            .SetMargins(100, 100, 100, 100)
            .PageSettings.Landscape = Landscape.Checked
            nPgWidth = pp1.PageSettings.Bounds.Width - pp1.PageSettings.Margins.Left - pp1.PageSettings.Margins.Right

        End With
    End Sub
    ''' <summary>
    ''' Same as the reset above but with zero margins, using pp1's dedicated zero-margin call.
    ''' </summary>
    Private Sub btnPgResetZero_Click(sender As Object, e As EventArgs) Handles btnPgResetZero.Click
        TxtBoxNum2.Text = 0
        TxtBoxNum4.Text = 0
        TxtBoxNum3.Text = 0
        TxtBoxNum5.Text = 0
        With pp1

            .SetMarginsToZero()
            .PageSettings.Landscape = Landscape.Checked
            nPgWidth = pp1.PageSettings.Bounds.Width - pp1.PageSettings.Margins.Left - pp1.PageSettings.Margins.Right

        End With
    End Sub

    Private Sub btnClip_Click(sender As Object, e As EventArgs) Handles btnClip.Click
        Dim s As String = ""
        Dim sblnk As String = "No code present to clip."
        s = TxtBox1.Text
        ' An empty code box copies nothing and shows the "no code" message instead.
        If Not IsEmpty(s) Then
            oLIB.copyToClip(s)
            sblnk = "Successfully clip the code."
        End If
        MessageBox.Show(sblnk, "Windows Report Maker", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Summary-bar counterpart of btnAddTitleBar1, working on DataGridView2 with its own counter
    ''' nLastSingleSumryBar and the S_TITLE prefix.
    ''' </summary>
    Private Sub btnAddSumryBar1_Click(sender As Object, e As EventArgs) Handles btnAddSumryBar1.Click
        RadioButton3.Checked = True : RadioButton4.Checked = False
        Dim nRow As Integer, drRow As DataGridViewRow
        nRow = DataGridView2.Rows.Add
        nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, nRow, nLastSingleSumryBar + 1)
        drRow = DataGridView2.Rows(nRow)
        With drRow
            .Cells(0).Value = S_TITLE & CStr(nLastSingleSumryBar + 1)
            .Cells(1).Value = nPgWidth
            .Cells(2).Value = CType(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(1)
            .Cells(3).Value = False
            .Cells(4).Value = True
            .Cells(5).Value = 0
            .Cells(7).Value = "Left"
            With .DefaultCellStyle
                .BackColor = Color.Silver
                .SelectionBackColor = .BackColor
                .SelectionForeColor = Color.OrangeRed
            End With
        End With
    End Sub

    ''' <summary>
    ''' Summary-side blank row; like the title-side one, it advances the summary counter.
    ''' </summary>
    Private Sub btnBlankline_2_Click(sender As Object, e As EventArgs) Handles btnBlankline_2.Click
        RadioButton3.Checked = True : RadioButton4.Checked = False
        Dim nRow As Integer, drRow As DataGridViewRow
        nRow = DataGridView2.Rows.Add
        nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, nRow, nLastSingleSumryBar + 1)
        drRow = DataGridView2.Rows(nRow)
        With drRow
            .Cells(0).Value = BANKLINE
            .Cells(1).Value = nPgWidth
            .ReadOnly = True
            With .DefaultCellStyle
                .BackColor = Color.FromArgb(64, 64, 64)
                .ForeColor = Color.Yellow
                .SelectionBackColor = .BackColor
                .SelectionForeColor = Color.Gainsboro
            End With
        End With
    End Sub

    ''' <summary>
    ''' Summary counterpart of forColumnnarDgv without the BS option. It builds a parent row with
    ''' its column count in cell 5, then child rows tagged with that parent.
    ''' </summary>
    Private Sub btnAddSumryBar2_Click(sender As Object, e As EventArgs) Handles btnAddSumryBar2.Click
        If CInt(txtNumCols_2.Value) < 2 Then Exit Sub
        Dim nCols As Integer
        Dim nRow As Integer, drRow As DataGridViewRow
        nCols = CInt(txtNumCols_2.Value) 'Title Bar 2 : Number of Columns
        RadioButton3.Checked = False : RadioButton4.Checked = True
        If nCols >= 2 Then

            nRow = DataGridView2.Rows.Add       'Add Super Section
            nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, nRow, nLastSingleSumryBar + 1)
            drRow = DataGridView2.Rows(nRow)
            With drRow
                .Cells(0).Value = S_TITLE & CStr(nLastSingleSumryBar + 1)
                .Cells(1).Value = nPgWidth
                .Cells(1).ReadOnly = True
                .Cells(2).Value = CType(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(0)
                .Cells(2).ReadOnly = True
                .Cells(3).Value = False
                .Cells(3).ReadOnly = True
                .Cells(4).Value = False
                .Cells(5).Value = nCols
                .Cells(6).ReadOnly = True
                .Cells(7).ReadOnly = True

                With .DefaultCellStyle
                    .BackColor = Color.Gray
                    .SelectionBackColor = .BackColor
                    .SelectionForeColor = Color.DimGray
                End With
            End With
            Dim oBs As DataGridViewRow = drRow, sChildTitle As String = ""
            If nRow >= 0 Then sChildTitle = DataGridView2.Rows(nRow).Cells(0).Value.ToString

            ' Same rounding and remainder rule as the title grid: each column gets the rounded
            ' share and the last takes the rest.
            Dim nWidth As Integer = nPgWidth / nCols, nTotal As Integer = 0
            For nAllCols As Integer = 0 To nCols - 1
                nRow = DataGridView2.Rows.Add
                drRow = DataGridView2.Rows(nRow) 'Add Columnar
                drRow.Tag = oBs

                With drRow
                    .Cells(0).Value = "C" & CStr(nAllCols + 1)
                    .Cells(1).Value = nWidth
                    If nAllCols = nCols - 1 Then .Cells(1).Value = nPgWidth - nTotal
                    nTotal += nWidth

                    .Cells(2).Value = CType(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(0)
                    .Cells(2).ReadOnly = True
                    .Cells(3).Value = False
                    .Cells(3).ReadOnly = True
                    .Cells(4).Value = False
                    .Cells(5).Value = 0 '"Lit"
                    .Cells(7).Value = "Left"
                End With
            Next
        Else

            nRow = DataGridView2.Rows.Add
            nLastSingleSumryBar = IIf(nLastSingleSumryBar = -1, nRow, nLastSingleSumryBar + 1)
            drRow = DataGridView2.Rows(nRow)
            With drRow
                .Cells(0).Value = S_TITLE & CStr(nLastSingleSumryBar + 1)
                .Cells(1).Value = nPgWidth
                .Cells(2).Value = CType(DataGridView2.Columns(2), DataGridViewComboBoxColumn).Items(0)
                .Cells(3).Value = False
                .Cells(4).Value = True
                .Cells(5).Value = 0 '"Lit"
                .Cells(7).Value = "Left"
            End With
        End If
    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        GetFont()
    End Sub

    Private Sub btnMorePage_Click(sender As Object, e As EventArgs) Handles btnMorePage.Click
        PaperCurUsed = PaperUsed.More
        PageSetupDialog()
    End Sub
    Private Sub TxtBox1_TextChanged(sender As Object, e As EventArgs) Handles TxtBox1.TextChanged
        ' The clip button is only usable while there is generated text.
        btnClip.Enabled = Not IsEmpty(TxtBox1.Text.ToString)
    End Sub

    ''' <summary>
    ''' Recomputes cell 1 (width) of every row in both grids from nPgWidth. Blank and full-width
    ''' rows get the whole width. Children of a multi-column parent are re-split evenly, and the
    ''' last one absorbs the rounding remainder.
    ''' </summary>
    Private Sub rectifyDgvWidth()
        Dim dr As DataGridViewRow, ctr As Integer, dblPrevWidth As Integer, nBSUM As Integer
        If DataGridView1.RowCount > 0 Then

            dr = Nothing
            ctr = 0
            dblPrevWidth = 0
            nBSUM = 0
            ' dr holds the parent of the previous child row and ctr counts children seen in the
            ' current group. A parent row has no Tag, which resets ctr to 0 just before its
            ' children.
            For Each drd As DataGridViewRow In DataGridView1.Rows
                With drd

                    If .Cells(0).Value = BANKLINE Then
                        .Cells(1).Value = nPgWidth
                        ' Jumping past the end of the loop body leaves dr and ctr untouched, so
                        ' blank and full-width rows don't break group tracking.
                        GoTo okNext

                    Else
                        If CBool(.Cells(4).Value) Then
                            .Cells(1).Value = nPgWidth
                            GoTo okNext

                        End If
                        .Cells(1).Value = nPgWidth

                        If Not drd.Tag Is Nothing Then
                            ' A Tag different from the previous row's means this is the first
                            ' child of a new group, so the running sum restarts.
                            If Not drd.Tag Is dr Then
                                ctr += 1
                                nBSUM = 0
                                ' The Integer assignment rounds the share. Example: with width 700
                                ' and 3 columns, 233.33 becomes 233.
                                dblPrevWidth = nPgWidth / DirectCast(drd.Tag, DataGridViewRow).Cells(5).Value
                                nBSUM += dblPrevWidth
                                .Cells(1).Value = dblPrevWidth
                            Else
                                ctr += 1
                                nBSUM += dblPrevWidth
                                .Cells(1).Value = dblPrevWidth

                                ' At the group's last child the leftover is added. With 700 and 3
                                ' columns, nBSUM is 699, so the last width becomes 233 + 1 = 234
                                ' and the total is exactly 700.
                                If ctr = DirectCast(drd.Tag, DataGridViewRow).Cells(5).Value Then
                                    dblPrevWidth += nPgWidth - nBSUM
                                    .Cells(1).Value = dblPrevWidth

                                End If
                            End If

                        Else
                            ctr = 0
                        End If

                        ' Remember this row's parent (Nothing for non-child rows) for the next
                        ' row's new-group test.
                        dr = drd.Tag
                    End If
okNext:
                End With
            Next
        End If

        ' Same pass for the summary grid, with its own fresh counters.
        If DataGridView2.RowCount > 0 Then

            dr = Nothing
            ctr = 0
            dblPrevWidth = 0
            nBSUM = 0
            For Each drd As DataGridViewRow In DataGridView2.Rows
                With drd

                    If .Cells(0).Value = BANKLINE Then
                        .Cells(1).Value = nPgWidth
                        GoTo okNext2

                    Else
                        If CBool(.Cells(4).Value) Then
                            .Cells(1).Value = nPgWidth
                            GoTo okNext2

                        End If
                        .Cells(1).Value = nPgWidth

                        If Not drd.Tag Is Nothing Then
                            If Not drd.Tag Is dr Then
                                ctr += 1
                                nBSUM = 0
                                dblPrevWidth = nPgWidth / DirectCast(drd.Tag, DataGridViewRow).Cells(5).Value
                                nBSUM += dblPrevWidth
                                .Cells(1).Value = dblPrevWidth
                            Else
                                ctr += 1
                                nBSUM += dblPrevWidth
                                .Cells(1).Value = dblPrevWidth

                                If ctr = DirectCast(drd.Tag, DataGridViewRow).Cells(5).Value Then
                                    dblPrevWidth += nPgWidth - nBSUM
                                    .Cells(1).Value = dblPrevWidth

                                End If
                            End If

                        Else
                            ctr = 0
                        End If

                        dr = drd.Tag
                    End If
okNext2:
                End With
            Next

        End If
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click

        Dim p As Reports.WinTable
        ' Syncs pp1 with the current text boxes, paper and orientation before the table object
        ' captures it.
        pageSetCurrent()
        p = New Reports.WinTable(pp1, 0, Reports.WinTable.eWaitWindType.WaitWind)
        With p
            .DisplayLineNo = LineNoShow.Checked
            .ShowPageBreak = PageBreakShow.Checked
            .BottomAlign = BottomAlign.Checked
            .CellBorderAssignH = CellBorderAssignH.Checked
        End With
        Dim w As PreviewByDgvWIN
        ' Both grids, the configured table and the chosen fonts are handed to the preview object;
        ' nothing else is done with it here.
        w = New PreviewByDgvWIN(DataGridView1, DataGridView2, p, oFONTS2)

    End Sub

    ''' <summary>
    ''' Like pageSet, but the margins come from the text boxes rather than being written to them.
    ''' The paper is only re-applied from the combo when it has a selection.
    ''' </summary>
    Private Sub pageSetCurrent()
        With pp1
            Select Case PaperCurUsed
                Case PaperUsed.Paper
                    If Cbo1.SelectedIndex <> -1 Then .SetPaper(tPapers.Papers(Cbo1.SelectedIndex))
                Case PaperUsed.More
                    .SetPaper(cPaperKind)
                Case PaperUsed.Custom
                    .SetPaper(cPaperSize)

            End Select
            .PageSettings.Landscape = Landscape.Checked
            ' The boxes must hold numeric text, because CDbl and the Integer conversion of the
            ' bottom box throw otherwise.
            Dim nLeft As String = TxtBoxNum2.Text, nTop As String = TxtBoxNum4.Text,
                nRight As String = TxtBoxNum3.Text, nBottom As Integer = TxtBoxNum5.Text
            ' All-zero input takes pp1's zero-margin path instead of SetMargins.
            If CDbl(nLeft) = 0 And CDbl(nTop) = 0 And CDbl(nRight) = 0 And (nBottom = 0) Then
                .SetMarginsToZero()

            Else
                .SetMargins(nRight, nLeft, nTop, nBottom)
            End If
            nPgWidth = pp1.PageSettings.Bounds.Width - pp1.PageSettings.Margins.Left - pp1.PageSettings.Margins.Right
        End With
    End Sub

    ''' <summary>
    ''' Editing any margin box reapplies the whole page setup once the box validates.
    ''' </summary>
    Private Sub TxtBoxNum4_Validated(sender As Object, e As EventArgs) Handles _
        TxtBoxNum2.Validated, TxtBoxNum4.Validated, TxtBoxNum3.Validated, TxtBoxNum5.Validated
        pageSetCurrent()
    End Sub

    Private Sub Landscape_CheckedChanged(sender As Object, e As EventArgs) Handles Landscape.CheckedChanged
        pageSetCurrent()
    End Sub

    ''' <summary>
    ''' F4 on a font entry opens a font picker. The first two list items have no font slot, so list
    ''' index i maps to slot i − 2 in both oFONTS and oFONTS2.
    ''' </summary>
    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown
        If ListBox1.SelectedIndex > 1 Then
            If e.KeyValue = 115 Then 'F4

                Dim oFont As Font = oFONTS2(ListBox1.SelectedIndex - 2)
                Using frm As New FontDialog
                With frm
                    .Font = oFont
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        oFont = .Font
                        ' Builds a line of VB source for the chosen font. Example: index 3, Arial
                        ' 10.5 Bold|Italic gives Dim font3 = New Font("Arial", 10.5,
                        ' FontStyle.Bold OR FontStyle.Italic). Invariant culture keeps the decimal
                        ' point a period in any locale.
                        Dim sCode As String = "Dim font" & ListBox1.SelectedIndex.ToString & " = New Font(""" & oFont.FontFamily.Name &
                            """, " & oFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", FontStyle." & oFont.Style.ToString.Replace(", ", " OR FontStyle.") & ")"
                        ' The code text and the live Font are stored at the same slot so that code
                        ' generation and preview stay in step.
                        oFONTS(ListBox1.SelectedIndex - 2) = sCode
                        oFONTS2(ListBox1.SelectedIndex - 2) = .Font

                    End If
                End With
                End Using

            End If

        End If
    End Sub

    ''' <summary>
    ''' Records which source pageSet and pageSetCurrent use for the paper: the combo list, the
    ''' "more" page dialog or the custom-size dialog.
    ''' </summary>
    Private Enum PaperUsed
        Paper
        More
        Custom
    End Enum

    Private Sub btnCustomPage_Click(sender As Object, e As EventArgs) Handles btnCustomPage.Click
        ' Mark the custom source before the dialog, so later page recalculations pick the custom
        ' size.
        PaperCurUsed = PaperUsed.Custom
        PageSetupCustomDialog()

    End Sub
End Class
End Namespace
