Namespace HisabSys.Controls
Partial Class TxtBox
    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If saveIcon IsNot Nothing Then
                saveIcon.Dispose()
            End If
            If showReqIcon IsNot Nothing Then
                showReqIcon.Dispose()
            End If
            If tipLabel IsNot Nothing Then
                tipLabel.Dispose()
            End If
        End If

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TxtBox))
        Me.erpError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.erpRequired = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.erpError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.erpRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'erpError
        '
        Me.erpError.Icon = CType(resources.GetObject("erpShowError.Icon"), System.Drawing.Icon)
        CType(Me.erpError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.erpRequired, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents erpError As System.Windows.Forms.ErrorProvider
    Friend WithEvents erpRequired As System.Windows.Forms.ErrorProvider

End Class
End Namespace
