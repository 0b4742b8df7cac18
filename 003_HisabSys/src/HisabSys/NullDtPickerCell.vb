' Provides a DataGridView text-box cell that holds a Date and is edited through a
' DGV_NullDtControl. The cell's settings are kept in private fields: century format, Delete and
' Up/Down key flags, null text, default date and how the default is chosen. Each property setter
' passes through a Friend Set method, which stores the field and, when this cell's row is the one
' being edited, also pushes the value into the live editor. InitializeEditingControl copies every
' setting to the editor when editing starts and then loads the cell value. Clone carries the
' settings to the copy, and DefaultNewRowValue picks the value for a new row from DefaultValueBy.
Imports System.ComponentModel
Imports System.Globalization
Imports HisabSys.oLIB
Imports HisabSys.SystemData

Namespace HisabSys
Public Class NullDtPickerCell
    Inherits DataGridViewTextBoxCell

    Private CenturyOn_v As Boolean = False
    Private noDelKeySupport_v As Boolean = False
    Private UpDnKeySupport_v As Boolean = False
    Private NullValue_v As String = "null"
    ''' <summary>
    ''' Read once when the cell is built; GetDefaultNewRowValue uses it only when DefaultValueBy is
    ''' Any.
    ''' </summary>
    Private DefaultValue_v As Date = Master.Default_dt.Date
    Private DefaultValueBy_v As eDefaDateValueBy = eDefaDateValueBy.Default

    Public Sub New()
        SetCenturyFormat()
    End Sub

    ''' <summary>
    ''' Picks a four-digit or two-digit year display format from CenturyOn. It runs from the
    ''' constructor, from SetCenturyOn and at edit start, so the display stays in step with the
    ''' flag.
    ''' </summary>
    Private Sub SetCenturyFormat()
        If CenturyOn Then
            Style.Format = Dates.Formats.ddMMyyyy
        Else
            Style.Format = Dates.Formats.ddMMyy
        End If
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)

        ' If the grid's editor is not a DGV_NullDtControl, ctl is Nothing and the settings are not
        ' copied.
        Dim ctl As DGV_NullDtControl = TryCast(DataGridView.EditingControl, DGV_NullDtControl)
        If ctl IsNot Nothing Then
            With ctl.Options
                .CenturyOn = CenturyOn
                .NoDelKeySupport = NoDelKeySupport
                .NullValue = NullValue
                .UpDnKeySupport = UpDnKeySupport
            End With

            With ctl
                .DefaultValue = DefaultValue
                .DefaultValueBy = DefaultValueBy
            End With
        End If

        SetCenturyFormat()

        Dim dateValue As Object = Nothing
        ' If reading Value throws, the method returns early, after the settings and format have
        ' already been applied.
        Try
            dateValue = Me.Value
        Catch ex As Exception
            Return
        End Try

        ' An empty cell holds DBNull, and the control is then cleared.
        If dateValue Is DBNull.Value OrElse dateValue Is Nothing Then
            ctl.Value = Nothing
            Exit Sub
        End If

        ctl.Value = CDate(dateValue)
    End Sub

    ' ----- Properties

    <DefaultValue(False)> _
    Public Property CenturyOn() As Boolean
        Get
            Return CenturyOn_v
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value returns at once. For a shared cell, Me.RowIndex is -1, so
            ' SetCenturyOn only stores the field and resets the format.
            If CenturyOn_v = value Then Return
            SetCenturyOn(Me.RowIndex, value)
        End Set
    End Property

    ''' <summary>
    ''' This path has no equality check, so the field is always written and the format reapplied.
    ''' The editor's option changes only if it is editing rowIndex.
    ''' </summary>
    Friend Sub SetCenturyOn(ByVal rowIndex As Integer, ByVal value As Boolean)
        CenturyOn_v = value
        If OwnsEditingControl(rowIndex) Then EditingTNumEditBox.Options.CenturyOn = value
        SetCenturyFormat()
    End Sub

    <DefaultValue(False)> _
    Public Property NoDelKeySupport() As Boolean
        Get
            Return noDelKeySupport_v
        End Get
        Set(ByVal value As Boolean)
            If noDelKeySupport_v = value Then Return
            SetNoDelKeySupport(Me.RowIndex, value)
        End Set
    End Property

    Friend Sub SetNoDelKeySupport(ByVal rowIndex As Integer, ByVal value As Boolean)
        noDelKeySupport_v = value
        If OwnsEditingControl(rowIndex) Then EditingTNumEditBox.Options.NoDelKeySupport = value
    End Sub


    <DefaultValue(False)> _
    Public Property UpDnKeySupport() As Boolean
        Get
            Return UpDnKeySupport_v
        End Get
        Set(ByVal value As Boolean)
            If UpDnKeySupport_v = value Then Return
            SetUpDnKeySupport(Me.RowIndex, value)
        End Set
    End Property

    Friend Sub SetUpDnKeySupport(ByVal rowIndex As Integer, ByVal value As Boolean)
        UpDnKeySupport_v = value
        If OwnsEditingControl(rowIndex) Then EditingTNumEditBox.Options.UpDnKeySupport = value
    End Sub


    <DefaultValue("null")> _
    Public Property NullValue() As String
        Get
            Return NullValue_v
        End Get
        Set(ByVal value As String)
            If NullValue_v = value Then Return
            SetNullValue(Me.RowIndex, value)
        End Set
    End Property

    Friend Sub SetNullValue(ByVal rowIndex As Integer, ByVal value As String)
        NullValue_v = value
        If OwnsEditingControl(rowIndex) Then EditingTNumEditBox.Options.NullValue = value
    End Sub

    <DefaultValue(GetType(Date), "Nothing")> _
    Public Property DefaultValue() As Date
        Get
            Return DefaultValue_v
        End Get
        Set(ByVal value As Date)
            ' Compares the full Date, so the same day with a different time still counts as a
            ' change.
            If DefaultValue_v = value Then Return
            SetDefaultValue(Me.RowIndex, value)
        End Set
    End Property

    Friend Sub SetDefaultValue(ByVal rowIndex As Integer, ByVal value As Date)
        DefaultValue_v = value
        If OwnsEditingControl(rowIndex) Then EditingTNumEditBox.DefaultValue = value
    End Sub

    <DefaultValue(GetType(eDefaDateValueBy), "Default")> _
    Public Property DefaultValueBy() As eDefaDateValueBy
        Get
            Return DefaultValueBy_v
        End Get
        Set(ByVal value As eDefaDateValueBy)
            If DefaultValueBy_v = value Then Return
            SetDefaultValueBy(Me.RowIndex, value)
        End Set
    End Property

    Friend Sub SetDefaultValueBy(ByVal rowIndex As Integer, ByVal value As eDefaDateValueBy)
        DefaultValueBy_v = value
        If OwnsEditingControl(rowIndex) Then EditingTNumEditBox.DefaultValueBy = value
    End Sub

    Public Overrides Function ToString() As String
        Return "NullDtPickerCell { ColIndex=" + Me.ColumnIndex.ToString(CultureInfo.CurrentCulture) + ", RowIndex=" + Me.RowIndex.ToString(CultureInfo.CurrentCulture) + " }"
    End Function

    ''' <summary>
    ''' The grid creates or reuses an editor of this type when editing starts.
    ''' </summary>
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(DGV_NullDtControl)
        End Get
    End Property

    ''' <summary>
    ''' With Date as the value type, the grid formats and parses the cell value as a Date.
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Date)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return GetDefaultNewRowValue()
        End Get
    End Property

    ''' <summary>
    ''' Now gives today's date with no time. Default uses Master.Default_dt, Any uses the
    ''' DefaultValue property, and Null gives DBNull so the new row starts empty. Any other enum
    ''' value falls through and returns Nothing.
    ''' </summary>
    Friend Function GetDefaultNewRowValue() As Object
        Dim val As Object = Nothing
        Select Case DefaultValueBy
            Case eDefaDateValueBy.Now : val = Date.Now.Date
            Case eDefaDateValueBy.Default : val = Master.Default_dt.Date
            Case eDefaDateValueBy.Any : val = DefaultValue.Date
            Case eDefaDateValueBy.Null : val = DBNull.Value
        End Select
        Return val
    End Function

    Public Overrides Function Clone() As Object
        ' Base Clone builds an instance of the runtime type, so the cast succeeds for this class.
        ' The copy is not in a grid, so each setter only stores its field.
        Dim dataGridViewCell As NullDtPickerCell = TryCast(MyBase.Clone(), NullDtPickerCell)
        If dataGridViewCell IsNot Nothing Then
            With dataGridViewCell
                .CenturyOn = CenturyOn
                .NoDelKeySupport = NoDelKeySupport
                .NullValue = NullValue
                .UpDnKeySupport = UpDnKeySupport

                .DefaultValue = DefaultValue
                .DefaultValueBy = DefaultValueBy
            End With
        End If
        Return dataGridViewCell
    End Function

    ''' <summary>
    ''' Used only after OwnsEditingControl has confirmed that the current editor is a
    ''' DGV_NullDtControl on the given row.
    ''' </summary>
    Private ReadOnly Property EditingTNumEditBox() As DGV_NullDtControl
        Get
            Return TryCast(DataGridView.EditingControl, DGV_NullDtControl)
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the cell is in a grid, rowIndex is not -1, and the grid's editor is a
    ''' DGV_NullDtControl editing that same row. For example, if row 3 is being edited and a setter
    ''' runs for row 5, the result is False and only the field changes.
    ''' </summary>
    Private Function OwnsEditingControl(ByVal rowIndex As Integer) As Boolean
        If rowIndex = -1 OrElse DataGridView Is Nothing Then
            Return False
        End If
        Dim editingCtl As DGV_NullDtControl = TryCast(DataGridView.EditingControl, DGV_NullDtControl)
        Return editingCtl IsNot Nothing AndAlso rowIndex = DirectCast(editingCtl, IDataGridViewEditingControl).EditingControlRowIndex
    End Function

End Class
End Namespace
