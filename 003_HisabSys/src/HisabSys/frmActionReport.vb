' Shows the action report text held by oSQL.DDL.MetaData.ActionReport, lets the user save it to a
' text file, and lets them open a saved file for viewing. Saved files go into a Logs folder under
' SystemData.Master.RootDataPath, named after the last database name. Load and Save both read the
' current report; Open shows file contents in the same text box instead.
Imports System.IO

Imports HisabSys.DataMaster

Namespace HisabSys
Friend Class frmActionReport



    Private Sub frmDecodingText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim xRes As String = oSQL.DDL.MetaData.ActionReport.jo.ToString

        TxtBox1.Text = xRes

        ' Cleared here; after a save it holds the saved file name.
        LabelSp1.Text = ""

    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        Dim xRes As String = oSQL.DDL.MetaData.ActionReport.jo.ToString

        ' An empty report writes nothing, so no empty log file is created.
        If Not IsEmpty(xRes) Then

            Dim xPath As String = AddBs(SystemData.Master.RootDataPath)
            xPath &= "Logs"

            If Not Directory.Exists(xPath) Then Directory.CreateDirectory(xPath)
            xPath = AddBs(xPath)

            ' Checked again because CreateDirectory can leave the folder missing or the path may
            ' have failed to resolve.
            If Directory.Exists(xPath) Then

                Dim xDBName As String = oSQL.DDL.MetaData.ActionReport.LastDatabaseName
                Dim xFName As String = "ActionReport." & ToProper(xDBName) & ".txt"

                ' False overwrites any earlier report for the same database name rather than
                ' appending.
                My.Computer.FileSystem.WriteAllText(xPath & xFName,
                                                    xRes, False)

                LabelSp1.Text = xFName

                ' The saved text comes from the report object, not from what the text box
                ' currently shows.
                ZENVAREX.Dialogs.MsgSplash.Splash(Me, "Saved " & xFName & vbCrLf & xPath & xFName, 1.0F, 0, 0, "", 0, 0)

            End If

        End If

    End Sub

    Private Sub btnOpen_Click(sender As System.Object, e As System.EventArgs) Handles btnOpen.Click

        Dim xPath As String = AddBs(SystemData.Master.RootDataPath)
        xPath &= "Logs"
        xPath = AddBs(xPath)

        ' Unlike Save, Open does not create Logs; if it is missing the dialog is never shown.
        If Directory.Exists(xPath) Then

            Dim xDBName As String = oSQL.DDL.MetaData.ActionReport.LastDatabaseName
            Dim xFName As String = "ActionReport." & ToProper(xDBName) & ".txt"

            Dim xPrePath As String = ""

            Using xDlg As New OpenFileDialog
            With xDlg
                .Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
                .FilterIndex = 1
                .Multiselect = False
                .InitialDirectory = xPath

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    xPrePath = .FileName
                End If

            End With
            End Using

            ' A cancelled dialog leaves xPrePath empty, so File.Exists fails and nothing is read.
            If File.Exists(xPrePath) Then
                Dim xText As String = ""
                xText = My.Computer.FileSystem.ReadAllText(xPrePath)

                If Not IsEmpty(xText) Then
                    ' Save stays disabled once a file is shown; an empty file leaves the box and
                    ' button unchanged.
                    btnSave.Enabled = False
                    TxtBox1.Text = xText
                End If

            End If

        End If

    End Sub

End Class

End Namespace
