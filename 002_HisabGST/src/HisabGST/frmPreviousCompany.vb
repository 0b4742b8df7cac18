' Maintains the four previous-year company codes held in the PreviousCompany table and uses them
' to build a combined transaction database. The DE handler binds the codes to txtYear1–txtYear4
' through obs. BeforeSave validates the codes and OnEditSave writes them back. Double-clicking
' Label3 creates a new "hisab"-prefixed database with matching and transaction tables, then calls
' Idmatching for each filled code in order txtYear1 to txtYear4 to copy that year's transactions
' and remap their item and account IDs by name. Double-clicking Label2 applies resolved unmatched
' item IDs in the first code's database and opens MatchItemID.
Imports HisabSys
Imports HisabSys.DataMaster
Imports HisabSys.SystemData
Imports HisabGST.HisabError

Namespace HisabGST
Public Class frmPreviousCompany
    ''' <summary>
    ''' Shared state: the DE handler fills it from PreviousCompany, and OnEditSave writes only when
    ''' it holds at least one row.
    ''' </summary>
    Dim obs As New BindingSource

    Private Sub frmPreviousCompany_DE() Handles Me.DE
        Try

            Dim strQuery As String = ""
            ' The text boxes show the BindingSource's current row, which starts at the first row
            ' returned; if the table is empty no row is bound and OnEditSave skips its update.
            strQuery = "SELECT co_code1,co_code2,co_code3,co_code4 FROM PreviousCompany"

            obs.DataSource = oSQL.openQuery(strQuery)
            txtYear1.SetBind(obs, "co_code1")

            txtYear2.SetBind(obs, "co_code2")

            txtYear3.SetBind(obs, "co_code3")
            txtYear4.SetBind(obs, "co_code4")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmPreviousCompany_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The "&" in the caption makes Alt+S the save shortcut; setNutralMode receives Nothing
            ' in its second button slot plus the Edit, Delete and Exit buttons, and Esc cancels
            ' editing.
            With oAEM1
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Nothing, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub oAEM1_OnEditSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave
        Try
            ' Skipped when the DE query returned no rows, so an empty PreviousCompany table is
            ' never written to here.
            If obs.Count > 0 Then

                Dim sUpdSql As sUpdateSQL = Nothing
                sUpdSql.TABLEc = "PreviousCompany"
                ' Values come from the boxes after BeforeSave has trimmed them, and each is passed
                ' to oLIB.GetExpr as a string-typed expression.
                sUpdSql.SETc = oLIB.GetExpr("co_code1", txtYear1.Text.ToString.Trim(), eDataType.Strings) & "," & oLIB.GetExpr("co_code2", txtYear2.Text.ToString.Trim(), eDataType.Strings) & "," & oLIB.GetExpr("co_code3", txtYear3.Text.ToString.Trim(), eDataType.Strings) & "," & oLIB.GetExpr("co_code4", txtYear4.Text.ToString.Trim(), eDataType.Strings)

                sUpdSql.WHEREc = ""
                oSQL.Run.UpdateCommand(sUpdSql.GetSql)
            End If
            ' Runs even when no row existed, but not when the update throws, because control then
            ' jumps to the catch.
            LocalUsrRole.ResetByCompanyChanged()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            ' rValue records whether an acceptable state was seen, and invalidFound latches any
            ' rejected code so a later valid box cannot undo the rejection.
            Dim rValue As Boolean = False
            Dim invalidFound As Boolean = False

            ' Trimming writes back into the boxes, so later checks and the save see the trimmed
            ' codes.
            txtYear1.Text = txtYear1.Text.Trim

            txtYear2.Text = txtYear2.Text.Trim

            txtYear3.Text = txtYear3.Text.Trim

            txtYear4.Text = txtYear4.Text.Trim

            ' Four empty boxes are accepted, which lets the user clear every previous-year code.
            If txtYear1.Text = "" And txtYear2.Text = "" And txtYear3.Text = "" And txtYear4.Text = "" Then rValue = True

            ' Only codes exactly three characters long are checked against the company master. A
            ' box of any other non-empty length is neither validated nor rejected, and it leaves
            ' rValue as it was.
            If Len(txtYear1.Text.ToString().Trim()) = 3 And Len(txtYear1.Text.ToString().Trim()) <> 0 Then
                If SystemData.Company.Master.IsValidCoCode(txtYear1.Text.ToString()) = False Then
                    MessageBox.Show("Please provide valid company code", "Invalid Code")
                    rValue = False
                    invalidFound = True
                    txtYear1.Focus()
                Else
                    rValue = True
                End If
            End If

            If Len(txtYear2.Text.ToString().Trim()) = 3 And Len(txtYear2.Text.ToString().Trim()) <> 0 Then
                If SystemData.Company.Master.IsValidCoCode(txtYear2.Text.ToString()) = False Then
                    MessageBox.Show("Please provide valid company code", "Invalid Code")
                    rValue = False
                    invalidFound = True
                    txtYear2.Focus()
                Else
                    rValue = True
                End If
            End If

            If Len(txtYear3.Text.ToString().Trim()) = 3 And Len(txtYear3.Text.ToString().Trim()) <> 0 Then
                If SystemData.Company.Master.IsValidCoCode(txtYear3.Text.ToString()) = False Then
                    MessageBox.Show("Please provide valid company code", "Invalid Code")
                    rValue = False
                    invalidFound = True
                    txtYear3.Focus()
                Else
                    rValue = True
                End If
            End If

            If Len(txtYear4.Text.ToString().Trim()) = 3 And Len(txtYear4.Text.ToString().Trim()) <> 0 Then
                If SystemData.Company.Master.IsValidCoCode(txtYear4.Text.ToString()) = False Then
                    MessageBox.Show("Please provide valid company code", "Invalid Code")
                    rValue = False
                    invalidFound = True
                    txtYear4.Focus()
                Else
                    rValue = True
                End If
            End If

            ' For example, a valid "081" in txtYear1 and "08" in txtYear2 gives rValue True and
            ' the save proceeds. "12" alone leaves rValue False and cancels. An invalid txtYear1
            ' followed by a valid txtYear2 sets rValue True, but invalidFound still cancels.
            e.Cancel = Not rValue Or invalidFound

        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only non-empty strings of letters, digits and underscores, where
    ''' Char.IsLetterOrDigit also admits non-Latin letters. Codes passing it are spliced straight
    ''' into database names and SQL text.
    ''' </summary>
    Private Function IsSafeDbCode(ByVal code As String) As Boolean
        If String.IsNullOrEmpty(code) Then Return False
        For Each ch As Char In code
            If Not (Char.IsLetterOrDigit(ch) OrElse ch = "_"c) Then Return False
        Next
        Return True
    End Function

    Private Sub Label3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Label3.MouseDoubleClick
        Dim msg As String = "Enter combined database code e.g. 080"
        Dim title As String = "Create combined database"
        Dim defaultValue As String = "080"
        ' InputBox returns an empty string when the user cancels, which fails the first condition
        ' below.
        Dim comDBID As String = InputBox(msg, title, defaultValue)
        If comDBID <> "" And comDBID.Trim().Length = 3 AndAlso IsSafeDbCode(comDBID.Trim()) Then
            Dim OldDb As String = ""
            ' The trimmed three-character code becomes the database name, e.g. 080 becomes
            ' hisab080.
            Dim targetDb As String = "hisab" & comDBID.Trim()

            ' Runs on the master connection and places both files in the Data folder under the
            ' application's startup path. This handler has no Try, so a failure such as an
            ' existing database leaves it at this point.
            oSQL.Run.NonQuery("USE Master CREATE Database " & targetDb & " CONTAINMENT = NONE On  PRIMARY 
            ( NAME = N'" & targetDb & "_dat', FILENAME = N'" & Application.StartupPath & "\Data\" & targetDb & ".mdf' , SIZE = 5120KB , MAXSIZE = UNLIMITED, FILEGROWTH = 1024KB )
             Log ON 
            ( NAME = N'" & targetDb & "_log', FILENAME = N'" & Application.StartupPath & "\Data\" & targetDb & "_log.ldf' , SIZE = 26816KB , MAXSIZE = 2048GB , FILEGROWTH = 10%)", eConnString.MasterBusiness, -100)
            ' The two matching tables hold one year's name-to-ID pairs and are emptied after each
            ' pass. The two unmatched tables accumulate leftovers from all years, tagged by
            ' PrevYear.
            oSQL.Run.NonQuery("CREATE TABLE " & targetDb & ".[dbo].[ItemIdMatching](
	            [itemnm] [varchar](100) NULL,
	            [OldItemID] [int] NULL,
	            [NewItemID] [int] NULL
            ) ON [PRIMARY]", -100)
            oSQL.Run.NonQuery("CREATE TABLE " & targetDb & ".[dbo].[AccIdMatching](
	            [AccNm] [varchar](100) NULL,
	            [OldAccID] [int] NULL,
	            [NewAccID] [int] NULL
            ) ON [PRIMARY]", -100)
            oSQL.Run.NonQuery("CREATE TABLE " & targetDb & ".[dbo].[ItemIdUnatched](
	            [itemnm] [varchar](100) NULL,
	            [OldItemID] [int] NULL,
	            [NewItemID] [int] NULL,
                [PrevYear] [int] NULL
            ) ON [PRIMARY]", -100)
            oSQL.Run.NonQuery("CREATE TABLE " & targetDb & ".[dbo].[AccIdUnmatched](
	            [AccNm] [varchar](100) NULL,
	            [OldAccID] [int] NULL,
	            [NewAccID] [int] NULL,
                [PrevYear] [int] NULL
            ) ON [PRIMARY]", -100)

            ' Mirrors the source transaction columns and adds PrevYear for the source year number
            ' (1–4) and IdReplaced to mark rows whose item ID was remapped.
            oSQL.Run.NonQuery("CREATE TABLE " & targetDb & ".[dbo].[CurrentItemTran](
	            [journal_dt] [datetime] NULL,
	            [voucher_id] [nvarchar](50) NULL,
	            [DrAccID] [int] NULL,
	            [CrAccID] [int] NULL,
	            [ItemID] [int] NOT NULL,
	            [batch] [nvarchar](50) NOT NULL,
	            [expdt] [date] NULL,
	            [qty] [decimal](18, 4) NULL,
	            [freeqty] [decimal](18, 4) NULL,
	            [totqty] [decimal](18, 4) NULL,
	            [totSaleQty] [decimal](18, 4) NULL,
	            [SaleUnitid] [int] NULL,
	            [billRate] [decimal](18, 4) NULL,
	            [idiscPercent] [decimal](6, 2) NULL,
	            [TradeDiscPercent] [decimal](6, 2) NULL,
	            [LotPercent] [decimal](8, 4) NULL,
	            [LotPercentTxt] [varchar](25) NULL,
	            [dr_side] [tinyint] NULL,
	            [prate] [decimal](18, 4) NULL,
	            [mrpall] [decimal](18, 4) NULL,
	            [hID] [int] NOT NULL,
	            [TradeRate] [decimal](18, 4) NULL,
	            [NetTradeRate] [decimal](18, 4) NULL,
	            [Party] [nvarchar](100) NOT NULL,
	            [NetRate] [decimal](18, 4) NULL,
	            [journalGUID] [char](36) NULL,
	            [EntryType] [nvarchar](50) NULL,
	            [TaxPercent] [decimal](6, 2) NULL,
	            [Excise] [decimal](18, 4) NULL,
	            [EDamt] [decimal](18, 4) NULL,
	            [NCCDPercent] [decimal](6, 2) NULL,
	            [NCCDAmt] [decimal](18, 4) NULL,
	            [CessPercent] [decimal](6, 2) NULL,
	            [CessAmt] [decimal](18, 4) NULL,
	            [cst_rt] [decimal](18, 4) NULL,
	            [itemtype] [int] NULL,
                [PrevYear] [int] NULL,
                [IdReplaced] [int] NULL,
                [referance] [char](36) NULL
            ) ON [PRIMARY]", -100)
            MessageBox.Show("New database created successfully. Now import records.")
            ' Each three-character code is imported in turn. Idmatching appends to the matching
            ' tables and joins on them without a year filter, so they must be emptied before the
            ' next year runs.
            If txtYear1.Text.Trim.Length = 3 AndAlso IsSafeDbCode(txtYear1.Text.Trim) Then
                OldDb = "hisab" & txtYear1.Text.Trim
                Idmatching(targetDb, OldDb, 1)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.ItemIdMatching", -100)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.AccIdMatching", -100)
                MessageBox.Show("Records taken from last year successfully")
            End If
            If txtYear2.Text.Trim.Length = 3 AndAlso IsSafeDbCode(txtYear2.Text.Trim) Then
                OldDb = "hisab" & txtYear2.Text.Trim
                Idmatching(targetDb, OldDb, 2)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.ItemIdMatching", -100)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.AccIdMatching", -100)
                MessageBox.Show("Records taken from 2nd last year successfully")
            End If
            If txtYear3.Text.Trim.Length = 3 AndAlso IsSafeDbCode(txtYear3.Text.Trim) Then
                OldDb = "hisab" & txtYear3.Text.Trim
                Idmatching(targetDb, OldDb, 3)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.ItemIdMatching", -100)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.AccIdMatching", -100)
                MessageBox.Show("Records taken from 3rd last year successfully")
            End If
            If txtYear4.Text.Trim.Length = 3 AndAlso IsSafeDbCode(txtYear4.Text.Trim) Then
                OldDb = "hisab" & txtYear4.Text.Trim
                Idmatching(targetDb, OldDb, 4)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.ItemIdMatching", -100)
                oSQL.Run.NonQuery("DELETE FROM " & targetDb & ".dbo.AccIdMatching", -100)
                MessageBox.Show("Records taken from 4th last year successfully")
            End If

        End If
        MessageBox.Show("ID matched completed")
    End Sub
    ''' <summary>
    ''' Copies every transaction from SourceDb into TargetDb tagged with prevyear. It then maps the
    ''' source's item and account IDs to the current company's by name, logs names that found no
    ''' match, rewrites the IDs in the copied rows and finally renumbers hID across the whole table.
    ''' </summary>
    Private Sub Idmatching(ByVal TargetDb As String, ByVal SourceDb As String, ByVal prevyear As Int32)
        ' Source hID values are copied unchanged here; they are replaced by the renumbering at the
        ' end.
        oSQL.Run.NonQuery("insert into " & TargetDb & ".dbo.CurrentItemTran (journal_dt, voucher_id, DrAccID, CrAccID, ItemID, batch,expdt, qty, freeqty, totqty, totSaleQty,
                SaleUnitid, billRate, idiscPercent, TradeDiscPercent, LotPercent, LotPercentTxt,
                dr_side, prate, mrpall, hID, TradeRate, NetTradeRate, Party, NetRate, journalGUID,
                EntryType, TaxPercent, Excise, EDamt, NCCDPercent, NCCDAmt, CessPercent, CessAmt,
                cst_rt, itemtype,referance,PrevYear) select journal_dt, voucher_id, DrAccID, CrAccID, ItemID, batch,expdt, qty, freeqty, totqty, totSaleQty,
                SaleUnitid, billRate, idiscPercent, TradeDiscPercent, LotPercent, LotPercentTxt,
                dr_side, prate, mrpall, hID, TradeRate, NetTradeRate, Party, NetRate, journalGUID,
                EntryType, TaxPercent, Excise, EDamt, NCCDPercent, NCCDAmt, CessPercent, CessAmt,
                cst_rt,itemtype,referance," & prevyear.ToString & " from " & SourceDb & ".dbo.CurrentItemTran", 5000)
        ' Loads every source item and account name with its old ID; the new ID column stays NULL
        ' until the name match below.
        oSQL.Run.NonQuery("insert into " & TargetDb & ".dbo.ItemIdMatching (itemnm,OldItemID) select nm,hid from " & SourceDb & ".dbo.items order by hID", 5000)
        oSQL.Run.NonQuery("insert into " & TargetDb & ".dbo.AccIdMatching (AccNm,OldAccID) select nm,hid from " & SourceDb & ".dbo.acclist order by hID", 5000)
        ' Unqualified items and acclist resolve in the connection's current database. Names
        ' compare case-insensitively under a fixed collation, and only rows with is_ledger below 2
        ' can match. When a name occurs more than once, UPDATE…FROM picks one match without a
        ' defined order.
        oSQL.Run.NonQuery("update " & TargetDb & ".dbo.ItemIdMatching set NewItemID=B.hID from items as B where " & TargetDb & ".dbo.ItemIdMatching.itemnm COLLATE SQL_Latin1_General_CP1_CI_AS=B.nm COLLATE SQL_Latin1_General_CP1_CI_AS AND B.is_ledger<2", 5000)
        oSQL.Run.NonQuery("update " & TargetDb & ".dbo.AccIdMatching set NewAccID=B.hID from acclist as B where " & TargetDb & ".dbo.AccIdMatching.AccNm COLLATE SQL_Latin1_General_CP1_CI_AS=B.nm COLLATE SQL_Latin1_General_CP1_CI_AS and B.is_ledger<2", 5000)
        ' Logs unmatched names for this year, leaving out item IDs of 20 or less and account IDs
        ' of 100 or less.
        oSQL.Run.NonQuery("insert into " & TargetDb & ".dbo.ItemIdUnatched (itemnm,OldItemID,NewItemID,PrevYear) select itemnm,OldItemID,NewItemID," & prevyear.ToString & " from " & TargetDb & ".dbo.ItemIdMatching WHERE OldItemID>20 AND NewItemID is NULL", 5000)
        oSQL.Run.NonQuery("insert into " & TargetDb & ".dbo.AccIdUnmatched (AccNm,OldAccID,NewAccID,PrevYear) select AccNm,OldAccID,NewAccID," & prevyear.ToString & " from " & TargetDb & ".dbo.AccIdMatching WHERE OldAccID>100 AND NewAccID is NULL", 5000)
        ' After this only pairs with a new ID remain, so the joins below touch only matched IDs.
        oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.ItemIdMatching WHERE NewItemID is NULL", -100)
        oSQL.Run.NonQuery("DELETE FROM " & TargetDb & ".dbo.AccIdMatching WHERE NewAccID is NULL", -100)
        ' Item IDs are replaced first, only for this year's rows with IdReplaced still NULL, and
        ' IdReplaced is set to prevyear. The account updates below set IdReplaced to 1, so running
        ' them first would block this step.
        oSQL.Run.NonQuery("update " & TargetDb & ".dbo.CurrentItemTran set " & TargetDb & ".dbo.CurrentItemTran.itemid=" & TargetDb & ".dbo.ItemIdMatching.NewItemID," & TargetDb & ".dbo.CurrentItemTran.IdReplaced = " & prevyear.ToString & "
                   from  " & TargetDb & ".dbo.ItemIdMatching where " & TargetDb & ".dbo.CurrentItemTran.IdReplaced is null and " & TargetDb & ".dbo.CurrentItemTran.itemid=" & TargetDb & ".dbo.ItemIdMatching.OldItemID and " & TargetDb & ".dbo.ItemIdMatching.NewItemID is not null and " & TargetDb & ".dbo.CurrentItemTran.PrevYear = " & prevyear.ToString, -100)
        ' Debit and credit accounts are remapped in separate statements because each side can
        ' match a different AccIdMatching row; neither tests IdReplaced.
        oSQL.Run.NonQuery("Update " & TargetDb & ".dbo.CurrentItemTran set " & TargetDb & ".dbo.CurrentItemTran.DrAccID=" & TargetDb & ".dbo.AccIdMatching.NewAccID," & TargetDb & ".dbo.CurrentItemTran.IdReplaced = 1 
                    From " & TargetDb & ".dbo.AccIdMatching Where " & TargetDb & ".dbo.CurrentItemTran.DrAccID = " & TargetDb & ".dbo.AccIdMatching.OldAccID And " & TargetDb & ".dbo.AccIdMatching.NewAccID Is Not Null AND PrevYear = " & prevyear.ToString, 5000)
        oSQL.Run.NonQuery("Update " & TargetDb & ".dbo.CurrentItemTran set " & TargetDb & ".dbo.CurrentItemTran.CrAccID=" & TargetDb & ".dbo.AccIdMatching.NewAccID," & TargetDb & ".dbo.CurrentItemTran.IdReplaced = 1 
                    From " & TargetDb & ".dbo.AccIdMatching Where " & TargetDb & ".dbo.CurrentItemTran.CrAccID = " & TargetDb & ".dbo.AccIdMatching.OldAccID And " & TargetDb & ".dbo.AccIdMatching.NewAccID Is Not Null AND PrevYear = " & prevyear.ToString, 5000)
        ' Numbers rows by PrevYear then hID. For example, year-1 rows with hID 5 and 9 and a
        ' year-2 row with hID 3 become 1, 2 and 3. Every call renumbers all rows already in the
        ' table.
        oSQL.Run.NonQuery("UPDATE T
                            SET T.hID = TT.ROW_ID
                            FROM " & TargetDb & ".dbo.CurrentItemTran AS T
                            INNER JOIN (SELECT ROW_NUMBER() OVER (ORDER BY PrevYear,hID) AS ROW_ID
                                              ,hID,PrevYear
                                        FROM " & TargetDb & ".dbo.CurrentItemTran) AS TT
                                ON T.hID = TT.hID and T.PrevYear = TT.PrevYear", 5000)
    End Sub

    Private Sub Label2_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Label2.MouseDoubleClick
        ' Works only on the database named by txtYear1. The length test uses the untrimmed text,
        ' while the database name uses the trimmed text.
        If Len(txtYear1.Text) = 3 AndAlso IsSafeDbCode(txtYear1.Text.Trim) Then
            Try
                Dim prevDb As String = ""
                prevDb = "hisab" & txtYear1.Text.Trim
                ' Applies each ItemIdUnatched entry that now has a NewItemID, matching rows by
                ' year and old item ID. It sets IdReplaced to that entry's year and does not test
                ' whether the row was already replaced.
                oSQL.Run.NonQuery("update " & prevDb & ".dbo.CurrentItemTran set " & prevDb & ".dbo.CurrentItemTran.itemid=" & prevDb & ".dbo.ItemIdUnatched.NewItemID," & prevDb & ".dbo.CurrentItemTran.IdReplaced = " & prevDb & ".dbo.ItemIdUnatched.prevyear 
                   from  " & prevDb & ".dbo.ItemIdUnatched where " & prevDb & ".dbo.CurrentItemTran.PrevYear = " & prevDb & ".dbo.ItemIdUnatched.PrevYear and " & prevDb & ".dbo.CurrentItemTran.itemid=" & prevDb & ".dbo.ItemIdUnatched.OldItemID and " & prevDb & ".dbo.ItemIdUnatched.NewItemID is not null", -100)
                ' Removes applied entries so they are not applied again; entries with NULL
                ' NewItemID stay for later.
                oSQL.Run.NonQuery("DELETE FROM " & prevDb & ".dbo.ItemIdUnatched WHERE NewItemID is not NULL", -100)
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try

            ' A separate Try lets the dialog open even when the update above failed.
            Try

                Dim Pitem As New MatchItemID
                ' Receives the untrimmed text of txtYear1.
                Pitem.PreviousCompany = txtYear1.Text
                Pitem.ShowDialog()
                Pitem.Dispose()
            Catch ex As Exception
                clsCommon.ShowError(ex)
            End Try

        End If
    End Sub

End Class
End Namespace
