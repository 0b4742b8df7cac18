' Lets the user tick any number of ListMaster rows with underGroupID 2 and turns them into a
' filter fragment. Load binds their names to the checked list MFGList. Enter closes the form.
' FormClosing then joins the ticked rows' hID values with commas and stores the fragment in
' myChoice.
Imports System.Windows.Forms

Namespace HisabGST
Public Class frmRouteList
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

    Private Sub frmRouteList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim sResp As String = ""
            ' Ticked rows are visited in list order, which is name order from the query.
            For Each item As Object In MFGList.CheckedItems
                If Len(sResp) = 0 Then
                    ' CheckedItems yields bound row objects typed as Object, so the hID column is
                    ' read late-bound by name.
                    sResp += item.item("hID").ToString
                Else
                    sResp += "," + item.item("hID").ToString
                End If
            Next

            ' Example: hIDs 3 and 9 give "in [3,9] " with a trailing space. With nothing ticked,
            ' ">0" is used, matching any positive hID rather than none.
            If Len(sResp) = 0 Then _myChoice = ">0" Else _myChoice = "in [" + sResp + "] "
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmRouteList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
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

    Private Sub frmRouteList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then Me.Close()
    End Sub
End Class
End Namespace
