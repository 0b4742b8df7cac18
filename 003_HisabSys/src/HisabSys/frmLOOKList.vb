' Shows a SQL query's rows in a list so the user can pick one row, or tick several, and keeps the
' chosen ID-column values. The DE handler loads the data and sets the close-button state. A
' double-click or Enter then calls SeleIds, which stores the result in CurID or CurIDa and closes
' the form.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace HisabSys
Friend Class frmLOOKList

    ''' <summary>
    ''' Single-pick result. It is set only by SeleIds, so it stays Nothing if the form closes
    ''' without a double-click or Enter.
    ''' </summary>
    Private CurID_v As Object = Nothing
    Private CurIDa_v As New ArrayList

    Public ReadOnly Property CurID As Object
        Get
            Return CurID_v
        End Get
    End Property

    Public ReadOnly Property CurIDa As ArrayList
        Get
            Return CurIDa_v
        End Get
    End Property


    <System.ComponentModel.DefaultValue(-1)>
    <System.ComponentModel.Description("The column index to be provided for storage of ID.")>
    Public Property IdColumn As Integer = -1

    Public Overloads Property Sql As String = ""

    Private Sub frmLOOKList_DE() Handles Me.DE
        ' Data is loaded only for these three database types; for any other value the list gets no
        ' data source.
        Select Case BusinessData.Master.DataBaseType
            Case eDataBaseTyp.MDB
                LstView1.DataSource = DataMaster.oMDB.openQuery(Sql)
            Case eDataBaseTyp.SQLServer
                LstView1.DataSource = DataMaster.oSQL.openQuery(Sql, -100)
            Case eDataBaseTyp.MySQL
                LstView1.DataSource = DataMaster.oMySQL.openQuery(Sql)
        End Select

        LstView1.SelectFirstItem()

        ' The close button is disabled whenever rows exist and enabled only for an empty result.
        ' Load applies the same rule before the data arrives.
        If LstView1.Items.Count > 0 Then
            HisabForm.CloseButtonDisabled = True
        Else
            HisabForm.CloseButtonDisabled = False
        End If
    End Sub

    Private Sub frmLOOKList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
    End Sub

    Private Sub frmLOOKList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblCOUNT1.BorderStyle = BorderStyle.None
        lblTitle2.BorderStyle = BorderStyle.None

        If LstView1.Items.Count > 0 Then
            HisabForm.CloseButtonDisabled = True
        Else
            HisabForm.CloseButtonDisabled = False
        End If
    End Sub

    Private Sub SeleIds()
        ' Checkbox mode collects every ticked row as text. For example, with rows 0 and 2 ticked
        ' and IdColumn 1, CurIDa ends up holding those rows' column-1 texts in row order. IdColumn
        ' must then be a valid subitem index.
        If LstView1.CheckBoxes = False Then
            CurID_v = LstView1.GetValue(IdColumn)
        Else
            CurIDa_v.Clear()
            For x = 0 To LstView1.Items.Count - 1
                If LstView1.Items(x).Checked Then
                    CurIDa_v.Add(LstView1.Items(x).SubItems(IdColumn).Text.ToString)
                End If
            Next
        End If

        Me.Close()
    End Sub

    Private Sub LstView1_DoubleClick(sender As Object, e As EventArgs) Handles LstView1.DoubleClick
        SeleIds()
    End Sub

    Private Sub LstView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LstView1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            SeleIds()
        End If
    End Sub
End Class
End Namespace
