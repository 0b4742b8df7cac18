' Shows a search dialog where the user picks several records from a filtered, checkable list. The
' caller sets SearchOptions, and may call SetConn to use another database, before the form loads.
' Each change to the find text rebuilds a SELECT with a prefix LIKE filter and binds the result
' through oBS to the checked list. Buttons check, uncheck or invert all rows, and a label tracks
' checked/total. OK copies the ID field of every checked row into CurIDa, Cancel empties it, and
' the caller reads CurIDa after the form closes.
Option Explicit On
Namespace HisabSys
Friend Class frmSEARCHChk
    Inherits oFormBase
    ''' <summary>
    ''' These defaults are overwritten in Load from SearchOptions, so they only matter if
    ''' SearchOptions leaves them unset.
    ''' </summary>
    Private cTable As String = "accList"
    Private cIdFld As String = "ID"
    Private cDisplayFld As String = "group_name"
    ''' <summary>
    ''' An SQL condition placed before the LIKE test and joined with AND; an empty string adds no
    ''' condition.
    ''' </summary>
    Private RestrictedFilter As String = ""
    Private SearchOptions_v As New SearchOpt
    ''' <summary>
    ''' The same list instance lives for the whole form; OK and Cancel clear it rather than replace
    ''' it, so a reference taken from CurIDa stays valid.
    ''' </summary>
    Private CurIDa_v As New System.Collections.ArrayList
    ''' <summary>
    ''' Stays True until SetConn is called, and decides whether the search queries the business
    ''' database or the database given to SetConn.
    ''' </summary>
    Private IsBusinessDataBase_v As Boolean = True
    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB
    Private ConnString_v As String = ""

    Public Property SearchOptions() As HisabSys.SearchOpt
        Get
            Return SearchOptions_v
        End Get
        Set(ByVal value As HisabSys.SearchOpt)
            SearchOptions_v = value
        End Set
    End Property

    Public ReadOnly Property CurIDa() As System.Collections.ArrayList
        Get
            Return CurIDa_v
        End Get
    End Property
    Public ReadOnly Property IsBusinessDataBase() As Boolean
        Get
            Return IsBusinessDataBase_v
        End Get
    End Property
    ''' <summary>
    ''' Call this before the find text changes, or the first query still goes to the business
    ''' database. An empty conString keeps the chosen type but queries its default connection.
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

    Private Sub frmSEARCHChk_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ocls As HisabSys.Controls.Customizer.LstBox
        ocls = New HisabSys.Controls.Customizer.LstBox(CheckedListBox1)
        With ocls
            .HighlighterColor() = Color.Gold
        End With
        ' Values are copied once at load, so SearchOptions must be set before the form loads;
        ' later changes are ignored.
        With SearchOptions
            cTable = .Table
            cIdFld = .IdFld
            cDisplayFld = .DisplayFld
            RestrictedFilter = .RestrictedFilter
        End With

        With CheckedListBox1
            .DataSource = oBS

            .DisplayMember = cDisplayFld
        End With

        ' The title-bar close box is offered only while there are no rows, so with rows the user
        ' leaves through OK, Cancel or Escape.
        Me.ControlBox = (oBS.Count <= 0)
        ' The label reads checked/total, for example "2/5" when two of five rows are checked.
        lblCOUNT1.Text = CheckedListBox1.CheckedItems.Count.ToString & "/" & oBS.Count.ToString
    End Sub

    Private Sub txtFIND1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFIND1.TextChanged
        Dim strSQL As String
        Dim RestrictedFilterWithAndStr As String
        If RestrictedFilter.Length > 0 Then
            RestrictedFilterWithAndStr = RestrictedFilter & " AND "
        Else
            RestrictedFilterWithAndStr = ""
        End If
        ' With RestrictedFilter "type=1" and text " ab ", this builds SELECT group_name,ID FROM
        ' accList WHERE type=1 AND  (group_name LIKE ...) ORDER BY 1. The LIKE value is built from
        ' "ab%". Empty text leaves only "%", so every allowed row appears, sorted by the display
        ' field.
        strSQL = "SELECT " & cDisplayFld & "," & cIdFld & " FROM " & cTable & " WHERE " & RestrictedFilterWithAndStr & " (" & cDisplayFld & " LIKE " & oLIB.Strings.ToSave(txtFIND1.Text.Trim.ToString & "%") & ") ORDER BY 1"

        ' The business branch follows BusinessData.Master.DataBaseType and ignores DataBaseType_v.
        ' Any unmatched type leaves oBS's old data in place.
        If IsBusinessDataBase Then
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                    oBS.DataSource = DataMaster.oMDB.openQuery(strSQL)
                Case eDataBaseTyp.SQLServer
                    oBS.DataSource = DataMaster.oSQL.openQuery(strSQL, -100)
                Case eDataBaseTyp.MySQL
                    oBS.DataSource = DataMaster.oMySQL.openQuery(strSQL)
                Case Else
            End Select
        Else
            If ConnString.Length > 0 Then
                Select Case DataBaseType
                    Case eDataBaseTyp.MDB
                        oBS.DataSource = DataMaster.oMDB.openQuery(strSQL, ConnString, Nothing)
                    Case eDataBaseTyp.SQLServer
                        oBS.DataSource = DataMaster.oSQL.openQuery(strSQL, ConnString, Nothing, -100)
                    Case eDataBaseTyp.MySQL
                        oBS.DataSource = DataMaster.oMySQL.openQuery(strSQL, ConnString)
                    Case Else
                End Select
            Else
                Select Case DataBaseType
                    Case eDataBaseTyp.MDB
                        oBS.DataSource = DataMaster.oMDB.openQuery(strSQL)
                    Case eDataBaseTyp.SQLServer
                        oBS.DataSource = DataMaster.oSQL.openQuery(strSQL, -100)
                    Case eDataBaseTyp.MySQL
                        oBS.DataSource = DataMaster.oMySQL.openQuery(strSQL)
                    Case Else
                End Select
            End If

        End If


        With CheckedListBox1
            ' Rebinding here also sets ValueMember, which Load does not set.
            .DataSource = oBS
            .DisplayMember = cDisplayFld
            .ValueMember = cIdFld
        End With


        Me.ControlBox = (oBS.Count <= 0)
        lblCOUNT1.Text = CheckedListBox1.CheckedItems.Count.ToString & "/" & oBS.Count.ToString
    End Sub

    Private Sub txtFIND1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyDown
        Select Case e.KeyValue
            Case Keys.Down
                If CheckedListBox1.Items.Count > 0 Then
                    ' Two tabs are queued to move focus, and Focus() then puts the caret in the
                    ' list directly.
                    SendKeys.Send(vbTab & vbTab)
                    CheckedListBox1.Focus()
                End If
        End Select

    End Sub

    Private Sub txtFIND1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyUp
        ' Escape closes the form when the list is empty. With rows present, it closes only if
        ' CurIDa already holds IDs.
        If e.KeyValue = Keys.Escape Then
            If CheckedListBox1.Items.Count <> 0 Then
                If CurIDa.Count > 0 Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
        ' NextKeySupport follows whether the list has rows, so the find box's next-key behaviour
        ' is off when there is nothing to move to.
        If CheckedListBox1.Items.Count <> 0 Then
            txtFIND1.NextKeySupport = True
        Else
            txtFIND1.NextKeySupport = False
        End If
    End Sub

    Private Sub CheckedListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckedListBox1.KeyUp
        Select Case e.KeyValue
            ' Releasing Ctrl in the list sends Shift+Tab, moving focus back toward the find box.
            Case Keys.ControlKey
                SendKeys.Send("+{TAB}")
        End Select
    End Sub

    Private Sub CheckedListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckedListBox1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up on the first row leaves the list instead of staying put, returning focus
                ' toward the find box.
                If CheckedListBox1.SelectedIndex = 0 Then
                    SendKeys.Send("+{TAB}")
                End If
        End Select
    End Sub

    Private Sub CheckedListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckedListBox1.KeyPress
        ' sender is used late-bound here. Enter confirms through btnOk only when the list has
        ' rows.
        If sender.Items.Count > 0 Then
            Select Case e.KeyChar
                Case ControlChars.Cr
                    Me.btnOk.PerformClick()
            End Select
        End If
        lblCOUNT1.Text = CheckedListBox1.CheckedItems.Count.ToString & "/" & oBS.Count.ToString
    End Sub

    Private Sub btnChkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChkAll.Click
        If CheckedListBox1.Items.Count > 0 Then
            ' Each SetItemChecked raises ItemCheck, so the label updates during the loop and is
            ' set again at the end.
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, True)
            Next
        End If
        lblCOUNT1.Text = CheckedListBox1.CheckedItems.Count.ToString & "/" & oBS.Count.ToString
    End Sub

    Private Sub btnUnChkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnChkAll.Click
        If CheckedListBox1.Items.Count > 0 Then
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, False)
            Next
        End If
        lblCOUNT1.Text = CheckedListBox1.CheckedItems.Count.ToString & "/" & oBS.Count.ToString
    End Sub

    Private Sub btnInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvert.Click
        If CheckedListBox1.Items.Count > 0 Then
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                ' Each row's state is flipped on its own; with rows 1 and 3 of 4 checked, rows 2
                ' and 4 end up checked.
                CheckedListBox1.SetItemChecked(i, Not CheckedListBox1.GetItemChecked(i))
            Next
        End If
        lblCOUNT1.Text = CheckedListBox1.CheckedItems.Count.ToString & "/" & oBS.Count.ToString
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        CurIDa_v.Clear()
        ' CheckedIndices are list positions and are used to index oBS, which works because the
        ' list is bound to oBS in the same order. IDs are added in list order.
        For Each cIndex In CheckedListBox1.CheckedIndices
            CurIDa_v.Add(oBS.Item(cIndex).Item(cIdFld))
        Next
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clearing tells the caller that nothing was chosen, even after an earlier OK.
        CurIDa_v.Clear()
        Me.Close()
    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        lblCOUNT1.Text = CheckedListBox1.CheckedItems.Count.ToString & "/" & oBS.Count.ToString
    End Sub

    Private Sub CheckedListBox1_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        ' ItemCheck fires before the state changes, so the count is adjusted by the pending
        ' change. The other handlers refresh the label afterwards.
        Dim nChecked As Integer = CheckedListBox1.CheckedItems.Count
        ' With 3 rows checked, checking an unchecked row shows 4 before CheckedItems catches up;
        ' unchecking one shows 2.
        If e.CurrentValue = CheckState.Unchecked AndAlso e.NewValue <> CheckState.Unchecked Then
            nChecked += 1
        ElseIf e.CurrentValue <> CheckState.Unchecked AndAlso e.NewValue = CheckState.Unchecked Then
            nChecked -= 1
        End If
        lblCOUNT1.Text = nChecked.ToString & "/" & oBS.Count.ToString
    End Sub

End Class
End Namespace
