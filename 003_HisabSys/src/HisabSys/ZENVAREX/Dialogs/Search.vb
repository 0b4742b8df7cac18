' Opens table search dialogs and returns each dialog's result as Object. Show and ShowAdv use
' tSEARCH for one choice, ShowListed uses tSEARCH_List, and ShowMulti and ShowMultiAdv use
' tMultiSEARCH for several. Every public overload fills in missing arguments and ends in one of
' five private builders; each builder creates a fresh form, copies the table, id field, display
' field, title, filter and position onto it, and calls DisplayList. The Adv forms also take a
' database type and a connection string, given directly or as an eConnString resolved by
' oLIB.GetConnString. Shared state links calls: TagField goes to the next single-choice form and
' is then cleared, and Info exposes the tDiagInfo of the latest single-choice form.
Imports System
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Collections

Namespace HisabSys.ZENVAREX.Dialogs

Public Class Search

    ''' <summary>
    ''' Replaced by the form's Info on each Show, ShowAdv or ShowListed call. Multi-selection calls
    ''' leave it alone, so after ShowMulti it still refers to the previous single-choice dialog.
    ''' </summary>
    Public Shared ReadOnly Property Info() As tDiagInfo
        Get
            Return Info_v
        End Get
    End Property
    Private Shared Info_v As tDiagInfo
    ''' <summary>
    ''' 20150621 marking special fields
    ''' </summary>
    Public Shared Property TagField() As String
        Get
            Return TagField_v
        End Get
        Set(ByVal Value As String)
            TagField_v = Value
        End Set
    End Property
    ''' <summary>
    ''' Read into each single-choice form and set back to empty once that form's DisplayList
    ''' returns. It must therefore be set just before the call it is meant for, and it is used once.
    ''' </summary>
    Private Shared TagField_v As String = ""

    ''' <summary>
    ''' Builder for ShowListed. The default of 5 for DistantAt is never used, since every caller
    ''' passes a value.
    ''' </summary>
    Private Shared Function GetSEAECH_List( _
    ByVal tblNm As String, _
    ByVal idFld As String, _
    ByVal displyFld As String, _
    Optional ByVal title As String = "", _
    Optional ByVal RestrictedFilter As String = "", _
    Optional ByRef DisplayAt As Control = Nothing, _
    Optional ByVal DistantAt As Integer = 5 _
    ) As Object

        ' A new form is made for each call, so nothing on it survives between searches except what
        ' is copied into the shared fields.
        Dim frm As tSEARCH_List = New tSEARCH_List
        frm.TagField = TagField
        ' The reset runs before Info_v takes the object, so Info reads Id Nothing, Description
        ' empty and Tag Nothing unless the dialog records other values.
        frm.Info.Reset()
        Info_v = frm.Info

        frm.Title = title
        frm.Table = tblNm
        frm.IdFld = idFld
        frm.DisplayFld = displyFld
        frm.RestrictedFilter = RestrictedFilter

        frm.DisplayAt = DisplayAt
        frm.DistanceAt = DistantAt

        ' If DisplayList throws, the TagField reset below is skipped and the tag reaches the next
        ' single-choice search.
        Dim cRes As Object = frm.DisplayList()
        frm = Nothing
        TagField = ""
        Return cRes

    End Function


    ''' <summary>
    ''' The fullest ShowListed overload; all the others end here and pass straight to
    ''' GetSEAECH_List.
    ''' </summary>
    Public Overloads Shared Function ShowListed( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return GetSEAECH_List(Table, idFld, displyFld, title, RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowListed( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String _
        ) As Object

        ' Leaving out the position sends DisplayAt Nothing and DistantAt 0, not the optional
        ' default of 3. For example, ShowListed(t, id, d, title, filter) reaches GetSEAECH_List
        ' with DisplayAt Nothing and DistantAt 0.
        Return ShowListed(Table, idFld, displyFld, title, RestrictedFilter, Nothing, 0)

    End Function

    Public Overloads Shared Function ShowListed( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String _
        ) As Object

        ' A missing filter becomes the empty string, and the title still passes through.
        Return ShowListed(Table, idFld, displyFld, title, "", Nothing, 0)

    End Function
    Public Overloads Shared Function ShowListed( _
    ByVal Table As String, _
    ByVal idFld As String, _
    ByVal displyFld As String _
    ) As Object

        Return ShowListed(Table, idFld, displyFld, "", "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowListed( _
      ByVal Table As String, _
      ByVal idFld As String, _
      ByVal displyFld As String, _
      ByVal DisplayAt As Windows.Forms.Control, _
      ByVal DistantAt As Integer _
  ) As Object

        ' Here the fourth and fifth arguments are a Control and an Integer, which is how this
        ' overload is told apart from the one taking title and filter as strings.
        Return ShowListed(Table, idFld, displyFld, "", "", DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowListed( _
   ByVal Table As String, _
   ByVal idFld As String, _
   ByVal displyFld As String, _
   ByVal RestrictedFilter As String, _
   ByRef DisplayAt As Windows.Forms.Control, _
   ByVal DistantAt As Integer _
    ) As Object

        ' The fourth argument is the restricted filter, not the title; the title is sent as empty.
        Return ShowListed(Table, idFld, displyFld, "", RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowListed( _
        ByVal SearchOptions As SearchOpt, _
        Optional ByVal title As String = "", _
        Optional ByVal DisplayAt As Windows.Forms.Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        ' Unpacks Table, IdFld, DisplayFld and RestrictedFilter from SearchOpt. With no position
        ' given, DistantAt is the optional 3 here, unlike the string overloads, which send 0.
        Return ShowListed( _
            SearchOptions.Table, _
            SearchOptions.IdFld, _
            SearchOptions.DisplayFld, _
            title, _
            SearchOptions.RestrictedFilter, _
            DisplayAt, _
            DistantAt _
            )

    End Function
    'multiple
    Private Shared Function GetMULTI( _
        ByVal tblNm As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        Optional ByVal title As String = "", _
        Optional ByVal RestrictedFilter As String = "", _
        Optional ByVal DisplayAt As Control = Nothing, _
        Optional ByVal DistantAt As Integer = 5 _
        ) As Object

        ' Multi-selection builder. Unlike the single-choice builders, it neither passes TagField
        ' to the form nor touches Info, and it creates tMultiSEARCH with no database type or
        ' connection string.
        Dim arrL As New ArrayList
        Dim frm As tMultiSEARCH = New tMultiSEARCH
        frm.Title = title
        frm.Table = tblNm
        frm.IdFld = idFld
        frm.DisplayFld = displyFld
        frm.RestrictedFilter = RestrictedFilter

        frm.DisplayAt = DisplayAt
        frm.DistanceAt = DistantAt

        ' The result of DisplayList is stored in an ArrayList variable, so it must be an ArrayList
        ' or Nothing, or the assignment throws at run time.
        arrL = frm.DisplayList()
        frm = Nothing
        ' Clears Lists.TagField, not this class's TagField. A TagField set on Search therefore
        ' survives a multi-selection call and goes to the next single-choice form.
        Lists.TagField = ""
        Return arrL

    End Function


    ''' <summary>
    ''' The fullest ShowMulti overload; the shorter ones below end here and forward to GetMULTI.
    ''' </summary>
    Public Overloads Shared Function ShowMulti( _
        ByVal Table As String, _
        ByVal IdFld As String, _
        ByVal DisplayFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return GetMULTI(Table, IdFld, DisplayFld, title, RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowMulti( _
        ByVal Table As String, _
        ByVal IdFld As String, _
        ByVal DisplayFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String _
        ) As Object

        ' As with ShowListed, leaving out the position sends DisplayAt Nothing and DistantAt 0.
        Return ShowMulti(Table, IdFld, DisplayFld, title, RestrictedFilter, Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMulti( _
        ByVal Table As String, _
        ByVal IdFld As String, _
        ByVal DisplayFld As String, _
        ByVal title As String _
        ) As Object

        Return ShowMulti(Table, IdFld, DisplayFld, title, "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMulti( _
    ByVal Table As String, _
    ByVal idFld As String, _
    ByVal displyFld As String _
) As Object

        Return ShowMulti(Table, idFld, displyFld, "", "", Nothing, 0)

    End Function

    ''' <summary>
    ''' A Control and an Integer in the fourth and fifth places pick this overload over the one
    ''' taking title and filter; both title and filter are sent empty.
    ''' </summary>
    Public Overloads Shared Function ShowMulti( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return ShowMulti(Table, idFld, displyFld, "", "", DisplayAt, DistantAt)

    End Function

    ''' <summary>
    ''' The fourth argument is the filter; the title is sent empty.
    ''' </summary>
    Public Overloads Shared Function ShowMulti( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return ShowMulti(Table, idFld, displyFld, "", RestrictedFilter, DisplayAt, DistantAt)

    End Function

    ''' <summary>
    ''' SearchOpt supplies the table, id field, display field and filter. DistantAt defaults to 3
    ''' when the caller gives no position.
    ''' </summary>
    Public Overloads Shared Function ShowMulti( _
        ByVal SearchOptions As SearchOpt, _
        Optional ByVal title As String = "", _
        Optional ByVal DisplayAt As Windows.Forms.Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return ShowMulti( _
            SearchOptions.Table, _
            SearchOptions.IdFld, _
            SearchOptions.DisplayFld, _
            title, _
            SearchOptions.RestrictedFilter, _
            DisplayAt, _
            DistantAt _
            )

    End Function

    Private Shared Function GetMULTIAdv( _
    ByVal DbTyp As eDataBaseTyp, _
    ByVal conString As String, _
        ByVal tblNm As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        Optional ByVal title As String = "", _
        Optional ByVal RestrictedFilter As String = "", _
        Optional ByVal DisplayAt As Control = Nothing, _
        Optional ByVal DistantAt As Integer = 5 _
        ) As Object

        ' Same as GetMULTI, except that tMultiSEARCH is built with the given database type and
        ' connection string instead of its parameterless constructor.
        Dim arrL As New ArrayList
        Dim frm As tMultiSEARCH = New tMultiSEARCH(DbTyp, conString)
        frm.Title = title
        frm.Table = tblNm
        frm.IdFld = idFld
        frm.DisplayFld = displyFld
        frm.RestrictedFilter = RestrictedFilter

        frm.DisplayAt = DisplayAt
        frm.DistanceAt = DistantAt

        arrL = frm.DisplayList()
        frm = Nothing
        ' Like GetMULTI, this clears Lists.TagField and leaves Search.TagField and Info untouched.
        Lists.TagField = ""
        Return arrL

    End Function

    ''' <summary>
    ''' The fullest string-connection overload; every ShowMultiAdv that takes a conString ends here
    ''' and calls GetMULTIAdv.
    ''' </summary>
    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return GetMULTIAdv(DbTyp, conString, Table, idFld, displyFld, title, RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String _
        ) As Object

        ' Without a position, DisplayAt is Nothing and DistantAt is 0, the same as in the non-Adv
        ' overloads.
        Return ShowMultiAdv(DbTyp, conString, Table, idFld, displyFld, title, RestrictedFilter, Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String _
        ) As Object

        Return ShowMultiAdv(DbTyp, conString, Table, idFld, displyFld, title, "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
    ByVal DbTyp As eDataBaseTyp, _
    ByVal conString As String, _
    ByVal Table As String, _
    ByVal idFld As String, _
    ByVal displyFld As String _
) As Object

        Return ShowMultiAdv(DbTyp, conString, Table, idFld, displyFld, "", "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        ' Title and filter are both empty; only the position is passed through.
        Return ShowMultiAdv(DbTyp, conString, Table, idFld, displyFld, "", "", DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return ShowMultiAdv(DbTyp, conString, Table, idFld, displyFld, "", RestrictedFilter, DisplayAt, DistantAt)

    End Function

    ''' <summary>
    ''' The connection details stay outside SearchOpt, which carries only the table, fields and
    ''' filter.
    ''' </summary>
    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal SearchOptions As SearchOpt, _
        Optional ByVal title As String = "", _
        Optional ByVal DisplayAt As Windows.Forms.Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return ShowMultiAdv( _
            DbTyp, _
            conString, _
            SearchOptions.Table, _
            SearchOptions.IdFld, _
            SearchOptions.DisplayFld, _
            title, _
            SearchOptions.RestrictedFilter, _
            DisplayAt, _
            DistantAt _
            )

    End Function


    ''' <summary>
    ''' The eConnString overloads resolve the connection through oLIB.GetConnString and then follow
    ''' the string-connection path. This one calls GetMULTIAdv directly; the rest go through the
    ''' matching conString overload.
    ''' </summary>
    Public Overloads Shared Function ShowMultiAdv( _
    ByVal DbTyp As eDataBaseTyp, _
    ByVal eConString As eConnString, _
    ByVal Table As String, _
    ByVal idFld As String, _
    ByVal displyFld As String, _
    ByVal title As String, _
    ByVal RestrictedFilter As String, _
    ByVal DisplayAt As Windows.Forms.Control, _
    ByVal DistantAt As Integer _
        ) As Object

        Return GetMULTIAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, title, RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String _
        ) As Object

        ' The resolved connection is passed where the string overload expects conString, so
        ' defaults then follow that overload: DisplayAt Nothing and DistantAt 0.
        Return ShowMultiAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, title, RestrictedFilter, Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String _
        ) As Object

        ' Both filter and position are left out, so the call ends in GetMULTIAdv with filter "",
        ' DisplayAt Nothing and DistantAt 0.
        Return ShowMultiAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, title, "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
    ByVal DbTyp As eDataBaseTyp, _
    ByVal eConString As eConnString, _
    ByVal Table As String, _
    ByVal idFld As String, _
    ByVal displyFld As String _
) As Object

        Return ShowMultiAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, "", "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return ShowMultiAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, "", "", DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return ShowMultiAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, "", RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowMultiAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal SearchOptions As SearchOpt, _
        Optional ByVal title As String = "", _
        Optional ByVal DisplayAt As Windows.Forms.Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        ' The connection is resolved before SearchOpt is unpacked; the title, the position and a
        ' DistantAt of 3 pass through unchanged.
        Return ShowMultiAdv( _
            DbTyp, _
            oLIB.GetConnString(eConString), _
            SearchOptions.Table, _
            SearchOptions.IdFld, _
            SearchOptions.DisplayFld, _
            title, _
            SearchOptions.RestrictedFilter, _
            DisplayAt, _
            DistantAt _
            )

    End Function

    Private Shared Function GetSEAECH( _
        ByVal tblNm As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        Optional ByVal title As String = "", _
        Optional ByVal RestrictedFilter As String = "", _
        Optional ByRef DisplayAt As Control = Nothing, _
        Optional ByVal DistantAt As Integer = 5 _
        ) As Object

        ' Single-choice builder behind Show. It takes the same steps as GetSEAECH_List but uses
        ' tSEARCH, so TagField and Info behave the same for Show as for ShowListed.
        Dim frm As tSEARCH = New tSEARCH

        ' Copied before DisplayList so the form has the tag during the search; the shared value is
        ' cleared only after the form returns.
        frm.TagField = TagField
        frm.Info.Reset()
        Info_v = frm.Info

        frm.Title = title
        frm.Table = tblNm
        frm.IdFld = idFld
        frm.DisplayFld = displyFld
        frm.RestrictedFilter = RestrictedFilter

        frm.DisplayAt = DisplayAt
        frm.DistanceAt = DistantAt

        ' Returned to the caller unchanged. TagField is cleared after it whatever the dialog
        ' returned, as long as DisplayList does not throw.
        Dim cRes As Object = frm.DisplayList()
        frm = Nothing
        TagField = ""
        Return cRes

    End Function

    ''' <summary>
    ''' The fullest Show overload; all the shorter Show overloads and the SearchOpt one end here.
    ''' </summary>
    Public Overloads Shared Function Show( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return GetSEAECH(Table, idFld, displyFld, title, RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function Show( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String _
        ) As Object

        ' No position means DisplayAt Nothing and DistantAt 0. For example, Show("Items", "Id",
        ' "Name", "Pick", "") reaches GetSEAECH with those two values.
        Return Show(Table, idFld, displyFld, title, RestrictedFilter, Nothing, 0)

    End Function

    Public Overloads Shared Function Show( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String _
        ) As Object

        Return Show(Table, idFld, displyFld, title, "", Nothing, 0)

    End Function

    Public Overloads Shared Function Show( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String _
    ) As Object

        Return Show(Table, idFld, displyFld, "", "", Nothing, 0)

    End Function


    Public Overloads Shared Function Show( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return Show(Table, idFld, displyFld, "", "", DisplayAt, DistantAt)

    End Function

    ''' <summary>
    ''' DisplayAt is ByRef, but it goes on to the ByVal parameter of the seven-argument Show, so the
    ''' caller's variable is never reassigned on this path. The fourth string is the filter, and the
    ''' title is sent empty.
    ''' </summary>
    Public Overloads Shared Function Show( _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal RestrictedFilter As String, _
        ByRef DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return Show(Table, idFld, displyFld, "", RestrictedFilter, DisplayAt, DistantAt)

    End Function

    ''' <summary>
    ''' Show(opts) sends DistantAt 3, while Show(t, id, d) sends 0, though both pass DisplayAt
    ''' Nothing.
    ''' </summary>
    Public Overloads Shared Function Show( _
        ByVal SearchOptions As SearchOpt, _
        Optional ByVal title As String = "", _
        Optional ByVal DisplayAt As Windows.Forms.Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return Show( _
            SearchOptions.Table, _
            SearchOptions.IdFld, _
            SearchOptions.DisplayFld, _
            title, _
            SearchOptions.RestrictedFilter, _
            DisplayAt, _
            DistantAt _
            )

    End Function

    Private Shared Function GetSEAECHAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal tblNm As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        Optional ByVal title As String = "", _
        Optional ByVal RestrictedFilter As String = "", _
        Optional ByRef DisplayAt As Control = Nothing, _
        Optional ByVal DistantAt As Integer = 5 _
        ) As Object

        ' Same steps as GetSEAECH, but tSEARCH is built with the given database type and
        ' connection string instead of its parameterless constructor.
        Dim frm As tSEARCH = New tSEARCH(DbTyp, conString)
        frm.TagField = TagField
        frm.Info.Reset()
        Info_v = frm.Info

        frm.Title = title
        frm.Table = tblNm
        frm.IdFld = idFld
        frm.DisplayFld = displyFld
        frm.RestrictedFilter = RestrictedFilter

        frm.DisplayAt = DisplayAt
        frm.DistanceAt = DistantAt

        Dim cRes As Object = frm.DisplayList()
        frm = Nothing
        TagField = ""
        Return cRes

    End Function

    ''' <summary>
    ''' Every ShowAdv overload, whether it takes a string or an eConnString, ends in GetSEAECHAdv;
    ''' this is the fullest string-connection one.
    ''' </summary>
    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return GetSEAECHAdv(DbTyp, conString, Table, idFld, displyFld, title, RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String _
        ) As Object

        ' Without a position, DisplayAt is Nothing and DistantAt is 0, as in the plain Show
        ' overloads.
        Return ShowAdv(DbTyp, conString, Table, idFld, displyFld, title, RestrictedFilter, Nothing, 0)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String _
        ) As Object

        Return ShowAdv(DbTyp, conString, Table, idFld, displyFld, title, "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowAdv( _
    ByVal DbTyp As eDataBaseTyp, _
    ByVal conString As String, _
    ByVal Table As String, _
    ByVal idFld As String, _
    ByVal displyFld As String _
) As Object

        Return ShowAdv(DbTyp, conString, Table, idFld, displyFld, "", "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        ' Title and filter are sent empty; only the position comes from the caller.
        Return ShowAdv(DbTyp, conString, Table, idFld, displyFld, "", "", DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return ShowAdv(DbTyp, conString, Table, idFld, displyFld, "", RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal conString As String, _
        ByVal SearchOptions As SearchOpt, _
        Optional ByVal title As String = "", _
        Optional ByVal DisplayAt As Windows.Forms.Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return ShowAdv( _
            DbTyp, _
            conString, _
            SearchOptions.Table, _
            SearchOptions.IdFld, _
            SearchOptions.DisplayFld, _
            title, _
            SearchOptions.RestrictedFilter, _
            DisplayAt, _
            DistantAt _
            )

    End Function

    ''' <summary>
    ''' Resolves eConString through oLIB.GetConnString and goes straight to GetSEAECHAdv. The
    ''' shorter eConnString overloads resolve it too and then hand off to the matching conString
    ''' overload.
    ''' </summary>
    Public Overloads Shared Function ShowAdv( _
     ByVal DbTyp As eDataBaseTyp, _
     ByVal eConString As eConnString, _
     ByVal Table As String, _
     ByVal idFld As String, _
     ByVal displyFld As String, _
     ByVal title As String, _
     ByVal RestrictedFilter As String, _
     ByVal DisplayAt As Windows.Forms.Control, _
     ByVal DistantAt As Integer _
     ) As Object

        Return GetSEAECHAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, title, RestrictedFilter, DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String, _
        ByVal RestrictedFilter As String _
        ) As Object

        Return ShowAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, title, RestrictedFilter, Nothing, 0)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal title As String _
        ) As Object

        Return ShowAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, title, "", Nothing, 0)

    End Function

    Public Overloads Shared Function ShowAdv( _
    ByVal DbTyp As eDataBaseTyp, _
    ByVal eConString As eConnString, _
    ByVal Table As String, _
    ByVal idFld As String, _
    ByVal displyFld As String _
) As Object

        Return ShowAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, "", "", Nothing, 0)

    End Function


    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        ' After the connection is resolved, this follows the conString overload that takes a
        ' position, with title and filter empty.
        Return ShowAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, "", "", DisplayAt, DistantAt)

    End Function

    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal Table As String, _
        ByVal idFld As String, _
        ByVal displyFld As String, _
        ByVal RestrictedFilter As String, _
        ByVal DisplayAt As Windows.Forms.Control, _
        ByVal DistantAt As Integer _
        ) As Object

        Return ShowAdv(DbTyp, oLIB.GetConnString(eConString), Table, idFld, displyFld, "", RestrictedFilter, DisplayAt, DistantAt)

    End Function

    ''' <summary>
    ''' The SearchOpt form of ShowAdv with an eConnString; DistantAt defaults to 3, as in the other
    ''' SearchOpt overloads.
    ''' </summary>
    Public Overloads Shared Function ShowAdv( _
        ByVal DbTyp As eDataBaseTyp, _
        ByVal eConString As eConnString, _
        ByVal SearchOptions As SearchOpt, _
        Optional ByVal title As String = "", _
        Optional ByVal DisplayAt As Windows.Forms.Control = Nothing, _
        Optional ByVal DistantAt As Integer = 3 _
        ) As Object

        Return ShowAdv( _
            DbTyp, _
            oLIB.GetConnString(eConString), _
            SearchOptions.Table, _
            SearchOptions.IdFld, _
            SearchOptions.DisplayFld, _
            title, _
            SearchOptions.RestrictedFilter, _
            DisplayAt, _
            DistantAt _
            )

    End Function

End Class

''' <summary>
''' Holds the Id, Description and Tag that Search.Info exposes. Id and Description can be set only
''' through the Friend Reset overloads, so code outside this assembly can read them but not change
''' them; Tag can be set by any caller.
''' </summary>
Public Class tDiagInfo
    Public ReadOnly Property Id() As Object
        Get
            Return Id_v
        End Get
    End Property
    ''' <summary>
    ''' Nothing until Reset(id, desc) sets it; Reset() returns it to Nothing.
    ''' </summary>
    Private Id_v As Object = Nothing
    Public ReadOnly Property Description() As String
        Get
            Return Description_v
        End Get
    End Property
    Private Description_v As String = ""
    Public Property Tag() As Object
        Get
            Return Tag_v
        End Get
        Set(ByVal value As Object)
            Tag_v = value
        End Set
    End Property
    Private Tag_v As Object = Nothing

    ''' <summary>
    ''' Clears all three values, Tag included. The single-choice builders in Search call this before
    ''' each search.
    ''' </summary>
    Friend Sub Reset()
        Id_v = Nothing : Description_v = "" : Tag = Nothing
    End Sub
    ''' <summary>
    ''' Sets Id and Description together and leaves Tag as it is, so a Tag set earlier survives a
    ''' new result.
    ''' </summary>
    Friend Sub Reset(ByVal id1 As Object, ByVal desc As String)
        Id_v = id1 : Description_v = desc
    End Sub

End Class
End Namespace
