Namespace HisabSys
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class oFormBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If IMG_MIN IsNot Nothing Then IMG_MIN.Dispose()
            If IMG_MAX IsNot Nothing Then IMG_MAX.Dispose()
            If IMG_RST IsNot Nothing Then IMG_RST.Dispose()
            If IMG_CLS IsNot Nothing Then IMG_CLS.Dispose()
            If oBtnCls IsNot Nothing Then oBtnCls.Dispose()
            If ImageDummy_v IsNot Nothing Then ImageDummy_v.Dispose()
        End If
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'oFormBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.DoubleBuffered = True
        Me.Name = "oFormBase"
        Me.Text = "oFormBase"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
