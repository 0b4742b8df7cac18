' Names of DataTable extended property entries: adapter, alias, SQL, column structure, key field,
' connection and DataSet.
Namespace HisabSys
Public Enum eDataTableExtendedProperties
    myAdapter
    TableAlias
    mySql
    myColStruct
    KeyField
    ConnString
    DataSet
End Enum
End Namespace
