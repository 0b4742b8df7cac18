' Lists purchase bills dated between DateFrom and DateTo in a grid and previews a report for each
' chosen bill. The caller must set both date strings before the form loads, because Load runs the
' Purchase query with them. The vendor combo is filled from accList. Clicking Find or validating
' the combo narrows that same query by party name. Double-clicking the vendor label opens the
' vendor editor and then reloads the combo. Print walks the grid's selected rows and previews one
' Crystal report per bill, keyed on its voucher number.
Imports HisabSys
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors
Imports HisabGST.HisabError
Imports System.Data
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraBars
Imports HisabGST
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.Utils
Imports DevExpress.Utils.Frames
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Namespace HisabGST
Public Class frmMultiPurchaseBills
    Inherits oFormBase

    ''' <summary>
    ''' Both dates are kept as plain strings and placed inside quotes in the SQL between clause,
    ''' with any single quote doubled first.
    ''' </summary>
    Private _DateFrom As String = ""
    Private _DateTo As String = ""
    Property DateFrom() As String
        Get
            Return _DateFrom
        End Get
        Set(ByVal Value As String)
            _DateFrom = Value
        End Set
    End Property

    Property DateTo() As String
        Get
            Return _DateTo
        End Get
        Set(ByVal Value As String)
            _DateTo = Value
        End Set
    End Property

    Private obsItemLedger As New BindingSource
    Private oACC1 As New oAccounts()
    ''' <summary>
    ''' Holds the bills bound to GridControl1; every query replaces it with a fresh table and
    ''' rebinds the grid.
    ''' </summary>
    Private Bills As New DataTable

    Private Sub frmMultiPurchaseBills_DE() Handles Me.DE
        Try
            ' Lets the Esc key act as btnExit.
            Me.CancelButton = Me.btnExit
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmMultiPurchaseBills_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me.cboCrAc
            .DisplayMember = "nm"
            .ValueMember = "hID"
            ' ValueMember is hID, so SelectedValue carries the account id used by the vendor
            ' dialog later; SelectedIndex -1 starts with no vendor chosen, leaving the grid
            ' unfiltered.
            .DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", -100)
            .SelectedIndex = -1

        End With

        Try
            Bills.Clear()
            Dim Condition As String = ""
            Condition = "select journal_dt,voucher_id,GrossAmt,nm,identifier,voucher_no from Purchase where journal_dt between '" & (_DateFrom.ToString.Trim).Replace("'", "''") & "' And '" & (_DateTo.ToString.Trim).Replace("'", "''") & "' ORDER BY journal_dt, voucher_no"

            Bills = DataMaster.oSQL.openQuery(Condition, eConnString.BussinessOrData, -100)
            With Me.GridControl1
                .DataSource = Bills
            End With

            Me.GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel form 
    '''  </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Dim rct As List(Of String) = New List(Of String)()
        Dim selectRows As Integer() = Me.GridView1.GetSelectedRows()
        For Each rowHandle In selectRows
            ' Negative handles are group rows in the grid and carry no bill, so only data rows are
            ' printed.
            If rowHandle >= 0 Then
                Dim value As Integer = CInt(Me.GridView1.GetRowCellValue(rowHandle, "voucher_no"))
                ' Gathers every ItemLedger entry that shares a referance with this purchase
                ' voucher, ordered by referance, then date, then entry type.
                obsItemLedger.DataSource = DataMaster.oSQL.openQuery("select journal_dt, DrParty, CrParty,voucher_id, EntryType, 
                    UnitSymbol, nm, totqty, NetAmt, dr_side, is_memo, referance, voucher_no 
                    from ItemLedger 
                    where referance in(select referance from ItemLedger where EntryType='Purchase' and voucher_no = " & value.ToString() & ") 
                    order by referance, journal_dt, EntryType", -100)


                Dim Cie As New sCrystalAttribs
                Cie.SetDefault()
                Cie.WinTitle = "Sales against perticular purchase"

                Cie.DisplayGroupTree = False
                Cie.ShowGroupTreeButton = False

                Dim SelectionFormula As New ArrayList()

                ' The voucher number alone forms the selection list, so each selected bill gets
                ' its own preview.
                SelectionFormula.Add(value)

                Call HisabSAP.Reports.Preview("repoSalesPerPurchase.rpt", Cie, String.Empty, SelectionFormula, Nothing)

            End If
        Next

        ' Shown once after the loop, even when no row was selected.
        MessageBox.Show("Completed")

        Me.Select()
    End Sub
    ''' <summary>
    ''' Handles both combo validation and the Find button, so either one re-queries the grid.
    ''' </summary>
    Private Sub cboCrAc_Validated(sender As Object, e As EventArgs) Handles cboCrAc.Validated, btnFind.Click
        Try
            Bills.Clear()
            Dim Condition As String = ""
            Condition = "select journal_dt, voucher_id, GrossAmt, nm, identifier, voucher_no from Purchase where journal_dt between '" & (_DateFrom.ToString.Trim).Replace("'", "''") & "' And '" & (_DateTo.ToString.Trim).Replace("'", "''") & "' ORDER BY journal_dt, voucher_no"

            ' A hint shown in an empty combo is not a vendor name, so it must not become a filter.
            ' Both sides are trimmed, so stray spaces in stored names still match.
            If Len(Me.cboCrAc.Text) > 0 AndAlso Not Me.cboCrAc.IsShownHint Then
                Condition = "select journal_dt,voucher_id,GrossAmt,nm,identifier,voucher_no from Purchase where journal_dt between '" & (_DateFrom.ToString.Trim).Replace("'", "''") & "' And '" & (_DateTo.ToString.Trim).Replace("'", "''") & "' And ltrim(rtrim(nm)) = '" & (Me.cboCrAc.Text.Trim).Replace("'", "''") & "'ORDER BY journal_dt, voucher_no"
            End If

            Bills = DataMaster.oSQL.openQuery(Condition, eConnString.BussinessOrData, -100)
            With Me.GridControl1
                .DataSource = Bills
            End With

            Me.GridControl1.Focus()
        Catch ex As Exception
            clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub lblVendor_DoubleClick(sender As Object, e As EventArgs) Handles lblVendor.DoubleClick

        ' The selection is saved before the dialog because reloading the DataSource below resets
        ' it.
        Dim nHID As Integer = 0
        If Me.cboCrAc.SelectedValue > 0 Then
            nHID = Me.cboCrAc.SelectedValue
        Else
            nHID = 0
        End If

        Try
            ' Dims this form while the vendor dialog is open; opacity is set back to 1 after the
            ' reload.
            Me.Opacity = 0.1
            Dim oVendor As New frmVendor
            If Me.cboCrAc.SelectedValue > 0 Then oVendor.myAccID = Me.cboCrAc.SelectedValue
            oVendor.ShowDialog()
            oVendor.Dispose()
            oVendor = Nothing
            ' Reloaded because the dialog may have added, renamed or deactivated vendors; this is
            ' the same query as in Load.
            Me.cboCrAc.DataSource = DataMaster.oSQL.openQuery("select nm,hID from accList WHERE is_ledger<2 AND is_inactive = 'False' AND (PrimaryLavelID=36 OR PrimaryLavelID=27) ORDER BY nm", -100)

            ' Restores the saved vendor, or leaves the combo empty when none was chosen before.
            If nHID = 0 Then
                Me.cboCrAc.SelectedIndex = -1
            Else
                Me.cboCrAc.SelectedValue = nHID
            End If
            Me.Opacity = 1
            Me.Activate()
            Me.Refresh()
        Catch ex As Exception
            clsCommon.ShowError(ex)

        End Try
    End Sub
End Class
End Namespace
