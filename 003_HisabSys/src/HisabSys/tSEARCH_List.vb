' Wraps frmSEARCH_List as a reusable lookup: callers set the table, fields, filter, title and
' optional connection, call DisplayList, and get back the chosen ID. DisplayList copies these
' settings into the form, shows it modally, then puts the chosen ID, description and optional tag
' value into Info before disposing the form. Without a connection string the form runs in
' business-database mode.
Imports System.Windows.Forms

Namespace HisabSys
Friend Class tSEARCH_List
    Private IsBusinessDataBase_v As Boolean = False
    ''' <summary>
    ''' Will be True if the database is Business Database
    ''' </summary>
    Public ReadOnly Property IsBusinessDataBase() As Boolean
        Get
            IsBusinessDataBase = IsBusinessDataBase_v
        End Get
    End Property
    ''' <summary>
    ''' ConnString is still empty when this runs, so this constructor always sets IsBusinessDataBase
    ''' to True; the other constructor leaves it False.
    ''' </summary>
    Public Sub New()
        If ConnString.Length > 0 Then
            IsBusinessDataBase_v = False
        Else
            IsBusinessDataBase_v = True
        End If
    End Sub
    ''' <summary>
    ''' Stores an explicit engine and connection; DisplayList passes them to the form only when
    ''' conString is non-empty.
    ''' </summary>
    Public Sub New(ByVal dbTyp As eDataBaseTyp, ByVal conString As String)
        DataBaseType_v = dbTyp
        ConnString_v = conString
    End Sub

    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB
    ''' <summary>
    ''' The Database Type
    ''' </summary>
    Public ReadOnly Property DataBaseType() As eDataBaseTyp
        Get
            DataBaseType = DataBaseType_v
        End Get
    End Property

    Private ConnString_v As String = ""
    ''' <summary>
    ''' The connection string of the Database
    ''' </summary>
    ''' <remarks>
    ''' The Connection String will effect if IsBusinessDataBase is set False
    ''' </remarks>
    Public ReadOnly Property ConnString() As String
        Get
            ConnString = ConnString_v
        End Get
    End Property

    Private Info_v As New ZENVAREX.Dialogs.tDiagInfo()
    Public Property Info() As ZENVAREX.Dialogs.tDiagInfo
        Get
            Info = Info_v
        End Get
        Set(ByVal value As ZENVAREX.Dialogs.tDiagInfo)
            Info_v = value
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, DisplayList asks the form to select this column and afterwards copies its
    ''' value into Info.Tag.
    ''' </summary>
    Private TagField_v As String = ""
    Public Property TagField() As String
        Get
            TagField = TagField_v
        End Get
        Set(ByVal Value As String)
            TagField_v = Value
        End Set
    End Property

    Private cTable As String = "accList"
    Property Table() As String
        Get
            Table = cTable
        End Get
        Set(ByVal Value As String)
            cTable = Value
        End Set
    End Property
    Private cIdFld As String = "ID"
    Property IdFld() As String
        Get
            IdFld = cIdFld
        End Get
        Set(ByVal Value As String)
            cIdFld = Value
        End Set
    End Property
    Private cDisplayFld As String = "group_name"
    Property DisplayFld() As String
        Get
            DisplayFld = cDisplayFld
        End Get
        Set(ByVal Value As String)
            cDisplayFld = Value
        End Set
    End Property

    ''' <summary>
    ''' A SQL condition joined to the form's LIKE clause with AND.
    ''' </summary>
    <System.ComponentModel.Description("The filter for not show the hidden data.")> _
    Public Property RestrictedFilter() As String
        Get
            Return RestrictedFilter_v
        End Get
        Set(ByVal value As String)
            RestrictedFilter_v = value
        End Set
    End Property
    Private RestrictedFilter_v As String = ""

    Private Title_v As String = ""
    Property Title() As String
        Get
            Title = Title_v
        End Get
        Set(ByVal Value As String)
            Title_v = Value
        End Set
    End Property

    Private DisplayAt_v As Control = Nothing
    Property DisplayAt() As Control
        Get
            DisplayAt = DisplayAt_v
        End Get
        Set(ByVal value As Control)
            DisplayAt_v = value
        End Set
    End Property

    ''' <summary>
    ''' Added to DisplayAt's height to give the offset passed to oLIB.SetFormLocation; ignored when
    ''' DisplayAt is Nothing.
    ''' </summary>
    Private DistanceAt_v As Integer = 70
    Property DistanceAt() As Integer
        Get
            DistanceAt = DistanceAt_v
        End Get
        Set(ByVal value As Integer)
            DistanceAt_v = value
        End Set
    End Property

    ''' <summary>
    ''' Created once per instance and disposed at the end of DisplayList, so each instance supports
    ''' a single DisplayList call.
    ''' </summary>
    Private WithEvents frmSEARCH1 As New frmSEARCH_List

    Function DisplayList()
        With frmSEARCH1
            .Text = "SEARCH: " & Title
            If DisplayAt IsNot Nothing Then
                .StartPosition = FormStartPosition.Manual
                oLIB.SetFormLocation(frmSEARCH1, DisplayAt, DisplayAt.Height + DistanceAt)
            Else
                .StartPosition = FormStartPosition.CenterScreen
            End If
            ' Without a connection string, SetConn is skipped and the form keeps its default
            ' business-database mode.
            If ConnString.Length > 0 Then
                .SetConn(DataBaseType, ConnString)
            End If
            If TagField.Length > 0 Then .SetTagFld(TagField)
            ' These must be set before ShowDialog, because the form's Load copies them into its
            ' query fields.
            With .SearchOptions
                .Table = Table
                .IdFld = IdFld
                .DisplayFld = DisplayFld
                .RestrictedFilter = RestrictedFilter
            End With
            .ShowDialog()
            ' CurID is Nothing if the dialog closed without a pick, and that is what DisplayList
            ' returns.
            Dim puta As Object = .CurID
            Info.Reset(.CurID, .CurDesc.ToString)
            If TagField.Length > 0 Then
                ' Read before Dispose, since the tag comes from the form's current row.
                Info.Tag = .GetTagValue(TagField)
            End If
            .Dispose()
            DisplayList = puta
        End With
    End Function

End Class
End Namespace
