' Adds chart export, chart print preview and printed header and footer drawing to the main form.
' ExportChart reads the clicked item's caption and either hands a title, file filter, format key
' and optional image format to ExportChartTo, or opens a landscape print preview of ChartControl1.
' The preview path keeps its link in chartPreviewLink so the next preview can dispose it.
' createFooter and createHeader take CreateAreaEventArgs and draw text from the filter lists and
' the report dataset into a print area.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private chartPreviewLink As PrintableComponentLink

    Private Sub ExportChart(ByVal sender As Object, ByVal e As EventArgs)
        Dim chartCntrl As DevExpress.XtraCharts.ChartControl
        Try
            ' Dispatch is by the sender's caption text, resolved late-bound; a caption matching no
            ' case does nothing.
            Select Case sender.Text
                Case "Export To HTML"
                    ExportChartTo("HTML Document", "HTML Documents (*.htm; *.html)|*.htm; *.html", "HTML", Nothing, True)
                Case "Export To MHT"
                    ExportChartTo("MHT Document", "MHT Documents (*.mht)|*.mht", "MHT", Nothing, True)
                Case "Export To PDF"
                    ExportChartTo("PDF Document", "PDF Documents (*.pdf)|*.pdf", "PDF", Nothing, True)
                Case "Export To XLS"
                    ExportChartTo("XLS Document", "XLS Documents (*.xls)|*.xls", "XLS", Nothing, True)
                Case "BMP"
                    ' Image captions pass the "IMAGE" key with a concrete ImageFormat, while
                    ' document formats pass Nothing instead.
                    ExportChartTo("Image Document", "Image Documents (*.BMP)|*.bmp", "IMAGE", Imaging.ImageFormat.Bmp, True)
                Case "GIF"
                    ExportChartTo("Image Document", "Image Documents (*.GIF)|*.gif", "IMAGE", Imaging.ImageFormat.Gif, True)
                Case "JPEG"
                    ExportChartTo("Image Document", "Image Documents (*.JPEG)|*.jpeg", "IMAGE", Imaging.ImageFormat.Jpeg, True)
                Case "PNG"
                    ExportChartTo("Image Document", "Image Documents (*.PNG)|*.png", "IMAGE", Imaging.ImageFormat.Png, True)
                Case "Print Preview"
                    chartCntrl = ChartControl1
                    If Not chartCntrl Is Nothing Then
                        chartCntrl.OptionsPrint.SizeMode = DevExpress.XtraCharts.Printing.PrintSizeMode.Zoom
                        ' Disposes the printing system and link left by the previous preview
                        ' before building new ones.
                        If chartPreviewLink IsNot Nothing Then
                            If chartPreviewLink.PrintingSystem IsNot Nothing Then chartPreviewLink.PrintingSystem.Dispose()
                            chartPreviewLink.Dispose()
                            chartPreviewLink = Nothing
                        End If
                        Dim ps As PrintingSystem = New PrintingSystem()
                        ' A new printing system and link are built on every preview, replacing the
                        ' previous link in the field; the ones built by the previous preview are disposed.
                        PrintableComponentLink1 = New PrintableComponentLink(ps)
                        chartPreviewLink = PrintableComponentLink1
                        PrintableComponentLink1.Component = ChartControl1
                        ' Stretch is set after the Zoom assignment above, so Stretch is the size
                        ' mode in effect when the dialog opens.
                        ChartControl1.OptionsPrint.SizeMode = DevExpress.XtraCharts.Printing.PrintSizeMode.Stretch
                        PrintableComponentLink1.Landscape = True
                        PrintableComponentLink1.ShowPreviewDialog()
                    End If
            End Select
        Catch ex As Exception
            ' Any failure, including one inside ExportChartTo, is reported with its message and
            ' stack trace and not rethrown.
            MsgBox(ex.Message + ex.StackTrace, , "ExportChart")
        End Try
    End Sub

    ''' <summary>
    ''' Joins the lstFilter items and then the lstfilterinfo texts into one line, with each item in
    ''' brackets and comma-separated. For example, filters A and B plus condition X give "Filter
    ''' info :[A] , [B] Style Conditions : [X]".
    ''' </summary>
    Private Sub createFooter(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim str As String
        Try
            If lstFilter.Items.Count > 0 Then str += "Filter info :"
            For i As Integer = 0 To lstFilter.Items.Count - 1
                ' The last item in each list gets no trailing comma separator.
                If i = lstFilter.Items.Count - 1 Then
                    str += "[" & lstFilter.Items(i).ToString & "] "
                Else
                    str += "[" & lstFilter.Items(i).ToString & "] , "
                End If
            Next
            If lstfilterinfo.Items.Count > 0 Then str += "Style Conditions : "
            For i As Integer = 0 To lstfilterinfo.Items.Count - 1
                If i = lstfilterinfo.Items.Count - 1 Then
                    str += "[" & lstfilterinfo.Items(i).Text & "]"
                Else
                    str += "[" & lstfilterinfo.Items(i).Text & "] , "
                End If
            Next

            ' Draws the joined text left-aligned in 6-point Tahoma, within a band 50 units high
            ' that spans the page's client width.
            e.Graph.StringFormat = New DevExpress.XtraPrinting.BrickStringFormat(StringAlignment.Near)
            e.Graph.Font = New Font("Tahoma", 6, FontStyle.Regular)
            Dim rec As New RectangleF(0, 0, e.Graph.ClientPageSize.Width, 50)
            e.Graph.DrawString(str, Color.Black, rec, DevExpress.XtraPrinting.BorderSide.None)
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, , "createFooter")
        End Try
    End Sub

    Private Sub createHeader(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        Dim tstr As String
        Try
            ' The title is drawn only when AppRptType is empty.
            If AppRptType = "" Then
                Try
                    If Parastr <> "" Then
                        ' Takes RptHead from the first row of the table named by tboRptMain and
                        ' strips its newlines from Parastr. For example, " Sales " with "Region A"
                        ' & NewLine & "Q1" gives "Sales For Region AQ1".
                        tstr = Trim(dsRpt.Tables(tboRptMain).Rows(0)("RptHead")) + " For " & Parastr.Replace(Environment.NewLine, "")
                    Else
                        tstr = Trim(dsRpt.Tables(tboRptMain).Rows(0)("RptHead"))
                    End If
                    Dim str As String = tstr
                    e.Graph.StringFormat = New DevExpress.XtraPrinting.BrickStringFormat(StringAlignment.Center)
                    e.Graph.Font = New Font("Tahoma", 14, FontStyle.Bold)
                    Dim rec As New RectangleF(0, 0, e.Graph.ClientPageSize.Width, 50)
                    e.Graph.DrawString(str, Color.Black, rec, DevExpress.XtraPrinting.BorderSide.None)
                Catch es As Exception
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, , "createHeader")
        End Try
    End Sub

    ''' <summary>
    ''' The handler has an empty body, so clicking DockPanel2 has no effect here.
    ''' </summary>
    Private Sub DockPanel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DockPanel2.Click

    End Sub
End Class
