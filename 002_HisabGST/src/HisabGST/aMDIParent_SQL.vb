' Main MDI window of the application: on load it sets the icon, title, status bar, menu
' visibility, a status-bar clock and the window size, and each menu click then calls a HisabSys
' routine for users, companies, dates or the calculator, or opens a local form. The register and
' stock menus choose their form from the numeric business type in ModuleMain1.oOPTION1, open it
' modally and dispose of it before the handler returns. The clock is created once on load and
' stopped in FormClosed. Most handlers pass any exception to MyError.ViewSingle instead of letting
' it propagate.
Imports HisabSys


Namespace HisabGST
Partial Public Class aMDIParent_SQL
    Inherits System.Windows.Forms.Form

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' GC.Collect runs after Close returns, whether or not the close went ahead.
        Me.Close() : GC.Collect()
    End Sub
    Private Sub aMDIParent_SQL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The clock stops once the window has closed, so a close that is cancelled (the exit
        ' question answered No) leaves it running.
        DClock.Stop()
    End Sub
    ''' <summary>
    ''' All setup shares one Try, so an exception at any step shows the error and skips every later
    ''' step, including the clock start and the screen sizing.
    ''' </summary>
    Private Sub aMDIParent_MAIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = HisabSys.SystemData.Master.Icon
            Me.Text = "Hisab GST 3.0"
            ' The implicit DateTime-to-String conversion gives the full local date and time,
            ' unlike the "h:mm:ss t" format used in TimerClock1_Tick.
            Me.StatBarLabel_Clock.Text = My.Computer.Clock.LocalTime
            With Me.StatBar_ProgrsBar : .Visible = False : .Value = 0 : End With
            With Me.ToolTip : End With
            With Me.StatusStrip : .ShowItemToolTips = True : End With

            Me.YearEndingToolStripMenuItem.Visible = True

            ' Year ending is already visible from the line above, so this check changes only
            ' ForMeMenu; BINPath is joined directly to the file name, so it must end with a path
            ' separator.
            If IO.File.Exists(HisabSys.SystemData.Master.BINPath & "Confidential_PWDs.txt") = True Then
                Me.ForMeMenu.Visible = True
                Me.YearEndingToolStripMenuItem.Visible = True
            End If
            ' The Nothing check keeps a second load from creating and starting a second clock on
            ' the same label.
            If DClock Is Nothing Then
                DClock = New HisabSys.ZENVAREX.Threaded.Clock(Me.StatBarLabel_Clock, True)
                DClock.Start()
            End If

            Dim ScreenWidth As Integer
            Dim ScreenHeight As Integer

            ScreenWidth = Screen.PrimaryScreen.Bounds.Width
            ScreenHeight = Screen.PrimaryScreen.Bounds.Height
            ' The window fills the primary screen's width and is 40 pixels shorter than its
            ' height, so 1920x1080 gives 1920x1040, centered by the next call.
            Me.Width = ScreenWidth
            Me.Height = ScreenHeight - 40
            Me.CenterToScreen()

        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    Private Sub UserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserToolStripMenuItem.Click
        SystemData.User.Login.Show("")
    End Sub
    Private Sub UserManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserManagerToolStripMenuItem.Click
        SystemData.User.Login.Manager()
    End Sub
    Private Sub OpenCompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenCompanyToolStripMenuItem.Click
        SystemData.Company.Dialogs.CompanyOpen()
    End Sub
    Private Sub CloseCompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseCompanyToolStripMenuItem.Click
        SystemData.Company.Master.Co_Close()
    End Sub
    Private Sub CreateNewCompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateNewCompanyToolStripMenuItem.Click
        SystemData.Company.Dialogs.Create_CO()
    End Sub
    Private Sub CompanyInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyInfoToolStripMenuItem.Click
        SystemData.Company.Dialogs.CurrentCoEdit()
    End Sub
    Private Sub AboutHISABToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutHISABToolStripMenuItem.Click
        Try
            With New HisabGstES.frmABOUT : .ShowDialog() : .Dispose() : End With
        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' AppActivate focuses the window of the process whose ID is in ProcID_calc, and any failure is
    ''' swallowed without a message.
    ''' </summary>
    Private Sub showCALCULATOR()
        Try : AppActivate(ProcID_calc)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CalculatorSystemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculatorSystemToolStripMenuItem.Click
        ' Each click starts a new calculator process by name; no process ID is kept.
        Call Process.Start("calc")
    End Sub
    Private Sub CalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculatorToolStripMenuItem.Click
        ZENVAREX.Dialog.Calculator(0D, Nothing, 0, 0, False)
    End Sub
    Private Sub systemSHOWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub TimerClock1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The format gives a single-letter AM/PM marker, for example 3:07:09 P.
        Try : StatBarLabel_Clock.Text = My.Computer.Clock.LocalTime.ToString("h:mm:ss t")
        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    Private Sub ToolbarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ToolbarToolStripMenuItem.Click
        ' The toolbar's visibility follows the menu item's Checked state as it stands when Click
        ' runs.
        Try : ToolStrip.Visible = ToolbarToolStripMenuItem.Checked
        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    Private Sub OpenToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles OpenToolStripButton.Click

    End Sub

    Private Sub AccountHeadsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountHeadsToolStripMenuItem.Click
        Try
            ' The head list opens modally, and Dispose runs only after the user closes it.
            With New frmHeadList : .ShowDialog() : .Dispose() : End With
        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    Private Sub CashBookToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub StatBarLabel_DefaDt_Click(sender As Object, e As EventArgs) Handles StatBarLabel_DefaDt.Click
        ' The status-bar label and the menu item below open the same date dialog.
        oLIB.Dialogs.SetDATE()
    End Sub
    Private Sub DefaDtStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeEntryDateToolStripMenuItem.Click
        oLIB.Dialogs.SetDATE()
    End Sub

    Private Sub SalesRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalesRegisterToolStripMenuItem.Click
        Try
            ' Convert.ToInt32 throws if BusinessType cannot be converted, and the Catch below then
            ' shows the error. Types 2 and 6 open frmSalesMedicineRetail, while 1, 3, 4, 11, 12
            ' and every unlisted value open SalesGST.
            Select Case Convert.ToInt32(ModuleMain1.oOPTION1.BusinessType)
                Case 1, 3, 4, 11, 12
                    Using F As New SalesGST : F.ShowDialog() : F.Dispose() : End Using
                Case 2, 6
                    Using F As New frmSalesMedicineRetail : F.ShowDialog() : F.Dispose() : End Using
                Case Else
                    Using F As New SalesGST : F.ShowDialog() : F.Dispose() : End Using
            End Select
        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        Finally : GC.Collect()
        End Try
    End Sub
    Private Sub PurchaseRegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseRegisterToolStripMenuItem.Click
        Try
            ' Every business type, listed or not, opens frmPurchaseMedicineWholesale.
            Select Case Convert.ToInt32(ModuleMain1.oOPTION1.BusinessType)
                Case 1, 2, 3, 4, 6
                    Using F As New frmPurchaseMedicineWholesale : F.ShowDialog() : F.Dispose() : End Using
                Case Else
                    Using F As New frmPurchaseMedicineWholesale : F.ShowDialog() : F.Dispose() : End Using
            End Select
        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        Finally : GC.Collect()
        End Try
    End Sub
    Private Sub OpeningStockToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpeningStockToolStripMenuItem.Click
        Try
            ' Every business type opens frmOpenStockMedicine; unlike the two register handlers,
            ' this one has no Finally and does not call GC.Collect.
            Select Case Convert.ToInt32(ModuleMain1.oOPTION1.BusinessType)
                Case 1, 2, 3
                    Using F As New frmOpenStockMedicine : F.ShowDialog() : F.Dispose() : End Using
                Case 9
                    Using F As New frmOpenStockMedicine : F.ShowDialog() : F.Dispose() : End Using
                Case Else
                    Using F As New frmOpenStockMedicine : F.ShowDialog() : F.Dispose() : End Using
            End Select
        Catch ex As Exception : MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
End Class
End Namespace
