' Wraps two modal search dialogs so that a caller sets up a lookup through properties and gets the
' chosen record back from a single call. Each wrapper holds connection settings fixed at
' construction, search options that name the table, id field, display field and filter, and
' placement settings for the dialog. DisplayList pushes these into the form in a set order:
' caption, position, connection, options. It then shows the form modally, reads the selection and
' disposes the form. tMultiSEARCH returns the multi-selection from CurIDa, while tSEARCH returns a
' single CurID and also fills its Info object with the id, the description and an optional tag
' value.
Imports System.Windows.Forms

Namespace HisabSys
''' <summary>
''' Wraps frmSEARCHChk for picking several records; the form is created together with the wrapper
''' and disposed at the end of DisplayList.
''' </summary>
Friend Class tMultiSEARCH
#Region "PROPERTIES - For Search Form Connection"
    Private IsBusinessDataBase_v As Boolean = False

    Public ReadOnly Property IsBusinessDataBase As Boolean
        Get
            Return IsBusinessDataBase_v
        End Get
    End Property

    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB

    Public ReadOnly Property DataBaseType As eDataBaseTyp
        Get
            Return DataBaseType_v
        End Get
    End Property

    Private ConnString_v As String = ""

    Public ReadOnly Property ConnString As String
        Get
            Return ConnString_v
        End Get
    End Property

    ''' <summary>
    ''' Field initializers run before this body, so ConnString is still empty here and this
    ''' constructor always marks the wrapper as using the business database.
    ''' </summary>
    Public Sub New()
        If ConnString.Length > 0 Then
            IsBusinessDataBase_v = False
        Else
            IsBusinessDataBase_v = True
        End If
    End Sub

    ''' <summary>
    ''' Stores an explicit connection while IsBusinessDataBase keeps its False default; DisplayList
    ''' later hands this pair to the form through SetConn.
    ''' </summary>
    Public Sub New(ByVal dbTyp As eDataBaseTyp, ByVal conString As String)
        DataBaseType_v = dbTyp
        ConnString_v = conString
    End Sub

#End Region

#Region "PROPERTIES - For Search Form Options"
    ''' <summary>
    ''' The default options point the search at accList, keyed by ID and showing group_name, until
    ''' the caller replaces them.
    ''' </summary>
    Private cTable As String = "accList"
    Public Property Table As String
        Get
            Return cTable
        End Get
        Set(ByVal value As String)
            cTable = value
        End Set
    End Property

    Private cIdFld As String = "ID"
    Public Property IdFld As String
        Get
            Return cIdFld
        End Get
        Set(ByVal value As String)
            cIdFld = value
        End Set
    End Property

    Private cDisplayFld As String = "group_name"
    Public Property DisplayFld As String
        Get
            Return cDisplayFld
        End Get
        Set(ByVal value As String)
            cDisplayFld = value

        End Set
    End Property

    ''' <summary>
    ''' Copied unchanged into the form's search options by DisplayList, so an empty string is
    ''' forwarded as it stands.
    ''' </summary>
    Private RestrictedFilter_v As String = ""
    <System.ComponentModel.Description("The filter for not show the hidden data.")> _
    Public Property RestrictedFilter As String
        Get
            Return RestrictedFilter_v
        End Get
        Set(ByVal value As String)
            RestrictedFilter_v = value
        End Set
    End Property

#End Region

#Region "PROPERTIES - For Dialog Display"
    Private Title_v As String = ""
    Public Property Title As String
        Get
            Return Title_v
        End Get
        Set(ByVal value As String)
            Title_v = value
        End Set
    End Property

    Private DisplayAt_v As Control = Nothing

    Public Property DisplayAt As Control
        Get
            Return DisplayAt_v
        End Get
        Set(ByVal value As Control)
            DisplayAt_v = value
        End Set
    End Property

    ''' <summary>
    ''' Vertical gap added to the anchor control's height: with the default 70 and a control 23
    ''' pixels high, DisplayList passes 93 to SetFormLocation.
    ''' </summary>
    Private DistanceAt_v As Int32 = 70
    Public Property DistanceAt() As Int32
        Get
            Return DistanceAt_v
        End Get
        Set(ByVal value As Int32)
            DistanceAt_v = value
        End Set
    End Property

#End Region

#Region "PROPERIED - Forms"
    Private WithEvents frmSEARCH1 As New frmSEARCHChk
#End Region

    ''' <summary>
    ''' Returns the selection as Object, so the caller must cast it; all properties must be set
    ''' before this call, because they are copied into the form only here.
    ''' </summary>
    Public Function DisplayList() As Object
        Dim _al As New ArrayList
        With frmSEARCH1
            ' With the default Title the caption reads "SEARCH: ".
            .Text = "SEARCH: " & Title

            ' With an anchor control the form is placed manually relative to it; without one,
            ' Windows centers the form on the screen.
            If DisplayAt IsNot Nothing Then
                .StartPosition = System.Windows.Forms.FormStartPosition.Manual
                oLIB.SetFormLocation(frmSEARCH1, DisplayAt, DisplayAt.Height + DistanceAt)
            Else
                .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            End If

            ' Set Connection
            If ConnString.Length > 0 Then
                .SetConn(DataBaseType, ConnString)
            End If

            ' Set Search Options
            With .SearchOptions
                .Table = Table
                .IdFld = IdFld
                .DisplayFld = DisplayFld
                .RestrictedFilter = RestrictedFilter
            End With

            ' Blocks until the user closes the dialog; the selection is read after this returns
            ' and before Dispose, while the form still holds it.
            .ShowDialog()

            _al = .CurIDa

            .Dispose()
        End With

        Return _al
    End Function
End Class

''' <summary>
''' Single-choice counterpart that uses frmSEARCH and can also report an extra tag column through
''' Info.
''' </summary>
Friend Class tSEARCH

#Region "PROPERTIES - For Search Form Connection"
    Private IsBusinessDataBase_v As Boolean = False

    Public ReadOnly Property IsBusinessDataBase As Boolean
        Get
            Return IsBusinessDataBase_v
        End Get
    End Property

    Private DataBaseType_v As eDataBaseTyp = eDataBaseTyp.MDB

    Public ReadOnly Property DataBaseType As eDataBaseTyp
        Get
            Return DataBaseType_v
        End Get
    End Property

    Private ConnString_v As String = ""

    Public ReadOnly Property ConnString As String
        Get
            Return ConnString_v
        End Get
    End Property

    ''' <summary>
    ''' Same rule as in tMultiSEARCH: ConnString is empty at this point, so IsBusinessDataBase
    ''' becomes True.
    ''' </summary>
    Public Sub New()
        If ConnString.Length > 0 Then
            IsBusinessDataBase_v = False
        Else
            IsBusinessDataBase_v = True
        End If
    End Sub

    Public Sub New(ByVal dbTyp As eDataBaseTyp, ByVal conString As String)
        DataBaseType_v = dbTyp
        ConnString_v = conString
    End Sub

#End Region

#Region "PROPERTIES - For Search Form Options"
    ''' <summary>
    ''' Created together with the wrapper and refilled by each DisplayList; a caller may assign its
    ''' own instance here to receive the result.
    ''' </summary>
    Private Info_v As New HisabSys.ZENVAREX.Dialogs.tDiagInfo
    Public Property Info As HisabSys.ZENVAREX.Dialogs.tDiagInfo
        Get
            Return Info_v
        End Get
        Set(ByVal value As HisabSys.ZENVAREX.Dialogs.tDiagInfo)
            Info_v = value
        End Set
    End Property
    ''' <summary>
    ''' Name of an extra column to read for the chosen record; when it is empty, no tag is requested
    ''' and Info.Tag is left untouched.
    ''' </summary>
    Private TagField_v As String = ""
    Public Property TagField As String
        Get
            Return TagField_v
        End Get
        Set(ByVal value As String)
            TagField_v = value
        End Set
    End Property

    Private cTable As String = "accList"
    Public Property Table As String
        Get
            Return cTable
        End Get
        Set(ByVal value As String)
            cTable = value
        End Set
    End Property

    Private cIdFld As String = "ID"
    Public Property IdFld As String
        Get
            Return cIdFld
        End Get
        Set(ByVal value As String)
            cIdFld = value
        End Set
    End Property

    Private cDisplayFld As String = "group_name"
    Public Property DisplayFld As String
        Get
            Return cDisplayFld
        End Get
        Set(ByVal value As String)
            cDisplayFld = value

        End Set
    End Property

    Private RestrictedFilter_v As String = ""
    <System.ComponentModel.Description("The filter for not show the hidden data.")> _
    Public Property RestrictedFilter As String
        Get
            Return RestrictedFilter_v
        End Get
        Set(ByVal value As String)
            RestrictedFilter_v = value
        End Set
    End Property

#End Region

#Region "PROPERTIES - For Dialog Display"
    Private Title_v As String = ""
    Public Property Title As String
        Get
            Return Title_v
        End Get
        Set(ByVal value As String)
            Title_v = value
        End Set
    End Property

    Private DisplayAt_v As Control = Nothing

    Public Property DisplayAt As Control
        Get
            Return DisplayAt_v
        End Get
        Set(ByVal value As Control)
            DisplayAt_v = value
        End Set
    End Property

    Private DistanceAt_v As Int32 = 70
    Public Property DistanceAt() As Int32
        Get
            Return DistanceAt_v
        End Get
        Set(ByVal value As Int32)
            DistanceAt_v = value
        End Set
    End Property

#End Region

#Region "PROPERIED - Forms"
    Private WithEvents frmSEARCH1 As New frmSEARCH
#End Region

    Public Function DisplayList() As Object
        Dim a As Object
        With frmSEARCH1
            .Text = "SEARCH: " & Title

            If DisplayAt IsNot Nothing Then
                .StartPosition = System.Windows.Forms.FormStartPosition.Manual
                oLIB.SetFormLocation(frmSEARCH1, DisplayAt, DisplayAt.Height + DistanceAt)
            Else
                .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            End If

            ' Set Connection
            If ConnString.Length > 0 Then
                .SetConn(DataBaseType, ConnString)
            End If

            ' SetTagFld is called before the dialog opens so that the form knows the column;
            ' GetTagValue reads it after closing, using the same name.
            If TagField.Length > 0 Then
                .SetTagFld(TagField)
            End If
            ' Set Search Options
            With .SearchOptions
                .Table = Table
                .IdFld = IdFld
                .DisplayFld = DisplayFld
                .RestrictedFilter = RestrictedFilter
            End With

            .ShowDialog()

            ' The return value and Info.Reset both take CurID as it stands once the dialog has
            ' closed, and CurDesc is turned into text for the description.
            a = .CurID
            Info.Reset(.CurID, .CurDesc.ToString)
            If TagField.Length > 0 Then
                Info.Tag = .GetTagValue(TagField)
            End If

            .Dispose()
        End With

        Return a
    End Function
End Class
End Namespace
