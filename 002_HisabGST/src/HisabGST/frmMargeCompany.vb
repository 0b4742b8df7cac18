' Holds three string fields that start empty and a helper that shows a wait dialog modally, then
' gives focus back to this form, reporting any error through ShowError.
Imports HisabSys
Imports HisabSys.oDate
Imports System.Data.SqlClient
Imports HisabGST.HisabError.clsCommon
Imports Newtonsoft.Json.Linq
Imports HisabSAP.DBManager.ConnectionString
Imports System.IO.Compression
Imports HisabGST.GstApi.ComGstApi

Namespace HisabGST
Public Class frmMargeCompany

    Dim SourceDb1 As String = ""
    Dim SourceDb2 As String = ""
    Dim TargetDb As String = ""

    Private Sub WaitWindow()
        Try
            Dim WaitWindowForm As New frmWaitWind
            ' ShowDialog blocks until the dialog closes, so Dispose and Activate run only after it
            ' is dismissed.
            WaitWindowForm.ShowDialog()
            WaitWindowForm.Dispose()
            Activate()

        Catch ex As Exception
            ShowError(ex)
        End Try
    End Sub

End Class
End Namespace
