' Describes one database as a type, path, file name and password, and builds its connection string
' once from those values. For MDB files, DataPath looks for the file in the given path and then
' under SystemData.Master.RootDataPath. DataFileName adds an mdb extension when the name has none.
' Other database types pass the raw values to the DataMaster builders, and the remaining methods
' forward to DataMaster helpers.
Namespace HisabSys
Public Class DBDefination
    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB
    Private DataPath_v As String = ""
    Private DataFileName_v As String = ""
    Private DataFilePwd_v As String
    Private ConnString_v As String = ""

    Public Sub New(ByVal dataBaseTyp As eDataBaseTyp, ByVal dataPath As String, _
                    ByVal dataFileNm As String, ByVal dataFilePwd As String)
        DataBaseType_v = dataBaseTyp
        DataPath_v = dataPath
        DataFileName_v = dataFileNm
        DataFilePwd_v = dataFilePwd
        ' Must come after the four assignments above, because MakeConnString reads them through
        ' the properties. The properties are read-only, so this value never changes afterwards.
        ConnString_v = MakeConnString()
    End Sub

    ReadOnly Property DataBaseType() As eDataBaseTyp
        Get
            Return DataBaseType_v
        End Get
    End Property

    ReadOnly Property DataPath() As String
        Get
            Return GetDataPath()
        End Get
    End Property

    Private Function GetDataPath() As String
        Dim xOut As String = ""
        If DataBaseType = eDataBaseTyp.MDB Then
            ' Paths are tried in order: the stored path as given, then that path appended to
            ' RootDataPath, then RootDataPath alone. With path "Data" and file "a.mdb", the first
            ' check looks for oLIB.AddBs("Data") & "a.mdb" and the second for
            ' oLIB.AddBs(RootDataPath & "Data") & "a.mdb".
            If IO.File.Exists(oLIB.AddBs(DataPath_v) & DataFileName) Then
                xOut = oLIB.AddBs(DataPath_v)
            ElseIf IO.File.Exists(oLIB.AddBs(SystemData.Master.RootDataPath & DataPath_v) & DataFileName) Then
                xOut = oLIB.AddBs(SystemData.Master.RootDataPath & DataPath_v)
            Else
                xOut = SystemData.Master.RootDataPath
            End If
        Else
            xOut = DataPath_v
        End If
        Return xOut
    End Function

    ReadOnly Property DataFileName() As String
        Get
            If DataBaseType = eDataBaseTyp.MDB Then
                ' Writes the extended name back into the field, so the extension is added on the
                ' first read and later reads return the same value.
                If oLIB.Files.JustExt(DataFileName_v, False).ToString.Length <= 0 Then DataFileName_v = oLIB.Files.ForceExt(DataFileName_v, "mdb")
            End If
            Return DataFileName_v
        End Get
    End Property

    ReadOnly Property DataFilePwd() As String
        Get
            Return DataFilePwd_v
        End Get
    End Property

    Protected Overridable Function MakeConnString() As String
        Select Case DataBaseType
            Case eDataBaseTyp.MDB
                ' DataPath has already resolved the folder, so this is the full file path handed
                ' to the MDB builder.
                Dim xTmp As String = oLIB.AddBs(DataPath) & DataFileName
                If xTmp.Length > 0 Then
                    Return DataMaster.oMDB.mkConnString(xTmp, DataFilePwd)
                Else
                    Return ""
                End If
            Case eDataBaseTyp.SQLServer
                If DataFileName.Length > 0 Then
                    Return DataMaster.oSQL.mkConnString(DataFileName, DataPath, DataFilePwd)
                Else
                    Return ""
                End If
            Case eDataBaseTyp.MySQL
                If DataFileName.Length > 0 Then
                    Return DataMaster.oMySQL.mkConnString(DataFileName, DataPath, DataFilePwd)
                Else
                    Return ""
                End If
        End Select
        ' Reached for any other eDataBaseTyp value, giving an empty connection string.
        Return ""
    End Function

    ReadOnly Property ConnString() As String
        Get
            Return ConnString_v
        End Get
    End Property
    Public Function GetTableNmFromSql(ByVal sql As String) As String
        Return DataMaster.CommonAll.GetTableNmFromSql(sql)
    End Function
    Public Function GiveMeMyDataTable(ByVal oBS As BindingSource) As DataTable
        Return DataMaster.CommonAll.GetDataTableFromBs(oBS)
    End Function
    Public Sub SetDataTableExtendedProperties(ByVal Tbl As DataTable, ByVal e As eDataTableExtendedProperties, ByVal val As Object)
        DataMaster.DExtendedProps.SetProperties(Tbl, e, val)
    End Sub
    Public Function GetDataTableExtendedProperties(ByVal Tbl As DataTable, ByVal e As eDataTableExtendedProperties) As Object
        Return DataMaster.DExtendedProps.GetProperties(Tbl, e)
    End Function
End Class
End Namespace
