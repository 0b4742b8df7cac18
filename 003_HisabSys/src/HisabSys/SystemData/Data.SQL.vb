' Derives catalog, backup, table and database names from BusinessData.Master.DataCatalog. When the
' catalog equals C_CATALOG, ignoring case and surrounding spaces, the user and company tables use
' their bare names. Any other catalog prefixes them with the catalog name and an underscore. The
' Get functions return an empty string when the related option is off or no company code is set.
Namespace HisabSys.SystemData
    Friend Class DataServer
        Friend Const C_CATALOG As String = "hisab"
        Friend Const C_COMPANY As String = "company"
        Friend Const C_USR As String = "usr"
        Friend Const C_BAK As String = ".bak"

        Public Shared ReadOnly Property Catalog() As String
            Get
                Return BusinessData.Master.DataCatalog
            End Get
        End Property

        Public Shared ReadOnly Property CatalogBAK() As String
            Get
                Return BusinessData.Master.DataCatalog.Trim & C_BAK
            End Get
        End Property

        ''' <summary>
        ''' For example, " Hisab " matches. A catalog of "shop" instead gives the tables "shop_usr"
        ''' and "shop_company".
        ''' </summary>
        Public Shared ReadOnly Property IsHisabCatalog() As Boolean
            Get
                Return BusinessData.Master.DataCatalog.ToLower.Trim.Equals(C_CATALOG.ToLower.Trim)
            End Get
        End Property

        Public Shared ReadOnly Property UserTable() As String
            Get
                If IsHisabCatalog Then Return C_USR
                Return Catalog & "_" & C_USR
            End Get
        End Property
        Public Shared ReadOnly Property CompanyTable() As String
            Get
                If IsHisabCatalog Then Return C_COMPANY
                Return Catalog & "_" & C_COMPANY
            End Get
        End Property

        ''' <summary>
        ''' Returns the user table name only while Options.SupportLogin is on.
        ''' </summary>
        Public Shared Function GetUserTable()
            If Options.SupportLogin Then
                Return UserTable
            Else
                Return ""
            End If
        End Function
        ''' <summary>
        ''' Returns the company table name only while Options.SupportCompanyOpen is on.
        ''' </summary>
        Public Shared Function GetCompanyTable()
            If Options.SupportCompanyOpen Then
                Return CompanyTable
            Else
                Return ""
            End If
        End Function

        Public Shared Function GetBusinessCatalog()
            Return BusinessData.Master.DataCatalog
        End Function

        ''' <summary>
        ''' The catalog is followed directly by the company code, so catalog "hisab" with code "01"
        ''' gives "hisab01". An empty code yields an empty string.
        ''' </summary>
        Public Shared Function GetBusinessDatabase()
            If IsEmpty(Company.Master.CurCode) Then Return ""
            Return BusinessData.Master.DataCatalog & Company.Master.CurCode
        End Function
    End Class

End Namespace
