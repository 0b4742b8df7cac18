' Keeps users apart through a lock file. SetLock creates the file if it is missing, opens it under
' a legacy file number, locks it and writes a time stamp, then returns that number or LOCK_FAIL.
' The caller must keep the number and pass it to SetUnLock, which writes an unlock stamp, unlocks
' the file and closes it. The default file is Sys.txt under the system path, and company files are
' named from the company's database name.
Namespace HisabSys.ZENVAREX
    Public NotInheritable Class MyLock
        Public Const LOCK_FAIL As Integer = -1 'This can be used to set unlocking signal.

        Public Shared ReadOnly Property TxtFileNm() As String
            Get
                Return "Sys.txt"
            End Get
        End Property
        Public Shared ReadOnly Property TxtFile() As String
            Get
                ' The two parts are joined with no separator added, so SysPath must already end
                ' with one.
                Return TxtFileDefaPath & TxtFileNm
            End Get
        End Property
        Public Shared ReadOnly Property TxtFileDefaPath() As String
            Get
                Return HisabSys.SystemData.Master.SysPath
            End Get
        End Property
        'CO Code to ONLY INTERNALLY USABLE TXT FILE(at CO folder) code.
        Friend Shared Function GetCompanyDbNameTxtEquivalent(ByVal CoCode As String, Optional ByVal bWithDefaPath As Boolean = True) As String
            ' An empty code, or a code whose database name lookup comes back empty, gives an empty
            ' string rather than a path.
            If CoCode.Length > 0 Then
                Dim cRVal As String = ""
                cRVal = HisabSys.SystemData.Company.Server.GetDatabaseNameByCode(CoCode)
                If cRVal.Length > 0 Then
                    cRVal = oLIB.Files.ForceExt(cRVal, "txt")
                    If bWithDefaPath Then cRVal = TxtFileDefaPath & cRVal
                End If
                Return cRVal
            Else : Return ""
            End If
        End Function
        Public Shared Function GetCoTxtFile() As String
            If HisabSys.SystemData.Company.Master.EmptyCo = False Then
                Return GetCompanyDbNameTxtEquivalent(HisabSys.SystemData.Company.Master.Info.Code)
            Else : Return ""
            End If
        End Function

        Friend Shared Sub Delete(ByVal txtFileName As String)
            If System.IO.File.Exists(txtFileName) Then
                System.IO.File.Delete(txtFileName)
            End If
        End Sub

        Public Shared Function SetLock() As Integer
            Return SetLock(TxtFile, "Please wait! Another person is using.")
        End Function
        Public Shared Function SetLock(ByVal txtFileName As String, Optional ByVal cMsg As String = "Please wait! Another person is using.") As Integer
            Dim fnum As Integer = -1
            Try
                If System.IO.File.Exists(txtFileName) = False Then
                    Dim fs As System.IO.FileStream = System.IO.File.Create(txtFileName)
                    fs.Close()
                End If
                ' FreeFile is called only after the file exists, so a failed create leaves fnum at
                ' -1 and the handler closes nothing.
                If System.IO.File.Exists(txtFileName) Then
                    fnum = FreeFile()
                    FileOpen(fnum, txtFileName, OpenMode.Binary)
                    Lock(fnum)
                    FilePut(fnum, Now.ToString() & " >SetLock")
                End If
            Catch ex As Exception
                ' A failure in the create, open, lock or write lands here. A file number already
                ' taken is closed, and errors from that close are ignored because the open itself
                ' may have failed. The result then becomes LOCK_FAIL.
                If fnum > LOCK_FAIL Then
                    Try
                        FileClose(fnum)
                    Catch
                    End Try
                End If
                fnum = LOCK_FAIL
                If cMsg.Length > 0 Then
                    MessageBox.Show(cMsg, HisabSys.SystemData.Master.ProductName)
                Else
                    MessageBox.Show("Please wait! Another person is using.", HisabSys.SystemData.Master.ProductName)
                End If
            End Try
            Return fnum
        End Function

        Public Shared Function IsLocked(ByVal fileNo As Integer) As Boolean
            Dim bRVal As Boolean = False
            ' Any number of 0 or more counts as a held lock, since only LOCK_FAIL marks a failed
            ' one.
            If fileNo > LOCK_FAIL Then
                bRVal = True
            End If
            Return bRVal
        End Function
        Public Shared Function SetUnLock(ByVal fileNo As Integer) As Boolean
            Dim F_Num As Integer = fileNo
            Dim bRVal As Boolean = False
            If IsLocked(F_Num) Then
                Try
                    ' The marker goes through the same handle and follows the stamp that SetLock
                    ' wrote. The result is True only when the write, unlock and close all succeed;
                    ' any error is shown and gives False.
                    FilePut(F_Num, vbNewLine & Now.ToString() & " >>UnLock")
                    Unlock(F_Num)
                    FileClose(F_Num)
                    bRVal = True
                Catch ex As Exception
                    MessageBox.Show(ex.Message, HisabSys.SystemData.Master.ProductName)
                End Try
            End If
            Return bRVal
        End Function

    End Class

End Namespace 'End HisabSys.ZENVAREX
