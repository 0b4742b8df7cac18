Imports HisabGST.oMasters
Imports HisabGST.oTrans
Imports HisabSAP.LIB.oMasters
Imports HisabSys
Imports CR = CrystalDecisions.CrystalReports.Engine
Imports DEV = DevExpress.XtraPrinting

Namespace HisabGST.oReports
Partial Public Class WIN


#Region " SalesInvoice "

#End Region

End Class
End Namespace
