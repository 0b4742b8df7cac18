Namespace HisabGST
''' <summary>
''' The lines of a purchase order (PurchaseOrderDetails of myJournalGUID for vendor myVendorID):
''' the purchase order lines screen.
''' </summary>
Public Class frmPOTranWholesale
    Inherits frmFillPO
End Class
End Namespace
