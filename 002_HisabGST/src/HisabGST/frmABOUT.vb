Namespace HisabGstES
''' <summary>
''' Help > About: the program's name, version and the framework it runs on.
''' </summary>
Public Class frmABOUT

    Private Sub frmABOUT_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblProduct.Text = Application.ProductName
        lblVersion.Text = "Version " & Application.ProductVersion
        lblFramework.Text = "HisabSys " & GetType(HisabSys.SystemEvents).Assembly.GetName.Version.ToString
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
End Namespace
