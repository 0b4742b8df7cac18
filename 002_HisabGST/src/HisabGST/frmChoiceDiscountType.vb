' Offers four discount types as radio buttons and reports the pick as 1 to 4 through myChoice. The
' first button is preselected on load, and Enter or OK closes the form. The checked button is
' copied into the field only when the form is disposed, so myChoice keeps its earlier value until
' then.
Namespace HisabGST
Public Class frmChoiceDiscountType
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' If no button is checked at disposal, this stays 0 or whatever the setter last stored.
    ''' </summary>
    Private _myChoice As Integer = 0
    Public Property myChoice() As Integer
        Get
            Return _myChoice

        End Get

        Set(ByVal value As Integer)
            _myChoice = value
        End Set
    End Property

    Private Sub frmChoiceDiscountType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' KeyPreview lets the form's KeyPress handler see Enter even while a radio button has
            ' focus.
            Me.KeyPreview = True
            ' With OK as the cancel button, Escape also clicks OK and closes the form.
            Me.CancelButton = btnOK

            Me.RadioButton1.Checked = True
            Me.RadioButton1.Focus()


        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub


    Private Sub frmChoiceDiscountType_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If Me.RadioButton1.Checked = True Then
                _myChoice = 1

            End If

            If Me.RadioButton2.Checked = True Then
                _myChoice = 2
            End If

            If Me.RadioButton3.Checked = True Then
                _myChoice = 3
            End If

            If Me.RadioButton4.Checked = True Then
                _myChoice = 4
            End If

        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try

    End Sub

    Private Sub frmChoiceDiscountType_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then
                Me.Close()
            End If
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
End Namespace
