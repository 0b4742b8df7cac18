Namespace HisabGST
Public Class frmSupplierList
  Dim obs As New BindingSource
  Private _myChoice As String = ""
  Public Property myChoice() As String
    Get
      Return _myChoice
    End Get
    Set(ByVal vNewValue As String)
      _myChoice = vNewValue
    End Set
  End Property
  Private Sub frmSupplierList_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
    Try
      If obs.Count > 0 Then _myChoice = obs.Current("nm")
    Catch ex As Exception
      HisabError.clsCommon.ShowError(ex)
    End Try
  End Sub
  Private Sub frmSupplierList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      KeyPreview = True
      obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from acclist where PrimaryLavelID=36 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
      With MFG_list1
        .DataSource = obs
        .DisplayMember = "nm"
      End With
      MFG_list1.Focus()
    Catch ex As Exception
      HisabError.clsCommon.ShowError(ex)
    End Try
  End Sub
  Private Sub frmSupplierList_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
    If e.KeyChar = Chr(Keys.Enter) Then Me.Close()
  End Sub
  Private Sub ItemList1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFG_list1.DoubleClick
    Me.Close()
  End Sub
End Class
End Namespace
