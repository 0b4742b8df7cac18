Imports HisabSys.Controls
Namespace HisabSys.AEM
Partial Class RecNavigator
    Inherits System.Windows.Forms.Control

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then

                If AEM_Ref_v IsNot Nothing Then AEM_Ref_v.Dispose()

                If ShowInfo_v IsNot Nothing Then ShowInfo_v.Dispose()
                If obs1 IsNot Nothing Then obs1.Dispose()
                If ButtonAll_v IsNot Nothing Then ButtonAll_v.Dispose()

            End If

            AEM_Ref_v = Nothing
            ShowInfo_v = Nothing
            obs1 = Nothing
            ButtonAll_v = Nothing

        Finally
            MyBase.Dispose(disposing)
        End Try

    End Sub

    Private WithEvents btnTop As New Button
    Private WithEvents btnPrev As New Button
    Private WithEvents btnNext As New Button
    Private WithEvents btnBottom As New Button
    Private WithEvents txtGoTo As New TxtBox
    Private WithEvents lblDisplay As New LabelSp
End Class
End Namespace
