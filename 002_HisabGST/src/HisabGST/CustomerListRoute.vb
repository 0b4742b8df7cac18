' A pick list of customers for sales entry. The caller sets myEntryMode, and myRouteID when
' needed, before the form loads. Load then chooses a query by mode and by the route option, fills
' the binding source and binds it to the grid. Enter closes the form, and on disposal the current
' row's hID is copied into myChoice for the caller to read afterwards. A mode other than the two
' tested strings loads no rows, so myChoice keeps its prior value.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports HisabSys
Imports HisabGST.HisabError

Namespace HisabGST
Public Class CustomerListRoute
    ''' <summary>
    ''' Shared by Load and Disposed; the grid is bound through it, so its Current row follows the
    ''' grid's focused row.
    ''' </summary>
    Dim obs As New BindingSource
    Public Property myChoice() As Integer
        Get
            Return _myChoice
        End Get
        Set (ByVal value As Integer)
            _myChoice = value
        End Set
    End Property

    Dim _myChoice As Integer = 0
    Public Property myRouteID() As Integer
        Get
            Return _myRouteID
        End Get
        Set (ByVal value As Integer)
            _myRouteID = value
        End Set
    End Property

    ''' <summary>
    ''' Concatenated into the route query; as an Integer it can only add digits to the SQL text.
    ''' </summary>
    Dim _myRouteID As Integer = 0
    Public Property myEntryMode() As String
        Get
            Return _myEntryMode
        End Get
        Set (ByVal value As String)
            _myEntryMode = value
        End Set
    End Property

    ''' <summary>
    ''' Compared case-sensitively; only "Sales Return" and "Sales" load any data.
    ''' </summary>
    Dim _myEntryMode As String = ""

#Region "Form Events"
    Private Sub CustomerListRoute_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' Runs after closing, so the choice is taken from the binding source; the Count check
            ' avoids reading Current when nothing was loaded.
            If obs.Count > 0 Then _myChoice = obs.Current("hID")
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub CustomerListRoute_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Lets the form's KeyPress handler see Enter while the grid has focus.
            Me.KeyPreview = True
            ' Sales Return skips the route, ledger and inactive filters that the Sales queries
            ' apply.
            If _myEntryMode = "Sales Return" Then
                obs.DataSource = (oSQL.openQuery("SELECT nm ,identifier,hID from acclist WHERE (PrimaryLavelID=35 OR PrimaryLavelID=27)  ORDER BY nm", -100))
            ElseIf _myEntryMode = "Sales" Then
                If oOPTION1.ShowCustomerListByRoute Then
                    obs.DataSource = (oSQL.openQuery("SELECT nm,identifier,hID from CustomerListByRoute WHERE (PrimaryLavelID=35) AND ID1=" & _myRouteID.ToString & " ORDER BY nm", -100))
                Else
                    obs.DataSource = (oSQL.openQuery("SELECT nm ,identifier,hID from acclist WHERE (dbo.acclist.is_ledger < 2) AND (dbo.acclist.is_inactive = 0) AND (dbo.acclist.PrimaryLavelID = 35 OR dbo.acclist.PrimaryLavelID = 27)  ORDER BY nm", -100))
                End If
            End If


            Me.GridControl1.DataSource = (obs)
            Me.GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub CustomerListRoute_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Closing triggers disposal, which records the selected row.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then Me.Close()
    End Sub
#End Region
End Class
End Namespace
