' Sales order detail entry form: the header properties hold the journal being edited, and the
' handlers prepare the detail lines for it. The DE handler configures the add/edit/delete mode
' controller, the decimal precision, the tax-rate list and the bindings of every detail field.
' Load restricts the record navigator to the current journal's detail rows and styles the grid.
' After each mode change, cached discount and rate values are cleared and several inputs are
' locked again. myJournalID must be set before Load runs, because the navigator filter is built
' from it there.
Namespace HisabGST
Partial Public Class SalesOrderTranGST
    Inherits HisabSys.oFormBase

    Public Property myHguid() As String
        Get
            Return _myHguid
        End Get
        Set(ByVal Value As String)
            _myHguid = Value
        End Set
    End Property
    ''' <summary>
    ''' Read in Load to build the navigator filter, so a caller must assign it before the form
    ''' loads.
    ''' </summary>
    Public Property myJournalID() As Int32
        Get
            Return _myJournalID
        End Get
        Set(ByVal Value As Int32)
            _myJournalID = Value
        End Set
    End Property
    ''FOR TOP PART
    Public Property myJournal_Dt() As Date
        Get
            Return _myJournal_Dt
        End Get
        Set(ByVal Value As Date)
            _myJournal_Dt = Value
        End Set
    End Property
    Public Property myCustomerID() As Integer
        Get
            Return _myCustomerID
        End Get
        Set(ByVal Value As Integer)
            _myCustomerID = Value
        End Set
    End Property

        'FOR ITEM DETAILS

    Private Sub SalesOrderTranGST_DE() Handles Me.DE
        Try
            Me.CancelButton = btnExit


            ' Registers the item, purchase and grid controls with the mode controller, lets Esc
            ' cancel, and hands it the Add, Edit, Delete and Exit buttons for neutral mode.
            With Me.oAEM1

                .SaveButtonCaption = "&Save"
                .setTagInvert(Me.btnItem)
                .setTagInvert(Me.btnPurchase)
                .CancelByEsc = True
                .setTagInvert(Me.DataGridView1)
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
            End With

            ' Precision comes from the global options: both quantity boxes use the quantity
            ' setting, and the bill rate uses the amount setting.
            txtQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            txtTotQty.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalQty
            txtBillRate.EntryNumber.DecimalLength = ModuleMain1.oOPTION1.DecimalAmt

            Panel3.Enabled = False


            With cboTaxPercent
                .DisplayMember = "nm"
                .ValueMember = "hID"
                ' Only active ListMaster rows of group 8 are listed, sorted by name. The combo
                ' shows nm and yields hID as its value.
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select listvalue,nm,hID from ListMaster WHERE underGroupID=8 and is_inactive = 'False' ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
                ' Clearing the selection leaves no tax row chosen until binding or the user picks
                ' one.
                .SelectedIndex = -1
            End With

            With Me.cboTaxPercent
                .Enabled = False
            End With


            ' Product name, unit and bin come from obs1, while all other fields bind to obs, the
            ' detail row source.
            txtProductName.SetBind(obs1, "nm", False)
            txtBatch.SetBind(obs, "batch", False)
            txtQty.SetBind(obs, "qty", False)
            txtFree.SetBind(obs, "freeqty", False)
            txtTotQty.SetBind(obs, "totqty", False)
            dtExpDt.SetBind(obs, "expdt", False)
            txtBillRate.SetBind(obs, "billRate", False)
            txtIDiscPer.SetBind(obs, "idiscPercent", False)
            txtTDiscPer.SetBind(obs, "TradeDiscPercent", False)
            lblUnit.SetBind(obs1, "SaleUnit", False)
            lblBin.SetBind(obs1, "BinName", False)

            TxtExtraDiscount.SetBind(obs, "SplDiscAmt", False)
            txtTaxAmt.SetBind(obs, "TaxAmt", False)
            txtMrpAll.SetBind(obs, "mrpall", False)

            txtGrossAmt.SetBind(obs, "gross_amt", False)

            ' Binds SelectedValue rather than text, so taxID stores the hID of the chosen
            ' ListMaster row.
            cboTaxPercent.SetBind(obs, "taxID", "SelectedValue", False)
            TxtTaxPercent.SetBind(obs, "TaxPercent", False)
            TxtTaxableAmt.SetBind(obs, "TaxableAmt", False)
            txtNetRate.SetBind(obs, "NetRate", False)
            txtNetAmt.SetBind(obs, "NetAmt", False)
            txtNetTradeRate.SetBind(obs, "NetTradeRate", False)
            txtMyBatch.SetBind(obs, "mybatch", False)
            txtRemarks.SetBind(obs, "remarks", False)
            txtNccdPercent.SetBind(obs, "NCCDPercent", False)
            txtCessPercent.SetBind(obs, "CessPercent", False)
            txtTaxSuff.SetBind(obs, "cst_rt", False)
            txtCessAmt.SetBind(obs, "CessAmt", False)
            txtNccdAmt.SetBind(obs, "NCCDAmt", False)
            txtAddlCessRt.SetBind(obs, "AddlCessRt", False)
            txtAddlCessAmt.SetBind(obs, "AddlCessAmt", False)

            ' The navigator is refreshed before fillvalueOnNavigation, so the values filled
            ' reflect the refreshed position.
            Me.RecNavigator1.DeRefresh()
            fillvalueOnNavigation()
        Catch ex As Exception
            ' Errors are shown instead of raised, so a failure skips the rest of this setup but
            ' leaves the form open.
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub
    Private Sub SalesOrderTranGST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            With Me.RecNavigator1
                .SetConnString()

                ' The integer is concatenated into the filter. For example, journal 57 gives
                ' "journalID =57", which limits navigation to that journal's rows.
                .TableParent.Filter = "journalID =" & Me._myJournalID.ToString
                .SetPARENT(obs, "SalesOrderDetails", "hID")
            End With

            With Me.DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With

            With Me.DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity,Net Amount, hID"
                ' Zero widths hide the Net Amount and hID columns, so only Item and Quantity are
                ' visible while both hidden values stay in the grid's data.
                .WidthList = "175,80,0,0"
            End With

            With Me.DataGridView1.ColHeades
                .ApplyCustom = True
                With .FillColor

                    .FillColor = Color.Pink
                    .FillColorA = Color.DarkGreen
                    .FillColorB = Color.Yellow

                    .FillColorC = Color.Firebrick
                End With
            End With


            Me.DataGridView1.Font = New Font(Me.DataGridView1.Font.FontFamily, 11)
            Me.DataGridView1.ColHeades.HeadersHeight = 30
            ' Moves the grid to the bottom row once styling is done.
            DataGridView1.GoRowBottom()

        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Try
            ' Each mode switch drops the cached discount values and the temporary bill rate, so
            ' values from the previous record or mode do not carry into the next one.
            myED = Nothing
            myItemDisc = Nothing
            myTradeDisc = Nothing
            ' These inputs are disabled again after every mode change; any enabling has to happen
            ' after this handler runs.
            Me.cboTaxPercent.Enabled = False
            Me.txtBatch.Enabled = False
            Me.txtTotQty.Enabled = False
            txtRemarks.Enabled = False
            txtProductName.Enabled = False
            lnTempBillRate = Nothing
        Catch ex As Exception
            HisabSys.MyError.ViewSingle(ex, Nothing)
        End Try
    End Sub


End Class
End Namespace
