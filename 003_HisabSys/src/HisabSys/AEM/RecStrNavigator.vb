' Provides a record navigator control for a WinForms data entry form. It caches every key of a
' parent table, in a chosen order, in a list whose index 0 is an empty placeholder, and moves a
' current index through that list with Top, Prev, Next and Bottom buttons, a go-to box and the
' arrow and paging keys. Each move goes through SetAll5IDs, which raises a cancellable
' BeforeNavigation, reloads the parent BindingSource with the current row and the child
' BindingSource with its matching rows, then raises AfterNavigation and refreshes the buttons and
' display. SetPARENT or SetParentCHILD must be called first: they build the data manager if
' needed, fill the key list and make the first move. The linked add/edit controller calls
' ReadyOnAdd, GoAfterAdd, GoAfterDelete and ReadyDataOnCancel to keep the list and the bound data
' in step with its edits.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports HisabSys.Controls
Imports Label = System.Windows.Forms.Label

Namespace HisabSys.AEM

''' <summary>
''' DefaultEvent makes AfterNavigation the event a designer double click wires up, and
''' DefaultProperty makes AEM_Ref the property selected first in the property grid.
''' </summary>
<DesignerAttribute(GetType(HisabSys.AEM.RecStrNaviDesigner)), _
DefaultProperty("AEM_Ref"), _
DefaultEvent("AfterNavigation"), _
Description("The BindingSource Data Navigator String used by Soldalix Systems Pvt."), _
ToolboxBitmap(GetType(System.Windows.Forms.FlowLayoutPanel)), _
ToolboxItem(True), _
ToolboxItemFilter("System.Windows.Forms")> Public Class RecStrNavigator
    Inherits Control

    ''' <summary>
    ''' WithEvents lets the Click handlers further down attach to these buttons through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents btnTop As New System.Windows.Forms.Button
    Private WithEvents btnPrev As New System.Windows.Forms.Button
    Private WithEvents btnNext As New System.Windows.Forms.Button
    Private WithEvents btnBottom As New System.Windows.Forms.Button
    ''' <summary>
    ''' Shows the current list index, not a key value; Enter or the navigation keys pressed here
    ''' jump to an index.
    ''' </summary>
    Private WithEvents txtGoTo As New HisabSys.Controls.TxtBox
    ''' <summary>
    ''' Shows the top and bottom list indexes, e.g. "1 - 3". With ShowTotalRecCounter on, its status
    ''' bar text also carries the row total.
    ''' </summary>
    Private WithEvents lblDisplay As New HisabSys.Controls.LabelSp

    ''' <summary>
    ''' Field initializers, including ButtonAll_v and DisplayCounter_v, run before this body, so the
    ''' ButtonAll and DisplayCounter settings read below already exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        With btnTop
            ' Each button is 74 by 30 pixels with a 3 pixel gap and is placed from the right edge
            ' of the one before, giving x = 0, 77, 154 and 231.
            .Location = New System.Drawing.Point(0, 0)

            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = System.Drawing.Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor

            .Size = New System.Drawing.Size(74, 30)
            .Text = "&Top"
        End With

        With btnPrev
            .Location = New System.Drawing.Point(btnTop.Width + 3, 0)

            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = System.Drawing.Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor

            .Size = New System.Drawing.Size(74, 30)
            .Font = Me.Font
            .Text = "&Prev"
        End With

        With btnNext
            .Location = New System.Drawing.Point(btnPrev.Location.X + btnPrev.Width + 3, 0)

            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = System.Drawing.Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor

            .Size = New System.Drawing.Size(74, 30)
            .Text = "&Next"
        End With

        With btnBottom
            .Location = New System.Drawing.Point(btnNext.Location.X + btnNext.Width + 3, 0)

            .Font = Me.ButtonAll.Font
            .FlatStyle = Me.ButtonAll.FlatStyle
            .FlatAppearance.BorderColor = System.Drawing.Color.Gray
            .BackColor = Me.ButtonAll.BackColor
            .ForeColor = Me.ButtonAll.ForeColor

            .Size = New System.Drawing.Size(74, 30)
            .Text = "&Bottom"
        End With

        Me.Controls.Add(btnTop)
        Me.Controls.Add(btnPrev)
        Me.Controls.Add(btnNext)
        Me.Controls.Add(btnBottom)

        'setting txtGoTo
        With txtGoTo
            ' The go-to box follows the Bottom button at x = 231 + 74 + 3 = 308.
            .Location = New System.Drawing.Point(btnBottom.Location.X + btnBottom.Width + 3, 0)
            .Font = New Font(Me.Font.Name, 8, FontStyle.Regular)
            .Size = New System.Drawing.Size(74, 30)
            .ForeColor = Color.Brown
            .NextKeySupport = False
            .TextSelectionType.SelectionType = TextSelectionType.eTextSelectTyp.ExactOrFull
            .AEM.Support = eAEMSupport.NoSupport
        End With
        Me.Controls.Add(txtGoTo)

        'setting lblDisplay
        With lblDisplay
            .Size = New System.Drawing.Size(74, 15)
            .Font = New Font("Arial Narrow", Me.DisplayCounter.FontSize, FontStyle.Regular)
            .ForeColor = Me.DisplayCounter.ForeColor
            ' Sits directly under the go-to box and shares its x position.
            .Location = New System.Drawing.Point(txtGoTo.Location.X, txtGoTo.Location.Y + txtGoTo.Height)
            .Text = "<<  >>"
            .TextAlign = ContentAlignment.TopCenter
        End With

        Me.Controls.Add(lblDisplay)

        ' 4 * 74 + 12 = 308 covers the four buttons and their three 3 pixel gaps (305). The height
        ' matches one button.
        Me.Size = New System.Drawing.Size((btnTop.Width * 4) + 12, 30)

        ' The With blocks above copy ButtonAll values only once; this subscription keeps the
        ' buttons' font, flat style and colors in step with later ButtonAll changes.
        AddHandler Me.ButtonAll.ButtonsChanged, AddressOf Me.ButtonAllChanged

        ' Sets the first button states from the default indexes, before any table is bound.
        NavRefresh()

    End Sub

    ''' <summary>
    ''' When disposing is True, the linked controller, the info panel and the ButtonAll settings are
    ''' disposed along with this control. The references are cleared on both paths, so a second call
    ''' finds them Nothing.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If AEM_Ref_v IsNot Nothing Then AEM_Ref_v.Dispose()
            If ShowInfo_v IsNot Nothing Then ShowInfo_v.Dispose()
            If ButtonAll_v IsNot Nothing Then ButtonAll_v.Dispose()
        End If

        AEM_Ref_v = Nothing
        ShowInfo_v = Nothing
        ButtonAll_v = Nothing

        MyBase.Dispose(disposing)
    End Sub

    <DefaultValue(GetType(oAddEditModeController), "Nothing")> _
    Public Property AEM_Ref() As oAddEditModeController
        Get
            Return Me.AEM_Ref_v
        End Get
        Set(ByVal value As oAddEditModeController)
            ' AssignMyNavigator(Me) hands the controller a reference back to this navigator.
            ' Assigning Nothing skips that call.
            Me.AEM_Ref_v = value
            If Me.AEM_Ref_v IsNot Nothing Then Me.AEM_Ref_v.AssignMyNavigator(Me)
        End Set
    End Property
    Private AEM_Ref_v As oAddEditModeController = Nothing

    Public ReadOnly Property IdCur() As String
        Get
            Return IdCur_v
        End Get
    End Property
    ''' <summary>
    ''' Key string of the current record, taken from the key list. It is empty until a table is
    ''' bound, and when empty, SetAll5IDs falls back to IdBottom.
    ''' </summary>
    Private IdCur_v As String = ""

    Public ReadOnly Property IdPrev() As String
        Get
            Return IdPrev_v
        End Get
    End Property
    ''' <summary>
    ''' Key at the previous list index. At the first record that index is the placeholder 0, so this
    ''' reads as an empty string.
    ''' </summary>
    Private IdPrev_v As String = ""

    Public ReadOnly Property IdNext() As String
        Get
            Return IdNext_v
        End Get
    End Property
    ''' <summary>
    ''' Key at the next list index. Past the last record, getNextIndx wraps to 0, so this reads as
    ''' an empty string.
    ''' </summary>
    Private IdNext_v As String = ""

    Public ReadOnly Property IdTop() As String
        Get
            Return IdTop_v
        End Get
    End Property
    ''' <summary>
    ''' Key at index 1, the first real record in list order.
    ''' </summary>
    Private IdTop_v As String = ""

    Public ReadOnly Property IdBottom() As String
        Get
            Return IdBottom_v
        End Get
    End Property
    ''' <summary>
    ''' Key at the last index: the last record in list order, and the one a fresh load starts on.
    ''' </summary>
    Private IdBottom_v As String = ""

    <Description("Parent Table Name, sets internally by SetPARENT() or SetParentCHILD()")> _
    Public ReadOnly Property TableName() As String
        Get
            Return TableName_v
        End Get
    End Property
    Private TableName_v As String

    <Description("Parent Key or ID Field, sets internally by SetPARENT() or SetParentCHILD() ")> _
    Public ReadOnly Property IdField() As String
        Get
            Return IdField_v
        End Get
    End Property
    Private IdField_v As String

    ''' <summary>
    ''' SetPARENT and SetParentCHILD replace this with the caller's BindingSource. Because the field
    ''' is WithEvents, that assignment moves the DataSourceChanged handler to the new object.
    ''' </summary>
    Private WithEvents oBS_v As New System.Windows.Forms.BindingSource
    <Browsable(False)> _
   Public ReadOnly Property oBS() As System.Windows.Forms.BindingSource
        Get
            Return oBS_v
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property oBsChild() As System.Windows.Forms.BindingSource
        Get
            Return oBsChild_v
        End Get
    End Property
    ''' <summary>
    ''' Replaced by the caller's child BindingSource in SetParentCHILD. WithEvents moves the
    ''' ListChanged and PositionChanged handlers with it.
    ''' </summary>
    Private WithEvents oBsChild_v As New System.Windows.Forms.BindingSource


    <Description("Child Table Name, sets internally by SetParentCHILD()")> _
    Public ReadOnly Property TableNameChild() As String
        Get
            Return TableNameChild_v
        End Get
    End Property
    Private TableNameChild_v As String = ""


    <Description("Child Key or ID Field, sets internally by SetParentCHILD()")> _
    Public ReadOnly Property IdFieldChild() As String
        Get
            Return IdFieldChild_v
        End Get
    End Property
    Private IdFieldChild_v As String = ""

    <Description("True - Beginning of the record.")> _
    Public ReadOnly Property Bof() As Boolean
        Get
            Return Bof_v
        End Get
    End Property
    ''' <summary>
    ''' Set in the AfterNavigation handler by comparing key strings, not indexes.
    ''' </summary>
    Private Bof_v As Boolean

    <Description("True - End of the record.")> _
    Public ReadOnly Property Eof() As Boolean
        Get
            Return Eof_v
        End Get
    End Property
    Private Eof_v As Boolean

    ''' <summary>
    ''' Setting Cancel on BeforeNavigation's argument stops SetAll5IDs from loading the record, but
    ''' the button and display refresh still run.
    ''' </summary>
    Public Event BeforeNavigation(ByVal e As CancelEventArgs)
    ''' <summary>
    ''' The Cancel flag of AfterNavigation's argument is not read after the event is raised.
    ''' </summary>
    Public Event AfterNavigation(ByVal e As CancelEventArgs)

    Public Event AfterCallCancel()
    Private Event AfterIdCurChange()
    Public Event BeforeFetchChildData()
    Public Event AfterFetchChildData()
    ''' <summary>
    ''' ReadyOnAdd raises this with a ByRef sKeyValStr built from "null", so a handler can set
    ''' cKeyValue to the key the new record should get.
    ''' </summary>
    Public Event AddKeyValue(ByRef cKeyVal As sKeyValStr)

    ''' <summary>
    ''' Handles this control's own AfterNavigation. With an empty table, IdCur, IdTop and IdBottom
    ''' are all empty strings, so Bof and Eof both become True. It also builds the gau text and,
    ''' when ShowTotalRecCounter is on, recounts the table rows.
    ''' </summary>
    Private Sub RecNavigator_AfterNavigation(ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.AfterNavigation
        Bof_v = (IdCur = IdTop)
        Eof_v = (IdCur = IdBottom)

        ' Lists indexes, not keys; for the middle of three records it reads "[GAU] cur = 2 | Prev
        ' = 1 | Next = 3 | Top = 1 | Bottom = 3".
        gau_v = "[GAU] cur = " & nCurIndex.ToString & " | Prev = " & n_IdPrev.ToString & " | Next = " & n_IdNext.ToString & " | Top = " & n_IdTop.ToString & " | Bottom = " & n_IdBottom.ToString

        If Me.ShowTotalRecCounter Then Me.StoreTotRec()

    End Sub

    Public ReadOnly Property gau() As String
        Get
            Return gau_v
        End Get
    End Property
    Private gau_v As String = ""


    ''' <summary>
    ''' Enables the buttons from the indexes alone. Index 0 is the placeholder, so Prev and Next are
    ''' enabled only while their index is above 0: at the first record (1) Prev is 0, and at the
    ''' last one Next has wrapped to 0. Top is disabled on the top index and Bottom on the bottom
    ''' index.
    ''' </summary>
    Private Sub NavRefresh()

        btnTop.Enabled = (n_IdTop >= 0 And nCurIndex <> n_IdTop)
        btnBottom.Enabled = (n_IdBottom > 0 And Not (nCurIndex = n_IdBottom))
        btnPrev.Enabled = (n_IdPrev > 0)
        btnNext.Enabled = (n_IdNext > 0)

        ' With no rows bound, a linked controller is told to disable its edit and delete buttons;
        ' with rows, nothing is sent from here.
        If Not Me.oBS.Count > 0 Then
            If Me.AEM_Ref_v IsNot Nothing Then AEM_Ref_v.EditDelBtnsEnability(Me.oBS.Count > 0)
        End If

    End Sub

    ''' <summary>
    ''' Public way for other code to recompute the button states without reloading any data.
    ''' </summary>
    Public Sub DeRefresh()
        NavRefresh()
    End Sub


    ''' <summary>
    ''' True when the key list exists and holds at least one entry. After CollectAllIDs the
    ''' placeholder alone satisfies this, so it is True even for an empty table.
    ''' </summary>
    Private Function bValid() As Boolean

        bValid = False
        If Not oRec Is Nothing Then
            If oRec.Count > 0 Then bValid = True
        End If

    End Function

    ''' <summary>
    ''' Central step of every move: callers set nCurIndex and IdCur_v first, then call this to load
    ''' and show that record.
    ''' </summary>
    Private Sub SetAll5IDs()

        Dim cnmg As CancelEventArgs = New CancelEventArgs
        RaiseEvent BeforeNavigation(cnmg)

        If Not cnmg.Cancel Then

            ' Without a table name and key field nothing is fetched, but AfterNavigation is still
            ' raised.
            If Me.TableName.Length > 0 And Me.IdField.Length > 0 Then

                ' An empty IdCur, as on the first call after CollectAllIDs, starts on the bottom
                ' key; CollectAllIDs has already put nCurIndex on the bottom index.
                If Me.IdCur.ToString.Length > 0 Then
                    Me.FetchCurParentData()
                    ' StorePrevAndNext reads nCurIndex, so it runs once the index is settled. The
                    ' child fetch then uses the same IdCur.
                    StorePrevAndNext()
                Else
                    IdCur_v = IdBottom_v
                    Me.FetchCurParentData()
                    StorePrevAndNext()
                End If

                Me.FetchChildData()

            End If

            Dim cg As CancelEventArgs = New CancelEventArgs
            RaiseEvent AfterNavigation(cg)

        Else
            ' On cancel, the parent source gets an empty result (WHERE 1=0) only if it has no data
            ' source yet, so bound controls still find the table's columns.
            If Me.TableName.Length > 0 And Me.IdField.Length > 0 Then
                If oBS_v.DataSource Is Nothing Then
                    Dim sqlNone As String = "SELECT * FROM " & Me.TableName & " WHERE 1=0 "
                    oBS_v.DataSource = openQuery(sqlNone, oDataManager.ConnString)
                End If
            End If
        End If

        ' These three refreshes run whether or not the navigation was cancelled.
        NavRefresh()
        MkShowInfo()
        UpdateGoToTxt()

    End Sub

    ''' <summary>
    ''' Shows indexes, not keys: at the last of three records the box reads "3" and the label "1 -
    ''' 3".
    ''' </summary>
    Private Sub UpdateGoToTxt()

        txtGoTo.Text = nCurIndex.ToString
        lblDisplay.Text = n_IdTop.ToString & " - " & n_IdBottom.ToString

        If Me.ShowTotalRecCounter Then
            Dim sTipText As String = lblDisplay.StatusBarText
            sTipText = Nothing
            ' TotRec was just refreshed by StoreTotRec in the AfterNavigation handler, which runs
            ' before this inside SetAll5IDs.
            lblDisplay.StatusBarText = "Total records: " & Me.TotRec.ToString.Trim
        End If

    End Sub

    Public ReadOnly Property DataPath() As String
        Get
            Return DataPath_v
        End Get
    End Property
    Private DataPath_v As String = ""

    Public ReadOnly Property DataFileName() As String
        Get
            Return DataFileName_v
        End Get
    End Property
    Private DataFileName_v As String = ""
    ''' <summary>
    ''' Kept only to pass to the data manager constructor; no property exposes it.
    ''' </summary>
    Private DataFilePwd_v As String

    ''' <summary>
    ''' Both overloads end in oDataManager.OpenQuery(sql), so the query runs on the connection the
    ''' data manager was built with.
    ''' </summary>
    Private Function openQuery(ByVal sql As String, ByVal connString As String) As DataTable
        Return oDataManager.OpenQuery(sql)
    End Function

    Private Function openQuery(ByVal sql As String) As DataTable
        Return openQuery(sql, oDataManager.ConnString)
    End Function

    ''' <summary>
    ''' Returns the value from oDataManager.runScalar, called with the manager's own connection
    ''' string.
    ''' </summary>
    Private Function runScalar(ByVal sql As String, ByVal connString As String) As Object
        Return oDataManager.runScalar(sql, oDataManager.ConnString)
    End Function

    ''' <summary>
    ''' When True, SetPARENT and SetParentCHILD bind data only if SystemData.Company.Master.ValidCo
    ''' is True. When False, that check is skipped.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "True"), _
  Description("True - Data available when SystemData.Company.Master.ValidCo")> _
  Public Property ValidCoSupported() As Boolean
        Get
            Return ValidCoSupported_v
        End Get
        Set(ByVal value As Boolean)
            If ValidCoSupported_v = value Then Exit Property
            ValidCoSupported_v = value
        End Set
    End Property
    Private ValidCoSupported_v As Boolean = True

    ''' <summary>
    ''' Stores the connection settings and immediately builds the matching data manager, so every
    ''' later query goes to the new database.
    ''' </summary>
    Public Sub SetConnString(ByVal dataBaseTyp As eDataBaseTyp, ByVal dataPath As String, ByVal dataFileName As String, ByVal dataFilePwd As String)
        DataPath_v = dataPath
        ' Only MDB paths are passed through oLIB.AddBs; other types keep the path as given.
        If dataBaseTyp = eDataBaseTyp.MDB Then DataPath_v = oLIB.AddBs(dataPath)
        DataFileName_v = dataFileName
        DataFilePwd_v = dataFilePwd
        DataBaseType_v = dataBaseTyp
        Me.OnDataBaseTypeChanged()
    End Sub

    ''' <summary>
    ''' Uses the application-wide settings in BusinessData.Master. SetPARENT and SetParentCHILD call
    ''' this when no data manager exists yet.
    ''' </summary>
    Public Sub SetConnString()
        SetConnString(HisabSys.BusinessData.Master.DataBaseType, HisabSys.BusinessData.Master.DataPath, HisabSys.BusinessData.Master.DataFile, HisabSys.BusinessData.Master.DataFilePwd)
    End Sub

    ''' <summary>
    ''' Each read asks the data manager for a new connection object. Before any SetConnString call
    ''' it returns Nothing.
    ''' </summary>
    Friend ReadOnly Property Connection() As Object
        Get
            If Not oDataManager Is Nothing Then
                Return oDataManager.CreateConnection(oDataManager.ConnString)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property DataBaseType() As eDataBaseTyp
        Get
            Return DataBaseType_v
        End Get
    End Property
    Private DataBaseType_v As eDataBaseTyp

    ''' <summary>
    ''' Builds a new data manager for MDB, SQL Server or MySQL, passing False to each constructor.
    ''' Any other type leaves the current manager in place.
    ''' </summary>
    Private Sub OnDataBaseTypeChanged()
        Select Case Me.DataBaseType
            Case eDataBaseTyp.MDB : oDataManager = New DataManager.MDB(DataPath, DataFileName, DataFilePwd_v, False)
            Case eDataBaseTyp.SQLServer : oDataManager = New DataManager.SQL(DataPath, DataFileName, DataFilePwd_v, False)
            Case eDataBaseTyp.MySQL : oDataManager = New DataManager.MySQL(DataPath, DataFileName, DataFilePwd_v, False)
        End Select
    End Sub

    ''' <summary>
    ''' Declared as Object, so every call on it is late bound and a missing member fails only at run
    ''' time.
    ''' </summary>
    Private oDataManager As Object = Nothing

    ''' <summary>
    ''' Optional panel that MkShowInfo fills with the current keys and the Bof/Eof flags. Nothing
    ''' turns that display off.
    ''' </summary>
    <DefaultValue(GetType(System.Windows.Forms.Panel), "Nothing")> _
    Public Property InfoPanel() As System.Windows.Forms.Panel
        Get
            Return ShowInfo_v
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            ShowInfo_v = value
        End Set
    End Property
    Private ShowInfo_v As System.Windows.Forms.Panel = Nothing

    ''' <summary>
    ''' Disposes the controls in InfoPanel and adds seven new labels on every call, so the writes
    ''' through Controls(0) to Controls(6) reach the new labels. The pad widths line up the "="
    ''' signs.
    ''' </summary>
    Private Sub MkShowInfo()

        ' Without a panel the method returns before creating any label.
        If Me.InfoPanel Is Nothing Then Exit Sub

        Dim lblIdCur As Label = New Label, lblIdTop As Label = New Label
        Dim lblIdBottom As Label = New Label, lblIdPrev As Label = New Label
        Dim lblIdNext As Label = New Label, lblBof As Label = New Label
        Dim lblEof As Label = New Label

        With lblIdCur
            .AutoSize = True
            .Text = "IdCur"
            .ForeColor = Color.Red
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
            .Text = "Eof".PadRight(17) & "=  " & Eof.ToString
            .ForeColor = Color.Red
            .Location = New Point(125, 54)
        End With

        ' Children are disposed from the last index down. Disposing a control removes it from its
        ' parent's collection, so counting down keeps each remaining index valid.
        With Me.InfoPanel
            For i As Integer = .Controls.Count - 1 To 0 Step -1
                .Controls(i).Dispose()
            Next
            .AutoScroll = True

            .Controls.Add(lblIdCur)
            ' IdCur, IdTop, IdBottom and Bof run down the left at y = 0, 18, 36 and 54; IdPrev,
            ' IdNext and Eof sit on the right at x = 125.
            .Controls(0).Text = "IdCur".PadRight(15) & "=  " & IdCur.ToString
            .Controls.Add(lblIdTop)
            .Controls(1).Text = "IdTop".PadRight(15) & "=  " & IdTop.ToString

            .Controls.Add(lblIdBottom)
            .Controls(2).Text = "IdBottom".PadRight(13) & "=  " & IdBottom.ToString
            .Controls.Add(lblIdPrev)
            .Controls(3).Text = "IdPrev".PadRight(15) & "=  " & IdPrev.ToString

            .Controls.Add(lblIdNext)
            .Controls(4).Text = "IdNext".PadRight(15) & "=  " & IdNext.ToString
            .Controls.Add(lblBof)
            .Controls(5).Text = "Bof".PadRight(17) & "=  " & Bof.ToString

            .Controls.Add(lblEof)
            .Controls(6).Text = "Eof".PadRight(17) & "=  " & Eof.ToString
        End With

    End Sub

    ''' <summary>
    ''' Restores bound data after the controller cancels an add or edit. In add mode, it reloads the
    ''' record shown before the add if one existed (IsOldDataPresent from ReadyOnAdd); otherwise it
    ''' removes the unsaved row that ReadyOnAdd added. Outside add mode, it reloads the current
    ''' parent and child rows from the database, replacing the bound data.
    ''' </summary>
    Friend Sub ReadyDataOnCancel(ByVal security As String)

        If AEM_Ref.addmode Then
            If Me.IsOldDataPresent Then
                Me.FetchCurParentData()
                Me.FetchChildData()
            Else
                If Not Me.oBS Is Nothing Then
                    With Me.oBS_v
                        ' The Count check ensures RemoveCurrent runs only when a row exists.
                        If .Count > 0 Then .RemoveCurrent()
                    End With
                End If
            End If
        Else
            Me.FetchCurParentData()
            Me.FetchChildData()
        End If

        RaiseEvent AfterCallCancel()

    End Sub

    Private ReadOnly Property IsOldDataPresent() As Boolean
        Get
            Return IsOldDataPresent_v
        End Get
    End Property
    ''' <summary>
    ''' Set by ReadyOnAdd from oBS.Count before the empty add result replaces the data; read by
    ''' ReadyDataOnCancel.
    ''' </summary>
    Private IsOldDataPresent_v As Boolean = False

    ''' <summary>
    ''' Prepares the parent source for a new record. It binds an empty result of the parent query so
    ''' AddNew creates a row with the table's columns, then writes the key chosen by AddKeyValue
    ''' handlers into that row and into the first form control bound to the key field.
    ''' </summary>
    Friend Sub ReadyOnAdd()

        If Not Me.TableName = "" And Not Me.IdField = "" Then

            ' Must be read before the DataSource is replaced below, which empties the list.
            IsOldDataPresent_v = Me.oBS.Count > 0

            If Me.oBS IsNot Nothing Then

                Dim cKeyValStr As New sKeyValStr("null")
                RaiseEvent AddKeyValue(cKeyValStr)

                ' SqlParent(True) keeps the field list, filter and order but uses WHERE ( 1=0 ),
                ' so no rows come back.
                Dim sql As String = Me.SqlParent(True)
                oBS_v.DataSource = openQuery(sql, oDataManager.ConnString)
                ' The new row's key column gets cKeyValue whether or not a handler changed it.
                With oBS_v : .AddNew() : .Current.Item(Me.IdField) = cKeyValStr.cKeyValue : End With
                If AEM_Ref IsNot Nothing AndAlso AEM_Ref.myForm IsNot Nothing Then
                    ' Only the form's direct child controls are scanned, and the loop stops at the
                    ' first one bound to the key field.
                    For I = 0 To AEM_Ref.myForm.Controls.Count - 1
                        Dim ctrl As Control = AEM_Ref.myForm.Controls(I)
                        If Libs.IsThisBsBoundField(ctrl, Me.IdField) Then
                            ' Types are compared by full name, so only these exact classes get
                            ' DefaultValue; a subclass or any other control takes the Text branch.
                            ' Each comparison creates an instance just to read its type name.
                            If ctrl.GetType.ToString = New HisabSys.Controls.TxtBox().GetType.ToString Then
                                DirectCast(ctrl, HisabSys.Controls.TxtBox).DefaultValue = cKeyValStr.cKeyValue
                            ElseIf ctrl.GetType.ToString = New HisabSys.Controls.TxtBoxHint().GetType.ToString Then
                                DirectCast(ctrl, HisabSys.Controls.TxtBoxHint).DefaultValue = cKeyValStr.cKeyValue
                            ElseIf ctrl.GetType.ToString = New HisabSys.Controls.TxtBoxMask().GetType.ToString Then
                                DirectCast(ctrl, HisabSys.Controls.TxtBoxMask).DefaultValue = cKeyValStr.cKeyValue
                            Else
                                ctrl.Text = cKeyValStr.cKeyValue
                            End If
                            Exit For
                        End If
                    Next
                End If
                ' The child source also gets an empty result, so its list shows no rows for the
                ' new parent.
                If Not Me.TableNameChild = "" And Not Me.IdFieldChild = "" Then
                    sql = Me.SqlChild(True)
                    oBsChild_v.DataSource = openQuery(sql, oDataManager.ConnString)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' When True, GoAfterAdd reloads the new record through GotoBottom after the save.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "True"), _
  Description("True - Fetch the added data just after the AddSave operation.")> _
  Public Property RecallAdedAfterAdd() As Boolean
        Get
            Return RecallAdedAfterAdd_v
        End Get
        Set(ByVal value As Boolean)
            RecallAdedAfterAdd_v = value
        End Set
    End Property
    Private RecallAdedAfterAdd_v As Boolean = True

    ''' <summary>
    ''' Called after a saved add. It appends the saved key to the end of the key list and makes it
    ''' both bottom and current, whatever OrderFieldName would sort it to. Example: ["", "A", "B"]
    ''' plus "C" gives bottom = current = 3, next = 0 (wrapped) and prev = 2.
    ''' </summary>
    Friend Sub GoAfterAdd()

        If Me.TableName.Length > 0 And Me.IdField.Length > 0 Then
            If Me.oBS IsNot Nothing Then
                If Not Me.oBS.Current Is Nothing Then
                    oRec.Add(Me.oBS.Current(Me.IdField).ToString)
                    n_IdBottom = oRec.Count - 1
                    IdBottom_v = oRec(n_IdBottom)
                    nCurIndex = n_IdBottom
                    IdCur_v = IdBottom_v

                    n_IdNext = getNextIndx(nCurIndex)
                    n_IdPrev = getPrevIndx(nCurIndex)
                    IdNext_v = oRec(n_IdNext)
                    IdPrev_v = oRec(n_IdPrev)
                End If
            End If


            ' GotoBottom runs SetAll5IDs, which raises AfterNavigation itself, so with
            ' RecallAdedAfterAdd on, handlers see that event once more below in the same add.
            If Me.RecallAdedAfterAdd Then GotoBottom()

        End If


        Dim cg As CancelEventArgs = New CancelEventArgs
        RaiseEvent AfterNavigation(cg)
        NavRefresh()

    End Sub

    ''' <summary>
    ''' Called after the current record is deleted. It takes the record's key out of the list,
    ''' recomputes top and bottom, moves the current index, and reloads parent and child data for
    ''' the new current key.
    ''' </summary>
    Friend Sub GoAfterDelete()

        If Me.TableName.Length > 0 And Me.IdField.Length > 0 Then
            ' The neighbours are computed before RemoveAt, so they are indexes into the list as it
            ' was before the removal.
            n_IdNext = getNextIndx(nCurIndex)
            n_IdPrev = getPrevIndx(nCurIndex)

            oRec.RemoveAt(nCurIndex)
            n_IdBottom = oRec.Count - 1
            ' Top is 1 while the list holds at least one real key; with only the placeholder left,
            ' both top and bottom are 0.
            n_IdTop = IIf(n_IdBottom >= 1, 1, 0)

            IdBottom_v = oRec(n_IdBottom)
            IdTop_v = oRec(n_IdTop)

            ' Eof and Bof still describe the deleted record, as set by the last AfterNavigation.
            ' If it was not last, the old next index is taken; if it was last but not first, the
            ' old previous index; if it was both, the index stays as it is.
            If Not Eof Then nCurIndex = n_IdNext
            If Eof And Not Bof Then nCurIndex = n_IdPrev

            IdCur_v = oRec(nCurIndex)

            n_IdNext = getNextIndx(nCurIndex)
            n_IdPrev = getPrevIndx(nCurIndex)

            If Me.IdTop.Length <= 0 AndAlso Not Me.IdBottom.Length > 0 Then
            End If

            Me.FetchCurParentData()
            Me.FetchChildData()
        End If

        Dim cg As CancelEventArgs = New CancelEventArgs
        RaiseEvent AfterNavigation(cg)
        NavRefresh()

    End Sub

    ''' <summary>
    ''' When True, each navigation runs a COUNT query, and the label's status bar text shows the
    ''' total.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False")> _
 Public Property ShowTotalRecCounter() As Boolean
        Get
            Return ShowTotalRecCounter_v
        End Get
        Set(ByVal value As Boolean)
            ShowTotalRecCounter_v = value
        End Set
    End Property
    Private ShowTotalRecCounter_v As Boolean = False

    Public ReadOnly Property TotRec() As Integer
        Get
            Return TotRec_v
        End Get
    End Property
    Private TotRec_v As Integer = 0

    ''' <summary>
    ''' Index into oRec of the current record: -1 before any table is bound, 0 when the table is
    ''' empty, otherwise 1 to oRec.Count - 1.
    ''' </summary>
    Private nCurIndex As Integer = -1
    ''' <summary>
    ''' Indexes of the neighbouring and end records in oRec. A value of 0 points at the placeholder,
    ''' meaning there is no such record.
    ''' </summary>
    Private n_IdPrev As Integer
    Private n_IdNext As Integer
    Private n_IdTop As Integer
    Private n_IdBottom As Integer

    ''' <summary>
    ''' Counts keys in the parent table under the same filter as the key list. Val turns the
    ''' scalar's text into a number, giving 0 for text that does not start with a digit.
    ''' </summary>
    Private Sub StoreTotRec()

        Dim sql As String = "SELECT COUNT(" & Me.IdField & ") FROM " & Me.TableName
        sql = sql + IIf(Me.TableParent.Filter.Length > 0, " WHERE (" & Me.TableParent.Filter & ") ", "")
        TotRec_v = Val(runScalar(sql, oDataManager.ConnString).ToString)

    End Sub


    ''' <summary>
    ''' Takes top and bottom from the cached key list: top is index 1, just past the placeholder,
    ''' and bottom is the last index, e.g. 3 for ["", "A", "B", "C"].
    ''' </summary>
    Private Sub StoreTopAndBottom()

        Dim sql As String

        If Me.TableName.Length > 0 And Me.IdField.Length > 0 Then

            sql = "SELECT MAX(" & Me.IdField & ") FROM " & Me.TableName
            sql = sql + IIf(Me.TableParent.Filter.Length > 0, " WHERE (" & Me.TableParent.Filter & ") ", "")

            If bValid() Then
                n_IdBottom = (oRec.Count - 1)
                IdBottom_v = (oRec(n_IdBottom))
            End If

            sql = "SELECT MIN(" & Me.IdField & ") FROM " & Me.TableName
            sql = sql + IIf(Me.TableParent.Filter.Length > 0, " WHERE (" & Me.TableParent.Filter & ") ", "")


            If bValid() Then
                n_IdTop = (1)
                IdTop_v = (oRec(n_IdTop))
            End If

        End If

        With Me.txtGoTo
        End With

    End Sub

    ''' <summary>
    ''' Reads the neighbour keys for nCurIndex. At either end the index is 0, so the key is the
    ''' empty placeholder.
    ''' </summary>
    Private Sub StorePrevAndNext()

        n_IdPrev = getPrevIndx(nCurIndex)
        IdPrev_v = oRec(n_IdPrev)

        If n_IdPrev = 0 Then
        End If

        n_IdNext = getNextIndx(nCurIndex)
        IdNext_v = oRec(n_IdNext)

    End Sub

    ''' <summary>
    ''' Holds the field list, filter, order, extender and virtual fields used by every parent query.
    ''' Content serialization makes the designer write out its inner values.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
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

    ''' <summary>
    ''' Builds the parent query from TableParent. The select list is TableName.* unless FieldList is
    ''' set, Extender.FieldList replaces either, and FieldsVirtual is appended after a comma.
    ''' Example: table Items, key Id, no filter or extras, bNoData True gives "SELECT Items.*  FROM
    ''' Items WHERE ( 1=0 ) " followed by GetOrder.
    ''' </summary>
    Private Function SqlParent(ByVal bNoData As Boolean) As String

        SqlParent = ""
        If Me.TableName.Length > 0 And Me.IdField.Length > 0 Then
            Dim sql As String = "SELECT " & Me.TableName & ".* "
            If Me.TableParent.FieldList.Length > 0 Then sql = "SELECT " & Me.TableParent.FieldList & "  "

            Dim sqlFrom As String = " FROM " & Me.TableName
            ' IIf evaluates both branches, so ToSave(IdCur) runs even when bNoData is True.
            Dim sqlWhere As String = " WHERE (" + IIf(bNoData, " 1=0 ", Me.IdField.ToString & "=" & oLIB.Strings.ToSave(Me.IdCur.ToString)) + ") "
            sqlWhere += IIf(Me.TableParent.Filter.Length > 0, " AND (" & Me.TableParent.Filter & ") ", "")

            If Me.TableParent.Extender.FieldList <> "" Then sql = "SELECT " & Me.TableParent.Extender.FieldList & " "

            If Me.TableParent.FieldsVirtual IsNot Nothing Then If Me.TableParent.FieldsVirtual.Length > 0 Then sql += IIf(sql.Length > 0, ",", " ") & Me.TableParent.FieldsVirtual & " "

            SqlParent = sql & sqlFrom & sqlWhere & TableParent.GetOrder
        End If

    End Function

    ''' <summary>
    ''' Replaces the parent source's data with the current record's row only and keeps the SQL in
    ''' CurSqlParent. An empty IdCur loads an empty result instead.
    ''' </summary>
    Private Sub FetchCurParentData() ' by bs as data source.

        If Me.TableName.Length > 0 And Me.IdField.Length > 0 Then
            If Me.IdCur.ToString.Length > 0 Then
                Dim sql As String = SqlParent(False)
                CurSqlParent_v = sql
                oBS_v.DataSource = openQuery(sql, oDataManager.ConnString)
            Else
                Dim sqlNone As String = SqlParent(True)
                CurSqlParent_v = sqlNone
                oBS_v.DataSource = openQuery(sqlNone, oDataManager.ConnString)
            End If
        End If

    End Sub

    Public ReadOnly Property CurSqlParent() As String
        Get
            Return CurSqlParent_v
        End Get
    End Property
    Private CurSqlParent_v As String = ""

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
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
    ''' Builds the child query: rows whose IdFieldChild equals the current parent key, ANDed with
    ''' TableChild.Filter. When the extender has a field list, a table and a relation, its table is
    ''' added to FROM after a comma and its relation to WHERE, joining the two tables.
    ''' </summary>
    Private Function SqlChild(ByVal bNoData As Boolean) As String

        SqlChild = ""
        If Me.TableNameChild.Length > 0 And Me.IdFieldChild.Length > 0 Then

            Dim sql As String = "SELECT " & Me.TableNameChild & ".* "
            If Me.TableChild.FieldList.Length > 0 Then sql = "SELECT " & Me.TableChild.FieldList & "  "

            Dim sqlVTable As String = "", sqlFrom As String = " FROM " & Me.TableNameChild
            Dim sqlVFrom As String = "", sqlWhere As String = " WHERE (" + IIf(bNoData, " 1=0 ", Me.IdFieldChild.ToString & "=" & oLIB.Strings.ToSave(Me.IdCur.ToString)) + ") "
            sqlWhere += IIf(Me.TableChild.Filter.Length > 0, " AND (" & Me.TableChild.Filter & ") ", "")

            Dim sqlVWhere As String = ""

            If Me.TableChild.Extender.FieldList.Length > 0 And Me.TableChild.Extender.TableName.Length > 0 And Me.TableChild.Extender.Relation.Length > 0 Then
                sqlVTable = "," & Me.TableChild.Extender.FieldList
                sqlVFrom = "," & Me.TableChild.Extender.TableName
                sqlVWhere = " AND " & Me.TableChild.Extender.Relation
            End If

            If Me.TableChild.FieldsVirtual IsNot Nothing Then If Me.TableChild.FieldsVirtual.Length > 0 Then sql += IIf(sql.Length > 0, ",", " ") & Me.TableChild.FieldsVirtual & " "

            SqlChild = sql & sqlVTable & sqlFrom & sqlVFrom & sqlWhere & sqlVWhere & TableChild.GetOrder

        End If

    End Function

    ''' <summary>
    ''' Both branches raise BeforeFetchChildData and AfterFetchChildData around the load, so
    ''' handlers also run when an empty result is loaded. Without a child table nothing is raised.
    ''' </summary>
    Private Sub FetchChildData()

        If Me.TableNameChild.Length > 0 And Me.IdFieldChild.Length > 0 Then

            If Me.IdCur.ToString.Length > 0 Then
                RaiseEvent BeforeFetchChildData()

                Dim sql As String = SqlChild(False)
                CurSqlChild_v = sql
                oBsChild_v.DataSource = openQuery(sql, oDataManager.ConnString)

                RaiseEvent AfterFetchChildData()
            Else
                RaiseEvent BeforeFetchChildData()

                Dim sqlnone As String = SqlChild(True)
                CurSqlChild_v = sqlnone
                oBsChild_v.DataSource = openQuery(sqlnone, oDataManager.ConnString)

                RaiseEvent AfterFetchChildData()
            End If
        End If

    End Sub

    Public ReadOnly Property CurSqlChild() As String
        Get
            Return CurSqlChild_v
        End Get
    End Property
    Private CurSqlChild_v As String = ""

    ''' <summary>
    ''' Binds the navigator to a parent table only. It stores the caller's BindingSource, table and
    ''' key field, fills the key list, and loads the first record (bottom, or top when
    ''' TopParentAtInitial is set). CollectAllIDs must run before SetAll5IDs, which reads the list.
    ''' </summary>
    Public Sub SetPARENT(ByRef oB As BindingSource, ByVal Tbl As String, ByVal KeyFld As String)

        Dim bValidCo As Boolean = False
        ' IIf evaluates both arguments, so ValidCo is read even when ValidCoSupported is False.
        bValidCo = IIf(Me.ValidCoSupported = True, SystemData.Company.Master.ValidCo, True)

        If bValidCo Then

            If oDataManager Is Nothing Then Me.SetConnString()

            oBS_v = oB
            TableName_v = Tbl
            IdField_v = KeyFld

            CollectAllIDs()
            SetAll5IDs()
            If Me.TopParentAtInitial Then Me.GotoTop()

        Else
            ' When the company check fails, the hosting form is closed if its base type is the
            ' active form's type or oFormBase. The message box appears only when
            ' SystemData.Master.z_user is True.
            If Me.Parent IsNot Nothing Then
                If (Form.ActiveForm IsNot Nothing AndAlso Me.Parent.GetType.BaseType Is Form.ActiveForm.GetType) OrElse Me.Parent.GetType.BaseType Is New oFormBase().GetType Then
                    Dim li As Form = Parent
                    li.Close()
                    If SystemData.Master.z_user Then MessageBox.Show("Closing this Form due to Me.ValidCoSupported = True" & vbCrLf & "And SystemData.Company.Master.ValidCo = " & HisabSys.SystemData.Company.Master.ValidCo.ToString, "RecNavigator.SetParent()")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Column used in ORDER BY when the key list is collected; empty leaves the order to the
    ''' database. This order decides what Prev and Next mean.
    ''' </summary>
    <DefaultValue(""), _
   Description("The field name on which the recors will be sorted.")> _
    Public Property OrderFieldName() As String
        Get
            Return OrderFieldName_v
        End Get
        Set(ByVal value As String)
            OrderFieldName_v = value
        End Set
    End Property
    Private OrderFieldName_v As String = ""
    ''' <summary>
    ''' Key list in navigation order. CollectAllIDs puts an empty placeholder at index 0, so index 0
    ''' can mean "no record" and real keys start at 1.
    ''' </summary>
    Private oRec As New List(Of String)


    ''' <summary>
    ''' Rebuilds the key list from a query of the key column, with the parent filter and optional
    ''' order, and starts on the last key. Example: keys A, B, C give ["", "A", "B", "C"], top 1,
    ''' bottom and current 3, prev 2 and next 0.
    ''' </summary>
    Private Sub CollectAllIDs()

        oRec = New List(Of String)
        oRec.Add("")
        Dim strOrderFld As String = ""
        Dim sql As String

        strOrderFld = "createTime"
        strOrderFld = Me.OrderFieldName

        sql = "SELECT " & IdField_v & " FROM " & TableName_v
        sql += IIf(Me.TableParent.Filter.Length > 0, " WHERE (" & Me.TableParent.Filter & ") ", "")

        If strOrderFld.Length > 0 Then sql += " ORDER BY " & strOrderFld

        ' The reader comes from DataMaster.oSQL with the data manager's connection string;
        ' HasRows, Read and the column indexer are reached late bound.
        Dim rsRecAdmin As Object = DataMaster.oSQL.Reader(sql, oDataManager.ConnString)

        ' With no rows the list holds only the placeholder, and every index points at it.
        nCurIndex = 0 : n_IdTop = 0 : n_IdBottom = 0 : n_IdNext = 0 : n_IdPrev = 0
        If rsRecAdmin.HasRows Then

            Do While rsRecAdmin.Read
                oRec.Add(rsRecAdmin(IdField_v).ToString)
            Loop

            n_IdTop = 1
            n_IdBottom = oRec.Count - 1
            nCurIndex = n_IdBottom

            n_IdNext = getNextIndx(nCurIndex)
            n_IdPrev = getPrevIndx(nCurIndex)

            IdTop_v = oRec(n_IdTop)
            IdBottom_v = oRec(n_IdBottom)
            IdNext_v = oRec(n_IdNext)
            IdPrev_v = oRec(n_IdPrev)

        End If


    End Sub

    ''' <summary>
    ''' Works like SetPARENT but also binds a child BindingSource and table, whose rows are filtered
    ''' by the current parent key. With KeyFld2 empty, the child is filtered on the parent's key
    ''' field name.
    ''' </summary>
    Public Sub SetParentCHILD(ByVal oB As BindingSource, ByVal Tbl As String, ByVal KeyFld As String, _
                            ByVal oB2 As BindingSource, ByVal Tbl2 As String, Optional ByVal KeyFld2 As String = "")

        Dim bValidCo As Boolean = False
        bValidCo = IIf(Me.ValidCoSupported = True, SystemData.Company.Master.ValidCo, True)

        If bValidCo Then

            If oDataManager Is Nothing Then Me.SetConnString()

            oBS_v = oB
            TableName_v = Tbl
            IdField_v = KeyFld

            oBsChild_v = oB2
            TableNameChild_v = Tbl2

            IdFieldChild_v = KeyFld2
            If Not IdFieldChild_v.Length > 0 Then IdFieldChild_v = IdField_v

            CollectAllIDs()
            SetAll5IDs()
            If Me.TopParentAtInitial Then Me.GotoTop()

        Else
            If Me.Parent IsNot Nothing Then
                If (Form.ActiveForm IsNot Nothing AndAlso Me.Parent.GetType.BaseType Is Form.ActiveForm.GetType) OrElse Me.Parent.GetType.BaseType Is New oFormBase().GetType Then
                    Dim li As Form = Parent
                    li.Close()
                    If SystemData.Master.z_user Then MessageBox.Show("Closing this Form due to Me.ValidCoSupported = True" & vbCrLf & "And SystemData.Company.Master.ValidCo = " & HisabSys.SystemData.Company.Master.ValidCo.ToString, "RecNavigator.SetParentChild()")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' KeyValue is an index into the key list, not a key: 2 moves to the second real record. Values
    ''' below 0, or at or past oRec.Count, are ignored after the status bar message is cleared.
    ''' </summary>
    Public Sub GotoID(ByVal KeyValue As Integer)

        If Me.TableName.Length > 0 AndAlso _
           Me.IdField.Length > 0 AndAlso _
           KeyValue.ToString.Trim.Length > 0 Then

            Dim sql As String, nRecExistsCounter As Integer = 0

            sql = "SELECT COUNT(" & Me.IdField & ") FROM " & Me.TableName & " WHERE " & Me.IdField & "=" & oLIB.Strings.ToSave(KeyValue.ToString)
            sql = sql + IIf(Me.TableParent.Filter.Length > 0, " AND (" & Me.TableParent.Filter & ") ", "")

            SystemData.HisabStatusBar.SetMsgText("", False)

            If KeyValue < 0 OrElse KeyValue >= oRec.Count Then Exit Sub

            nCurIndex = KeyValue
            IdCur_v = oRec(nCurIndex)
            Me.SetAll5IDs()
            ' Selects the number that UpdateGoToTxt has just written into the go-to box.
            Me.txtGoTo.SelectionLength = txtGoTo.Text.Length
        End If

    End Sub

    ''' <summary>
    ''' When True, SetPARENT and SetParentCHILD move to the top record after the first load, so the
    ''' data loads twice: bottom first, then top.
    ''' </summary>
    <DefaultValue(GetType(Boolean), "False"), _
    Description("Start Initially by setting GoTop of the parent data.")> _
  Public Property TopParentAtInitial() As Boolean
        Get
            Return TopParentAtInitial_v
        End Get
        Set(ByVal value As Boolean)
            TopParentAtInitial_v = value
        End Set
    End Property
    Private TopParentAtInitial_v As Boolean = False


    ''' <summary>
    ''' Enter (character code 13) jumps to the typed index. Val reads leading digits, so "12abc"
    ''' goes to index 12; blank text is ignored.
    ''' </summary>
    Private Sub txtGoTo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGoTo.KeyPress

        If txtGoTo.Text.Trim <> "" Then
            If Asc(e.KeyChar) = 13 Then
                GotoID(Val(txtGoTo.Text.Trim))
            End If
        End If

    End Sub

    ''' <summary>
    ''' End, Home, Up/PageUp and Down/PageDown write the target index into the box and go there
    ''' through GotoID. Up and Down do nothing at the ends, where the neighbour index is the
    ''' placeholder 0. The number-to-text and text-to-number steps use implicit VB conversion.
    ''' </summary>
    Private Sub txtGoTo_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGoTo.KeyUp

        If e.KeyValue = Keys.End Then
            txtGoTo.Text = n_IdBottom
            GotoID(txtGoTo.Text.Trim)
        ElseIf e.KeyValue = Keys.Home Then
            txtGoTo.Text = n_IdTop
            GotoID(txtGoTo.Text.Trim)
        ElseIf e.KeyValue = Keys.PageUp Or e.KeyValue = Keys.Up Then
            If n_IdPrev > 0 Then
                txtGoTo.Text = n_IdPrev
                GotoID(txtGoTo.Text.Trim)
            End If
        ElseIf e.KeyValue = Keys.PageDown Or e.KeyValue = Keys.Down Then
            If n_IdNext > 0 Then
                txtGoTo.Text = n_IdNext
                GotoID(txtGoTo.Text.Trim)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each Goto sets nCurIndex and IdCur_v and leaves loading and display to SetAll5IDs; none does
    ''' bounds checks of its own.
    ''' </summary>
    Public Sub GotoTop()
        nCurIndex = n_IdTop
        IdCur_v = IdTop_v
        Me.SetAll5IDs()
    End Sub

    Public Sub GotoBottom()

        nCurIndex = n_IdBottom
        IdCur_v = IdBottom_v
        Me.SetAll5IDs()

    End Sub

    ''' <summary>
    ''' Uses the neighbour index stored by the last StorePrevAndNext, so it depends on a completed
    ''' navigation.
    ''' </summary>
    Public Sub GotoPrev()

        nCurIndex = n_IdPrev
        IdCur_v = oRec(nCurIndex)
        SetAll5IDs()

    End Sub

    Public Sub GotoNext()

        nCurIndex = n_IdNext
        IdCur_v = oRec(nCurIndex)
        Me.SetAll5IDs()

    End Sub

    ''' <summary>
    ''' Reloads the current record and its children without moving, e.g. after outside code changed
    ''' the rows.
    ''' </summary>
    Public Sub DataRefresh()

        Me.SetAll5IDs()

    End Sub

    ''' <summary>
    ''' Returns the index before nCur, down to 0; at the first real record (1) this gives the
    ''' placeholder 0. If the list is not valid, nCur comes back unchanged.
    ''' </summary>
    Private Function getPrevIndx(ByVal nCur As Integer) As Integer

        If bValid() Then
            If nCur - 1 >= 0 Then Return nCur - 1
        End If
        Return nCur

    End Function

    ''' <summary>
    ''' Returns nCur + 1 while it stays inside the list, otherwise 0. With four entries, 3 gives 0
    ''' rather than 4, so the end of the list reads as "no next record".
    ''' </summary>
    Private Function getNextIndx(ByVal nCur As Integer) As Integer

        If bValid() Then
            If nCur + 1 <= oRec.Count - 1 Then
                Return nCur + 1
            Else
                Return 0
            End If
        Else
            Return nCur
        End If

    End Function

    Public ReadOnly Property CurChildRecPosition() As String
        Get
            Return CurChildRecPosition_v
        End Get
    End Property
    ''' <summary>
    ''' Text such as "Total: 2/5" for the second of five child rows, or "Total: 0/0" when there are
    ''' none.
    ''' </summary>
    Private CurChildRecPosition_v As String = "Total: 0/0"

    ''' <summary>
    ''' Recomputed on every child list or position change, and copied to TableChild.RecPositionLabel
    ''' when one is set.
    ''' </summary>
    Private Sub StoreCurChildRecPosition()
        CurChildRecPosition_v = "Total: 0/0"
        If Me.oBsChild.Count > 0 Then CurChildRecPosition_v = "Total: " & (Me.oBsChild.Position + 1).ToString & "/" & Me.oBsChild.Count.ToString

        If Me.TableChild.RecPositionLabel IsNot Nothing Then Me.TableChild.RecPositionLabel.Text = Me.CurChildRecPosition
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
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
    ''' Field initializers run in declaration order, so lblDisplay, declared earlier, already exists
    ''' when it is passed here.
    ''' </summary>
    Private DisplayCounter_v As New DisplayCounter(lblDisplay)

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        GotoPrev()
    End Sub


    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        GotoNext()
    End Sub

    Private Sub btnBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBottom.Click
        GotoBottom()
    End Sub

    Private Sub btnTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTop.Click
        GotoTop()
    End Sub

    Private Sub oBsChild_v_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles oBsChild_v.ListChanged
        StoreCurChildRecPosition()
    End Sub

    Private Sub oBsChild_v_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oBsChild_v.PositionChanged
        StoreCurChildRecPosition()
    End Sub

    ''' <summary>
    ''' Style settings shared by the four buttons. The constructor subscribes to ButtonsChanged on
    ''' the instance created with this field.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ButtonAll() As ButtonAll
        Get
            Return ButtonAll_v
        End Get
        Set(ByVal value As ButtonAll)
            ButtonAll_v = value
            Me.Refresh()
        End Set
    End Property
    Private ButtonAll_v As New ButtonAll

    ''' <summary>
    ''' Copies the font, flat appearance, flat style and colors from ButtonAll to each of the four
    ''' buttons.
    ''' </summary>
    Private Sub ButtonAllChanged()
        btnTop.Font = Me.ButtonAll.Font
        btnPrev.Font = Me.ButtonAll.Font
        btnNext.Font = Me.ButtonAll.Font
        btnBottom.Font = Me.ButtonAll.Font

        With btnTop.FlatAppearance
            .BorderColor = Me.ButtonAll.FlatBorderColor
            .BorderSize = Me.ButtonAll.FlatBorderSize
            .CheckedBackColor = Me.ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = Me.ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = Me.ButtonAll.FlatMouseOverBackColor
        End With

        With btnPrev.FlatAppearance
            .BorderColor = Me.ButtonAll.FlatBorderColor
            .BorderSize = Me.ButtonAll.FlatBorderSize
            .CheckedBackColor = Me.ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = Me.ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = Me.ButtonAll.FlatMouseOverBackColor
        End With

        With btnNext.FlatAppearance
            .BorderColor = Me.ButtonAll.FlatBorderColor
            .BorderSize = Me.ButtonAll.FlatBorderSize
            .CheckedBackColor = Me.ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = Me.ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = Me.ButtonAll.FlatMouseOverBackColor
        End With

        With btnBottom.FlatAppearance
            .BorderColor = Me.ButtonAll.FlatBorderColor
            .BorderSize = Me.ButtonAll.FlatBorderSize
            .CheckedBackColor = Me.ButtonAll.FlatCheckedBackColor
            .MouseDownBackColor = Me.ButtonAll.FlatMouseDownBackColor
            .MouseOverBackColor = Me.ButtonAll.FlatMouseOverBackColor
        End With

        btnTop.FlatStyle = Me.ButtonAll.FlatStyle
        btnPrev.FlatStyle = Me.ButtonAll.FlatStyle
        btnNext.FlatStyle = Me.ButtonAll.FlatStyle
        btnBottom.FlatStyle = Me.ButtonAll.FlatStyle

        btnTop.BackColor = Me.ButtonAll.BackColor
        btnPrev.BackColor = Me.ButtonAll.BackColor
        btnNext.BackColor = Me.ButtonAll.BackColor
        btnBottom.BackColor = Me.ButtonAll.BackColor

        btnTop.ForeColor = Me.ButtonAll.ForeColor
        btnPrev.ForeColor = Me.ButtonAll.ForeColor
        btnNext.ForeColor = Me.ButtonAll.ForeColor
        btnBottom.ForeColor = Me.ButtonAll.ForeColor

    End Sub

    ''' <summary>
    ''' Each time the parent source gets new data, a linked controller refreshes its edit and delete
    ''' buttons from it.
    ''' </summary>
    Private Sub oBS_v_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles oBS_v.DataSourceChanged
        If Me.AEM_Ref IsNot Nothing Then Me.AEM_Ref.EditDelBtnsRefresh(oBS_v)
    End Sub

    ''' <summary>
    ''' Hidden from the property grid. The setter discards the value, so the base font stays
    ''' unchanged through this property.
    ''' </summary>
    <Browsable(False)> _
Public Overloads Property Font() As Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As Drawing.Font)
        End Set
    End Property

    'Not used properties
    <Browsable(False)> _
    Public Overloads Property Enabled() As Boolean
        Get
            ' Always reports True and ignores assignments. Like the other Overloads properties
            ' here, it hides the base member only for callers holding a RecStrNavigator reference;
            ' code holding the control as Control reaches the base property.
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
 Public Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' This setter and the ones down to RightToLeft ignore the value, so assignments through them
    ''' leave the base setting unchanged.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property Dock() As DockStyle
        Get
            Return MyBase.Dock
        End Get
        Set(ByVal value As System.Windows.Forms.DockStyle)
        End Set
    End Property

    <Browsable(False)> _
Public Overloads Property BackgroundImage() As Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(ByVal value As Image)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property BackgroundImageLayout() As ImageLayout
        Get
            Return MyBase.BackgroundImageLayout
        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property MaximumSize() As Drawing.Size
        Get
            Return MyBase.MaximumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property MinimumSize() As Drawing.Size
        Get
            Return MyBase.MinimumSize
        End Get
        Set(ByVal value As System.Drawing.Size)
        End Set
    End Property

    <Browsable(False)> _
Public Overloads Property CausesValidation() As Boolean
        Get
            Return MyBase.CausesValidation
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property UseWaitCursor() As Boolean
        Get
            Return MyBase.UseWaitCursor
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property ImeMode() As System.Windows.Forms.ImeMode
        Get
            Return MyBase.ImeMode
        End Get
        Set(ByVal value As System.Windows.Forms.ImeMode)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property Margin() As System.Windows.Forms.Padding
        Get
            Return MyBase.Margin
        End Get
        Set(ByVal value As System.Windows.Forms.Padding)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property Padding() As System.Windows.Forms.Padding
        Get
            Return MyBase.Padding
        End Get
        Set(ByVal value As System.Windows.Forms.Padding)
        End Set
    End Property

    <Browsable(False)> _
    Public Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(ByVal value As System.Windows.Forms.RightToLeft)

        End Set
    End Property

    ''' <summary>
    ''' Kept in its own field rather than the base property. The default, Transparent, makes Paint
    ''' fill the background from the parent.
    ''' </summary>
    <DefaultValue(GetType(Color), "Transparent")> _
    Public Overrides Property BackColor() As Color
        Get
            Return BackColor_v
        End Get
        Set(ByVal value As Color)
            If BackColor_v = value Then Exit Property
            BackColor_v = value
            Me.Invalidate()
        End Set
    End Property
    Private BackColor_v As Color = System.Drawing.Color.Transparent

    ''' <summary>
    ''' At run time the parent's image is drawn behind the control and in the designer the parent's
    ''' color; a non-transparent BackColor draws nothing here.
    ''' </summary>
    Private Sub RecNavigator_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Me.Visible Then
            If Me.BackColor = System.Drawing.Color.Transparent Then
                If Not Me.DesignMode Then
                    HisabSys.ZENVAREX.ByParent.FillImage(Me, e)
                Else
                    HisabSys.ZENVAREX.ByParent.FillColor(Me, e)
                End If
            End If
        End If
    End Sub

End Class

End Namespace
