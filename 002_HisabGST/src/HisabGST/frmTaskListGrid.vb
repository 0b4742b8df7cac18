' Shows tasks from TasksDetailsView in a grid and lets the user pick one, with optional filtering
' by title, assigner and assignee. Load and search both put query results into the shared
' BindingSource, which feeds the grid. Pressing Enter or double-clicking the grid closes the form.
' The Disposed handler then copies the current row's hid into _myChoice, so a caller should read
' myChoice only after the form has been disposed.
Namespace HisabGST
Public Class frmTaskListGrid
    ''' <summary>
    ''' Shared between the queries and the grid; its Current row decides which task is returned when
    ''' the form is disposed.
    ''' </summary>
    Private obs As New BindingSource
    ''' <summary>
    ''' Stays 0 when the list is empty at disposal, so callers can treat 0 as no selection.
    ''' </summary>
    Private _myChoice As Integer = 0


    Property myChoice() As Integer
        Get
            Return _myChoice
        End Get
        Set(ByVal value As Integer)
            _myChoice = value
        End Set
    End Property
    Private Sub frmTaskListGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Lets the form's KeyPress handler see Enter even while the grid has focus.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select hid,ProposedStartDate,ltrim(rtrim(TaskTitle)) as TaskTitle,ltrim(rtrim(AssignedByNm)) as AssignedByNm,ltrim(rtrim(AssignedToNm)) as AssignedToNm,ltrim(rtrim(PresentStatus)) as PresentStatus from TasksDetailsView order by ProposedStartDate", HisabSys.eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()

        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim sCriteria As String = ""
        Dim sCr1 As String = ""
        Dim sCr2 As String = ""
        Dim sCr3 As String = ""
        ' Single quotes are doubled so the text stays inside the SQL literal, e.g. Ann's becomes
        ' Ann''s. An empty box gives LIKE '%%', which matches every non-null value.
        If Len(TxtBox1.Text.Trim) > 0 Then
            sCr1 = "TaskTitle LIKE '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%'"
        Else
            sCr1 = "TaskTitle LIKE '%%'"
        End If
        If Len(TxtBox2.Text.Trim) > 0 Then
            sCr2 = " AND AssignedByNm LIKE '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            sCr2 = " AND AssignedByNm LIKE '%%'"
        End If
        If Len(TxtBox3.Text.Trim) > 0 Then
            sCr3 = " AND AssignedToNm LIKE '%" & TxtBox3.Text.Trim.Replace("'", "''") & "%'"
        Else
            sCr3 = " AND AssignedToNm LIKE '%%'"
        End If
        If Len(sCr1) > 0 Or Len(sCr2) > 0 Or Len(sCr3) > 0 Then
            ' With only TxtBox1 set to audit, this gives WHERE TaskTitle LIKE '%audit%' AND
            ' AssignedByNm LIKE '%%' AND AssignedToNm LIKE '%%'.
            sCriteria = "WHERE " & sCr1 & sCr2 & sCr3
        Else
            sCriteria = ""
        End If
        If Len(sCriteria) > 0 Then

            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select hid,ProposedStartDate,ltrim(rtrim(TaskTitle)) as TaskTitle,ltrim(rtrim(AssignedByNm)) as AssignedByNm,ltrim(rtrim(AssignedToNm)) as AssignedToNm,ltrim(rtrim(PresentStatus)) as PresentStatus from TasksDetailsView " & sCriteria & " order by ProposedStartDate", HisabSys.eConnString.BussinessOrData, -100)
        Else
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select hid,ProposedStartDate,ltrim(rtrim(TaskTitle)) as TaskTitle,ltrim(rtrim(AssignedByNm)) as AssignedByNm,ltrim(rtrim(AssignedToNm)) as AssignedToNm,ltrim(rtrim(PresentStatus)) as PresentStatus from TasksDetailsView order by ProposedStartDate", HisabSys.eConnString.BussinessOrData, -100)
        End If

        ' When nothing matches, the user is told, the full unfiltered list is reloaded and focus
        ' returns to the first search box.
        If obs.Count > 0 Then
            With GridControl1
                .DataSource = obs
            End With
            GridControl1.Focus()
        Else
            MessageBox.Show("No such task available")
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select hid,ProposedStartDate,ltrim(rtrim(TaskTitle)) as TaskTitle,ltrim(rtrim(AssignedByNm)) as AssignedByNm,ltrim(rtrim(AssignedToNm)) as AssignedToNm,ltrim(rtrim(PresentStatus)) as PresentStatus from TasksDetailsView order by ProposedStartDate", HisabSys.eConnString.BussinessOrData, -100)
            With GridControl1
                .DataSource = obs
            End With
            TxtBox1.Focus()
        End If
    End Sub
    Private Sub frmTaskListGrid_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' With no rows, Current has no row to read, so this check keeps _myChoice at its
            ' previous value.
            If obs.Count > 0 Then
                _myChoice = CInt(obs.Current("hID"))
            End If
        Catch ex As Exception
            Call HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmTaskListGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Chr(13) is Enter; closing here returns the grid's current row.
        If e.KeyChar = Chr(13) Then Me.Close()
    End Sub

    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick
        ' Double-clicking a row closes the form and selects that row the same way Enter does.
        Me.Close()
    End Sub
End Class
End Namespace
