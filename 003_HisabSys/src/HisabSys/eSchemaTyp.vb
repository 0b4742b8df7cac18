' Kinds of database schema information to list, such as tables, columns, indexes and views.
Namespace HisabSys
Public Enum eSchemaTyp
    Databases
    ForeignKeys
    Indexes
    IndexColumns
    Procedures
    ProcedureParameters
    Tables
    Columns
    Users
    Views
    ViewColumns
    UserDefinedTypes
End Enum
End Namespace
