' Lists items from a previous company's database whose NewItemID is still empty, lets the user
' pair each one with a current item through a picker dialog, and writes the chosen IDs back. Load
' fills dt, which is bound to the grid and shared with the match and save handlers. The match
' button and the F4/Space key both write EbaItemName and NewItemID into grid cells, and
' SaveItemTran then reads those values from dt. PreviousCompany must be set before the form loads,
' because Load reads it.
Imports HisabSys

Imports System.Windows.Forms

Namespace HisabGST
Public Class MatchItemID
    Dim obs As New BindingSource
    ''' <summary>
    ''' The value is placed straight into the database name, so "001" gives
    ''' hisab001.dbo.ItemIdUnatched.
    ''' </summary>
    Private _PreviousCompany As String = ""
    Dim OldItemID As Integer
    Dim NewItemID As Integer
    Dim itemnm As String = ""
    Dim myItemID As Integer = 0
    Dim myItemName As String = ""
    ''' <summary>
    ''' Shared by Load, BtnMatchItem_Click and SaveItemTran; the grid edits reach it through data
    ''' binding.
    ''' </summary>
    Dim dt As DataTable
    Property PreviousCompany As String
        Get
            Return _PreviousCompany
        End Get
        Set(ByVal value As String)
            _PreviousCompany = value
        End Set
    End Property
    Private Sub MatchItemID_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Me.KeyPreview = True
            ' Only a three-character company code is queried; otherwise an empty table is bound,
            ' so Save stops at its zero-row check.
            If Len(_PreviousCompany.Trim) = 3 Then
                ' EbaItemName is selected as an empty placeholder so the matching steps have a
                ' column to write the chosen item name into.
                dt = HisabSys.DataMaster.oSQL.openQuery("SELECT itemnm, '' as EbaItemName, OldItemID, NewItemID,PrevYear from hisab" & _PreviousCompany & ".dbo.ItemIdUnatched where NewItemID is null", eConnString.MasterBusiness, -100)
                dgvImportBill.DataSource = dt
            Else
                dt = New DataTable
                dgvImportBill.DataSource = dt
            End If

            With dgvImportBill.ColDisplay
                .CaptionList = "ItemName, EbaItemName, OldItemID, NewItemID,PrevYear"
                ' PrevYear gets width 0, which hides it while keeping it in dt for the WHERE
                ' clause in SaveItemTran.
                .WidthList = "250,250,90,90,0"
            End With
            dgvImportBill.Font = New Font(dgvImportBill.Font.FontFamily, 10)
            dgvImportBill.ColHeades.HeadersHeight = 30
            dgvImportBill.ReadOnly = True
            dgvImportBill.AlternatingRowOn = True
            dgvImportBill.AllowUserToAddRows = False
            dgvImportBill.AllowUserToDeleteRows = False
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub BtnExit_Click_1(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If dgvImportBill.Rows.Count = 0 Then
            oLIB.Msg.Show("No rows to import", Me.Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
            Return
        End If

        SaveItemTran()
        MessageBox.Show("Save Complete")
    End Sub

    Private Sub BtnMatchItem_Click(sender As Object, e As EventArgs) Handles btnMatchItem.Click
        Dim R As Integer = 0
        ' R advances once per dt row, so grid row R is taken to be the row being processed.
        For Each row As DataRow In dt.Rows

            ' A DBNull NewItemID gives an empty string, so only rows that are still unmatched open
            ' the picker.
            If Len(row("NewItemID").ToString) = 0 Then
                Dim oItemList = New frmItemListPacking
                oItemList.myItemFromImport = CStr(row("itemnm"))
                Call oItemList.ShowDialog()
                oItemList.Dispose()
                ' These are read from the dialog object after Dispose, when the dialog has already
                ' closed.
                myItemID = oItemList.myhID
                myItemName = oItemList.myItemName
                If oItemList.myItemFound Then
                    If dgvImportBill.Rows(R) IsNot Nothing Then
                        dgvImportBill.Rows(R).Cells("EbaItemName").Value = myItemName
                        dgvImportBill.Rows(R).Cells("NewItemID").Value = myItemID
                    End If
                Else
                    Try
                        ' When no match is found, the item form opens so the user can create the
                        ' item; the row stays unmatched until a later pass or F4.
                        Dim foItem = New frmItems1
                        foItem.ShowDialog()
                        foItem.Dispose()
                        foItem = Nothing
                        Me.Focus()

                    Catch ex As Exception
                        HisabGST.HisabError.clsCommon.ShowError(ex)
                    End Try
                End If

            End If
            R = R + 1
        Next
        dgvImportBill.Refresh()
        MessageBox.Show("Item matching done successfully")

    End Sub

    Private Sub dgvImportBill_KeyUp(sender As Object, e As KeyEventArgs) Handles dgvImportBill.KeyUp
        If e.KeyCode = Keys.F4 Or e.KeyCode = Keys.Space Then
            Dim OItemList = New frmItemListPacking
            ' Cell 0 holds itemnm, which is passed to the picker as the search text.
            OItemList.myItemFromImport = dgvImportBill.SelectedRows(0).Cells(0).Value.ToString
            OItemList.ShowDialog()
            OItemList.Dispose()
            myItemID = OItemList.myhID
            myItemName = OItemList.myItemName
            If dgvImportBill.CurrentRow IsNot Nothing Then
                dgvImportBill.CurrentRow.Cells("EbaItemName").Value = myItemName
                dgvImportBill.CurrentRow.Cells("NewItemID").Value = myItemID
            End If
            Me.Activate()
        End If

    End Sub


    Private Sub SaveItemTran()
        Try
            If dt.Rows.Count > 0 Then

                Dim fSql As HisabSys.sUpdateSQL
                For Each row As DataRow In dt.Rows
                    ' Rows with no NewItemID are skipped, so a partial match can be saved; the
                    ' rest reappear on the next Load because its query filters on NewItemID is
                    ' null.
                    If Len(row("NewItemID").ToString.Trim) > 0 Then
                        fSql.TABLEc = "hisab" + _PreviousCompany + ".dbo.ItemIdUnatched"
                        fSql.SETc = oLIB.GetExpr("NewItemID", row("NewItemID"), eDataType.Numeric)

                        ' OldItemID and PrevYear together select the source row to update.
                        fSql.WHEREc = "OldItemID=" & row("OldItemID").ToString & " and PrevYear=" & row("PrevYear").ToString
                        DataMaster.oSQL.Run.UpdateCommand(fSql.GetSql, eConnString.BussinessOrData)
                    End If
                Next
            End If
            MessageBox.Show("Completed Successfully")
        Catch ex As Exception
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub MatchItemID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPreview, set in Load, lets the form receive Escape even while the grid has focus.
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
