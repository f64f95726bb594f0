' Handles the grid form's print, print-preview, exit, column-freezing and e-mail export menu
' actions. Each file-based mail handler asks for a path through ShowSaveFileDialog, binds the
' shared PrintableComponentLink1 to MyGrid and builds its document, exports the grid to that path,
' passes the path to a modal frmSendEmail, reports a cancelled dialog, then deletes the file. The
' mail-with-content handler instead builds an HTML table from the grid's DataView and hands it to
' frmSendEmail as the message body. Because PrintableComponentLink1 is shared, every handler
' reassigns its Component before calling CreateDocument.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraExport
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Data
Imports System.Data.Sql
Imports DevExpress.XtraEditors.Controls
Imports System.Data.DataSet
Imports DevExpress.XtraBars

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Toggles the band that owns the column at the form's colindex: a band fixed left becomes
    ''' unfixed, and a band in any other state, including one fixed right, becomes fixed left.
    ''' </summary>
    Public Sub BandFreezing_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If CurrentView.Bands(CurrentView.Columns(colindex).OwnerBand.Index).Fixed = FixedStyle.Left Then
            CurrentView.Bands(CurrentView.Columns(colindex).OwnerBand.Index).Fixed = FixedStyle.None
        Else

            CurrentView.Bands(CurrentView.Columns(colindex).OwnerBand.Index).Fixed = FixedStyle.Left

        End If
    End Sub

    ''' <summary>
    ''' The clicked menu item's Tag carries a MenuInfo pairing a column with a fix style; when the
    ''' tag is Nothing the click does nothing.
    ''' </summary>
    Private Sub OnFixedClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As DevExpress.Utils.Menu.DXMenuItem = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
        Dim info As MenuInfo = CType(item.Tag, MenuInfo)
        If info Is Nothing Then
            Return
        End If
        info.Column.Fixed = info.Style
    End Sub


    ''' <summary>
    ''' Builds tab-separated text with a caption line followed by one line per selected row, and
    ''' every field, the last included, is followed by a tab. With columns A and B and one selected
    ''' row holding 1 and 2, the text is "A\tB\t\n1\t2\t\n". A Nothing cell value adds an empty
    ''' field, because &amp; treats Nothing as an empty string.
    ''' </summary>
    Private Sub MultiSelectRows()
        If CurrentView.GetSelectedRows() Is Nothing Then
            Exit Sub
        End If
        Dim OldCursor As System.Windows.Forms.Cursor
        Dim str_ExportedText As String = ""
        Dim rowhandle, columnhandle As Int32
        ' The previous cursor is saved so it can be restored once the text is built.
        OldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        For columnhandle = 0 To CurrentView.Columns.Count - 1
            str_ExportedText &= CurrentView.Columns(columnhandle).Caption & Chr(9)
        Next
        str_ExportedText &= vbLf
        For Each rowhandle In CurrentView.GetSelectedRows()
            For columnhandle = 0 To CurrentView.Columns.Count - 1
                str_ExportedText &= CurrentView.GetRowCellValue(rowhandle, CurrentView.Columns(columnhandle)) & Chr(9)
            Next
            str_ExportedText &= vbLf
        Next
        System.Windows.Forms.Cursor.Current = OldCursor
    End Sub

    Private Sub mnuPrintPrv_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuPrintPrv.ItemClick
        Try

            ' Checks that grid printing is available before opening the preview, so a missing
            ' printing library yields a message rather than an exception.
            If Not MyGrid.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting' Library is not found", "Error")
                Return
            End If
            MyGrid.ShowPrintPreview()
            Return
        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuPrint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuPrint.ItemClick
        Try

            If Not MyGrid.IsPrintingAvailable Then
                MessageBox.Show("The Printing Library is not found", "Error")
                Return
            End If
            ' The component is set before CreateDocument because other handlers also rebind this
            ' shared link.
            PrintableComponentLink1.Component = MyGrid
            PrintableComponentLink1.CreateDocument()
            PrintableComponentLink1.PrintingSystem.PrintDlg()

        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExit.ItemClick
        Try

            ' Closes the form only when the user answers Yes.
            If MsgBox("Do you want to exit ?", MsgBoxStyle.YesNo, "View") = MsgBoxResult.Yes Then
                Me.Close()
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Sub SendMail(ByVal files As String(), ByVal handle As IntPtr, ByVal finalSubject As String)
        ' Each file is deleted as soon as the DratanixChart.Mapi object has been constructed, so
        ' anything it needs from those files must be finished inside its constructor. An empty
        ' array skips the loop.
        Dim MyAttachments As New DratanixChart.Mapi(handle, files, "", " ", "", "")
        Dim i As Integer
        For i = 0 To files.Length - 1 Step 1
            File.Delete(files(i))
        Next

        Exit Sub

    End Sub
    Private Sub mnumailexcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnumailexcel.ItemClick
        Try

            Dim vFilePath As String
            ' Offers .xlsx first and .xls second.
            vFilePath = ShowSaveFileDialog("Excel Document", "Microsoft Excel|*.xlsx|Microsoft Excel 97-2003|*.xls")
            ' Convert.ToString turns Nothing into an empty string, so an empty or Nothing result
            ' from the dialog skips the export and the mail form.
            If Convert.ToString(vFilePath) <> "" Then
                PrintableComponentLink1.Component = MyGrid
                ' The document is built before the extension check, so an unsupported extension
                ' still builds it and then exits.
                PrintableComponentLink1.CreateDocument()

                Dim FilePath As FileInfo = New FileInfo(vFilePath)


                ' The extension check ignores case. Only ".xls" or ".xlsx" writes a file; any
                ' other extension exports nothing and no mail form opens.
                If (FilePath.Extension.ToLowerInvariant() = ".xls") Then
                    PrintableComponentLink1.PrintingSystem.ExportToXls(vFilePath)
                ElseIf (FilePath.Extension.ToLowerInvariant() = ".xlsx") Then
                    PrintableComponentLink1.PrintingSystem.ExportToXlsx(vFilePath)
                Else
                    Exit Sub
                End If

                ' The mail form receives the exported path and is shown modally, so the file stays
                ' on disk until the form closes.
                Dim frm As New frmSendEmail
                frm.str_FileName = vFilePath.ToString()
                frm.ShowDialog()


                If DialogResult.Cancel = frm.DialogResult Then
                    MsgBox("The message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
                End If

                ' The file is deleted whether the message was sent or cancelled, so the mail form
                ' has to read the attachment while it is open.
                File.Delete(vFilePath)

            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnumailxml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnumailxml.ItemClick
        Try

            Dim vFilePath As String
            vFilePath = ShowSaveFileDialog("XML Document", "XML Documents|*.xml")

            If Convert.ToString(vFilePath) <> "" Then
                PrintableComponentLink1.Component = MyGrid
                PrintableComponentLink1.CreateDocument()

                Dim FilePath As FileInfo = New FileInfo(vFilePath)
                ' The XML file is written through the form's ExportTo with an XML provider rather
                ' than through the link's own export methods.
                ExportTo(New ExportXmlProvider(vFilePath), False)

                Dim frm As New frmSendEmail
                frm.str_FileName = vFilePath.ToString()
                frm.ShowDialog()


                If DialogResult.Cancel = frm.DialogResult Then
                    MsgBox("The message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
                End If

                File.Delete(vFilePath)



            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnumailhtml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnumailhtml.ItemClick
        Try

            Dim vFilePath As String
            vFilePath = ShowSaveFileDialog("HTML Document", "HTML Documents|*.html")

            If Convert.ToString(vFilePath) <> "" Then
                PrintableComponentLink1.Component = MyGrid
                PrintableComponentLink1.CreateDocument()

                PrintableComponentLink1.PrintingSystem.ExportToHtml(vFilePath)

                Dim frm As New frmSendEmail
                frm.str_FileName = vFilePath.ToString()
                frm.ShowDialog()


                If DialogResult.Cancel = frm.DialogResult Then
                    MsgBox("The message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
                End If
                File.Delete(vFilePath)
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuMailwithContent_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuMailwithContent.ItemClick
        Try
            ' Card views are rejected by comparing the main view's type name, because the code
            ' below casts MainView to GridView.
            If MyGrid.MainView.GetType().ToString() = "DevExpress.XtraGrid.Views.Card.CardView" Then
                MsgBox("This Feature is not applicable for Card View")
                Exit Sub
            End If
            Dim str As String
            Dim iCtr, iCtr1 As Integer
            Dim iso As IsolatedStorageFile
            ' Writes a text export of the grid to MailData.txt in the user's domain isolated
            ' store; FileMode.Create overwrites any earlier copy. The Finally block closes the
            ' stream and disposes the store even if the export throws.
            iso = IsolatedStorageFile.GetUserStoreForDomain()

            Dim fsIsoStream As IsolatedStorageFileStream = Nothing
            Try
                fsIsoStream = New IsolatedStorageFileStream("MailData.txt", FileMode.Create, iso)
                ExportTo(New ExportTxtProvider(fsIsoStream), False)
            Finally
                If fsIsoStream IsNot Nothing Then fsIsoStream.Close()
                iso.Dispose()
            End Try

            ' Starts a bordered HTML table; the header row is filled from the grid's column
            ' captions.
            str = "<html><body>" & "<table border=" & 1 & "><tr>"

            'Filling Header


            For iCtr = 0 To CType(MyGrid.MainView, GridView).Columns.Count - 1
                ' SecurityElement.Escape replaces <, >, &, " and ' with entities, so a caption
                ' such as "A<B" cannot break the markup.
                str = str + "<td><b>" & System.Security.SecurityElement.Escape(CType(MyGrid.MainView, GridView).Columns(iCtr).Caption) & "</b></td>"
            Next
            str = str + "</tr>"

            Dim dv As New System.Data.DataView
            ' The grid's DataSource must be a DataView; any other source makes the cast throw, and
            ' the outer Catch reports the error.
            dv = CType(MyGrid.MainView, GridView).DataSource

            'Filling Data
            For iCtr = 0 To dv.Table.Rows.Count - 1
                str = str + "<tr>"
                For iCtr1 = 0 To CType(MyGrid.MainView, GridView).Columns.Count - 1
                    str = str + "<td>" + System.Security.SecurityElement.Escape(dv.Table.Rows(iCtr).Item(iCtr1).ToString()) + "</td>"
                Next
                str = str + "</tr>"
            Next

            str = str + "</table>" & "</body>" & "</html>"
            Dim frm As frmSendEmail
            frm = New frmSendEmail()
            ' An empty file name together with withCont set to True tells the mail form to send
            ' strHtml as the body instead of an attachment.
            frm.str_FileName = ""
            frm.withCont = True


            frm.strHtml = str

            frm.ShowDialog()
            If DialogResult.Cancel = frm.DialogResult Then
                MsgBox("The Message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub mnuEmailText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuEmailText.ItemClick
        Try

            Dim str_ForSeperator As String = ""
            Dim vFilePath As String
            vFilePath = ShowSaveFileDialog("Text Document", "Text Documents|*.txt")
            ' A comma is set as the text export separator before CreateDocument. The setting stays
            ' on the shared link, so later text exports also use commas.
            str_ForSeperator = ","
            If Convert.ToString(vFilePath) <> "" Then
                PrintableComponentLink1.Component = MyGrid
                PrintableComponentLink1.PrintingSystem.ExportOptions.Text.Separator = str_ForSeperator
                PrintableComponentLink1.CreateDocument()

                PrintableComponentLink1.PrintingSystem.ExportToText(vFilePath)

                Dim frm As New frmSendEmail
                frm.str_FileName = vFilePath.ToString()
                frm.ShowDialog()


                If DialogResult.Cancel = frm.DialogResult Then
                    MsgBox("The message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
                End If
                ' The exported text file is removed after the mail form closes, whatever its
                ' result.
                File.Delete(vFilePath)

            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
