''' <summary>
''' Shows a dialog that collects a separator of up to five characters. OK closes with an OK result
''' only after the length and empty checks pass. Cancel always sets a Cancel result.
''' </summary>
Public Class Separator
    ''' <summary>
    ''' Compared against "Layout" in Cancel_Button_Click to decide whether the comma-default message
    ''' path runs.
    ''' </summary>
    Dim Type As String
    Private Sub Separator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            chkDefault.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' The length is measured after trimming, so " ; " counts as 1 and passes.
            If txtSeperator.Text.Trim.Length > 5 Then
                MsgBox("Seperator length cannot be greater than 5")
                Exit Sub
            End If
            ' This compares the untrimmed text, so a box holding only spaces passes both checks.
            If txtSeperator.Text = "" Then
                MsgBox("Enter Seperator")
                txtSeperator.Focus()
                Exit Sub
            End If
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Try
            ' For an empty box outside Layout, this reports the comma default and sets Cancel,
            ' then exits without calling Close.
            If Type <> "Layout" Then
                If txtSeperator.Text = "" Then
                    MsgBox("Default Seperator is Comma")
                    DialogResult = Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If
            End If
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
