' Lets the user tick several ListMaster rows with underGroupID 2 and produces an SQL-style IN
' fragment of their hID values. Load binds the names to MFGList, and Enter closes the form. On
' FormClosing the ticked hIDs are comma-joined in list order and stored in myChoice. The caller
' reads myChoice after the form closes.
Imports System.Windows.Forms

Namespace HisabGST
Public Class frmRouteListMulti
    Dim obs As New BindingSource
    Dim _myChoice As String = ""

    Property myChoice() As String
        Get
            Return _myChoice
        End Get
        Set(value As String)
            _myChoice = value
        End Set
    End Property

    Private Sub frmRouteListMulti_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim sResp As String = ""
            ' Rows are visited in the list's order, so ids come out sorted by name.
            For Each item As Object In MFGList.CheckedItems
                If Len(sResp) = 0 Then
                    sResp += item.item("hID").ToString
                Else
                    sResp += "," + item.item("hID").ToString
                End If
            Next

            ' Example: ticked hIDs 3 and 9 give "in (3,9) "; no ticks give " >0". That has a
            ' leading space and matches every positive hID.
            If Len(sResp) = 0 Then _myChoice = " >0" Else _myChoice = "in (" + sResp + ") "
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmRouteListMulti_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Lets Enter reach the form's KeyPress handler while MFGList has focus.
            Me.KeyPreview = True
            obs.DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID=2 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With MFGList
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            Me.MFGList.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmRouteListMulti_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then Me.Close()
    End Sub

    Private Sub ItemList1_DoubleClick(sender As Object, e As EventArgs) Handles MFGList.DoubleClick

    End Sub
End Class
End Namespace
