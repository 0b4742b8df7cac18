' Runs a SQL query into a BindingSource, shows the rows in a modal frmLIST picker and returns the
' id of the row the user picks. DisplayList chooses a database driver, fills oBS, binds the form's
' list box and detail labels to it, then blocks in ShowDialog. Double-clicking the list box or
' pressing Enter in it copies the current row's id, display text and optional tag into CurID and
' Info, then closes the form. After that, DisplayList returns CurID. Set the properties before
' each DisplayList call, because that call reads them all when it builds the form.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports HisabSys.Drivers
Imports HisabSys.BusinessData
Imports HisabSys.TELVIMEX.BASE
Imports HisabSys.SystemData
Imports HisabSys.DataMaster
Imports System.ComponentModel
Imports HisabSys.ZENVAREX.Dialogs
Imports HisabSys.Controls
Namespace HisabSys
Class tListVCI

    ''' <summary>
    ''' One form instance is created per object and reused by every DisplayList call. Field
    ''' initializers run in order, so the form exists when the next line reads its size.
    ''' </summary>
    Private WithEvents frmLIST1 As frmLIST = New frmLIST()
    ''' <summary>
    ''' The form's size at construction, taken before any call resizes it. With the detail grid
    ''' shown, the Size delta is added to this value.
    ''' </summary>
    Private FormBaseSize As Size = frmLIST1.Size
    ''' <summary>
    ''' Holds the query result. The form's list box, the detail labels and both pick handlers share
    ''' this source, and the handlers read its Current row as the selected one.
    ''' </summary>
    Private WithEvents oBS As New BindingSource
    ''' <summary>
    ''' Because this is WithEvents, DisplayList's assignment of the form's ListBox1 moves the
    ''' DoubleClick and KeyPress handlers onto the list box the user actually sees.
    ''' </summary>
    Private WithEvents oList As New ListBox

    Private IsBusinessDataBase_v As Boolean = False
    Public ReadOnly Property IsBusinessDataBase As Boolean
        Get
            Return IsBusinessDataBase_v
        End Get
    End Property

    ''' <summary>
    ''' With this constructor, DisplayList ignores DataBaseType and ConnString and uses the business
    ''' database's configured type with each driver's default connection.
    ''' </summary>
    Sub New()
        IsBusinessDataBase_v = True
    End Sub

    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB
    Private ConnString_v As String = ""
    ''' <summary>
    ''' IsBusinessDataBase stays False. An empty conString still selects the driver by dbTyp, but it
    ''' calls that driver's openQuery without a connection string.
    ''' </summary>
    Public Sub New(ByVal dbTyp As eDataBaseTyp, conString As String)
        DataBaseType_v = dbTyp
        ConnString_v = conString
    End Sub

    Public ReadOnly Property DataBaseType() As eDataBaseTyp
        Get
            Return DataBaseType_v
        End Get
    End Property
    Public ReadOnly Property ConnString() As String
        Get
            Return ConnString_v
        End Get
    End Property

    Private ListTitle_v As String = "List"
    Public Property ListTitle() As String
        Get
            Return ListTitle_v
        End Get
        Set(ByVal value As String)
            ListTitle_v = value
        End Set
    End Property

    ''' <summary>
    ''' Only the first five entries are used. They are lowercased, trimmed and bound to Label2,
    ''' Label4, Label6, Label8 and Label10. A blank entry is skipped, but it still uses up its label
    ''' slot.
    ''' </summary>
    Private FldListForDetails_v As String = ""
    <Description("Comma separated field list, used to display as details of currently selected item.")> _
    Public Property FldListForDetails() As String
        Get
            Return FldListForDetails_v
        End Get
        Set(ByVal value As String)
            FldListForDetails_v = value
        End Set
    End Property

    ''' <summary>
    ''' The first five entries are trimmed, but not lowercased, and written to Label1, Label3,
    ''' Label5, Label7 and Label9, next to the matching field values.
    ''' </summary>
    Private FldListDetailCaption_v As String = ""
    <Description("Comma separated field caption list, used to display as details of currently selected item.")> _
    Public Property FldListDetailCaption() As String
        Get
            Return FldListDetailCaption_v
        End Get
        Set(ByVal value As String)
            FldListDetailCaption_v = value
        End Set
    End Property

    ''' <summary>
    ''' Passed, together with the format list, to the detail grid's ColDisplay only when the query
    ''' returned rows.
    ''' </summary>
    Private FldListDetailWidth_v As String = ""
    <Description("Comma separated field width list, used to display as details of currently selected item.")> _
    Public Property FldListDetailWidth() As String
        Get
            Return FldListDetailWidth_v
        End Get
        Set(ByVal value As String)
            FldListDetailWidth_v = value
        End Set
    End Property

    Private FldListDetailFormat_v As String = ""
    <Description("Comma separated field format list, used to display as details of currently selected item.")> _
    Public Property FldListDetailFormat() As String
        Get
            Return FldListDetailFormat_v
        End Get
        Set(ByVal value As String)
            FldListDetailFormat_v = value
        End Set
    End Property


    Private IdFieldNm_v As String = ""
    <Description("Ihe name of ID field whose value is returned after ListBox selection.")> _
    Public Property IdFieldNm() As String
        Get
            Return IdFieldNm_v
        End Get
        Set(ByVal value As String)
            IdFieldNm_v = value
        End Set
    End Property

    Private DisplayFieldNm_v As String = ""
    <Description("Ihe name of field whose value is displayed in the ListBox.")> _
    Public Property DisplayFieldNm() As String
        Get
            Return DisplayFieldNm_v
        End Get
        Set(ByVal value As String)
            DisplayFieldNm_v = value
        End Set
    End Property

    ''' <summary>
    ''' Reset at the start of every DisplayList call and filled only when the user picks a row, so
    ''' after a cancel it holds no pick.
    ''' </summary>
    Private Info_v As New tDiagInfo
    Public Property Info() As tDiagInfo
        Get
            Return Info_v
        End Get
        Set(ByVal value As tDiagInfo)
            Info_v = value
        End Set
    End Property

    ''' <summary>
    ''' When not empty, this column's value from the picked row is copied into Info.Tag.
    ''' </summary>
    Private TagField_v As String = ""
    Public Property TagField() As String
        Get
            Return TagField_v
        End Get
        Set(ByVal value As String)
            TagField_v = value
        End Set
    End Property

    ''' <summary>
    ''' When set, the form is placed relative to this control through oLIB.SetFormLocation.
    ''' Otherwise it is centred on the screen.
    ''' </summary>
    Private DisplayControlAt_v As Control = Nothing
    Public Property DisplayControlAt() As Control
        Get
            Return DisplayControlAt_v
        End Get
        Set(ByVal value As Control)
            DisplayControlAt_v = value
        End Set
    End Property

    Private UseDgvDetail_v As Boolean = False
    Public Property UseDgvDetail() As Boolean
        Get
            Return UseDgvDetail_v
        End Get
        Set(ByVal value As Boolean)
            UseDgvDetail_v = value
        End Set
    End Property
    ''' <summary>
    ''' A zero Size, the default, means no delta. Without the detail grid, the form then returns to
    ''' MyDefaultSize. With the grid, the form keeps whatever size it already has.
    ''' </summary>
    Private Size_v As Size = New Size
    Public Property Size() As Size
        Get
            Return Size_v
        End Get
        Set(ByVal value As Size)
            Size_v = value
        End Set
    End Property

    ''' <summary>
    ''' Row count of the last query, set before the dialog opens.
    ''' </summary>
    Private TotCountInList_v As Integer = 0
    Public ReadOnly Property TotCountInList() As Integer
        Get
            Return TotCountInList_v
        End Get
    End Property

    ''' <summary>
    ''' Object, because the id column's type depends on the query.
    ''' </summary>
    Private CurID As Object

    ''' <summary>
    ''' The return type is omitted, so under Option Strict Off it returns Object. That value is
    ''' CurID, or Nothing if no item has been picked in this call.
    ''' </summary>
    Public Function DisplayList(ByVal sql As String)

        ' Clearing this first makes an empty list, or a dialog closed without a pick, return
        ' Nothing rather than the id picked in an earlier call.
        CurID = Nothing
        Info.Reset()
        ' Only the three listed database types assign DataSource. Any other type leaves oBS bound
        ' to whatever it held before.
        If IsBusinessDataBase Then
            Select Case BusinessData.Master.DataBaseType
                Case eDataBaseTyp.MDB
                    oBS.DataSource = oMDB.openQuery(sql)
                Case eDataBaseTyp.SQLServer
                    oBS.DataSource = oSQL.openQuery(sql, -100)
                Case eDataBaseTyp.MySQL
                    oBS.DataSource = oMySQL.openQuery(sql)
            End Select
        Else
            If ConnString.Length > 0 Then
                Select Case DataBaseType
                    Case eDataBaseTyp.MDB
                        oBS.DataSource = oMDB.openQuery(sql, ConnString, Nothing)
                    Case eDataBaseTyp.SQLServer
                        oBS.DataSource = oSQL.openQuery(sql, ConnString, Nothing, -100)
                    Case eDataBaseTyp.MySQL
                        oBS.DataSource = oMySQL.openQuery(sql, ConnString)
                End Select
            Else
                Select Case DataBaseType
                    Case eDataBaseTyp.MDB
                        oBS.DataSource = oMDB.openQuery(sql)
                    Case eDataBaseTyp.SQLServer
                        oBS.DataSource = oSQL.openQuery(sql, -100)
                    Case eDataBaseTyp.MySQL
                        oBS.DataSource = oMySQL.openQuery(sql)
                End Select
            End If
        End If

        With frmLIST1
            .Text = ListTitle
            .DataGridViewAdv1.Visible = UseDgvDetail

            ' Size is a delta added to the form, not an absolute size. For example, MyDefaultSize
            ' 400x300 plus Size 100x50 gives 500x350. With the detail grid, the delta is added to
            ' the form's initial size instead.
            If Size <> New Size Then
                If Not UseDgvDetail Then
                    .Size = New Size(.MyDefaultSize.Width + Size.Width, .MyDefaultSize.Height + Size.Height)
                Else
                    .Size = New Size(FormBaseSize.Width + Size.Width, FormBaseSize.Height + Size.Height)
                End If
            End If
            ' Without the detail grid, the split container fills the whole form.
            If Not UseDgvDetail Then
                If Size = New Size Then .Size = .MyDefaultSize
                .SplitContainer1.Dock = DockStyle.Fill
            End If
            If DisplayControlAt IsNot Nothing Then
                .StartPosition = FormStartPosition.Manual
                oLIB.SetFormLocation(frmLIST1, DisplayControlAt, 70)
            Else
                .StartPosition = FormStartPosition.CenterScreen
            End If

            .IdField = IdFieldNm
            .DisplayField = DisplayFieldNm

            .txtFIND1.Focus()
            ' DetailsLabels binds through the form's oBS, so this assignment must happen before
            ' that call.
            .oBS = oBS
            oList = .ListBox1
            With .ListBox1
                .DataSource = oBS
                .DisplayMember = DisplayFieldNm
                .ValueMember = IdFieldNm
            End With

            ' All ten labels are cleared so that captions or values from an earlier call don't
            ' remain when the current lists are shorter.
            .Label1.Text = ""
            .Label2.Text = ""
            .Label3.Text = ""
            .Label4.Text = ""
            .Label5.Text = ""
            .Label6.Text = ""
            .Label7.Text = ""
            .Label8.Text = ""
            .Label9.Text = ""
            .Label10.Text = ""
            DetailsLabels(frmLIST1)
            DetailsCaptionLabels(frmLIST1)

            ' The title-bar control box shows only for an empty list. The dialog opens only when
            ' rows exist, so a shown dialog never has one, and the user closes it by picking.
            .ControlBox = (oBS.Count <= 0)

            TotCountInList_v = oBS.Count

            ' With no rows the dialog is never shown, and the call returns Nothing. The notice
            ' appears only for z_user.
            If TotCountInList > 0 Then
                With .DataGridViewAdv1
                    With .ColDisplay
                        .DisplayList = FldListForDetails
                        .CaptionList = FldListDetailCaption
                        .WidthList = FldListDetailWidth
                        .FormatList = FldListDetailFormat
                    End With
                End With
                ' Blocks until a pick handler closes the form.
                .ShowDialog()
            Else
                If SystemData.Master.z_user Then
                    MessageBox.Show("Sorry! Suficient data not present.", "DEVELOPER Msg: ")
                End If
            End If
        End With

        ' CurID and Info are cleared at the start of each call and set only by the list handlers.
        Return CurID
    End Function

    ''' <summary>
    ''' Each field is bound inside its own Try, so one bad field name doesn't stop the rest. For
    ''' example, "Name, ,City" binds Label2 to "name", leaves Label4 empty and binds Label6 to
    ''' "city".
    ''' </summary>
    Private Sub DetailsLabels(ByRef f2 As frmLIST)
        If FldListForDetails.Length > 0 Then
            Dim sFlds() As String = FldListForDetails.Split(",")
            For i As Integer = 0 To UBound(sFlds)
                Dim sTmp As String = sFlds(i).ToString.ToLower.Trim
                With f2
                    Try
                        If sTmp.Length > 0 Then
                            Select Case i
                                Case 0
                                    oLIB.DataManage.SetBIND(CType(.Label2, Control), .oBS, sFlds(i).ToString.ToLower.Trim, False)
                                Case 1
                                    oLIB.DataManage.SetBIND(CType(.Label4, Control), .oBS, sFlds(i).ToString.ToLower.Trim, False)
                                Case 2
                                    oLIB.DataManage.SetBIND(CType(.Label6, Control), .oBS, sFlds(i).ToString.ToLower.Trim, False)
                                Case 3
                                    oLIB.DataManage.SetBIND(CType(.Label8, Control), .oBS, sFlds(i).ToString.ToLower.Trim, False)
                                Case 4
                                    oLIB.DataManage.SetBIND(CType(.Label10, Control), .oBS, sFlds(i).ToString.ToLower.Trim, False)
                            End Select

                        End If
                    Catch ex As Exception
                        If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "Error shown to user Z")
                    End Try
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' For example, "Code, Title" puts "Code" in Label1 and "Title" in Label3. Any entries after
    ''' the fifth are ignored.
    ''' </summary>
    Private Sub DetailsCaptionLabels(ByRef f2 As frmLIST)
        If FldListDetailCaption.Length > 0 Then
            Dim sCaps() As String = FldListDetailCaption.Split(",")
            For i As Integer = 0 To UBound(sCaps)
                With f2
                    Try
                        Select Case i
                            Case 0
                                .Label1.Text = sCaps(i).ToString.Trim
                            Case 1
                                .Label3.Text = sCaps(i).ToString.Trim
                            Case 2
                                .Label5.Text = sCaps(i).ToString.Trim
                            Case 3
                                .Label7.Text = sCaps(i).ToString.Trim
                            Case 4
                                .Label9.Text = sCaps(i).ToString.Trim
                        End Select
                    Catch ex As Exception
                        If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "Error shown to user Z")
                    End Try
                End With
            Next
        End If


    End Sub

    ''' <summary>
    ''' sender is late-bound under Option Strict Off. The Items.Count guard stops an empty list from
    ''' reading a missing Current row. The values come from oBS.Current, which follows the list
    ''' box's selection because the list is bound to oBS.
    ''' </summary>
    Private Sub oList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles oList.DoubleClick
        If sender.Items.Count > 0 Then
            CurID = oBS.Current.Item(IdFieldNm)
            Info.Reset(CurID, oBS.Current.Item(DisplayFieldNm).ToString())
            If TagField.Length > 0 Then Info.Tag = oBS.Current.Item(TagField)
            frmLIST1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Only the Enter key (character 13) picks a row. It then takes the same steps as a
    ''' double-click, and every other key is ignored here.
    ''' </summary>
    Private Sub oList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oList.KeyPress
        If sender.Items.Count > 0 Then

            If e.KeyChar = Chr(13) Then

                CurID = oBS.Current.Item(IdFieldNm)
                Info.Reset(CurID, oBS.Current.Item(DisplayFieldNm).ToString())
                If TagField.Length > 0 Then Info.Tag = oBS.Current.Item(TagField)
                frmLIST1.Close()
            End If
        End If
    End Sub


End Class
End Namespace
