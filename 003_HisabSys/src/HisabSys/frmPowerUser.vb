Namespace HisabSys
Friend Class frmPowerUser
    Inherits oFormBase
    Private Sub frmPowerUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PictureBox1.Image = SystemData.Master.Logo

        Label2.Text = SystemData.Master.ProductName & ", v " & My.Application.Info.Version.ToString
        Label3.Text = My.Application.Info.Copyright

        myEnabDisab()
    End Sub

    ''' <summary>
    ''' LinkLabel3 ends up hidden on every path, and LinkLabel1, 2 and 6 are shown only when not in
    ''' LAN mode and the database type is SQLServer.
    ''' </summary>
    Private Sub myEnabDisab()
        If SystemData.Master.IsInLan Then
            Me.LinkLabel1.Visible = False
            Me.LinkLabel2.Visible = False
            Me.LinkLabel3.Visible = False
            Me.LinkLabel6.Visible = False

        Else
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.SQLServer
                    Me.LinkLabel1.Visible = True
                    Me.LinkLabel2.Visible = True
                    Me.LinkLabel3.Visible = False
                    Me.LinkLabel6.Visible = True

                Case Else

                    Me.LinkLabel1.Visible = False
                    Me.LinkLabel2.Visible = False
                    Me.LinkLabel3.Visible = False
                    Me.LinkLabel6.Visible = False

            End Select

        End If
        ' When LinkLabel6 is hidden (LAN mode or a non-SQLServer type), LinkLabel7 takes its place
        ' so no gap is left in the link list.
        If Me.LinkLabel6.Visible = False Then Me.LinkLabel7.Location = Me.LinkLabel6.Location

    End Sub

    ''' <summary>
    ''' Scans only the form's direct Controls, so link labels nested inside containers are not
    ''' reset.
    ''' </summary>
    Private Sub SetVisited(ByVal lnkLbl As LinkLabel)
        For Each thisControl As Control In Me.Controls
            If thisControl.Visible Then
                ' The exact runtime type is compared, so a subclass of LinkLabel would be skipped
                ' even if it was the clicked one.
                If thisControl.GetType Is New LinkLabel().GetType Then
                    If thisControl Is lnkLbl Then
                        lnkLbl.LinkVisited = True
                    Else
                        CType(thisControl, LinkLabel).LinkVisited = False
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.SetVisited(Me.LinkLabel1)
        ' Close does not stop this handler, so the maintenance dialog below still opens even when
        ' the checkbox asks for this form to close.
        If Me.ChkBox1.Checked Then
            Me.Close()
        End If

        Dim oFrm As New frmSqlServerMaintain
        oFrm.ShowDialog()
        oFrm.Dispose()
        oFrm = Nothing
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Me.SetVisited(Me.LinkLabel2)

        Dim allOk As Boolean = False

        Dim ans As eYesNoANS = ZENVAREX.Dialogs.Msg.Show("Update DataCatalog from Bak", "UPDATE CATALOG DATABSE", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2)
        If ans = eYesNoANS.Yes Then
            ' Disabling the form blocks further link clicks while the update runs. If the update
            ' returns False, no message is shown, but the form is still re-enabled.
            Me.Enabled = False

            allOk = DataMaster.oSQL.DDL.UpdateDataCatalogFromBak(900)

            If allOk Then
                ZENVAREX.Dialogs.Msg.Show("Completed update DataCatalog.", "UPDATE CATALOG DATABSE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                myEnabDisab()
            End If

            Me.Enabled = True

        End If

    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Me.SetVisited(Me.LinkLabel3)

        Dim allOk As Boolean = False

        Dim ans As eYesNoANS = ZENVAREX.Dialogs.Msg.Show("Create DataCatalog from Bak", "CREATE CATALOG DATABSE", oLIB.Msg.eMsgBtns.YesNo, oLIB.Msg.eMsgIcon.Question, oLIB.Msg.eMsgBtnDefault.Button2)
        If ans = eYesNoANS.Yes Then
            Me.Enabled = False

            allOk = DataMaster.oSQL.DDL.CreateDataCatalogFromBak(True, 900)

            If allOk Then
                ZENVAREX.Dialogs.Msg.Show("Completed create DataCatalog.", "CREATE CATALOG DATABSE", oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Information)
                myEnabDisab()
            End If

            Me.Enabled = True
        End If

    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Me.SetVisited(Me.LinkLabel4)

        Dim oFrm As New frmAppServer
        oFrm.ShowDialog()
        oFrm.Dispose()
        ' Runs only after the app-server dialog has closed and been disposed, so it sees whatever
        ' that dialog changed.
        SystemData.Master.OnAppServerTxtNm()
        oFrm = Nothing
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Me.SetVisited(Me.LinkLabel5)

        ' The returned text is written into TxtBox1, and the box is made visible only after that.
        Dim s As String = oLIB.GetSecretInfo()

        Me.TxtBox1.Text = s
        Me.TxtBox1.Visible = True

    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Dim eDbCat As String = BusinessData.Master.DataCatalog

        ' Each database name is blanked if the database does not exist. For example, a missing
        ' catalog gives an empty source, and the compare dialog is skipped.
        If DataMaster.oSQL.IsDatabaseExist5(eDbCat) = False Then
            eDbCat = ""
        End If

        Dim eDbTmp As String = "hisab001"

        If DataMaster.oSQL.IsDatabaseExist5(eDbTmp) = False Then
            eDbTmp = ""
        End If

        Dim oFrm As New frmTableCompare

        oFrm.cSourceDb = eDbCat
        oFrm.cTargetDb = eDbTmp

        ' Only the source must exist. An empty target is still handed to the compare form.
        If IsEmpty(eDbCat) = False Then
            oFrm.ShowDialog()
        End If

        oFrm.Dispose()
        oFrm = Nothing
    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        ' Passes the current user object held by SystemData.Master to the system-properties
        ' viewer.
        ZENVAREX.Dialog.ViewSystemProperties(SystemData.Master.z_user)
    End Sub

End Class
End Namespace
