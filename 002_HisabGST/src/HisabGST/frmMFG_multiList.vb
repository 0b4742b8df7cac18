' Lets the user tick several manufacturers from listMaster rows with underGroupID 3, and on
' closing turns the ticks into a SQL WHERE fragment on mfgID, stored in myChoice for a caller to
' splice into its own query.
Imports DevExpress.XtraEditors
Imports HisabSys.DataMaster
Namespace HisabGST
Public Class frmMFG_MultiList
    Dim obs As New BindingSource
    Dim _myChoice As String = ""


    Public Property myChoice As String
        Get
            Return _myChoice
        End Get
        Set(ByVal value As String)
            _myChoice = value
        End Set
    End Property

    ''' <summary>
    ''' Every close path, whether Enter or the window button, rebuilds the fragment: ticked hIDs 4
    ''' and 9 give " where mfgID in (4,9) ", and with nothing ticked it falls back to " where mfgID
    ''' &gt; 0 ".
    ''' </summary>
    Private Sub frmMFG_MultiList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            Dim mRes As String = ""

            ' Each checked entry is a bound row, and its hID is read by late binding, so the ID
            ' comes from the data rather than the displayed name.
            For Each itm As Object In Me.MFGList.CheckedItems
                If Len(mRes) = 0 Then
                    mRes &= itm.item("hID").ToString
                Else
                    mRes &= "," & itm.item("hID").ToString
                End If
            Next
            If Len(mRes) = 0 Then
                Me._myChoice = " where mfgID > 0 "
            Else
                Me._myChoice = " where mfgID in (" & mRes & ") "
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmMFG_MultiList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.KeyPreview = True
            obs.DataSource = oSQL.openQuery("select nm,hID from listMaster where underGroupID=3 ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
            With MFGList
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            MFGList.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmMFG_MultiList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.Close()
        End If
    End Sub


End Class
End Namespace
