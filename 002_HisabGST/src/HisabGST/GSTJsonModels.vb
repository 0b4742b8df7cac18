' Plain data classes hold the seller, buyer, invoice totals and per-item details for the JSON
' output of an e-way bill. They have no methods and no links to one another, so a caller builds
' each part separately. Nothing here computes or checks any amount.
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
    ''' <summary>
    ''' Typed Object here while Buyerdtls uses String for the same field, so any value can be
    ''' assigned.
    ''' </summary>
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

''' <summary>
''' Holds the same fields as Sellerdtls plus Pos, and its Integer Pin likewise reads 0 when unset.
''' </summary>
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

''' <summary>
''' Every field is Decimal, so an unset amount is 0 rather than Nothing, and TotInvVal is not
''' checked against the other amounts.
''' </summary>
Public Class Valdtls
    Public Property AssVal As Decimal
    Public Property IgstVal As Decimal
    Public Property CgstVal As Decimal
    Public Property SgstVal As Decimal
    Public Property CesVal As Decimal
    Public Property StCesVal As Decimal
    Public Property Discount As Decimal
    Public Property OthChrg As Decimal
    Public Property RndOffAmt As Decimal
    Public Property TotInvVal As Decimal
End Class

Public Class Itemlist
    ''' <summary>
    ''' Kept as a String, so the serial number is whatever text the caller supplies.
    ''' </summary>
    Public Property SlNo As String
    Public Property PrdDesc As String
    Public Property IsServc As String
    Public Property HsnCd As String
    Public Property Qty As Decimal
    Public Property FreeQty As Decimal
    Public Property Unit As String
    Public Property UnitPrice As Decimal
    Public Property TotAmt As Decimal
    Public Property Discount As Decimal
    Public Property PreTaxVal As Decimal
    Public Property AssAmt As Decimal
    Public Property GstRt As Decimal
    Public Property IgstAmt As Decimal
    Public Property CgstAmt As Decimal
    Public Property SgstAmt As Decimal
    Public Property CesRt As Decimal
    Public Property CesAmt As Decimal
    Public Property CesNonAdvlAmt As Decimal
    Public Property StateCesRt As Decimal
    Public Property StateCesAmt As Decimal
    Public Property StateCesNonAdvlAmt As Decimal
    Public Property OthChrg As Decimal
    ''' <summary>
    ''' Stored as given, not derived from the quantity, price, discount and tax fields above, so the
    ''' caller must keep them consistent.
    ''' </summary>
    Public Property TotItemVal As Decimal
End Class

#End Region


End Namespace
