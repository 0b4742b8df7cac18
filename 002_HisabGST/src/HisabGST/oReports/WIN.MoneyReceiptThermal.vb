' Builds a money receipt for one ledger entry using the HisabSys report table builder.
' MoneyReceiptThermal first sets up page options and creates the WinTable, then reads the
' debit-side AccountsLedger row for the given hID into an amount and a few local strings. It then
' stacks rows of tDocuTbl cells into the table body with ToTable, places the signature rows with
' ToSummary, and finishes with TableStop. The result starts as eRepoStatus.NA and becomes Success
' only after TableStop returns.
Imports HisabSys.BusinessData
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing


Namespace HisabGST.oReports
Partial Public Class WIN
    Public Function MoneyReceiptThermal(hID As Integer) As eRepoStatus
        MoneyReceiptThermal = eRepoStatus.NA
        ' Paper, margins and numbering go into tPgSettings before the WinTable exists, because the
        ' table takes pgSet in its constructor. Page numbering is on but skips page 1, so a
        ' receipt that fits one page shows no page number.
        Dim pgSet As New HisabSys.Reports.tPgSettings
        With pgSet
            .SetPaper(300, 600)
            .SetMargins(10, 10, 10, 10)
            .AutoPgNo.SwithOn = True
            .AutoPgNo.SkipPage1 = True
            .AutoPgNo.Prefix = "Page :"
            .PageSettings.Landscape = True
            .ClosePreviewAfterPrint = True
        End With

        ' D is created before the query runs because the journal date is converted through
        ' D.Tools.DateAny while the row is being read.
        Dim D As New HisabSys.Reports.WinTable(pgSet, 0, HisabSys.Reports.WinTable.eWaitWindType.WaitWind)

        Dim f As New BindingSource
        ' These defaults stay in force when the query returns no rows. The receipt then prints an
        ' amount of 0 and a blank memo number, date, names and remarks.
        Dim Amt As Decimal = 0, BNo As String = "", Dated As String = "", Remark As String = "", PaidBy As String = "", Narration As String = ""
        ' hID is an Integer, written with ToString straight into the WHERE clause, and dr_side=1
        ' limits the rows to the debit side of that entry.
        f.DataSource = HisabSys.DataMaster.oSQL.openQuery("select * from AccountsLedger WHERE dr_side=1 AND hID= " & hID.ToString, -100)

        If f IsNot Nothing Then
            If f.Count > 0 Then
                ' Setting DataSource leaves the BindingSource at position 0, so Current is the
                ' first matching row. Any further debit-side rows for the same hID are ignored.
                Amt = f.Current("dr_amt")
                BNo = f.Current("voucher_id")
                Dated = D.Tools.DateAny(f.Current("journal_dt"))
                Remark = f.Current("journal_remarks")
                PaidBy = f.Current("CrAccNm")
                ' Narration holds CrAccIdentifier, not the journal text. It is printed twice: in
                ' the right column under the payer name, and again in the Received from line.
                Narration = f.Current("CrAccIdentifier")
            End If
        End If
        With D
            Dim fmtBold As Drawing.Font, fmt As Drawing.Font
            fmt = .FontDefault
            fmtBold = .Font2Font(fmt, 11, FontStyle.Bold)


            Dim r As HisabSys.Reports.tDocuTbl = .GetNew
            With r
                .Text = "MONEY RECEIPT"
                .Font = fmtBold
                .Align = HisabSys.eHoriAlign.Center
            End With
            .ToTable(r, 0)

            ' r1 holds one empty, borderless cell 600 wide and acts as a spacer. The same row
            ' object is added to the table twice: once here and once after the address block.
            Dim r1 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c1_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c1_1
                .Text = ""
                .Width = 600
                .Font = fmt
                .Align = HisabSys.eHoriAlign.Left
                .CellBorder = HisabSys.eCellBorder.None
            End With
            With r1
                .Cols.Add(c1_1)
            End With

            .ToTable(r1, 0)

            ' Two-column rows split the width 300 plus 300, matching the 600-wide single cells, so
            ' every row spans the same total. Here the company name sits on the left and the memo
            ' number on the right.
            Dim r2 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c2_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c2_1
                .Text = Options.Company.Name
                .Width = 300
                .Font = fmt
            End With

            Dim c2_2 As HisabSys.Reports.tDocuTbl = .GetNew
            With c2_2
                .Text = "Memo No. " & BNo
                .Width = 300
                .Font = fmt

            End With
            With r2
                .Cols.Add(c2_1)
                .Cols.Add(c2_2)
            End With

            .ToTable(r2, 0)

            Dim r3 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c3_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c3_1
                .Text = Options.Company.Address1
                .Width = 300
                .Font = fmt
            End With

            Dim c3_2 As HisabSys.Reports.tDocuTbl = .GetNew
            With c3_2
                .Text = "Memo Date : " & Dated
                .Width = 300
                .Font = fmt
            End With
            With r3
                .Cols.Add(c3_1)
                .Cols.Add(c3_2)
            End With

            .ToTable(r3, 0)

            Dim r4 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c4_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c4_1
                .Text = Options.Company.Address2
                .Width = 300
                .Font = fmt
                .CellBorder = HisabSys.eCellBorder.None
            End With

            Dim c4_2 As HisabSys.Reports.tDocuTbl = .GetNew
            With c4_2
                .Text = "To " & PaidBy
                .Width = 300
                .Font = fmt
                .CellBorder = HisabSys.eCellBorder.None
            End With
            With r4
                .Cols.Add(c4_1)
                .Cols.Add(c4_2)
            End With

            .ToTable(r4, 0)

            Dim r5 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c5_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c5_1
                .Text = Options.Company.Address3
                .Width = 300
                .Font = fmt
                ' Only this row gives both cells a bottom border, drawing a rule under the company
                ' address and the payer details before the second spacer.
                .CellBorder = HisabSys.eCellBorder.Bottom
            End With

            Dim c5_2 As HisabSys.Reports.tDocuTbl = .GetNew
            With c5_2
                .Text = Narration
                .Width = 300
                .Font = fmt
                .CellBorder = HisabSys.eCellBorder.Bottom
            End With
            With r5
                .Cols.Add(c5_1)
                .Cols.Add(c5_2)
            End With

            .ToTable(r5, 0)

            .ToTable(r1, 0)

            Dim r6 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c6_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c6_1
                .Text = "Received from : " & PaidBy & ", " & Narration
                .Width = 600
                .Font = fmt
                .Align = HisabSys.eHoriAlign.Left
                .CellBorder = HisabSys.eCellBorder.None
            End With
            With r6
                .Cols.Add(c6_1)
            End With

            .ToTable(r6, 0)

            Dim r7 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c7_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c7_1
                ' The amount is shown twice: as digits from FormatDec with 2, then in words from
                ' NumSpell. NumSpell receives a Double produced from the Decimal by Val.
                .Text = "the amount of Rs : " & .FormatDec(Amt, 2) & " (" & .NumSpell(Val(Amt)) & ")"
                .Width = 600
                .Font = fmt
                .Align = HisabSys.eHoriAlign.Left
                .CellBorder = HisabSys.eCellBorder.None
            End With
            With r7
                .Cols.Add(c7_1)
            End With

            .ToTable(r7, 0)

            Dim r8 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c8_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c8_1
                .Text = Remark
                .Width = 600
                .Font = fmt
                .Align = HisabSys.eHoriAlign.Left
                .CellBorder = HisabSys.eCellBorder.None
            End With
            With r8
                .Cols.Add(c8_1)
            End With

            .ToTable(r8, 0)

            ' The signature row goes to the summary through ToSummary rather than ToTable, so it
            ' stays apart from the body rows. Both of its cells use Grid borders.
            Dim r9 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c9_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c9_1
                .Text = "Paid by"
                .Width = 300
                .Font = fmt
                .Align = HisabSys.eHoriAlign.Center
                .CellBorder = HisabSys.eCellBorder.Grid
            End With

            Dim c9_2 As HisabSys.Reports.tDocuTbl = .GetNew
            With c9_2
                .Text = "Received by"
                .Width = 300
                .Font = fmt
                .Align = HisabSys.eHoriAlign.Left
                .CellBorder = HisabSys.eCellBorder.Grid
            End With
            With r9
                .Cols.Add(c9_1)
                .Cols.Add(c9_2)
            End With

            .ToSummary(r9)

            Dim r10 As HisabSys.Reports.tDocuTbl = .GetNew
            Dim c10_1 As HisabSys.Reports.tDocuTbl = .GetNew
            With c10_1
                .Text = ""
                .Width = 600
                .Font = fmt
                .Align = HisabSys.eHoriAlign.Center
                .CellBorder = HisabSys.eCellBorder.Grid
            End With

            .ToSummary(r10)

            ' TableStop closes the building of D. The status becomes Success only after it
            ' returns, so an exception in any step above leaves the function without a Success
            ' result.
            .TableStop()
        End With
        MoneyReceiptThermal = eRepoStatus.Success
    End Function

End Class
End Namespace
