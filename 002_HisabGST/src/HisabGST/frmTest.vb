' A test form whose three buttons run one-off actions. One shows the system properties dialog. One
' reads the latest journal date and reports its financial year. One adds mirrored entries to the
' Marg_Sales table. The buttons share no state; each goes to the data layer through
' DataMaster.oSQL on its own.
Imports HisabSys
Namespace HisabGST
Public Class frmTest

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ZENVAREX.Dialog.ViewSystemProperties(False)
    End Sub

    ''' <summary>
    ''' Financial year runs April to March: month 2 of 2024 gives "2023-24", month 4 gives
    ''' "2024-25".
    ''' </summary>
    Private Function GetFinancialYear(content As Date) As String

        Dim retVal As String = ""
        Dim iYear As Integer = 0

        iYear = Year(content)
        If Month(content) <= 3 Then
            ' Substring(2) keeps the last two digits of a four-digit year, so 2024 becomes "24".
            retVal = (iYear - 1).ToString & "-" & iYear.ToString.Substring(2)
        Else
            retVal = iYear.ToString & "-" & (iYear + 1).ToString.ToString.Substring(2)
        End If
        Return retVal.Trim
    End Function
    Private Sub CButton1_Click(sender As Object, e As EventArgs) Handles CButton1.Click
        ' The financial year shown is that of the most recent journal_dt in the journal table.
        Dim dtTest As Date = CDate(DataMaster.oSQL.Run.GetValue("select max(journal_dt) from journal"))
        MessageBox.Show(GetFinancialYear(dtTest))
    End Sub

    Private Sub BtnConvertMarg_Click(sender As Object, e As EventArgs) Handles BtnConvertMarg.Click
        Dim dtTable As DataTable = DataMaster.oSQL.openQuery("SELECT * from Marg_Sales", -100)
        Dim sSQL As String = ""
        ' The full table is loaded only to test for rows; an empty Marg_Sales skips the insert.
        If dtTable.Rows.Count > 0 Then
            ' Copies every row with DrAccID and CrAccID swapped and dr_side 0; rows with dr_side 0
            ' and journals that already have such copies are skipped.
            sSQL = "insert into Marg_Sales (journalGUID,journal_dt,voucher_no,voucher_id,EntryType,journal_remarks," & vbCrLf &
"DrAccID,CrAccID,dr_amt,dr_side,entryScreen,PartyName) " & vbCrLf &
"select journalGUID,journal_dt,voucher_no,voucher_id,EntryType,journal_remarks," & vbCrLf &
"CrAccID,DrAccID,dr_amt,0,entryScreen,PartyName from Marg_Sales s" & vbCrLf &
"where (s.dr_side is null or s.dr_side <> 0) and not exists " & vbCrLf &
"(select 1 from Marg_Sales m where m.journalGUID = s.journalGUID and m.dr_side = 0)"

            ' Because already-converted journals are excluded, clicking again adds no further
            ' copies for them.
            DataMaster.oSQL.Run.NonQuery(sSQL, -100)
        End If

        dtTable.Clear()
        ' This message appears even when the table was empty and nothing was inserted.
        MessageBox.Show("Completed successfully")
    End Sub

End Class
End Namespace
