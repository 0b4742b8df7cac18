Namespace HisabGST
Partial Class aMDIParent_SQL
    Inherits System.Windows.Forms.Form

    Private WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
End Class
End Namespace
