' Lets the user tick manufacturer names and, when the form closes, turns the ticks into a SQL
' where-clause on mfg that callers read back through myChoice. Load fills the checked list through
' the BindingSource from listMaster rows under one fixed group GUID. Pressing Enter closes the
' form, and FormClosing then builds the clause, so myChoice is only meaningful after the form has
' closed.
Namespace HisabGST
Public Class frmMFG_MultiListByName
    Dim obs As New BindingSource
    Private _myChoice As String = ""
    Public Property myChoice() As String
        Get
            Return _myChoice
        End Get
        Set(ByVal value As String)
            _myChoice = value
        End Set
    End Property
    Private Sub frmMFG_MultiListByName_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim tmpVal As String = ""
            For Each oSup In MFGList.CheckedItems
                If Len(tmpVal) = 0 Then
                    ' The first name gets no leading comma, and quotes inside a name are doubled:
                    ' ticking A and O'Neil gives 'A','O''Neil'.
                    tmpVal = tmpVal & "'" & Replace(oSup.item("nm").ToString, "'", "''") & "'"
                Else
                    tmpVal = tmpVal & ",'" & Replace(oSup.item("nm").ToString, "'", "''") & "'"
                End If
            Next
            If Len(tmpVal) = 0 Then
                ' With nothing ticked, the clause uses LIKE '%' instead of an empty list.
                _myChoice = " where mfg LIKE '%' "
            Else
                _myChoice = " where mfg in (" & tmpVal & ") "
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmMFG_MultiListByName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' KeyPreview lets the form's KeyPress handler see Enter even while the list has focus.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hGUID from listMaster where underGroupGUID='EA2D36E9-0F58-4569-95A5-F68B23313526' ORDER BY nm", HisabSys.eConnString.Bussiness, -100)
            With MFGList
                .DataSource = obs
                ' The list shows nm, and FormClosing reads nm back from each checked row.
                .DisplayMember = "nm"
            End With
            MFGList.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmMFG_MultiListByName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.Close()
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles MFGList.DoubleClick

    End Sub
End Class
End Namespace
