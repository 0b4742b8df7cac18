' Builds a two-column Profit & Loss account report on A4 paper from two DataTables and a date
' range. A WinTable is set up with page settings, then gets the company, title and period header
' and a heading row that is also handed to ToRepeat. Each row of myData and then of myData2 is
' written through one seven-cell row template, Th_A, whose text, widths and bold flags are
' overwritten before each ToTable call. Both tables must carry the same eight columns: MainHead,
' SubHead, SubHeadValue and MainHeadValue for the left side, and the same names ending in 2 for
' the right side. A blank row and a subtotal row separate the two tables, and a bordered Total row
' closes the report before TableStop.
Option Explicit On

Imports HisabSys
Imports HisabSys.Reports.WinTable
Imports HisabSys.Reports
Imports HisabSys.BusinessData
Imports HisabSys.Common
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing

Namespace HisabGST.oReports
Partial Public Class WIN
    ''' <summary>
    ''' The result starts as eRepoStatus.NA and is not assigned again below, so callers always get
    ''' NA. Both DataTables need all eight columns read below: DataRow's name indexer throws
    ''' ArgumentException for a missing column, and CDec throws on a non-empty value that is not
    ''' numeric.
    ''' </summary>
    Public Function Profit_Loss1(ByVal myData As DataTable, ByVal myData2 As DataTable, ByVal fromDt As Date, ByVal toDate As Date) As eRepoStatus
        Profit_Loss1 = eRepoStatus.NA

        ' The A4 page carries automatic page numbers with the "Page :" prefix, left off the first
        ' page, and the preview closes once printing is done.
        Dim setting As New tPgSettings
        With setting
            .SetPaper(.Papers.A4)
            .SetMargins(20, 20, 20, 25)
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .AutoPgNo.AdjustY = 20
            .ClosePreviewAfterPrint = True
        End With

        Dim TblRpt As New WinTable(setting)
        With TblRpt
            ' Font1 is used for the right-hand particulars cell and the period line under the
            ' title. Font2 is given to the company name and Font3 to the report title.
            Dim Font1 As New Font("Arial", 10, FontStyle.Regular)
            Dim Font2 As Font = .Font2Font(Font1, 11)
            Dim Font3 As Font = .Font2Font(Font1, 12)
            Dim Font4 As Font = .Font2Font(Font1, 9)
            ' Th_A1 to Th_A4 and Th_B1 to Th_B3 become the seven cells of the body row Th_A. Cells
            ' 0 to 2 are the left side: text 240 wide, then two value cells of 120 and 20. Cell 3
            ' is a 10-wide divider with a left border, and cells 4 to 6 mirror the left side.
            Dim Th_A1 As tDocuTbl = .GetNew
            With Th_A1
                .Text = "Particulars"
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 240
            End With
            Dim Th_A2 As tDocuTbl = .GetNew
            With Th_A2
                .Text = ""
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Align = eHoriAlign.RIGHT
                .Color = Color.Black
                .Width = 120
            End With
            Dim Th_A3 As tDocuTbl = .GetNew
            With Th_A3
                .Text = ""
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Align = eHoriAlign.RIGHT
                .Color = Color.Black
                .Width = 20
            End With
            Dim Th_A4 As tDocuTbl = .GetNew
            With Th_A4
                .Text = ""
                .Font = New Font("Arial", 9, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.CENTER
                .Width = 10
                .CellBorder = eCellBorder.LEFT
            End With
            Dim Th_A5 As tDocuTbl = .GetNew
            With Th_A5
                .Text = ""
                .Font = New Font("Arial", 9, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.CENTER
                .Width = 10
                .CellBorder = eCellBorder.RIGHT
            End With

            Dim Th_B1 As tDocuTbl = .GetNew
            With Th_B1
                .Text = "Particulars"
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 240
            End With
            Dim Th_B2 As tDocuTbl = .GetNew
            With Th_B2
                .Text = ""
                .Font = Font1
                .Color = Color.Black
                .Align = eHoriAlign.RIGHT
                .Width = 120
            End With
            Dim Th_B3 As tDocuTbl = .GetNew
            With Th_B3
                .Text = ""
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Align = eHoriAlign.RIGHT
                .Color = Color.Black
                .Width = 20
            End With
            ' Th_B4 to Th_B9 make up the six-cell heading row Th_B10. Its left half, 200 + 180 =
            ' 380, matches the body's 240 + 120 + 20 = 380, so the period heading sits over the
            ' value columns. Its two 10-wide middle cells flank the body's divider.
            Dim Th_B4 As tDocuTbl = .GetNew
            With Th_B4
                .Text = "  Particulars"
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 200
            End With
            Dim Th_B5 As tDocuTbl = .GetNew
            With Th_B5
                ' ToShortDateString follows the current culture, so the period text is formatted
                ' according to the machine's regional settings.
                .Text = fromDt.ToShortDateString & " to " & toDate.ToShortDateString
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 180
            End With
            Dim Th_B6 As tDocuTbl = .GetNew
            With Th_B6
                .Text = ""
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 10
                .CellBorder = eCellBorder.LEFT
            End With
            Dim Th_B7 As tDocuTbl = .GetNew
            With Th_B7
                .Text = ""
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 10
            End With
            Dim Th_B8 As tDocuTbl = .GetNew
            With Th_B8
                .Text = "Particulars"
                .Font = New Font("Arial", 10, FontStyle.Bold)
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 200
            End With
            Dim Th_B9 As tDocuTbl = .GetNew
            With Th_B9
                .Text = fromDt.ToShortDateString & " to " & toDate.ToShortDateString
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Color = Color.Black
                .Align = eHoriAlign.LEFT
                .Width = 180
            End With
            Dim Th_B10 As tDocuTbl = .GetNew
            With Th_B10
                .Cols.Add(Th_B4)
                .Cols.Add(Th_B5)
                .Cols.Add(Th_B6)
                .Cols.Add(Th_B7)
                .Cols.Add(Th_B8)
                .Cols.Add(Th_B9)
            End With

            Dim Th_A As tDocuTbl = .GetNew
            With Th_A
                .Cols.Add(Th_A1)
                .Cols.Add(Th_A2)
                .Cols.Add(Th_A3)
                .Cols.Add(Th_A4)
                .Cols.Add(Th_B1)
                .Cols.Add(Th_B2)
                .Cols.Add(Th_B3)
            End With

            Dim Tx1 As tDocuTbl = .GetNew
            With Tx1
                .Text = BusinessData.Options.Company.Name
                .Font = Font2
                .Color = Color.Black
                .Width = 200
                .Align = eHoriAlign.CENTER
            End With
            Dim Tx2 As tDocuTbl = .GetNew
            With Tx2
                ' Address1 and Address2 are trimmed and joined with ", " into one centred line,
                ' 400 wide.
                .Text = BusinessData.Options.Company.Address1.Trim & ", " & BusinessData.Options.Company.Address2.Trim
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Color = Color.Black
                .Width = 400
                .Align = eHoriAlign.CENTER
            End With
            Dim Tx2A As tDocuTbl = .GetNew
            With Tx2A
                .Text = BusinessData.Options.Company.Address3
                .Font = New Font("Arial", 10, FontStyle.Regular)
                .Color = Color.Black
                .Width = 400
                .Align = eHoriAlign.CENTER
            End With

            Dim Hd2A As tDocuTbl = .ToTable(Tx1) 'Header 2
            Dim Hd2B As tDocuTbl = .ToTable(Tx2) 'Header 2
            .ToBlank()
            ' Tx2 and Tx2A are reused. The name and address are passed to ToTable first, and only
            ' afterwards are their text, font and width replaced with the report title and the
            ' period.
            With Tx2
                .Text = "Profit & Loss A/c"
                .Font = Font3
                .Color = Color.Black
                .Width = 100
                .Align = eHoriAlign.CENTER
            End With
            Dim Hd1D As tDocuTbl = .ToTable(Tx2)
            With Tx2A
                .Text = fromDt.ToShortDateString & " to " & toDate.ToShortDateString
                .Font = Font1
                .Color = Color.Black
                .Width = 100
                .Align = eHoriAlign.CENTER
            End With
            Dim Hd2E As tDocuTbl = .ToTable(Tx2A)
            .ToBlank()

            Dim mDash As tDocuTbl = .LineText("", 92, eHoriAlign.LEFT, True, eLineTxtType.AboveText, DashStyle.Solid)
            Dim mLine As tDocuTbl = .LineText("", 92, eHoriAlign.LEFT, True, eLineTxtType.AboveText, DashStyle.Solid)

            ' Th_A_c starts from the Th_B10 heading cells. Cell 2, the first middle cell, gets
            ' RightBottom instead of Bottom, so the divider has a right edge as well as the
            ' underline.
            Dim Th_A_c As tDocuTbl = .GetClone(Th_B10)
            With Th_A_c
                .Cols(0).CellBorder = eCellBorder.BOTTOM
                .Cols(1).CellBorder = eCellBorder.BOTTOM
                .Cols(2).CellBorder = eCellBorder.RightBottom
                .Cols(3).CellBorder = eCellBorder.BOTTOM
                .Cols(4).CellBorder = eCellBorder.BOTTOM
                .Cols(5).CellBorder = eCellBorder.BOTTOM
            End With
            Dim thAcRow As tDocuTbl = .ToTable(Th_A_c)
            ' The same heading is written once here and also given to ToRepeat.
            .ToRepeat(Th_A_c)


            'Fill Expense Data Table in Report
            Dim TagItems As BindingSource = New BindingSource()
            TagItems.DataSource = myData

            Dim MainHead As String
            Dim SubHead As String
            Dim SubHeadValue As String
            Dim MainHeadValue As String
            ' Only the left-side MainHeadValue is added to this total, in both loops, and it is
            ' reset to zero before myData2 is read. MainHeadValue2 is printed but never summed.
            ' For example, expense heads of 500 and 300 followed by an income head of 1200 give
            ' 800 on the middle total row and 1200 on the final Total row, each to 2 decimals.
            Dim MainHeadValueTot As Decimal = 0

            ' TagItems.DataSource is typed Object, so .Rows is resolved at run time and the loop
            ' needs it to hold a DataTable. DBNull.ToString gives an empty string, so a null value
            ' cell prints blank and adds nothing to the total.
            For Each oEtry As DataRow In TagItems.DataSource.Rows
                MainHead = oEtry("MainHead").ToString
                SubHead = oEtry("SubHead").ToString
                If Len(oEtry("SubHeadValue").ToString) > 0 Then
                    SubHeadValue = .FormatDec(CDec(oEtry("SubHeadValue")), 2)
                Else : SubHeadValue = ""
                End If
                If Len(oEtry("MainHeadValue").ToString) > 0 Then
                    MainHeadValueTot += oEtry("MainHeadValue")
                    MainHeadValue = .FormatDec(CDec(oEtry("MainHeadValue")), 2)
                Else : MainHeadValue = ""
                End If
                ' CreditNote is always empty, so the divider cell 3 shows only its border on data
                ' rows.
                Dim CreditNote As String = ""

                Dim MainHeadAlt As String
                Dim SubHeadAlt As String
                Dim SubHeadValueAlt As String
                Dim MainHeadValueAlt As String

                MainHeadAlt = oEtry("MainHead2").ToString
                SubHeadAlt = oEtry("SubHead2").ToString
                If Len(oEtry("SubHeadValue2").ToString) > 0 Then
                    SubHeadValueAlt = .FormatDec(CDec(oEtry("SubHeadValue2")), 2)
                Else : SubHeadValueAlt = ""
                End If
                If Len(oEtry("MainHeadValue2").ToString) > 0 Then
                    MainHeadValueAlt = .FormatDec(CDec(oEtry("MainHeadValue2")), 2)
                Else : MainHeadValueAlt = ""
                End If

                ' Th_A is one shared template for every row. Widths, bold and alignment set for an
                ' earlier row carry into later rows unless the current row sets them again. Only
                ' Text is rewritten on every branch.
                With Th_A
                    ' This is a single-line If with a continuation. When MainHead is non-empty it
                    ' is printed bold; otherwise SubHead is printed with four leading spaces and
                    ' not bold. Both statements on each side of Else belong to that branch.
                    If Len(MainHead.ToString) > 0 Then .Cols(0).Text = MainHead : .Cols(0).Bold = True _
                    Else .Cols(0).Text = "    " & SubHead : .Cols(0).Bold = False
                    ' The two value cells trade widths while their sum stays 140: a sub-value
                    ' gives them 120/20, and a main value gives them 20/120. For example, a
                    ' SubHeadValue of 1500 with an empty MainHeadValue prints 1500 in the 120-wide
                    ' cell 1 and nothing in cell 2. If both values are set, the main-value branch
                    ' runs last and leaves cell 1 only 20 wide.
                    If Len(SubHeadValue.ToString) > 0 Then
                        .Cols(1).Width = 120 : .Cols(2).Width = 20
                        .Cols(1).Text = SubHeadValue.ToString
                        .Cols(1).Bold = False
                    Else : .Cols(1).Text = ""
                    End If
                    If Len(MainHeadValue.ToString) > 0 Then
                        .Cols(1).Width = 20 : .Cols(2).Width = 120
                        .Cols(2).Text = MainHeadValue.ToString
                        .Cols(2).Bold = True
                    Else : .Cols(2).Text = ""
                    End If
                    .Cols(3).Text = CreditNote

                    ' The right side follows the same rules using cells 4 to 6. It also sets right
                    ' alignment on cells 5 and 6 whenever they receive a value.
                    If Len(MainHeadAlt.ToString) > 0 Then .Cols(4).Text = MainHeadAlt : .Cols(4).Bold = True _
                    Else .Cols(4).Text = "    " & SubHeadAlt : .Cols(4).Bold = False
                    If Len(SubHeadValueAlt.ToString) > 0 Then
                        .Cols(5).Width = 120 : .Cols(6).Width = 20
                        .Cols(5).Text = SubHeadValueAlt.ToString
                        .Cols(5).Bold = False
                        .Cols(5).Align = eHoriAlign.RIGHT
                    Else : .Cols(5).Text = ""
                    End If
                    If Len(MainHeadValueAlt.ToString) > 0 Then
                        .Cols(5).Width = 20 : .Cols(6).Width = 120
                        .Cols(6).Text = MainHeadValueAlt.ToString
                        .Cols(6).Bold = True
                        .Cols(6).Align = eHoriAlign.RIGHT
                    Else : .Cols(6).Text = ""
                    End If
                End With
                Dim itm1B As tDocuTbl = .ToTable(Th_A)
            Next

            ' Every cell's text is cleared to give one empty spacer row between the first table
            ' and its subtotal. Widths and bold flags are left as the last data row set them.
            With Th_A
                .Cols(0).Text = ""
                .Cols(1).Text = ""
                .Cols(2).Text = ""
                .Cols(3).Text = ""
                .Cols(4).Text = ""
                .Cols(5).Text = ""
                .Cols(5).Text = ""
                .Cols(6).Text = ""
            End With
            Dim itm2B As tDocuTbl = .ToTable(Th_A)

            ''Output Expenses
            With Th_A
                ' This is the subtotal row for myData. The value cells are set to 20/120 so the
                ' figures fall in the wide cells 2 and 6, which are bold and underlined, and no
                ' labels are printed.
                .Cols(1).Width = 20 : .Cols(2).Width = 120
                .Cols(0).Bold = True : .Cols(2).Bold = True : .Cols(2).Underline = True
                .Cols(5).Width = 20 : .Cols(6).Width = 120
                .Cols(4).Bold = True : .Cols(6).Bold = True : .Cols(6).Underline = True
                .Cols(0).Text = ""
                .Cols(1).Text = ""
                .Cols(2).Text = .FormatDec(MainHeadValueTot, 2)
                .Cols(3).Text = ""
                .Cols(4).Text = ""
                .Cols(5).Text = ""
                .Cols(6).Text = .FormatDec(MainHeadValueTot, 2)
            End With
            Dim itmTotGPOn1 As tDocuTbl = .ToTable(Th_A)

            'Small Blank Line
            With Th_A
                ' Underline is switched off here, before the second loop. Otherwise the shared
                ' template would still have it set on cells 2 and 6 for every myData2 row.
                .Cols(2).Underline = False : .Cols(6).Underline = False
                .Cols(0).Text = ""
                .Cols(1).Text = ""
                .Cols(2).Text = ""
                .Cols(3).Text = ""
                .Cols(4).Text = ""
                .Cols(5).Text = ""
                .Cols(5).Text = ""
                .Cols(6).Text = ""
            End With
            Dim itmBlank1 As tDocuTbl = .ToTable(Th_A)

            ' MainHeadValueTot is reset here, so the second table starts its own total.
            MainHeadValueTot = 0
            ' The second loop repeats the first loop's cell handling for myData2. Its rows
            ' continue in the same seven cells, starting from the widths left by the subtotal row
            ' until a row with a value resets them.
            TagItems.DataSource = myData2
            For Each oEtry As DataRow In TagItems.DataSource.Rows
                MainHead = oEtry("MainHead").ToString
                SubHead = oEtry("SubHead").ToString
                If Len(oEtry("SubHeadValue").ToString) > 0 Then
                    SubHeadValue = .FormatDec(CDec(oEtry("SubHeadValue")), 2)
                Else : SubHeadValue = ""
                End If
                If Len(oEtry("MainHeadValue").ToString) > 0 Then
                    MainHeadValueTot += oEtry("MainHeadValue")
                    MainHeadValue = .FormatDec(CDec(oEtry("MainHeadValue")), 2)
                Else : MainHeadValue = ""
                End If
                Dim CreditNote As String = ""

                Dim MainHeadAlt As String
                Dim SubHeadAlt As String
                Dim SubHeadValueAlt As String
                Dim MainHeadValueAlt As String

                MainHeadAlt = oEtry("MainHead2").ToString
                SubHeadAlt = oEtry("SubHead2").ToString
                If Len(oEtry("SubHeadValue2").ToString) > 0 Then
                    SubHeadValueAlt = .FormatDec(CDec(oEtry("SubHeadValue2")), 2)
                Else : SubHeadValueAlt = ""
                End If
                If Len(oEtry("MainHeadValue2").ToString) > 0 Then
                    MainHeadValueAlt = .FormatDec(CDec(oEtry("MainHeadValue2")), 2)
                Else : MainHeadValueAlt = ""
                End If

                With Th_A
                    If Len(MainHead.ToString) > 0 Then .Cols(0).Text = MainHead : .Cols(0).Bold = True _
                    Else .Cols(0).Text = "    " & SubHead : .Cols(0).Bold = False
                    If Len(SubHeadValue.ToString) > 0 Then
                        .Cols(1).Width = 120 : .Cols(2).Width = 20
                        .Cols(1).Text = SubHeadValue.ToString
                        .Cols(1).Bold = False
                    Else : .Cols(1).Text = ""
                    End If
                    If Len(MainHeadValue.ToString) > 0 Then
                        .Cols(1).Width = 20 : .Cols(2).Width = 120
                        .Cols(2).Text = MainHeadValue.ToString
                        .Cols(2).Bold = True
                    Else : .Cols(2).Text = ""
                    End If
                    .Cols(3).Text = CreditNote

                    If Len(MainHeadAlt.ToString) > 0 Then .Cols(4).Text = MainHeadAlt : .Cols(4).Bold = True _
                    Else .Cols(4).Text = "    " & SubHeadAlt : .Cols(4).Bold = False
                    If Len(SubHeadValueAlt.ToString) > 0 Then
                        .Cols(5).Width = 120 : .Cols(6).Width = 20
                        .Cols(5).Text = SubHeadValueAlt.ToString
                        .Cols(5).Bold = False
                        .Cols(5).Align = eHoriAlign.RIGHT
                    Else : .Cols(5).Text = ""
                    End If
                    If Len(MainHeadValueAlt.ToString) > 0 Then
                        .Cols(5).Width = 20 : .Cols(6).Width = 120
                        .Cols(6).Text = MainHeadValueAlt.ToString
                        .Cols(6).Bold = True
                        .Cols(6).Align = eHoriAlign.RIGHT
                    Else : .Cols(6).Text = ""
                    End If
                End With
                Dim itm1B As tDocuTbl = .ToTable(Th_A)
            Next

            ' Bottom borders are put on every cell of the Total row, with RightBottom on the
            ' divider cell 3 so the middle line ends at the underline. They are set only after the
            ' second loop, so no data row carries them.
            With Th_A
                .Cols(0).CellBorder = eCellBorder.BOTTOM
                .Cols(1).CellBorder = eCellBorder.BOTTOM
                .Cols(2).CellBorder = eCellBorder.BOTTOM
                .Cols(3).CellBorder = eCellBorder.RightBottom
                .Cols(4).CellBorder = eCellBorder.BOTTOM
                .Cols(5).CellBorder = eCellBorder.BOTTOM
                .Cols(6).CellBorder = eCellBorder.BOTTOM
            End With
            ' Widths go back to 20/120 because the last myData2 row may have left the sub-value
            ' layout of 120/20.
            With Th_A
                .Cols(1).Width = 20 : .Cols(2).Width = 120
                .Cols(0).Bold = True : .Cols(2).Bold = True
                .Cols(5).Width = 20 : .Cols(6).Width = 120
                .Cols(4).Bold = True : .Cols(6).Bold = True
                ' "Total" is written in both label cells, cells 0 and 4, and in bold.
                .Cols(0).Text = "Total"
                .Cols(1).Text = ""
                ' Both Total cells show the left-side sum of myData2 alone.
                .Cols(2).Text = .FormatDec(MainHeadValueTot, 2)
                .Cols(3).Text = ""
                .Cols(4).Text = "Total"
                .Cols(5).Text = ""
                .Cols(6).Text = .FormatDec(MainHeadValueTot, 2)
            End With
            Dim itmTotGPOn2 As tDocuTbl = .ToTable(Th_A)

            ' TableStop comes after the Total row; nothing is added to TblRpt after it.
            .TableStop()
        End With
    End Function

End Class
End Namespace
