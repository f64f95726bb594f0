' Loads report data into the cube form's shared DataSet dsRpt and prepares the pivot grid and its
' chart. LoadForm is the entry point: it wires the print and chart export handlers, asks for a
' mode through frmCubeOptions, and then fills dsRpt through one of several paths. Text and Excel
' reports go through TextViewer; other reports go through a server connection (FetchData) or a
' saved XML file. Every path must leave a table named "TextViewer" in dsRpt, because LoadForm then
' binds the pivot grid to it before calling InitComboBoxes, DisableForViewer and ChartSettings.
' SetStylePercentage and SetStyleCondition apply display formats and conditional styles from the
' RptColumn and StyleConditions tables.
#Region " Imports "
Imports System.Data.OleDb
Imports System.IO
Imports System.Resources
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.PivotGridControl
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid.Data
Imports System.Runtime.InteropServices
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraCharts
Imports DevExpress.Utils.Win
Imports System.Threading.Thread
Imports System.Xml
Imports FileReader

#End Region

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
    'Variables used for Text (Flat File Viewer)

#Region "Constructor Destructor"
    ''' <summary>
    ''' Runs once at form load; any exception here shows the message with its stack trace and ends
    ''' the process with exit code -1.
    ''' </summary>
    Private Sub LoadForm()
        Try
            AddHandler PrintableComponentLink1.CreateReportHeaderArea, AddressOf createHeader
            AddHandler PrintableComponentLink1.CreateReportFooterArea, AddressOf createFooter

            'Save Chart as image Context menu
            Dim context As New ContextMenu
            ' Every entry, including the image submenu items, is wired to the same ExportChart
            ' handler, which receives the clicked MenuItem as sender.
            context.MenuItems.Add("Export To HTML", New EventHandler(AddressOf ExportChart))
            context.MenuItems.Add("Export To MHT", New EventHandler(AddressOf ExportChart))
            context.MenuItems.Add("Export To PDF", New EventHandler(AddressOf ExportChart))
            context.MenuItems.Add("Export To XLS", New EventHandler(AddressOf ExportChart))
            Dim item As New MenuItem
            item.MenuItems.Add("BMP", New EventHandler(AddressOf ExportChart))
            item.MenuItems.Add("GIF", New EventHandler(AddressOf ExportChart))
            item.MenuItems.Add("JPEG", New EventHandler(AddressOf ExportChart))
            item.MenuItems.Add("PNG", New EventHandler(AddressOf ExportChart))
            item.Text = "Export To Image"
            ' Index 4 places the image submenu after the four "Export To" entries and before
            ' "Print Preview".
            context.MenuItems.Add(4, item)
            context.MenuItems.Add("Print Preview", New EventHandler(AddressOf ExportChart))
            ChartControl1.ContextMenu = context


            'Text Viewer
            If AppRptType <> "" Then
                ' The report type is compared in upper case, so "text", "Text" and "TEXT" all take
                ' the text/Excel path; any other non-empty type takes the database/XML path.
                If AppRptType.ToUpper = "TEXT" Or AppRptType.ToUpper = "EXCEL" Then 'Text View
                    Me.BarBtnItmSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    Using oFrmOpt As New frmCubeOptions
                        oFrmOpt.TopMost = True
                        oFrmOpt.ShowDialog()
                        ' Cancelling the options dialog ends the whole process rather than just
                        ' closing the form.
                        If oFrmOpt.DialogResult = Windows.Forms.DialogResult.Cancel Then Environment.Exit(-1)
                        ' The mode is read from the shared frmCubeOptions.appMode after the dialog
                        ' closes, not from the dialog instance.
                        AppMode = Convert.ToInt32(frmCubeOptions.appMode)
                    End Using
                    TextViewer()
                Else 'OLAP VIEW
                    Using oFrmOpt As New frmCubeOptions
                        oFrmOpt.TopMost = True
                        oFrmOpt.ShowDialog()
                        If oFrmOpt.DialogResult = Windows.Forms.DialogResult.Cancel Then Environment.Exit(-1)
                        AppMode = Convert.ToInt32(frmCubeOptions.appMode)
                    End Using

                    btnShowParameters.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    ' Modes 0 and 1 differ only in the second argument passed to
                    ' FrmServerConnectivity; both read the shared ServerConnStr and ds afterwards
                    ' and take the query, provider and report name from row 0 of their tables.
                    If AppMode = 0 Then
                        Using oFrmConnection As New DataServer.Forms.FrmServerConnectivity(1, 0)
                            oFrmConnection.TopMost = True
                            oFrmConnection.ShowDialog()
                            strConnectionString = DataServer.Forms.FrmServerConnectivity.ServerConnStr
                            strQuery = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0)("Query"))
                            strProvider = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("DataServer").Rows(0)("Provider"))
                            strReportName = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0)("RptName"))
                        End Using
                        Me.Text = "Cube -" & strReportName
                        FetchData()
                    ElseIf AppMode = 1 Then
                        Using oFrmConnection As New DataServer.Forms.FrmServerConnectivity(1, 1)
                            oFrmConnection.TopMost = True
                            oFrmConnection.ShowDialog()
                            strConnectionString = DataServer.Forms.FrmServerConnectivity.ServerConnStr
                            strQuery = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0)("Query"))
                            strProvider = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("DataServer").Rows(0)("Provider"))
                            strReportName = Convert.ToString(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Rows(0)("RptName"))
                        End Using
                        Me.Text = "Cube -" & strReportName
                        FetchData()
                    ElseIf AppMode = 2 Then
                        ' Mode 2 restores a saved report, schema included, straight into dsRpt, so
                        ' the XML must already contain the "TextViewer" table that is bound below.
                        Dim DialogObject As New OpenFileDialog
                        DialogObject.Filter = "XML Files(*.XML)|*.xml"
                        DialogObject.ShowDialog()
                        If DialogObject.FileName <> String.Empty Then
                            dsRpt.ReadXml(DialogObject.FileName, XmlReadMode.ReadSchema)
                            strReportName = Convert.ToString(dsRpt.Tables("RptLevel").Rows(0)("RptName"))
                            Me.Text = "Cube -" & strReportName
                        Else
                            MsgBox("Please select file.")
                            Environment.Exit(-1)
                        End If
                    End If
                End If
                ' Binds whichever "TextViewer" table the chosen path produced; if no such table
                ' exists, the lookup yields Nothing and the grid gets no data.
                PivotGridControl1.DataSource = dsRpt.Tables("TextViewer")
                InitComboBoxes()
                DisableForViewer()
                ChartSettings()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.OkOnly, "LoadForm")
            Environment.Exit(-1)
        End Try
    End Sub
    'Fetch Database
    Private Sub FetchData()
        ' Any failure is rethrown to LoadForm, which reports it and exits.
        Try
            Using oConn As New OleDbConnection(strConnectionString)
                ' A newly created connection is always closed, so this opens it before the adapter
                ' runs strQuery.
                If oConn.State = ConnectionState.Closed Then
                    oConn.Open()
                End If
                Dim da As New OleDbDataAdapter(strQuery, oConn)
                ' The name "TextViewer" is the name LoadForm binds the pivot grid to.
                Dim dt As New DataTable("TextViewer")
                da.Fill(dt)
                dsRpt.Tables.Add(dt)
                ' The connectivity tables are added as copies because a DataTable can belong to
                ' only one DataSet; adding the originals would throw while they are still in the
                ' shared ds.
                dsRpt.Tables.Add(DataServer.Forms.FrmServerConnectivity.ds.Tables("DataServer").Copy)
                dsRpt.Tables.Add(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptLevel").Copy)
                dsRpt.Tables.Add(DataServer.Forms.FrmServerConnectivity.ds.Tables("RptColumn").Copy)
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ChartSettings()
        Try
            ' str_CSET records each completed step, so the error message below shows how far chart
            ' setup got before a failure.
            str_CSET = "ChartSettings"
            ' These view types are left out of the chart type list; every other ViewType value is
            ' added in enum order.
            Dim ViewTypes() As ViewType = {ViewType.PolarArea, ViewType.PolarLine, ViewType.SideBySideGantt, ViewType.SideBySideRangeBar, ViewType.RangeBar, ViewType.Gantt, ViewType.PolarPoint, ViewType.Stock, ViewType.CandleStick, ViewType.Bubble}
            For Each arrayEnumValue As ViewType In [Enum].GetValues(GetType(ViewType))
                If Array.IndexOf(ViewTypes, arrayEnumValue) >= 0 Then Continue For

                comboChartType.Properties.Items.Add(arrayEnumValue)
            Next
            str_CSET = str_CSET & "|" & "comboChartType Filled"
            If dsRpt.Tables.Contains("ViewOptions") Then
                If dsRpt.Tables("ViewOptions").Rows.Count > 0 Then
                    For Length As Integer = 0 To comboChartType.Properties.Items.Count - 1
                        ' A saved chart type in row 0 of ViewOptions is matched case-insensitively
                        ' against the listed names; with no match or no ViewOptions table, the
                        ' selection stays empty.
                        If comboChartType.Properties.Items(Length).ToString.ToLower = dsRpt.Tables("ViewOptions").Rows(0)("ChartType").ToString.ToLower Then
                            comboChartType.SelectedItem = comboChartType.Properties.Items(Length)
                        End If
                    Next
                End If
            End If

            str_CSET = str_CSET & "|" & "comboChartType SelectedItem"
            ' Falls back to a line chart when nothing was restored.
            If comboChartType.SelectedItem Is Nothing Then comboChartType.SelectedItem = ViewType.Line
            ' The chart reads its data from the pivot grid; "Series", "Arguments" and "Values" are
            ' the column names the pivot grid's chart data source exposes.
            ChartControl1.DataSource = PivotGridControl1
            str_CSET = str_CSET & "|" & "ChartControl DataSource Attached"
            ChartControl1.SeriesDataMember = "Series"
            ChartControl1.SeriesTemplate.ArgumentDataMember = "Arguments"
            str_CSET = str_CSET & "|" & "ChartControl Series & Arguement attached"
            ChartControl1.SeriesTemplate.ValueDataMembers.AddRange(New String() {"Values"})
            ' Selecting index 1 in comboBoxEdit1 makes the chart series come from the grid's
            ' vertical layout; any other index uses the horizontal one.
            PivotGridControl1.OptionsChartDataSource.ChartDataVertical = (comboBoxEdit1.SelectedIndex = 1)
            ' The selected ViewType is passed as its integer value to switch the template's view.
            ChartControl1.SeriesTemplate.ChangeView(CInt(comboChartType.SelectedItem))
            str_CSET = str_CSET & "|" & "ChartControl ChangeView"
            ' Only 3D diagrams get runtime rotation, zooming and scrolling; 2D diagrams keep their
            ' defaults.
            If (TypeOf ChartControl1.Diagram Is Diagram3D) Then
                Dim diagram As Diagram3D = CType(ChartControl1.Diagram, Diagram3D)
                diagram.RuntimeRotation = True
                diagram.RuntimeZooming = True
                diagram.RuntimeScrolling = True
            End If
            ChartControl1.SeriesTemplate.Label.Visible = checkShowPointLabels.Checked
            str_CSET = str_CSET & "|" & "ChartControl Over"
        Catch ex As Exception
            ' Errors are shown but not rethrown, so the form keeps loading with a partly
            ' configured chart.
            MsgBox(ex.Message & "|" & str_CSET.ToString & ex.StackTrace, MsgBoxStyle.OkOnly, "ChartSettings")
        End Try
    End Sub

    Private Sub SetStylePercentage()
        Try
            ' Formats apply only to a restored report (mode 2) whose type is exactly "Excel"; this
            ' comparison is case-sensitive, unlike the one in LoadForm.
            If AppMode = 2 Then
                Dim Field As PivotGridField
                If Convert.ToString(AppRptType) = "Excel" Then
                    Try
                        ' Only RptColumn rows with a non-empty DisplayFmt are used; each row's
                        ' ColCaption names the pivot field that receives the format.
                        If dsRpt.Tables("RptColumn").Select("DisplayFmt <> ''").Length > 0 Then
                            For iFmt As Integer = 0 To dsRpt.Tables("RptColumn").Select("DisplayFmt <> ''").Length - 1
                                Field = PivotGridControl1.Fields(Convert.ToString(dsRpt.Tables("RptColumn").Select("DisplayFmt <> ''")(iFmt)("ColCaption")))
                                ' Fields tagged "D" are formatted as dates only while grouped by
                                ' Date or Default; other group intervals such as year produce
                                ' values that are not full dates.
                                If Field.Tag = "D" Then
                                    If Field.GroupInterval = PivotGroupInterval.Date Or Field.GroupInterval = PivotGroupInterval.Default Then
                                        Field.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                        Field.ValueFormat.FormatString = dsRpt.Tables("RptColumn").Select("DisplayFmt <> ''")(iFmt)("DisplayFmt")
                                    End If
                                End If
                                ' For example, a row with ColCaption "Amount" and DisplayFmt "n2"
                                ' on a field tagged "N" shows that field's values as numbers with
                                ' two decimals.
                                If Field.Tag = "N" Then
                                    Field.ValueFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                    Field.ValueFormat.FormatString = dsRpt.Tables("RptColumn").Select("DisplayFmt <> ''")(iFmt)("DisplayFmt")
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        ' Formatting errors are shown and the load continues; the outer handler
                        ' below ignores any other error.
                        MsgBox(ex.Message, MsgBoxStyle.OkOnly, "SetStylePercentage")
                    End Try
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    'Conditional Appearence
    Private Sub SetStyleCondition()
        Dim TmpCondition As PivotGridStyleFormatCondition
        Try
            ' One format condition is built per StyleConditions row; if that table is missing, the
            ' lookup fails and the exception reaches the caller.
            For Row As Integer = 0 To dsRpt.Tables("StyleConditions").Rows.Count - 1
                TmpCondition = New PivotGridStyleFormatCondition()
                ' The grid field is found by ColumnName, and its caption is then set to that same
                ' name.
                TmpCondition.Field = PivotGridControl1.Fields(dsRpt.Tables("StyleConditions").Rows(Row)("ColumnName").ToString)
                TmpCondition.Field.Caption = dsRpt.Tables("StyleConditions").Rows(Row)("ColumnName")
                TmpCondition.Condition = dsRpt.Tables("StyleConditions").Rows(Row)("Condition")
                TmpCondition.Value1 = dsRpt.Tables("StyleConditions").Rows(Row)("Value1")
                TmpCondition.Value2 = dsRpt.Tables("StyleConditions").Rows(Row)("Value2")
                TmpCondition.ApplyToCell = dsRpt.Tables("StyleConditions").Rows(Row)("IsCell")
                TmpCondition.ApplyToGrandTotalCell = dsRpt.Tables("StyleConditions").Rows(Row)("IsGrandTotalCell")
                TmpCondition.ApplyToTotalCell = dsRpt.Tables("StyleConditions").Rows(Row)("IsTotalCell")
                TmpCondition.ApplyToCustomTotalCell = dsRpt.Tables("StyleConditions").Rows(Row)("IsCustomTotalCell")
                ' BackColor and ForeColor are stored as ARGB integers.
                TmpCondition.Appearance.BackColor = Color.FromArgb(dsRpt.Tables("StyleConditions").Rows(Row)("BackColor"))
                TmpCondition.Appearance.ForeColor = Color.FromArgb(dsRpt.Tables("StyleConditions").Rows(Row)("ForeColor"))
                ' The bold flag picks Bold or Regular, built from the condition's current font so
                ' that size and family are kept.
                If (dsRpt.Tables("StyleConditions").Rows(Row)("IsBold") = True) Then
                    TmpCondition.Appearance.Font = New Font(TmpCondition.Appearance.Font, Drawing.FontStyle.Bold)
                Else
                    TmpCondition.Appearance.Font = New Font(TmpCondition.Appearance.Font, Drawing.FontStyle.Regular)
                End If
                ' UseFont must be set, or the grid ignores the font assigned above.
                TmpCondition.Appearance.Options.UseFont = True
                PivotGridControl1.FormatConditions.Add(TmpCondition)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'Method used for Flat File Viewer & Excel
    Private Sub TextViewer()
        Try
            Dim Field1 As New PivotGridField
            ' Does nothing when dsRpt already has a "TextViewer" table, so data that is already
            ' loaded is not read again.
            If Not dsRpt.Tables.Contains("TextViewer") Then
                If AppRptType.ToLower = "text" Then
                    ' The current mode is copied to the shared ClsConstant.AppMode before any
                    ' FileReader dialog runs.
                    ClsConstant.AppMode = AppMode
                    If AppMode = 0 Then
                        'Call TextReader to Read Files Data
                        Using oFrmTextReader As New FileReader.TextReader

                            If oFrmTextReader.ShowDialog = Windows.Forms.DialogResult.OK Then
                                dsRpt.Tables.Add(oFrmTextReader.GeneratedTable) 'Cloning of data table from dataset removed copy coz in case he wishes to view data back ie apply new group on existing data
                                ' Renaming index 0 relies on dsRpt having had no tables before the
                                ' add.
                                dsRpt.Tables(0).TableName = "TextViewer"
                                str_FileNames = oFrmTextReader.SelectedFiles()
                                Me.Text = "Cube - Text Data Analyser"
                                AddTables()
                            Else
                                Environment.Exit(-1)
                            End If
                        End Using
                    ElseIf AppMode = 2 Then
                        Dim DialogObject As New OpenFileDialog
                        DialogObject.Filter = "XML Files(*.XML)|*.xml"
                        DialogObject.ShowDialog()
                        If DialogObject.FileName <> String.Empty Then
                            dsRpt.ReadXml(DialogObject.FileName, XmlReadMode.ReadSchema)
                            Me.Text = "Cube - Text Data Analyser"
                        Else
                            MsgBox("Please select file.")
                            Environment.Exit(-1)
                        End If
                    End If
                ElseIf AppRptType.ToLower = "excel" Then
                    ClsConstant.AppMode = AppMode
                    If AppMode = 0 Then
                        Using oFrmExcelReader As New FileReader.ER
                            If oFrmExcelReader.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' The Excel table is added as a copy, unlike the text path, which
                                ' adds the reader's table itself.
                                dsRpt.Tables.Add(oFrmExcelReader.GeneratedTable.Copy())
                                dsRpt.Tables(0).TableName = "TextViewer"
                                str_FileNames = oFrmExcelReader.SelectedFiles()
                                Me.Text = "Cube - Excel Data Analyser"
                                AddTables()
                                Dim differenceDs As DataSet
                                ProgID = oFrmExcelReader.ProgessID
                                ' Ddetails supplies extra tables, which are appended as copies
                                ' alongside "TextViewer".
                                differenceDs = oFrmExcelReader.Ddetails()
                                For loop1 As Integer = 0 To differenceDs.Tables.Count - 1
                                    dsRpt.Tables.Add(differenceDs.Tables(loop1).Copy())
                                Next
                                'Kill Background Process
                                Dim Processes As Process() = Process.GetProcesses()
                                For Each process As Process In Processes
                                    ' The process whose Id matches the reader's ProgessID is ended
                                    ' after its data has been copied.
                                    If process.Id = ProgID Then process.Kill()
                                Next process
                            Else
                                Environment.Exit(-1)
                                Exit Sub
                            End If
                        End Using
                    ElseIf AppMode = 2 Then
                        'Call ExcelReader to Read Files Data
                        Dim DialogObject As New OpenFileDialog
                        DialogObject.Filter = "XML Files(*.XML)|*.xml"
                        DialogObject.ShowDialog()
                        If DialogObject.FileName <> String.Empty Then
                            dsRpt.ReadXml(DialogObject.FileName, XmlReadMode.ReadSchema)
                            Me.Text = "Cube - Excel Data Analyser"
                            ' A saved file that already has "TextViewer" is used as is; otherwise
                            ' the Excel reader is run again without user input to rebuild it.
                            If dsRpt.Tables.Contains("TextViewer") Then

                            Else
                                Using oFrmExcelReader As New FileReader.ER
                                    Dim TemptDS As New DataSet
                                    ' Mode 3 is set before EditMode, NextBtnClick and
                                    ' FinishBtnClick drive the reader through its steps on the
                                    ' chosen file.
                                    ClsConstant.AppMode = 3
                                    oFrmExcelReader.EditMode(DialogObject.FileName)
                                    oFrmExcelReader.NextBtnClick()
                                    oFrmExcelReader.FinishBtnClick()
                                    Dim differenceDs As DataSet
                                    ProgID = oFrmExcelReader.ProgessID
                                    differenceDs = oFrmExcelReader.Ddetails()
                                    For loop1 As Integer = 0 To differenceDs.Tables.Count - 1
                                        TemptDS.Tables.Add(differenceDs.Tables(loop1).Copy())
                                    Next
                                    Dim tmpTable As New DataTable("TextViewer")
                                    ' The reader's "Viewer" table is copied under the name
                                    ' "TextViewer" so that LoadForm can bind it.
                                    tmpTable = TemptDS.Tables("Viewer").Copy
                                    tmpTable.TableName = "TextViewer"
                                    TemptDS.Tables.Add(tmpTable)
                                    dsRpt = New DataSet
                                    ' dsRpt is replaced with a copy of the rebuilt set, dropping
                                    ' the tables ReadXml had loaded into it.
                                    dsRpt = TemptDS.Copy()
                                    'Kill Background Process
                                    Dim Processes As Process() = Process.GetProcesses()
                                    For Each process As Process In Processes
                                        If process.Id = ProgID Then process.Kill()
                                    Next process
                                End Using
                            End If

                        Else
                            MsgBox("Please select file.")
                            Environment.Exit(-1)
                        End If
                    ElseIf AppMode = 3 Then 'Excel Save To Xml
                        ' Mode 3 runs the reader's steps without EditMode and appends its Ddetails
                        ' tables to dsRpt as copies.
                        Using oFrmExcelReader As New FileReader.ER
                            ClsConstant.AppMode = 3
                            oFrmExcelReader.NextBtnClick()
                            oFrmExcelReader.FinishBtnClick()
                            Dim differenceDs As DataSet
                            differenceDs = oFrmExcelReader.Ddetails()
                            For loop1 As Integer = 0 To differenceDs.Tables.Count - 1
                                dsRpt.Tables.Add(differenceDs.Tables(loop1).Copy())
                            Next
                        End Using
                    End If
                ElseIf AppRptType.ToLower = "xml" Then
                    Using oFrmXMLDialog As New FileReader.XMLViewer
                        ClsConstant.AppMode = AppMode
                        If oFrmXMLDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                            ' dsRpt is replaced by the viewer's Ddetails DataSet itself, not by a
                            ' copy.
                            dsRpt = oFrmXMLDialog.Ddetails
                            str_FileNames = oFrmXMLDialog.SelectedFiles()
                            Me.Text = "View - XML Data Analyser"
                        Else
                            Environment.Exit(-1)
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            Exit Sub
                        End If
                    End Using
                End If
            End If
        Catch ex As Exception
            ' Errors are shown and then passed back to the caller.
            MessageBox.Show(ex.Message, "Data Analyser", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After being shown here, the error is rethrown; when called from LoadForm, it is
            ' reported again and the process exits.
            Throw
        Finally
        End Try
    End Sub
#End Region

End Class
