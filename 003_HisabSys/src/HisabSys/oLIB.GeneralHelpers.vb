' Shared helpers used across the application. Message boxes are gated by the z_user flag and by a
' cached debugger check. Connection strings and their database engines are looked up by
' eConnString through two Select blocks that use the same case grouping. Other helpers wrap
' encryption keyed by z_code, substitute nulls, copy to the clipboard, search BindingSources, look
' up properties by name, swap controls for read-only labels, position popup forms, build SQL
' assignment fragments and list month names. Disable_Control and Enable_Control depend on the same
' "elbl" plus control name convention to find each other's label.
Imports System.ComponentModel
Imports System.Globalization
Namespace HisabSys
Partial Public Class oLIB

    ''' <summary>
    ''' Cache for IsDelopingMode; once it is True it stays True for the life of the process.
    ''' </summary>
    Private Shared isDelopingMode_v As Boolean = False
    Private Shared IPAddress_v As System.Net.IPAddress = Nothing

    ''' <summary>
    ''' True when the host process is named devenv (compared trimmed and in lower case) or when
    ''' LicenseManager reports design-time use. The Process object is disposed once its name has
    ''' been read.
    ''' </summary>
    Public Shared ReadOnly Property isInDesignMode() As Boolean
        Get
            Dim r As Boolean = False
            Using cProcess As Process = Process.GetCurrentProcess
                r = (cProcess.ProcessName.ToLower.Trim = "devenv")
            End Using
            Dim runtime = LicenseManager.UsageMode = LicenseUsageMode.Designtime
            Return (If(r, True, runtime))
        End Get
    End Property
    ''' <summary> If  oLIB.IsDelopingMode Then </summary>
    Public Shared ReadOnly Property IsDelopingMode As Boolean
        Get
            ' Debugger.IsAttached is queried only while the cache is False, so attaching a
            ' debugger later sets it to True, but detaching afterwards does not reset it.
            If Not (isDelopingMode_v) Then
                isDelopingMode_v = Debugger.IsAttached
            End If
            Return (isDelopingMode_v)
        End Get
    End Property


    ''' <summary>
    ''' Shows nothing unless SystemData.Master.z_user is set and the message is not empty. With
    ''' bDevelopingOnly True (the default) a debugger must also be attached. The title becomes, for
    ''' example, "z_user only [DelopingMode][Save]" for a caller title of "Save".
    ''' </summary>
    Public Shared Sub ZUsrMessage(ByVal message As String, Optional ByVal cTitle As String = "", Optional ByVal bDevelopingOnly As Boolean = True)
        If Not (SystemData.Master.z_user) Then Exit Sub

        If (message.Length > 0) Then
            cTitle = If(cTitle.Length > 0, "[" & cTitle & "]", "")
            cTitle = "z_user only " & If(IsDelopingMode, "[DelopingMode]", "") & cTitle
            Dim err = If(bDevelopingOnly, IsDelopingMode, True)
            If err Then
                MessageBox.Show(message, cTitle)
            End If
        End If
    End Sub

    ''' <summary>
    ''' oException is late-bound, so any object with Message and StackTrace members works. The text
    ''' is the message, a line of 50 dashes and the stack trace, and it passes through the same
    ''' z_user and debugger gates as ZUsrMessage.
    ''' </summary>
    Public Shared Sub ZErrMessage(ByVal oException As Object, Optional ByVal cTitle As String = "", Optional ByVal bDevelopingOnly As Boolean = True)
        If Not (oException Is Nothing) Then
            Dim message As String = oException.Message.ToString.Trim
            message &= C_END & Replicate("-", 50) & C_END & oException.StackTrace.ToString()
            ZUsrMessage(message, cTitle, bDevelopingOnly)
        End If
    End Sub

    ''' <summary>
    ''' Unlike ZUsrMessage, this does not check z_user; the message appears only while
    ''' IsDelopingMode is True.
    ''' </summary>
    Public Shared Sub DeveloperMessage(ByVal message As String, Optional ByVal cTitle As String = "")
        If (message.Length > 0) Then
            cTitle = If(cTitle.Length > 0, "[" & cTitle & "]", "")
            cTitle = If(IsDelopingMode, "[DelopingMode]", "") & cTitle
            If IsDelopingMode Then
                MessageBox.Show(message, cTitle)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same text layout as ZErrMessage but has no z_user gate, so with bDevelopingOnly
    ''' False every user sees it. The title is passed through unchanged.
    ''' </summary>
    Public Shared Sub DeveloperErrMsg(ByVal oException As Object, Optional ByVal cTitle As String = "", Optional ByVal bDevelopingOnly As Boolean = True)
        If Not (oException Is Nothing) Then
            Dim message As String = oException.Message.ToString.Trim
            message &= C_END & Replicate("-", 50) & C_END & oException.StackTrace.ToString()
            Dim err = If(bDevelopingOnly, IsDelopingMode, True)
            If err Then
                MessageBox.Show(message, cTitle)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows a box for any exception that is not Nothing; bDetailMsg adds the stack trace through
    ''' GetErrMessage.
    ''' </summary>
    Public Shared Sub ErrMessage(ByVal oException As Object, Optional ByVal cTitle As String = "", Optional ByVal bDetailMsg As Boolean = False)
        If Not oException Is Nothing Then
            Dim message As String = GetErrMessage(oException, bDetailMsg)
            MessageBox.Show(message, cTitle)
        End If
    End Sub
    ''' <summary>
    ''' Returns "" for Nothing, so callers can concatenate the result without checking it.
    ''' </summary>
    Public Shared Function GetErrMessage(ByVal oException As Object, Optional ByVal bDetailMsg As Boolean = False) As String
        If Not oException Is Nothing Then
            Dim message As String = oException.Message.ToString.Trim
            If bDetailMsg Then
                message &= C_END & Replicate("-", 50) & C_END & oException.StackTrace.ToString()
            End If
            Return message
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Friend, so code in this assembly can set the flag while outside code only reads it through
    ''' the property below.
    ''' </summary>
    Friend Shared oIsThreadedSysAlive As Boolean = False
    Public Shared ReadOnly Property IsThreadedSysAlive As Boolean
        Get
            Return oIsThreadedSysAlive
        End Get
    End Property
    Public Shared Function CurrentThreadId() As Integer
        Return Threading.Thread.CurrentThread.ManagedThreadId
    End Function
    Public Shared Sub CurrentThreadSleep(ByVal miliiSecsTimeout As Integer)
        Threading.Thread.Sleep(miliiSecsTimeout)
    End Sub

    ''' <summary>
    ''' All three overloads convert the screen mouse position into c's client coordinates, so rect
    ''' must be expressed in those coordinates. The overload without a rectangle tests c's whole
    ''' client area.
    ''' </summary>
    Public Shared Function IsMouseInRect(ByVal c As Control, ByVal rect As Rectangle) As Boolean
        Return rect.Contains(c.PointToClient(Control.MousePosition))
    End Function
    Public Shared Function IsMouseInRect(ByVal c As Control) As Boolean
        Return c.ClientRectangle.Contains(c.PointToClient(Control.MousePosition))
    End Function
    Public Shared Function IsMouseInRect(ByVal c As Control, ByVal rectF As RectangleF) As Boolean
        Return rectF.Contains(c.PointToClient(Control.MousePosition))
    End Function

    ''' <summary>
    ''' User and Company follow the system database type, the master, login and catalog kinds are
    ''' fixed to SQLServer, and the business kinds follow BusinessData. Any value not listed falls
    ''' back to MDB.
    ''' </summary>
    Public Shared Function GetConnStringDbTyp(ByVal conStrngTyp As eConnString) As eDataBaseTyp
        Dim r As eDataBaseTyp = eDataBaseTyp.MDB
        Select Case (conStrngTyp)
            Case eConnString.User
                r = SystemData.Master.SystemDatabaseType
            Case eConnString.Company
                r = SystemData.Master.SystemDatabaseType
            Case eConnString.MasterOrLogin, eConnString.MasterBusiness
                r = eDataBaseTyp.SQLServer
            Case eConnString.Bussiness, eConnString.BussinessOrData
                r = BusinessData.Master.DataBaseType
            Case eConnString.BussinessCatalog
                r = eDataBaseTyp.SQLServer
        End Select
        Return r
    End Function

    ''' <summary>
    ''' Uses the same case grouping as GetConnStringDbTyp, so each kind's string and engine come
    ''' from the same source. Any value not listed gives "".
    ''' </summary>
    Friend Shared Function GetConnString(ByVal conStrngTyp As eConnString) As String
        Dim r As String = ""
        Select Case (conStrngTyp)
            Case eConnString.User
                r = SystemData.Master.UserData.ConnString
            Case eConnString.Company
                r = SystemData.Master.CompanyData.ConnString
            Case eConnString.MasterOrLogin, eConnString.MasterBusiness
                r = DataMaster.oSQL.MasterConnString
            Case eConnString.Bussiness, eConnString.BussinessOrData
                r = BusinessData.Master.ConnString
            Case eConnString.BussinessCatalog
                r = BusinessData.Master.ConnStringCatalog
        End Select
        Return r
    End Function

    Friend Shared Function GetConnString(ByVal conStrngTyp As eConnString, ByVal dbTyp As eDataBaseTyp) As String
        ' Returns "" when the requested engine differs from the kind's engine; for example, asking
        ' for Bussiness with SQLServer while the business data is MDB gives "".
        If Not (dbTyp = GetConnStringDbTyp(conStrngTyp)) Then Return ""
        Return GetConnString(conStrngTyp)
    End Function
    Friend Shared Function GetCodedString(ByVal txt As String) As String
        Dim r As String = ""
        ' Each call builds a new Crypto keyed by SystemData.Master.z_code, so encoding and
        ' decoding agree only while that key stays the same.
        With New SystemData.Crypto(SystemData.Master.z_code)
            r = .EncryptData(txt)
        End With
        Return r
    End Function
    Friend Shared Function GetDecodedString(ByVal txt As String) As String
        Dim r As String = ""
        ' Only z_user sessions get decoded text; all others receive "".
        If Not (SystemData.Master.z_user) Then Return r
        With New SystemData.Crypto(SystemData.Master.z_code)
            r = .DecryptData(txt)
        End With
        Return r
    End Function

    ''' <summary>
    ''' Builds a multi-line diagnostic text from system and business settings, joined with the
    ''' C_START, C_END and C_END2 separators.
    ''' </summary>
    Friend Shared Function GetSecretInfo() As String
        Dim r As String = ""
        Dim s As String = GetConnString(eConnString.BussinessOrData)
        s = GetCodedString(s)

        r = "ProductName = " & SystemData.Master.ProductName.ToString & C_END2
        r &= C_START & "BusinessData" & C_END
        r &= "DataBaseType = " & BusinessData.Master.DataBaseType.ToString & C_END2
        r &= "DataCatalog = " & BusinessData.Master.DataCatalog.ToString & C_END2
        r &= "DataFile = " & BusinessData.Master.DataFile.ToString & C_END2
        ' The data path is listed only for MDB business databases.
        If BusinessData.Master.DataBaseType = eDataBaseTyp.MDB Then
            r &= "DataPath = " & BusinessData.Master.DataPath.ToString & C_END2
        End If

        r &= C_START & "MyServer = " & SystemData.Master.MyServer & C_END2
        r &= C_START & "HisabHome = " & SystemData.Master.HisabHome & C_END2
        r &= C_START & "CurDir = " & SystemData.Master.CurDir

        Return r
    End Function

    ''' <summary>
    ''' Adds a trailing backslash only when one is missing: "C:\Data" becomes "C:\Data\", while
    ''' "C:\Data\" is returned unchanged.
    ''' </summary>
    Public Shared Function AddBs(ByVal cPath As String) As String
        Dim r As String = ""
        r = cPath & If(Not (cPath.EndsWith("\")), "\", "")
        Return r
    End Function

    ' null value functions
    Public Shared Function NVL(ByVal value As Object) As Object
        Return NVL(value, Nothing)
    End Function

    ''' <summary>
    ''' VB equality treats "" and 0 as equal to Nothing, so they count as empty here. For example,
    ''' NVL(0, 5) returns 5 from the second branch, NVL(DBNull.Value, 5) returns 5 from the last
    ''' assignment, and NVL("a", 5) returns "a".
    ''' </summary>
    Public Shared Function NVL(ByVal value As Object, ByVal nullVal As Object) As Object
        Dim r As Object = Nothing
        If Not IsDBNull(value) AndAlso value <> Nothing Then
            r = value
        ElseIf Not IsDBNull(value) AndAlso value = Nothing AndAlso nullVal <> Nothing Then
            r = nullVal
        Else
            If nullVal Is Nothing AndAlso value IsNot Nothing Then
                Select Case value.GetType.ToString
                    Case "System.String" : nullVal = ""
                    Case "System.Integer" : nullVal = 0
                    Case "System.Double" : nullVal = 0.00
                    Case "System.Boolean" : nullVal = False
                    Case Else : nullVal = Nothing
                End Select
            End If
            r = If(IsDBNull(value), nullVal, value)
        End If
        Return r
    End Function

    Public Shared Sub copyToClip(ByVal txt As String)
        ' The clipboard needs a single-threaded apartment, so the copy runs on a new STA thread.
        ' That lets any caller thread use it, but the method returns before the copy has finished.
        Dim newThread As New Threading.Thread(New Threading.ThreadStart(Sub() toClip(txt)))
        newThread.SetApartmentState(Threading.ApartmentState.STA)
        newThread.Start()
    End Sub
    Private Shared Sub toClip(ByVal txt As String)
        ' Text that IsEmpty rejects is skipped, so the clipboard keeps its previous contents.
        If Not (IsEmpty(txt)) Then My.Computer.Clipboard.SetText(txt) ' It supports only text for now
    End Sub
    Public Shared Sub copyToClip(ByVal n As Double)
        ' Runs on the caller's thread, so the caller must be an STA thread; the Double is
        ' converted implicitly to its string form.
        My.Computer.Clipboard.SetText(n)
    End Sub

    ''' <summary>
    ''' BindingSource.Find gives -1 when nothing matches. On a match the current position moves to
    ''' that row, unless setNoPointer is True.
    ''' </summary>
    Public Shared Function findByBS(ByVal setNoPointer As Boolean, ByRef oSourceBS As BindingSource, ByVal cSourceFld As String, ByVal cValue As String) As Boolean
        Dim r As Integer = 0
        r = oSourceBS.Find(cSourceFld, cValue.ToString)
        If Not (setNoPointer) Then If (r > -1) Then oSourceBS.Position = r
        Return CBool(r > -1)
    End Function
    ''' <summary>
    ''' Returns the raw row index (-1 when not found) and never moves the position.
    ''' </summary>
    Public Shared Function findByBS(ByRef oSourceBS As BindingSource, ByVal cSourceFld As String, ByVal cValue As String) As Integer
        Dim r As Integer = 0
        r = oSourceBS.Find(cSourceFld, cValue.ToString)
        Return r
    End Function
    Public Shared Function findByBS(ByVal setNoPointer As Boolean, ByRef oSourceBS As BindingSource, ByVal cSourceFld As String, ByRef oValueBS As BindingSource, ByVal cValueFld As String) As Boolean
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' implied.
        ' Searches oSourceBS for the cValueFld value from oValueBS's current row, so oValueBS must
        ' have a current row.
        Return findByBS(setNoPointer, oSourceBS, cSourceFld, oValueBS.Current.Item(cValueFld).ToString)
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' implied.
    End Function

    Public Shared Function GetPropertyByName(ByVal obj As Object, ByVal name As String) As PropertyDescriptor
        Dim r As PropertyDescriptor = TypeDescriptor.GetProperties(obj)(name)
        If r Is Nothing Then _
            Throw New ArgumentException("Property '" & name & "' not found on " & obj.GetType.Name.ToString)
        Return r
    End Function
    Public Shared Function IsPropertyPresent(ByVal obj As Object, ByVal prop_name As String) As Boolean
        Return TypeDescriptor.GetProperties(obj)(prop_name) IsNot Nothing
    End Function
    Public Shared Function IsEventPresent(ByVal obj As Object, ByVal event_name As String) As Boolean
        Return TypeDescriptor.GetEvents(obj)(event_name) IsNot Nothing
    End Function

    ' Lock or Unlock all subcontrols
    Public Shared Function EnableAllSubControls(ByRef o As Object, ByVal bEnable As Boolean) As Integer
        Dim r As Integer = 0
        For i As Integer = 0 To o.Controls.Count - 1
            o.Controls(i).Enabled = bEnable
            r += 1
        Next
        Return r
    End Function


    ''' <summary>
    ''' Hides the control behind a Label named "elbl" plus its name, showing its text. The sibling
    ''' loop reuses an existing label and refreshes its text. If the last sibling is reached without
    ''' a match, it adds a new label with the same size, font and location. Because the control is
    ''' one of its own parent's children, the loop runs at least once. Errors, such as a control
    ''' with no parent, are shown in a MsgBox instead of being raised.
    ''' </summary>
    Public Shared Sub Disable_Control(ByVal ControlObject As Control)
        Try
            Dim i As Integer
            Dim LabelControl As New Control
            For i = 0 To ControlObject.Parent.Controls.Count - 1
                If (ControlObject.Parent.Controls(i).Name = "elbl" & ControlObject.Name) Then
                    ControlObject.Visible = False
                    ControlObject.Parent.Controls(i).Text = ControlObject.Text
                    ControlObject.Parent.Controls(i).Visible = True
                    Exit For
                ElseIf (i = ControlObject.Parent.Controls.Count - 1) Then
                    Dim ReadOnlyLabel As New Label
                    ReadOnlyLabel.Width = ControlObject.Width
                    ReadOnlyLabel.Height = ControlObject.Height
                    ReadOnlyLabel.Font = ControlObject.Font
                    ReadOnlyLabel.Location = ControlObject.Location
                    ReadOnlyLabel.Name = "elbl" & ControlObject.Name
                    ReadOnlyLabel.Text = ControlObject.Text
                    ControlObject.Visible = False
                    ControlObject.Parent.Controls.Add(ReadOnlyLabel)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reverses Disable_Control by hiding the matching label and showing the control. If no such
    ''' label exists, nothing changes.
    ''' </summary>
    Public Shared Sub Enable_Control(ByVal ControlObject As System.Windows.Forms.Control)
        Try
            Dim ControlControl As System.Windows.Forms.Control
            For Each ControlControl In ControlObject.Parent.Controls
                If TypeOf ControlControl Is System.Windows.Forms.Label Then
                    If ControlControl.Name = "elbl" & ControlObject.Name Then
                        ControlControl.Visible = False
                        ControlObject.Visible = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Places f2 at the target's Top and Left offset by the active form's position, plus extraHt;
    ''' Form.ActiveForm must not be Nothing. For example, active Top 100, target Top 50 and extraHt
    ''' 20 give a top of 170. A form 900 high on a 1000-pixel screen exceeds the 830 left below it,
    ''' so it flips above: 170 minus 900 minus half a caption height.
    ''' </summary>
    Public Shared Sub SetFormLocation(ByRef f2 As Form, ByRef targetObj As Object, ByVal extraHt As Integer)
        If f2 Is Nothing Then Exit Sub
        If targetObj Is Nothing Then Exit Sub

        If extraHt = Nothing Then extraHt = 0
        ' set the position
        ' each one has to add the
        ' parent Top or Left abs.
        ' position with the control's
        ' relative position.
        Dim top As Integer = f2.Top
        Dim left As Integer = 0
        top = Form.ActiveForm.Top + targetObj.Top + extraHt
        left = Form.ActiveForm.Left + targetObj.Left

        With f2
            ' Manual start position keeps the Top and Left set here from being overridden when the
            ' form is shown.
            .StartPosition = FormStartPosition.Manual
            If (.Height > (SystemInformation.PrimaryMonitorSize.Height - top)) Then 'put it above and close to the button
                top = top - .Height - (SystemInformation.CaptionHeight / 2)
            End If
            .Top = top
            .Left = left

        End With
    End Sub
    ''' <summary>
    ''' Produces a fragment such as " Qty = 1.5". Strings pass through Strings.ToSave, and dates
    ''' through Dates.ToSaveTime for the chosen engine. Any other DataTyp leaves only " Qty = ".
    ''' </summary>
    Public Shared Function GetExpr(ByVal FieldName As String, ByVal FieldValue As Object, Optional ByVal DataTyp As eDataType = eDataType.Strings) As String
        Dim r As String = ""
        r = " " & FieldName & " = "

        Select Case (DataTyp)
            Case eDataType.Strings : r &= oLIB.Strings.ToSave(FieldValue.ToString)
            ' Written unquoted, with invariant culture formatting.
            Case eDataType.Numeric, eDataType.TrueFalse : r &= Convert.ToString(FieldValue, CultureInfo.InvariantCulture)
            Case eDataType.DateMDB : r &= oLIB.Dates.ToSaveTime(CDate(FieldValue), eDataBaseTyp.MDB)
            Case eDataType.DateSQL : r &= oLIB.Dates.ToSaveTime(CDate(FieldValue), eDataBaseTyp.SQLServer)
        End Select
        Return r
    End Function
    Public Shared Function GetExpr(ByVal FieldName As String, ByVal bs As BindingSource, ByVal dbType As eDataBaseTyp, Optional ByVal bLfComma As Boolean = False) As String
        ' With bLfComma, a CRLF and comma are prefixed so successive calls can be concatenated
        ' into a column list.
        Return If(bLfComma, vbCrLf & ", ", "") & DataMaster.ScriptsAll.GetExpr(FieldName, bs, dbType)
    End Function
    Public Shared Function GetExpr(ByVal FieldName As String, ByVal bs As BindingSource, Optional ByVal bLfComma As Boolean = True) As String
        ' Defaults bLfComma to True, unlike the overload above, and takes the engine from
        ' BusinessData.
        Return GetExpr(FieldName, bs, BusinessData.Master.DataBaseType, bLfComma)
    End Function

    Public Shared Function MonthList() As String()
        Dim r As String() = New String() {}
        Dim months = CultureInfo.CurrentCulture.DateTimeFormat.MonthNames
        ' MonthNames has 13 slots, and the last is empty in 12-month calendars, so filtering out
        ' empty names normally leaves 12 in the current culture.
        r = (From M In months Where Not String.IsNullOrEmpty(M)).ToArray
        Return r
    End Function
End Class
End Namespace
