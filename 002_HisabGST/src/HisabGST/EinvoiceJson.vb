' Plain property classes that together model an e-invoice JSON document: EinvoiceJson holds the
' version and one object per section, and Trandtls and Docdtls carry the transaction and document
' fields.
Namespace HisabGST
Public Class EinvoiceJson
    Public Property Version As String
    Public Property TranDtls As Trandtls
    Public Property DocDtls As Docdtls
    Public Property SellerDtls As Sellerdtls
    Public Property BuyerDtls As Buyerdtls
    Public Property ValDtls As Valdtls
    Public Property ItemList As Itemlist
End Class

Public Class Trandtls
    Public Property TaxSch As String
    Public Property SupTyp As String
    Public Property IgstOnIntra As String
    Public Property RegRev As Object
    Public Property EcmGstin As Object
End Class

Public Class Docdtls
    Public Property Typ As String
    Public Property No As String
    Public Property Dt As String
End Class


End Namespace
