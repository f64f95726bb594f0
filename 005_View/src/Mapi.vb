Imports Microsoft.Office.Interop

Namespace DratanixChart
    ''' <summary>
    ''' Simple MAPI mail: the message (subject, body, recipient, attached files) is handed to the
    ''' mail client at once, which puts it in its outbox.
    ''' </summary>
    Public Class Mapi
        Public Sub New(ByVal handle As IntPtr, ByVal files As String(), ByVal subject As String, ByVal body As String, ByVal recipName As String, ByVal recipAddress As String)
            Dim ns As Outlook.NameSpace = New Outlook.Application().GetNamespace("MAPI")
            ns.Logon()
            Dim oMsg As Outlook.MailItem = ns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox).Items.Add(Outlook.OlItemType.olMailItem)
            oMsg.Subject = subject
            oMsg.Body = body
            If recipAddress <> "" Then
                oMsg.Recipients.Add(recipAddress)
            ElseIf recipName <> "" Then
                oMsg.Recipients.Add(recipName)
            End If
            For Each f As String In files
                If f <> "" Then oMsg.Attachments.Add(f)
            Next
            oMsg.Send()
        End Sub
    End Class
End Namespace
