Namespace HisabGST
Partial Class aMDIParent_SQL
    Inherits System.Windows.Forms.Form

End Class
End Namespace
