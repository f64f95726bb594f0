' Applies DevExpress skinning as the form loads, then makes the VS2010 skin the application-wide
' default.
Imports DevExpress.Skins

Public Class ExcelReader
    Private Sub ExcelReader_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception during skin setup is caught and ignored, so the form still loads.
        Try
            SkinManager.EnableFormSkins()

            ' and also "Register User Skins" as follows 
            DevExpress.UserSkins.BonusSkins.Register()

            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("VS2010")
        Catch ex As Exception

        End Try


    End Sub
End Class
