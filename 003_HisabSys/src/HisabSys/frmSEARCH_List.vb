' Shows a modal pick list of rows from one table, lets the user narrow it by typing a prefix, and
' records the chosen row's ID and display text before closing. The caller fills SearchOptions, and
' optionally calls SetConn and SetTagFld, before the form is shown. Load copies those options into
' the private fields that the DE handler uses to build and run the SQL query. The rows land in the
' BindingSource oBS, which feeds ListBox1, and keystrokes in txtFIND1 then filter those loaded
' rows without querying again. A double-click or Enter on the list stores CurID and CurDesc from
' oBS.Current, and GetTagValue reads an extra column from that same current row.
Imports System.ComponentModel

Namespace HisabSys
Friend Class frmSEARCH_List
    ''' <summary>
    ''' Holds the query result; its Current row is what the pick handlers and GetTagValue read, and
    ''' its Filter narrows the list as the user types.
    ''' </summary>
    Private WithEvents oBS As New BindingSource()
    Private cTable As String = "accList"
    Private cIdFld As String = "ID"
    Private cDisplayFld As String = "group_name"
    ''' <summary>
    ''' Raw SQL condition placed before the LIKE clause and joined with AND, so it must be a
    ''' complete condition; empty means no extra restriction.
    ''' </summary>
    Private RestrictedFilter As String = ""

    ''' <summary>
    ''' Optional third selected column; when empty the query selects only the display and ID
    ''' columns, so GetTagValue can only find a column named here before the query runs.
    ''' </summary>
    Private cTagFld As String = ""
    Friend Sub SetTagFld(ByVal cTagField As String)
        cTagFld = cTagField
    End Sub

    ''' <summary>
    ''' Load reads this once, so changes made after the form loads don't reach the query.
    ''' </summary>
    Private SearchOptions_v As New SearchOpt
    Property SearchOptions() As SearchOpt
        Get
            SearchOptions = SearchOptions_v
        End Get
        Set(ByVal value As SearchOpt)
            SearchOptions_v = value
        End Set
    End Property

    Private CurID_v As Object
    ReadOnly Property CurID() As Object
        Get
            CurID = CurID_v
        End Get
    End Property

    Private CurDesc_v As String = ""
    ReadOnly Property CurDesc() As String
        Get
            CurDesc = CurDesc_v
        End Get
    End Property

    Private IsBusinessDataBase_v As Boolean = True
    ''' <summary>
    ''' Will be True if the database is Business Database
    ''' </summary>
    Public ReadOnly Property IsBusinessDataBase() As Boolean
        Get
            IsBusinessDataBase = IsBusinessDataBase_v
        End Get
    End Property
    ''' <summary>
    ''' Calling this takes the form out of business-database mode: the DE handler then uses
    ''' DataBaseType, and ConnString too when it is non-empty.
    ''' </summary>
    Public Sub SetConn(ByVal dbTyp As eDataBaseTyp, ByVal conString As String)
        DataBaseType_v = dbTyp
        ConnString_v = conString
        IsBusinessDataBase_v = False
    End Sub

    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB
    ''' <summary>
    ''' The Database Type
    ''' </summary>
    Public ReadOnly Property DataBaseType() As eDataBaseTyp
        Get
            DataBaseType = DataBaseType_v
        End Get
    End Property

    Private ConnString_v As String = ""
    ''' <summary>
    ''' The connection string of the Database
    ''' </summary>
    ''' <remarks>
    ''' The Connection String will effect if IsBusinessDataBase is set False
    ''' </remarks>
    Public ReadOnly Property ConnString() As String
        Get
            ConnString = ConnString_v
        End Get
    End Property

    ''' <summary>
    ''' Runs when the form's DE event fires. For display field group_name, table accList, no
    ''' restriction and typed text "ab", the query is SELECT group_name,ID FROM accList WHERE
    ''' (group_name LIKE &lt;ToSave of "ab%"&gt;) ORDER BY 1; ORDER BY 1 sorts on the first selected
    ''' column, the display field.
    ''' </summary>
    Private Sub frmSEARCH_List_DE() Handles Me.DE
        Dim oSQL As String
        Dim fltr As String
        If RestrictedFilter.Length > 0 Then
            fltr = RestrictedFilter & " AND "
        Else
            fltr = ""
        End If
        If cTagFld.Length > 0 Then
            oSQL = "SELECT " + cDisplayFld + "," + cIdFld + "," + cTagFld + " FROM " + cTable + " WHERE " + fltr + " (" + cDisplayFld + " LIKE " & oLIB.Strings.ToSave(txtFIND1.Text.Trim.ToString + "%") & ") ORDER BY 1"
        Else
            oSQL = "SELECT " + cDisplayFld + "," + cIdFld + " FROM " + cTable + " WHERE " + fltr + " (" + cDisplayFld + " LIKE " & oLIB.Strings.ToSave(txtFIND1.Text.Trim.ToString + "%") & ") ORDER BY 1"

        End If

        ' Business mode takes the engine from BusinessData.Master and calls openQuery without a
        ' connection string; otherwise the form's own DataBaseType is used, with ConnString passed
        ' only when it is non-empty. An engine value outside the three cases leaves oBS.DataSource
        ' unchanged.
        If (IsBusinessDataBase) Then
            Select Case (BusinessData.Master.DataBaseType)
                Case eDataBaseTyp.MDB
                    oBS.DataSource = DataMaster.oMDB.openQuery(oSQL)
                Case eDataBaseTyp.SQLServer
                    oBS.DataSource = DataMaster.oSQL.openQuery(oSQL)
                Case eDataBaseTyp.MySQL
                    oBS.DataSource = DataMaster.oMySQL.openQuery(oSQL)
            End Select
        Else
            If (ConnString.Length > 0) Then
                Select Case (DataBaseType)
                    Case eDataBaseTyp.MDB
                        oBS.DataSource = DataMaster.oMDB.openQuery(oSQL, ConnString)
                    Case eDataBaseTyp.SQLServer
                        oBS.DataSource = DataMaster.oSQL.openQuery(oSQL, ConnString)
                    Case eDataBaseTyp.MySQL
                        oBS.DataSource = DataMaster.oMySQL.openQuery(oSQL, ConnString)
                End Select
            Else
                Select Case (DataBaseType)
                    Case eDataBaseTyp.MDB
                        oBS.DataSource = DataMaster.oMDB.openQuery(oSQL)
                    Case eDataBaseTyp.SQLServer
                        oBS.DataSource = DataMaster.oSQL.openQuery(oSQL)
                    Case eDataBaseTyp.MySQL
                        oBS.DataSource = DataMaster.oMySQL.openQuery(oSQL)
                End Select
            End If
        End If
        With Me.ListBox1
            .DataSource = oBS ' this will show all
            .DisplayMember = cDisplayFld
            ' ValueMember is set only here, not in Load.
            .ValueMember = cIdFld
        End With
        ' The title-bar control box appears only when no rows were found; with rows the user
        ' leaves by picking one or through Escape.
        Me.ControlBox = oBS.Count <= 0
        Me.lblCOUNT1.Text = oBS.Count.ToString
    End Sub

    Private Sub frmSEARCH_List_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub


    Private Sub frmSEARCH_List_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With New HisabSys.Controls.Customizer.LstBox(ListBox1)
            .HighlighterColor = Color.Gold
        End With
        ' The options are copied here, so SearchOptions must be filled before the form is shown.
        cTable = SearchOptions.Table
        cIdFld = SearchOptions.IdFld
        cDisplayFld = SearchOptions.DisplayFld
        RestrictedFilter = SearchOptions.RestrictedFilter
        With ListBox1
            .DataSource = oBS ' this will show all
            .DisplayMember = cDisplayFld
        End With
        Me.ControlBox = oBS.Count <= 0
        Me.lblCOUNT1.Text = oBS.Count.ToString
    End Sub

    Private Sub txtFIND1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyDown
        Select Case e.KeyValue
            Case Keys.Down
                If ListBox1.Items.Count > 0 Then
                    ' Down sends two Tab keystrokes and moves focus to ListBox1 only when the list
                    ' has rows.
                    SendKeys.Send(vbTab & vbTab)
                    ListBox1.Focus()
                End If
        End Select
    End Sub

    Private Sub txtFIND1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyUp
        ' This runs on every key release, arrows included. % is stripped, brackets and * are
        ' enclosed in brackets and quotes are
        ' doubled so the typed text stays a literal prefix. For example, "Tom's" gives "
        ' group_name LIKE 'Tom''s%'". Empty text clears the filter.
        Dim fltr As String = sender.Text.ToString().Trim()
        ' Example: "a*b" becomes "a[*]b", giving the filter group_name LIKE 'a[*]b%'.
        fltr = BracketLikeChars(fltr)
        fltr = fltr.Replace("%", "")
        fltr = fltr.Replace("'", "''")
        fltr = CStr(IIf(fltr <> "", " " + cDisplayFld + " LIKE '" & fltr + "%'", ""))
        ' The filter works on the rows the DE handler already loaded, so no new query is run.
        oBS.Filter = fltr
        ControlBox = oBS.Count <= 0
        Me.lblCOUNT1.Text = oBS.Count.ToString
        ' NextKeySupport is True exactly when the filtered list has rows.
        If ListBox1.Items.Count > 0 Then
            txtFIND1.NextKeySupport = True
        Else
            txtFIND1.NextKeySupport = False
        End If
        ' With rows shown, Escape closes only once CurID holds a value; with an empty list it
        ' always closes.
        If e.KeyValue = Keys.Escape Then
            If ListBox1.Items.Count > 0 Then
                If CurID IsNot Nothing Then Me.Close()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wraps each [, ] and * in brackets so the LIKE filter matches them literally; other
    ''' characters pass through unchanged, and an empty string stays empty.
    ''' </summary>
    Private Function BracketLikeChars(ByVal s As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In s
            If c = "["c OrElse c = "]"c OrElse c = "*"c Then
                sb.Append("["c).Append(c).Append("]"c)
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub ListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        ' Releasing Ctrl sends Shift+Tab, moving focus to the previous control in tab order.
        If e.KeyValue = Keys.ControlKey Then
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        ' Up on the first item sends Shift+Tab, moving focus to the previous control in tab order.
        If e.KeyValue = Keys.Up Then If ListBox1.SelectedIndex = 0 Then SendKeys.Send("+{TAB}")
    End Sub

    ''' <summary>
    ''' Reads the named column from the current row and returns Nothing when the list is empty. The
    ''' column must be one the query selected, that is, set through SetTagFld before the DE handler
    ''' ran.
    ''' </summary>
    Friend Function GetTagValue(ByVal cTagField As String) As Object
        If ListBox1.Items.Count > 0 Then
            GetTagValue = oBS.Current.Item(cTagField)
        Else
            GetTagValue = Nothing
        End If
    End Function

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If sender.Items.Count > 0 Then
            ' Stores the current row's ID and display text; these are what the caller reads after
            ' the dialog closes.
            CurID_v = oBS.Current.Item(cIdFld)
            CurDesc_v = CStr(oBS.Current.Item(cDisplayFld))
            Me.Close()
        End If
    End Sub


    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If sender.Items.Count > 0 Then
            ' Enter acts like a double-click: it records the current row and closes the form.
            If (e.KeyChar = vbCr) Then
                CurID_v = oBS.Current.Item(cIdFld)
                CurDesc_v = CType(CType(oBS.Current, DataRowView), DataRowView).Item(cDisplayFld).ToString
                Me.Close()
            End If
        End If
    End Sub

End Class
End Namespace
