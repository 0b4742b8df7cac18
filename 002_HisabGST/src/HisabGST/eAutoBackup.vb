Namespace HisabGST
    ''' <summary>
    ''' The auto backup choice of the general options (column auto_backup), in the order of the
    ''' items of cboAutoBackup.
    ''' </summary>
    Public Enum eAutoBackup
        NoAutoBackup = 0
        WithPrompt = 1
        WithoutPrompt = 2
    End Enum
End Namespace
