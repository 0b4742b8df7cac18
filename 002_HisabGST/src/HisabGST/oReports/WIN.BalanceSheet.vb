' Builds and prints a two-sided balance sheet from a DataTable in which each row holds a
' liabilities entry on the left and an assets entry on the right. It sets up A4 page settings,
' defines cell templates, groups them into a column-header row and a seven-column data row, then
' writes company headings and a header block that repeats on every page. It then emits one table
' row per data row by rewriting the text, widths and boldness of the same row template before each
' ToTable call. One running total is summed from the left side's MainHeadValue and printed under
' both sides.
Imports HisabSys
Imports HisabSys.BusinessData
Imports HisabSys.Reports

Namespace HisabGST.oReports
	Partial Public Class WIN

		''' <summary>
		''' myData must supply the columns MainHead, SubHead, SubHeadValue, MainHeadValue and their
		''' "2" counterparts. The dates only appear as heading text and do not filter anything. The
		''' result is always eRepoStatus.NA, because RetVal is never reassigned.
		''' </summary>
		Public Function BalanceSheet(ByVal myData As DataTable, ByVal fromDt As Date, ByVal toDate As Date) As eRepoStatus

			Dim RetVal As eRepoStatus = eRepoStatus.NA

			' Page numbering starts from page 2, and each number is written with the "Page :"
			' prefix and shifted by AdjustY.
			Dim pgs As New tPgSettings
			With pgs
				.SetPaper(tPgSettings.Papers.A4)
				.SetMargins(20, 20, 20, 25) 'left.right,top,bottom,
				.AutoPgNo.SwithOn = True
				.AutoPgNo.SkipPage1 = True
				.AutoPgNo.Prefix = "Page :"
				.AutoPgNo.AdjustY = 20

				.ClosePreviewAfterPrint = True
			End With

			Dim tbl As New WinTable(pgs, , WinTable.eWaitWindType.WaitWind)

			With tbl

				Dim fontH As System.Drawing.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
				Dim fontBig As System.Drawing.Font = .Font2Font(fontH, 11)
				Dim fontBig1 As System.Drawing.Font = .Font2Font(fontH, 12)

				' Data-row cells: label 240, sub value 120, main value 20, divider 20 on each
				' side. Together they total 780, which matches the column-header row below, so the
				' "|" divider lines up in both.
				Dim d_Head = .GetNew
				With d_Head
					.Text = "Liabilities"
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Left
					.Width = 240
				End With

				Dim d_Head0 = .GetNew
				With d_Head0
					.Text = ""
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
					.Align = eHoriAlign.Right
					.Color = System.Drawing.Color.Black
					.Width = 120
				End With

				Dim d_Head00 = .GetNew
				With d_Head00
					.Text = ""
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
					.Align = eHoriAlign.Right
					.Color = System.Drawing.Color.Black
					.Width = 20
				End With

				Dim d_Head1 = .GetNew
				With d_Head1
					.Text = "|"
					.Font = fontH
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Center
					.Width = 20
				End With

				Dim d_Head2 = .GetNew
				With d_Head2
					.Text = "Assets"
					.Font = fontH
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Left
					.Width = 240
				End With

				Dim d_Head3 = .GetNew
				With d_Head3
					.Text = ""
					.Font = fontH
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Right
					.Width = 120
				End With

				Dim d_Head4 = .GetNew
				With d_Head4
					.Text = ""
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
					.Align = eHoriAlign.Right
					.Color = System.Drawing.Color.Black
					.Width = 20
				End With

				' Column-header cells: 200 + 180 + 20 + 200 + 180 = 780, the same width as the
				' data row.
				Dim d_Head11 = .GetNew
				With d_Head11
					.Text = "Liabilities"
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Left
					.Width = 200
				End With

				Dim d_Head12 = .GetNew
				With d_Head12
					.Text = fromDt.ToShortDateString & " to " & toDate.ToShortDateString
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Left
					.Width = 180
				End With

				Dim d_Head21 = .GetNew
				With d_Head21
					.Text = "Assets"
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Left
					.Width = 200
				End With

				Dim d_Head22 = .GetNew
				With d_Head22
					.Text = fromDt.ToShortDateString & " to " & toDate.ToShortDateString
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
					.Color = System.Drawing.Color.Black
					.Align = eHoriAlign.Left
					.Width = 180
				End With

				Dim d_SubHead = .GetNew
				With d_SubHead
					.Cols.Add(d_Head11)
					.Cols.Add(d_Head12)
					.Cols.Add(d_Head1)

					.Cols.Add(d_Head21)
					.Cols.Add(d_Head22)
				End With


				' Column indexes 0–6 of this row are addressed directly in the loop: 0–2 are
				' liabilities, 3 is the divider, and 4–6 are assets.
				Dim d_Head_sub = .GetNew
				With d_Head_sub
					.Cols.Add(d_Head)
					.Cols.Add(d_Head0)
					.Cols.Add(d_Head00)
					.Cols.Add(d_Head1)

					.Cols.Add(d_Head2)
					.Cols.Add(d_Head3)
					.Cols.Add(d_Head4)
				End With

				Dim d_Heading1 = .GetNew
				With d_Heading1
					.Text = BusinessData.Options.Company.Name
					.Font = fontBig
					.Color = System.Drawing.Color.Black
					.Width = 200
					.Align = eHoriAlign.Center
				End With

				Dim d_Heading2 = .GetNew
				With d_Heading2
					.Text = BusinessData.Options.Company.Address1.Trim & ", " & BusinessData.Options.Company.Address2.Trim
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
					.Color = System.Drawing.Color.Black
					.Width = 400
					.Align = eHoriAlign.Center
				End With

				Dim d_Heading3 = .GetNew
				With d_Heading3
					.Text = BusinessData.Options.Company.Address3
					.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
					.Color = System.Drawing.Color.Black
					.Width = 400
					.Align = eHoriAlign.Center
				End With

				.ToTable(d_Heading1)
				.ToTable(d_Heading2)
				.ToTable(d_Heading3)

				' The heading objects are reused after being written. Their second state (blank,
				' "Balance Sheet", the date range) is what follows the company lines, and
				' d_Heading2 is registered for repeating only after it holds "Balance Sheet".
				With d_Heading1
					.Text = ""
					.Font = fontBig1
					.Color = System.Drawing.Color.Black
					.Width = 80
					.Align = eHoriAlign.Center
				End With
				.ToTable(d_Heading1)

				With d_Heading2
					.Text = "Balance Sheet"
					.Font = fontBig1
					.Color = System.Drawing.Color.Black
					.Width = 100
					.Align = eHoriAlign.Center
				End With
				.ToTable(d_Heading2)

				With d_Heading3
					.Text = fromDt.ToShortDateString & " to " & toDate.ToShortDateString
					.Font = fontH
					.Color = System.Drawing.Color.Black
					.Width = 100
					.Align = eHoriAlign.Center
				End With
				.ToTable(d_Heading3)

				' Two empty rules of length 92, one drawn above its text and one below, frame the
				' column header.
				Dim l_SubHead As tDocuTbl = .LineText("", 92, eHoriAlign.Left, True, eLineTxtType.AboveText)
				Dim l_ = .LineText("", 92, eHoriAlign.Left, True, eLineTxtType.BelowText)

				.ToTable(l_SubHead)

				Dim D_Res_bottom = .GetClone(d_SubHead)
				.ToTable(D_Res_bottom)

				.ToTable(l_)

				'-----------------HEADER FOOTER-----------------------
				.ToRepeat(d_Heading2)

				' The repeated block per page is the title, the upper rule, the cloned column
				' header and the lower rule, in that order.
				.ToRepeat(l_SubHead)

				.ToRepeat(D_Res_bottom)

				.ToRepeat(l_)


				'---------------------------PRINT DATA----------------------

				Dim Lbind As New BindingSource
				Lbind.DataSource = myData

				Dim TotColpurchTotal As Decimal = 0
				'------------------------------------------------------


				Dim MainHead As String, SubHead As String, SubHeadValue As String, MainHeadValue As String, _
				 HorBar As String, MainHead2 As String, SubHead2 As String, SubHeadValue2 As String, MainHeadValue2 As String

				For Each row As DataRow In Lbind.DataSource.Rows

					MainHead = row.Item("MainHead").ToString
					SubHead = row.Item("SubHead").ToString

					' A DBNull value turns into "" through ToString, so a missing amount becomes a
					' blank cell and CDec is only reached for non-empty values.
					If Len(row.Item("SubHeadValue").ToString) > 0 Then
						SubHeadValue = .FormatDec(CDec(row.Item("SubHeadValue")), 2)
					Else
						SubHeadValue = ""
					End If


					If Len(row.Item("MainHeadValue").ToString) > 0 Then
						' Only the left side's main values feed the running total, added with
						' late-bound conversion from the row's object value.
						TotColpurchTotal += row.Item("MainHeadValue")
						MainHeadValue = .FormatDec(CDec(row.Item("MainHeadValue")), 2)
					Else
						MainHeadValue = ""
					End If

					HorBar = "|"

					MainHead2 = row.Item("MainHead2").ToString
					SubHead2 = row.Item("SubHead2").ToString

					If Len(row.Item("SubHeadValue2").ToString) > 0 Then
						SubHeadValue2 = .FormatDec(CDec(row.Item("SubHeadValue2")), 2)
					Else
						SubHeadValue2 = ""
					End If

					If Len(row.Item("MainHeadValue2").ToString) > 0 Then
						MainHeadValue2 = .FormatDec(CDec(row.Item("MainHeadValue2")), 2)
					Else
						MainHeadValue2 = ""
					End If

					With d_Head_sub
						' A row with MainHead "Capital" prints it bold. A row with only SubHead
						' "Reserves" prints "    Reserves" indented four spaces and not bold.
						If Len(MainHead.ToString) > 0 Then
							.Cols(0).Text = MainHead
							.Cols(0).Bold = True
						Else
							.Cols(0).Text = "    " & SubHead
							.Cols(0).Bold = False
						End If

						' Widths move with the value so the filled amount gets the 120-wide
						' column. A sub value uses col1=120/col2=20, and a main value flips this
						' to col1=20/col2=120. If both are present, the main value's widths win.
						' Widths are only set here, so a row with no amount keeps the previous
						' row's widths.
						If Len(SubHeadValue.ToString) > 0 Then
							.Cols(1).Width = 120
							.Cols(2).Width = 20
							.Cols(1).Text = SubHeadValue.ToString
							.Cols(1).Bold = False
						Else
							.Cols(1).Text = ""
						End If

						If Len(MainHeadValue.ToString) > 0 Then
							.Cols(1).Width = 20
							.Cols(2).Width = 120
							.Cols(2).Text = MainHeadValue.ToString
							.Cols(2).Bold = True
						Else
							.Cols(2).Text = ""
						End If

						.Cols(3).Text = HorBar


						If Len(MainHead2.ToString) > 0 Then
							.Cols(4).Text = MainHead2
							.Cols(4).Bold = True
						Else
							.Cols(4).Text = "    " & SubHead2
							.Cols(4).Bold = False
						End If

						If Len(SubHeadValue2.ToString) > 0 Then
							.Cols(5).Width = 120
							.Cols(6).Width = 20
							.Cols(5).Text = SubHeadValue2.ToString
							.Cols(5).Bold = False
							' The right side sets right alignment explicitly on each value. The
							' left value cells already get it from their templates.
							.Cols(5).Align = eHoriAlign.Right
						Else
							.Cols(5).Text = ""
						End If

						If Len(MainHeadValue2.ToString) > 0 Then
							.Cols(5).Width = 20
							.Cols(6).Width = 120
							.Cols(6).Text = MainHeadValue2.ToString
							.Cols(6).Bold = True
							.Cols(6).Align = eHoriAlign.Right
						Else
							.Cols(6).Text = ""
						End If
					End With

					' The same template object is written for every row, so any property not reset
					' above (Bold, Width, Align) carries over into later rows.
					.ToTable(d_Head_sub)

				Next

				' A blank spacer row that keeps only the "|" divider separates the data from the
				' totals.
				With d_Head_sub
					.Cols(0).Text = ""
					.Cols(1).Text = ""
					.Cols(2).Text = ""
					.Cols(3).Text = "|"
					.Cols(4).Text = ""
					.Cols(5).Text = ""
					.Cols(5).Text = ""
					.Cols(6).Text = ""
				End With

				.ToTable(d_Head_sub)

				.ToTable(l_SubHead)

				' Widths are fixed to the main-value layout so both totals land in the 120-wide
				' right-hand columns, whatever the last data row left behind.
				With d_Head_sub
					.Cols(1).Width = 20
					.Cols(2).Width = 120

					.Cols(0).Bold = True
					.Cols(2).Bold = True

					.Cols(5).Width = 20
					.Cols(6).Width = 120

					.Cols(4).Bold = True
					.Cols(6).Bold = True

					.Cols(0).Text = "Total"
					.Cols(1).Text = ""
					' Both sides show the same running total, which comes from the left side's
					' MainHeadValue sum.
					.Cols(2).Text = .FormatDec(TotColpurchTotal, 2)
					.Cols(3).Text = "|"
					.Cols(4).Text = "Total"
					.Cols(5).Text = ""
					.Cols(6).Text = .FormatDec(TotColpurchTotal, 2)
				End With

				.ToTable(d_Head_sub)
				.ToTable(l_)

				' Closes the table once all rows, the totals and the final rule have been queued.
				.TableStop()
			End With

			Return RetVal

		End Function

	End Class
End Namespace
