' Applies an application-wide DevExpress skin when this panel loads.
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel

Public Class pnlDelimitersAndWidths

    Private Sub grp_Delimiters_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grp_Delimiters.Paint

    End Sub

    Private Sub pnlDelimitersAndWidths_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DevExpress.Skins.SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()

        ' Runs after the registration calls, so the style name can be found among the registered
        ' skins; setting it on Default changes every control that uses the default look and feel.
        UserLookAndFeel.Default.SetSkinStyle("VS2010")


    End Sub
End Class
