' Static front end for a tListVCI list dialog that shows an id field, a display field and optional
' detail columns. The shared TagField, UseDgvDetail and Size settings are applied to the next
' dialog only and are reset after it closes. TotCountInList and Info expose values taken from the
' last dialog shown. The two GetVCI overloads are identical except that one builds tListVCI with
' an explicit database type and connection string. The Show overloads differ in whether they pass
' a target control and detail widths and formats, and Product2 wraps one fixed item query.
Namespace HisabSys.ZENVAREX.Dialogs
    Public Class Lists
        ''' <summary>
        ''' Info_v is refreshed from each dialog, so it always belongs to the most recent GetVCI
        ''' call.
        ''' </summary>
        Private Shared Info_v As tDiagInfo
        Private Shared TotCountInList_v As Integer = 0
        Private Shared UseDgvDetail_v As Boolean = False
        ''' <summary>
        ''' An empty Size means "leave the dialog's own size", as checked in GetVCI.
        ''' </summary>
        Private Shared Size_v As Size = New Size()
        Private Shared TagField_v As String = ""

        Public Shared ReadOnly Property TotCountInList() As Integer
            Get
                Return TotCountInList_v
            End Get
        End Property
        Public Shared Property UseDgvDetail() As Boolean
            Get
                Return UseDgvDetail_v
            End Get
            Set(ByVal value As Boolean)
                UseDgvDetail_v = value
            End Set
        End Property
        Public Shared Property Size() As Size
            Get
                Return Size_v
            End Get
            Set(ByVal value As Size)
                Size_v = value
            End Set
        End Property
        Public Shared ReadOnly Property Info() As tDiagInfo
            Get
                Return Info_v
            End Get
        End Property
        Public Shared Property TagField() As String
            Get
                Return TagField_v
            End Get
            Set(ByVal value As String)
                TagField_v = value
            End Set
        End Property


        Private Shared Function GetVCI(ByVal title As String, ByVal idFld As String, ByVal displyFld As String, _
        ByVal detailFldLst As String, ByVal detailCaptionLst As String, _
        ByVal detailFldWidth As String, ByVal detailFldFormat As String, ByVal sql As String, _
        ByRef DisplayAt As System.Windows.Forms.Control) As Object

            Dim oList As tListVCI = New tListVCI()
            oList.TagField = TagField
            oList.Info.Reset()
            ' Info_v is taken from the dialog after it has been reset but before DisplayList runs.
            Info_v = oList.Info
            ' Only a non-empty Size overrides the dialog's default.
            If Size <> New Size Then
                oList.Size = Size
            End If
            oList.UseDgvDetail = UseDgvDetail
            oList.DisplayControlAt = DisplayAt
            oList.ListTitle = title
            oList.IdFieldNm = idFld
            oList.DisplayFieldNm = displyFld
            oList.FldListForDetails = detailFldLst
            oList.FldListDetailCaption = detailCaptionLst
            oList.FldListDetailWidth = detailFldWidth
            oList.FldListDetailFormat = detailFldFormat
            GetVCI = oList.DisplayList(sql)
            ' The count is read after DisplayList returns, so it describes the list just shown.
            TotCountInList_v = oList.TotCountInList
            oList = Nothing
            ' Resetting here keeps these settings from carrying over to the next dialog. An
            ' exception from DisplayList skips the reset.
            UseDgvDetail = False
            Size = New Size
            TagField = ""
        End Function

        Private Shared Function GetVCI(ByVal DbTyp As eDataBaseTyp, ByVal conString As String, ByVal title As String, ByVal idFld As String, ByVal displyFld As String, _
                ByVal detailFldLst As String, ByVal detailCaptionLst As String, _
                ByVal detailFldWidth As String, ByVal detailFldFormat As String, ByVal sql As String, _
                ByRef DisplayAt As System.Windows.Forms.Control) As Object

            ' Apart from this constructor, which takes the database type and connection string,
            ' the steps below repeat the other GetVCI overload exactly.
            Dim oList As tListVCI = New tListVCI(DbTyp, conString)
            oList.TagField = TagField
            oList.Info.Reset()
            Info_v = oList.Info
            If Size <> New Size Then
                oList.Size = Size
            End If
            oList.UseDgvDetail = UseDgvDetail
            oList.DisplayControlAt = DisplayAt
            oList.ListTitle = title
            oList.IdFieldNm = idFld
            oList.DisplayFieldNm = displyFld
            oList.FldListForDetails = detailFldLst
            oList.FldListDetailCaption = detailCaptionLst
            oList.FldListDetailWidth = detailFldWidth
            oList.FldListDetailFormat = detailFldFormat
            GetVCI = oList.DisplayList(sql)
            TotCountInList_v = oList.TotCountInList
            oList = Nothing
            UseDgvDetail = False
            Size = New Size
            TagField = ""
        End Function

        Public Shared Function Show(ByVal DbTyp As eDataBaseTyp, ByVal conString As String, ByVal title As String, ByVal idFld As String, _
            ByVal displyFld As String, ByVal detailFldLst As String, ByVal detailCaptionLst As String, _
                  ByVal sql As String, ByRef DisplayAt As System.Windows.Forms.Control) As Object
            ' Detail widths and formats are passed as empty strings, leaving them to tListVCI.
            Return GetVCI(DbTyp, conString, title, idFld, displyFld, detailFldLst, detailCaptionLst, "", "", sql, DisplayAt)
        End Function

        Public Shared Function Show(ByVal title As String, ByVal idFld As String, _
        ByVal displyFld As String, ByVal detailFldLst As String, ByVal detailCaptionLst As String, _
                        ByVal sql As String, ByRef DisplayAt As System.Windows.Forms.Control) As Object
            Return GetVCI(title, idFld, displyFld, detailFldLst, detailCaptionLst, "", "", sql, DisplayAt)
        End Function


        Public Shared Function Show(ByVal DbTyp As eDataBaseTyp, ByVal conString As String, ByVal title As String, ByVal idFld As String, _
            ByVal displyFld As String, ByVal detailFldLst As String, ByVal detailCaptionLst As String, _
                  ByVal sql As String) As Object
            ' DisplayAt is ByRef, so the named Nothing argument stands in for a control variable.
            Return GetVCI(DbTyp, conString, title, idFld, displyFld, detailFldLst, detailCaptionLst, "", "", sql, DisplayAt:=Nothing)
        End Function

        Public Shared Function Show(ByVal title As String, ByVal idFld As String, _
        ByVal displyFld As String, ByVal detailFldLst As String, ByVal detailCaptionLst As String, _
                        ByVal sql As String) As Object
            Return GetVCI(title, idFld, displyFld, detailFldLst, detailCaptionLst, "", "", sql, DisplayAt:=Nothing)
        End Function

        Public Shared Function Show(ByVal DbTyp As eDataBaseTyp, ByVal conString As String, ByVal title As String, ByVal idFld As String, _
        ByVal displyFld As String, ByVal detailFldLst As String, ByVal detailCaptionLst As String, _
        ByVal detailFldWidth As String, ByVal detailFldFormat As String, _
                       ByVal sql As String, ByRef DisplayAt As System.Windows.Forms.Control) As Object
            Return GetVCI(DbTyp, conString, title, idFld, displyFld, detailFldLst, detailCaptionLst, detailFldWidth, detailFldFormat, sql, DisplayAt)
        End Function

        Public Shared Function Product2(ByRef DisplayAt As System.Windows.Forms.Control) As String
            ' Lists the item table ordered by descript, with itemno as the id and descript as the
            ' display field. The dialog's result is converted to String.
            Return CStr(GetVCI("PRODUCT LIST", "itemno", "descript", _
            "itemno,chk_in,stock,qty_unit,iType", "ItemNo,Chick In, Stock, Unit", "50,60,100", ",d,F3", _
            "SELECT * FROM item ORDER BY descript ", DisplayAt))
        End Function
        ''' <summary>
        ''' Same as Product2 but with no control to position the dialog against.
        ''' </summary>
        Public Shared Function Product2() As String
            Return Lists.Product2(Nothing)
        End Function

    End Class


End Namespace
