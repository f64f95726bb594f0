' Lets the user choose how output is produced (text, Excel or database) by writing the choice into
' the shared cln_Data fields and closing with OK, or closing with Cancel and leaving those fields
' unchanged. The code that shows this dialog reads DialogResult and then cln_Data.
Imports DevExpress.XtraEditors

Public Class FrmOptions

    Private Sub FrmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_TextView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TextView.Click
        Try
            Dim parameters As String
            Dim CommandVal As String = ""
            parameters = ""
            parameters = "[RptType=Text]"
            ' The choice is written as a bracketed key=value string and read back through
            ' FrmView.ReadCommandParameter, so RptType gets whatever that parser extracts.
            CommandVal = FrmView.ReadCommandParameter(parameters, "RptType")
            ' An empty result leaves RptType and AppRptType at their previous values, while
            ' App_status below is set either way.
            If CommandVal <> "" Then cln_Data.RptType = CommandVal : cln_Data.AppRptType = CommandVal
            cln_Data.App_status = "Text"
            ' OK tells the caller that cln_Data now holds a new choice.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_View_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_View.Click
        Try
            Dim parameters As String
            Dim CommandVal As String = ""
            parameters = ""
            parameters = "[RptType=Excel]"
            ' Same path as the text button, with Excel in the parameter string.
            CommandVal = FrmView.ReadCommandParameter(parameters, "RptType")
            If CommandVal <> "" Then cln_Data.RptType = CommandVal : cln_Data.AppRptType = CommandVal
            cln_Data.App_status = "Excel"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_database.Click
        Try
            ' Only App_status changes here, so RptType and AppRptType keep whatever an earlier
            ' choice left.
            cln_Data.App_status = "Database"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            ' Cancel leaves every cln_Data field as it was.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "TELLEDOR View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
