' Lists the manufacturers linked to one supplier and, on close, turns the ticked ones into a
' where-clause on ItemsList.mfgID returned through myChoice. Set mySupplierID before the form
' loads, because Load puts it into the query, and at its default of 0 the query asks for vendorID
' 0. Enter closes the form, and FormClosing builds the clause.
Namespace HisabGST
Public Class frmMFG_MultiListBySupplier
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

    Private _mySupplierID As Integer = 0
    Public Property mySupplierID() As Integer
        Get
            Return _mySupplierID
        End Get
        Set(ByVal value As Integer)
            _mySupplierID = value
        End Set
    End Property
    Private Sub frmMFG_MultiListBySupplier_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim tmpVal As String = ""
            For Each oSup In MFGList.CheckedItems
                If Len(tmpVal) = 0 Then
                    ' IDs are joined without quotes, so ticking IDs 3 and 7 gives " where
                    ' ItemsList.mfgID in (3,7) ".
                    tmpVal = tmpVal & oSup.item("MfgID").ToString
                Else
                    tmpVal = tmpVal & "," & oSup.item("MfgID").ToString
                End If
            Next
            If Len(tmpVal) = 0 Then
                ' With nothing ticked, callers get an empty string and no where-clause at all.
                _myChoice = ""
            Else
                _myChoice = " where ItemsList.mfgID in (" & tmpVal & ") "
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmMFG_MultiListBySupplier_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select MfgName,MfgID from SupplierWiseMfg where vendorID= " & _mySupplierID.ToString & " ORDER BY MfgName", HisabSys.eConnString.Bussiness, -100)
            With MFGList
                .DataSource = obs
                ' MfgName is displayed, but closing reads MfgID from the same row, so the query
                ' must select both columns.
                .DisplayMember = "MfgName"
            End With
            MFGList.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub frmMFG_MultiListBySupplier_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.Close()
    End Sub
End Class
End Namespace
