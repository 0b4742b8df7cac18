' Describes where data lives: database and server kinds, catalog kinds, and a structure holding
' database type, path, file name and password.
Namespace HisabSys
Public Enum eDataBaseTyp
    MDB
    SQLServer
    MySQL
End Enum

Public Enum eDataServerTyp
    MDB
    SQLServer
    MySql
End Enum

Public Enum eCatalogType
    NonSerever
    MySqlServer
    HisabServer
    NonHisabServer
    InvalidServer
End Enum

''' <summary>
''' A value type, so assigning it copies all four fields instead of sharing one instance.
''' </summary>
Public Structure sDataDescriptor
    Public DataBaseTyp As eDataBaseTyp
    Public DataPath As String
    Public DataFileNm As String
    Public DataFilePwd As String
End Structure

End Namespace
