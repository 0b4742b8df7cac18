' Runs a form through neutral, add and edit states and keeps its buttons, input controls, record
' navigators, Esc key and close box in step with the current state. setNutralMode, meant for form
' load, stores the form, points each supported control back at this component and records the
' buttons' original look; the other methods rely on it having run. Button clicks reach Add, Edit
' or Delete, which choose a Perform method from the current flags. Each Perform method raises
' cancelable events and calls setMode only when handlers leave Cancel False. setMode updates the
' flags and, on a real change, restyles the buttons, pushes the mode into every control and raises
' AfterModeChange.
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports HisabSys.Controls
Imports Label = System.Windows.Forms.Label
Imports HisabSys.SystemData.Master

Namespace HisabSys.AEM

    <Designer(GetType(AemBaseDesigner))>
    <ToolboxBitmap(GetType(TableLayoutPanel))>
    <ToolboxItem(True)>
    <DefaultProperty("CancelByEsc")>
    <Description("The BS based Add-Edit Mode controller, synch with 4 buttons and RecNavigator used by Soldalix Systems Pvt.")>
    Public Class oAddEditModeController
        Inherits Component

#Region "Sys proc"

        Private myForm_v As Form
        ''' <summary>
        ''' These two flags encode the state set by setMode. Both are False in neutral and both are
        ''' True while adding; only editmode_v is True while editing. Add mode therefore also counts
        ''' as edit mode wherever editmode is tested.
        ''' </summary>
        Private addmode_v As Boolean = False
        Private editmode_v As Boolean = False
        ''' <summary>
        ''' Starts at NoSupport, so AddEditModeSupport is False and tagged controls are left alone
        ''' until the first setMode. The first setNutralMode moves it to NormalNutral, which counts
        ''' as a change and therefore runs ReadyToMode.
        ''' </summary>
        Private CurAemStatus_v As eAemStatus = eAemStatus.NoSupport
        ''' <summary>
        ''' Written only when setMode actually changes the status, so it holds the state that came
        ''' before the last real transition.
        ''' </summary>
        Private PrevAemStatus_v As eAemStatus
        Private cancelByEsc_v As Boolean = False
        Private applyTagTxtBoxDisable_v As Boolean = False
        Private SaveButtonCaption_v As String = "Save"
        Private HideCloseBoxOnAEM_v As Boolean = False

        ''' <summary>
        ''' True once any setMode call has run, which setModeToNonSupported requires before it
        ''' touches tagged controls.
        ''' </summary>
        Public ReadOnly Property AddEditModeSupport As Boolean
            Get
                Return CurAemStatus <> eAemStatus.NoSupport
            End Get
        End Property

        <Category("Soldalix")>
        <Description("The container Form ref.")>
        <DefaultValue(CType(Nothing, Object))>
        <Browsable(False)>
        Public ReadOnly Property myForm As Form
            Get
                Return myForm_v
            End Get
        End Property

        Public ReadOnly Property addmode As Boolean
            Get
                Return addmode_v
            End Get
        End Property

        Public ReadOnly Property editmode As Boolean
            Get
                Return editmode_v
            End Get
        End Property

        Public ReadOnly Property CurAemStatus As eAemStatus
            Get
                Return CurAemStatus_v
            End Get
        End Property

        Public ReadOnly Property PrevAemStatus As eAemStatus
            Get
                Return PrevAemStatus_v
            End Get
        End Property

        <DefaultValue(False)>
        Public Property CancelByEsc As Boolean
            Get
                Return cancelByEsc_v
            End Get
            Set(value As Boolean)
                cancelByEsc_v = value
            End Set
        End Property

        <DefaultValue(False)>
        Public Property ApplyTagTxtBoxDisable As Boolean
            Get
                Return applyTagTxtBoxDisable_v
            End Get
            Set(value As Boolean)
                applyTagTxtBoxDisable_v = value
            End Set
        End Property

        'news
        Public ReadOnly Property RecNavigator As RecNavigator
            Get
                Return CType(RecNavigator_v, RecNavigator)
            End Get
        End Property

        Public ReadOnly Property RecStrNavigator As RecStrNavigator
            Get
                Return CType(RecStrNavigator_v, RecStrNavigator)
            End Get
        End Property

        ''' <summary>
        ''' Stored as Object and cast on read. Each stays Nothing unless AssignMyNavigator is
        ''' called; once set, the add, delete and cancel paths also drive that navigator. A form can
        ''' register one of each kind, and then both are notified.
        ''' </summary>
        Private RecNavigator_v As Object = Nothing
        Private RecStrNavigator_v As Object = Nothing

        ''' <summary>
        ''' Only stores the reference; the mode is not refreshed, so navigator visibility follows on
        ''' the next real mode change.
        ''' </summary>
        Friend Sub AssignMyNavigator(ByRef oNavigator As RecNavigator)
            RecNavigator_v = oNavigator
        End Sub
        Friend Sub AssignMyNavigator(ByRef oNavigator As RecStrNavigator)
            RecStrNavigator_v = oNavigator
        End Sub

        ''' <summary>
        ''' readyButtons uses this as the edit button's text while adding or editing and falls back
        ''' to "Save" when it is empty.
        ''' </summary>
        <DefaultValue("Save")>
        Public Property SaveButtonCaption As String
            Get
                Return SaveButtonCaption_v
            End Get
            Set(value As String)
                SaveButtonCaption_v = value
            End Set
        End Property

        ''' <summary>
        ''' Read by HideFormCloseBox, which does nothing while this is False.
        ''' </summary>
        <DefaultValue(False)>
        Public Property HideCloseBoxOnAEM As Boolean
            Get
                Return HideCloseBoxOnAEM_v
            End Get
            Set(value As Boolean)
                HideCloseBoxOnAEM_v = value
            End Set
        End Property

#End Region

#Region "Mode Selection"

        ''' <summary>
        ''' Registers the form and its controls and enters neutral without touching the button
        ''' fields, so buttons from an earlier five-argument call stay in use. If the status is
        ''' already NormalNutral, setMode sees no change and nothing is refreshed.
        ''' </summary>
        Public Sub setNutralMode(ByVal myFrom As Form)
            myForm_v = myFrom
            Me.Recursive_MyRefToControls()
            Me.setMode(eAemStatus.NormalNutral)
        End Sub

        ''' <summary>
        ''' Holds the form's own CancelButton while the proxy button stands in for it during add or
        ''' edit.
        ''' </summary>
        Dim oldFormsCancelBtn As Object = Nothing
        ''' <summary>
        ''' Makes the visibility and back-color snapshot below run only on the first five-argument
        ''' call. Later calls keep the values captured then, and readyButtons restores those values
        ''' in neutral.
        ''' </summary>
        Dim IsRunOnce As Boolean = False
        ''' <summary>
        ''' Only the edit and delete texts are saved because only those two buttons have their text
        ''' swapped, to the save caption and to "Cancel".
        ''' </summary>
        Dim oldText_editBtn, oldText_delBtn As String
        Dim oldVisible_addBtn, oldVisible_editBtn, oldVisible_delBtn, oldVisible_quitBtn As Boolean
        ''' <summary>
        ''' These flags decide which field holds each button. Everywhere in the class the CButton
        ''' flag is tested before the xButton flag, and the plain Button field is the fallback.
        ''' </summary>
        Dim isAddBtnCTYP, isEditBtnCTYP, isDelBtnCTYP, isQuitBtnCTYP As Boolean
        Dim isAddBtnXTYP, isEditBtnXTYP, isDelBtnXTYP, isQuitBtnXTYP As Boolean
        ''' <summary>
        ''' Only plain-Button add and quit buttons are recolored when disabled, so only their colors
        ''' are saved.
        ''' </summary>
        Dim bkColoAddBtn, bkColoQuitBtn As Color
        Dim oldControlBox As Boolean = False

        ''' <summary>
        ''' This function must be called within form load event to hold There properties
        ''' </summary>
        Public Sub setNutralMode(ByVal myFrm As Form, ByVal btnAdd As Object, ByVal btnEdit As Object, ByVal btnDel As Object, ByVal btnQuit As Object)
            ' Any of the four buttons may be Nothing. That button is then skipped, and its flags
            ' and fields keep whatever an earlier call left in them.
            myForm_v = myFrm
            Me.Recursive_MyRefToControls()

            ' Button kinds are told apart by a substring of the full type name. The test is
            ' case-sensitive and matches any type whose name contains these texts.
            Dim cButtonSTR As String = "CButton"
            Dim xButtonSTR As String = "xButton"

            Dim b1 As Boolean = btnAdd Is Nothing
            Dim b2 As Boolean = btnEdit Is Nothing
            Dim b3 As Boolean = btnDel Is Nothing
            Dim b4 As Boolean = btnQuit Is Nothing

            If b1 = False Then
                isAddBtnCTYP = btnAdd.GetType.ToString.Contains(cButtonSTR)
                isAddBtnXTYP = btnAdd.GetType.ToString.Contains(xButtonSTR)
            End If

            If b2 = False Then
                isEditBtnCTYP = btnEdit.GetType.ToString.Contains(cButtonSTR)
                isEditBtnXTYP = btnEdit.GetType.ToString.Contains(xButtonSTR)
                ' Text is read through late binding on the Object parameter; this is the caption
                ' readyButtons puts back in neutral.
                oldText_editBtn = btnEdit.Text
            End If

            If b3 = False Then
                isDelBtnCTYP = btnDel.GetType.ToString.Contains(cButtonSTR)
                isDelBtnXTYP = btnDel.GetType.ToString.Contains(xButtonSTR)
                oldText_delBtn = btnDel.Text
            End If

            If b4 = False Then
                isQuitBtnCTYP = btnQuit.GetType.ToString.Contains(cButtonSTR)
                isQuitBtnXTYP = btnQuit.GetType.ToString.Contains(xButtonSTR)
            End If

            If b1 = False Then
                ' The CButton field gets the object when its flag is set, the xButton field gets
                ' it when that flag is set, and the Button field gets it whenever the CButton flag
                ' is clear. An xButton therefore lands in both of the latter two fields. Because
                ' later code tests the xButton flag before falling back, the xButton field is the
                ' one used.
                Me.myAddBtnADV_v = CType(IIf(isAddBtnCTYP, btnAdd, Nothing), CButton)
                Me.myAddBtn_v = CType(IIf(isAddBtnCTYP, Nothing, btnAdd), Button)
                Me.myAddBtnX_v = CType(IIf(isAddBtnXTYP, btnAdd, Nothing), xButton)
            End If

            If b2 = False Then
                Me.myEditBtnADV_v = CType(IIf(isEditBtnCTYP, btnEdit, Nothing), CButton)
                Me.myEditBtn_v = CType(IIf(isEditBtnCTYP, Nothing, btnEdit), Button)
                Me.myEditBtnX_v = CType(IIf(isEditBtnXTYP, btnEdit, Nothing), xButton)
            End If

            If b3 = False Then
                Me.myDelBtnADV_v = CType(IIf(isDelBtnCTYP, btnDel, Nothing), CButton)
                Me.myDelBtn_v = CType(IIf(isDelBtnCTYP, Nothing, btnDel), Button)
                Me.myDelBtnX_v = CType(IIf(isDelBtnXTYP, btnDel, Nothing), xButton)
            End If

            If b4 = False Then
                Me.myQuitBtnADV_v = CType(IIf(isQuitBtnCTYP, btnQuit, Nothing), CButton)
                Me.myQuitBtn_v = CType(IIf(isQuitBtnCTYP, Nothing, btnQuit), Button)
                Me.myQuitBtnX_v = CType(IIf(isQuitBtnXTYP, btnQuit, Nothing), xButton)
            End If

            If IsRunOnce = False Then

                ' Each button's snapshot is read from the field its flags select, matching the
                ' field readyButtons later restores.
                If isAddBtnCTYP Then
                    If Me.myAddBtnADV IsNot Nothing Then
                        oldVisible_addBtn = myAddBtnADV.Visible
                    End If


                ElseIf isAddBtnXTYP Then
                    If Me.myAddBtnX IsNot Nothing Then
                        oldVisible_addBtn = myAddBtnX.Visible
                    End If
                Else
                    If Me.myAddBtn IsNot Nothing Then
                        oldVisible_addBtn = myAddBtn.Visible
                        bkColoAddBtn = myAddBtn.BackColor
                    End If
                End If

                If isEditBtnCTYP Then
                    If Me.myEditBtnADV IsNot Nothing Then
                        oldVisible_editBtn = myEditBtnADV.Visible
                    End If

                ElseIf isEditBtnXTYP Then
                    If Me.myEditBtnX IsNot Nothing Then
                        oldVisible_editBtn = myEditBtnX.Visible
                    End If
                Else
                    If Me.myEditBtn IsNot Nothing Then
                        oldVisible_editBtn = myEditBtn.Visible
                    End If
                End If

                If isDelBtnCTYP Then
                    If Me.myDelBtnADV IsNot Nothing Then
                        oldVisible_delBtn = myDelBtnADV.Visible
                    End If
                ElseIf isDelBtnXTYP Then
                    If Me.myDelBtnX IsNot Nothing Then
                        oldVisible_delBtn = myDelBtnX.Visible
                    End If
                Else
                    If Me.myDelBtn IsNot Nothing Then
                        oldVisible_delBtn = myDelBtn.Visible
                    End If
                End If

                If isQuitBtnCTYP Then
                    If Me.myQuitBtnADV IsNot Nothing Then
                        oldVisible_quitBtn = myQuitBtnADV.Visible
                    End If
                ElseIf isQuitBtnXTYP Then
                    If Me.myQuitBtnX IsNot Nothing Then
                        oldVisible_quitBtn = myQuitBtnX.Visible
                    End If
                Else
                    If Me.myQuitBtn IsNot Nothing Then
                        oldVisible_quitBtn = myQuitBtn.Visible
                        bkColoQuitBtn = myQuitBtn.BackColor
                    End If
                End If

                IsRunOnce = True
            End If

            ' Runs last so that readyButtons sees the buttons just stored.
            Me.setMode(eAemStatus.NormalNutral)
        End Sub

        ''' <summary>
        ''' Walks the form's whole control tree, hidden controls included, and skips labels. A
        ''' supported control gets AEM.SetAemRef(Me) through late binding, and its own children are
        ''' not visited. Any other control is searched recursively.
        ''' </summary>
        Private Sub Recursive_MyRefToControls()
            If myForm IsNot Nothing Then
                For Each c As Control In myForm.Controls
                    If TypeOf c Is Label Then
                        'do nothing
                    Else
                        If Libs.IsAEMSupportedControl(c) Then
                            Dim ppp() As Object = {c}
                            ppp(0).AEM.SetAemRef(Me)
                            'Don't call setMode in it.
                        Else
                            RecursiveChild_MyRefToControls(c)
                        End If
                    End If
                Next
            End If
        End Sub
        Private Sub RecursiveChild_MyRefToControls(ByVal n As Control)
            For Each c As Control In n.Controls
                If TypeOf c Is Label Then
                    'do nothing
                Else
                    If Libs.IsAEMSupportedControl(c) Then
                        Dim ppp() As Object = {c}
                        ppp(0).AEM.SetAemRef(Me)
                        'Don't call setMode in it.
                    Else
                        RecursiveChild_MyRefToControls(c)
                    End If
                End If
            Next
        End Sub


        ''' <summary>
        ''' Maps the status to the two flags; a status other than these three leaves the flags as
        ''' they were. The refresh and AfterModeChange run only when the status really changes. For
        ''' example, calling this with NormalNutral while already neutral does nothing visible.
        ''' </summary>
        Private Sub setMode(ByVal nMode As eAemStatus)
            Dim old As eAemStatus = CurAemStatus
            CurAemStatus_v = nMode
            Select Case nMode
                Case eAemStatus.NormalNutral
                    editmode_v = False
                    addmode_v = False
                Case eAemStatus.ClickAdd
                    editmode_v = True
                    addmode_v = True
                Case eAemStatus.ClickEdit
                    editmode_v = True
                    addmode_v = False
            End Select

            If old <> CurAemStatus Then
                PrevAemStatus_v = old
                ' Buttons and controls are updated before the event is raised, so AfterModeChange
                ' handlers see the form already in its new state.
                Me.ReadyToMode()
                OnAfterModeChange(New AemModeChangeArges(CurAemStatus, addmode, editmode))
            End If
        End Sub
        ''' <summary>
        ''' Reapplies the current mode to the children of p, but not to p itself. Unlike the
        ''' form-level walk, this path does not skip hidden controls.
        ''' </summary>
        Public Sub RefreshControls(ByVal p As Control)
            Me.RecursiveChild_EnabDisabControls(p)
        End Sub
        Public Sub EditDelBtnsRefresh(ByRef oBS As BindingSource)
            If oBS Is Nothing Then Throw New Exception("oBS is null!")

            ' With rows present, both buttons are enabled. With none, they are enabled only while
            ' adding. For example, an empty source in neutral disables them, while an add in
            ' progress keeps them on for Save and Cancel.
            If oBS.Count > 0 Then
                EditDelBtnsEnability(True)
            Else
                EditDelBtnsEnability(addmode)
            End If

        End Sub
        ''' <summary>
        ''' Sets Enabled on whichever edit and delete variants setNutralMode stored, choosing with
        ''' the same flag order as the rest of the class.
        ''' </summary>
        Friend Sub EditDelBtnsEnability(ByVal bTrue As Boolean)
            If isEditBtnCTYP Then
                If Me.myEditBtnADV IsNot Nothing Then
                    myEditBtnADV.Enabled = bTrue
                End If
            ElseIf isEditBtnXTYP Then
                If Me.myEditBtnX IsNot Nothing Then
                    myEditBtnX.Enabled = bTrue
                End If
            Else
                If Me.myEditBtn IsNot Nothing Then
                    myEditBtn.Enabled = bTrue
                End If
            End If

            If isDelBtnCTYP Then
                If Me.myDelBtnADV IsNot Nothing Then
                    myDelBtnADV.Enabled = bTrue
                End If
            ElseIf isDelBtnXTYP Then
                If Me.myDelBtnX IsNot Nothing Then
                    myDelBtnX.Enabled = bTrue
                End If
            Else
                If Me.myDelBtn IsNot Nothing Then
                    myDelBtn.Enabled = bTrue
                End If
            End If
        End Sub

        ''' <summary>
        ''' Add/ Edit Button controler. Change text, visibility, enability.
        ''' </summary>
        Private Sub readyButtons()
            Dim tempSaveCap As String = CStr(IIf(SaveButtonCaption.Length > 0, SaveButtonCaption, "Save"))
            ' Before setNutralMode has run there is no form, and the buttons are left untouched.
            If myForm Is Nothing Then
                'do nothing
            Else

                If isAddBtnCTYP Then
                    If Me.myAddBtnADV IsNot Nothing Then
                        ' Visibility is reset to the snapshot. The add button is disabled in both
                        ' add and edit mode because editmode is True in both.
                        myAddBtnADV.Visible = oldVisible_addBtn
                        myAddBtnADV.Enabled = Not editmode
                    End If

                ElseIf isAddBtnXTYP Then
                    If Me.myAddBtnX IsNot Nothing Then
                        myAddBtnX.Visible = oldVisible_addBtn
                        myAddBtnX.Enabled = Not editmode
                    End If
                Else
                    If Me.myAddBtn IsNot Nothing Then
                        myAddBtn.Visible = oldVisible_addBtn
                        myAddBtn.Enabled = Not editmode
                        If myAddBtn.Enabled Then
                            myAddBtn.BackColor = bkColoAddBtn
                        Else
                            ' A disabled plain add button shows a grayed variant of its saved
                            ' color from TheColo.GrayTheColor, and it gets the saved color back
                            ' once it is enabled again.
                            myAddBtn.BackColor = TheColo.GrayTheColor(bkColoAddBtn)
                        End If
                    End If
                End If

                If isEditBtnCTYP Then
                    If Me.myEditBtnADV IsNot Nothing Then
                        ' In add or edit mode the edit button is shown even if it started hidden,
                        ' and its text becomes the save caption. In neutral, both its visibility
                        ' and its text return to the saved values.
                        myEditBtnADV.Visible = oldVisible_editBtn
                        If editmode Then myEditBtnADV.Visible = True
                        myEditBtnADV.Text = CStr(IIf(editmode, tempSaveCap, oldText_editBtn))
                    End If


                ElseIf isEditBtnXTYP Then
                    If Me.myEditBtnX IsNot Nothing Then
                        myEditBtnX.Visible = oldVisible_editBtn
                        If editmode Then myEditBtnX.Visible = True
                        myEditBtnX.Text = CStr(IIf(editmode, tempSaveCap, oldText_editBtn))
                    End If
                Else
                    If Me.myEditBtn IsNot Nothing Then
                        myEditBtn.Visible = oldVisible_editBtn
                        If editmode Then myEditBtn.Visible = True
                        myEditBtn.Text = CStr(IIf(editmode, tempSaveCap, oldText_editBtn))
                    End If
                End If

                If isDelBtnCTYP Then
                    If Me.myDelBtnADV IsNot Nothing Then
                        ' The delete button becomes the Cancel button while adding or editing,
                        ' which matches Delete cancelling in those modes.
                        myDelBtnADV.Visible = oldVisible_delBtn
                        If editmode Then myDelBtnADV.Visible = True
                        myDelBtnADV.Text = CStr(IIf(editmode, "Cancel", oldText_delBtn))
                    End If


                ElseIf isDelBtnXTYP Then
                    If Me.myDelBtnX IsNot Nothing Then
                        myDelBtnX.Visible = oldVisible_delBtn
                        If editmode Then myDelBtnX.Visible = True
                        myDelBtnX.Text = CStr(IIf(editmode, "Cancel", oldText_delBtn))
                    End If
                Else
                    If Me.myDelBtn IsNot Nothing Then
                        myDelBtn.Visible = oldVisible_delBtn
                        If editmode Then myDelBtn.Visible = True
                        myDelBtn.Text = CStr(IIf(editmode, "Cancel", oldText_delBtn))
                    End If
                End If

                If isQuitBtnCTYP Then
                    If Me.myQuitBtnADV IsNot Nothing Then
                        myQuitBtnADV.Visible = oldVisible_quitBtn
                        ' Quit is disabled while adding or editing and enabled in neutral.
                        myQuitBtnADV.Enabled = Not editmode
                    End If
                ElseIf isQuitBtnXTYP Then
                    If Me.myQuitBtnX IsNot Nothing Then
                        myQuitBtnX.Visible = oldVisible_quitBtn
                        myQuitBtnX.Enabled = Not editmode
                    End If
                Else
                    If Me.myQuitBtn IsNot Nothing Then
                        myQuitBtn.Visible = oldVisible_quitBtn
                        myQuitBtn.Enabled = Not editmode
                        If myQuitBtn.Enabled Then
                            myQuitBtn.BackColor = bkColoQuitBtn
                        Else
                            myQuitBtn.BackColor = TheColo.GrayTheColor(bkColoQuitBtn)
                        End If
                    End If
                End If

                If Me.RecNavigator IsNot Nothing Then
                    With Me.RecNavigator
                        ' Both navigators are shown in neutral and hidden during add and edit.
                        .Visible = (CurAemStatus = eAemStatus.NormalNutral)
                    End With
                End If

                If Me.RecStrNavigator IsNot Nothing Then
                    With Me.RecStrNavigator
                        .Visible = (CurAemStatus = eAemStatus.NormalNutral)
                    End With
                End If

            End If

        End Sub


        ''' <summary>
        ''' used in add and edit mode, to set or remove the proxy cancel button of the Form to utilize esc for AEM.
        ''' </summary>
        ''' <param name="yApply">True to set the proxy cancel button, False to restore the form's previous cancel button</param>
        Private Sub setCancelButton(ByVal yApply As Boolean)
            ' Saves the form's current CancelButton and installs the proxy, whose Click runs
            ' Delete and so cancels while adding or editing. Removing the handler before adding it
            ' keeps exactly one subscription on top of the Handles clause, however many times this
            ' runs.
            If yApply Then
                oldFormsCancelBtn = myForm.CancelButton
                RemoveHandler CancelProxyBTN.Click, AddressOf CancelProxyBTN_Click
                AddHandler CancelProxyBTN.Click, AddressOf CancelProxyBTN_Click
                myForm.CancelButton = CancelProxyBTN
            Else
                ' Puts back whatever the last apply saved; before any apply, that value is
                ' Nothing.
                myForm.CancelButton = oldFormsCancelBtn
            End If
        End Sub

#End Region

#Region "Mode Functions"


        ''' <summary>
        ''' Works only in neutral. BeforeDel and then OnDel can each stop the operation by setting
        ''' Cancel. If neither does, the navigators run GoAfterDelete and AfterDel is raised. The
        ''' mode does not change.
        ''' </summary>
        Public Sub PerformDel()
            If editmode = False And addmode = False Then
                setCancelButton(False)
                Dim ev As New System.ComponentModel.CancelEventArgs
                OnBeforeDel(ev)
                If ev.Cancel = False Then
                    Dim ev2 As New System.ComponentModel.CancelEventArgs
                    OnDelChange(ev2)
                    If ev2.Cancel = False Then
                        If Me.RecNavigator IsNot Nothing Then
                            Me.RecNavigator.GoAfterDelete()
                        End If
                        If Me.RecStrNavigator IsNot Nothing Then
                            Me.RecStrNavigator.GoAfterDelete()
                        End If
                        Dim ev3 As New System.ComponentModel.CancelEventArgs
                        OnAfterDel(ev3)
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Does nothing unless HideCloseBoxOnAEM is set. Applying saves the close-box state and
        ''' sets it to Not editmode, which hides it in add or edit. Restoring writes the saved value
        ''' back. Forms accepted by oLIB.Controls.IsHisabForm have their oFormBase
        ''' HisabForm.CloseBox changed instead of the standard ControlBox.
        ''' </summary>
        Private Sub HideFormCloseBox(ByVal bApply As Boolean)
            If HideCloseBoxOnAEM <> True Then Exit Sub

            If bApply Then
                If myForm IsNot Nothing Then
                    If oLIB.Controls.IsHisabForm(myForm) Then
                        oldControlBox = CType(myForm, oFormBase).HisabForm.CloseBox
                        CType(myForm, oFormBase).HisabForm.CloseBox = (editmode = False)
                    Else
                        oldControlBox = myForm.ControlBox
                        myForm.ControlBox = (editmode = False)
                    End If

                End If
            Else
                If myForm IsNot Nothing Then
                    If oLIB.Controls.IsHisabForm(myForm) Then
                        CType(myForm, oFormBase).HisabForm.CloseBox = oldControlBox
                    Else
                        myForm.ControlBox = oldControlBox
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Works only while adding or editing; in neutral the call has no effect.
        ''' </summary>
        Public Sub PerformCancel()
            If editmode = False And addmode = False Then
                'do nothing / performdel
            Else
                ' The message is built first because setMode clears addmode further down.
                Dim tempS As String = "Canceled the last " & CStr(IIf(addmode = True, "added", "edited")) & " data"
                Dim ev As New System.ComponentModel.CancelEventArgs
                OnBeforeCancel(ev)
                If ev.Cancel = False Then
                    Dim ev2 As New System.ComponentModel.CancelEventArgs
                    OnCancelChange(ev2)
                    ' The close box is restored once BeforeCancel passes, even if an OnCancel
                    ' handler then sets Cancel. In that case the mode stays add or edit, but the
                    ' close box is back.
                    Call HideFormCloseBox(False)
                    If ev2.Cancel = False Then
                        ' Old values are restored and error flags cleared while the form is still
                        ' in add or edit state, before the navigators run ReadyDataOnCancel.
                        Recursive_RecallOldVales(myForm)
                        cancelRequiredVarsCheck(myForm)
                        If Me.RecNavigator IsNot Nothing Then
                            Me.RecNavigator.ReadyDataOnCancel()
                            If Me.RecNavigator.oBS IsNot Nothing Then
                                If Me.RecNavigator.oBS.Count <= 0 Then
                                    ' readyButtons changes only the visibility and text of the
                                    ' edit and delete buttons, so this disabling survives the
                                    ' setMode call below.
                                    Me.EditDelBtnsEnability(False)
                                End If
                            End If
                            Me.OnAfterReadyDataOnCancel(New System.ComponentModel.CancelEventArgs)
                        End If
                        If Me.RecStrNavigator IsNot Nothing Then
                            ' The string navigator also receives tagText, which is "AEM".
                            Me.RecStrNavigator.ReadyDataOnCancel(tagText)
                            If Me.RecStrNavigator.oBS IsNot Nothing Then
                                If Me.RecStrNavigator.oBS.Count <= 0 Then
                                    Me.EditDelBtnsEnability(False)
                                End If
                            End If
                            Me.OnAfterReadyDataOnCancel(New System.ComponentModel.CancelEventArgs)
                        End If
                        Me.StatusBarText = tempS
                        Me.setMode(eAemStatus.NormalNutral)
                        ' The form's original cancel button is restored last, after the mode is
                        ' neutral again.
                        Me.setCancelButton(False)

                    End If

                End If

            End If
        End Sub

        ''' <summary>
        ''' Clears error flags after a cancel on controls up to four levels below the form, hidden
        ''' ones included; deeper controls are not reached. Matching compares full type names
        ''' against throwaway instances of each type, so only exact types count. Cbo is tested with
        ''' TypeOf and so also covers subclasses. CboBox controls also lose their tooltip.
        ''' </summary>
        Private Sub cancelRequiredVarsCheck(ByVal pForm As Form)
            If pForm Is Nothing Then Exit Sub
            Dim txt As New TxtBox
            Dim txtHint As New TxtBoxHint
            Dim txtNum As New TxtBoxNum
            Dim txtMask As New TxtBoxMask
            Dim dtP As New HisabSys.Controls.DateTimePicker
            Dim cbo As New CboBox
            Dim cboStr As New TxtBoxDt
            Dim mycbo As New Cbo

            For p1 As Integer = 0 To pForm.Controls.Count - 1
                If TypeOf pForm.Controls(p1) Is Cbo Then
                    CType(pForm.Controls(p1), Cbo).RemoveErrFlag()
                End If
                If pForm.Controls(p1).GetType.ToString = txt.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBox).RemoveErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = txtHint.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxHint).RemoveErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = txtNum.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxNum).RemoveErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = txtMask.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxMask).RemoveErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = dtP.GetType.ToString Then
                    CType(pForm.Controls(p1), HisabSys.Controls.DateTimePicker).RemoveErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = cbo.GetType.ToString Then
                    With CType(pForm.Controls(p1), CboBox)
                        .RemoveErrFlag()
                        .RemoveTooltip()
                    End With
                ElseIf pForm.Controls(p1).GetType.ToString = cboStr.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxDt).RemoveErrFlag()
                End If

                ' Each deeper level repeats the same checks on that level's children.
                For p2 As Integer = 0 To pForm.Controls(p1).Controls.Count - 1
                    If TypeOf pForm.Controls(p1).Controls(p2) Is Cbo Then
                        CType(pForm.Controls(p1).Controls(p2), Cbo).RemoveErrFlag()
                    End If
                    If pForm.Controls(p1).Controls(p2).GetType.ToString = txt.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBox).RemoveErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = txtHint.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxHint).RemoveErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = txtNum.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxNum).RemoveErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = txtMask.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxMask).RemoveErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = dtP.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), HisabSys.Controls.DateTimePicker).RemoveErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = cbo.GetType.ToString Then
                        With CType(pForm.Controls(p1).Controls(p2), CboBox)
                            .RemoveErrFlag()
                            .RemoveTooltip()
                        End With
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = cboStr.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxDt).RemoveErrFlag()
                    End If

                    For p3 As Integer = 0 To pForm.Controls(p1).Controls(p2).Controls.Count - 1
                        If TypeOf pForm.Controls(p1).Controls(p2).Controls(p3) Is Cbo Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), Cbo).RemoveErrFlag()
                        End If
                        If pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txt.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBox).RemoveErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txtHint.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxHint).RemoveErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txtNum.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxNum).RemoveErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txtMask.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxMask).RemoveErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = dtP.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), HisabSys.Controls.DateTimePicker).RemoveErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = cbo.GetType.ToString Then
                            With CType(pForm.Controls(p1).Controls(p2).Controls(p3), CboBox)
                                .RemoveErrFlag()
                                .RemoveTooltip()
                            End With
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = cboStr.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxDt).RemoveErrFlag()
                        End If

                        For p4 As Integer = 0 To pForm.Controls(p1).Controls(p2).Controls(p3).Controls.Count - 1
                            If TypeOf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4) Is Cbo Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), Cbo).RemoveErrFlag()
                            End If
                            If pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txt.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBox).RemoveErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txtHint.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxHint).RemoveErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txtNum.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxNum).RemoveErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txtMask.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxMask).RemoveErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = dtP.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), HisabSys.Controls.DateTimePicker).RemoveErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = cbo.GetType.ToString Then
                                With CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), CboBox)
                                    .RemoveErrFlag()
                                    .RemoveTooltip()
                                End With
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = cboStr.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxDt).RemoveErrFlag()
                            End If
                        Next
                    Next

                Next
            Next

        End Sub
        ''' <summary>
        ''' Uses the same four-level walk as cancelRequiredVarsCheck but calls ResetErrFlag, and
        ''' covers six exact types; CboBox and Cbo are not among them. PerformAdd and PerformEdit
        ''' run it when entering their modes.
        ''' </summary>
        Private Sub ResetRequiredVarsCheck(ByVal pForm As Form)
            If pForm Is Nothing Then Exit Sub
            Dim txt As New TxtBox
            Dim txtHint As New TxtBoxHint
            Dim txtNum As New TxtBoxNum
            Dim txtMask As New TxtBoxMask
            Dim dtP As New HisabSys.Controls.DateTimePicker
            Dim cboStr As New TxtBoxDt

            For p1 As Integer = 0 To pForm.Controls.Count - 1
                If pForm.Controls(p1).GetType.ToString = txt.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBox).ResetErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = txtHint.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxHint).ResetErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = txtNum.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxNum).ResetErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = txtMask.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxMask).ResetErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = dtP.GetType.ToString Then
                    CType(pForm.Controls(p1), HisabSys.Controls.DateTimePicker).ResetErrFlag()
                ElseIf pForm.Controls(p1).GetType.ToString = cboStr.GetType.ToString Then
                    CType(pForm.Controls(p1), TxtBoxDt).ResetErrFlag()
                End If

                For p2 As Integer = 0 To pForm.Controls(p1).Controls.Count - 1
                    If pForm.Controls(p1).Controls(p2).GetType.ToString = txt.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBox).ResetErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = txtHint.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxHint).ResetErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = txtNum.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxNum).ResetErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = txtMask.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxMask).ResetErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = dtP.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), HisabSys.Controls.DateTimePicker).ResetErrFlag()
                    ElseIf pForm.Controls(p1).Controls(p2).GetType.ToString = cboStr.GetType.ToString Then
                        CType(pForm.Controls(p1).Controls(p2), TxtBoxDt).ResetErrFlag()
                    End If

                    For p3 As Integer = 0 To pForm.Controls(p1).Controls(p2).Controls.Count - 1
                        If pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txt.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBox).ResetErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txtHint.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxHint).ResetErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txtNum.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxNum).ResetErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = txtMask.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxMask).ResetErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = dtP.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), HisabSys.Controls.DateTimePicker).ResetErrFlag()
                        ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).GetType.ToString = cboStr.GetType.ToString Then
                            CType(pForm.Controls(p1).Controls(p2).Controls(p3), TxtBoxDt).ResetErrFlag()
                        End If

                        For p4 As Integer = 0 To pForm.Controls(p1).Controls(p2).Controls(p3).Controls.Count - 1
                            If pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txt.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBox).ResetErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txtHint.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxHint).ResetErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txtNum.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxNum).ResetErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = txtMask.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxMask).ResetErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = dtP.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), HisabSys.Controls.DateTimePicker).ResetErrFlag()
                            ElseIf pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4).GetType.ToString = cboStr.GetType.ToString Then
                                CType(pForm.Controls(p1).Controls(p2).Controls(p3).Controls(p4), TxtBoxDt).ResetErrFlag()
                            End If
                        Next
                    Next

                Next
            Next

        End Sub

        ''' <summary>
        ''' Serves both the delete button and the Esc proxy. In neutral it deletes; otherwise it
        ''' cancels the current add or edit.
        ''' </summary>
        Private Sub Delete()
            If editmode = False And addmode = False Then
                Me.PerformDel()
            Else
                Me.PerformCancel()
            End If
        End Sub

        ''' <summary>
        ''' Stored as Object and cast back on read. These are the controls focused at the end of
        ''' PerformAdd and PerformEdit when set.
        ''' </summary>
        Private FocusForAdd_v As Object = Nothing
        Private FocusForEdit_v As Object = Nothing

        <DefaultValue(GetType(Control), "Nothing")>
        Public Property FocusForAdd As Control
            Get
                Return CType(FocusForAdd_v, Control)
            End Get
            Set(value As Control)
                FocusForAdd_v = value
            End Set
        End Property
        <DefaultValue(GetType(Control), "Nothing")>
        Public Property FocusForEdit As Control
            Get
                Return CType(FocusForEdit_v, Control)
            End Get
            Set(value As Control)
                FocusForEdit_v = value
            End Set
        End Property


        Private StatusBarText_v As String = "Ready"
        <DefaultValue("Ready")>
        Public Property StatusBarText As String
            Get
                Return StatusBarText_v
            End Get
            Set(value As String)
                ' An empty value is replaced by "Ready", so the text is never empty after a set.
                If value.Length <= 0 Then value = "Ready"
                StatusBarText_v = value
            End Set
        End Property


        Public Sub PerformAdd()
            ' Works only in neutral; BeforeAdd with Cancel set stops it before anything changes.
            If editmode = False And addmode = False Then
                Dim ev As New System.ComponentModel.CancelEventArgs
                OnBeforeAdd(ev)
                If ev.Cancel = False Then
                    ' The mode switches before the defaults are written, so ReadyToMode has
                    ' already pushed add mode into the controls when their values are set.
                    setMode(eAemStatus.ClickAdd)
                    ResetRequiredVarsCheck(myForm)
                    ' The Esc hint appears only when CancelByEsc is on, matching whether the proxy
                    ' cancel button is installed on the next line.
                    Me.StatusBarText = "Adding data" & CStr(IIf(CancelByEsc, ", Press ESC to cancel", "")) & " ..."
                    ' With CancelByEsc off, this puts the saved cancel button back instead of
                    ' installing the proxy.
                    setCancelButton(CancelByEsc)
                    If Me.RecNavigator IsNot Nothing Then
                        Me.RecNavigator.ReadyOnAdd()
                    End If
                    If Me.RecStrNavigator IsNot Nothing Then
                        Me.RecStrNavigator.ReadyOnAdd()
                    End If
                    ' Defaults are written after the navigators' ReadyOnAdd, so they are the last
                    ' values this method puts into the controls.
                    Recursive_DefaultValuesOnAdd(myForm)
                    Dim ev2 As New System.ComponentModel.CancelEventArgs
                    OnAddEditChange(ev2)
                    ' Cancel from OnAddEdit only skips hiding the close box and setting focus; the
                    ' form stays in add mode.
                    If ev2.Cancel = False Then
                        Me.HideFormCloseBox(True)
                        If FocusForAdd IsNot Nothing Then FocusForAdd.Focus()
                    End If

                End If
            End If
        End Sub
        Private Sub Add()
            If editmode = False And addmode = False Then
                Me.PerformAdd()
            End If
        End Sub


        ''' <summary>
        ''' Walks only visible controls, so the children of a hidden container get no defaults. Only
        ''' these ten exact types (GetType Is, no subclasses) are passed on. Any other control,
        ''' including TxtBoxMYr and Switch, is searched for children instead.
        ''' </summary>
        Private Sub Recursive_DefaultValuesOnAdd(ByVal aForm As Form)
            If aForm IsNot Nothing Then
                For Each c As Control In aForm.Controls
                    If TypeOf c Is Label Then
                        'do nothing
                    Else
                        If c.Visible = False Then Continue For
                        If c.GetType Is GetType(TxtBox) Or c.GetType Is GetType(TxtBoxHint) Or c.GetType Is GetType(TxtBoxMask) Or c.GetType Is GetType(TxtBoxNum) Or c.GetType Is GetType(HisabSys.Controls.DateTimePicker) Or c.GetType Is GetType(MonthYrPicker) Or c.GetType Is GetType(TxtBoxDt) Or c.GetType Is GetType(CboBox) Or c.GetType Is GetType(Cbo) Or c.GetType Is GetType(ChkBox) Then
                            SetDefaultValuesOnAdd(c)
                        Else
                            RecursiveChild_DefaultValuesOnAdd(c)
                        End If
                    End If
                Next
            End If
        End Sub
        Private Sub RecursiveChild_DefaultValuesOnAdd(ByVal n As Control)
            For Each c As Control In n.Controls
                If TypeOf c Is Label Then
                    'do nothing
                Else
                    If c.Visible = False Then Continue For
                    If c.GetType Is GetType(TxtBox) Or c.GetType Is GetType(TxtBoxHint) Or c.GetType Is GetType(TxtBoxMask) Or c.GetType Is GetType(TxtBoxNum) Or c.GetType Is GetType(HisabSys.Controls.DateTimePicker) Or c.GetType Is GetType(MonthYrPicker) Or c.GetType Is GetType(TxtBoxDt) Or c.GetType Is GetType(CboBox) Or c.GetType Is GetType(Cbo) Or c.GetType Is GetType(ChkBox) Then
                        SetDefaultValuesOnAdd(c)
                    Else
                        RecursiveChild_DefaultValuesOnAdd(c)
                    End If
                End If
            Next
        End Sub

        Private Sub SetDefaultValuesOnAdd(ByVal p As Control)
            Dim ppp() As Object = {p}
            Try

                ' Defaults apply only when AEM.Support is Support or AddOnlySupport. Members are
                ' reached by late binding through the Object array.
                If ppp(0).AEM.Support = eAEMSupport.Support Or ppp(0).AEM.Support = eAEMSupport.AddOnlySupport Then
                    If ppp(0).GetType Is GetType(TxtBox) Or ppp(0).GetType Is GetType(TxtBoxHint) Or ppp(0).GetType Is GetType(TxtBoxMask) Or ppp(0).GetType Is GetType(TxtBoxNum) Then
                        ppp(0).Text = ppp(0).DefaultValue
                    ElseIf ppp(0).GetType Is GetType(HisabSys.Controls.DateTimePicker) Then
                        With CType(ppp(0), HisabSys.Controls.DateTimePicker)
                            ' Default uses Default_dt, and Now uses the current time. Any uses the
                            ' control's own DefaultValue unless that value equals Date.MinValue,
                            ' in which case it falls back to Default_dt. Null writes
                            ' Date.MinValue.
                            Select Case .DefaultValueBy
                                Case eDefaDateValueBy.Default
                                    .Value = Default_dt
                                Case eDefaDateValueBy.Now
                                    .Value = Date.Now
                                Case eDefaDateValueBy.Any
                                    If Date.Compare(.DefaultValue, Date.MinValue) = 0 Then
                                        .Value = Default_dt
                                    Else
                                        .Value = .DefaultValue
                                    End If
                                Case eDefaDateValueBy.Null
                                    .Value = Date.MinValue
                            End Select
                        End With
                    ElseIf ppp(0).GetType Is GetType(MonthYrPicker) Then
                        With CType(ppp(0), MonthYrPicker)
                            Select Case .DefaultValueBy
                                Case eDefaDateValueBy.Default
                                    Dim aa As Date = Default_dt
                                    ' Month-year values are cut to the first day of the month. For
                                    ' example, a date on the 17th becomes the 1st of the same
                                    ' month and year.
                                    .Value = New Date(aa.Year, aa.Month, 1)
                                Case eDefaDateValueBy.Now
                                    Dim aa As Date = Date.Now
                                    .Value = New Date(aa.Year, aa.Month, 1)
                                Case eDefaDateValueBy.Any
                                    Dim aa As Date = .DefaultValue
                                    If Date.Compare(aa, Date.MinValue) = 0 Then
                                        aa = Default_dt
                                    End If
                                    .Value = New Date(aa.Year, aa.Month, 1)
                                Case eDefaDateValueBy.Null
                                    .Value = Date.MinValue
                            End Select
                        End With
                    ElseIf ppp(0).GetType Is GetType(TxtBoxDt) Then
                        With CType(ppp(0), TxtBoxDt)
                            Select Case .DefaultValueBy
                                Case eDefaDateValueBy.Default
                                    .Value = Default_dt
                                Case eDefaDateValueBy.Now
                                    .Value = Date.Now
                                Case eDefaDateValueBy.Any
                                    If Date.Compare(.DefaultValue, Date.MinValue) = 0 Then
                                        .Value = Default_dt
                                    Else
                                        .Value = .DefaultValue
                                    End If
                                Case eDefaDateValueBy.Null
                                    ' Null here assigns Nothing rather than Date.MinValue.
                                    .Value = Nothing
                            End Select
                        End With
                    ElseIf ppp(0).GetType Is GetType(TxtBoxMYr) Then
                        With CType(ppp(0), TxtBoxMYr)
                            Select Case .DefaultValueBy
                                Case eDefaDateValueBy.Default
                                    Dim aa As Date = Default_dt
                                    .Value = New Date(aa.Year, aa.Month, 1)
                                Case eDefaDateValueBy.Now
                                    Dim aa As Date = Date.Now
                                    .Value = New Date(aa.Year, aa.Month, 1)
                                Case eDefaDateValueBy.Any
                                    Dim aa As Date = .DefaultValue
                                    If Date.Compare(aa, Date.MinValue) = 0 Then
                                        aa = Default_dt
                                    End If
                                    .Value = New Date(aa.Year, aa.Month, 1)
                                Case eDefaDateValueBy.Null
                                    .Value = Nothing
                            End Select
                        End With
                    ElseIf ppp(0).GetType Is GetType(CboBox) Then
                        ' The default index is applied only when it is not past the last item.
                        ' With three items, 2 is set and 3 is skipped. A negative default passes
                        ' this check.
                        If ppp(0).Items.Count - 1 >= ppp(0).DefaultValue Then
                            ppp(0).SelectedIndex = ppp(0).DefaultValue
                        End If
                    ElseIf ppp(0).GetType Is GetType(Cbo) Then
                        CType(ppp(0), Cbo).putDefaultIndex()
                        CType(ppp(0), Cbo).HintTextManually()
                    ElseIf ppp(0).GetType Is GetType(ChkBox) Then
                        ' The check box takes its DefaultValue through late binding, converted to
                        ' Boolean on assignment.
                        ppp(0).Checked = ppp(0).DefaultValue
                    End If
                End If
            Catch ex As Exception
                ' An exception is shown to the user and ends only this control's defaults; the
                ' walk carries on with the next control.
                MessageBox.Show(ex.Message)
            End Try


        End Sub


        ''' <summary>
        ''' Like PerformAdd, but with no defaults and no navigator calls. Cancel from OnAddEdit is
        ''' not read here, so the close box is hidden and focus moves regardless.
        ''' </summary>
        Public Sub PerformEdit()
            If editmode = False And addmode = False Then
                Dim ev As New System.ComponentModel.CancelEventArgs
                OnBeforeEdit(ev)
                If ev.Cancel = False Then
                    setMode(eAemStatus.ClickEdit)
                    ResetRequiredVarsCheck(myForm)
                    Me.StatusBarText = "Editing data" & CStr(IIf(CancelByEsc, ", Press ESC to cancel", "")) & " ..."
                    setCancelButton(CancelByEsc)
                    Dim ev2 As New System.ComponentModel.CancelEventArgs
                    OnAddEditChange(ev2)
                    Me.HideFormCloseBox(True)
                    If FocusForEdit IsNot Nothing Then FocusForEdit.Focus()
                End If
            End If
        End Sub
        Public Sub PerformEditedSave()
            ' Only in edit state (not add). BeforeSave and then OnEditSave can cancel. If neither
            ' does, the form returns to neutral and the cancel button and close box are restored.
            ' The navigators are not touched.
            If editmode = True And addmode = False Then
                Dim ev As New System.ComponentModel.CancelEventArgs
                OnBeforeSave(ev)
                If ev.Cancel = False Then
                    Dim ev2 As New System.ComponentModel.CancelEventArgs
                    OnEditSaveChange(ev2)
                    If ev2.Cancel = False Then
                        setMode(eAemStatus.NormalNutral)
                        Me.StatusBarText = "Edited data saved successfully"
                        Me.setCancelButton(False)
                        Me.HideFormCloseBox(False)
                    End If
                End If
            End If
        End Sub
        Public Sub PerformAddedSave()
            ' Only in add state. After OnAddSave passes, the navigators run GoAfterAdd while the
            ' form is still in add mode, and only then does the form return to neutral.
            If editmode = True And addmode = True Then
                Dim ev As New System.ComponentModel.CancelEventArgs
                OnBeforeSave(ev)
                If ev.Cancel = False Then
                    Dim ev2 As New System.ComponentModel.CancelEventArgs
                    OnAddSaveChange(ev2)
                    If ev2.Cancel = False Then
                        If Me.RecNavigator IsNot Nothing Then
                            Me.RecNavigator.GoAfterAdd()
                        End If
                        If Me.RecStrNavigator IsNot Nothing Then
                            Me.RecStrNavigator.GoAfterAdd()
                        End If
                        setMode(eAemStatus.NormalNutral)
                        Me.StatusBarText = "Added data saved successfully"
                        Me.setCancelButton(False)
                        Me.HideFormCloseBox(False)
                    End If

                End If
            End If
        End Sub
        ''' <summary>
        ''' The edit button toggles. In neutral it starts editing. Because its text becomes the save
        ''' caption in both add and edit mode, the next click saves whichever of the two is active.
        ''' </summary>
        Private Sub Edit()
            If editmode = False And addmode = False Then
                Me.PerformEdit()
            ElseIf editmode = True And addmode = False Then
                Me.PerformEditedSave()
            ElseIf editmode = True And addmode = True Then
                Me.PerformAddedSave()
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Raised by setMode only after a real status change, carrying the new status and both
        ''' flags.
        ''' </summary>
        Public Event AfterModeChange(ByVal sender As Object, ByVal ByVale As AemModeChangeArges)
        Protected Overridable Sub OnAfterModeChange(ByVal e As AemModeChangeArges)
            RaiseEvent AfterModeChange(Me, e)
        End Sub

        ''' <summary>
        ''' Each Before event is raised first: a handler that sets Cancel stops the operation before
        ''' the mode or controls change.
        ''' </summary>
        Public Event BeforeAdd As CancelEventHandler
        Protected Overridable Sub OnBeforeAdd(ByVal e As CancelEventArgs)
            RaiseEvent BeforeAdd(Me, e)
        End Sub
        Public Event BeforeEdit As CancelEventHandler
        Protected Overridable Sub OnBeforeEdit(ByVal e As CancelEventArgs)
            RaiseEvent BeforeEdit(Me, e)
        End Sub
        ''' <summary>
        ''' Shared by PerformEditedSave and PerformAddedSave, so a handler tells the two apart
        ''' through the addmode flag.
        ''' </summary>
        Public Event BeforeSave As CancelEventHandler
        Protected Overridable Sub OnBeforeSave(ByVal e As CancelEventArgs)
            RaiseEvent BeforeSave(Me, e)
        End Sub
        ''' <summary>
        ''' Raised after BeforeSave passes in edit mode; setting Cancel here keeps the form in edit
        ''' mode.
        ''' </summary>
        Public Event OnEditSave As CancelEventHandler
        Protected Overridable Sub OnEditSaveChange(ByVal e As CancelEventArgs)
            RaiseEvent OnEditSave(Me, e)
        End Sub
        ''' <summary>
        ''' Raised after BeforeSave passes in add mode; setting Cancel here keeps the form in add
        ''' mode and leaves the navigators unmoved.
        ''' </summary>
        Public Event OnAddSave As CancelEventHandler
        Protected Overridable Sub OnAddSaveChange(ByVal e As CancelEventArgs)
            RaiseEvent OnAddSave(Me, e)
        End Sub
        ''' <summary>
        ''' Raised by both PerformAdd and PerformEdit after the mode has changed and, when adding,
        ''' after the defaults are written.
        ''' </summary>
        Public Event OnAddEdit As CancelEventHandler
        Protected Overridable Sub OnAddEditChange(ByVal e As CancelEventArgs)
            RaiseEvent OnAddEdit(Me, e)
        End Sub

        Public Event BeforeCancel As CancelEventHandler
        Protected Overridable Sub OnBeforeCancel(ByVal e As CancelEventArgs)
            RaiseEvent BeforeCancel(Me, e)
        End Sub
        ''' <summary>
        ''' Cancel set here stops the value restore and the return to neutral, although the close
        ''' box has already been restored.
        ''' </summary>
        Public Event OnCancel As CancelEventHandler
        Protected Overridable Sub OnCancelChange(ByVal e As CancelEventArgs)
            RaiseEvent OnCancel(Me, e)
        End Sub

        Public Event BeforeDel As CancelEventHandler
        Protected Overridable Sub OnBeforeDel(ByVal e As CancelEventArgs)
            RaiseEvent BeforeDel(Me, e)
        End Sub
        ''' <summary>
        ''' Cancel set here stops the navigator movement and AfterDel.
        ''' </summary>
        Public Event OnDel As CancelEventHandler
        Protected Overridable Sub OnDelChange(ByVal e As CancelEventArgs)
            RaiseEvent OnDel(Me, e)
        End Sub
        ''' <summary>
        ''' Raised last; its Cancel value is not read.
        ''' </summary>
        Public Event AfterDel As CancelEventHandler
        Protected Overridable Sub OnAfterDel(ByVal e As CancelEventArgs)
            RaiseEvent AfterDel(Me, e)
        End Sub


        ''' <summary>
        ''' Raised once for each registered navigator, right after that navigator's
        ''' ReadyDataOnCancel.
        ''' </summary>
        Public Event AfterReadyDataOnCancel As CancelEventHandler
        Protected Overridable Sub OnAfterReadyDataOnCancel(ByVal e As CancelEventArgs)
            RaiseEvent AfterReadyDataOnCancel(Me, e)
        End Sub

#Region "Ready To Mode"

        ''' <summary>
        ''' Does nothing until setNutralMode has supplied a form.
        ''' </summary>
        Private Sub ReadyToMode()
            If myForm Is Nothing Then
            Else
                readyButtons()
                Recursive_EnabDisabControls(myForm)
            End If
        End Sub

#Region "Recall Old values"
        ''' <summary>
        ''' Restores values on visible controls only, and a supported control's own children are not
        ''' visited.
        ''' </summary>
        Private Sub Recursive_RecallOldVales(ByVal aForm As Form)
            If aForm IsNot Nothing Then
                For Each c As Control In aForm.Controls
                    If TypeOf c Is Label Then
                        'do nothing
                    Else
                        If c.Visible = False Then Continue For
                        If Libs.IsAEMSupportedControl(c) Then
                            RecallOldVales(c)
                        Else
                            RecursiveChild_RecallOldVales(c)
                        End If
                    End If
                Next
            End If
        End Sub
        Private Sub RecursiveChild_RecallOldVales(ByVal n As Control)
            For Each c As Control In n.Controls
                If TypeOf c Is Label Then
                    'do nothing
                Else
                    If c.Visible = False Then Continue For
                    If Libs.IsAEMSupportedControl(c) Then
                        RecallOldVales(c)
                    Else
                        RecursiveChild_RecallOldVales(c)
                    End If
                End If
            Next
        End Sub

        Private Sub RecallOldVales(ByVal p As Control)
            Dim ppp() As Object = {p}  'the control who has set a AEM layer on AEM lib
            Try
                ' Restores only controls marked Support or AddOnlySupport, and only the nine types
                ' with a branch below. Other supported types, such as MonthYrPicker, have no
                ' branch here.
                If ppp(0).AEM.Support = eAEMSupport.Support Or ppp(0).AEM.Support = eAEMSupport.AddOnlySupport Then
                    If ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.txtBox) Then
                        ppp(0).Text = ppp(0).oldValue
                    ElseIf ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.txtBoxHint) Then
                        ppp(0).Text = ppp(0).oldValue
                    ElseIf ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.txtBoxMask) Then
                        ppp(0).Text = ppp(0).oldValue
                    ElseIf ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.txtBoxNum) Then
                        ppp(0).Text = ppp(0).oldValue
                    ElseIf ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.cboBox) Then
                        ' The combo boxes get the saved index and then also run their own
                        ' RestoreOldValue.
                        ppp(0).SelectedIndex = ppp(0).oldValue
                        CType(ppp(0), CboBox).RestoreOldValue()
                    ElseIf ppp(0).GetType Is GetType(HisabSys.Controls.DateTimePicker) Then
                        ppp(0).Value = ppp(0).oldValue
                    ElseIf ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.chkBox) Then
                        ppp(0).Checked = ppp(0).oldValue
                        ' Check boxes and switches also write the restored value back to their
                        ' data source immediately, through their first binding.
                        Libs.SetCurValueToDatasource(ppp(0))
                    ElseIf ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.switch) Then
                        ppp(0).CheckedState = ppp(0).oldValue
                        Libs.SetCurValueToDatasource(ppp(0))
                    ElseIf ppp(0).GetType Is Libs.GetTypeOfAEM(eAEMControl.cbo) Then
                        ppp(0).SelectedIndex = ppp(0).oldValue
                        CType(ppp(0), Cbo).RestoreOldValue()
                    End If
                End If
            Catch ex As Exception

            End Try
        End Sub
#End Region

#Region "RecEnableDisable"
        ''' <summary>
        ''' Pushes the current mode into visible top-level controls. A supported control first has
        ''' its AEM.Support rewritten from GetAEMSupport, which gives NoSupport if reading failed.
        ''' Any control with a non-Nothing Tag goes to SetEnabDisabControls and its children are not
        ''' visited, even when the tag is not a Label marker. Only untagged, unsupported controls
        ''' are searched further.
        ''' </summary>
        Private Sub Recursive_EnabDisabControls(ByVal aForm As Form)
            If aForm IsNot Nothing Then
                For Each c As Control In aForm.Controls
                    If TypeOf c Is Label Then
                        'do nothing
                    Else
                        If c.Visible = False Then Continue For
                        If Libs.IsAEMSupportedControl(c) Then
                            Dim ppp() As Object = {c}
                            ppp(0).AEM.Support = Libs.GetAEMSupport(c)
                            SetEnabDisabControls(c)
                        ElseIf Not c.Tag Is Nothing Then
                            SetEnabDisabControls(c)
                        Else
                            RecursiveChild_EnabDisabControls(c)
                        End If
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' Same as the form-level walk, except that hidden children are not skipped.
        ''' </summary>
        Private Sub RecursiveChild_EnabDisabControls(ByVal n As Control)
            For Each c As Control In n.Controls
                If TypeOf c Is Label Then
                    'do nothing
                Else
                    If Libs.IsAEMSupportedControl(c) Then
                        Dim ppp() As Object = {c}
                        ppp(0).AEM.Support = Libs.GetAEMSupport(c)
                        SetEnabDisabControls(c)
                    ElseIf Not c.Tag Is Nothing Then
                        SetEnabDisabControls(c)
                    Else
                        RecursiveChild_EnabDisabControls(c)
                    End If
                End If
            Next
        End Sub

        Private Sub SetEnabDisabControls(ByVal p As Control)

            If IsDBNull(p) Then Exit Sub
            If Libs.IsAEMSupportedControl(p) Then
                Dim ppp() As Object = {p}
                ' Supported controls receive both flags through their own late-bound setMode.
                ppp(0).setMode(editmode, addmode)
            ElseIf Not p.Tag Is Nothing Then
                ' Other controls are affected only when their Tag is a Label named "AEM" or
                ' "AEM-", as set by setTag and setTagInvert.
                If p.Tag.GetType Is GetType(Label) Then
                    If p.Tag.Name.ToString = tagText Or p.Tag.Name.ToString = tagTextInvert Then
                        setModeToNonSupported(editmode, addmode, p)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' bEnable True means add or edit mode. An "AEM" tag enables the control in that case and
        ''' disables it in neutral; "AEM-" does the reverse. For example, an "AEM-" control is
        ''' disabled while adding.
        ''' </summary>
        Private Sub mkEdByTag(ByRef o As Object, ByVal bEnable As Boolean)
            If oLIB.ContainerC.isContainer(o) Then
                ' A container itself stays enabled, and the change is applied to all its children
                ' through oLIB.ContainerC.
                o.Enabled = True
                If o.Tag.Name.ToString = tagText Then
                    If bEnable Then
                        oLIB.ContainerC.EnableAll(o)
                    Else
                        oLIB.ContainerC.DisableAll(o)
                    End If
                Else
                    If bEnable Then
                        oLIB.ContainerC.DisableAll(o)
                    Else
                        oLIB.ContainerC.EnableAll(o)
                    End If
                End If
            Else
                ' Text boxes are recognised by "TextBox" in their type name. With
                ' ApplyTagTxtBoxDisable set, they are enabled or disabled like other controls.
                ' Otherwise they keep Enabled True and only ReadOnly follows the mode.
                If o.GetType.ToString.Contains("TextBox") Then
                    If ApplyTagTxtBoxDisable = True Then
                        If o.Tag.Name.ToString = tagText Then
                            o.Enabled = bEnable
                        Else
                            o.Enabled = Not bEnable
                        End If
                    Else
                        Dim tmp As New TextBox
                        tmp = CType(o, TextBox)
                        If o.Tag.Name.ToString = tagText Then
                            o.Enabled = True
                            tmp.ReadOnly = Not bEnable
                        Else
                            o.Enabled = True
                            tmp.ReadOnly = bEnable
                        End If
                    End If
                Else
                    If o.Tag.Name.ToString = tagText Then
                        o.Enabled = bEnable
                    Else
                        o.Enabled = Not bEnable
                    End If
                End If

            End If
        End Sub
        ''' <summary>
        ''' Acts only once the status is something other than NoSupport, that is after
        ''' setNutralMode. In neutral it passes False, and in add or edit it passes True, and
        ''' mkEdByTag turns that into enable or disable per tag.
        ''' </summary>
        Private Sub setModeToNonSupported(ByVal edtM As Boolean, ByVal addM As Boolean, ByRef o As Object)
            If AddEditModeSupport Then
                If edtM = False And addM = False Then
                    mkEdByTag(o, False)
                ElseIf edtM = True And addM = True Then
                    mkEdByTag(o, True)
                ElseIf edtM = True And addM = False Then
                    mkEdByTag(o, True)
                Else
                    If AddEditModeSupport Then
                        mkEdByTag(o, False)
                    Else
                        mkEdByTag(o, True)
                    End If
                End If
            End If
        End Sub
#End Region

#End Region


#Region "Tag Delcaration"
        <Description("This AEM Tag Text is used to give Invert AEM support on non TxtBox controls.")>
        Public ReadOnly Property tagTextInvert() As String
            Get
                ' Appends "-" to tagText, giving "AEM-", the marker for inverted behaviour.
                Return tagText & "-"
            End Get
        End Property
        <Category("Soldalix")>
        <Description("This AEM Tag Text is used to give AEM support on non TxtBox controls.")>
        Public ReadOnly Property tagText() As String
            Get
                Return "AEM"
            End Get
        End Property


        ''' <summary>
        ''' Marks a non-supported control for mode handling by replacing its Tag with a new Label
        ''' whose Name and Text are "AEM"; only the Name is read later. Supported controls are left
        ''' unchanged. An argument that is not a Control makes the CType throw.
        ''' </summary>
        <Category("Soldalix")>
        <Description("Sets a AEM Tag on non txtBoxAdv control")>
        Public Sub setTag(ByRef o As Object)
            If Libs.IsAEMSupportedControl(CType(o, Control)) = False Then
                o.Tag = New Label
                With o.Tag
                    .Name = tagText
                    .Text = tagText
                End With
            End If
        End Sub
        ''' <summary>
        ''' Same as setTag, but with "AEM-", so the control is enabled in neutral and disabled while
        ''' adding or editing.
        ''' </summary>
        Public Sub setTagInvert(ByRef o As Object)
            If Libs.IsAEMSupportedControl(CType(o, Control)) = False Then
                o.Tag = New Label
                With o.Tag
                    .Name = tagTextInvert
                    .Text = tagTextInvert
                End With
            End If
        End Sub

#End Region

        Private WithEvents myAddBtn_v As Button
        <Category("Soldalix")>
        <Browsable(False)>
        Public ReadOnly Property myAddBtn As Button
            Get
                Return myAddBtn_v
            End Get
        End Property
        Private WithEvents myEditBtn_v As Button
        <Category("Soldalix")>
        <Browsable(False)>
        Public ReadOnly Property myEditBtn As Button
            Get
                Return myEditBtn_v
            End Get
        End Property
        Private WithEvents myDelBtn_v As Button
        <Category("Soldalix")>
        <Browsable(False)>
        Public ReadOnly Property myDelBtn As Button
            Get
                Return myDelBtn_v
            End Get
        End Property
        ''' <summary>
        ''' The quit fields are not WithEvents. This component only changes the quit button's
        ''' visibility, Enabled state and, for a plain Button, its color.
        ''' </summary>
        Private myQuitBtn_v As Button
        <Category("Soldalix")>
        <Browsable(False)>
        Public ReadOnly Property myQuitBtn As Button
            Get
                Return myQuitBtn_v
            End Get
        End Property

        Private WithEvents myAddBtnADV_v As CButton
        <Category("Soldalix")>
        <Browsable(False)>
        Public ReadOnly Property myAddBtnADV As CButton
            Get
                Return myAddBtnADV_v
            End Get
        End Property
        Private WithEvents myEditBtnADV_v As CButton
        <Category("Soldalix")>
        <Browsable(False)>
        Private ReadOnly Property myEditBtnADV As CButton
            Get
                Return myEditBtnADV_v
            End Get
        End Property
        Private WithEvents myDelBtnADV_v As CButton
        <Category("Soldalix")>
        <Browsable(False)>
        Private ReadOnly Property myDelBtnADV As CButton
            Get
                Return myDelBtnADV_v
            End Get
        End Property
        Private myQuitBtnADV_v As CButton
        <Category("Soldalix")>
        <Browsable(False)>
        Private ReadOnly Property myQuitBtnADV As CButton
            Get
                Return myQuitBtnADV_v
            End Get
        End Property

        ''' <summary>
        ''' Add ignores clicks outside neutral; readyButtons also disables the add button in those
        ''' modes.
        ''' </summary>
        Private Sub myAddBtnADV_v_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myAddBtnADV_v.Click
            Me.Add()
        End Sub
        ''' <summary>
        ''' Edit decides between starting an edit and saving from the current flags.
        ''' </summary>
        Private Sub myEditBtnADV_v_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myEditBtnADV_v.Click
            Me.Edit()
        End Sub
        ''' <summary>
        ''' Delete either deletes or cancels, depending on the current mode.
        ''' </summary>
        Private Sub myDelBtnADV_v_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myDelBtnADV_v.Click
            Me.Delete()
        End Sub

        Private WithEvents myAddBtnX_v As xButton
        <Category("Soldalix")>
        <Browsable(False)>
        Public ReadOnly Property myAddBtnX As xButton
            Get
                Return myAddBtnX_v
            End Get
        End Property
        Private WithEvents myEditBtnX_v As xButton
        <Category("Soldalix")>
        <Browsable(False)>
        Private ReadOnly Property myEditBtnX As xButton
            Get
                Return myEditBtnX_v
            End Get
        End Property
        Private WithEvents myDelBtnX_v As xButton
        <Category("Soldalix")>
        <Browsable(False)>
        Private ReadOnly Property myDelBtnX As xButton
            Get
                Return myDelBtnX_v
            End Get
        End Property
        Private myQuitBtnX_v As xButton
        <Category("Soldalix")>
        <Browsable(False)>
        Private ReadOnly Property myQuitBtnX As xButton
            Get
                Return myQuitBtnX_v
            End Get
        End Property
        ''' <summary>
        ''' The xButton handlers route clicks the same way as the CButton ones.
        ''' </summary>
        Private Sub myAddBtnX_v_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myAddBtnX_v.Click
            Me.Add()
        End Sub
        Private Sub myEditBtnX_v_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myEditBtnX_v.Click
            Me.Edit()
        End Sub
        Private Sub myDelBtnX_v_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myDelBtnX_v.Click
            Me.Delete()
        End Sub

        ''' <summary>
        ''' Never placed on the form. It only serves as the form's CancelButton during add or edit;
        ''' see setCancelButton.
        ''' </summary>
        Private WithEvents CancelProxyBTN As New Button

        ''' <summary>
        ''' Reached when the proxy is clicked as the form's cancel button; in add or edit mode,
        ''' Delete cancels.
        ''' </summary>
        Private Sub CancelProxyBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelProxyBTN.Click
            Me.Delete()
        End Sub

    End Class

End Namespace
