#Region "ImportDirective"
Option Explicit On
Option Infer Off
Option Compare Binary

Imports HisabSys
#End Region

Namespace HisabGST
Public Class frmCompositItem

    ''' <summary>
    ''' obs holds the navigator's CompositItem rows for this master item, and obs1 holds the
    ''' ItemsList row of the current component so lblUnit can show its SaleUnit.
    ''' </summary>
    Dim obs As New BindingSource
    Dim obs1 As New BindingSource
    Dim _myItemGUID As String = ""
    Dim _myItemName As String = ""
    Dim _myUnit As String = ""

    ''' <summary>
    ''' The last known master quantity, taken when the form is shown and after each add-save, and
    ''' written into txtQtyMaster whenever add or edit starts.
    ''' </summary>
    Dim tmpQtyMaster As Decimal = 0.0

    ''' <summary>
    ''' Set before the form loads, because Load builds the navigator filter from this value.
    ''' </summary>
    Public Property myItemGUID() As String
        Get
            Return _myItemGUID
        End Get
        Set(value As String)
            _myItemGUID = value
        End Set
    End Property
    Public Property myItemName() As String
        Get
            Return _myItemName
        End Get
        Set(value As String)
            _myItemName = value
        End Set
    End Property
    Public Property myUnit() As String
        Get
            Return _myUnit
        End Get
        Set(value As String)
            _myUnit = value
        End Set
    End Property

    Private Sub frmCompositItem_DE() Handles Me.DE '.....[ DE FORM ]
        Try
            Me.CancelButton = btnExit


            With oAEM1 '.....[SetAddEditMode]
                .SaveButtonCaption = "&Save"
                .setNutralMode(Me, btnAdd, btnEdit, btnDelete, btnExit)
                .CancelByEsc = True
                .setTagInvert(btnFind)

                .setTagInvert(DataGridView1)

            End With

            With cboItem
                .DataSource = HisabSys.DataMaster.oSQL.openQuery("select nm,itemGUID from ItemsList ORDER BY nm", HisabSys.eConnString.BussinessOrData, -100)
                .DisplayMember = "nm"
                .ValueMember = "itemGUID"
                .SelectedIndex = -1
            End With



            ' txtQtyMaster, cboItem and txtQty bind to the current CompositItem row; lblUnit binds
            ' to obs1, which RecNavigator1_AfterNavigation reloads.
            Me.txtQtyMaster.SetBind(obs, "QtyMaster", False)
            Me.cboItem.SetBind(obs, "itemGUID", "SelectedValue", False)
            Me.txtQty.SetBind(obs, "qty", False)
            Me.lblUnit.SetBind(obs1, "SaleUnit", False)

            ' When there are no rows, the "WHERE 1 = 0" query returns no rows but keeps the same
            ' four columns, so the column captions, widths and the Columns(1) format below still
            ' apply.
            If obs.Count > 0 Then

                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ItemName, Qty, UnitSymbol,hID from CompositItemDetails WHERE ItemMasterGUID = " & oLIB.Strings.ToSave(_myItemGUID), eConnString.BussinessOrData, -100)
            Else
                DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ItemName, Qty, UnitSymbol,hID from CompositItemDetails WHERE 1 = 0", eConnString.BussinessOrData, -100)
            End If

            With DataGridView1
                .ScrollBars = ScrollBars.Vertical
                .ReadOnly = True
                .AlternatingRowOn = True
                .RowHeades.RowNumbersOn = True
                .RowHeades.HeadersWidth = 40
            End With

            With DataGridView1.ColDisplay
                .CaptionList = "Item, Quantity, Unit,hID"
                ' A width of 0 hides hID; the column stays in the grid so GoRow and the cell-click
                ' handler can match rows by id.
                .WidthList = "175,80,115,0"
            End With

            With DataGridView1.ColHeades
                .ApplyCustom = True
                .FillColor.FillColor = Color.Pink
                .FillColor.FillColorA = Color.DarkGreen
                .FillColor.FillColorB = Color.Yellow
                .FillColor.FillColorC = Color.Firebrick
            End With


            DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, 11)
            DataGridView1.ColHeades.HeadersHeight = 30

            ' Column 1 is Qty, shown with two decimals.
            Me.DataGridView1.Columns(1).DefaultCellStyle.Format = "n2"

            Me.RecNavigator1.DeRefresh()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmCompositItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            With Me.RecNavigator1
                .SetConnString()

                ' The filter is set before SetPARENT so that only rows of this master item are
                ' bound into obs.
                .TableParent.Filter = "ItemMasterGUID =" & oLIB.Strings.ToSave(Me._myItemGUID)

                .SetPARENT(obs, "CompositItem", "hID")

            End With
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub oAEM1_AfterModeChange() Handles oAEM1.AfterModeChange
        Me.txtNM.Enabled = False
        txtQtyMaster.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the read-only master fields for both add and edit, and on add clears the component
    ''' fields.
    ''' </summary>
    Private Sub oAEM1_OnAddEdit(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddEdit

        '.....[EXT EVENT AddEdit, v2012.02.13]

        Try


            '.....[object Initialization goes here]

            txtNM.Text = _myItemName
            txtQtyMaster.Text = CStr(tmpQtyMaster)
            lblUnitMaster.Text = _myUnit

            ' Counts the CompositItem rows already stored for this master item.
            Dim cnt As Integer = DataMaster.oSQL.Run.GetValueCount("CompositItem", "ItemMasterGUID", _myItemGUID)

            If oAEM1.addmode = True Then

                '.....[object reset goes here]

                cboItem.SelectedIndex = -1
                txtQty.Text = CStr(0)
                ' The master quantity is editable only while adding the first component, when the
                ' count is 0; after that it stays fixed and focus goes straight to the item.
                If cnt = 0 Then
                    txtQtyMaster.Enabled = True
                    txtQtyMaster.Focus()
                Else
                    txtQtyMaster.Enabled = False
                    cboItem.Focus()
                End If
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_BeforeSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.BeforeSave

        '......[EXT EVENT BeforeSave v2011.11.22]

        'Handles the event BeforeSave raised by the oAEM1.Save Method
        'Can be used to Add last moment Validation


        Try

            ' Checks run in order, and only the first failure is reported and focused. For
            ' example, a master quantity of 0 reports "Quantity blank" even if no item is
            ' selected. Setting e.Cancel stops the save whenever a check fails.
            Dim m_OK As Boolean
            m_OK = False
            If txtQtyMaster.Value = 0 Then
                MessageBox.Show("Quantity blank")
                m_OK = False
                txtQtyMaster.Focus()
            ElseIf cboItem.SelectedIndex = -1 Then
                MessageBox.Show("Select Item")
                m_OK = False
                cboItem.Focus()
            ElseIf txtQty.Value = 0 Then
                MessageBox.Show("Quantity blank")
                m_OK = False
                txtQty.Focus()
            Else
                m_OK = True
            End If
            e.Cancel = Not m_OK

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnAddSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnAddSave

        '....[EXT EVENT OnAddSave, v2013.12.11]

        Try
            ' After the call, entry 0 of this collection is read as a SqlBoolean success flag and
            ' entry 2 as the text shown when that flag is False; the four inputs are appended
            ' after whatever the collection already holds.
            Dim Parameter As List(Of System.Data.SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            Dim m_Param0 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@ItemMasterGUID", SqlDbType.Char, _myItemGUID, ParameterDirection.Input)
            Dim m_Param1 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@QtyMaster", SqlDbType.Decimal, txtQtyMaster.Text, ParameterDirection.Input)
            Dim m_Param2 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemGUID", SqlDbType.Char, cboItem.SelectedValue.ToString, ParameterDirection.Input)
            Dim m_Param3 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Qty", SqlDbType.Decimal, txtQty.Text, ParameterDirection.Input)

            Parameter.Add(m_Param0)
            Parameter.Add(m_Param1)
            Parameter.Add(m_Param2)
            Parameter.Add(m_Param3)

            HisabSys.DataMaster.oSQL.Paramertic.RunStored("usp_InsertCompositItem", HisabSys.eConnString.BussinessOrData, Parameter, -100)
            If CType(Parameter.Item(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(Parameter.Item(2).Value.ToString)
            End If

            ' Remembered so the next add starts with the same master quantity, which is then
            ' locked because rows now exist.
            tmpQtyMaster = txtQtyMaster.Value

            ' The grid is requeried rather than updated in place, so it reflects what the stored
            ' procedure wrote.
            DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ItemName, Qty, UnitSymbol,hID from CompositItemDetails WHERE ItemMasterGUID = " & oLIB.Strings.ToSave(_myItemGUID), eConnString.BussinessOrData, -100)

            DataGridView1.GoRowBottom()

            Me.btnAdd.Select()
            Me.btnAdd.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnEditSave(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnEditSave

        '......[EXT EVENT OnEditSave, v2013.12.11]

        Try
            Dim Parameter As List(Of System.Data.SqlClient.SqlParameter) = DataMaster.oSQL.Paramertic.MkParam3Collection(100)
            ' The row being edited is identified by the hGUID of obs's current row; the master
            ' GUID is not sent because it does not change on edit.
            Dim m_Param As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@hGUID", SqlDbType.Char, obs.Current("hGUID").ToString, ParameterDirection.Input)
            Dim m_Param0 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@QtyMaster", SqlDbType.Decimal, txtQtyMaster.Text, ParameterDirection.Input)
            Dim m_Param1 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@itemGUID", SqlDbType.Char, cboItem.SelectedValue.ToString, ParameterDirection.Input)
            Dim m_Param2 As System.Data.SqlClient.SqlParameter = DataMaster.oSQL.Paramertic.MkParam("@Qty", SqlDbType.Decimal, txtQty.Text, ParameterDirection.Input)

            Parameter.Add(m_Param)
            Parameter.Add(m_Param0)
            Parameter.Add(m_Param1)
            Parameter.Add(m_Param2)

            HisabSys.DataMaster.oSQL.Paramertic.RunStored("usp_UpdateCompositItem", HisabSys.eConnString.BussinessOrData, Parameter, -100)
            ' Same status convention as the add-save: a False flag in entry 0 shows the message
            ' held in entry 2.
            If CType(Parameter.Item(0).SqlValue, System.Data.SqlTypes.SqlBoolean) = System.Data.SqlTypes.SqlBoolean.False Then
                MessageBox.Show(Parameter.Item(2).Value.ToString)
            End If

            DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ItemName, Qty, UnitSymbol,hID from CompositItemDetails WHERE ItemMasterGUID = " & oLIB.Strings.ToSave(_myItemGUID), eConnString.BussinessOrData, -100)

            ' Reselects the edited row in the reloaded grid through the navigator's current id.
            DataGridView1.GoRow("hid", Me.RecNavigator1.IdCur)

            Me.btnAdd.Select()
            Me.btnAdd.Focus()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_OnDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.OnDel

        '.....[EXT EVENT OnDel, v2012.08.20]

        Try

            Dim m_table As String = "CompositItem"
            ' Builds the delete condition from the hGUID of the current row, so only that one
            ' CompositItem row is removed.
            Dim m_expr As String = oLIB.GetExpr("hGUID", obs.Current("hGUID").ToString)


            DataMaster.oSQL.Run.DeleteCommand(m_table, m_expr, eConnString.BussinessOrData)

            DataGridView1.DataSource = HisabSys.DataMaster.oSQL.openQuery("select ItemName, Qty, UnitSymbol,hID from CompositItemDetails WHERE ItemMasterGUID = " & oLIB.Strings.ToSave(_myItemGUID), eConnString.BussinessOrData, -100)

            ' Restores Escape so that it closes the form again after the delete.
            Me.CancelButton = Me.btnExit
            oAEM1.CancelByEsc = True
            Me.btnDelete.Select()

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub oAEM1_AfterDel(sender As Object, e As ComponentModel.CancelEventArgs) Handles oAEM1.AfterDel

        '.....[EXT EVENT AfterDel 2012.02.18]
        'Handles AemController AfterDel Event


        Try
            ' Once the last component is gone, the item name is cleared from the display.
            If obs.Count = 0 Then
                Me.txtNM.Text = ""
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub txtQtyMaster_Validated(sender As Object, e As EventArgs) Handles txtQtyMaster.Validated
        ' A master quantity left at 0 is replaced with 1, so that leaving the field empty yields a
        ' quantity of 1 rather than zero.
        If txtQtyMaster.Value = 0 Then txtQtyMaster.Text = CStr(1)
    End Sub

    Private Sub frmCompositItem_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Captures the stored master quantity only when rows exist; otherwise tmpQtyMaster
            ' keeps its starting 0 until the first add-save.
            If obs.Count > 0 Then
                txtNM.Text = _myItemName
                tmpQtyMaster = txtQtyMaster.Value
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub RecNavigator1_AfterNavigation(e As ComponentModel.CancelEventArgs) Handles RecNavigator1.AfterNavigation
        Try
            If obs.Count > 0 Then
                ' Loads the ItemsList row for the current component so lblUnit shows that item's
                ' unit.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE itemGUID = " & oLIB.Strings.ToSave(obs.Current("itemGUID").ToString), -100)

                ' Grid selection follows navigation only outside edit mode.
                If Not oAEM1.editmode = True Then
                    DataGridView1.GoRow("hID", Me.RecNavigator1.IdCur)
                End If
            Else
                ' An empty result with the same columns keeps the lblUnit binding valid when there
                ' are no rows.
                obs1.DataSource = HisabSys.DataMaster.oSQL.openQuery("SELECT * FROM ItemsList WHERE 1 = 0", -100)

            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Try
            ' A RowIndex of -1 is the header row, which has no record to open.
            If e.RowIndex = -1 Then Exit Sub

            Dim gotoID As Object = DataGridView1.CurrentRow.Cells("hID").Value
            ' Only a positive hID moves the navigator, which then drives obs, the bound controls
            ' and the unit label.
            If gotoID > 0 Then
                With Me.RecNavigator1
                    .GotoID(CInt(gotoID))
                End With
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub
End Class
End Namespace
