' A user control that shows one data-bound value in formatted form. The binding targets Label2,
' which the Load handler moves far outside the control. A Format handler stores the raw bound
' value in my_value. Each change of Label2's text then calls OnBindValueChanged, which builds the
' display text from my_value and Label2's text using the date, case, number, prefix, suffix,
' null-message and replace settings, and writes the result to Label1. SetBind attaches the
' binding, and GetFormatedValue and GetBindValue return the last composed text and the last raw
' value.
Imports System.ComponentModel

Namespace HisabSys
<Designer(GetType(BindControlSpDesigner))>
<ToolboxBitmap(GetType(System.Windows.Forms.Label))>
<ToolboxItem(True)>
<ToolboxItemFilter("System.Windows.Forms")>
<Description("The Label control with formatted display of bind-data used by Soldalix Systems Pvt.")>
Public Class BindControlSp

    ''' <summary>
    ''' Holds the Text value by itself, so Label1 can show the formatted bind text at run time while
    ''' Text keeps the designer name.
    ''' </summary>
    Private privateText As String

    <Category("Identifier")>
    <EditorBrowsable(EditorBrowsableState.Always)>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property Text() As String
        Get
            Return privateText
        End Get
        Set(value As String)
            privateText = value
            ' Mirrored to Label1 only in design mode, so the designer surface shows the control's
            ' name; at run time Label1 is written only by OnBindValueChanged.
            If Me.DesignMode Then Me.Label1.Text = Text
        End Set
    End Property

    Private Sub BindControlSp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Label2 is the binding target and is never meant to be seen, so it is pushed to negative
        ' coordinates 200 beyond the control's own position; a control at (10, 20) puts Label2 at
        ' (-210, -220).
        Me.Label2.Location = New Point(0 - (Me.Location.X + 200), 0 - (Me.Location.Y + 200))
    End Sub

    Public Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        SetBind(Me.Label2, oBS, fld, cBndProp, bClear)
    End Sub

    <Description("DataBinding")>
    Public Overridable Sub SetBind(ByRef oBS As BindingSource, ByVal fld As String, Optional ByVal bClear As Boolean = False)
        SetBind(Me.Label2, oBS, fld, Nothing, bClear)
    End Sub

    ''' <summary>
    ''' Shared state: bs_Format writes it, and SetBind, OnBindValueChanged, GetBindValue and
    ''' GetDataType read it, so it always holds the raw value from the most recent Format event.
    ''' </summary>
    Private my_value As Object
    Private Sub bs_Format(sender As Object, cevent As ConvertEventArgs)
        ' Captures the value before the binding converts it for display, so the formatting code
        ' can test its real type (Date, String, number or DBNull).
        my_value = cevent.Value
    End Sub
    Private Sub SetBind(ByRef oControl As Object, ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        ' A missing or empty property name falls back to "Text"; in VB, comparing Nothing with ""
        ' is True, so the Or does not fail on Nothing.
        cBndProp = IIf(cBndProp Is Nothing Or cBndProp = "", "Text", cBndProp)
        If bClear Then
            ' With bClear, only the existing binding on the same property is removed before the
            ' new one is added.
            If cBndProp.Length > 0 Then oControl.DataBindings.Remove(oControl.DataBindings.Item(cBndProp))
        End If

        Try
            Dim b = New Binding(cBndProp, oBS, fld)
            ' The Format handler is attached before Add, so the value pushed during Add is already
            ' captured in my_value when the alignment check below reads it.
            AddHandler b.Format, AddressOf bs_Format
            oControl.DataBindings.Add(b)

            ' Alignment is chosen once, at bind time, from the first captured value, and the code
            ' only switches to right alignment, never back; later changes to TextAlignAuto affect
            ' only later SetBind calls.
            If TextAlignAuto Then
                Dim v As String = my_value
                If IsNumeric(v) Then
                    Me.TextAlign = ContentAlignment.MiddleRight
                End If
            End If
        Catch ex As Exception
            ' The error is shown only when SystemData.Master.z_user is true; otherwise the
            ' exception is swallowed and the control stays without the new binding.
            If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oLIB.DataManager.SetBind()")
        End Try
    End Sub

    <Description("DataBinding with TrimEnd value.")>
    Private Sub SetBINDTrim(ByRef oControl As Object, ByRef oBS As BindingSource, ByVal fld As String, ByVal cBndProp As String, Optional ByVal bClear As Boolean = False)
        cBndProp = IIf(cBndProp Is Nothing Or cBndProp = "", "Text", cBndProp)
        ' Unlike SetBind, bClear here drops every binding on the control, and the binding always
        ' targets "Text".
        If bClear Then oControl.DataBindings.Clear()

        Try
            Dim b = New Binding("Text", oBS, fld)
            AddHandler b.Format, AddressOf StringToTrimEnd
            oControl.DataBindings.Add(b)
        Catch ex As Exception
            If SystemData.Master.z_user Then MessageBox.Show(ex.Message, "oLIB.DataManager.SetBindTrim()")
        End Try
    End Sub

    Private Sub StringToTrimEnd(sender As Object, cevent As ConvertEventArgs)
        ' Trailing whitespace is trimmed only when the value is being converted to a string; other
        ' target types pass through unchanged.
        If cevent.DesiredType Is GetType(String) Then
            cevent.Value = cevent.Value.ToString.TrimEnd()
        End If
    End Sub
#Region "Properties - Label"
    <Category("DisplayStyle")>
    <Description("It helps to set position of the text.")>
    <DefaultValue(GetType(Point), "1,1")>
    Public Property TextOffset As Point
        Get
            Return Label1.TextOffset
        End Get
        Set(value As Point)
            ' Skips the assignment when the value is unchanged, so Label1 does not redo layout for
            ' a no-op set.
            If Label1.TextOffset = value Then Exit Property
            Label1.TextOffset = value
        End Set
    End Property

    <Category("DisplayStyle")>
    <Description("Alignment of the text.")>
    <DefaultValue(GetType(ContentAlignment), "MiddleLeft")>
    Public Property TextAlign As ContentAlignment
        Get
            Return Label1.TextAlign
        End Get
        Set(value As ContentAlignment)
            If Label1.TextAlign = value Then Exit Property
            Label1.TextAlign = value
        End Set
    End Property

    Private TextAlignAuto_v As Boolean = True
    <Category("DisplayStyle")>
    <Description("True - Automatically sets right-alignment for numeric data.")>
    <DefaultValue(True)>
    Public Property TextAlignAuto As Boolean
        Get
            Return TextAlignAuto_v
        End Get
        Set(value As Boolean)
            TextAlignAuto_v = value
        End Set
    End Property

    <Category("DisplayStyle")>
    <DefaultValue(False)>
    Public Property AutoEllipsis As Boolean
        Get
            Return Label1.AutoEllipsis
        End Get
        Set(value As Boolean)
            Label1.AutoEllipsis = value
        End Set
    End Property

    <Category("Appearance")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Overloads Property Border As BorderManager
        Get
            Return Label1.Border
        End Get
        Set(value As BorderManager)
            Label1.Border = value
        End Set
    End Property

    ''' <summary>
    ''' This and the next three properties hide the inherited ones from the property grid; their
    ''' setters are empty, so assigned values are discarded and the getters return the base values.
    ''' </summary>
    <Browsable(False)>
    Public Overloads Property BorderStyle As Windows.Forms.BorderStyle
        Get
            Return MyBase.BorderStyle
        End Get
        Set(value As Windows.Forms.BorderStyle)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property BackgroundImage As Image
        Get
            Return MyBase.BackgroundImage
        End Get
        Set(value As Image)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property BackgroundImageLayout As System.Windows.Forms.ImageLayout
        Get
            Return MyBase.BackgroundImageLayout
        End Get
        Set(value As System.Windows.Forms.ImageLayout)

        End Set
    End Property

    <Browsable(False)>
    Public Overloads Property RightToLeft As Windows.Forms.RightToLeft
        Get
            Return MyBase.RightToLeft
        End Get
        Set(value As Windows.Forms.RightToLeft)

        End Set
    End Property
#End Region

#Region "Properties - BindControlSp"
    ''' <summary>
    ''' Prefix and Sufix wrap every displayed result, including the null message, unless a replace
    ''' match applies and the matching Ignore flag is set.
    ''' </summary>
    Private Prefix_v As String = ""
    <Category("Bind")>
    <Description("Diplay-Prefix of the bound value.")>
    <DefaultValue("")>
    Public Property Prefix() As String
        Get
            Return Prefix_v
        End Get
        Set(value As String)
            Prefix_v = value
        End Set
    End Property

    Private Sufix_v As String = ""
    <Category("Bind")>
    <Description("Diplay-Sufix of the bound value.")>
    <DefaultValue("")>
    Public Property Sufix() As String
        Get
            Return Sufix_v
        End Get
        Set(value As String)
            Sufix_v = value
        End Set
    End Property

    Private NullMessage_v As String = ""
    <Category("Bind")>
    <Description("Diplay this message for the bound value which is null.")>
    <DefaultValue("")>
    Public Property NullMessage() As String
        Get
            Return NullMessage_v
        End Get
        Set(value As String)
            NullMessage_v = value
        End Set
    End Property
#Region "Designertime-Snaplines"
    Private Replace_v As New ReplaceValueCollection

    ''' <summary>
    ''' The Site setter repeats this design-mode naming with the site name once the designer assigns
    ''' a site.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        If Me.DesignMode Then
            Dim k As String = Me.ToString
            ' Keeps only the part of the control's ToString text before the last "[", trimmed, as
            ' the initial designer caption.
            k = k.Substring(0, k.LastIndexOf("["))
            Text = k.TrimEnd
            Label1.Text = Text
        End If
    End Sub

    Public Overrides Property Site As ISite
        Get
            Return MyBase.Site
        End Get
        Set(value As ISite)
            MyBase.Site = value
            If Me.DesignMode AndAlso value IsNot Nothing Then
                Text = value.Name
                Label1.Text = Text
            End If
        End Set
    End Property

    <Category("Bind")>
    <Description("The collection of matching replace value(s)/string for the current bind-value.")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property Replace() As ReplaceValueCollection
        Get
            Return Replace_v
        End Get
    End Property

    ''' <summary>
    ''' The designer finds ShouldSerializeReplace and ResetReplace by name, so the collection is
    ''' written into the form's code only when it has items, and Reset empties it.
    ''' </summary>
    Private Function ShouldSerializeReplace() As Boolean
        Return Replace_v.Count > 0
    End Function

    Private Sub ResetReplace()
        Replace_v.Clear()
    End Sub

    Private ReplaceIgnorePrefix_v As Boolean = False
    <Category("Bind")>
    <DefaultValue(False)>
    Public Property ReplaceIgnorePrefix As Boolean
        Get
            Return ReplaceIgnorePrefix_v
        End Get
        Set(value As Boolean)
            ReplaceIgnorePrefix_v = value
        End Set
    End Property

    Private ReplaceIgnoreSufix_v As Boolean = False
    <Category("Bind")>
    <DefaultValue(False)>
    Public Property ReplaceIgnoreSufix As Boolean
        Get
            Return ReplaceIgnoreSufix_v
        End Get
        Set(value As Boolean)
            ReplaceIgnoreSufix_v = value
        End Set
    End Property

    ''' <summary>
    ''' Non-empty by default, so the format derived from the date string in OnBindValueChanged is
    ''' used only when FormatDate is blank.
    ''' </summary>
    Private DateFormat_v As String = "dd/MM/yyyy"
    <Description("Date format to be used to diplay date/dateTime data.")>
    <DefaultValue("dd/MM/yyyy")>
    Public Property FormatDate() As String
        Get
            Return DateFormat_v
        End Get
        Set(value As String)
            DateFormat_v = value
        End Set
    End Property

    Private DecemalPlace_v As Integer = 2
    <Description("Numeric decimal place to be used to diplay numeric data.")>
    <DefaultValue(2)>
    Public Property DecemalPlace() As Integer
        Get
            Return DecemalPlace_v
        End Get
        Set(nNos As Integer)
            ' Negative values are ignored and the previous count is kept.
            If nNos < 0 Then Exit Property
            DecemalPlace_v = nNos
        End Set
    End Property

    Private FormatNumber_v As eNumericFormat = eNumericFormat.General
    <Description("Numeric format to be used to diplay numeric data.")>
    <DefaultValue(GetType(eNumericFormat), "General")>
    Public Property FormatNumber() As eNumericFormat
        Get
            Return FormatNumber_v
        End Get
        Set(value As eNumericFormat)
            FormatNumber_v = value
        End Set
    End Property

    ''' <summary>
    ''' When non-empty, this replaces FormatNumber and DecemalPlace entirely; "#,##0.0" shows
    ''' 1234.56 as "1,234.6".
    ''' </summary>
    Private FormatNumberCustom_v As String = ""
    <Description("Provide any format to be used to diplay numeric data. Else, keep it blank.")>
    <DefaultValue("")>
    Public Property FormatNumberCustom() As String
        Get
            Return FormatNumberCustom_v
        End Get
        Set(value As String)
            FormatNumberCustom_v = value
        End Set
    End Property

    Private FormatString_v As eEntryCaseMask = eEntryCaseMask.Normal
    <Description("Character case format to be used to diplay string data.")>
    <DefaultValue(GetType(eEntryCaseMask), "Normal")>
    Public Property FormatString() As eEntryCaseMask
        Get
            Return FormatString_v
        End Get
        Set(value As eEntryCaseMask)
            FormatString_v = value
        End Set
    End Property
#End Region
#End Region

#Region "Functions/Sub"
    ''' <summary>
    ''' The binding writes into Label2, so this event is the point where each new bound value enters
    ''' the formatting path.
    ''' </summary>
    Private Sub Label2_TextChanged(sender As Object, e As EventArgs) Handles Label2.TextChanged
        OnBindValueChanged()
    End Sub

    Protected Overridable Sub OnBindValueChanged() 'Called when coming from Bind
        Dim fmt, val, pfx, sfx, rep As String
        Dim val_date As Date
        ' Only a true Nothing takes this path; a DBNull goes on with an empty val and can reach
        ' the null message later through the empty-result check.
        If my_value Is Nothing And Not IsEmpty(NullMessage) Then
            FormatedText = IIf(IsEmpty(Prefix), "", Prefix) + NullMessage + IIf(IsEmpty(Sufix), "", Sufix)
            Me.Label1.Text = FormatedText
            Exit Sub
        End If
        ' Starts from the binding's own string form; later branches overwrite it for dates and
        ' numbers, and re-case it for strings.
        fmt = Me.Label2.Text.ToString
        val = ""
        If Not IsDBNull(my_value) Then val = my_value
        If TypeOf my_value Is Date Then
            ' The date is taken straight from the bound value; its string form only picks the
            ' default format. An 8-character string such as "05/03/24" cuts the format to "dd/MM/y".
            If IsDate(val) Then
                fmt = "dd-MM-yyyy"
                If val.Contains("/") Then fmt = "dd/MM/yyyy"
                If val.Length = 8 Then fmt = fmt.Substring(0, 7)
                val_date = DirectCast(my_value, Date)
                ' A non-empty FormatDate always wins over the format picked from the string above.
                If Not IsEmpty(FormatDate) Then fmt = FormatDate
                fmt = val_date.ToString(fmt)
            End If
        ElseIf TypeOf my_value Is String Then
            Select Case FormatString
                Case Is = eEntryCaseMask.UpperCaseOnly
                    fmt = fmt.ToUpper
                Case Is = eEntryCaseMask.LowerCaseOnly
                    fmt = fmt.ToLower
                Case Is = eEntryCaseMask.ProperCaseSentence
                    fmt = oLIB.Strings.ToProperSentence(fmt)
                Case Is = eEntryCaseMask.ProperCaseWords
                    fmt = oLIB.Strings.ToProperWords(fmt)
            End Select
        ElseIf IsNumeric(val) Then
            If IsEmpty(FormatNumberCustom) Then
                Select Case FormatNumber
                    Case Is = eNumericFormat.General
                        fmt = String.Format("{0}", my_value)
                    Case Is = eNumericFormat.Numeric
                        ' With DecemalPlace 2, the format becomes "{0:f2}", so 1234.5 shows as
                        ' "1234.50"; "n2" gives "1,234.50" and "c2" adds the culture's currency
                        ' symbol, both following the current culture.
                        fmt = String.Format("{0:f" + DecemalPlace.ToString + "}", my_value)
                    Case Is = eNumericFormat.CommaFormat
                        fmt = String.Format("{0:n" + DecemalPlace.ToString + "}", my_value)
                    Case Is = eNumericFormat.Currency
                        fmt = String.Format("{0:c" + DecemalPlace.ToString + "}", my_value)
                End Select
            Else
                fmt = String.Format("{0:" + FormatNumberCustom + "}", my_value)
            End If
        End If
        pfx = IIf(IsEmpty(Prefix), "", Prefix)
        sfx = IIf(IsEmpty(Sufix), "", Sufix)
        ' An empty result, for example from a DBNull whose text is empty, shows the null message
        ' instead of a bare prefix and suffix.
        If IsEmpty(fmt) And Not IsEmpty(NullMessage) Then
            FormatedText = pfx + NullMessage + sfx
            Me.Label1.Text = FormatedText
            Exit Sub
        End If
        rep = ""
        ' The first ReplaceValue whose IsConditioned accepts the raw value wins, so the order of
        ' the collection decides between overlapping conditions.
        For Each oItm As ReplaceValue In Replace
            If oItm.IsConditioned(my_value) Then
                rep = oItm.Text
                Exit For
            End If
        Next
        ' A match whose Text is empty counts as no match, so a replacement cannot blank out the
        ' display.
        fmt = IIf(IsEmpty(rep), fmt, rep)
        If Not IsEmpty(rep) Then
            If ReplaceIgnorePrefix Then pfx = ""
            If ReplaceIgnoreSufix Then sfx = ""
        End If
        FormatedText = pfx + fmt + sfx
        Me.Label1.Text = FormatedText
    End Sub
    ''' <summary>
    ''' Last composed display string; it stays Nothing until OnBindValueChanged has run once.
    ''' </summary>
    Private FormatedText As String
#End Region

#Region "Functions/Sub - Misc"
    Public Function GetFormatedValue() As String
        Return FormatedText
    End Function

    Public Function GetBindValue() As Object
        Return my_value
    End Function

    Private IsChangedByDesigner_v As Boolean
    <Browsable(False)>
    <DefaultValue(False)>
    Public Property IsChangedByDesigner() As Boolean
        Get
            Return IsChangedByDesigner_v
        End Get
        Set(value As Boolean)
            IsChangedByDesigner_v = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing before any value is captured; a database null gives the DBNull type rather
    ''' than Nothing.
    ''' </summary>
    Public Function GetDataType() As Type
        If my_value Is Nothing Then Return Nothing
        Return my_value.GetType
    End Function
#End Region

End Class
End Namespace
