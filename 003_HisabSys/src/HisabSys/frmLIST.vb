' A pick-list form that shows a BindingSource in a grid and lets the user find a ListBox entry by
' typing. Each key release in the search box selects the first ListBox item starting with the
' typed text, and a keystroke that matches nothing is removed. Arrow keys, Ctrl and SendKeys tab
' presses move focus between the search box and the list.
Namespace HisabSys
Class frmLIST

    ''' <summary>
    ''' The grid's data source, attached in Load, so rows are added or filtered through this object.
    ''' </summary>
    Public WithEvents oBS As New BindingSource

    Public Property IdField As String = ""
    Public Property DisplayField As String = ""


    Public ReadOnly Property MyDefaultSize As Size
        Get
            Return New Size(298, 450)
        End Get
    End Property

#Region "LOAD"

    Private Sub frmLIST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oListBoxCustomizer As New Controls.Customizer.LstBox(ListBox1)
        oListBoxCustomizer.HighlighterColor = Color.Gold

        With DataGridViewAdv1
            .DataSource = oBS
            .Border.BorderStyle = eBorderStyle.None
        End With

    End Sub

#End Region

#Region "TEXT SEARCH"

    Private Sub txtFIND1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyDown
        If e.KeyValue = Keys.Down Then
            ' The Tab press goes into the key queue, so focus still lands on the list even if the
            ' Tab moves focus elsewhere first.
            SendKeys.Send("{TAB}")
            ListBox1.Focus()
        End If

        If e.KeyValue = Keys.Up Then
            ListBox1.Focus()
        End If
    End Sub

    Private Sub txtFIND1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFIND1.KeyUp
        ' Runs on key release so the text already includes the typed character. NextKeySupport
        ' stays on only while the list has items.
        setFilt2()
        If ListBox1.Items.Count > 0 Then
            txtFIND1.NextKeySupport = True
        Else
            txtFIND1.NextKeySupport = False
        End If
    End Sub

    Private Sub setFilt()
        Dim myStr As String = txtFIND1.Text.ToString.Trim
        myStr = myStr.Replace("_", "")
        myStr = myStr.Replace("%", "")
        myStr = myStr.Replace("'", "''")
        Dim FLT As String = IIf(myStr = "", "", " " & DisplayField & " LIKE '" & myStr & "%'")
        oBS.Filter = FLT
    End Sub

    Private Sub setFilt2()
        Dim myStr As String = txtFIND1.Text
        ' FindString does a case-insensitive prefix match and returns -1 when nothing matches. For
        ' example, with items "Cash" and "Bank", typing "Cax" finds no match, so the text is cut
        ' back to "Ca".
        Dim i As Integer = ListBox1.FindString(myStr)
        If i >= 0 Then
            ListBox1.SelectedIndex = i
        Else
            If txtFIND1.Text.Length > 0 Then
                txtFIND1.Text = txtFIND1.Text.Substring(0, txtFIND1.Text.Length - 1)
                ' Puts the caret at the end so the next keystroke is added after the trimmed text.
                txtFIND1.SelectionStart = txtFIND1.Text.Length
            End If

        End If
    End Sub

    Private Sub ListBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyUp
        If e.KeyValue = Keys.ControlKey Then
            ' Releasing Ctrl in the list sends Shift+Tab, moving focus back to the previous
            ' control.
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyValue = Keys.Up Then
            ' Pressing Up on the first item leaves the list with Shift+Tab instead of staying at
            ' index 0.
            If ListBox1.SelectedIndex = 0 Then
                SendKeys.Send("+{TAB}")
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
