' Sets up a two-button form whose colours follow the active skin setting, and records the user's
' answer in the public myResponse field. The Load handler recolours the panel and both buttons
' from either the current theme or the separate flat-button skin, and keeps the designer colours
' for the default skin. It then applies the product icon and name and maps Escape to the cancel
' button. The click handlers only store Yes or No for the caller to read.
Namespace HisabSys
Friend Class frmQUIT
   ''' <summary>
   ''' Holds Yes after OK and No after Cancel; it is public so code outside the form can read the
   ''' answer.
   ''' </summary>
   Public myResponse As eYesNoANS
   Private Sub frmQUIT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

      Select Case SystemData.Master.SkinType

         Case eSkin.Default
            'no action

         Case eSkin.Theme
            Panel1.BackColor = SystemData.Skins.Themes.GetTheme.FlatButtonsBack
            With btnOK
                .BackColor = SystemData.Skins.Themes.GetTheme.FlatButtonBack
                .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme.FlatButtonBorder
            End With
            With btnCANCEL
                .BackColor = SystemData.Skins.Themes.GetTheme.FlatButtonBack
                .FlatAppearance.BorderColor = SystemData.Skins.Themes.GetTheme.FlatButtonBorder
            End With


         Case eSkin.Separate

            Panel1.BackColor = SystemData.Skins.FlatButtons.Back
            With btnOK
                .BackColor = SystemData.Skins.FlatButtons.ButtonBack
                .FlatAppearance.BorderColor = SystemData.Skins.FlatButtons.ButtonBorder
            End With
            With btnCANCEL
                .BackColor = SystemData.Skins.FlatButtons.ButtonBack
                .FlatAppearance.BorderColor = SystemData.Skins.FlatButtons.ButtonBorder
            End With


      End Select

      Me.Icon = SystemData.Master.Icon
      Me.Text = SystemData.Master.ProductName
      Me.CancelButton = Me.btnCANCEL

   End Sub

   Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
      myResponse = eYesNoANS.Yes
   End Sub

   Private Sub btnCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCEL.Click
      myResponse = eYesNoANS.No
   End Sub

End Class   
End Namespace
