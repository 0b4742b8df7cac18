' Settings naming a table, its ID and display columns, and an extra filter string; defaults point
' at accList.
Namespace HisabSys
Public Class SearchOpt
    Public Property Table() As String = "accList"
    Public Property IdFld() As String = "ID"
    Public Property DisplayFld() As String = "group_name"
    ''' <summary>
    ''' Empty by default, so no extra filter text is supplied.
    ''' </summary>
    <ComponentModel.Description("The filter for not show the hidden data.")>
    Public Property RestrictedFilter() As String = ""
End Class
End Namespace
