' Sets up a form listing bill-wise payment journal entries. On load it sets the button modes,
' points the record navigator at parent rows filtered to one credit account and this entry screen,
' and styles a read-only grid showing accounts with debit and credit amounts. Esc or the exit
' button closes the form.
Namespace HisabGST
Public Class BillWisePayment
    Inherits HisabSys.oFormBase
    Private obs As New BindingSource
    Private Sub BillWisePayment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' With btnExit as the cancel button, pressing Esc runs btnExit_Click, which closes the
            ' form.
            Me.CancelButton = btnExit
            With Me.oAEM1

                .setTagInvert(btnFind)

                .setTagInvert(btnPrint)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(DataGridView1)
            End With

            With Me.RecNavigator1
                .SetConnString()
                ' Limits parent rows to a single fixed credit account GUID and to entries whose
                ' entryScreen is BillWisePayment.
                .TableParent.Filter = "CrAccGUID='39c7604f-55f3-1db1-12df-7fa57e9250aa' and entryScreen='BillWisePayment'"
                .SetPARENT(obs, "journal", "hID")
            End With
            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = False
                .RowHeades.HeadersWidth = 20
            End With
            With DataGridView1.ColDisplay
                .CaptionList = "Accounts, Dr. Amount, Cr. Amount,hID"
                ' The fourth column, hID, gets width 0, so it stays in the grid but is not
                ' visible.
                .WidthList = "200,120,120,0"
            End With
            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With
            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 12)
            DataGridView1.ColHeades.HeadersHeight = 30
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
End Namespace
