' A pick-list dialog that runs the Sql query against whichever database type is configured, binds
' the rows to the grid and can start on the row whose IdFieldNm equals InitialId. Typing in
' txtFIND1 narrows the BindingSource with a LIKE filter on SearchFieldNm. Enter or double-click in
' the grid copies the current row's IdFieldNm value into CurID and closes the form, so the caller
' reads CurID afterwards. Whether the close button and Esc work follows whether the grid holds
' rows.
Imports System.ComponentModel

Namespace HisabSys
Friend Class frmListBrow
    Inherits oFormBase

    Public WithEvents oBS As New BindingSource


    Private CurID_v As Object = Nothing
    Public ReadOnly Property CurID() As Object
        Get
            Return CurID_v
        End Get
    End Property

    Private CurIDa_v As New ArrayList
    Public ReadOnly Property CurIDa() As ArrayList
        Get
            Return CurIDa_v
        End Get
    End Property


    '=========================================================

    Private IdFieldNm_v As String = ""
    <Description("Ihe name of ID field whose value is returned after ListBox selection.")> _
    Public Property IdFieldNm() As String
        Get
            Return IdFieldNm_v
        End Get
        Set(ByVal Value As String)
            IdFieldNm_v = Value
        End Set
    End Property

    Private SearchFieldNm_v As String = ""
    <Description("Ihe name of field on which Keypress search will be done.")> _
    Public Property SearchFieldNm() As String
        Get
            Return SearchFieldNm_v
        End Get
        Set(ByVal Value As String)
            SearchFieldNm_v = Value
            ' Keeps the grid's SearchMember on the same field the filter uses.
            With DataGridView1
                .SearchMember = Value
            End With
        End Set
    End Property

    Private cSql As String = ""
    Public Property Sql() As String
        Get
            Return cSql
        End Get
        Set(ByVal Value As String)
            cSql = Value
        End Set
    End Property


    Private InitialId_v As Integer = -1
    ''' <summary>
    ''' Only values above zero make the DE handler position the list, so the default of -1 leaves
    ''' the first row current.
    ''' </summary>
    <DefaultValue(-1)> _
    Public Property InitialId() As Integer
        Get
            Return InitialId_v
        End Get
        Set(ByVal Value As Integer)
            InitialId_v = Value
        End Set
    End Property

    Private Sub frmListBrow_DE() Handles Me.DE


        ' For a database type not listed here, oBS.DataSource is not set by this handler.
        Select Case BusinessData.Master.DataBaseType
            Case eDataBaseTyp.MDB
                oBS.DataSource = DataMaster.oMDB.openQuery(Sql)
            Case eDataBaseTyp.SQLServer
                oBS.DataSource = DataMaster.oSQL.openQuery(Sql, -100)
            Case eDataBaseTyp.MySQL
                oBS.DataSource = DataMaster.oMySQL.openQuery(Sql)
        End Select
        DataGridView1.DataSource = oBS
        If oBS.Count > 0 Then
            Select Case InitialId
                Case Is > 0
                    oBS.Position = oBS.Find(IdFieldNm, InitialId)
                    ' Copies the chosen row's search value into the find box, and the Shown
                    ' handler then selects that text so typing replaces it.
                    txtFIND1.Text = oBS.Current(SearchFieldNm).ToString
            End Select
        End If
        ' With rows present the close button is disabled and Esc does not close, so the user picks
        ' a row; an empty list can be dismissed.
        HisabForm.CloseButtonDisabled = (DataGridView1.RowCount > 0)
        HisabForm.EscCloseSupport = (DataGridView1.RowCount <= 0)
    End Sub

    Private Sub frmListBrow_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtFIND1.SelectAll()
    End Sub


    Private Sub frmListBrow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Hide()
    End Sub

    Private Sub frmListBrow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With DataGridView1
            .ReadOnly = True
            .RowHeades.HeadersVisible = False
        End With
    End Sub
    Private Sub txtFIND1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyDown
        ' Key value 40 is Down arrow: it moves focus from the find box into the grid.
        If e.KeyValue = 40 Then
            SendKeys.Send("{TAB}")
            DataGridView1.Focus()
        End If
    End Sub
    Private Sub txtFIND1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyUp
        setFilt()
        If DataGridView1.RowCount > 0 Then
            ' Turned on only while the filter leaves at least one row.
            txtFIND1.NextKeySupport = True
        Else
            txtFIND1.NextKeySupport = False
        End If
    End Sub
    ''' <summary>
    ''' Doubles single quotes so the text stays inside the quoted filter literal, and wraps *, %, [
    ''' and ] in brackets so they match literally; for example "O'Neil 5%" becomes "O''Neil 5[%]".
    ''' </summary>
    Private Shared Function EscLike(ByVal cText As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In cText
            Select Case ch
                Case "'"c
                    sb.Append("''")
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function
    Private Sub setFilt()
        If SearchFieldNm.Length > 0 Then
            If txtFIND1.Text.Length > 0 Then
                Dim cFind = txtFIND1.Text
                ' Defaults to a prefix match: typing "ab" on field Name gives " Name LIKE 'ab%'".
                Dim cFilt As String = IIf(cFind <> "", " " & SearchFieldNm & " LIKE '" & EscLike(cFind) & "%'", "")
                ' When the BinarySearch setting is on, the match becomes a substring match, "ab"
                ' giving " Name LIKE '%ab%'".
                If ZENVAREX.Dialogs.ListBrow.BinarySearch Then cFilt = IIf(cFind <> "", " " & SearchFieldNm & " LIKE '%" & EscLike(cFind) & "%'", "")
                oBS.Filter = cFilt
                ' Only with this setting are close and Esc re-evaluated against the filtered row
                ' count.
                If ZENVAREX.Dialogs.ListBrow.CloseSupportForFilteredBlank Then
                    HisabForm.CloseButtonDisabled = (DataGridView1.RowCount > 0)
                    HisabForm.EscCloseSupport = (DataGridView1.RowCount <= 0)
                End If
            Else
                ' An empty find box shows all rows again; with no SearchFieldNm the handler
                ' changes nothing.
                oBS.RemoveFilter()
            End If
        End If 'find
    End Sub
    Private Sub SeleIds()
        ' CurID is set only when rows exist and an ID field is named; otherwise it keeps its
        ' earlier value, but the form still closes.
        If oBS.Count > 0 AndAlso IdFieldNm.Length > 0 Then
            CurID_v = oBS.Current(IdFieldNm)
        End If
        Me.Close()
    End Sub
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        SeleIds()
    End Sub
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' Up arrow (38) on the first row, or with no current row, returns to the find box.
        If e.KeyValue = 38 Then
            If DataGridView1.CurrentRow Is Nothing OrElse DataGridView1.CurrentRow.Index = 0 Then txtFIND1.Focus()
        ElseIf e.KeyValue = 36 Then 'home ie first row
            If DataGridView1.RowCount > 0 Then
                ' Home (36) first jumps to the top row; pressing it again while row 0 is selected
                ' returns to the find box.
                If DataGridView1.Rows(0).Selected Then
                    txtFIND1.Focus()
                Else
                    DataGridView1.GoRowTop()
                End If
            End If
        ElseIf e.KeyValue = 35 Then 'end ie last row
            DataGridView1.GoRowBottom()
        End If
    End Sub
    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        ' Character 13 is Enter, which picks the current row like a double-click.
        If Asc(e.KeyChar) = 13 Then 'enter
            SeleIds()
        End If
    End Sub
End Class
End Namespace
