' Shows the active ListMaster entries of group 8 as a checked list and, when the form closes,
' turns the checked entries into two filter fragments that callers read through properties. Load
' binds the list to the query result, and FormClosing builds the fragments from the checked items'
' hID and listValue columns. Callers should read myTaxIDchoice and myTaxPercentchoice after the
' form has closed. Both stay empty when nothing is checked.
Imports HisabSys
Imports HisabGstES
Imports DevExpress.XtraEditors

Namespace HisabGST
Public Class frmTaxList

    Dim obs As New BindingSource

    ''' <summary>
    ''' Only FormClosing fills this. An empty string means no tax entry was checked.
    ''' </summary>
    Private _myTaxIDchoice As String = ""
    Public Property myTaxIDchoice() As String
        Get
            Return _myTaxIDchoice
        End Get
        Set(ByVal Value As String)
            _myTaxIDchoice = Value
        End Set
    End Property
    Private _myTaxPercentchoice As String = ""
    Public Property myTaxPercentchoice() As String
        Get
            Return _myTaxPercentchoice
        End Get
        Set(ByVal Value As String)
            _myTaxPercentchoice = Value
        End Set
    End Property

    Private Sub frmTaxList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim i As Object
            Dim strhID As String = ""
            Dim strListValue As String = ""
            ' Each checked item is read by column name, so the bound query must keep its hID and
            ' listValue columns.
            For Each i In TaxList.CheckedItems
                If Len(strhID) = 0 Then
                    strhID = i.item("hID").ToString
                Else
                    strhID = strhID & "," & i.item("hID").ToString
                End If
                If Len(strListValue) = 0 Then
                    strListValue = i.item("listValue").ToString
                Else
                    strListValue = strListValue & "," & i.item("listValue").ToString
                End If
            Next
            If Len(strhID) = 0 Then
                _myTaxIDchoice = ""
            Else
                ' For example, checked hIDs 3 and 7 give "in [3,7] ", including the trailing
                ' space.
                _myTaxIDchoice = "in [" & strhID & "] "
            End If
            If Len(strListValue) = 0 Then
                _myTaxPercentchoice = ""
            Else
                _myTaxPercentchoice = "in [" & strListValue & "] "
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmTaxList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' KeyPreview lets the form's KeyPress handler see Enter even while the list has focus.
            Me.KeyPreview = True
            obs.DataSource = DataMaster.oSQL.openQuery("select nm,listValue,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", eConnString.BussinessOrData, -100)
            With TaxList
                .DataSource = obs
                .DisplayMember = "nm"
            End With
            TaxList.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmTaxList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Pressing Enter closes the form, which raises FormClosing and so fills both choice
        ' properties.
        If e.KeyChar = Chr(13) Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
