' Composes and sends an Outlook mail from this form through Outlook COM interop. Load logs on to
' MAPI, shows the attachment labels when str_FileName is set, and fills the body from MailData.txt
' in isolated storage when withCont is True, so callers set both fields before showing the form.
' The Send button runs SendEmail_New, which creates the item in the Outbox, adds To, CC and BCC
' recipients, attaches the file, sends it and closes with DialogResult OK. CheckPanel3 and
' ValidateEmail check the inputs and return True when something is wrong.
Imports Microsoft.Office.Interop
Imports System.IO.IsolatedStorage
Imports System.IO
Imports DevExpress.XtraEditors
Public Class frmSendEmail

    ''' <summary>
    ''' Created together with the form, so constructing the form already needs Outlook's COM server.
    ''' </summary>
    Dim ol As New Microsoft.Office.Interop.Outlook.Application
    ''' <summary>
    ''' Set only in Load, so both send routines depend on Load having finished without an exception.
    ''' </summary>
    Dim ns As Microsoft.Office.Interop.Outlook.NameSpace
    ''' <summary>
    ''' When non-empty, Load copies this path into lbl_AttachmentFileName, and SendEmail_New
    ''' attaches the path from that label.
    ''' </summary>
    Public str_FileName As String = ""
    ''' <summary>
    ''' Reassigned to the Outbox on every send and also used as the item's SaveSentMessageFolder.
    ''' </summary>
    Private fdMail As Outlook.MAPIFolder
    Public withCont As Boolean
    Public strHtml As String = ""

    Private Sub frmSendEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ns = ol.GetNamespace("MAPI")
            ' The arguments are Profile, Password, ShowDialog and NewSession, so Outlook may
            ' prompt the user to pick a profile.
            ns.Logon(, , True, True)
            ' Convert.ToString turns Nothing into "", so both Nothing and an empty name hide the
            ' attachment labels.
            If Not (Convert.ToString(str_FileName) = "") Then
                lbl_Attach.Visible = True
                lbl_AttachmentFileName.Visible = True
                lbl_AttachmentFileName.Text = str_FileName
            Else
                lbl_Attach.Visible = False
                lbl_AttachmentFileName.Visible = False
            End If
            ' The store is scoped to the user and domain, and the Using block disposes it after
            ' the read.
            Using objStoreFile As IsolatedStorageFile = IsolatedStorageFile.GetUserStoreForDomain()

                ' FileMode.Open throws if MailData.txt is absent, and the Catch below handles that
                ' exception.
                If Me.withCont Then
                    Dim filesAndDirs As String() = objStoreFile.GetFileNames("MailData.txt")
                    ' Open file and read its content. 
                    Using sr As StreamReader = New StreamReader(New IsolatedStorageFileStream("MailData.txt", FileMode.Open, objStoreFile))
                        Me.me_draft.Text = sr.ReadToEnd
                    End Using
                End If
            End Using
        Catch ex As Exception
            ' Cancel tells the caller that the form could not be prepared.
            DialogResult = Windows.Forms.DialogResult.Cancel
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub btn_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Send.Click
        'send the mail
        Try
            ' SendEmail_New rethrows its errors, so they are shown here and the form stays open
            ' for corrections.
            Call SendEmail_New()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub old_sendmail()
        Try
            fdMail = ns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)

            Dim oMsg As Outlook.MailItem

            oMsg = fdMail.Items.Add(Outlook.OlItemType.olMailItem)

            With oMsg
                .Subject = txt_subject.Text
                .Body = Me.me_draft.Text
                .SaveSentMessageFolder = fdMail
                .Importance = Microsoft.Office.Interop.Outlook.OlImportance.olImportanceHigh
            End With
            Dim receipient As String = ""
            If Not (Convert.ToString(txt_To.Text) = "") Then
                receipient = Convert.ToString(txt_To.Text)
            End If
            If Not (Convert.ToString(txt_CC.Text) = "") Then
                If Not receipient = "" Then
                    receipient = receipient + ";" + Convert.ToString(txt_CC.Text)
                Else
                    receipient = Convert.ToString(txt_CC.Text)
                End If

            End If
            If Not (Convert.ToString(txt_bcc.Text) = "") Then
                If Not receipient = "" Then
                    receipient = receipient + ";" + Convert.ToString(txt_bcc.Text)
                Else
                    receipient = Convert.ToString(txt_bcc.Text)
                End If


            End If
            oMsg.Recipients.Add(receipient.ToString())
            Dim atts As Outlook.Attachments = oMsg.Attachments
            Dim strSource As String = Me.lbl_AttachmentFileName.Text
            ' Keeps the text after the last backslash, e.g. "C:\Reports\r1.pdf" gives "r1.pdf".
            ' With no backslash, LastIndexOf returns -1 and the whole string is kept.
            Dim strDisplayName As String = strSource.Substring(strSource.LastIndexOf("\") + 1)
            Dim strBodyLen As String

            strBodyLen = oMsg.Body.Length

            ' Body length plus one is the position argument, which places the attachment after the
            ' body text.
            Dim oAttachment As Outlook.Attachment = atts.Add(strSource, , strBodyLen + 1, strDisplayName)
            oMsg.Send()
            MessageBox.Show("Message Send successfully")
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub SendEmail_New()
        Try

            fdMail = ns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)

            Dim oMsg As Outlook.MailItem

            oMsg = fdMail.Items.Add(Outlook.OlItemType.olMailItem)

            With oMsg
                .Subject = txt_subject.Text
                .Body = Me.me_draft.Text
                .SaveSentMessageFolder = fdMail
                .Importance = Microsoft.Office.Interop.Outlook.OlImportance.olImportanceHigh
            End With
            Dim str As String = txt_To.Text

            Dim strArray() As String
            Dim strCCarray() As String
            Dim strBCCarray() As String

            If str.Contains(",") Then
                strArray = str.Split(New [String]() {","}, StringSplitOptions.RemoveEmptyEntries)
            ElseIf str.Contains(";") Then
                strArray = str.Split(New [String]() {";"}, StringSplitOptions.RemoveEmptyEntries)
            Else
                strArray = str.Split(New [String]() {","}, StringSplitOptions.RemoveEmptyEntries)
            End If
            Dim recipTo As Outlook.Recipient
            For intCount As Integer = 0 To strArray.Length - 1
                recipTo = oMsg.Recipients.Add(strArray(intCount))
                recipTo.Type = Outlook.OlMailRecipientType.olTo
            Next
            Dim strCC As String = txt_CC.Text

            ' The same separator rule applies, so a blank CC adds no recipients.
            If strCC.Contains(",") Then
                strCCarray = strCC.Split(New [String]() {","}, StringSplitOptions.RemoveEmptyEntries)
            ElseIf strCC.Contains(";") Then
                strCCarray = strCC.Split(New [String]() {";"}, StringSplitOptions.RemoveEmptyEntries)
            Else
                strCCarray = strCC.Split(New [String]() {","}, StringSplitOptions.RemoveEmptyEntries)
            End If
            Dim recipCC As Outlook.Recipient
            For intCount As Integer = 0 To strCCarray.Length - 1
                ' Add Carbon copies to Mail
                recipCC = oMsg.Recipients.Add(strCCarray(intCount))
                recipCC.Type = Outlook.OlMailRecipientType.olCC
            Next
            Dim strBCC As String = txt_bcc.Text
            ' The same separator rule applies to BCC.
            If strBCC.Contains(",") Then
                strBCCarray = strBCC.Split(New [String]() {","}, StringSplitOptions.RemoveEmptyEntries)
            ElseIf strBCC.Contains(";") Then
                strBCCarray = strBCC.Split(New [String]() {";"}, StringSplitOptions.RemoveEmptyEntries)
            Else
                strBCCarray = strBCC.Split(New [String]() {","}, StringSplitOptions.RemoveEmptyEntries)
            End If
            Dim recipBCC As Outlook.Recipient
            For intCount As Integer = 0 To strBCCarray.Length - 1
                ' Add BCC  email list to Mail
                recipBCC = oMsg.Recipients.Add(strBCCarray(intCount))
                recipBCC.Type = Outlook.OlMailRecipientType.olBCC
            Next
            ' ResolveAll's result is ignored, so sending goes ahead even when a name does not
            ' resolve.
            oMsg.Recipients.ResolveAll()
            If Not (Convert.ToString(str_FileName) = "") Then
                Dim atts As Outlook.Attachments = oMsg.Attachments
                Dim strSource As String = Me.lbl_AttachmentFileName.Text
                Dim strDisplayName As String = strSource.Substring(strSource.LastIndexOf("\") + 1)
                Dim strBodyLen As String
                ' An empty draft leaves Body as Nothing, so the attachment position becomes 1.
                If oMsg.Body Is Nothing Then
                    strBodyLen = 0
                Else
                    strBodyLen = oMsg.Body.Length
                End If
                ' strBodyLen is a String, and adding 1 makes VB convert it to a number, e.g. a
                ' 12-character body gives position 13.
                Dim oAttachment As Outlook.Attachment = atts.Add(strSource, , strBodyLen + 1, strDisplayName)
            End If
            oMsg.Send()
            MessageBox.Show("Message Send successfully")
            ' OK tells the caller that the mail was sent before the form closes.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Throw keeps the original stack trace and hands the error to btn_Send_Click.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Validates the User Input
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckPanel3() As Boolean
        ' All fields are checked, so each invalid one gets its own message from ep rather than
        ' stopping at the first.
        ep.ClearErrors()
        Dim hasError As Boolean
        If txt_subject.Text.Trim = "" Then
            ep.SetIconAlignment(txt_subject, ErrorIconAlignment.MiddleLeft)
            ep.SetError(txt_subject, "Enter the Subject")
            hasError = True
        End If
        ' ValidateEmail runs on To only when it is non-blank. CC and BCC are optional and are
        ' checked only when filled.
        If txt_To.Text.Trim = "" Then
            ep.SetIconAlignment(txt_To, ErrorIconAlignment.MiddleLeft)
            ep.SetError(txt_To, "Please specify atleast one receipient")
            hasError = True
        ElseIf ValidateEmail(txt_To) Then
            hasError = True
        End If
        If Not (txt_bcc.Text.Trim = "") Then
            If ValidateEmail(txt_bcc) Then
                hasError = True
            End If
        End If
        If Not (txt_CC.Text.Trim = "") Then
            If ValidateEmail(txt_CC) Then
                hasError = True
            End If
        End If
        Return hasError
    End Function
    Public Function ValidateEmail(ByVal sender As TextEdit) As Boolean
        Dim regex As New System.Text.RegularExpressions.Regex("\b[A-Za-z0-9._%-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,4}\b")
        Dim str() As String = sender.Text.Split("@")
        Dim strArray() As String = sender.Text.Split(",")
        If str.Length >= 3 Then
            If strArray.Length < str.Length - 1 Then
                ep.SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                ep.SetError(sender, "Separate multiple email id with comma.")
                Return True
            End If
        End If
        For Each str_temp As Object In strArray
            If Not regex.IsMatch(str_temp) Then
                ep.SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                ep.SetError(sender, "Not a valid email.")
                Return True
            End If
        Next
        Return False
    End Function


    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            ' A modal form closed this way reports Cancel unless DialogResult was already set.
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
