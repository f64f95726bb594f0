' Collects a subject, To/CC/BCC addresses and a draft body for an outgoing mail with an optional
' attachment path, and passes them on through a Mapi object. The caller sets str_FileName and
' withCont before showing the form. Load then shows the attachment labels and, when withCont is
' set, fills the draft from MailData.txt in isolated storage. ValidateEmail puts error-provider
' messages on an address box, and the Send button builds a combined recipient string, queues
' SendMail with BeginInvoke and closes with DialogResult.OK.
Imports System.IO
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports View.DratanixChart
Public Class frm_outlook
    ''' <summary>
    ''' Attachment path set by the caller. An empty string hides the attachment labels and is still
    ''' passed to SendMail as a one-element array, where the empty entry is skipped when deleting.
    ''' </summary>
    Public str_FileName As String = ""
    Dim fdMail As Microsoft.Office.Interop.Outlook.MAPIFolder
    ''' <summary>
    ''' When True, Load replaces the draft text with the contents of MailData.txt.
    ''' </summary>
    Public withCont As Boolean
    Public strHtml As String = ""
    ''' <summary>
    ''' The Outlook application object is created as soon as the form is constructed.
    ''' </summary>
    Dim ol As New Microsoft.Office.Interop.Outlook.Application
    Dim ns As Microsoft.Office.Interop.Outlook.NameSpace

    Dim Str_ReceipentEmail As String = ""
    Dim str_Body As String = ""
    Dim str_Subject As String = ""
    Private Sub frm_outlook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Not Convert.ToString(str_FileName) = "" Then
                lbl_Attach.Visible = True
                lbl_AttachmentFileName.Visible = True
                lbl_AttachmentFileName.Text = str_FileName
            Else
                lbl_Attach.Visible = False
                lbl_AttachmentFileName.Visible = False
            End If

            ' The store is scoped to the current user and application domain. FileMode.Open throws
            ' when MailData.txt is absent, and the Catch reports that in a message box.
            Dim IsolatedStorage_ As IO.IsolatedStorage.IsolatedStorageFile = IO.IsolatedStorage.IsolatedStorageFile.GetUserStoreForDomain()
            If withCont Then
                Dim files As String() = IsolatedStorage_.GetFileNames("MailData.txt")
                Using sr As New IO.StreamReader(New IO.IsolatedStorage.IsolatedStorageFileStream("MailData.txt", IO.FileMode.Open, IsolatedStorage_))
                    me_draft.Text = sr.ReadToEnd
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View-Send Mail", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears earlier error icons, flags an empty subject, and checks To, BCC and CC with
    ''' ValidateEmail; blank BCC and CC boxes are not checked.
    ''' </summary>
    Private Function CheckPanel3() As Boolean
        ep.ClearErrors()
        Dim hasError As Boolean
        If txt_subject.Text.Trim = "" Then
            ep.SetIconAlignment(txt_subject, ErrorIconAlignment.MiddleLeft)
            ep.SetError(txt_subject, "Enter the Subject")
            hasError = True
        End If
        If txt_To.Text.Trim = "" Then
            ep.SetIconAlignment(txt_To, ErrorIconAlignment.MiddleLeft)
            ep.SetError(txt_To, "Please specify atleast one receipient")
        ElseIf ValidateEmail(txt_To) Then
            hasError = True
        End If
        If Not txt_bcc.Text.Trim = "" Then
            If ValidateEmail(txt_bcc) Then hasError = True
        End If
        If Not txt_CC.Text.Trim = "" Then
            If ValidateEmail(txt_CC) Then hasError = True
        End If
    End Function

    Public Function ValidateEmail(ByVal sender As DevExpress.XtraEditors.TextEdit) As Boolean
        ' IsMatch searches anywhere in the part, so a space after a comma still passes.
        Dim Track_re As Regex = New Regex("\b[A-Za-z0-9._%-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,4}\b")
        Dim arr() As String = sender.Text.Split("@")
        Dim arr2 As String() = sender.Text.Split(",")


        If arr.Length >= 3 Then
            If arr2.Length < arr.Length - 1 Then
                ep.SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                ep.SetError(sender, "Separate multiple email id with comma.")
                Return True
            End If
        End If

        For Each i As Object In arr2
            If Not Track_re.IsMatch(i) Then
                ep.SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                ep.SetError(sender, "Not a valid email.")
                Return True
            End If
        Next
        Return False
    End Function

    Public Delegate Sub SendMailDelegate(ByVal files As String(), ByVal handle As IntPtr, ByVal finalSubject As String)

    ''' <summary>
    ''' Builds the Mapi object from the form's current subject, draft and To text, then deletes
    ''' every non-empty path in files from disk, so the attachment file is gone after the call.
    ''' </summary>
    Friend Sub SendMail(ByVal files As String(), ByVal handle As IntPtr, ByVal finalSubject As String)
        Dim mapi As New Mapi(handle, files, txt_subject.Text, me_draft.Text, txt_To.Text, txt_To.Text)
        For index As Integer = 0 To files.Length - 1
            If files(index) <> "" Then File.Delete(files(index))
        Next
    End Sub
    Private Sub btn_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Send.Click
        Try
            Str_ReceipentEmail = ""
            If Not Convert.ToString(txt_To.Text) = "" Then Str_ReceipentEmail = Convert.ToString(txt_To.Text)
            If Not Convert.ToString(txt_CC.Text) = "" Then
                If Not Str_ReceipentEmail = "" Then
                    Str_ReceipentEmail = Str_ReceipentEmail + ";" + Convert.ToString(txt_CC.Text)
                Else
                    Str_ReceipentEmail = Convert.ToString(txt_CC.Text)
                End If
            End If
            If Not Convert.ToString(txt_bcc.Text) = "" Then
                If Not Str_ReceipentEmail = "" Then
                    Str_ReceipentEmail = Str_ReceipentEmail + ";" + Convert.ToString(txt_bcc.Text)
                Else
                    Str_ReceipentEmail = Convert.ToString(txt_bcc.Text)
                End If
            End If
            str_Body = Convert.ToString(me_draft)
            str_Subject = Convert.ToString(txt_subject)

            ' BeginInvoke posts SendMail to this form's message queue, so it runs after this
            ' handler returns rather than inside it.
            BeginInvoke(New SendMailDelegate(AddressOf SendMail), New String() {str_FileName}, Me.Handle, "")

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View-Send Mail", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            ' Closing with Cancel lets the caller tell this apart from a send, which returns OK.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View-Send Mail", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
