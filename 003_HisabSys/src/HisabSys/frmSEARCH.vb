' A lookup dialog that searches one table by the prefix typed into txtFIND1 and returns the chosen
' row. The caller sets SearchOptions, and may call SetConn and SetTagFld, before the form loads.
' Load copies those options into the private fields. Each text change builds a SELECT, runs it on
' the chosen engine and rebinds ListBox1 through oBS. Enter or a double-click on the list stores
' the current row's id and display value in CurID and CurDesc and closes the form, and the key
' handlers move focus between the text box and the list.
Namespace HisabSys
Friend Class frmSEARCH
    Inherits oFormBase
    Private WithEvents oBS As New BindingSource

#Region "variables"
    ''' <summary>
    ''' These defaults are overwritten in Load from SearchOptions, so they only apply to code that
    ''' runs before Load.
    ''' </summary>
    Private cTable As String = "accList"
    Private cIdFld As String = "ID"
    Private cDisplayFld As String = "group_name"
    Private RestrictedFilter As String = ""
    ''' <summary>
    ''' When this is empty, no third column is selected, and GetTagValue then has no such column in
    ''' the results to read.
    ''' </summary>
    Private cTagFld As String = ""
#End Region
    ''' <summary>
    ''' The tag column is read on every text change, so it takes effect from the next keystroke
    ''' onward.
    ''' </summary>
    Friend Sub SetTagFld(ByVal cTagField As String)
        cTagFld = cTagField
    End Sub

#Region "public properties"
    ''' <summary>
    ''' Copied into the fields only in Load, so changes made after the form has loaded are not used
    ''' by the search.
    ''' </summary>
    Private SearchOptions_v As New SearchOpt
    Public Property SearchOptions() As SearchOpt
        Get
            Return SearchOptions_v
        End Get
        Set(ByVal value As SearchOpt)
            SearchOptions_v = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until a row is picked; the Escape handler checks it to decide whether the form
    ''' may close.
    ''' </summary>
    Private CurID_v As Object
    Public ReadOnly Property CurID() As Object
        Get
            Return CurID_v
        End Get
    End Property

    Private CurDesc_v As String = ""
    Public ReadOnly Property CurDesc() As String
        Get
            Return CurDesc_v
        End Get
    End Property

    ''' <summary>
    ''' True until SetConn is called; while True, the engine type comes from BusinessData.Master.
    ''' </summary>
    Private IsBusinessDataBase_v As Boolean = True
    Public ReadOnly Property IsBusinessDataBase() As Boolean
        Get
            Return IsBusinessDataBase_v
        End Get
    End Property

    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB
    Private ConnString_v As String = ""
    ''' <summary>
    ''' Once called, queries go to dbTyp. An empty conString falls back to the openQuery overload
    ''' that takes no connection string.
    ''' </summary>
    Public Sub SetConn(ByVal dbTyp As eDataBaseTyp, ByVal conString As String)
        DataBaseType_v = dbTyp
        ConnString_v = conString
        IsBusinessDataBase_v = False
    End Sub
    Public ReadOnly Property DataBaseType() As eDataBaseTyp
        Get
            Return DataBaseType_v
        End Get
    End Property
    Public ReadOnly Property ConnString() As String
        Get
            Return ConnString_v
        End Get
    End Property
#End Region

#Region "form event and methods handler"
    Private Sub frmSEARCH_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub frmSEARCH_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim obj As New Controls.Customizer.LstBox(ListBox1)
        obj.HighlighterColor = Color.Gold : obj = Nothing
        cTable = SearchOptions.Table
        cIdFld = SearchOptions.IdFld
        cDisplayFld = SearchOptions.DisplayFld
        RestrictedFilter = SearchOptions.RestrictedFilter
        With Me.ListBox1
            .DataSource = Me.oBS
            .DisplayMember = cDisplayFld
        End With
        ' The close box is hidden whenever rows are listed and shown when the list is empty.
        If oBS.Count > 0 Then ControlBox = False Else ControlBox = True
        Me.lblCOUNT1.Text = oBS.Count.ToString
    End Sub
#End Region

#Region "text changed event"
    Private Sub txtFIND1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFIND1.TextChanged
        Dim cSql As String, cRestricted As String
        ' Blank or whitespace-only text skips the query entirely, so the previous results stay in
        ' the list.
        If Me.txtFIND1.Text.Trim.ToString.Length > 0 Then
            ' For example, RestrictedFilter "active=1" with typed "ab" gives WHERE active=1 AND
            ' (group_name LIKE …), where the pattern "ab%" has been passed through
            ' oLIB.Strings.ToSave.
            If RestrictedFilter.Length > 0 Then
                cRestricted = RestrictedFilter & " AND "
            Else
                cRestricted = ""
            End If
            If cTagFld.Length > 0 Then
                ' ORDER BY 1 sorts on the display field, because it is always selected first.
                cSql = "SELECT " & cDisplayFld & "," & cIdFld & "," & cTagFld & " FROM " & cTable & _
                                " WHERE " & cRestricted & " (" & cDisplayFld & " LIKE " & oLIB.Strings.ToSave(Me.txtFIND1.Text.Trim.ToString & "%") & ") ORDER BY 1"
            Else
                cSql = "SELECT " & cDisplayFld & "," & cIdFld & " FROM " & cTable & _
                                " WHERE " & cRestricted & " (" & cDisplayFld & " LIKE " & oLIB.Strings.ToSave(Me.txtFIND1.Text.Trim.ToString & "%") & ") ORDER BY 1"
            End If
            If IsBusinessDataBase Then
                Select Case BusinessData.Master.DataBaseType
                    Case eDataBaseTyp.MDB : oBS.DataSource = oMDB.openQuery(cSql)
                    Case eDataBaseTyp.SQLServer : oBS.DataSource = oSQL.openQuery(cSql)
                    Case eDataBaseTyp.MySQL : oBS.DataSource = oMySQL.openQuery(cSql)
                End Select
            Else
                ' An empty ConnString uses each engine's default-connection overload, the same
                ' calls as the business branch.
                If ConnString.Length > 0 Then
                    Select Case DataBaseType
                        Case eDataBaseTyp.MDB : oBS.DataSource = oMDB.openQuery(cSql, ConnString)
                        Case eDataBaseTyp.SQLServer : oBS.DataSource = oSQL.openQuery(cSql, ConnString)
                        Case eDataBaseTyp.MySQL : oBS.DataSource = oMySQL.openQuery(cSql, ConnString)
                    End Select
                Else
                    Select Case DataBaseType
                        Case eDataBaseTyp.MDB : oBS.DataSource = oMDB.openQuery(cSql)
                        Case eDataBaseTyp.SQLServer : oBS.DataSource = oSQL.openQuery(cSql)
                        Case eDataBaseTyp.MySQL : oBS.DataSource = oMySQL.openQuery(cSql)
                    End Select
                End If
            End If
            With Me.ListBox1
                .DataSource = Me.oBS
                .DisplayMember = cDisplayFld
                ' ValueMember is set here rather than in Load, once a result set carrying the id
                ' column is bound.
                .ValueMember = cIdFld
            End With
            If oBS.Count > 0 Then ControlBox = False Else ControlBox = True
            Me.lblCOUNT1.Text = oBS.Count.ToString
        End If
    End Sub
#End Region

#Region "key down event"
    Private Sub txtFIND1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyDown
        Select Case e.KeyValue
            ' With results present, Down moves focus into the list: SendKeys queues two tabs and
            ' Focus moves there directly.
            Case Keys.Down
                If Me.ListBox1.Items.Count > 0 Then
                    SendKeys.Send(vbTab & vbTab)
                    Me.ListBox1.Focus()
                    Exit Sub
                End If
        End Select
    End Sub
#End Region

#Region "key up event"
    Private Sub txtFIND1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyUp
        ' With no rows, Escape closes at once. With rows, it closes only after a row has set
        ' CurID.
        If e.KeyValue = Keys.Escape Then
            If Me.ListBox1.Items.Count > 0 Then
                If CurID Is Nothing = False Then Me.Close()
            Else : Me.Close()
            End If
        End If
        ' NextKeySupport on the text box is enabled only while the list holds rows.
        If Me.ListBox1.Items.Count > 0 Then
            Me.txtFIND1.NextKeySupport = True
        Else : Me.txtFIND1.NextKeySupport = False
        End If
    End Sub
#End Region

#Region "ListBox1 event"
    Private Sub ListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        ' Releasing Ctrl in the list sends Shift+Tab, moving focus back out of it.
        If e.KeyValue = Keys.ControlKey Then SendKeys.Send("+{TAB}")
    End Sub
    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyValue = Keys.Up Then
            ' Pressing Up on the first row leaves the list with Shift+Tab instead of staying on
            ' row 0.
            If ListBox1.SelectedIndex = 0 Then
                SendKeys.Send("+{TAB}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the named column from oBS's current row, so the column must be in the query, for
    ''' example set by SetTagFld; returns Nothing when the list is empty.
    ''' </summary>
    Friend Function GetTagValue(ByVal cTagField As String) As Object
        If Me.ListBox1.Items.Count > 0 Then
            Return oBS.Current.Item(cTagField)
        Else
            Return Nothing
        End If
    End Function
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' sender is typed Object, so Items is resolved late-bound at run time.
        If sender.Items.Count > 0 Then
            ' oBS.Current is the row under the list selection, because ListBox1 is bound to oBS.
            CurID_v = oBS.Current.Item(cIdFld)
            CurDesc_v = oBS.Current.Item(cDisplayFld)
            Me.Close()
        End If
    End Sub
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If sender.Items.Count > 0 Then
            ' Chr(13) is the Enter key; it makes the same selection as a double-click.
            If e.KeyChar = Chr(13) Then
                CurID_v = oBS.Current.Item(cIdFld)
                CurDesc_v = oBS.Current.Item(cDisplayFld)
                Me.Close()
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
