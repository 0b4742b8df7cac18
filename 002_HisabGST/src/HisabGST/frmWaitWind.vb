' Declares the frmWaitWind class in the HisabGST namespace, with no members here.
Namespace HisabGST
Public Class frmWaitWind

End Class
End Namespace
