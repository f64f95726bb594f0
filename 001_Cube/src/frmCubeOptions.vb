' A start-up choice dialog: each button stores the user's pick in shared fields and closes with OK
' so the code that showed it can read them. New, Edit and Open set appMode to "0", "1" or "2" and
' choose an Excel report. The text, view and database buttons set only frmMain.AppRptType. Either
' cancel button ends the whole process instead of closing the dialog.
Partial Public Class frmCubeOptions : Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btn_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_New.Click

        Try

            ' "0" marks New; Edit writes "1" and Open "2", read from the shared field once the
            ' dialog has closed.
            frmCubeOptions.appMode = "0"

            Me.grpc_two.Visible = False
            frmMain.AppRptType = "Excel"

            ' An OK result lets the code that showed this dialog tell a real choice from a plain
            ' close.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' Only this handler shows errors in a message box; the others pass them on to their
            ' caller.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "TELLEDOR Cube", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btn_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Edit.Click

        Try

            frmCubeOptions.appMode = "1"

            Me.grpc_two.Visible = False

            frmMain.AppRptType = "Excel"

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' appMode is left as it was, so it stays Nothing if no New, Edit or Open click came first.
    ''' </summary>
    Private Sub btn_TextView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TextView.Click
        Try

            frmMain.AppRptType = "Text"

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub btn_View_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_View.Click
        Try

            frmMain.AppRptType = "Excel"

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btn_database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_database.Click
        Try

            frmMain.AppRptType = "Database"

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btn_Cancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel1.Click
        Try
            ' Ends the whole program with exit code -1, so no code after the dialog's Show call
            ' runs.
            Environment.Exit(-1)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btn_cancel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel2.Click
        Try
            Environment.Exit(-1)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btn_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Open.Click
        frmCubeOptions.appMode = "2"

        Me.grpc_two.Visible = False
        frmMain.AppRptType = "Excel"

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Public Shared appMode_ServeConn As String

    ''' <summary>
    ''' Being Shared, its value outlives the dialog and is read through the class name, not an
    ''' instance.
    ''' </summary>
    Public Shared appMode As String
End Class
