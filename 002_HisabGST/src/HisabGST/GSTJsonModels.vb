Namespace HisabGST

#Region "Json Output of E-way Bill"
''' <summary>
''' Property names, with their casing, serve as the JSON keys because no attribute renames them, so
''' renaming a property changes the exported field.
''' </summary>
Public Class Sellerdtls
    Public Property Gstin As String
    Public Property LglNm As String
    Public Property TrdNm As String
    Public Property Addr1 As String
    Public Property Addr2 As Object
    Public Property Loc As String
    ''' <summary>
    ''' Pin is an Integer, so an unset value holds 0 rather than Nothing.
    ''' </summary>
    Public Property Pin As Integer
    Public Property Stcd As String
    Public Property Ph As String
    Public Property Em As String
End Class

Public Class Buyerdtls
    Public Property Gstin As String
    Public Property LglNm As String
    Public Property TrdNm As String
    Public Property Pos As String
    Public Property Addr1 As String
    Public Property Addr2 As String
    Public Property Loc As String
    Public Property Pin As Integer
    Public Property Stcd As String
    Public Property Ph As String
    Public Property Em As String
End Class

Public Class Valdtls
    ''' <summary>
    ''' Single keeps about 7 significant digits: 1234567.89 is stored as 1234567.875, so large
    ''' totals can lose paise.
    ''' </summary>
    Public Property AssVal As Single
    Public Property IgstVal As Single
    Public Property CgstVal As Single
    Public Property SgstVal As Single
    Public Property CesVal As Single
    Public Property StCesVal As Single
    Public Property Discount As Single
    Public Property OthChrg As Single
    Public Property RndOffAmt As Single
    Public Property TotInvVal As Single
End Class

Public Class Itemlist
    Public Property SlNo As String
    Public Property PrdDesc As String
    Public Property IsServc As String
    Public Property HsnCd As String
    ''' <summary>
    ''' Line quantities and amounts are also Single and share the same precision limit as the
    ''' invoice totals.
    ''' </summary>
    Public Property Qty As Single
    Public Property FreeQty As Single
    Public Property Unit As String
    Public Property UnitPrice As Single
    Public Property TotAmt As Single
    Public Property Discount As Single
    Public Property PreTaxVal As Single
    Public Property AssAmt As Single
    Public Property GstRt As Single
    Public Property IgstAmt As Single
    Public Property CgstAmt As Single
    Public Property SgstAmt As Single
    Public Property CesRt As Single
    Public Property CesAmt As Single
    Public Property CesNonAdvlAmt As Single
    Public Property StateCesRt As Single
    Public Property StateCesAmt As Single
    Public Property StateCesNonAdvlAmt As Single
    Public Property OthChrg As Single
    Public Property TotItemVal As Single
End Class

#End Region


End Namespace
