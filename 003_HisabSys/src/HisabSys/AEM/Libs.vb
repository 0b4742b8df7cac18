' Helpers that decide whether a control takes part in add-edit mode and that read or write its
' bound data. Support is judged first by the control's type. It is then judged through late
' binding by the AEM.Support value the control carries, and any failure while reading that value
' counts as no support. The binding helpers look only at a control's first data binding.
Imports HisabSys

Namespace HisabSys.AEM
Public Class Libs

    Public Shared Function GetAEMSupport(ByVal o As Windows.Forms.Control) As eAEMSupport

        Dim myNutralMode As eAEMSupport = eAEMSupport.NoSupport
        ' The type check runs first, so late-bound access to AEM is only tried on the known
        ' control types.
        If IsAEMSupportedControl(o) = True Then

            Try
                '----------- Only for the below given controls.
                '-----------
                Dim myArray() As Object
                ' Putting the control in an Object array makes the AEM.Support access late-bound,
                ' resolved at run time, because the declared Control type has no such member. Any
                ' exception there gives NoSupport.
                myArray = New Object() {o}
                myNutralMode = myArray(0).AEM.Support
            Catch ex As Exception
                myNutralMode = eAEMSupport.NoSupport
            End Try

        End If
        Return myNutralMode

    End Function

    Public Shared Function IsAEMSupportedControl(ByVal o As Windows.Forms.Control, ByVal isSupportOn As Boolean) As Boolean

        Dim myRes As Boolean = False
        myRes = IsAEMSupportedControl(o)
        ' With isSupportOn False, the result equals the type-only overload. With True, the control
        ' must also report Support. For example, a TxtBox set to AddOnlySupport gives True in the
        ' first case and False in the second.
        If isSupportOn = True Then
            If myRes = True Then
                Try
                    ''----------- Only for the below given controls.
                    ''-----------
                    Dim myArray() As Object
                    myArray = New Object() {o}
                    myRes = (myArray(0).AEM.Support = eAEMSupport.Support)

                Catch ex As Exception
                    myRes = False
                End Try
            End If
        End If
        Return myRes

    End Function

    Public Shared Function IsAEMSupportedControl(ByVal o As Windows.Forms.Control) As Boolean

        Dim myRes As Boolean = False
        Select Case True
            ' TypeOf also matches subclasses of these twelve types. A Nothing control matches none
            ' of them and gives False.
            Case TypeOf o Is Controls.TxtBox _
                , TypeOf o Is Controls.CboBox _
                , TypeOf o Is Controls.DateTimePicker _
                , TypeOf o Is Controls.MonthYrPicker _
                , TypeOf o Is Controls.TxtBoxHint _
                , TypeOf o Is Controls.TxtBoxNum _
                , TypeOf o Is Controls.TxtBoxMask _
                , TypeOf o Is Controls.TxtBoxDt _
                , TypeOf o Is Controls.TxtBoxMYr _
                , TypeOf o Is Controls.ChkBox _
                , TypeOf o Is Controls.Switch _
                , TypeOf o Is Controls.Cbo
                myRes = True
        End Select
        Return myRes

    End Function

    Public Shared Function GetTypeOfAEM(ByVal e As eAEMControl) As Type

        Dim t As Type = Nothing
        ' An enum value with no case here returns Nothing.
        Select Case e
            Case eAEMControl.txtBox : t = GetType(Controls.TxtBox)
            Case eAEMControl.cboBox : t = GetType(Controls.CboBox)
            Case eAEMControl.dtPicker : t = GetType(Controls.DateTimePicker)
            Case eAEMControl.txtBoxHint : t = GetType(Controls.TxtBoxHint)
            Case eAEMControl.txtBoxNum : t = GetType(Controls.TxtBoxNum)
            Case eAEMControl.txtBoxMask : t = GetType(Controls.TxtBoxMask)
            Case eAEMControl.chkBox : t = GetType(Controls.ChkBox)
            Case eAEMControl.mYrPicker : t = GetType(Controls.MonthYrPicker)
            Case eAEMControl.txtBoxDt : t = GetType(Controls.TxtBoxDt)
            Case eAEMControl.txtBoxMYr : t = GetType(Controls.TxtBoxMYr)
            Case eAEMControl.switch : t = GetType(Controls.Switch)
            Case eAEMControl.cbo : t = GetType(Controls.Cbo)
        End Select
        Return t

    End Function

    Public Shared Function GetBsBoundField(ByVal c As Windows.Forms.Control) As String

        Dim s As String = ""
        ' Only DataBindings(0) is examined. The field name is returned only when that binding's
        ' source type name contains "BindingSource" and the source holds at least one item.
        ' Otherwise the result is "", including for an empty list.
        If c.DataBindings.Count > 0 Then
            ''This control has  columns bounded to data-source.
            If c.DataBindings(0).DataSource.GetType.ToString.Contains("BindingSource") Then
                ''OK this particualr bound is having value.
                Dim bs As BindingSource = c.DataBindings(0).DataSource
                If bs.Count > 0 Then
                    Dim FieldNm As String = c.DataBindings(0).BindingMemberInfo.BindingField.ToString.Trim
                    If FieldNm <> "" Then
                        s = FieldNm
                    End If
                End If
            End If
        End If
        Return s

    End Function

    Public Shared Function IsThisBsBoundField(ByVal c As Windows.Forms.Control, ByVal fieldNm As String) As Boolean

        Dim b As Boolean = False
        If GetBsBoundField(c).ToString.Trim.Length > 0 Then
            ' Both sides are lowered before comparing, so "Amount" matches "amount". A control
            ' with no qualifying bound field gives False, even when fieldNm is empty.
            b = (GetBsBoundField(c).ToLower = fieldNm.ToLower)
        End If
        Return b

    End Function

    Public Shared Sub SetCurValueToDatasource(ByVal c As Windows.Forms.Control)

        If c.DataBindings.Count > 0 Then
            ' WriteValue pushes the control's current value into the data source immediately
            ' instead of waiting for the binding's usual update. A control with no bindings is
            ' left alone.
            c.DataBindings(0).WriteValue()
        End If

    End Sub

End Class
End Namespace
