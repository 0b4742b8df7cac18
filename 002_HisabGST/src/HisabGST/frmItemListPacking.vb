' A picker form that lists rows from ItemListForImportBill so the user can match an item from an
' imported bill. The caller sets myItemFromImport and myItemPacking to fill the heading label,
' then shows the form. Load fills a BindingSource that the grid and the search button share. On
' disposal, the current row's hID, name and packing are copied into the properties for the caller
' to read. myItemFound stays True unless btnNotFound is used.
Option Explicit On

Imports HisabSys
Imports HisabSys.clsSQL

Namespace HisabGST
Public Class frmItemListPacking

    ''' <summary>
    ''' The grid is bound to this list, and its Current row is the selection that is read back when
    ''' the form is disposed.
    ''' </summary>
    Private obs As New BindingSource()

    Private _myhID As Integer = 0
    Private _myItemName As String = ""
    Private _myItemPacking As String = ""
    Private _myItemFromImport As String = ""
    ''' <summary>
    ''' Defaults to True, so closing the form any way other than btnNotFound reports a match.
    ''' </summary>
    Private _myItemFound As Boolean = True

    Public Property myhID As Integer
        Get
            Return _myhID
        End Get
        Set(value As Integer)
            _myhID = value
        End Set
    End Property

    Public Property myItemName As String
        Get
            Return _myItemName
        End Get
        Set(value As String)
            _myItemName = value
        End Set
    End Property

    Public Property myItemPacking As String
        Get
            Return _myItemPacking
        End Get
        Set(value As String)
            _myItemPacking = value
        End Set
    End Property

    Public Property myItemFromImport As String
        Get
            Return _myItemFromImport
        End Get
        Set(value As String)
            _myItemFromImport = value
        End Set
    End Property

    Public Property myItemFound As Boolean
        Get
            Return _myItemFound
        End Get
        Set(value As Boolean)
            _myItemFound = value
        End Set
    End Property

    ''' <summary>
    ''' The fields are copied here rather than on a button, so Enter and every other way of closing
    ''' return the current row. If the list is empty, the fields keep whatever the caller set.
    ''' </summary>
    Private Sub frmItemListPacking_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            If obs.Count > 0 Then
                _myhID = CInt(obs.Current("hID"))
                _myItemName = CStr(obs.Current("nm"))

                ' DBNull.ToString gives an empty string, so a null packing becomes "" instead of
                ' reaching CStr, which would throw on DBNull.
                If Len(obs.Current("packing").ToString) = 0 Then
                    _myItemPacking = ""
                Else
                    _myItemPacking = CStr(obs.Current("packing"))
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmItemListPacking_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' KeyPreview lets the form's KeyPress see Enter before the focused grid consumes it.
            Me.KeyPreview = True

            obs.DataSource = DataMaster.oSQL.openQuery("select nm,packing,hID from ItemListForImportBill order by nm", eConnString.BussinessOrData, -100)
            ' For example, an import item "SUGAR" with packing "50 KG" shows as "SUGAR  ( 50 KG
            ' )".
            lblItem.Text = _myItemFromImport & "  ( " & _myItemPacking & " )"
            GridControl1.DataSource = obs

            GridControl1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmItemListPacking_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.Close()
        End If
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs)
        Me.Close()

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strQuery As String = ""
        ' When both boxes are filled, both substrings must appear in nm in any order, so "para"
        ' and "500" match "PARACETAMOL 500". Quotes are doubled to stay inside the SQL literal.
        If Len(Me.TxtBox1.Text.Trim) > 0 And Len(Me.TxtBox2.Text.Trim) > 0 Then
            strQuery = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%' AND nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
        Else
            If Len(Me.TxtBox1.Text.Trim) > 0 And Len(Me.TxtBox2.Text.Trim) = 0 Then
                strQuery = "where nm like '%" & TxtBox1.Text.Trim.Replace("'", "''") & "%'"
            ElseIf Len(Me.TxtBox1.Text.Trim) = 0 And Len(Me.TxtBox2.Text.Trim) > 0 Then
                strQuery = "where nm like '%" & TxtBox2.Text.Trim.Replace("'", "''") & "%'"
            Else
                strQuery = ""
            End If
        End If

        If Len(strQuery) > 0 Then
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,packing,hID from ItemListForImportBill " & strQuery & " order by nm", eConnString.BussinessOrData, -100)
        Else
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,packing,hID from ItemListForImportBill order by nm", eConnString.BussinessOrData, -100)
        End If

        If obs.Count > 0 Then
            Me.GridControl1.DataSource = obs

            GridControl1.Focus()
        Else
            MessageBox.Show("No such item available")
            ' The grid is already bound to obs, so reloading the full list restores every row
            ' after a failed search.
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,packing,hID from ItemListForImportBill order by nm", eConnString.BussinessOrData, -100)
            TxtBox1.Focus()
        End If
    End Sub

    Private Sub btnNotFound_Click(sender As Object, e As EventArgs) Handles btnNotFound.Click
        ' Disposed still copies the current row afterwards, so callers must test myItemFound
        ' before using hID.
        _myItemFound = False
        Me.Close()
    End Sub
End Class
End Namespace
