' Lets the user pick one of two discount options, exposed as an integer. The form opens with the
' first radio button checked, and Enter, Escape or the OK button closes it. The selection is
' copied into myChoice only when the form is disposed, so callers should read myChoice after
' disposal.
Namespace HisabGST
Public Class frmChoiceItemDiscountType
    Inherits HisabSys.oFormBase

    ''' <summary>
    ''' Stays 0 until disposal, then becomes 1 or 2 from whichever radio button is checked at that
    ''' moment.
    ''' </summary>
    Dim _myChoice As Integer = 0

#Region "Properties"
    Public Property myChoice() As Integer
        Get
            Return _myChoice
        End Get
        Set(ByVal value As Integer)
            Me._myChoice = value
        End Set
    End Property
#End Region

    Private Sub frmChoiceItemDiscountType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' KeyPreview sends Enter to the form's KeyPress handler even while a radio button has
            ' focus.
            Me.KeyPreview = True
            ' Makes Escape act like OK, so cancelling still records a choice.
            Me.CancelButton = btnOK
            RadioButton1.Checked = True
            RadioButton1.Focus()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmChoiceItemDiscountType_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            ' Read on disposal rather than in btnOK_Click, so the selection is captured however
            ' the form was closed.
            If RadioButton1.Checked Then Me._myChoice = 1
            If RadioButton2.Checked Then Me._myChoice = 2
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub frmChoiceItemDiscountType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then Me.Close()
        Catch ex As Exception
            HisabError.clsCommon.ShowError(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
End Namespace
