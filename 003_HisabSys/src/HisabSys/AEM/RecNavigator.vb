' A Windows Forms control that pages through the rows of one database table by integer key. It
' keeps a parent BindingSource, and optionally a child BindingSource, loaded with the current
' record and its related rows. The caller binds it with SetPARENT, SetParentCHILD or
' SetParentCHILDStringID; each creates a data manager through SetConnString when none exists,
' stores the table and key names and runs SetAll5IDs. Every move sets IdCur_v first and then calls
' SetAll5IDs, which re-queries MIN/MAX and the neighbouring keys under TableParent.Filter, reloads
' parent and child data, raises the navigation events and refreshes the buttons and labels.
' ReadyOnAdd, GoAfterAdd, GoAfterDelete and ReadyDataOnCancel reposition the data around add,
' save, delete and cancel steps.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports HisabSys.Controls
Imports HisabSys.DataManager
Imports HisabSys.BusinessData.AccessDB

Namespace HisabSys.AEM
<Designer(GetType(RecNaviDesigner))> _
<ToolboxBitmap(GetType(FlowLayoutPanel))> _
<ToolboxItem(True)> _
<ToolboxItemFilter("System.Windows.Forms")> _
<DefaultProperty("AEM_Ref")> _
<DefaultEvent("AfterNavigation")> _
<Description("The BindingSource Data Navigator used by Contoso Ledgers Ltd.")>
        Partial Public Class RecNavigator : Inherits System.Windows.Forms.Control

#Region "public navigator control"
    ''' <summary>
    ''' Raised by ReadyOnAdd with a structure built as sKeyValInt(-1) and passed ByRef, so a handler
    ''' can write the key the new row should get. If no handler changes it, the new row's key field
    ''' is set to the value built with -1.
    ''' </summary>
    Event AddKeyValue(ByRef nKeyVal As sKeyValInt)
    ''' <summary>
    ''' Add-edit controller linked to this navigator. It is told when the parent data source changes
    ''' and when the parent list becomes empty.
    ''' </summary>
    Dim AEM_Ref_v As oAddEditModeController = Nothing
    <DefaultValue(GetType(oAddEditModeController), "Nothing")>
    Public Property AEM_Ref() As oAddEditModeController
        Get
            Return AEM_Ref_v
        End Get
        Set(ByVal value As oAddEditModeController)
            ' Only a non-Nothing controller is handed this navigator. Setting Nothing clears the
            ' reference here but does not notify the previous controller.
            AEM_Ref_v = value
            If (AEM_Ref_v IsNot Nothing) Then
                AEM_Ref_v.AssignMyNavigator(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Key of the current parent record. 0 means no current record; SetAll5IDs then moves to the
    ''' bottom key, and FetchCurParentData loads an empty result.
    ''' </summary>
    Private IdCur_v As Int32 = 0
    <Description("Current Id")>
    Public ReadOnly Property IdCur() As Int32
        Get
            Return IdCur_v
        End Get
    End Property


    ''' <summary>
    ''' Largest key below IdCur within TableParent.Filter, or 0 when IdCur is the top key.
    ''' NavRefresh enables btnPrev only when it is above 0.
    ''' </summary>
    Private IdPrev_v As Int32 = 0
    <Description("Previous Id")>
    Public ReadOnly Property IdPrev() As Int32
        Get
            Return IdPrev_v
        End Get
    End Property

    ''' <summary>
    ''' Smallest key above IdCur within TableParent.Filter, or 0 when IdCur is the bottom key.
    ''' NavRefresh enables btnNext only when it is above 0.
    ''' </summary>
    Private IdNext_v As Int32 = 0
    <Description("Next Id")>
    Public ReadOnly Property IdNext() As Int32
        Get
            Return IdNext_v
        End Get
    End Property

    ''' <summary>
    ''' MIN of the key column under the filter, read through Val of the scalar's text, so an empty
    ''' or non-numeric result gives 0.
    ''' </summary>
    Private IdTop_v As Int32 = 0
    <Description("Top Id")>
    Public ReadOnly Property IdTop() As Int32
        Get
            Return IdTop_v
        End Get
    End Property

    ''' <summary>
    ''' MAX of the key column under the filter. GoAfterAdd treats it as the key of the record just
    ''' saved.
    ''' </summary>
    Private IdBottom_v As Int32 = 0
    <Description("Bottom Id")>
    Public ReadOnly Property IdBottom() As Int32
        Get
            Return IdBottom_v
        End Get
    End Property


    ''' <summary>
    ''' Filled only by the three Set methods. Most navigation methods test its length, so one of
    ''' those methods must run before any Goto call.
    ''' </summary>
    Private TableName_v As String
    <Description("Parent Table Name, sets internally by SetPARENT() or SetParentCHILD()")>
    Public ReadOnly Property TableName() As String
        Get
            Return TableName_v
        End Get
    End Property

    ''' <summary>
    ''' Integer key column used in every MIN, MAX and COUNT query and in the parent WHERE clause.
    ''' </summary>
    Private IdField_v As String
    <Description("Parent Key or ID Field, sets internally by SetPARENT() or SetParentCHILD() ")>
    Public ReadOnly Property IdField() As String
        Get
            Return IdField_v
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property oBS() As BindingSource
        Get
            Return oBS_v
        End Get
    End Property
    ''' <summary>
    ''' The Set methods replace this with the caller's BindingSource. Because the field is
    ''' WithEvents, the DataSourceChanged handler below follows each new instance.
    ''' </summary>
    Private WithEvents oBS_v As New BindingSource
    ''' <summary>
    ''' Each fetch assigns a new DataSource and so lands here. The controller then recomputes its
    ''' edit and delete buttons against the freshly loaded parent rows.
    ''' </summary>
    Private Sub oBS_v_DataSourceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles oBS_v.DataSourceChanged
        If AEM_Ref Is Nothing Then
        Else
            AEM_Ref.EditDelBtnsRefresh(oBS_v)
        End If

    End Sub

    <Browsable(False)>
    Public ReadOnly Property oBsChild() As BindingSource
        Get
            Return oBsChild_v
        End Get
    End Property
    ''' <summary>
    ''' Child rows for the current parent. Its ListChanged and PositionChanged handlers keep
    ''' CurChildRecPosition up to date.
    ''' </summary>
    Private WithEvents oBsChild_v As New BindingSource

    ''' <summary>
    ''' Starts empty, so child fetches and child queries are skipped until SetParentCHILD or
    ''' SetParentCHILDStringID fills it.
    ''' </summary>
    Private TableNameChild_v As String = ""
    <Description("Child Table Name, sets internally by SetParentCHILD()")>
    Public ReadOnly Property TableNameChild() As String
        Get
            Return TableNameChild_v
        End Get
    End Property

    ''' <summary>
    ''' Child column compared with IdCur in integer-relation mode. SetParentCHILD sets it to the
    ''' parent key name when none is given.
    ''' </summary>
    Private IdFieldChild_v As String = ""
    <Description("Child Key or ID Field, sets internally by SetParentCHILD()")>
    Public ReadOnly Property IdFieldChild() As String
        Get
            Return IdFieldChild_v
        End Get
    End Property

    ''' <summary>
    ''' Recomputed only in OnAfterNavigation as IdCur = IdTop. On an empty table IdCur, IdTop and
    ''' IdBottom are all 0, so Bof and Eof are both True.
    ''' </summary>
    Private Bof_v As Boolean
    <Description("True - Beginning of the record.")>
    Public ReadOnly Property Bof() As Boolean
        Get
            Return Bof_v
        End Get
    End Property

    ''' <summary>
    ''' Recomputed only in OnAfterNavigation as IdCur = IdBottom. GoAfterDelete reads it as it stood
    ''' before the delete.
    ''' </summary>
    Private Eof_v As Boolean
    <Description("True - End of the record.")>
    Public ReadOnly Property Eof() As Boolean
        Get
            Return Eof_v
        End Get
    End Property

    ''' <summary>
    ''' Raised at the start of SetAll5IDs. Setting Cancel skips every re-query; only an empty parent
    ''' schema is loaded, and only if the parent source has no data yet.
    ''' </summary>
    Public Event BeforeNavigation(ByVal e As CancelEventArgs)

    Public Event AfterNavigation(ByVal e As CancelEventArgs)
    Protected Overridable Sub OnAfterNavigation(ByVal e As CancelEventArgs)
        ' Handlers run before Bof and Eof are recomputed, so during the event they still hold the
        ' values from the previous navigation.
        RaiseEvent AfterNavigation(e)
        Bof_v = (IdCur = IdTop)
        Eof_v = (IdCur = IdBottom)

        ' The total is recounted only when ShowTotalRecCounter is on; otherwise TotRec keeps its
        ' last value.
        If ShowTotalRecCounter Then StoreTotRec()

        If e.Cancel Then Exit Sub

    End Sub

    ''' <summary>
    ''' Raised at the end of ReadyDataOnCancel, whichever branch restored the data.
    ''' </summary>
    Public Event AfterCallCancel()

    Public Event BeforeFetchChildData()

    Public Event AfterFetchChildData()

    ''' <summary>
    ''' Raised after each parent load in FetchCurParentData, including the empty loads made when
    ''' IdCur is 0.
    ''' </summary>
    Event AfterFetchParentData()
    Protected Overridable Sub OnAfterFetchParentData()
        RaiseEvent AfterFetchParentData()
    End Sub

    ''' <summary>
    ''' Enables buttons from the stored IDs. Example with keys 3, 7, 9 and IdCur 7: all four are
    ''' enabled. At IdCur 9, IdBottom equals IdCur and IdNext is 0, so Bottom and Next are disabled.
    ''' </summary>
    Private Sub NavRefresh()

        btnTop.Enabled = IdTop > 0 And Not (IdCur = IdTop)
        btnBottom.Enabled = IdBottom > 0 And Not (IdCur = IdBottom)
        btnPrev.Enabled = IdPrev > 0
        btnNext.Enabled = IdNext > 0

        ' The controller is told to disable editing only when the parent list is empty.
        ' Re-enabling comes through the DataSourceChanged handler, not from here.
        If Not (oBS.Count > 0) Then
            If AEM_Ref_v IsNot Nothing Then AEM_Ref_v.EditDelBtnsEnability((oBS.Count > 0))
        End If

    End Sub

    ''' <summary>
    ''' Public entry to NavRefresh, used by ApplyChanges after a reload.
    ''' </summary>
    Public Sub DeRefresh()
        NavRefresh()
    End Sub

    ''' <summary>
    ''' Reads the string key column of the current parent row for string-relation child queries.
    ''' Returns an empty string when IdCur is 0 or any needed name is empty; SqlChild then uses
    ''' WHERE (1=0).
    ''' </summary>
    Private Function GetStringIdValue() As String
        Dim sValue As String = ""

        If Val(IdCur.ToString) > 0 Then
            If Not String.IsNullOrEmpty(TableName) And Not String.IsNullOrEmpty(IdField) And Not String.IsNullOrEmpty(IdFieldSTR11_v) Then
                ' Builds SELECT <string column> FROM <table> WHERE <key>=<IdCur>, a single-value
                ' lookup by the integer key.
                Dim sSql As String = "SELECT " & IdFieldSTR11_v & " FROM " & TableName
                sSql = sSql & " WHERE " & IdField & "=" & IdCur.ToString
                sValue = runScalar(sSql, oDataManager.ConnString).ToString
            End If
        End If

        Return sValue
    End Function

    ''' <summary>
    ''' Central refresh run by every Goto method and by the Set methods. It gives handlers a chance
    ''' to cancel, re-reads the key bounds and neighbours, reloads parent and child data, and then
    ''' updates buttons, the info panel, the go-to box and the range label.
    ''' </summary>
    Private Sub SetAll5IDs()

        Dim eBefore As New CancelEventArgs
        RaiseEvent BeforeNavigation(eBefore)

        If Not eBefore.Cancel Then

            If TableName.Length > 0 And IdField.Length > 0 Then

                ' When there is no current key, as on the first load or after the last record was
                ' deleted, the bottom key becomes current before the fetch.
                If Not (IdCur > 0) Then
                    ' Top and bottom must be read before StorePrevAndNext, which compares IdCur
                    ' with them to skip the neighbour queries at either end.
                    StoreTopAndBottom()
                    IdCur_v = IdBottom_v
                    FetchCurParentData()
                    StorePrevAndNext()
                Else
                    StoreTopAndBottom()
                    FetchCurParentData()
                    StorePrevAndNext()
                End If

                ' The child fetch comes after the parent fetch and uses the IdCur fixed above,
                ' both in integer mode and through GetStringIdValue in string mode.
                FetchChildData()

            End If

            ' AfterNavigation fires whenever navigation was not cancelled, even when no table has
            ' been set.
            Dim eAfter As New CancelEventArgs
            OnAfterNavigation(eAfter)

        Else

            If TableName.Length > 0 And IdField.Length > 0 Then
                ' When navigation was cancelled, an existing parent DataSource is left untouched.
                ' Only a source with no data gets a WHERE 1=0 result, so bound controls still find
                ' the table's columns.
                If oBS_v.DataSource Is Nothing Then
                    Dim sSql As String = "SELECT * FROM " & TableName & " WHERE 1=0 "
                    oBS_v.DataSource = openQuery(sSql, oDataManager.ConnString)
                End If
            End If

        End If

        ' Runs after both branches, so a cancelled navigation still refreshes buttons and labels
        ' from the unchanged IDs.
        NavRefresh()

        MkShowInfo()

        txtGoTo.Text = CStr(IdCur)
        ' Shows the key range, for example "3 - 9" for keys 3 through 9. GotoID replaces it with a
        ' "No record" message when a lookup fails.
        lblDisplay.Text = IdTop.ToString & " - " & IdBottom.ToString

        If ShowTotalRecCounter Then
            ' Uses TotRec from the last OnAfterNavigation. After a cancelled navigation this is
            ' the previous count.
            lblDisplay.StatusBarText = "Total records: " & TotRec.ToString.Trim
        End If

    End Sub

#End Region

#Region "public RecNavigator"

    Dim DataPath_v As String = ""
    Dim DataFileName_v As String = ""
    Dim DataFilePwd_v As String
    Dim ValidCoSupported_v As Boolean = True
    ''' <summary>
    ''' Database kind chosen in SetConnString. It decides which DataManager class
    ''' OnDataBaseTypeChanged creates.
    ''' </summary>
    Dim DataBaseType_v As eDataBaseTyp

    ''' <summary>
    ''' Late-bound data manager holding one of DataManager.MDB, SQL or MySQL. Its members are
    ''' resolved at run time. It stays Nothing until SetConnString runs with one of those three
    ''' database types.
    ''' </summary>
    Private oDataManager As Object = Nothing

    Public ReadOnly Property DataPath As String
        Get
            Return DataPath_v
        End Get
    End Property
    Public ReadOnly Property DataFileName As String
        Get
            Return DataFileName_v
        End Get
    End Property


    ''' <summary>
    ''' Delegates to the manager's OpenQuery. The manager's own connection settings decide which
    ''' database is queried.
    ''' </summary>
    Private Function openQuery(ByVal sql As String, ByVal connString As String) As DataTable

        openQuery = oDataManager.OpenQuery(sql)

    End Function

    ''' <summary>
    ''' Convenience overload that supplies the manager's connection string.
    ''' </summary>
    Private Function openQuery(ByVal sql As String) As DataTable

        openQuery = openQuery(sql, oDataManager.ConnString)

    End Function

    ''' <summary>
    ''' Delegates to the manager's runScalar, always passing the manager's own ConnString.
    ''' </summary>
    Private Function runScalar(ByVal sql As String, ByVal connString As String) As Object

        runScalar = oDataManager.runScalar(sql, oDataManager.ConnString)

    End Function

    ''' <summary>
    ''' When True, the Set methods and ApplyChanges load data only if
    ''' SystemData.Company.Master.ValidCo is True; otherwise they close the hosting form. When
    ''' False, that check is treated as passed.
    ''' </summary>
    <Description("True - Data available when SystemData.Company.Master.ValidCo")>
    <DefaultValue(True)>
    Public Property ValidCoSupported() As Boolean
        Get
            Return ValidCoSupported_v
        End Get
        Set(ByVal value As Boolean)
            If (ValidCoSupported_v = value) Then Exit Property
            ValidCoSupported_v = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the connection parts and rebuilds the data manager. For MDB the path first goes
    ''' through AddBs.
    ''' </summary>
    Public Sub SetConnString(ByVal dataBaseTyp As eDataBaseTyp, ByVal dataPath As String, ByVal dataFileName As String, ByVal dataFilePwd As String)

        DataPath_v = dataPath
        If dataBaseTyp = eDataBaseTyp.MDB Then DataPath_v = AddBs(dataPath)

        DataFileName_v = dataFileName
        DataFilePwd_v = dataFilePwd
        DataBaseType_v = dataBaseTyp

        ' Each call replaces any earlier manager, so connection changes take effect on the next
        ' query.
        OnDataBaseTypeChanged()

    End Sub
    ''' <summary>
    ''' Uses the BusinessData.Master settings. The Set methods fall back to this overload when no
    ''' manager exists yet.
    ''' </summary>
    Public Sub SetConnString()

        SetConnString(BusinessData.Master.DataBaseType, BusinessData.Master.DataPath, BusinessData.Master.DataFile, BusinessData.Master.DataFilePwd)

    End Sub
    ''' <summary>
    ''' Picks one of the stored configurations by enum value. These locals shadow the fields of the
    ''' same names, and the final call writes the fields. A value not matched by any Case passes the
    ''' enum default and empty strings.
    ''' </summary>
    Public Sub SetConnString(ByVal eConnString As eConnString)
        Dim eDataBaseTyp_v As eDataBaseTyp
        Dim DataPath_v As String = ""
        Dim DataFileName_v As String = ""
        Dim DataFilePwd_v As String = ""
        Select Case eConnString
            Case eConnString.User
                eDataBaseTyp_v = SystemData.Master.SystemDatabaseType
                DataPath_v = SystemData.Master.SysPath
                DataFileName_v = SystemData.Master.LoginDatabase
                DataFilePwd_v = SystemData.Master.LoginPwd
            Case eConnString.Company
                eDataBaseTyp_v = SystemData.Master.SystemDatabaseType
                DataPath_v = SystemData.Master.SysPath
                DataFileName_v = SystemData.Master.CompanyData.DbFileName
                DataFilePwd_v = SystemData.Master.CompanyData.Pwd
            ' For these two values the path argument comes from SystemData.Master.LoginNm, not
            ' from SysPath.
            Case eConnString.MasterOrLogin, eConnString.MasterBusiness
                eDataBaseTyp_v = SystemData.Master.SystemDatabaseType
                DataPath_v = SystemData.Master.LoginNm
                DataFileName_v = SystemData.Master.LoginDatabase
                DataFilePwd_v = SystemData.Master.LoginPwd
            Case eConnString.BussinessOrData, eConnString.Bussiness
                eDataBaseTyp_v = BusinessData.Master.DataBaseType
                DataPath_v = BusinessData.Master.DataPath
                DataFileName_v = BusinessData.Master.DataFile
                DataFilePwd_v = BusinessData.Master.DataFilePwd
            ' Always SQL Server here, with BusinessData.Master.UserId in the path slot and
            ' DataCatalog in the file-name slot.
            Case eConnString.BussinessCatalog
                eDataBaseTyp_v = eDataBaseTyp.SQLServer
                DataPath_v = BusinessData.Master.UserId
                DataFileName_v = BusinessData.Master.DataCatalog
                DataFilePwd_v = BusinessData.Master.DataFilePwd
        End Select
        SetConnString(eDataBaseTyp_v, DataPath_v, DataFileName_v, DataFilePwd_v)
    End Sub

    ''' <summary>
    ''' Returns a new connection from the manager on each read, or Nothing while no manager exists.
    ''' </summary>
    Friend ReadOnly Property Connection() As Object
        Get
            If oDataManager IsNot Nothing Then
                Return oDataManager.CreateConnection(oDataManager.ConnString)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ReadOnly Property DataBaseType() As eDataBaseTyp
        Get
            Return DataBaseType_v
        End Get
    End Property

    ''' <summary>
    ''' Creates the manager matching DataBaseType from the stored path, file and password. Any other
    ''' enum value leaves the previous manager in place.
    ''' </summary>
    Private Sub OnDataBaseTypeChanged()

        Select Case DataBaseType
            Case eDataBaseTyp.MDB
                oDataManager = New DataManager.MDB(DataPath, DataFileName, DataFilePwd_v, False)
            Case eDataBaseTyp.SQLServer
                oDataManager = New DataManager.SQL(DataPath, DataFileName, DataFilePwd_v, False)
            Case eDataBaseTyp.MySQL
                oDataManager = New DataManager.MySQL(DataPath, DataFileName, DataFilePwd_v, False)
        End Select

    End Sub

    ''' <summary>
    ''' Optional panel for the ID readout that MkShowInfo rebuilds after each SetAll5IDs.
    ''' </summary>
    Dim ShowInfo_v As Panel = Nothing
    <DefaultValue(GetType(Panel), "Nothing")>
    Property InfoPanel() As Panel
        Get
            Return ShowInfo_v
        End Get
        Set(ByVal value As Panel)

            ShowInfo_v = value

        End Set
    End Property

    ''' <summary>
    ''' Disposes the controls in InfoPanel and adds seven new labels on every call, so Item(0) to
    ''' Item(6) address the new labels.
    ''' </summary>
    Private Sub MkShowInfo()
        ' Nothing is built when no panel is assigned.
        If InfoPanel IsNot Nothing Then

            Dim lblIdCur As New Label
            Dim lblIdTop As New Label
            Dim lblIdBottom As New Label

            Dim lblIdPrev As New Label
            Dim lblIdNext As New Label

            Dim lblBof As New Label
            Dim lblEof As New Label

            With lblIdCur
                .AutoSize = True
                .Text = "IdCur"
                .ForeColor = Color.Red
                ' Labels sit in two columns, x=0 and x=125, on rows 18 pixels apart.
                .Location = New Point(0, 0)
            End With

            With lblIdTop
                .AutoSize = True
                .Text = "IdTop"
                .ForeColor = Color.Navy
                .Location = New Point(0, 18)

            End With

            With lblIdBottom
                .AutoSize = True
                .Text = "IdBottom"
                .ForeColor = Color.Navy
                .Location = New Point(0, 36)
            End With

            With lblIdPrev
                .AutoSize = True
                .Text = "IdPrev"
                .ForeColor = Color.Green
                .Location = New Point(125, 0)
            End With

            With lblIdNext
                .AutoSize = True
                .Text = "IdNext"
                .ForeColor = Color.Green
                .Location = New Point(125, 18)
            End With

            With lblBof
                .AutoSize = True
                .Text = "Bof"
                .ForeColor = Color.Red
                .Location = New Point(0, 54)
            End With

            With lblEof
                .AutoSize = True
                .Text = "Eof".PadRight(17) + "=  " + Eof.ToString
                .ForeColor = Color.Red
                .Location = New Point(125, 54)
            End With

            With InfoPanel
                ' The loop runs downward because disposing a control removes it from the
                ' collection. Counting down keeps the remaining indices valid.
                For i As Integer = .Controls.Count - 1 To 0 Step -1
                    .Controls(i).Dispose()
                Next
                .AutoScroll = True
                .Controls.Add(lblIdCur)
                .Controls.Item(0).Text = "IdCur".PadRight(15) + "=  " + IdCur.ToString
                .Controls.Add(lblIdTop)
                .Controls.Item(1).Text = "IdTop".PadRight(15) + "=  " + IdTop.ToString
                .Controls.Add(lblIdBottom)
                .Controls.Item(2).Text = "IdBottom".PadRight(13) + "=  " + IdBottom.ToString
                .Controls.Add(lblIdPrev)
                .Controls.Item(3).Text = "IdPrev".PadRight(15) + "=  " + IdPrev.ToString
                .Controls.Add(lblIdNext)
                .Controls.Item(4).Text = "IdNext".PadRight(15) + "=  " + IdNext.ToString
                .Controls.Add(lblBof)
                .Controls.Item(5).Text = "Bof".PadRight(17) + "=  " + Bof.ToString
                .Controls.Add(lblEof)
                .Controls.Item(6).Text = "Eof".PadRight(17) + "=  " + Eof.ToString
            End With
        End If

    End Sub

    ''' <summary>
    ''' Restores data after a cancelled add or edit. In add mode with earlier rows present, the
    ''' current record and its children are re-fetched. With no earlier rows, only the placeholder
    ''' row added by ReadyOnAdd is removed. Outside add mode, the current record is reloaded.
    ''' </summary>
    Friend Sub ReadyDataOnCancel()

        If AEM_Ref.addmode Then

            ' IsOldDataPresent was captured by ReadyOnAdd before it replaced the parent data with
            ' an empty result.
            If IsOldDataPresent Then

                FetchCurParentData()
                FetchChildData()
            Else

                If oBS IsNot Nothing Then

                    With oBS_v

                        If .Count > 0 Then
                            .RemoveCurrent()
                        End If
                    End With
                End If

            End If
        Else

            FetchCurParentData()
            FetchChildData()
        End If

        RaiseEvent AfterCallCancel()

    End Sub


    ''' <summary>
    ''' Lays out four 74x30 buttons 3 pixels apart at x=0, 77, 154 and 231. The go-to box follows at
    ''' x=308, with the range label under it. Button styling is taken from ButtonAll.
    ''' </summary>
    Public Sub New()

        With btnTop
            .Location = New Point(0, 0)
            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor
            .Size = New Size(74, 30)
            .Text = "&Top"
        End With

        With btnPrev
            .Location = New Point(btnTop.Width + 3, 0)
            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor
            .Size = New Size(74, 30)
            .Font = Font
            .Text = "&Prev"
        End With

        With btnNext
            .Location = New Point(btnPrev.Location.X + btnPrev.Width + 3, 0)
            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor
            .Size = New Size(74, 30)
            .Text = "&Next"
        End With

        With btnBottom
            .Location = New Point(btnNext.Location.X + btnNext.Width + 3, 0)
            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor
            .Size = New Size(74, 30)
            .Text = "&Bottom"
        End With

        Me.Controls.Add(btnTop)
        Me.Controls.Add(btnPrev)
        Me.Controls.Add(btnNext)
        Me.Controls.Add(btnBottom)

        With txtGoTo
            .Location = New Point(btnBottom.Location.X + btnBottom.Width + 3, 0)
            .Font = New Font(Font.Name, 8.0F, FontStyle.Regular)
            .Size = New Size(74, 30)
            .ForeColor = Color.Brown
            ' The go-to box accepts integers only. StoreTopAndBottom later sets its range to IdTop
            ' through IdBottom.
            .NextKeySupport = False
            .TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.ExactOrFull
            .AEM.Support = eAEMSupport.NoSupport
            .EntryRestrict = eEntryRestrict.IntegerOnly
        End With

        Me.Controls.Add(txtGoTo)

        With lblDisplay
            .Size = New Size(74, 15)
            .Font = New Font("Arial Narrow", Me.DisplayCounter.FontSize, FontStyle.Regular)
            .ForeColor = Me.DisplayCounter.ForeColor
            .Location = New Point(txtGoTo.Location.X, txtGoTo.Location.Y + txtGoTo.Height)
            .Text = "<<  >>"
            .TextAlign = ContentAlignment.TopCenter
        End With

        Me.Controls.Add(lblDisplay)

        ' The width 74*4+12 = 308 spans the four buttons and their gaps.
        Size = New Size(btnTop.Width * 4 + 12, 30)

        ' Later styling changes on this ButtonAll instance are copied to the buttons by
        ' ButtonAllChanged.
        AddHandler Me.ButtonAll.ButtonsChanged, AddressOf ButtonAllChanged

        ' All IDs are still 0 here, so the four buttons start disabled.
        NavRefresh()

    End Sub
#End Region

#Region "public Field or Properties"

    ''' <summary>
    ''' Walks the form's visible top-level controls and stops at the first one
    ''' Libs.IsThisBsBoundField accepts for IdField. It descends into that control before giving the
    ''' control itself the new key value.
    ''' </summary>
    Private Sub Recursive_DefaultValuesOnAdd(ByVal aForm As Form, ByVal KeyVal As sKeyValInt)
        If aForm Is Nothing Then Exit Sub

        For Each cnt As Control In aForm.Controls

            If Not cnt.Visible Then Continue For

            If Not Libs.IsThisBsBoundField(cnt, IdField) Then Continue For

            RecursiveChild_DefaultValuesOnAdd(cnt, KeyVal)

            SetDefaultValuesOnAdd(cnt, KeyVal)

            ' Only the first matching control at each level is handled; its siblings are not
            ' visited.
            Exit For

        Next
    End Sub
    ''' <summary>
    ''' Same search one level down: the first matching visible child is recursed into first and then
    ''' receives the key value.
    ''' </summary>
    Private Sub RecursiveChild_DefaultValuesOnAdd(ByVal n As Control, ByVal KeyVal As sKeyValInt)

        For Each cnt As Control In n.Controls

            If Not cnt.Visible Then Continue For

            If Not Libs.IsThisBsBoundField(cnt, IdField) Then Continue For

            RecursiveChild_DefaultValuesOnAdd(cnt, KeyVal)

            SetDefaultValuesOnAdd(cnt, KeyVal)

            Exit For

        Next
    End Sub
    ''' <summary>
    ''' The four text box types get the key as their DefaultValue. Any other control gets it written
    ''' straight into Text.
    ''' </summary>
    Private Sub SetDefaultValuesOnAdd(ByVal p As Control, ByVal KeyVal As sKeyValInt)

        If TypeOf p Is TxtBox Then

            CType(p, TxtBox).DefaultValue = KeyVal.nKeyValue

        ElseIf TypeOf p Is TxtBoxNum Then

            CType(p, TxtBoxNum).DefaultValue = KeyVal.nKeyValue

        ElseIf TypeOf p Is TxtBoxHint Then

            CType(p, TxtBoxHint).DefaultValue = KeyVal.nKeyValue

        ElseIf TypeOf p Is TxtBoxMask Then

            CType(p, TxtBoxMask).DefaultValue = KeyVal.nKeyValue

        Else

            p.Text = KeyVal.nKeyValue

        End If

    End Sub

    ''' <summary>
    ''' True by default, so ReadyOnAdd walks the form to fill key defaults only after this is set
    ''' False.
    ''' </summary>
    Dim SkipSearchIdOnAdd_v As Boolean = True
    <Description("True - Skip update value of a Control which is bounded by IdField at the time of Add operation.")>
    <DefaultValue(True)>
    Public Property SkipSearchIdOnAdd As Boolean
        Get
            Return SkipSearchIdOnAdd_v
        End Get
        Set(ByVal value As Boolean)
            SkipSearchIdOnAdd_v = value
        End Set
    End Property

    ''' <summary>
    ''' Records whether the parent list had rows when the add began. ReadyDataOnCancel uses it to
    ''' choose between re-fetching and removing the new row.
    ''' </summary>
    Dim IsOldDataPresent_v As Boolean = False
    Private ReadOnly Property IsOldDataPresent() As Boolean
        Get
            Return IsOldDataPresent_v
        End Get
    End Property

    ''' <summary>
    ''' Prepares an add. It asks AddKeyValue handlers for the new key, replaces the parent data with
    ''' an empty result and appends one row carrying that key. Key defaults may be pushed into form
    ''' controls, and the child data is emptied the same way.
    ''' </summary>
    Friend Sub ReadyOnAdd()


        If TableName.Length > 0 And IdField.Length > 0 Then
            Dim sCmd As String

            Dim nkeyval As New sKeyValInt(-1)

            RaiseEvent AddKeyValue(nkeyval)

            If oBS Is Nothing Then
            Else

                IsOldDataPresent_v = (oBS.Count > 0)

                ' SqlParent(True) gives the parent columns with no rows, so after AddNew the
                ' binding source holds only the new row.
                sCmd = SqlParent(True)

                oBS_v.DataSource = openQuery(sCmd, oDataManager.ConnString)
                With oBS_v
                    .AddNew()
                    ' The key is written to the row's IdField column on the current item, which
                    ' AddNew has just made the new row.
                    .Current.Item(IdField) = nkeyval.nKeyValue
                End With

                If AEM_Ref Is Nothing Then
                Else
                    If AEM_Ref.myForm Is Nothing Then
                    Else
                        If SkipSearchIdOnAdd_v Then
                        Else
                            Recursive_DefaultValuesOnAdd(AEM_Ref.myForm, nkeyval)
                        End If

                    End If
                End If

                If TableNameChild.Length > 0 Then

                    ' The child table is emptied whether it is related by integer key or by string
                    ' key.
                    If (IdFieldChild.Length > 0) Or (IdFieldSTR12_v.Length > 0) Then
                        sCmd = SqlChild(True)
                        oBsChild_v.DataSource = openQuery(sCmd, oDataManager.ConnString)

                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' When True, GoAfterAdd runs GotoBottom, so the saved record and its children are reloaded.
    ''' </summary>
    Dim RecallAdedAfterAdd_v As Boolean = True
    <Description("True - Fetch the aded data just fter the AddSave operation.")>
    <DefaultValue(True)>
    Public Property RecallAdedAfterAdd() As Boolean
        Get
            Return RecallAdedAfterAdd_v
        End Get
        Set(ByVal value As Boolean)
            RecallAdedAfterAdd_v = value
        End Set
    End Property

    ''' <summary>
    ''' Runs after a save in add mode. It re-reads the bounds and takes the bottom key as the new
    ''' current record, so the saved record is taken to be the one with the largest key.
    ''' </summary>
    Friend Sub GoAfterAdd()

        If TableName.Length > 0 And IdField.Length > 0 Then

            StoreTopAndBottom()

            IdCur_v = IdBottom_v
            StorePrevAndNext()

            ' Without this reload, the IDs and buttons move but the bound data is not re-fetched.
            If RecallAdedAfterAdd Then GotoBottom()

        End If

        ' Fires in both cases. When GotoBottom ran, AfterNavigation has already fired once inside
        ' SetAll5IDs, so handlers see it twice.
        OnAfterNavigation(New CancelEventArgs)

        NavRefresh()

    End Sub

    ''' <summary>
    ''' Picks the record to show after a delete from IDs that still describe the deleted record.
    ''' Keys 3, 7, 9 with 7 deleted: Eof is False, so IdCur becomes IdNext, 9. With 9 deleted: Eof
    ''' is True and Bof False, so IdCur becomes IdPrev, 7.
    ''' </summary>
    Friend Sub GoAfterDelete()
        If TableName.Length > 0 And IdField.Length > 0 Then

            StoreTopAndBottom()

            If Not Eof Then
                IdCur_v = IdNext
            End If

            If Eof And Not Bof Then
                IdCur_v = IdPrev
            End If

            ' Deleting the only record leaves Bof and Eof both True, so neither branch above moves
            ' IdCur. The new bounds of 0 then reset it to 0, and the fetch below loads an empty
            ' result.
            If IdTop = 0 AndAlso IdBottom = 0 Then

                IdCur_v = 0

            End If

            FetchCurParentData()

            StorePrevAndNext()

            FetchChildData()

        End If

        OnAfterNavigation(New CancelEventArgs)

        NavRefresh()
    End Sub

    ''' <summary>
    ''' When True, OnAfterNavigation recounts the rows, and SetAll5IDs shows the count in the range
    ''' label's status text.
    ''' </summary>
    Dim ShowTotalRecCounter_v As Boolean = False
    <DefaultValue(False)>
    Public Property ShowTotalRecCounter As Boolean
        Get
            Return ShowTotalRecCounter_v
        End Get
        Set(ByVal value As Boolean)
            ShowTotalRecCounter_v = value
        End Set
    End Property

    Dim TotRec_v As Int32 = 0
    Public ReadOnly Property TotRec() As Int32
        Get
            Return TotRec_v
        End Get
    End Property
    ''' <summary>
    ''' Counts key values under the parent filter. With filter F the query is SELECT
    ''' COUNT(&lt;key&gt;) FROM &lt;table&gt; WHERE (F).
    ''' </summary>
    Private Sub StoreTotRec()
        Dim sCmd As String

        sCmd = "SELECT COUNT(" & IdField & ") FROM " & TableName

        sCmd = sCmd & IIf(TableParent.Filter.Length > 0, " WHERE (" & TableParent.Filter & ") ", "")

        TotRec_v = Val(runScalar(sCmd, oDataManager.ConnString).ToString)

    End Sub

    ''' <summary>
    ''' Reads MAX and MIN of the key under the parent filter into IdBottom and IdTop.
    ''' </summary>
    Private Sub StoreTopAndBottom()
        Dim sCmd As String

        If TableName.Length > 0 And IdField.Length > 0 Then

            sCmd = "SELECT MAX(" & IdField & ") FROM " & TableName

            ' The filter is wrapped in parentheses and becomes the only WHERE condition, so OR
            ' inside it stays grouped.
            sCmd = sCmd & IIf(TableParent.Filter.Length > 0, " WHERE (" & TableParent.Filter & ") ", "")

            IdBottom_v = Val(runScalar(sCmd, oDataManager.ConnString).ToString)

            sCmd = "SELECT MIN(" & IdField & ") FROM " & TableName

            sCmd = sCmd & IIf(TableParent.Filter.Length > 0, " WHERE (" & TableParent.Filter & ") ", "")

            IdTop_v = Val(runScalar(sCmd, oDataManager.ConnString).ToString)

        End If

        ' The go-to box range is updated even when no table is set; it then keeps the last stored
        ' bounds.
        With txtGoTo
            .EntryRange.IntMin = IdTop
            .EntryRange.IntMax = IdBottom
        End With

    End Sub

    ''' <summary>
    ''' Finds the nearest keys around IdCur under the filter. With keys 3, 7, 9 and IdCur 7 it runs
    ''' SELECT MAX(key) ... WHERE key&lt;7, which gives 3, and SELECT MIN(key) ... WHERE key&gt;7,
    ''' which gives 9. When IdCur is 0, the previous neighbour values are kept.
    ''' </summary>
    Private Sub StorePrevAndNext()

        Dim sCmd As String

        If TableName.Length > 0 And IdField.Length > 0 Then
            If IdCur > 0 Then
                ' No query is needed at the top: IdPrev is 0, which disables btnPrev.
                If IdCur = IdTop Then
                    IdPrev_v = 0
                Else

                    sCmd = "SELECT MAX(" & IdField & ") FROM " & TableName _
                            & " WHERE " & IdField.ToString & "<" & IdCur.ToString

                    ' WHERE is already present, so the filter joins with AND inside its own
                    ' parentheses.
                    sCmd = sCmd & IIf(TableParent.Filter.Length > 0, " AND (" & TableParent.Filter & ") ", "")

                    IdPrev_v = Val(runScalar(sCmd, oDataManager.ConnString).ToString)

                End If

                If IdCur = IdBottom Then
                    IdNext_v = 0
                Else

                    sCmd = "SELECT MIN(" & IdField & ") FROM " & TableName _
                            & " WHERE " & IdField.ToString & ">" & IdCur.ToString

                    sCmd = sCmd & IIf(TableParent.Filter.Length > 0, " AND (" & TableParent.Filter & ") ", "")

                    IdNext_v = Val(runScalar(sCmd, oDataManager.ConnString).ToString)

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Query settings for the parent table: column list, filter, extender columns, virtual fields
    ''' and ORDER BY. The filter text is inserted into every parent query.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public Property TableParent() As TableInfoManager
        Get
            Return TableParent_v
        End Get
        Set(ByVal value As TableInfoManager)
            TableParent_v = value
            Me.Refresh()
        End Set
    End Property
    Private TableParent_v As New TableInfoManager

    Private obs1 As New BindingSource
    ''' <summary>
    ''' Last parent SQL run by FetchCurParentData, exposed through CurSqlParent.
    ''' </summary>
    Dim CurSqlParent_v As String = ""
    ''' <summary>
    ''' Builds the parent SELECT. Columns come from Extender.FieldList if set, else FieldList, else
    ''' table.*, with FieldsVirtual appended. Example for table Inv, key Id, IdCur 12 and filter
    ''' Yr=1: SELECT Inv.*  FROM Inv WHERE (Id=12)  AND (Yr=1) followed by GetOrder. bNoData swaps
    ''' the key test for 1=0.
    ''' </summary>
    Private Function SqlParent(ByVal bNoData As Boolean) As String

        SqlParent = ""

        If TableName.Length > 0 And IdField.Length > 0 Then
            Dim sFieldList As String
            sFieldList = "SELECT " & TableName & ".* "

            If TableParent.FieldList.Length > 0 Then
                sFieldList = "SELECT " & TableParent.FieldList & "  "
            End If

            Dim sFromTbl As String
            sFromTbl = " FROM " & TableName

            Dim sWhere As String
            sWhere = " WHERE (" & _
            (IIf(bNoData, " 1=0 ", (IdField.ToString & "=" & IdCur.ToString))) & ") "

            sWhere = sWhere & (IIf(TableParent.Filter.Length > 0, " AND (" & TableParent.Filter & ") ", ""))

            ' The extender column list takes precedence over the plain FieldList set just above.
            If TableParent.Extender.FieldList.Length > 0 Then
                sFieldList = "SELECT " & TableParent.Extender.FieldList & " "
            End If

            If TableParent.FieldsVirtual IsNot Nothing Then
                If TableParent.FieldsVirtual.Length > 0 Then
                    ' sFieldList always holds at least SELECT, so a comma always separates the
                    ' virtual fields.
                    sFieldList = sFieldList & _
                    (IIf(sFieldList.Length > 0, ",", " ")) & _
                    TableParent.FieldsVirtual & " "
                End If
            End If

            SqlParent = sFieldList & sFromTbl & sWhere & TableParent.GetOrder
        End If

    End Function

    ''' <summary>
    ''' Loads the current parent row, or an empty result when IdCur is 0. Each assignment fires
    ''' DataSourceChanged before AfterFetchParentData is raised.
    ''' </summary>
    Private Sub FetchCurParentData()

        Dim sSql As String

        If TableName.Length > 0 And IdField.Length > 0 Then

            If IdCur > 0 Then

                sSql = SqlParent(False)
                CurSqlParent_v = sSql
                oBS_v.DataSource = openQuery(sSql, oDataManager.ConnString)
                OnAfterFetchParentData()

            Else

                sSql = SqlParent(True)
                CurSqlParent_v = sSql
                oBS_v.DataSource = openQuery(sSql, oDataManager.ConnString)
                OnAfterFetchParentData()

            End If
        End If

    End Sub
    ReadOnly Property CurSqlParent() As String
        Get
            Return CurSqlParent_v
        End Get
    End Property

    ''' <summary>
    ''' Query settings for the child table: column list, filter, extender join, virtual fields,
    ''' ordering and an optional position label.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public Property TableChild() As ChildTableInfoManager
        Get
            Return TableChild_v
        End Get
        Set(ByVal value As ChildTableInfoManager)
            TableChild_v = value
            Me.Refresh()
        End Set
    End Property
    Private TableChild_v As New ChildTableInfoManager

    ''' <summary>
    ''' Last child SQL run, exposed through CurSqlChild.
    ''' </summary>
    Dim CurSqlChild_v As String = ""
    ''' <summary>
    ''' Parent column whose string value links to the child in string-relation mode.
    ''' GetStringIdValue reads it.
    ''' </summary>
    Dim IdFieldSTR11_v As String = ""
    ''' <summary>
    ''' Child column compared with that string. SetParentCHILDStringID sets it to the parent column
    ''' name when none is given.
    ''' </summary>
    Dim IdFieldSTR12_v As String = ""
    ''' <summary>
    ''' Set True only by SetParentCHILDStringID; no member here sets it back to False. It switches
    ''' SqlChild and FetchChildData to the string-relation path.
    ''' </summary>
    Dim bIsStringRela As Boolean = False
    ''' <summary>
    ''' Builds the child SELECT in string or integer relation mode. An extender adds a comma join
    ''' with its relation in WHERE. Example for child Lines, key InvId, IdCur 12 and extender
    ''' P.Name, P, Lines.PId=P.Id: SELECT Lines.* ,P.Name FROM Lines,P WHERE (InvId=12)  AND
    ''' Lines.PId=P.Id followed by GetOrder.
    ''' </summary>
    Private Function SqlChild(ByVal bNoData As Boolean) As String

        Dim sFieldList As String
        Dim sFromTbl As String
        Dim sWhere As String
        Dim sExFld As String
        Dim sExTbl As String
        Dim sExRel As String

        SqlChild = ""

        If bIsStringRela Then
            If TableNameChild.Length > 0 And IdFieldSTR11_v.Length > 0 And IdFieldSTR12_v.Length > 0 Then
                sFieldList = "SELECT " & TableNameChild & ".* "


                If TableChild.FieldList.Length > 0 Then
                    sFieldList = "SELECT " & TableChild.FieldList & "  "
                End If

                If TableChild.FieldsVirtual IsNot Nothing Then
                    If TableChild.FieldsVirtual.Length > 0 Then
                        sFieldList = sFieldList & _
                        (IIf(sFieldList.Length > 0, ",", " ")) & _
                        TableChild.FieldsVirtual & " "
                    End If
                End If


                sFromTbl = " FROM " & TableNameChild

                sWhere = ""


                ' The parent's string key is looked up fresh for each query and passed through
                ' ToSave before it is placed in the clause.
                Dim chr1sql1 As String = GetStringIdValue()
                If chr1sql1.Length > 0 Then
                    sWhere = " WHERE (" & _
                    (IIf(bNoData, " 1=0 ", (IdFieldSTR12_v.ToString & "=" & ToSave(chr1sql1)))) & ") "
                Else
                    ' An empty string key gives no rows, whatever bNoData says.
                    sWhere = " WHERE (1=0) "
                End If

                If TableChild.Filter.Length > 0 Then
                    ' sWhere always contains WHERE at this point, so the filter is always joined
                    ' with AND.
                    sWhere = _
                    sWhere & _
                    IIf(sWhere.Contains("WHERE"), " AND ", " WHERE ") & _
                    " (" & _
                    TableChild.Filter & _
                    ") "
                End If

                sExFld = ""
                sExTbl = ""

                sExRel = ""

                ' The join is added only when all three extender parts are set; with any one
                ' missing the child query stays single-table.
                If TableChild.Extender.FieldList.Length > 0 And _
                   TableChild.Extender.TableName.Length > 0 And _
                   TableChild.Extender.Relation.Length > 0 Then

                    sExFld = "," & TableChild.Extender.FieldList
                    sExTbl = "," & TableChild.Extender.TableName


                    sExRel = " AND " & TableChild.Extender.Relation


                End If

                SqlChild = sFieldList & sExFld & sFromTbl & sExTbl & sWhere & sExRel & TableChild.GetOrder

            End If
        Else

            If TableNameChild.Length > 0 And IdFieldChild.Length > 0 Then
                sFieldList = "SELECT " & TableNameChild & ".* "


                If TableChild.FieldList.Length > 0 Then
                    sFieldList = "SELECT " & TableChild.FieldList & "  "
                End If

                If TableChild.FieldsVirtual IsNot Nothing Then
                    If TableChild.FieldsVirtual.Length > 0 Then
                        sFieldList = sFieldList & _
                        (IIf(sFieldList.Length > 0, ",", " ")) & _
                        TableChild.FieldsVirtual & " "
                    End If
                End If


                sFromTbl = " FROM " & TableNameChild

                sWhere = ""


                ' Integer mode matches the child column directly against IdCur, or uses 1=0 for an
                ' empty result.
                sWhere = " WHERE (" & _
                (IIf(bNoData, " 1=0 ", (IdFieldChild.ToString & "=" & IdCur.ToString))) & ") "

                If TableChild.Filter.Length > 0 Then
                    sWhere = _
                    sWhere & _
                    IIf(sWhere.Contains("WHERE"), " AND ", " WHERE ") & _
                    " (" & _
                    TableChild.Filter & _
                    ") "
                End If

                sExFld = ""
                sExTbl = ""

                sExRel = ""

                If TableChild.Extender.FieldList.Length > 0 And _
                   TableChild.Extender.TableName.Length > 0 And _
                   TableChild.Extender.Relation.Length > 0 Then

                    sExFld = "," & TableChild.Extender.FieldList
                    sExTbl = "," & TableChild.Extender.TableName


                    sExRel = " AND " & TableChild.Extender.Relation


                End If

                SqlChild = sFieldList & sExFld & sFromTbl & sExTbl & sWhere & sExRel & TableChild.GetOrder

            End If

        End If


    End Function
    ''' <summary>
    ''' Dispatches by relation mode. In integer mode both branches raise BeforeFetchChildData and
    ''' AfterFetchChildData around the load, the IdCur=0 branch with an empty result.
    ''' </summary>
    Private Sub FetchChildData()
        If bIsStringRela Then
            FetchChildData2()
        Else
            Dim sSql As String

            ' Integer mode needs both the child table and the child key column; otherwise the
            ' child data is left as it is.
            If TableNameChild.Length > 0 And IdFieldChild.Length > 0 Then
                If IdCur > 0 Then

                    RaiseEvent BeforeFetchChildData()

                    sSql = SqlChild(False)
                    CurSqlChild_v = sSql
                    oBsChild.DataSource = openQuery(sSql, oDataManager.ConnString)


                    RaiseEvent AfterFetchChildData()

                Else

                    RaiseEvent BeforeFetchChildData()

                    sSql = SqlChild(True)
                    CurSqlChild_v = sSql
                    oBsChild.DataSource = openQuery(sSql, oDataManager.ConnString)

                    RaiseEvent AfterFetchChildData()


                End If
            End If


        End If
    End Sub
    ''' <summary>
    ''' String-relation counterpart of FetchChildData. It needs the child table and both string
    ''' columns.
    ''' </summary>
    Private Sub FetchChildData2()
        Dim sSql As String

        If TableNameChild.Length > 0 And IdFieldSTR11_v.Length > 0 And IdFieldSTR12_v.Length > 0 Then
            If IdCur > 0 Then

                RaiseEvent BeforeFetchChildData()

                sSql = SqlChild(False)
                CurSqlChild_v = sSql
                oBsChild.DataSource = openQuery(sSql, oDataManager.ConnString)


                RaiseEvent AfterFetchChildData()

            Else

                RaiseEvent BeforeFetchChildData()

                sSql = SqlChild(True)
                CurSqlChild_v = sSql
                oBsChild.DataSource = openQuery(sSql, oDataManager.ConnString)

                RaiseEvent AfterFetchChildData()


            End If
        End If
    End Sub


    ReadOnly Property CurSqlChild() As String
        Get
            Return CurSqlChild_v
        End Get
    End Property

    ''' <summary>
    ''' Binds a parent-only source. It checks ValidCo, ensures a data manager exists, stores the
    ''' source, table and key, and loads through SetAll5IDs. With TopParentAtInitial it then moves
    ''' to the top key, which runs a second full refresh.
    ''' </summary>
    Sub SetPARENT(ByRef oB As BindingSource, ByVal Tbl As String, Optional ByVal KeyFld As String = "hID")

        Dim bValidCo As Boolean = False

        ' IIf evaluates both arguments, so ValidCo is read even when ValidCoSupported is False.
        bValidCo = IIf(ValidCoSupported, SystemData.Company.Master.ValidCo, True)

        If bValidCo Then

            ' From now on ApplyChanges is allowed to reload.
            bApplyChanges = True

            ' A manager is built from BusinessData.Master only when none exists. Calling a
            ' SetConnString overload before binding selects a different database.
            If oDataManager Is Nothing Then
                SetConnString()
            End If

            oBS_v = oB
            TableName_v = Tbl
            IdField_v = KeyFld


            SetAll5IDs()

            If TopParentAtInitial Then
                Me.GotoTop()
            End If

        Else
            If Me.Parent Is Nothing Then
            Else
                ' The hosting form is closed only when its base type is the active form's type or
                ' the oFormBase type.
                If (Form.ActiveForm IsNot Nothing AndAlso Me.Parent.GetType.BaseType Is Form.ActiveForm.GetType) OrElse _
                Me.Parent.GetType.BaseType Is (New oFormBase).GetType Then
                    Dim pF As Form = Me.Parent
                    pF.Close()
                    ' The explanation box is shown only when SystemData.Master.z_user is True.
                    If SystemData.Master.z_user Then
                        MessageBox.Show( _
                            "Closing this Form due to Me.ValidCoSupported = True" & vbCrLf & _
                            "And SystemData.Company.Master.ValidCo = " & SystemData.Company.Master.ValidCo.ToString, _
                            "RecNavigator.SetParent()")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as SetPARENT, and also stores the child source, table and integer key column.
    ''' bIsStringRela is not reset here.
    ''' </summary>
    Sub SetParentCHILD(ByVal oB As BindingSource, ByVal Tbl As String, ByVal KeyFld As String, _
                       ByVal oB2 As BindingSource, ByVal Tbl2 As String, Optional ByVal KeyFld2 As String = "")

        Dim bValidCo As Boolean = False

        bValidCo = IIf(ValidCoSupported, SystemData.Company.Master.ValidCo, True)

        If bValidCo Then

            bApplyChanges = True

            If oDataManager Is Nothing Then
                SetConnString()
            End If

            oBS_v = oB
            TableName_v = Tbl
            IdField_v = KeyFld

            oBsChild_v = oB2
            TableNameChild_v = Tbl2
            IdFieldChild_v = KeyFld2
            ' An empty child key name falls back to the parent key name.
            If Not IdFieldChild_v.Length > 0 Then IdFieldChild_v = IdField_v

            SetAll5IDs()

            If TopParentAtInitial Then
                Me.GotoTop()
            End If

        Else

            If Me.Parent Is Nothing Then
            Else
                If (Form.ActiveForm IsNot Nothing AndAlso Me.Parent.GetType.BaseType Is Form.ActiveForm.GetType) OrElse _
                Me.Parent.GetType.BaseType Is (New oFormBase).GetType Then
                    Dim pF As Form = Me.Parent
                    pF.Close()
                    If SystemData.Master.z_user Then
                        MessageBox.Show( _
                            "Closing this Form due to Me.ValidCoSupported = True" & vbCrLf & _
                            "And SystemData.Company.Master.ValidCo = " & SystemData.Company.Master.ValidCo.ToString, _
                            "RecNavigator.SetParentChild()")
                    End If

                End If

            End If

        End If

    End Sub

    Dim bApplyChanges As Boolean = False
    ''' <summary>
    ''' Reloads bounds, parent and child data for the current key and refreshes the buttons. It does
    ''' nothing until a Set method has bound data. Unlike SetAll5IDs, it raises no navigation events
    ''' and does not update the info panel, go-to box or range label.
    ''' </summary>
    Public Sub ApplyChanges()

        If Not bApplyChanges Then Exit Sub

        Dim bValidCo As Boolean = False

        bValidCo = IIf(ValidCoSupported, SystemData.Company.Master.ValidCo, True)

        If bValidCo Then

            If TableName.Length > 0 And IdField.Length > 0 Then

                If Not (IdCur > 0) Then
                    StoreTopAndBottom()
                    IdCur_v = IdBottom_v
                    FetchCurParentData()
                    StorePrevAndNext()

                Else
                    StoreTopAndBottom()
                    FetchCurParentData()
                    StorePrevAndNext()
                End If

                FetchChildData()

                Me.DeRefresh()

            End If
        Else
            If Me.Parent Is Nothing Then
            Else
                If (Form.ActiveForm IsNot Nothing AndAlso Me.Parent.GetType.BaseType Is Form.ActiveForm.GetType) OrElse _
                Me.Parent.GetType.BaseType Is (New oFormBase).GetType Then
                    Dim pF As Form = Me.Parent
                    pF.Close()
                    If SystemData.Master.z_user Then
                        MessageBox.Show( _
                            "Closing this Form due to Me.ValidCoSupported = True" & vbCrLf & _
                            "And SystemData.Company.Master.ValidCo = " & _
                            SystemData.Company.Master.ValidCo.ToString, _
                            "RecNavigator.SetParentChild()")
                    End If

                End If

            End If

        End If

    End Sub


    ''' <summary>
    ''' String-relation variant of SetParentCHILD. The child is linked through a string column of
    ''' the parent row read by GetStringIdValue. The integer child key field is not set here.
    ''' </summary>
    Sub SetParentCHILDStringID(ByVal oB As BindingSource, ByVal Tbl As String, ByVal KeyFld As String, ByVal KeyFldStr1 As String, _
                               ByVal oB2 As BindingSource, ByVal Tbl2 As String, Optional ByVal KeyFldStr2 As String = "")
        Dim bValidCo As Boolean = False

        bValidCo = IIf(ValidCoSupported, SystemData.Company.Master.ValidCo, True)

        ' The flag is set before the ValidCo check, so it stays True even when the form is closed.
        bIsStringRela = True
        If bValidCo Then

            bApplyChanges = True

            If oDataManager Is Nothing Then
                SetConnString()
            End If

            oBS_v = oB
            TableName_v = Tbl
            IdField_v = KeyFld
            IdFieldSTR11_v = KeyFldStr1

            oBsChild_v = oB2
            TableNameChild_v = Tbl2
            IdFieldSTR12_v = KeyFldStr2
            ' An empty child column name falls back to the parent's string column name.
            If Not KeyFldStr2.Length > 0 Then IdFieldSTR12_v = IdFieldSTR11_v

            SetAll5IDs()

            If TopParentAtInitial Then
                Me.GotoTop()
            End If

        Else

            If Me.Parent Is Nothing Then
            Else
                If (Form.ActiveForm IsNot Nothing AndAlso Me.Parent.GetType.BaseType Is Form.ActiveForm.GetType) OrElse _
                Me.Parent.GetType.BaseType Is (New oFormBase).GetType Then
                    Dim pF As Form = Me.Parent
                    pF.Close()
                    If SystemData.Master.z_user Then
                        MessageBox.Show( _
                            "Closing this Form due to Me.ValidCoSupported = True" & vbCrLf & _
                            "And SystemData.Company.Master.ValidCo = " & SystemData.Company.Master.ValidCo.ToString _
                            , "RecNavigator.SetParentChild()")
                    End If

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Moves to a typed key only if a row with that key passes the parent filter. Example with keys
    ''' 3, 7, 9: entering 5 gives COUNT 0, so the box reverts to IdCur and the label shows "No
    ''' record 5".
    ''' </summary>
    Sub GotoID(ByVal KeyValue As Int32)

        If TableName.Length > 0 AndAlso IdField.Length > 0 Then


            Dim sSql As String


            Dim v1 As Int32 = 0

            sSql = "SELECT COUNT(" & IdField & ") FROM " & TableName

            sSql = sSql & " WHERE " & IdField & "=" & KeyValue.ToString

            sSql = sSql & IIf(TableParent.Filter.Length > 0, " AND (" & TableParent.Filter & ") ", "")


            v1 = Val(runScalar(sSql, oDataManager.ConnString))

            ' A match clears the status bar message and runs a full SetAll5IDs for the new key.
            If v1 > 0 Then
                HisabSys.SystemData.HisabStatusBar.SetMsgText("", False)
                Me.IdCur_v = KeyValue
                SetAll5IDs()
                txtGoTo.SelectionLength = txtGoTo.Text.Length
            Else
                txtGoTo.Text = IdCur.ToString
                txtGoTo.SelectionLength = txtGoTo.Text.Length
                lblDisplay.Text = "No record " & KeyValue.ToString
                HisabSys.SystemData.HisabStatusBar.SetMsgText("No record present by KeyValue " & KeyValue.ToString, False)
            End If


        End If

    End Sub

    Dim TopParentAtInitial_v As Boolean = False
    <Description("Start Initially by setting GoTop of the parent data."), DefaultValue(False)>
    Public Property TopParentAtInitial() As Boolean
        Get
            Return TopParentAtInitial_v
        End Get
        Set(ByVal value As Boolean)
            TopParentAtInitial_v = value
        End Set
    End Property

    ''' <summary>
    ''' Enter, character code 13, which equals Keys.Enter, jumps to the typed key. An empty box is
    ''' ignored.
    ''' </summary>
    Private Sub txtGoTo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGoTo.KeyPress
        If txtGoTo.Text.Trim.Length > 0 Then

            If Asc(e.KeyChar) = Keys.Enter Then
                GotoID(Val(txtGoTo.Text.Trim))

            End If
        End If

    End Sub

    ''' <summary>
    ''' End and Home jump to the bottom and top keys; Up/PageUp and Down/PageDown go to the stored
    ''' neighbour. At either end the neighbour is 0, so GotoID(0) reports "No record 0" unless a row
    ''' with key 0 exists.
    ''' </summary>
    Private Sub txtGoTo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGoTo.KeyUp

        If e.KeyValue = Keys.End Then

            txtGoTo.Text = IdBottom.ToString
            GotoID(Val(txtGoTo.Text.Trim))

        ElseIf e.KeyValue = Keys.Home Then
            txtGoTo.Text = IdTop.ToString
            GotoID(Val(txtGoTo.Text.Trim))
        ElseIf e.KeyValue = Keys.PageUp Or e.KeyValue = Keys.Up Then
            txtGoTo.Text = IdPrev.ToString
            GotoID(Val(txtGoTo.Text.Trim))
        ElseIf e.KeyValue = Keys.PageDown Or e.KeyValue = Keys.Down Then
            txtGoTo.Text = IdNext.ToString
            GotoID(Val(txtGoTo.Text.Trim))

        End If
    End Sub

    ''' <summary>
    ''' Uses the stored IdTop; SetAll5IDs then re-reads the bounds around it.
    ''' </summary>
    Sub GotoTop()

        Me.IdCur_v = IdTop
        SetAll5IDs()
    End Sub
    Sub GotoBottom()

        Me.IdCur_v = IdBottom
        SetAll5IDs()
    End Sub

    ''' <summary>
    ''' At the top IdPrev is 0, so IdCur becomes 0 and SetAll5IDs moves to the bottom key. btnPrev
    ''' is disabled there, so this path comes only from direct calls.
    ''' </summary>
    Sub GotoPrev()

        Me.IdCur_v = IdPrev
        SetAll5IDs()
    End Sub

    ''' <summary>
    ''' At the bottom IdNext is 0, so SetAll5IDs falls back to the bottom key and the record stays
    ''' the same.
    ''' </summary>
    Sub GotoNext()

        Me.IdCur_v = IdNext
        SetAll5IDs()
    End Sub

    Dim CurChildRecPosition_v As String = "Total: 0/0"
    Public ReadOnly Property CurChildRecPosition As String
        Get
            Return CurChildRecPosition_v
        End Get
    End Property
    ''' <summary>
    ''' Formats the child position, for example "Total: 3/5" at position 2 of 5 rows, and "Total:
    ''' 0/0" when the list is empty. The text is copied to TableChild.RecPositionLabel when one is
    ''' set.
    ''' </summary>
    Private Sub StoreCurChildRecPosition()
        CurChildRecPosition_v = "Total: 0/0"
        If oBsChild.Count > 0 Then
            CurChildRecPosition_v = "Total: " & (oBsChild.Position + 1).ToString & "/" & oBsChild.Count.ToString
        End If

        If TableChild.RecPositionLabel Is Nothing Then
        Else
            TableChild.RecPositionLabel.Text = Me.CurChildRecPosition
        End If
    End Sub

    ''' <summary>
    ''' Field initialisers run before the constructor body, so this object already exists when the
    ''' constructor reads its FontSize and ForeColor for lblDisplay.
    ''' </summary>
    Dim DisplayCounter_v As New DisplayCounter(lblDisplay)
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public Property DisplayCounter() As DisplayCounter
        Get
            Return DisplayCounter_v
        End Get
        Set(ByVal value As DisplayCounter)
            DisplayCounter_v = value
            Me.Refresh()
        End Set

    End Property

    ''' <summary>
    ''' The four button handlers map directly to the Goto methods; each ends in a full SetAll5IDs.
    ''' </summary>
    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrev.Click
        GotoPrev()
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        GotoNext()
    End Sub

    Private Sub btnBottom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBottom.Click
        GotoBottom()
    End Sub

    Private Sub btnTop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTop.Click
        GotoTop()
    End Sub
    ''' <summary>
    ''' Fires on every reload and edit of the child list, so the position text follows the row
    ''' count.
    ''' </summary>
    Private Sub oBsChild_v_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles oBsChild_v.ListChanged
        StoreCurChildRecPosition()
    End Sub

    Private Sub oBsChild_v_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oBsChild_v.PositionChanged
        StoreCurChildRecPosition()
    End Sub

    ''' <summary>
    ''' Shared styling source for the four navigation buttons. The constructor subscribes to
    ''' ButtonsChanged on this initial instance.
    ''' </summary>
    Dim ButtonAll_v As New ButtonAll
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public Property ButtonAll() As ButtonAll
        Get
            Return ButtonAll_v
        End Get
        Set(ByVal value As ButtonAll)
            ButtonAll_v = value
            Me.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Copies font, flat-appearance colours, border size, flat style and colours from ButtonAll to
    ''' all four buttons.
    ''' </summary>
    Private Sub ButtonAllChanged()

        btnTop.Font = ButtonAll.Font()
        btnPrev.Font = ButtonAll.Font()
        btnNext.Font = ButtonAll.Font()
        btnBottom.Font = ButtonAll.Font()


        With btnTop.FlatAppearance
            .BorderColor = ButtonAll.FlatBorderColor
            .BorderSize = ButtonAll.FlatBorderSize
            .CheckedBackColor = ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = ButtonAll.FlatMouseOverBackColor
        End With


        With btnPrev.FlatAppearance
            .BorderColor = ButtonAll.FlatBorderColor
            .BorderSize = ButtonAll.FlatBorderSize
            .CheckedBackColor = ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = ButtonAll.FlatMouseOverBackColor
        End With


        With btnNext.FlatAppearance
            .BorderColor = ButtonAll.FlatBorderColor
            .BorderSize = ButtonAll.FlatBorderSize
            .CheckedBackColor = ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = ButtonAll.FlatMouseOverBackColor
        End With


        With btnBottom.FlatAppearance
            .BorderColor = ButtonAll.FlatBorderColor
            .BorderSize = ButtonAll.FlatBorderSize
            .CheckedBackColor = ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = ButtonAll.FlatMouseOverBackColor
        End With


        btnTop.FlatStyle = ButtonAll.FlatStyle
        btnPrev.FlatStyle = ButtonAll.FlatStyle
        btnNext.FlatStyle = ButtonAll.FlatStyle
        btnBottom.FlatStyle = ButtonAll.FlatStyle

        btnTop.BackColor = ButtonAll.BackColor
        btnPrev.BackColor = ButtonAll.BackColor
        btnNext.BackColor = ButtonAll.BackColor
        btnBottom.BackColor = ButtonAll.BackColor

        btnTop.ForeColor = ButtonAll.ForeColor
        btnPrev.ForeColor = ButtonAll.ForeColor
        btnNext.ForeColor = ButtonAll.ForeColor
        btnBottom.ForeColor = ButtonAll.ForeColor

    End Sub

#End Region

#Region " Control "

    ''' <summary>
    ''' With a transparent background, the control paints its parent's look behind itself:
    ''' ByParent.FillImage at run time, ByParent.FillColor in the designer. Other background colours
    ''' are left to the base painting.
    ''' </summary>
    Private Sub RecNavigator_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If Not Me.Visible Then Exit Sub
        If Me.BackColor = Color.Transparent Then

            If Not DesignMode Then
                HisabSys.ZENVAREX.ByParent.FillImage(Me, e)
            Else
                HisabSys.ZENVAREX.ByParent.FillColor(Me, e)
            End If


        End If


    End Sub

    ''' <summary>
    ''' Hidden from the property grid. The setter discards the value, so the control's font cannot
    ''' be changed through this property.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As Font)

        End Set
    End Property
    ''' <summary>
    ''' The setter discards the value. Because the property Shadows the base one, code holding the
    ''' control as a plain Control still reaches the base Enabled.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Hidden from the property grid but still passes reads and writes to the base Text.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Docking set through this type is ignored, so the control keeps its own Size and Location.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property Dock() As Global.System.Windows.Forms.DockStyle
        Get
            Return MyBase.Dock
        End Get
        Set(ByVal value As Global.System.Windows.Forms.DockStyle)

        End Set
    End Property

    ''' <summary>
    ''' Assignments through this type are discarded; the Paint handler supplies the transparent look
    ''' instead.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property BackgroundImage() As Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(ByVal value As Image)

        End Set
    End Property
    <Browsable(False)>
    Public Shadows Property BackgroundImageLayout() As ImageLayout
        Get
            Return MyBase.BackgroundImageLayout
        End Get
        Set(ByVal value As ImageLayout)

        End Set
    End Property

    <Browsable(False)>
    Public Shadows Property MaximumSize() As Size
        Get
            Return MyBase.MaximumSize
        End Get
        Set(ByVal value As Size)

        End Set
    End Property

    <Browsable(False)>
    Public Shadows Property MinimumSize() As Size
        Get
            Return MyBase.MinimumSize
        End Get
        Set(ByVal value As Size)

        End Set
    End Property

    <Browsable(False)>
    Public Shadows Property CausesValidation() As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    <Browsable(False)>
    Public Shadows Property UseWaitCursor() As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    <Browsable(False)>
    Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
        Get
            Return MyBase.ImeMode
        End Get
        Set(ByVal value As System.Windows.Forms.ImeMode)

        End Set
    End Property

    <Browsable(False)>
    Public Shadows Property Margin() As Padding
        Get
            Return MyBase.Margin
        End Get
        Set(ByVal value As Padding)

        End Set
    End Property
    <Browsable(False)>
    Public Shadows Property Padding() As Padding
        Get
            Return MyBase.Padding
        End Get
        Set(ByVal value As Padding)

        End Set
    End Property
    <Browsable(False)>
    Public Shadows Property RightToLeft() As RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(ByVal value As RightToLeft)

        End Set
    End Property

    ''' <summary>
    ''' Defaults to Transparent, which makes the Paint handler fill the background from the parent.
    ''' </summary>
    Dim BackColor_v As Color = Color.Transparent

    <DefaultValue(GetType(Color), "Transparent")>
    Public Overrides Property BackColor() As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As Color)
            ' Invalidate runs only on a real colour change, so repeated assignments do not trigger
            ' repaints.
            If (BackColor_v = value) Then Exit Property

            BackColor_v = value
            Me.Invalidate()
        End Set
    End Property


#End Region

End Class
End Namespace
