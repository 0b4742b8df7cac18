' Loads LAN-wide printer settings and manages the current company's backup files. LanGlobal reads
' one row of the LanGlobal table in LAN.MDB into two shared fields that its read-only properties
' return. ReadLanGlobal must run first, or those properties stay empty. oCoDelete lists the
' company's .bak files and trims them to ten by repeatedly deleting the first one listed.
Imports HisabSys

Namespace HisabGST

  Public Class LanGlobal
    Private Shared LptPrinter_v As String = ""
    Private Shared PrinterType_v As String = ""
    Public Shared ReadOnly Property DatabaseNm() As String
      Get
        Return "LAN.MDB"
      End Get
    End Property

    Public Shared ReadOnly Property TableNm() As String
      Get
        Return "LanGlobal"
      End Get
    End Property

    Public Shared ReadOnly Property ConnString() As String
      Get
        Return DataMaster.oMDB.mkConnString(SystemData.Master.SysPath & DatabaseNm, "")
      End Get
    End Property

    Public Shared Sub ReadLanGlobal()
      ' Both fields are cleared first, so a missing row or failed read leaves empty values rather
      ' than stale ones. Errors are shown, not rethrown.
      Try
        LptPrinter_v = ""
        PrinterType_v = ""
        ' TOP 1 means the loop below runs at most once.
        Dim SQL As String = "SELECT TOP 1 * FROM [" & TableNm & "] "
        Using MySQLDbReader As OleDb.OleDbDataReader = DataMaster.oMDB.Run.Reader(SQL, ConnString)
          If MySQLDbReader.HasRows Then
            While MySQLDbReader.Read
              LptPrinter_v = IIf(IsDBNull(MySQLDbReader("lpt_printer")), "", MySQLDbReader("lpt_printer"))
              ' A stored name that fails validation is dropped, so LptPrinter is either a valid
              ' printer or empty.
              If Reports.Printer.IsValidPrinter(LptPrinter_v) = False Then LptPrinter_v = ""
              PrinterType_v = IIf(IsDBNull(MySQLDbReader("PrinterType")), "", MySQLDbReader("PrinterType"))
            End While
          End If
        End Using
      Catch ex As Exception
        HisabError.clsCommon.ShowError(ex)
      End Try
    End Sub

    Public Shared ReadOnly Property LptPrinter() As String
      Get
        Return LptPrinter_v
      End Get
    End Property

    Public Shared ReadOnly Property PrinterType() As String
      Get
        Return PrinterType_v
      End Get
    End Property
  End Class
  Public Class oCoDelete
    Public Shared Sub DelBaks(ByVal co_code As String)
      If co_code.Length > 0 Then
        Dim bakPath As String = DataMaster.oSQL.Scripts.GetDatabaseBakupPath(co_code, "")
        If bakPath.Length > 0 Then
          If System.IO.Directory.Exists(bakPath) Then
          End If
        End If
      End If
    End Sub
    Public Shared ReadOnly Property BakPath() As String
      Get
        ' Rebuilt from the current company code on each access, so it follows a company switch.
        Return oLIB.AddBs(SystemData.Master.RootDataPath & "BACKUP\" & SystemData.Company.Master.Info.Code)
      End Get
    End Property

    Public Shared ReadOnly Property BackFileCount() As Integer
      Get
        Dim _fList As ArrayList = GetBakfileList()
        Return _fList.Count
      End Get
    End Property

    Public Shared Function DelExcessBackFile() As Boolean
      Dim result As Boolean = False
      ' Number of backups kept. For 13 files, Count = 13 - 10 - 1 = 2, so the loop runs for i = 0
      ' to 2, deletes three files and leaves ten.
      Dim total As Integer = 10

      Dim ffCount As Integer = BackFileCount
      If ffCount > total Then
        Dim i As Integer = 0
        Dim Count As Integer = ffCount - total - 1
        For i = 0 To Count
          ' Index 0 is read again on each pass because the previous deletion shifts the listing.
          Dim fn As String = GetBackFileName(0).ToString
          System.IO.File.Delete(BakPath & fn)
          oLIB.Files.DelFile(BakPath & fn)
          result = True
        Next
      End If
      Return result
    End Function
    Public Shared Function GetBackFileName(ByVal indx As Integer) As String
      Dim fn As String = ""
      If indx >= 0 Then
        ' Starts at -1 so the first match is index 0. An empty string comes back for a negative
        ' index, a missing folder or an index past the last file.
        Dim fc As Integer = -1
        If System.IO.Directory.Exists(BakPath) Then
          Dim dirinfo As New System.IO.DirectoryInfo(BakPath)
          For Each fil As System.IO.FileInfo In dirinfo.GetFiles("*.bak")
            fc += 1
            If indx = fc Then
              fn = fil.Name.ToString
              Exit For
            End If
          Next
        End If
      End If
      Return fn
    End Function

    Public Shared Function GetBakfileList() As ArrayList
      Dim fileList As New ArrayList
      ' A missing folder gives an empty list, so BackFileCount is 0 and nothing is deleted.
      If System.IO.Directory.Exists(BakPath) Then
        Dim dirinfo As New System.IO.DirectoryInfo(BakPath)
        For Each fil As System.IO.FileInfo In dirinfo.GetFiles("*.bak")
          fileList.Add(fil.Name.ToString)
        Next
      End If
      Return fileList
    End Function
  End Class

End Namespace
