' This form loads the single GeneralOptions row into the binding source obs and binds each option
' control to one of its columns, after filling lookup combos from ListMaster and Units. It also
' edits the wallpaper picture and the background colour. The oAEM1 edit mode decides whether
' WallpaperFile and WallbackColor return the form's working values or the saved oOPTION1 values.
' The colour handlers rebuild the working colour through onChangeWallColors and show it as a
' preview. AfterModeChange refreshes both previews when edit mode ends, and BeforeSave stops a
' save while the sale rate type is blank.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports HisabSys
Imports HisabSys.AEM.AemEvents
Imports HisabSys.Lib
Imports HisabSys.Reports
Imports HisabSys.SystemData

Namespace HisabGST
Partial Public Class frmGeneralOptions
    Inherits oFormBase

    ''' <summary>
    ''' Clears every listed combo's selection, then reloads the options row and rebinds all
    ''' controls. Lookup lists get their DataSource, DisplayMember and ValueMember before SetBind,
    ''' so SelectedValue bindings find matching items. Any failure is reported through MyError and
    ''' ends the rest of the binding.
    ''' </summary>
    Private Sub frmGenetalOptions_DE() Handles Me.DE
        With cboApprovalSlip : .SelectedIndex = -1 : End With
        With cboAutoBackup : .SelectedIndex = -1 : End With
        With cboBackPicLayout : .SelectedIndex = -1 : End With
        With cboBusinessType : .SelectedIndex = -1 : End With
        With cboCrNote : .SelectedIndex = -1 : End With
        With cboDecimalAmt : .SelectedIndex = -1 : End With
        With cboDecimalQty : .SelectedIndex = -1 : End With
        With cboDefaultUnit : .SelectedIndex = -1 : End With
        With CboDosBillModel : .SelectedIndex = -1 : End With
        With cboDrNote : .SelectedIndex = -1 : End With
        With cboSaleReturnDisc : .SelectedIndex = -1 : End With
        With cboSaleBill : .SelectedIndex = -1 : End With
        With cboSaleBill : .SelectedIndex = -1 : End With
        With cboSaleRateType : .SelectedIndex = -1 : End With
        With cboSalesTaxType : .SelectedIndex = -1 : End With
        Try
            ' TOP 1 means only the first row is edited, and obs.Current is that row, or Nothing
            ' when the table is empty.
            obs.DataSource = DataMaster.oSQL.openQuery("SELECT TOP 1 * FROM GeneralOptions")

            'update options
            With cboBusinessType
                ' The business type combo lists only active entries of one ListMaster group, and
                ' it stores listValue rather than the display name.
                .DataSource = DataMaster.oSQL.openQuery("select nm,listValue from ListMaster WHERE underGroupID =6 AND is_inactive=0 ORDER BY nm")
                .DisplayMember = "nm"
                .ValueMember = "listValue"
                .SelectedIndex = -1
            End With

            With cboTaxPercent
                ' The tax combo stores the list entry's hID, not its displayed name, so the bound
                ' TaxPercent column holds an id.
                .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID =8 ORDER BY nm")
                .DisplayMember = "nm"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            With cboDefaultUnit
                .DataSource = DataMaster.oSQL.openQuery("select UnitName,hID from Units ORDER BY UnitName")
                .DisplayMember = "UnitName"
                .ValueMember = "hID"
                .SelectedIndex = -1
            End With

            ' SelectedValue bindings store the ValueMember of the chosen row, so they depend on
            ' the DataSource set just above.
            cboBusinessType.SetBind(obs, "BusinessType", "SelectedValue")
            cboTaxPercent.SetBind(obs, "TaxPercent", "SelectedValue")
            cboDefaultUnit.SetBind(obs, "DefaultUnit", "SelectedValue")
            txtBillPrefix.SetBind(obs, "BillPrefix")
            txtBillSuffix.SetBind(obs, "BillSuffix")
            ' SelectedIndex bindings store the item position, so reordering these combos' designer
            ' items changes the meaning of stored values. For example, choosing the third item of
            ' cboDecimalQty stores 2.
            cboDecimalQty.SetBind(obs, "DecimalQty", "SelectedIndex")
            cboDecimalAmt.SetBind(obs, "DecimalAmt", "SelectedIndex")
            cboSaleRateType.SetBind(obs, "SaleRateType", "SelectedIndex")
            cboSalesTaxType.SetBind(obs, "SaleTaxType", "SelectedIndex")
            ChkSundryList.SetBind(obs, "SundryListType")
            chkTaxAfterDiscP.SetBind(obs, "TaxAfterDiscPurchase")
            chkTaxAfterDiscS.SetBind(obs, "TaxAfterDiscSales")
            chkTaxOnFreeP.SetBind(obs, "TaxonFreePurchase")
            chkTaxOnFreeS.SetBind(obs, "TaxonFreeSales")
            chkTdisAfterIdisP.SetBind(obs, "TradeDisAfterIdisPurchase")
            chkTdisAfterIdisS.SetBind(obs, "TradeDisAfterIdisSales")
            txtWarranty.SetBind(obs, "DefaultExpiry")
            ChkBoxSupportCESS.SetBind(obs, "SupportCESS")
            ChkBoxSufferedTax.SetBind(obs, "SupportSufferedTax")
            ChkBoxTaxSalesReturn.SetBind(obs, "SaleReturnTaxCalculation")
            cboSaleReturnDisc.SetBind(obs, "SaleReturnDiscCalculation")
            ChkRoundOffPurchase.SetBind(obs, "pur_round")
            ChkRoundOffSales.SetBind(obs, "sal_round")
            TxtMaxBill.SetBind(obs, "max_bill")
            CboDosBillModel.SetBind(obs, "dos_prn_model")
            chkCustomerByRoute.SetBind(obs, "ShowCustomerListByRoute")
            chkPrintBillOnSale.SetBind(obs, "PrintBillOnSale")
            txtWarnExpiry.SetBind(obs, "ExpiryWarningDays")
            cboPrinterType.SetBind(obs, "PrinterType")
            ' The document-type combos bind Text, so whatever text is shown or typed is stored,
            ' whether or not it matches a list item.
            cboSaleBill.SetBind(obs, "SaleBill", "Text")
            cboApprovalSlip.SetBind(obs, "ApprovalSlip", "Text")
            cboCrNote.SetBind(obs, "CrNote", "Text")
            cboPurchaseBill.SetBind(obs, "PurchaseBill", "Text")
            cboDrNote.SetBind(obs, "DrNote", "Text")
            TxtRemarks.SetBind(obs, "billRemarks")
            ChkPrintBalanceOnBill.SetBind(obs, "PrintBalanceOnBill")
            txttcs.SetBind(obs, "TCSpercent")
            TxtAutomaticDisc.SetBind(obs, "AutomaticDisc")
            txtMailServer.SetBind(obs, "MailServer")
            chkCostCentre.SetBind(obs, "CostCentre")
            ChkUseHiddenDiscount.SetBind(obs, "UseHiddenDiscount")
            ChkUseBarcodeBilling.SetBind(obs, "UseBarcodeBilling")
            ChkPrintIRN.SetBind(obs, "PrintIRN")

            ' When the table has no auto_backup column, the combo and its label are hidden and
            ' left unbound.
            If DataMaster.oSQL.CommaSeparatedList.IsColumnPresent("GeneralOptions", "auto_backup") Then
                If obs.Current IsNot Nothing Then
                    ' A DBNull is replaced with 0 before binding by index, so the combo starts on
                    ' its first item instead of failing on a null.
                    If IsDBNull(obs.Current("auto_backup")) Then
                        obs.Current("auto_backup") = 0
                    End If
                End If
                cboAutoBackup.SetBindToIndex(obs, "auto_backup")
            Else
                cboAutoBackup.Visible = False
                Label28.Visible = cboAutoBackup.Visible
            End If

            'wallpapper editing
            btnFillColor.FillColor.FillType = 0
            btnFillColorA.FillColor.FillType = 0
            btnFillColorB.FillColor.FillType = 0
            btnFillColorC.FillColor.FillType = 0
            btnFillColorDefault.FillColor.FillType = 0
            btnFillColorRemove.FillColor.FillType = 0

            ' Fill type and gradient mode are bound by index, and onChangeWallColors casts those
            ' indices straight to eFillType and LinearGradientMode, so item order must follow the
            ' enum order.
            cboFillType.SetBind(obs, "bk_fillType", "SelectedIndex")
            cboLenearType.SetBind(obs, "bk_fillLinType", "SelectedIndex")
            If obs.Current IsNot Nothing Then
                ' Takes a working copy of the stored colours for the current company code. With no
                ' current row, WallbackColor_v keeps its previous value.
                WallbackColor_v = New tWallColor(SystemData.Company.Master.CurCode, obs.Current("bk_fillType"), obs.Current("bk_fillLinType"), obs.Current("bk_coloSolid"), obs.Current("bk_coloA"), obs.Current("bk_coloB"), obs.Current("bk_coloC"))
            End If

            btnWallPaper.FillColor.FillType = 0
            btnWallpaperRemove.FillColor.FillType = 0
            With cboBackPicLayout
                ' Items come from WallPaper.PositionList before wall_position is bound by index,
                ' so a stored index selects the matching layout.
                .Items.Clear()
                .Items.AddRange(WallPaper.PositionList)
            End With
            cboBackPicLayout.SetBind(obs, "wall_position", "SelectedIndex")
            ' The label text is the wall_pic value, so changing the label is how the picture name
            ' reaches the row.
            lblWallPic1.SetBind(obs, "wall_pic")

            'printer options load
            MkPrintersList()
            ' Display and value both use PrinterNm, so lpt_printer holds the printer name taken
            ' from the list built by MkPrintersList.
            With cboPrinter
                .DisplayMember = "PrinterNm"
                .ValueMember = "PrinterNm"
            End With
            cboPrinter.SetBind(obs, "lpt_printer")

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the same lookup combos as the DE handler and sets up oAEM1. Only the oAEM1 setup sits
    ''' inside the Try.
    ''' </summary>
    Private Sub frmGenetalOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With cboApprovalSlip : .SelectedIndex = -1 : End With
        With cboAutoBackup : .SelectedIndex = -1 : End With
        With cboBackPicLayout : .SelectedIndex = -1 : End With
        With cboBusinessType : .SelectedIndex = -1 : End With
        With cboCrNote : .SelectedIndex = -1 : End With
        With cboDecimalAmt : .SelectedIndex = -1 : End With
        With cboDecimalQty : .SelectedIndex = -1 : End With
        With cboDefaultUnit : .SelectedIndex = -1 : End With
        With CboDosBillModel : .SelectedIndex = -1 : End With
        With cboDrNote : .SelectedIndex = -1 : End With
        With cboSaleReturnDisc : .SelectedIndex = -1 : End With
        With cboSaleBill : .SelectedIndex = -1 : End With
        With cboSaleBill : .SelectedIndex = -1 : End With
        With cboSaleRateType : .SelectedIndex = -1 : End With
        With cboSalesTaxType : .SelectedIndex = -1 : End With
        obs.DataSource = DataMaster.oSQL.openQuery("SELECT TOP 1 * FROM GeneralOptions")

        'update options
        With cboBusinessType
            .DataSource = DataMaster.oSQL.openQuery("select nm,listValue from ListMaster WHERE underGroupID =6 AND is_inactive=0 ORDER BY nm")
            .DisplayMember = "nm"
            .ValueMember = "listValue"
            .SelectedIndex = -1
        End With

        With cboTaxPercent
            .DataSource = DataMaster.oSQL.openQuery("select nm,hID from ListMaster WHERE underGroupID =8 ORDER BY nm")
            .DisplayMember = "nm"
            .ValueMember = "hID"
            .SelectedIndex = -1
        End With

        With cboDefaultUnit
            .DataSource = DataMaster.oSQL.openQuery("select UnitName,hID from Units ORDER BY UnitName")
            .DisplayMember = "UnitName"
            .ValueMember = "hID"
            .SelectedIndex = -1
        End With

        Try

            ' oAEM1 gets the Save caption and Esc-cancel, and is told which form and buttons to
            ' use in neutral mode.
            With oAEM1
                .setTag(btnLptRemove)
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, Nothing, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
            End With
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the printer table from Printer.GetPrinterList to cboPrinter. If that fails, the error
    ''' is shown and the combo keeps its previous source.
    ''' </summary>
    Private Sub MkPrintersList()
        Try
            Dim oDT As DataTable = Printer.GetPrinterList
            cboPrinter.DataSource = oDT
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
#Region "Wallpaper"

    ''' <summary>
    ''' wallpaper picture file
    ''' </summary>
    Public ReadOnly Property WallpaperFile As String
        Get
            ' While editing, this returns the unsaved name in lblWallPic1. Otherwise it returns
            ' the saved option's picture file.
            If oAEM1.editmode Then
                Return lblWallPic1.Text.ToString.Trim
            Else
                Return oOPTION1.WallPaper.PictureFileName
            End If
        End Get
    End Property

    ''' <summary>
    ''' iF wall paper have been applied, return true
    ''' </summary>
    Public ReadOnly Property HasWallpaper As Boolean
        Get
            ' This value is set only by WallpaperPreview, so it reflects the last preview, not the
            ' current label text.
            Return HasWallpaper_v
        End Get
    End Property

    ''' <summary>
    ''' Draws the current wallpaper file into PictureBox2 using the chosen layout index, then syncs
    ''' the empty-state label and the remove button.
    ''' </summary>
    Private Sub WallpaperPreview()
        Try
            SystemData.WallPaper.PreviewTo(WallpaperFile.ToString, PictureBox2, cboBackPicLayout.SelectedIndex, Nothing)
            ' An empty file name shows lblNoWallPaper, sets HasWallpaper to False and disables the
            ' remove button. A name such as "a.jpg" (length 5) does the reverse.
            lblNoWallPaper.Visible = WallpaperFile.ToString.Length <= 0
            HasWallpaper_v = WallpaperFile.ToString.Length > 0
            btnWallpaperRemove.Enabled = HasWallpaper
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each layout change, including one caused by binding, redraws the preview with the new
    ''' position index.
    ''' </summary>
    Private Sub cboBackPicLayout_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBackPicLayout.SelectedIndexChanged
        WallpaperPreview()
    End Sub

    Private Sub btnWallPaper_Click(sender As Object, e As EventArgs) Handles btnWallPaper.Click
        Try
            ' An empty result, such as a cancelled dialog, leaves the label unchanged. Otherwise
            ' only what oLIB.Files.JustFName returns is stored in the label and bound column, and
            ' the preview follows.
            Dim sFile As String = SystemData.WallPaper.ImageFileOpenDialog(Me)
            If Not String.IsNullOrEmpty(sFile) Then
                If sFile.ToString.Length > 0 Then
                    sFile = oLIB.Files.JustFName(sFile.ToString.Trim())
                End If
                lblWallPic1.Text = sFile
                WallpaperPreview()
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub btnWallpaperRemove_Click(sender As Object, e As EventArgs) Handles btnWallpaperRemove.Click
        Try

            ' Asks only when a picture is set. On Yes, clearing the label empties the bound
            ' wall_pic value and the preview then shows no wallpaper.
            If lblWallPic1.Text.ToString.Length > 0 Then
                If (MsgBox("Want to remove this wallpaper ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove Wallpaper") = vbYes) Then
                    lblWallPic1.Text = ""
                    WallpaperPreview()
                End If
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub
#End Region

#Region "Wallpaper Color"


    ''' <summary>
    ''' While editing, this returns the working copy WallbackColor_v. Otherwise it returns the saved
    ''' oOPTION1.WallbackColor, so calls that change it in place act on the saved object unless
    ''' editing; the colour handlers exit early outside edit mode.
    ''' </summary>
    Public ReadOnly Property WallbackColor As tWallColor
        Get
            If oAEM1.editmode Then
                Return WallbackColor_v
            Else
                Return oOPTION1.WallbackColor
            End If
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the working colour from the two combos plus the four colours currently held by
    ''' WallbackColor, previews it in PictureBox1, and toggles the no-colour label and the remove
    ''' button. Outside edit mode the colours are read from oOPTION1, so the preview shows saved
    ''' values.
    ''' </summary>
    Private Sub onChangeWallColors()
        Try

            Dim eFillType As eFillType = cboFillType.SelectedIndex
            Dim LinearMode As LinearGradientMode = cboLenearType.SelectedIndex

            ' The four ToArgb arguments are read from the old object before WallbackColor_v is
            ' replaced, so the chosen colours carry into the new instance.
            WallbackColor_v = New tWallColor(SystemData.Company.Master.CurCode, eFillType, LinearMode, WallbackColor.FillColor.ToArgb, WallbackColor.FillColorA.ToArgb, WallbackColor.FillColorB.ToArgb, WallbackColor.FillColorC.ToArgb)
            SystemData.WallColors.PreviewDynamic(PictureBox1, WallbackColor)
            lblNoColor.Visible = WallbackColor.IsNoColor
            btnFillColorRemove.Enabled = Not WallbackColor.IsNoColor
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' In edit mode, a right click with a Yes confirmation (No is the default) resets the working
    ''' colour through ToDefault and redraws.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        Try
            If Not oAEM1.editmode Then Exit Sub
            If e.Button = MouseButtons.Right Then
                If System.Windows.Forms.MessageBox.Show("Reset to default wallpaper colour ?", "WALLPAPER COLOUR", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    WallbackColor.ToDefault()
                    onChangeWallColors()
                End If
            End If
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub btnFillColor_Click(sender As Object, e As EventArgs) Handles btnFillColor.Click
        Try
            If Not oAEM1.editmode Then Exit Sub
            ' The dialog changes only the FillColor slot of the working colour. onChangeWallColors
            ' then rebuilds it with the current fill type and gradient mode.
            WallColors.ColorSelectionDialog(WallbackColor, eWallColorSet.FillColor, Me, True)
            onChangeWallColors()

        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub lblFillColor_Click(sender As Object, e As EventArgs) Handles lblFillColor.Click
        ' Clicking the colour label acts like clicking its button, including the edit-mode check.
        btnFillColor.PerformClick()
    End Sub

    Private Sub btnFillColorA_Click(sender As Object, e As EventArgs) Handles btnFillColorA.Click
        Try
            If Not oAEM1.editmode Then Exit Sub
            WallColors.ColorSelectionDialog(WallbackColor, eWallColorSet.FillColorA, Me, True)
            onChangeWallColors()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub lblFillColorA_Click(sender As Object, e As EventArgs) Handles lblFillColorA.Click
        btnFillColorA.PerformClick()
    End Sub

    Private Sub btnFillColorB_Click(sender As Object, e As EventArgs) Handles btnFillColorB.Click
        Try
            If Not oAEM1.editmode Then Exit Sub
            WallColors.ColorSelectionDialog(WallbackColor, eWallColorSet.FillColorB, Me, True)
            onChangeWallColors()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub lblFillColorb_Click(sender As Object, e As EventArgs) Handles lblFillColorB.Click
        btnFillColorB.PerformClick()
    End Sub

    Private Sub btnFillColorC_Click(sender As Object, e As EventArgs) Handles btnFillColorC.Click
        Try
            If Not oAEM1.editmode Then Exit Sub
            WallColors.ColorSelectionDialog(WallbackColor, eWallColorSet.FillColorC, Me, True)
            onChangeWallColors()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub lblFillColorC_Click(sender As Object, e As EventArgs) Handles lblFillColorC.Click
        btnFillColorC.PerformClick()
    End Sub

    Private Sub btnFillColorRemove_Click(sender As Object, e As EventArgs) Handles btnFillColorRemove.Click
        Try
            If Not oAEM1.editmode Then Exit Sub
            ' Starts from an empty tWallColor, so the rebuild takes colours from that empty object
            ' while keeping the combo fill settings.
            WallbackColor_v = New tWallColor()
            onChangeWallColors()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub btnFillColorDefault_Click(sender As Object, e As EventArgs) Handles btnFillColorDefault.Click
        Try
            If Not oAEM1.editmode Then Exit Sub
            ' Copies the saved colours into the working copy in place, which undoes unsaved colour
            ' edits.
            WallbackColor.CloneFrom(oOPTION1.WallbackColor)
            onChangeWallColors()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub cboFillType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFillType.SelectedIndexChanged
        Try
            Dim v1, v2 As Boolean
            v1 = False : v2 = False
            ' Index 0 shows only the single fill colour. Indices 1 and 2 show the A, B and C
            ' colours. Any other index, such as -1 with no selection, hides all of them.
            Select Case cboFillType.SelectedIndex
                Case 0 : v1 = True : v2 = False
                Case 1 : v1 = False : v2 = True
                Case 2 : v1 = False : v2 = True
            End Select

            btnFillColor.Visible = v1
            lblFillColor.Visible = v1
            btnFillColorA.Visible = v2
            lblFillColorA.Visible = v2
            btnFillColorB.Visible = v2
            lblFillColorB.Visible = v2
            btnFillColorC.Visible = v2
            lblFillColorC.Visible = v2

            onChangeWallColors()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A gradient mode change redraws the preview, with the new index cast to LinearGradientMode.
    ''' </summary>
    Private Sub cboLenearType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLenearType.SelectedIndexChanged
        Try
            onChangeWallColors()
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Leaving edit mode redraws both previews; at that point WallbackColor and WallpaperFile
    ''' switch to the saved oOPTION1 values. The wallpaper group and btnDelete are enabled only
    ''' while editing.
    ''' </summary>
    Private Sub oAEM1_AfterModeChange(sender As Object, e As AemModeChangeArges) Handles oAEM1.AfterModeChange
        Try
            btnDelete.Enabled = e.editmode
            If Not e.editmode Then
                onChangeWallColors()
                WallpaperPreview()
            End If
            grpWallpaper1.Enabled = e.editmode
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As CancelEventArgs) Handles oAEM1.BeforeSave
        Try
            Dim bAtempt As Boolean = False

            ' A blank DOS bill model quietly becomes the first item instead of blocking the save.
            If CboDosBillModel.SelectedIndex = -1 Then CboDosBillModel.SelectedIndex = 0

            ' The sale rate type is required. When it is blank, a message is shown, focus moves to
            ' the combo and the save is cancelled.
            If cboSaleRateType.SelectedIndex = -1 Then
                oLIB.Msg.Show("Sales rate type blank", Text, oLIB.Msg.eMsgBtns.OK, oLIB.Msg.eMsgIcon.Exclamation)
                bAtempt = False
                cboSaleRateType.Focus()
            Else
                bAtempt = True
            End If

            ' e.Cancel is True exactly when the checks failed, which makes oAEM1 skip the save.
            e.Cancel = Not bAtempt
        Catch ex As Exception
            MyError.Show(ex, True)
        End Try
    End Sub

End Class
End Namespace
