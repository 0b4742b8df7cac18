' Loads every account with PrimaryLavelID 35 and is_ledger below 2, along with its route name,
' into a grid. A button click then checks each row's GSTN and writes a status into the remarks
' column, colouring the row to match. The check reads cells by position, so it depends on the
' query's column order: 3 is GSTN, 4 is GSTNDT and 5 is remarks.
Imports HisabSys

Namespace HisabGST
Public Class CustomerGSTN
    Dim obs As New BindingSource
    Dim isShown As Boolean = False

    Private Sub CustomerGSTN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The right outer join keeps each matching acclist row even when it has no accDetails or
        ' ListMaster match, so Route can be null. The empty remarks column gives the grid a
        ' writable column 5 for the status text.
        obs.DataSource = DataMaster.oSQL.openQuery("SELECT dbo.ListMaster.nm AS Route, dbo.acclist.nm as Name, dbo.acclist.identifier as Address, dbo.acclist.GSTN, dbo.acclist.GSTNDT, '' AS remarks, dbo.acclist.accGUID AS ID
FROM                                                dbo.ListMaster LEFT OUTER JOIN
                                                    dbo.accDetails ON dbo.ListMaster.hGUID = dbo.accDetails.id1 RIGHT OUTER JOIN
                                                    dbo.acclist ON dbo.accDetails.accGUID = dbo.acclist.accGUID
WHERE                                               (dbo.acclist.PrimaryLavelID = 35) AND (dbo.acclist.is_ledger < 2)", eConnString.Bussiness, -100)


        dgvPurchaseOrder.DataSource = obs
        MessageBox.Show(dgvPurchaseOrder.RowCount.ToString)
    End Sub

    Private Sub CustomerGSTN_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        isShown = True
    End Sub

    Private Sub CButton3_Click(sender As Object, e As EventArgs) Handles CButton3.Click
        Try
            Dim ID As String = ""
            Dim m_Id_Act As Int32 = 0
            Dim GSTN As String = ""
            Dim blnk_cnt As Int32 = 0

            Dim GSTNDT As String = ""


            Dim i As Int32 = 0

            For i = 0 To Me.dgvPurchaseOrder.Rows.Count - 1


                ' A database null converts to an empty string here, so a missing GSTN is reported
                ' as blank.
                GSTN = Me.dgvPurchaseOrder.Rows(i).Cells(3).Value.ToString().Trim()
                If Len(GSTN) = 0 Then
                    Me.dgvPurchaseOrder.Item(5, i).Value = "Blank ID"

                    Me.dgvPurchaseOrder.Rows(i).DefaultCellStyle.BackColor = Color.LightCoral
                    Me.dgvPurchaseOrder.Rows(i).DefaultCellStyle.ForeColor = Color.Black



                ElseIf Len(GSTN) = 15 AndAlso GSTN.Substring(0, 2) = "19" Then

                    ' Only a 15-character GSTN starting with "19" reaches this branch. For
                    ' example, a 15-character value starting "27", or any 10-character value,
                    ' falls to Not GSTN.
                    GSTNDT = Me.dgvPurchaseOrder.Rows(i).Cells(4).Value.ToString().Trim()
                    Me.dgvPurchaseOrder.Item(5, i).Value = GSTNDT.ToString()
                    If Len(GSTNDT) = 0 Then

                        Me.dgvPurchaseOrder.Item(5, i).Value = "Blank GSTN Date"
                        Me.dgvPurchaseOrder.Rows(i).DefaultCellStyle.BackColor = Color.LightSalmon
                        Me.dgvPurchaseOrder.Rows(i).DefaultCellStyle.ForeColor = Color.Black

                    Else
                        Me.dgvPurchaseOrder.Item(5, i).Value = "OK"
                        Me.dgvPurchaseOrder.Rows(i).DefaultCellStyle.BackColor = Color.LightSeaGreen
                        Me.dgvPurchaseOrder.Rows(i).DefaultCellStyle.ForeColor = Color.Black

                    End If

                Else

                    ' Rows here keep their existing colours, and only the remarks text changes.
                    Me.dgvPurchaseOrder.Item(5, i).Value = "Not GSTN"



                End If


            Next i

            dgvPurchaseOrder.Refresh()


        Catch ex As Exception
            ' An exception stops the loop at the failing row, but rows already checked keep their
            ' new status and colour.
            HisabGST.HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
