' Exports the pivot grid to HTML, MHT, PDF, Excel, RTF or text files, and lets the user toggle
' which totals and headers the grid shows. Each export menu handler first settles whether the
' report header should list the selected parameters. It stores that choice in mExportWithParameter
' and then calls ExportTo. ExportTo asks for a file name and builds a printable document from
' PivotGridControl1. While that document is built, PrintableComponentLink1_CreateReportHeaderArea
' reads the flag to compose the header text. ExportTo then writes the file, either opens it or
' hands it to the e-mail form, and resets the flag in its Finally block.
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports System.Drawing.Drawing2D
Imports System.IO.Path
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts.Designer

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Carries the header choice from a menu handler into the header event, which takes no such
    ''' argument. ExportTo's Finally block sets it back to False on every exit, so the choice lasts
    ''' for one export only.
    ''' </summary>
    Private mExportWithParameter As Boolean = False

#Region " Export to Files "

    ''' <summary>
    ''' With Parastr empty, no question is asked and the export runs without parameters. Otherwise
    ''' Yes or No sets the flag, and Cancel ends the handler before any file dialog opens.
    ''' </summary>
    Private Sub ExpHtml_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpHtml.ItemClick

        Try
            Dim ExpParameter As Boolean = False
            If Parastr.ToString() = "" Then
                ExpParameter = False
            Else
                Dim Msg = MsgBox("Do you want to Export Report with parameter?", MsgBoxStyle.YesNoCancel, "Export Report")

                ' YesNoCancel leaves Cancel as the only other answer, so that answer leaves
                ' without exporting and without touching mExportWithParameter.
                If Msg = vbYes Or Msg = vbNo Then
                    If Msg = vbYes Then
                        ExpParameter = True
                    Else
                        ExpParameter = False
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' The flag must be set before ExportTo, because the header event that reads it fires
            ' inside link.CreateDocument.
            mExportWithParameter = ExpParameter
            Call ExportTo("HTML Document", "HTML Documents|*.html", "HTML", "", "Export", True)
        Catch ex As Exception
            ' The match is on message text, so only an exception whose message carries this exact
            ' wording gets the short notice; every other error shows its own message.
            If ex.Message.ToString.Contains("because it is being used by another process.") Then
                MessageBox.Show("The file is being used by another process.", "TELLEDOR")
            Else
                MessageBox.Show(ex.Message.ToString(), "TELLEDOR")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A non-empty namefile skips the save dialog and the separator prompt. A callflag of "Email"
    ''' mails the file and then deletes it, while any other value opens it. IsFormatted is only fed
    ''' into the Excel option constructors.
    ''' </summary>
    Private Sub ExportTo(ByVal title As String, ByVal filter As String, ByVal exportFormat As String, ByVal namefile As String, Optional ByVal callflag As String = "Export", Optional ByVal IsFormatted As Boolean = True)
        Try
            Dim fileName As String
            Dim strSeparator As String = ""
            ' Without a grid there is nothing to print, so nothing is asked and no file is
            ' written.
            If PivotGridControl1 Is Nothing Then Return
            If namefile <> "" Then
                fileName = namefile
            Else
                ' An empty name from the dialog ends the export with no file written; the Finally
                ' block still clears the flag.
                fileName = ShowSaveFileDialog(title, filter)
                If fileName = "" Then Return
                ' For text export, OK with a non-empty box takes that separator. OK with an empty
                ' box keeps whatever Separator already held, and Cancel falls back to a comma.
                If exportFormat = "TXT" Then
                    Dim sforms As New Separator
                    sforms.ShowDialog()
                    If sforms.DialogResult = Windows.Forms.DialogResult.OK Then
                        If sforms.txtSeperator.Text <> "" Then
                            Separator = sforms.txtSeperator.Text
                        End If
                    ElseIf sforms.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Separator = ","
                    End If
                End If
            End If
            If strSeparator <> "" Then
                If exportFormat = "TXT" Then

                    If Not dlg Is Nothing Then dlg.Close()

                    Dim sform As New Separator
                    sform.ShowDialog()
                    If sform.DialogResult = Windows.Forms.DialogResult.OK Then
                        If sform.txtSeperator.Text <> "" Then
                            Separator = sform.txtSeperator.Text
                        End If
                    ElseIf sform.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Separator = ","
                    End If
                End If
            End If
            If fileName <> "" Then
                Dim csr As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                ' A new PrintingSystem and link are built for each export, so the header handler
                ' is attached once per document and never piles up on a shared link.
                Dim ps As New PrintingSystem()
                Dim link As PrintableComponentLink = New PrintableComponentLink(ps)
                link.Component = PivotGridControl1
                AddHandler link.CreateReportHeaderArea, AddressOf PrintableComponentLink1_CreateReportHeaderArea

                ' Building the document runs the header event and lays out the grid; the export
                ' calls below write this finished document, so it must come first.
                link.CreateDocument()

                Select Case exportFormat
                    Case "HTML"
                        link.PrintingSystem.ExportToHtml(fileName)
                        Exit Select
                    Case "MHT"
                        link.PrintingSystem.ExportToMht(fileName)
                        Exit Select
                    Case "PDF"
                        ' Scales the document so the whole grid width fits on one PDF page.
                        ps.Document.AutoFitToPagesWidth = 1
                        link.PrintingSystem.ExportToPdf(fileName)
                        Exit Select
                    ' For these two format codes, the writer is chosen by the file's extension
                    ' rather than by the code itself, so a ".xlsx" name gets the 2007 writer.
                    Case "XLS"
                        Dim fi As New FileInfo(fileName)
                        If fi.Extension = ".xls" Then
                            Dim optionsXls As New XlsExportOptions(CType(CInt(IsFormatted), TextExportMode))
                            ' Setting TextExportMode after construction replaces the mode given to
                            ' the constructor, so cells are written as text.
                            optionsXls.TextExportMode = TextExportMode.Text
                            link.PrintingSystem.ExportToXls(fileName, optionsXls)
                        ElseIf fi.Extension = ".xlsx" Then
                            Dim options2007Xls As New XlsxExportOptions(CType(CInt(IsFormatted), TextExportMode))
                            options2007Xls.TextExportMode = TextExportMode.Text
                            link.PrintingSystem.ExportToXlsx(fileName, options2007Xls)
                        End If
                        Exit Select
                    Case "XLSX"
                        Dim fi As New FileInfo(fileName)
                        If fi.Extension = ".xls" Then
                            Dim optionsXls As New XlsExportOptions(CType(CInt(IsFormatted), TextExportMode))
                            optionsXls.TextExportMode = TextExportMode.Text
                            link.PrintingSystem.ExportToXls(fileName, optionsXls)
                        ElseIf fi.Extension = ".xlsx" Then
                            Dim options2007Xls As New XlsxExportOptions(CType(CInt(IsFormatted), TextExportMode))
                            options2007Xls.TextExportMode = TextExportMode.Text
                            link.PrintingSystem.ExportToXlsx(fileName, options2007Xls)
                        End If
                        Exit Select
                    ' The Excel handler passes this combined code with a two-entry filter. The
                    ' extension picked in the dialog decides the writer, and here the comparison
                    ' ignores letter case.
                    Case "XLS|XLSX"
                        Dim fi As New FileInfo(fileName)
                        If String.Equals(fi.Extension, ".xls", StringComparison.OrdinalIgnoreCase) Then
                            Dim optionsXls As New XlsExportOptions(TextExportMode.Value)
                            optionsXls.TextExportMode = TextExportMode.Text
                            link.PrintingSystem.ExportToXls(fileName, optionsXls)
                        ElseIf String.Equals(fi.Extension, ".xlsx", StringComparison.OrdinalIgnoreCase) Then
                            Dim options2007Xls As New XlsxExportOptions(CType(CInt(IsFormatted), TextExportMode))
                            options2007Xls.TextExportMode = TextExportMode.Text
                            link.PrintingSystem.ExportToXlsx(fileName, options2007Xls)
                        End If
                        Exit Select
                    Case "RTF"
                        link.PrintingSystem.ExportToRtf(fileName)
                        Exit Select
                    Case "TXT"
                        ' Separator comes from the prompt above, or from an earlier export when
                        ' the prompt left it unchanged. It must be set on the export options
                        ' before ExportToText runs.
                        link.PrintingSystem.ExportOptions.Text.Separator = Separator
                        link.PrintingSystem.ExportToText(fileName)
                        Exit Select
                End Select
                ' The cursor is restored and the printing objects are released before the file is
                ' opened or mailed, so the export is finished by then.
                Cursor.Current = csr
                link.Dispose()
                ps.Dispose()

                ' The Excel handler passes "" as callflag, so it also ends up opening the file.
                If callflag <> "Email" Then
                    OpenFile(fileName)
                Else
                    ' frmSendEmail sends the mail. The file is deleted afterwards whether it was sent
                    ' or cancelled, so in e-mail mode the export is only temporary.
                    Dim msgfrm As New frmSendEmail
                    msgfrm.str_FileName = fileName.ToString()
                    msgfrm.ShowDialog()
                    ' A cancelled mail only shows this notice; it does not stop the deletion that
                    ' follows.
                    If msgfrm.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        MsgBox("The message has not been Sent.", MsgBoxStyle.Critical, "Not Sent")
                    End If
                    File.Delete(fileName)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Errors go back to the menu handler that called ExportTo, which shows them to the
            ' user.
            Throw ex
        Finally
            ' Runs after early Returns as well as after errors, so a cancelled dialog also clears
            ' the parameter choice.
            mExportWithParameter = False
        End Try
    End Sub

#Region " Print Page Settings "
    ''' <summary>
    ''' Composes the header text and draws it at the top of the report. There are three cases. When
    ''' the flag is off, or on but Parastr is empty, the header gets the report name, the date, an
    ''' optional prefilter line and any lstFilter items. When the flag is on and Parastr has text, a
    ''' "Selected Parameter(s)" line goes before the filters.
    ''' </summary>
    Private Sub PrintableComponentLink1_CreateReportHeaderArea(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim ExpParameter As Boolean = mExportWithParameter
        Try
            Dim iCount As Integer = 0
            Dim strFilterInfo, strHeader As String
            ' Rows(0) needs at least one row in RptMain; with none, the exception passes up
            ' through ExportTo to the menu handler. The trailing NewLine is removed by the Trim
            ' calls below.
            strHeader = "Report Name : " + Convert.ToString(dsRpt.Tables("RptMain").Rows(0)("RptHead")).Trim + Environment.NewLine + "Date : " + Date.Now.Date.ToShortDateString() + Environment.NewLine

            ' Example: with the flag on, Parastr "Region=North", no prefilter and lstFilter items
            ' A and B, the header lines are the report name, the date, "Selected Parameter(s) :
            ' Region=North", "FilterInfo (s):", then A and B.
            If Not ExpParameter Then
                If PivotGridControl1.Prefilter.CriteriaString.ToString() = "" Then
                    strFilterInfo = strHeader.ToString().Trim
                Else
                    strFilterInfo = strHeader.ToString().Trim + Environment.NewLine + "Filter(s) :" + PivotGridControl1.Prefilter.CriteriaString.ToString().Trim()
                End If

                If lstFilter.Items.Count > 0 Then
                    strFilterInfo = strFilterInfo + Environment.NewLine + "FilterInfo (s):"
                    iCount = iCount + 1
                    For i As Integer = 0 To lstFilter.Items.Count - 1
                        ' strFilterInfo already holds at least the header here, so every list item
                        ' is appended in list order.
                        If strFilterInfo = "" Then
                            Continue For
                        Else
                            strFilterInfo = strFilterInfo + Environment.NewLine + lstFilter.Items(i).ToString
                            iCount = iCount + 1
                        End If
                    Next
                End If
            Else
                ' With the flag on but no parameter text, the output matches the flag-off branch,
                ' so an empty Parastr never adds an empty parameters line.
                If Parastr.ToString() = "" Then
                    If PivotGridControl1.Prefilter.CriteriaString.ToString() = "" Then
                        strFilterInfo = strHeader.ToString().Trim
                    Else
                        strFilterInfo = strHeader.ToString().Trim + Environment.NewLine + "Filter(s) :" + PivotGridControl1.Prefilter.CriteriaString.ToString().Trim()
                    End If

                    If lstFilter.Items.Count > 0 Then
                        strFilterInfo = strFilterInfo + Environment.NewLine + "FilterInfo (s):"
                        iCount = iCount + 1
                        For i As Integer = 0 To lstFilter.Items.Count - 1
                            If strFilterInfo = "" Then
                                Continue For
                            Else
                                strFilterInfo = strFilterInfo + Environment.NewLine + lstFilter.Items(i).ToString
                                iCount = iCount + 1
                            End If
                        Next
                    End If
                Else
                    ' The parameters line always comes before the prefilter line, and the
                    ' lstFilter items come last.
                    If PivotGridControl1.Prefilter.CriteriaString.ToString() = "" Then
                        strFilterInfo = strHeader.ToString().Trim() + Environment.NewLine + "Selected Parameter(s) : " + Parastr.Trim()
                    Else
                        strFilterInfo = strHeader.ToString().Trim() + Environment.NewLine + "Selected Parameter(s) : " + Parastr.Trim + Environment.NewLine + "Filter(s) :" + PivotGridControl1.Prefilter.CriteriaString.ToString().Trim
                        iCount = iCount + 1
                    End If

                    If lstFilter.Items.Count > 0 Then
                        strFilterInfo = strFilterInfo + Environment.NewLine + "FilterInfo (s):"
                        iCount = iCount + 1
                        For i As Integer = 0 To lstFilter.Items.Count - 1
                            If strFilterInfo = "" Then
                                Continue For
                            Else
                                strFilterInfo = strFilterInfo + Environment.NewLine + lstFilter.Items(i).ToString
                                iCount = iCount + 1
                            End If
                        Next
                    End If
                End If
            End If

            ' The header brick draws left-aligned Arial 10 text.
            e.Graph.StringFormat = New BrickStringFormat(StringAlignment.Near)
            e.Graph.Font = New Font("Arial", 10, FontStyle.Regular)

            Dim h, flt As Integer
            ' The text is measured with the form's Graphics and Me.Font, not with the Arial 10
            ' brick font, so the height below is an estimate of the printed text.
            Dim gr As Graphics = Me.CreateGraphics
            Dim sf As StringFormat = New StringFormat
            Dim strSize As SizeF = gr.MeasureString(strFilterInfo, Me.Font)
            gr.Dispose()
            sf.Dispose()

            h = strSize.Height
            ' Estimates how many page widths the text spans, with a 30-unit allowance, and at
            ' least one. The Single result is rounded when stored in an Integer. Example: width
            ' 1000 with client width 700 gives 1000/730 = 1.37, so flt = 1 and h equals one
            ' measured height. Width 300 gives 0.41, which is raised to 1 as well.
            flt = Math.Max(1, strSize.Width / (e.Graph.ClientPageSize.Width + 30))
            ' Continuing the example, a measured height of 80 with flt 2 gives h 160, and the box
            ' drawn below is 160 + 42 = 202 units tall.
            h = flt * strSize.Height

            ' Only text that measures no height gets the fixed 60-unit-high box.
            If h = 0 Then
                e.Graph.DrawString(strFilterInfo, Color.Black, New RectangleF(0.0F, 0.0F, e.Graph.ClientPageSize.Width + 60, 60), DevExpress.XtraPrinting.BorderSide.None)
            Else
                ' The box is 60 units wider than the printable page and 42 units taller than the
                ' estimate, which leaves room for wrapped lines.
                e.Graph.DrawString(strFilterInfo, Color.Black, New RectangleF(0.0F, 0.0F, e.Graph.ClientPageSize.Width + 60, h + 42), DevExpress.XtraPrinting.BorderSide.None)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Follows the same parameter question as the HTML handler, then exports an MHT web archive of
    ''' the grid.
    ''' </summary>
    Private Sub ExpMHT_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpMHT.ItemClick
        Try
            Dim ExpParameter As Boolean = False
            If Parastr.ToString() = "" Then
                ExpParameter = False
            Else
                Dim Msg = MsgBox("Do you want to Export Report with parameter?", MsgBoxStyle.YesNoCancel, "Export Report")

                If Msg = vbYes Or Msg = vbNo Then
                    If Msg = vbYes Then
                        ExpParameter = True
                    Else
                        ExpParameter = False
                    End If
                Else
                    Exit Sub
                End If
            End If
            mExportWithParameter = ExpParameter
            Call ExportTo("MHT Document", "MHT Documents|*.mht", "MHT", "", "Export", True)
        Catch ex As Exception
            If ex.Message.ToString.Contains("because it is being used by another process.") Then
                MessageBox.Show("The file is being used by another process.", "TELLEDOR")
            Else
                MessageBox.Show(ex.Message.ToString(), "TELLEDOR")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks the same parameter question, then exports to PDF, where ExportTo fits the grid to one
    ''' page width.
    ''' </summary>
    Private Sub ExpPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpPDF.ItemClick
        Try
            Dim ExpParameter As Boolean
            If Parastr.ToString() = "" Then
                ExpParameter = False
            Else
                Dim Msg = MsgBox("Do you want to Export Report with parameter?", MsgBoxStyle.YesNoCancel, "Export Report")

                If Msg = vbYes Or Msg = vbNo Then
                    If Msg = vbYes Then
                        ExpParameter = True
                    Else
                        ExpParameter = False
                    End If
                Else
                    Exit Sub
                End If
            End If
            mExportWithParameter = ExpParameter
            Call ExportTo("PDF Document", "PDF Documents|*.pdf", "PDF", "", "Export", True)
        Catch ex As Exception
            If ex.Message.ToString.Contains("because it is being used by another process.") Then
                MessageBox.Show("The file is being used by another process.", "TELLEDOR")
            Else
                MessageBox.Show(ex.Message.ToString(), "TELLEDOR")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the combined "XLS|XLSX" code with both extensions in the filter, and relies on
    ''' ExportTo's default of True for IsFormatted. Errors here show only their raw message, without
    ''' the file-in-use check.
    ''' </summary>
    Private Sub ExpExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpExcel.ItemClick
        Try
            Dim ExpParameter As Boolean

            If Parastr.ToString() = "" Then
                ExpParameter = False
            Else
                Dim Msg = MsgBox("Do you want to Export Report with parameter?", MsgBoxStyle.YesNoCancel, "Export Report")

                If Msg = vbYes Or Msg = vbNo Then
                    If Msg = vbYes Then
                        ExpParameter = True
                    Else
                        ExpParameter = False
                    End If
                Else
                    Exit Sub
                End If
            End If
            mExportWithParameter = ExpParameter
            Call ExportTo("Microsoft Excel Document", "Microsoft Excel|*.xls|Microsoft Excel 2007|*.xlsx", "XLS|XLSX", "", "")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the same parameter question, then writes the grid as an RTF document.
    ''' </summary>
    Private Sub ExpRTF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpRTF.ItemClick
        Try
            Dim ExpParameter As Boolean
            If Parastr.ToString() = "" Then
                ExpParameter = False
            Else
                Dim Msg = MsgBox("Do you want to Export Report with parameter?", MsgBoxStyle.YesNoCancel, "Export Report")

                If Msg = vbYes Or Msg = vbNo Then
                    If Msg = vbYes Then
                        ExpParameter = True
                    Else
                        ExpParameter = False
                    End If
                Else
                    Exit Sub
                End If
            End If
            mExportWithParameter = ExpParameter
            Call ExportTo("RTF Document", "RTF Documents|*.rtf", "RTF", "", "Export", True)
        Catch ex As Exception
            If ex.Message.ToString.Contains("because it is being used by another process.") Then
                MessageBox.Show("The file is being used by another process.", "TELLEDOR")
            Else
                MessageBox.Show(ex.Message.ToString(), "TELLEDOR")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks the same parameter question, then writes delimited text; ExportTo prompts for the
    ''' separator after the file name is chosen.
    ''' </summary>
    Private Sub ExpText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExpText.ItemClick
        Try
            Dim ExpParameter As Boolean
            If Parastr.ToString() = "" Then
                ExpParameter = False
            Else
                Dim Msg = MsgBox("Do you want to Export Report with parameter?", MsgBoxStyle.YesNoCancel, "Export Report")

                If Msg = vbYes Or Msg = vbNo Then
                    If Msg = vbYes Then
                        ExpParameter = True
                    Else
                        ExpParameter = False
                    End If
                Else
                    Exit Sub
                End If
            End If
            mExportWithParameter = ExpParameter
            Call ExportTo("Text Document", "Text Files|*.txt", "TXT", "", "Export", True)
        Catch ex As Exception
            If ex.Message.ToString.Contains("because it is being used by another process.") Then
                MessageBox.Show("The file is being used by another process.", "TELLEDOR")
            Else
                MessageBox.Show(ex.Message.ToString(), "TELLEDOR")
            End If
        End Try
    End Sub

#End Region

#Region " Report OptionsView "

    ''' <summary>
    ''' Copies the check state of the bar item onto the matching pivot grid view option. The four
    ''' handlers after this one follow the same pattern for their own option.
    ''' </summary>
    Private Sub iShowColumnGrandTotals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowColumnGrandTotals.ItemClick
        If iShowColumnGrandTotals.Checked = True Then
            PivotGridControl1.OptionsView.ShowColumnGrandTotals = True
        Else : PivotGridControl1.OptionsView.ShowColumnGrandTotals = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the column header area to match the bar item's check.
    ''' </summary>
    Private Sub iShowColumnHeader_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowColumnHeader.ItemClick
        If iShowColumnHeader.Checked = True Then
            PivotGridControl1.OptionsView.ShowColumnHeaders = True
        Else : PivotGridControl1.OptionsView.ShowColumnHeaders = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides column subtotals to match the bar item's check.
    ''' </summary>
    Private Sub iShowColumnTotals_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowColumnTotals.ItemClick
        If iShowColumnTotals.Checked = True Then
            PivotGridControl1.OptionsView.ShowColumnTotals = True
        Else : PivotGridControl1.OptionsView.ShowColumnTotals = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the data field headers to match the bar item's check.
    ''' </summary>
    Private Sub iShowDataHeaders_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowDataHeaders.ItemClick
        If iShowDataHeaders.Checked = True Then
            PivotGridControl1.OptionsView.ShowDataHeaders = True
        Else : PivotGridControl1.OptionsView.ShowDataHeaders = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the filter header area to match the bar item's check.
    ''' </summary>
    Private Sub iShowFilterHeaders_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowFilterHeaders.ItemClick
        If iShowFilterHeaders.Checked = True Then
            PivotGridControl1.OptionsView.ShowFilterHeaders = True
        Else : PivotGridControl1.OptionsView.ShowFilterHeaders = False
        End If
    End Sub
#End Region

End Class
