' Supplies a DataGridView column built on NullDtPickerCell, with six Hisab-category designer
' properties. They cover century display, DEL and up/down key handling, a default date, how that
' default is chosen, and the text shown for a null date. Getters read the column's cell template.
' Setters update that template for future rows, then loop over current rows and apply the value to
' each row's NullDtPickerCell by index. Replacing the template with a non-NullDtPickerCell is
' refused, and a Nothing template makes every property throw.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Drawing

Namespace HisabSys
<ToolboxBitmap(GetType(System.Windows.Forms.DateTimePicker))> _
Public Class NullDtPickerColumn

    Inherits DataGridViewColumn

    ''' <summary>
    ''' Starts the column with a new NullDtPickerCell template, which EditCellTemplate and the
    ''' designer properties depend on.
    ''' </summary>
    Public Sub New()
        MyBase.New(New NullDtPickerCell())
    End Sub

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization, so only the Hisab properties
    ''' below configure the cells.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get

        Set(ByVal value As DataGridViewCell)
            ' Passes Nothing, NullDtPickerCell or a class derived from it. Any other cell
            ' type is rejected.
            If (value IsNot Nothing) AndAlso Not GetType(NullDtPickerCell).IsAssignableFrom(value.[GetType]()) Then
                Throw New InvalidCastException("Must be a NullDtPickerCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Central accessor for all six properties. It throws InvalidOperationException when the
    ''' template is Nothing or not a NullDtPickerCell.
    ''' </summary>
    Private ReadOnly Property EditCellTemplate() As NullDtPickerCell
        Get
            Dim cell = TryCast(Me.CellTemplate, NullDtPickerCell)
            If cell Is Nothing Then
                Throw New InvalidOperationException("CellTemplate does not have a NullDtPickerCell.")
            End If
            Return cell
        End Get
    End Property

    <DefaultValue(False), Category("Hisab")> _
    Public Property CenturyOn() As Boolean
        Get
            Return EditCellTemplate.CenturyOn
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.CenturyOn = value
            ' Cells already in the grid are copies made from the template, so each must be updated
            ' here as well. When the column is not yet in a grid, only the template is changed.
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    ' SharedRow avoids unsharing every row just to reach its cell. A shared row
                    ' has no index of its own, so rowIndex is handed to SetCenturyOn explicitly.
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    ' Cells in this column that are not a NullDtPickerCell are skipped quietly.
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NullDtPickerCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetCenturyOn(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    <DefaultValue(False), Category("Hisab"), Description("True - No support make blank/null by pressing DEL key")> _
    Public Property NoDelKeySupport() As Boolean
        Get
            Return EditCellTemplate.NoDelKeySupport
        End Get
        Set(ByVal value As Boolean)
            ' Follows the CenturyOn pattern: template first, then SetNoDelKeySupport on each
            ' existing row's cell.
            EditCellTemplate.NoDelKeySupport = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NullDtPickerCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetNoDelKeySupport(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' The designer default is False here, so a True value is what gets written to designer code.
    ''' </summary>
    <DefaultValue(False), Category("Hisab"), Description("False - No support Dp,Dn key at TextBox region.")> _
    Public Property UpDnKeySupport() As Boolean
        Get
            Return EditCellTemplate.UpDnKeySupport
        End Get
        Set(ByVal value As Boolean)
            EditCellTemplate.UpDnKeySupport = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NullDtPickerCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetUpDnKeySupport(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing yields DateTime.MinValue, since DateTime cannot hold a null. That is the
    ''' value then copied into the template and every row.
    ''' </summary>
    <DefaultValue(GetType(DateTime), "Nothing"), Category("Hisab"), Description("The default value in addmode")> _
    Public Property DefaultValue() As DateTime
        Get
            Return EditCellTemplate.DefaultValue
        End Get
        Set(ByVal value As DateTime)
            EditCellTemplate.DefaultValue = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NullDtPickerCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetDefaultValue(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' The designer treats eDefaDateValueBy.Default as the unchanged value and writes only other
    ''' choices to designer code.
    ''' </summary>
    <DefaultValue(GetType(eDefaDateValueBy), "Default"), _
     Category("Hisab")> _
    Public Property DefaultValueBy() As eDefaDateValueBy
        Get
            Return EditCellTemplate.DefaultValueBy
        End Get
        Set(ByVal value As eDefaDateValueBy)
            EditCellTemplate.DefaultValueBy = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NullDtPickerCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetDefaultValueBy(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    <Category("Hisab"), Description("How the null date value will be displayed."), DefaultValue("null")> _
    Public Property NullValue() As String
        Get
            Return EditCellTemplate.NullValue
        End Get
        Set(ByVal value As String)
            ' Both the template and each existing cell receive the new null text through
            ' SetNullValue.
            EditCellTemplate.NullValue = value
            If Me.DataGridView IsNot Nothing Then
                Dim dataGridViewRows = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    Dim dataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell = TryCast(dataGridViewRow.Cells(Me.Index), NullDtPickerCell)
                    If dataGridViewCell IsNot Nothing Then
                        dataGridViewCell.SetNullValue(rowIndex, value)
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns text such as "NullDtPickerColumn { Name=colDate, Index=0 }", with Index formatted in
    ''' the current culture. Index is -1 outside a grid.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb = New StringBuilder(100)
        sb.Append("NullDtPickerColumn { Name=")
        sb.Append(Name)
        sb.Append(", Index=")
        sb.Append(Index.ToString(CultureInfo.CurrentCulture))
        sb.Append(" }")
        Return sb.ToString()
    End Function

End Class
End Namespace
