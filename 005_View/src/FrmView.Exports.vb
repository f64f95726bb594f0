' Exports the grid on this form to HTML, Excel, XML, text, CSV or PDF, e-mails a PDF or CSV copy,
' and handles the row filter and style condition buttons. Each export handler gets a path from
' ShowSaveFileDialog. It then either binds PrintableComponentLink1 to MyGrid, builds a document
' and has its printing system write the file, or hands an export provider to ExportTo, which
' exports the grid's main view and reports progress to the progress bar. Handlers that build a
' document attach PrintableComponentLink1_CreateReportHeaderArea before CreateDocument, so the
' header holds the report name, the date and the active filter. The e-mail handlers write the
' file, pass its path to frmSendEmail, and delete the file once that dialog closes.
Imports System.Drawing

Imports System.Windows.Forms

Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.ComponentModel

Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Localization
Imports DevExpress.XtraGrid.Export

Imports DevExpress.XtraBars

Imports DevExpress.XtraExport
Imports DevExpress.Data
Imports DevExpress.Printing

Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Read by btnStyleConditions_Click; its EditValue is either a DataColumn or an object read
    ''' late-bound through its FieldName.
    ''' </summary>
    Public WithEvents cboStyleCondition As DevExpress.XtraEditors.ComboBoxEdit
    ''' <summary>
    ''' Holds a level name that is passed to GetLevelByName and stored as the style condition's
    ''' LevelId.
    ''' </summary>
    Public WithEvents cboLevel As DevExpress.XtraEditors.ComboBoxEdit

    'Save As PDF and Send in E-mail
#Region "Email"

    ''' <summary>
    ''' Writes the grid to a PDF at the chosen path, offers it for sending, then removes it, so the
    ''' file only lasts as long as the send dialog.
    ''' </summary>
    Private Sub EmailPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles EmailPDF.ItemClick

        Dim filePath As String

        Try
            filePath = ShowSaveFileDialog("PDF Document", "PDF Documents|*.pdf")

            ' ShowSaveFileDialog returns an empty string on cancel, and Convert.ToString also
            ' turns Nothing into "", so a cancelled dialog skips the export and the e-mail.
            If Not Convert.ToString(filePath) = "" Then

                PrintableComponentLink1.Component = MyGrid
                PrintableComponentLink1.CreateDocument()
                PrintableComponentLink1.PrintingSystem.ExportToPdf(filePath)

                ' The send form only receives the path; ShowDialog blocks, so the file still
                ' exists while the message is composed.
                Dim xfrm As New frmSendEmail
                xfrm.str_FileName = filePath.ToString

                xfrm.ShowDialog()
                If xfrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    MsgBox("The message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
                End If

                ' Runs whether the user sent the message or cancelled, once the dialog has closed.
                System.IO.File.Delete(filePath)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the PDF e-mail, but the file is written by ExportTo with a fixed comma
    ''' separator and groups left as they are shown (expanded is False).
    ''' </summary>
    Private Sub bbi_Email_CSV_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbi_Email_CSV.ItemClick

        Dim filepath As String

        Try

            filepath = ShowSaveFileDialog("CSV Document", "CSV Documents|*.csv")

            If Not Convert.ToString(filepath) = "" Then

                Dim separatorText As String = ","

                Dim exporter As ExportTxtProvider

                exporter = New ExportTxtProvider(filepath)
                exporter.Separator = separatorText
                exporter.AlignColumnWidth = True
                ' The grid's rows go through the comma-separated text provider set up above.
                ExportTo(exporter, False)

                Dim xfrm As New frmSendEmail
                xfrm.str_FileName = filepath.ToString

                xfrm.ShowDialog()
                If xfrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    MsgBox("The message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
                End If

                System.IO.File.Delete(filepath)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub
#End Region

    'Export To Html,Excel,Xml,Txt,Csv,Pdf
#Region "Export To"
    ''' <summary>
    ''' Returns the chosen path, or "" if the user cancels; callers treat "" as "do nothing" only in
    ''' the e-mail handlers.
    ''' </summary>
    Private Function ShowSaveFileDialog(ByVal title As String, ByVal filter As String) As String
        Dim dialog As New SaveFileDialog()
        Dim defaultName As String = "TELLEDOR View"
        ' LastIndexOf gives -1 when there is no dot, so dotPosition becomes 0 and the name is
        ' kept; for a name like "a.b" it would be 2 and the name becomes "b", the text after the
        ' last dot. The fixed default name here has no dot, so it is kept whole.
        Dim dotPosition As Integer = defaultName.LastIndexOf(".") + 1
        If dotPosition > 0 Then defaultName = defaultName.Substring(dotPosition, defaultName.Length - dotPosition)
        dialog.Title = "Export To " & title
        dialog.FileName = defaultName
        dialog.Filter = filter
        ' With the multi-entry Excel filter, the returned name carries the extension of the filter
        ' the user picked, which ExpExcel_ItemClick then checks.
        If dialog.ShowDialog() = DialogResult.OK Then
            Return dialog.FileName
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Asks before opening; text files open in WordPad and every other file is started through the
    ''' shell, so it opens in the program associated with its extension.
    ''' </summary>
    Private Sub OpenFile(ByVal fileName As String)
        If MessageBox.Show("Do you want to open this file?", "Export To...", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Try
                Dim myProcess As New Process()
                ' Reversing, taking three characters and reversing back yields the last three
                ' characters: "Data.TXT" gives "txt".
                If StrReverse(Mid(StrReverse(fileName), 1, 3).ToLower) = "txt" Then
                    ' Wrapping the path in double quotes keeps a path with spaces as one argument
                    ' to WordPad.
                    fileName = String.Format("{0}" & fileName & "{0}", """"c)
                    myProcess.StartInfo.Arguments = fileName
                    myProcess.StartInfo.FileName = "wordpad.exe"
                Else
                    myProcess.StartInfo.FileName = fileName
                End If
                myProcess.StartInfo.Verb = "Open"
                myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                myProcess.Start()
            Catch
                ' Reached when Start fails, such as when no program is associated with the file's
                ' extension.
                MessageBox.Show(Me, "Cannot find an application on your system suitable for openning the file with exported data.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Resets the bar that Export_Progerss fills, even when the user chose not to open the
        ' file.
        progress.Position = 0
    End Sub

    ''' <summary>
    ''' Exports the main view through the given provider using displayed cell text; expanded decides
    ''' whether grouped rows are expanded in the output.
    ''' </summary>
    Private Sub ExportTo(ByVal provider As IExportProvider, ByVal expanded As Boolean)
        Dim currentCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Dim link As BaseExportLink = MyGrid.MainView.CreateExportLink(provider)
        link.ExportCellsAsDisplayText = True
        ' Compared by full type name; ExpandAll is only set after casting to GridViewExportLink,
        ' so card views skip that cast.
        If Not MyGrid.MainView.GetType().ToString = "DevExpress.XtraGrid.Views.Card.CardView" Then
            ' Together the two branches just copy expanded into ExpandAll.
            If expanded Then
                CType(link, GridViewExportLink).ExpandAll = True
            ElseIf Not expanded Then
                CType(link, GridViewExportLink).ExpandAll = False
            End If
        End If
        ' A new link is created on every call, so this handler is attached once per export.
        AddHandler link.Progress, AddressOf Export_Progerss
        link.ExportTo(True)
        Cursor.Current = currentCursor
    End Sub

    ''' <summary>
    ''' Only the Link phase moves the bar; Update repaints the form at once, since the export runs
    ''' on the UI thread and would otherwise block painting.
    ''' </summary>
    Private Sub Export_Progerss(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Export.ProgressEventArgs)
        If e.Phase = DevExpress.XtraGrid.Export.ExportPhase.Link Then
            progress.Position = e.Position
            Me.Update()
        End If
    End Sub

    Private Sub ExpHtml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpHtml.ItemClick
        Try
            Dim filePath As String
            filePath = ShowSaveFileDialog("HTML Document", "HTML Documents|*.html")

            ' The header handler must be attached before CreateDocument, which raises
            ' CreateReportHeaderArea while the document is built.
            PrintableComponentLink1.Component = MyGrid
            ' Handle the Link's CreateReportHeaderArea event
            AddHandler PrintableComponentLink1.CreateReportHeaderArea, AddressOf PrintableComponentLink1_CreateReportHeaderArea

            PrintableComponentLink1.CreateDocument()
            PrintableComponentLink1.PrintingSystem.ExportToHtml(filePath)
            MsgBox("Report Exported Successfully")
            OpenFile(filePath)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' The writer is picked from the extension of the returned file name: ".xls" uses ExportToXls
    ''' and ".xlsx" uses ExportToXlsx.
    ''' </summary>
    Private Sub ExpExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpExcel.ItemClick
        Try
            Dim filePath As String
            filePath = ShowSaveFileDialog("Excel Document", "Microsoft Excel|*.xlsx|Microsoft Excel 97-2003|*.xls")
            PrintableComponentLink1.Component = MyGrid

            'create new document
            PrintableComponentLink1.CreateDocument()
            Dim exportFile As New FileInfo(filePath)
            If exportFile.Extension = ".xls" Then
                PrintableComponentLink1.PrintingSystem.ExportToXls(filePath)
            ElseIf exportFile.Extension = ".xlsx" Then
                PrintableComponentLink1.PrintingSystem.ExportToXlsx(filePath)
            End If
            MsgBox("Report Exported Successfully")

            OpenFile(filePath)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A document with a header is built on the link, but the XML file itself is written by
    ''' ExportTo from the grid view through ExportXmlProvider.
    ''' </summary>
    Private Sub ExpXML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpXML.ItemClick
        Try

            Dim filePath As String
            filePath = ShowSaveFileDialog("XML Document", "XML Documents|*.xml")
            PrintableComponentLink1.Component = MyGrid
            ' Handle the Link's CreateReportHeaderArea event
            AddHandler PrintableComponentLink1.CreateReportHeaderArea, AddressOf PrintableComponentLink1_CreateReportHeaderArea

            'create new document
            PrintableComponentLink1.CreateDocument()

            Dim exportFile As New FileInfo(filePath)
            ExportTo(New ExportXmlProvider(filePath), False)

            MsgBox("Report Exported Successfully")
            OpenFile(filePath)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Separator rule: OK with text uses that text, OK with a blank box leaves the separator as "",
    ''' and closing any other way uses ",".
    ''' </summary>
    Private Sub ExpText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpText.ItemClick
        Try
            Dim str_SeparatorChar As String = ""

            Dim filePath As String
            filePath = ShowSaveFileDialog("Text Document", "Text Documents|*.txt")

            Dim SeperatorFrm As New Separator
            SeperatorFrm.ShowDialog()
            If SeperatorFrm.DialogResult = Windows.Forms.DialogResult.OK Then
                If SeperatorFrm.txtSeperator.Text <> "" Then
                    str_SeparatorChar = SeperatorFrm.txtSeperator.Text
                End If
            Else
                str_SeparatorChar = ","
            End If
            PrintableComponentLink1.Component = MyGrid

            ' Set on the printing system's text options before the document is built and exported,
            ' so ExportToText uses it.
            PrintableComponentLink1.PrintingSystem.ExportOptions.Text.Separator = str_SeparatorChar
            ' Handle the Link's CreateReportHeaderArea event
            AddHandler PrintableComponentLink1.CreateReportHeaderArea, AddressOf PrintableComponentLink1_CreateReportHeaderArea

            'create new document
            PrintableComponentLink1.CreateDocument()
            PrintableComponentLink1.PrintingSystem.ExportToText(filePath)
            MsgBox("Report Exported Successfully")

            OpenFile(filePath)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' After the document is built, PrintingSystem1's document is set to fit one page wide before
    ''' the PDF is written.
    ''' </summary>
    Private Sub ExpPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpPDF.ItemClick
        Try
            Dim filePath As String
            filePath = ShowSaveFileDialog("PDF Document", "PDF Documents|*.pdf")

            PrintableComponentLink1.Component = MyGrid
            ' Handle the Link's CreateReportHeaderArea event
            AddHandler PrintableComponentLink1.CreateReportHeaderArea, AddressOf PrintableComponentLink1_CreateReportHeaderArea
            'create new document
            PrintableComponentLink1.CreateDocument()
            PrintingSystem1.Document.AutoFitToPagesWidth = 1
            PrintableComponentLink1.PrintingSystem.ExportToPdf(filePath)
            MsgBox("Report Exported Successfully")

            OpenFile(filePath)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike ExpText_ItemClick, the text box is read whatever way the separator dialog closed, so
    ''' its text replaces the "," default; a blank box gives an empty separator.
    ''' </summary>
    Private Sub bbi_Exp_CSV_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbi_Exp_CSV.ItemClick
        Try

            Dim filepath As String

            filepath = ShowSaveFileDialog("CSV Document", "CSV Documents|*.csv")

            Dim SeperatorFrm As New Separator
            SeperatorFrm.ShowDialog()

            Dim separatorText As String = ","
            separatorText = SeperatorFrm.txtSeperator.Text
            Dim exporter As ExportTxtProvider

            exporter = New ExportTxtProvider(filepath)
            exporter.Separator = separatorText
            exporter.AlignColumnWidth = True
            ' This path shows no success message and does not offer to open the file.
            ExportTo(exporter, False)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the header text from the first RptLevel row's RptName and today's date, stores it in
    ''' reportHeader, and sizes the header area, storing its height in int_width.
    ''' </summary>
    Private Sub PrintableComponentLink1_CreateReportHeaderArea(ByVal sender As Object, ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        Dim headerHeight As Integer
        Dim gr As Graphics
        Dim drawFormat As StringFormat

        Dim int_numLine As Integer
        'add the text into the header
        Dim headerText As String = "Report Name : " & Convert.ToString(dsRpt.Tables("RptLevel").Rows(0).Item("RptName")).Trim() & System.Environment.NewLine & "Date : " & DateTime.Now.Date.ToShortDateString() & System.Environment.NewLine

        ' Only a view named GridView refreshes reportHeader, adding a "Filter(s)" line when
        ' GridViews(0) has an active filter; for other views the previous reportHeader is drawn.
        If MyGrid.MainView.GetType().Name = "GridView" Then
            If GridViews(0).ActiveFilterString.ToString().Trim() = "" Then
                reportHeader = headerText.ToString().Trim()
            Else
                reportHeader = headerText.ToString().Trim() & System.Environment.NewLine & "Filter(s) : " & GridViews(0).ActiveFilterString.ToString().Trim()
            End If
        End If

        e.Graph.StringFormat = New BrickStringFormat(StringAlignment.Near)
        e.Graph.Font = New Font("Arial", 10, FontStyle.Regular)

        gr = Me.CreateGraphics ' create the new graphic object

        drawFormat = New StringFormat() 'new string format

        ' Measured with the form's font on the form's Graphics, not with the Arial font set on
        ' e.Graph.
        Dim labelSize As SizeF = gr.MeasureString(reportHeader, Me.Font)
        headerHeight = CInt(labelSize.Height)

        int_numLine = CInt(labelSize.Width / e.Graph.ClientPageSize.Width)

        ' The number of lines is estimated as text width over page width, times line height, plus
        ' 20. With width 1000, page width 500 and height 15 this gives 2 * 15 + 20 = 50.
        headerHeight = CInt(((labelSize.Width / e.Graph.ClientPageSize.Width) * labelSize.Height) + 20)

        Dim headerBounds As RectangleF

        ' With 50 the area is 100 tall and int_width is 60. With width 2000 the estimate is 80, so
        ' both the area height and int_width become 135.
        If headerHeight <= 59 Then
            headerBounds = New RectangleF(0F, 0.0F, e.Graph.ClientPageSize.Width + 20, 100)
            int_width = 60
        Else
            headerBounds = New RectangleF(0F, 0.0F, e.Graph.ClientPageSize.Width + 20, headerHeight + 55)
            int_width = headerHeight + 55
        End If

        e.Graph.DrawString(reportHeader, Color.Black, headerBounds, BorderSide.None)

    End Sub


#End Region

    ''' <summary>
    ''' Applies the checkbox to the grid's auto filter row, and clearing it also removes the column
    ''' filters; the button stays disabled until the checkbox changes again.
    ''' </summary>
    Private Sub btnRowFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRowFilter.Click
        Try
            ' CardView is checked by short type name because the cast to GridView below only works
            ' for other views.
            If Not MyGrid.MainView.GetType().Name = "CardView" Then
                CType(MyGrid.MainView, GridView).OptionsView.ShowAutoFilterRow = chkRowFilter.Checked

                If Not chkRowFilter.Checked Then
                    CType(MyGrid.MainView, GridView).ClearColumnsFilter()

                End If

                btnRowFilter.Enabled = False
            ElseIf MyGrid.MainView.GetType.Name = "CardView" Then
                MsgBox("This feature is not applicable for CardView")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub chkRowFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRowFilter.CheckedChanged
        Try
            ' Re-enables Apply so a new checkbox state can be applied.
            btnRowFilter.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the style condition dialog for the selected column. When cln_Data.AppRptType is set,
    ''' the column is looked up in the main view and the dialog is shown without a level. Otherwise
    ''' a level is required, and the column is searched in that level's view or in the main view.
    ''' </summary>
    Private Sub btnStyleConditions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStyleConditions.Click
        Try


            Dim oColumn As GridColumn
            Dim col As Object = New Object
            If cboStyleCondition.EditValue Is Nothing Then
                Exit Sub
            ElseIf Not Convert.ToString(cln_Data.AppRptType) = "" Then
                Try
                    Dim columnName As String = ""
                    ' A DataColumn supplies ColumnName; any other item is read late-bound through
                    ' FieldName.
                    If cboStyleCondition.EditValue.GetType.ToString = "System.Data.DataColumn" Then ' rpttype
                        columnName = cboStyleCondition.EditValue.ColumnName ' rpttype
                    Else
                        columnName = cboStyleCondition.EditValue.FieldName
                    End If 'rpttype
                    oColumn = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.Item(columnName)
                    If oColumn Is Nothing Then
                        MsgBox("Invalid Column Name")
                        Exit Sub
                    Else
                        Dim sc As frmStyleCondition = New frmStyleCondition(oColumn, Me.FindForm)
                        Me.FindForm.Refresh()
                        sc.ShowDialog()
                        Exit Sub
                    End If
                Catch ex As Exception
                    ' After this message, execution carries on into the level-based path below.
                    MsgBox(ex.Message)
                End Try
            End If
            If cboLevel.EditValue Is Nothing Then
                MsgBox("Select Level First")
                Exit Sub
            End If

            ' GetLevelByName returning Nothing ends the click silently.
            col = GetLevelByName(CStr(cboLevel.EditValue))

            If col Is Nothing Then
                Exit Sub
            End If

            ' levelSelectflag picks where the column is searched: False uses the level's view from
            ' GetLevelByName, True uses the main view.
            If Not levelSelectflag Then
                oColumn = getColByName(cboStyleCondition.EditValue.FieldName, col)
            Else
                oColumn = getColByName(cboStyleCondition.EditValue.FieldName, MyGrid.MainView)
            End If

            If oColumn Is Nothing Then
                MsgBox("Invalid Column Name")
                Exit Sub
            Else
                Dim sc As frmStyleCondition = New frmStyleCondition(oColumn, Me.FindForm)
                ' LevelId is assigned through the class name frmStyleCondition, not through the
                ' instance sc that is shown.
                frmStyleCondition.LevelId = CType(cboLevel.EditValue, String)
                Me.FindForm.Refresh()
                sc.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
