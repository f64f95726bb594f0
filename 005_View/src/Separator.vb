''' <summary>
''' Dialog that asks for a separator string of at most five characters. OK closes only when that
''' rule holds. Cancel explains the comma default when the box is empty, unless Type is "Layout".
''' </summary>
Public Class Separator
    Dim Type As String
    Private Sub Separator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The default checkbox is always hidden when the dialog loads.
            chkDefault.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' The length is checked after trimming, so "   " passes this check and, not being "",
            ' is accepted.
            If (txtSeperator.Text.Trim.Length > 5) Then
                MsgBox("Seperator length cannot be greater than 5")
                Exit Sub
            End If
            If (txtSeperator.Text = "") Then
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
            ' Only when Type is not "Layout" is the user told that an empty box means a comma.
            If Type <> "Layout" Then
                If txtSeperator.Text = "" Then
                    MsgBox("Default Seperator is Comma")
                    ' Setting DialogResult on a modal dialog closes it, so Close is not needed on
                    ' this path.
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
