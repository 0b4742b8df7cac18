' Makes a grid column whose cells are edited through a masked text box. The column stores the
' Mask. Its MaskedTextCell template reads the mask from its owning column each time editing
' starts, and pushes the mask and the starting text into the DVG_MaskedTextControl named by
' EditType. Because the mask lives only on the column, Clone copies it explicitly so copies of the
' column keep it.
Namespace HisabSys
''' <summary>
''' A grid column whose cells are edited through a MaskedTextBox with the column's Mask.
''' </summary>
Public Class MaskedTextColumn
    Inherits DataGridViewColumn

    Public Sub New()
        ' The template cell is the prototype for the column's cells, so each new row gets a
        ' MaskedTextCell.
        MyBase.New(New MaskedTextCell())
    End Sub

    Public Sub New(ByVal maskStr As String)
        Me.New()
        Me.Mask = maskStr
    End Sub

    Private Mask_v As String = ""
    Public Property Mask() As String
        Get
            Return Mask_v
        End Get
        Set(ByVal value As String)
            Mask_v = value
        End Set
    End Property

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing is let through. Any other cell type is refused, because the edit logic
            ' depends on MaskedTextCell.
            If value IsNot Nothing AndAlso Not TypeOf value Is MaskedTextCell Then
                Throw New InvalidCastException("Value provided for CellTemplate must be of type MaskedTextCell or derive from it.")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    Public Overrides Function Clone() As Object
        Dim col As MaskedTextColumn = DirectCast(MyBase.Clone(), MaskedTextColumn)
        ' The mask is copied onto the clone here, so a cloned column edits with the same mask.
        col.Mask = Mask_v
        Return col
    End Function
End Class

''' <summary>
''' Cell of a MaskedTextColumn: edited in a DVG_MaskedTextControl with the column's Mask.
''' </summary>
Public Class MaskedTextCell
    Inherits DataGridViewTextBoxCell

    Public ReadOnly Property Mask() As String
        Get
            Dim col As MaskedTextColumn = TryCast(Me.OwningColumn, MaskedTextColumn)
            ' A cell that isn't in a MaskedTextColumn gets an empty mask.
            Return If(col Is Nothing, "", col.Mask)
        End Get
    End Property

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        ' The base call goes first to prepare the editing control. The mask is set before the text
        ' so the text is applied under this column's mask.
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim ctl As DVG_MaskedTextControl = TryCast(DataGridView.EditingControl, DVG_MaskedTextControl)
        If ctl IsNot Nothing Then
            ctl.Mask = Mask
            ' A Nothing or non-string formatted value starts the editor empty.
            ctl.Text = If(TryCast(initialFormattedValue, String), "")
        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' The grid creates or reuses a control of this type for editing these cells.
            Return GetType(DVG_MaskedTextControl)
        End Get
    End Property
End Class
End Namespace
