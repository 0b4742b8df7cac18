' Answers whether the logged-in user may do each action by looking the right's name up in a
' dictionary filled from that user's Privilege row. Each right property goes through Allowed,
' which fills the dictionary on first use. After that, the dictionary is refilled only when
' ResetByUser is called, since nothing else clears it. The module also holds the steps run around
' a company: reloading options, automatic backup before closing, and the first options window
' after creation.
Imports HisabSys
Imports HisabSys.DataMaster

Namespace HisabGST
    ''' <summary>
    ''' The rights of the logged-in user: one row per user in table Privilege of the master
    ''' database, keyed by user_id (edited by UserPrivilege). The row is read again when the user
    ''' changes; the administrator holds every right.
    ''' </summary>
    Public Module LocalUsrRole
        ''' <summary>
        ''' TableNm and FieldId are joined into the SELECT text inside brackets, so they must stay
        ''' plain names.
        ''' </summary>
        Public ReadOnly TableNm As String = "Privilege"
        Public ReadOnly FieldId As String = "user_id"
        ''' <summary>
        ''' DatabaseNm is the catalog that ConnString points at.
        ''' </summary>
        Public ReadOnly DatabaseNm As String = "master"
        Public ReadOnly TablePwd As String = "manager"

        ''' <summary>
        ''' Keys are the column names of the Privilege row, compared without case, so "addsales"
        ''' finds AddSales. A right with no column reads as False.
        ''' </summary>
        Private Rights As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' False until the first read, so Allowed knows to load lazily. It stays True even after a
        ''' failed read, so a failure is not retried until ResetByUser runs again.
        ''' </summary>
        Private RightsRead As Boolean = False

        ''' <summary>
        ''' Built anew on each read, from the master login held in SystemData.
        ''' </summary>
        Public ReadOnly Property ConnString As String
            Get
                Return oSQL.mkConnString(DatabaseNm, SystemData.Master.LoginNm, SystemData.Master.LoginPwd(HisabGstES.MainSql.s_go))
            End Get
        End Property

        ''' <summary>
        ''' The id that picks the user's Privilege row.
        ''' </summary>
        Public ReadOnly Property CurUserIDn As Integer
            Get
                Return SystemData.User.Master.CurUserIDn
            End Get
        End Property

        ''' <summary>
        ''' The administrator check comes first, so an administrator never causes a database read.
        ''' Then comes the lazy load, then the lookup, where a missing key leaves b False.
        ''' </summary>
        Private Function Allowed(ByVal right As String) As Boolean
            If SystemData.User.Role.IsAdminUsr Then Return True
            If Not RightsRead Then ResetByUser()
            Dim b As Boolean = False
            Rights.TryGetValue(right, b)
            Return b
        End Function

        ''' <summary>
        ''' Each property passes the name of its Privilege column; the name must match that column
        ''' apart from case, or the right is always False for anyone but the administrator.
        ''' </summary>
        Public ReadOnly Property AddAcReceive As Boolean
            Get
                Return Allowed("AddAcReceive")
            End Get
        End Property
        Public ReadOnly Property EditAcReceive As Boolean
            Get
                Return Allowed("EditAcReceive")
            End Get
        End Property
        Public ReadOnly Property DeleteAcReceive As Boolean
            Get
                Return Allowed("DeleteAcReceive")
            End Get
        End Property
        Public ReadOnly Property AddAcPayment As Boolean
            Get
                Return Allowed("AddAcPayment")
            End Get
        End Property
        Public ReadOnly Property AddCustomer As Boolean
            Get
                Return Allowed("AddCustomer")
            End Get
        End Property
        Public ReadOnly Property AddItem As Boolean
            Get
                Return Allowed("AddItem")
            End Get
        End Property
        Public ReadOnly Property AddJournal As Boolean
            Get
                Return Allowed("AddJournal")
            End Get
        End Property
        Public ReadOnly Property AddLedger As Boolean
            Get
                Return Allowed("AddLedger")
            End Get
        End Property
        Public ReadOnly Property AddPurchase As Boolean
            Get
                Return Allowed("AddPurchase")
            End Get
        End Property
        Public ReadOnly Property AddPurchaseReturn As Boolean
            Get
                Return Allowed("AddPurchaseReturn")
            End Get
        End Property
        Public ReadOnly Property AddSales As Boolean
            Get
                Return Allowed("AddSales")
            End Get
        End Property
        Public ReadOnly Property AddSalesReturn As Boolean
            Get
                Return Allowed("AddSalesReturn")
            End Get
        End Property
        Public ReadOnly Property AdjustSalesReturn As Boolean
            Get
                Return Allowed("AdjustSalesReturn")
            End Get
        End Property
        Public ReadOnly Property DeleteAcPayment As Boolean
            Get
                Return Allowed("DeleteAcPayment")
            End Get
        End Property
        Public ReadOnly Property DeleteCustomer As Boolean
            Get
                Return Allowed("DeleteCustomer")
            End Get
        End Property
        Public ReadOnly Property DeleteItem As Boolean
            Get
                Return Allowed("DeleteItem")
            End Get
        End Property
        Public ReadOnly Property DeleteJournal As Boolean
            Get
                Return Allowed("DeleteJournal")
            End Get
        End Property
        Public ReadOnly Property DeletePurchase As Boolean
            Get
                Return Allowed("DeletePurchase")
            End Get
        End Property
        Public ReadOnly Property DeletePurchaseReturn As Boolean
            Get
                Return Allowed("DeletePurchaseReturn")
            End Get
        End Property
        Public ReadOnly Property DeleteSales As Boolean
            Get
                Return Allowed("DeleteSales")
            End Get
        End Property
        Public ReadOnly Property DeleteSalesReturn As Boolean
            Get
                Return Allowed("DeleteSalesReturn")
            End Get
        End Property
        Public ReadOnly Property EditAcPayment As Boolean
            Get
                Return Allowed("EditAcPayment")
            End Get
        End Property
        Public ReadOnly Property EditCustomer As Boolean
            Get
                Return Allowed("EditCustomer")
            End Get
        End Property
        Public ReadOnly Property EditDiscountChart As Boolean
            Get
                Return Allowed("EditDiscountChart")
            End Get
        End Property
        Public ReadOnly Property EditItem As Boolean
            Get
                Return Allowed("EditItem")
            End Get
        End Property
        Public ReadOnly Property EditJournal As Boolean
            Get
                Return Allowed("EditJournal")
            End Get
        End Property
        Public ReadOnly Property EditOptions As Boolean
            Get
                Return Allowed("EditOptions")
            End Get
        End Property
        Public ReadOnly Property EditPurchase As Boolean
            Get
                Return Allowed("EditPurchase")
            End Get
        End Property
        Public ReadOnly Property EditPurchaseReturn As Boolean
            Get
                Return Allowed("EditPurchaseReturn")
            End Get
        End Property
        Public ReadOnly Property EditSales As Boolean
            Get
                Return Allowed("EditSales")
            End Get
        End Property
        ''' <summary>
        ''' Like the others, EditSalesDtBound is only as set as its own column in the user's row.
        ''' </summary>
        Public ReadOnly Property EditSalesDtBound As Boolean
            Get
                Return Allowed("EditSalesDtBound")
            End Get
        End Property
        Public ReadOnly Property EditSalesReturn As Boolean
            Get
                Return Allowed("EditSalesReturn")
            End Get
        End Property
        Public ReadOnly Property FindPurchase As Boolean
            Get
                Return Allowed("FindPurchase")
            End Get
        End Property
        Public ReadOnly Property FindSales As Boolean
            Get
                Return Allowed("FindSales")
            End Get
        End Property
        Public ReadOnly Property FindSalesReturn As Boolean
            Get
                Return Allowed("FindSalesReturn")
            End Get
        End Property
        Public ReadOnly Property PrintAcLedger As Boolean
            Get
                Return Allowed("PrintAcLedger")
            End Get
        End Property
        Public ReadOnly Property PrintAcPayment As Boolean
            Get
                Return Allowed("PrintAcPayment")
            End Get
        End Property
        Public ReadOnly Property PrintJournal As Boolean
            Get
                Return Allowed("PrintJournal")
            End Get
        End Property
        Public ReadOnly Property PrintPurchase As Boolean
            Get
                Return Allowed("PrintPurchase")
            End Get
        End Property
        Public ReadOnly Property PrintPurchaseReturn As Boolean
            Get
                Return Allowed("PrintPurchaseReturn")
            End Get
        End Property
        Public ReadOnly Property PrintSales As Boolean
            Get
                Return Allowed("PrintSales")
            End Get
        End Property
        Public ReadOnly Property PrintSalesReturn As Boolean
            Get
                Return Allowed("PrintSalesReturn")
            End Get
        End Property
        ''' <summary>
        ''' ViewSalesProfit follows the same lookup, so a Privilege table without this column denies
        ''' it to all but the administrator.
        ''' </summary>
        Public ReadOnly Property ViewSalesProfit As Boolean
            Get
                Return Allowed("ViewSalesProfit")
            End Get
        End Property

        ''' <summary>
        ''' Reads the Privilege row of the current user; with no row every right is off.
        ''' </summary>
        Public Sub ResetByUser()
            ' The dictionary is cleared and marked read before the query. On a missing row or an
            ' error, every right is then off, rather than kept from the previous user.
            Rights.Clear()
            RightsRead = True
            Try
                Using cn As New SqlClient.SqlConnection(ConnString)
                    cn.Open()
                    ' Only the table and column names are joined into the text; the user id goes
                    ' in as the @user_id parameter.
                    Using cmd As New SqlClient.SqlCommand("SELECT * FROM [" & TableNm & "] WHERE [" & FieldId & "] = @user_id", cn)
                        cmd.Parameters.AddWithValue("@user_id", CurUserIDn)
                        Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                            ' Only the first row is read; each of its columns other than the key
                            ' becomes one right.
                            If rd.Read() Then
                                For i As Integer = 0 To rd.FieldCount - 1
                                    ' The key column is compared in lower case, so it is skipped
                                    ' whatever its case.
                                    If rd.GetName(i).ToLower <> FieldId.ToLower Then
                                        ' A NULL cell gives False; any other value goes through
                                        ' CBool, so bit 1 gives True and 0 gives False.
                                        Rights(rd.GetName(i)) = Not IsDBNull(rd(i)) AndAlso CBool(rd(i))
                                    End If
                                Next
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                ' The error is shown, and the emptied rights stay in force.
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        ''' <summary>
        ''' A company was opened or its options saved: the options are read again.
        ''' </summary>
        Public Sub ResetByCompanyChanged()
            Try
                oOPTION1.LoadOptions()
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Before a company closes: the auto backup of the general options. With prompt the backup
        ''' window opens; without prompt the company database is backed up at once.
        ''' </summary>
        Public Sub OpenBackup()
            Try
                ' A blank current company code means no company is open, so nothing is backed up.
                If SystemData.Company.Master.CurCode.Length = 0 Then Exit Sub
                ' Any AutoBackup value other than the two cases below does nothing.
                Select Case oOPTION1.AutoBackup
                    Case eAutoBackup.WithPrompt
                        Dim frm As New frmBACKUP
                        ' Shown modally, so the call returns only after the backup window closes;
                        ' it is disposed right after.
                        frm.ShowDialog()
                        frm.Dispose()
                    Case eAutoBackup.WithoutPrompt
                        oSQL.DDL.DatabaseBakup(SystemData.Company.Master.Info.Code)
                End Select
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub

        ''' <summary>
        ''' After a company is created: its general options open for the first settings.
        ''' </summary>
        Public Sub CompanyOptionOpen()
            Try
                Dim frm As New frmGeneralOptions
                ' Modal as well: the caller resumes only after the options window is closed, and
                ' the form is then disposed.
                frm.ShowDialog()
                frm.Dispose()
            Catch ex As Exception
                HisabError.clsCommon.ShowError(ex)
            End Try
        End Sub
    End Module
End Namespace
