''' <summary>
''' Records whether the user picks a new or existing server connection in a shared field, then
''' closes the dialog with OK for the caller to read.
''' </summary>
Public Class frmServerConnection
    ''' <summary>
    ''' Holds "0" or "1" as text, because the integers assigned below convert to strings.
    ''' </summary>
    Public Shared appMode_ServeConn As String

    Private Sub btn_NewConnection_Click(sender As System.Object, e As System.EventArgs) Handles btn_NewConnection.Click
        Try
            appMode_ServeConn = 0    ' new connection form
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btn_ExistConnection_Click(sender As System.Object, e As System.EventArgs) Handles btn_ExistConnection.Click
        Try
            appMode_ServeConn = 1    ' existing connection form
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
