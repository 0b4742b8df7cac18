' Gives the GaldatecBarcode form public journal and customer properties, which start as an empty
' string or zero.
Imports HisabSys
Imports HisabGstES
Imports HisabGstES.GstES
Imports Newtonsoft.Json
Imports HisabSAP.Sap.SapModel

Namespace HisabGST
Partial Public Class GaldatecBarcode
    Inherits HisabSys.oFormBase

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles

    Public Property myHguid As String = ""
    Public Property myJournalID As Integer = 0
    ''' <summary>
    ''' With no initializer, this holds the default Date value until assigned.
    ''' </summary>
    Public Property myJournal_Dt As Date
    Public Property myCustomerID As Integer = 0
End Class
End Namespace
