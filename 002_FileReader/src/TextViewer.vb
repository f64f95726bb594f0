''' <summary>
''' On load, enables DevExpress form skinning, registers the bonus skins and applies the "VS2010"
''' skin, silently ignoring any exception raised.
''' </summary>
Public Class TextViewer

    Private Sub TextViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DevExpress.Skins.SkinManager.EnableFormSkins()
            DevExpress.UserSkins.BonusSkins.Register()
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("VS2010")
        Catch ex As Exception
        End Try
    End Sub
End Class
