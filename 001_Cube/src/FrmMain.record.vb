' Builds default report metadata from the columns of the "TextViewer" table in dsRpt, fills the
' option combo boxes of the pivot customization panels, and exports the chart to a file that the
' user may then open. AddTables writes one RptColumn row per TextViewer column and uses
' Return_ColumnDataType to turn each .NET column type into a one-letter code. InitComboBoxes first
' collapses the option groups, then loads DevExpress enum values and calls FillAvailableColumns to
' list the fields that can be added to the grid. Export runs from ExportChartTo through
' ShowSaveFileDialog to OpenFile. dsRpt must already hold a TextViewer table before AddTables or
' FillAvailableColumns runs.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm



    '-------------- Functions -----------------------'

    ''' <summary>
    ''' Write Table from dataset for Rpt table
    ''' </summary>
    ''' <remarks></remarks>
    Sub AddTables()
        Dim dt As DataTable
        Dim dt1 As DataTable
        Dim dwpvt As DataRow
        ' Indexing dsRpt.Tables("TextViewer") fails if that table is absent; the Catch below
        ' passes any such error on to the caller.
        Try
            ' The Contains checks create each schema only once, but the rows further down are
            ' appended on every call. Calling AddTables twice therefore adds a second set of
            ' column rows and a second level row with the same ids.
            If Not dsRpt.Tables.Contains("RptColumn") Then

                dt = New DataTable("RptColumn")
                ' Only RptID, RptColID, SummaryType, IntervalGrouping and Sort_By_Summary get an
                ' explicit type. Every other column defaults to String, so values such as False or
                ' 0 assigned later are stored as their text forms.
                dt.Columns.Add("RptID", Type.GetType("System.String"))
                dt.Columns.Add("RptLevelId")
                dt.Columns.Add("RptColID", Type.GetType("System.Int32"))
                dt.Columns.Add("ColName")
                dt.Columns.Add("ColCaption")
                dt.Columns.Add("FieldName")
                dt.Columns.Add("ColumnType")
                dt.Columns.Add("ColOrder")
                dt.Columns.Add("IsZeroToNull")
                dt.Columns.Add("IsPivot")
                dt.Columns.Add("PivotArea")
                dt.Columns.Add("OwnerUser")
                dt.Columns.Add("CreatedDateTime")
                dt.Columns.Add("LastModifiedUserID")
                dt.Columns.Add("LastModifiedDateTime")
                dt.Columns.Add("IsPercentage")
                dt.Columns.Add("SummaryType", Type.GetType("System.String"))
                dt.Columns.Add("MultipleTotal")
                dt.Columns.Add("SummaryVariation")
                dt.Columns.Add("IntervalGrouping", Type.GetType("System.String"))
                dt.Columns.Add("ActualData")
                dt.Columns.Add("PivotAreaIndex")
                dt.Columns.Add("Sort_By_Summary", Type.GetType("System.String"))
                dt.Columns.Add("FilterString")
                dt.Columns.Add("DisplayFmt")
                dt.Columns.Add("IsDefault")
                dt.Columns.Add("TopValue_ValueField")
                dt.Columns.Add("TopValue_ShowTop")
                dt.Columns.Add("TopValue_BaseField")
                dt.Columns.Add("TopValue_IsShowOthers")

                dsRpt.Tables.Add(dt)
            End If

            If Not dsRpt.Tables.Contains("RptLevel") Then
                dt1 = New DataTable("RptLevel")
                dt1.Columns.Add("RptID")
                dt1.Columns.Add("RptName")
                dt1.Columns.Add("RptLevelId")
                dt1.Columns.Add("RptLevelNm")
                dt1.Columns.Add("LevelHead")
                dt1.Columns.Add("ParentLevelId")
                dt1.Columns.Add("ParentKeys")
                dt1.Columns.Add("ChildKeys")
                dt1.Columns.Add("OwnerUser")
                ' IsWrap is the one Boolean column in RptLevel; the others hold text.
                dt1.Columns.Add("IsWrap", GetType(Boolean))
                dt1.Columns.Add("Col_HeaderHeight")

                dt1.Columns.Add("LastModifiedDateTime")
                dt1.Columns.Add("CreatedDateTime")

                dsRpt.Tables.Add(dt1)
            End If

            '------ write role for pivot grid ---------'

            For i As Integer = 0 To dsRpt.Tables("TextViewer").Columns.Count - 1 Step 1
                ' Creates one row for each TextViewer column, all under report and level "000001".
                ' RptColID and ColOrder are 1-based, so the third column gets 3 in both.
                dwpvt = dsRpt.Tables("RptColumn").NewRow()

                dwpvt("RptID") = "000001"
                dwpvt("RptLevelId") = "000001"
                dwpvt("RptColID") = Integer.Parse(i + 1)
                ' ColName puts "C" in front of the raw column name, so a column "Amount" becomes
                ' "CAmount". Caption and FieldName keep the name unchanged.
                dwpvt("ColName") = "C" & dsRpt.Tables("TextViewer").Columns(i).ColumnName
                dwpvt("ColCaption") = dsRpt.Tables("TextViewer").Columns(i).ColumnName
                dwpvt("FieldName") = dsRpt.Tables("TextViewer").Columns(i).ColumnName
                ' Stores the one-letter type code for the column (C, N, L, D or I).
                dwpvt("ColumnType") = Return_ColumnDataType(dsRpt.Tables("TextViewer").Columns(i).ColumnName)
                dwpvt("ColOrder") = Integer.Parse(i + 1)
                dwpvt("IsZeroToNull") = 0
                dwpvt("IsPivot") = False
                dwpvt("PivotArea") = 0
                dwpvt("OwnerUser") = 1
                ' Timestamps are stored as formatted text strings, not as DateTime values.
                dwpvt("CreatedDateTime") = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                dwpvt("LastModifiedDateTime") = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                dwpvt("IsPercentage") = False
                ' SummaryType is a String column, so -1 is stored as "-1".
                dwpvt("SummaryType") = -1
                dwpvt("MultipleTotal") = False
                dwpvt("SummaryVariation") = 0
                dwpvt("IntervalGrouping") = 0
                dwpvt("ActualData") = True
                dwpvt("PivotAreaIndex") = 0
                dwpvt("FilterString") = ""
                dwpvt("DisplayFmt") = ""
                dwpvt("IsDefault") = True
                dsRpt.Tables("RptColumn").Rows.Add(dwpvt)
            Next

            ' '-------write default value to Rpt level table -----------'

            Dim dwVal As DataRow
            ' A single level row with the same ids ties all the column rows above to one level.
            ' Its ParentLevelId points back to itself, and parent and child keys are empty.
            dwVal = dsRpt.Tables("RptLevel").NewRow()
            dwVal("RptID") = "000001"
            dwVal("RptName") = "000001"
            dwVal("RptLevelId") = "000001"
            dwVal("RptLevelNm") = "Level" & "000001"
            dwVal("LevelHead") = "Level" & "000001"
            dwVal("ParentLevelId") = "000001"
            dwVal("ParentKeys") = ""
            dwVal("ChildKeys") = ""
            dwVal("OwnerUser") = 1
            dwVal("IsWrap") = False
            dwVal("Col_HeaderHeight") = 0
            dwVal("LastModifiedDateTime") = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            dwVal("CreatedDateTime") = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            dsRpt.Tables("RptLevel").Rows.Add(dwVal)

        Catch ex As Exception
            ' The exception is rethrown to whoever called AddTables.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the .NET type name of a TextViewer column to a code. System.String gives C; Int16,
    ''' Int32, Int64, Byte, Single, Double and Decimal give N; Boolean gives L; DateTime gives D;
    ''' Byte[] gives I. Any other type, for example System.Guid, falls back to C. The match uses the
    ''' full type name from DataType.ToString.
    ''' </summary>
    Function Return_ColumnDataType(ByVal fieldname As String) As String
        Dim str As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString

        If str = "System.String" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "C"
        ElseIf str = "System.Int16" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "N"
        ElseIf str = "System.Int32" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "N"
        ElseIf str = "System.Int64" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "N"
        ElseIf str = "System.Byte" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "N"
        ElseIf str = "System.Single" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "N"
        ElseIf str = "System.Double" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "N"
        ElseIf str = "System.Decimal" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "N"
        ElseIf str = "System.Boolean" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "L"
        ElseIf str = "System.DateTime" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "D"
        ElseIf str = "System.Byte[]" Then
            Dim s As String = dsRpt.Tables("TextViewer").Columns(fieldname).DataType.ToString
            Return "I"
        Else
            Return "C"
        End If

    End Function

    ''' <summary>
    ''' Hides the refresh, set-default and show/hide-comments bar items. Errors are shown in a
    ''' message box titled with the method name and are not passed on.
    ''' </summary>
    Private Sub DisableForViewer()
        Try
            btnRefresh.Visibility = BarItemVisibility.Never

            Me.btnSetMyDefault.Visibility = BarItemVisibility.Never
            Me.btnshowhidecomments.Visibility = BarItemVisibility.Never
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, , "DisableForViewer")
        End Try

    End Sub

#Region "Report Chart Dashboard "

    ''' <summary>
    ''' Steps run in order inside one Try, so an error stops all later steps and is shown in a
    ''' message box titled "InitComboBoxes".
    ''' </summary>
    Private Sub InitComboBoxes()
        Dim values As Array
        Dim variations As Array
        Dim allowedAreas As Array
        Try

            ' Collapses every option group before the combos are filled.
            CollapseDockPanel()

            values = System.Enum.GetValues(GetType(PivotSummaryType))
            For Each t As PivotSummaryType In values
                ' The Custom summary type is left out. A plain "Default" string item is then added
                ' last, so the final entry is not an enum value.
                If t.ToString <> "Custom" Then
                    cboSummaryType.Properties.Items.Add(New ImageComboBoxItem(t.ToString, t, -1))
                End If

            Next
            cboSummaryType.Properties.Items.Add("Default")

            variations = System.Enum.GetValues(GetType(PivotSummaryVariation))
            For Each t As PivotSummaryVariation In variations
                cboSummaryVariationType.Properties.Items.Add(New ImageComboBoxItem(t.ToString, t, -1))
            Next

            ' This index is later overwritten by the assignment of 0 further down.
            cboSummaryVariationType.SelectedIndex = 1

            allowedAreas = [Enum].GetValues(GetType(PivotGroupInterval))
            For Each t As PivotGroupInterval In allowedAreas
                ' Keeps only group intervals whose name starts with "Date" (IndexOf returns 0).
                ' Names such as Default or Numeric are left out.
                If t.ToString.IndexOf("Date") = 0 Then
                    cboGroupinterval.Properties.Items.Add(New ImageComboBoxItem(t.ToString, t, -1))
                End If

            Next

            ' Selects the last entry and then the first, so the final selection is index 0.
            cboGroupinterval.SelectedIndex = cboGroupinterval.Properties.Items.Count - 1
            cboGroupinterval.SelectedIndex = 0

            Dim allowedAreas1 As Array = [Enum].GetValues(GetType(PivotArea))
            For Each t As PivotArea In allowedAreas1

                cboArea.Properties.Items.Add(New ImageComboBoxItem(t.ToString, t, -1))

            Next
            ' Selects the second PivotArea value in enum order.
            cboArea.SelectedIndex = 1

            ' Fields must be loaded before the field combos below are positioned.
            FillAvailableColumns()


            cboSummaryType.SelectedIndex = 0


            cboField.SelectedIndex = 0
            cboSummaryVariationType.SelectedIndex = 0

            cboValueforthefield.SelectedIndex = 0

            cboFieldForSummaryVariation.SelectedIndex = 0

            cboFieldSortBy.SelectedIndex = 0
            cboFieldSortFor.SelectedIndex = 0

            cboDateField.SelectedIndex = 0


            cboFieldMultipalTotal.SelectedIndex = 0

            cboType.Properties.Items.Add("System.String")
            cboType.Properties.Items.Add("System.Decimal")
            cboType.Properties.Items.Add("System.DateTime")
            ' Offers three type names; index 1 selects System.Decimal.
            cboType.SelectedIndex = 1

        Catch ex As Exception
            MsgBox(ex.Message, , "InitComboBoxes")
        End Try

    End Sub

    ''' <summary>
    ''' Collapses all ten option groups so the dock panel opens compact.
    ''' </summary>
    Private Sub CollapseDockPanel()
        SingleTotal.Expanded = False
        SummaryVariation.Expanded = False
        TopValues.Expanded = False
        SortBySummary.Expanded = False
        IntervalGrouping.Expanded = False
        StyleCondition.Expanded = False
        FieldsCustomization.Expanded = False
        AddToCube.Expanded = False
        CreateGroup.Expanded = False
        RemoveGroup.Expanded = False
    End Sub


    ''' <summary>
    ''' Builds the list of fields that can be added to the grid. The source is the TextViewer
    ''' columns when AppRptType is non-empty; otherwise it is the rows of the report column table
    ''' named by tboRptCol.
    ''' </summary>
    Private Sub FillAvailableColumns()
        Dim fld As PivotGridField
        Try

            Dim index As Integer
            Dim rpid As String
            '' reset item first

            fld = New PivotGridField

            ' Branch for TextViewer: a field is listed only if the grid has no field with the same
            ' caption.
            If AppRptType <> "" Then

                For index = 0 To dsRpt.Tables("TextViewer").Columns.Count - 1

                    ' A fresh PivotGridField is created for each column, so combo items never
                    ' share one instance.
                    fld = New PivotGridField

                    Dim dCol As DataColumn = dsRpt.Tables("TextViewer").Columns(index)
                    ' DateTime columns get Date grouping and tag D, and String columns get width
                    ' 100 and tag C. The listed numeric types get the format "#.##" and tag N, so
                    ' 3.456 shows as "3.46" and 0 shows as empty. Other types, such as Boolean,
                    ' get no tag or format.
                    If dCol.DataType.ToString = "System.DateTime" Then
                        fld.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.Date
                        fld.Tag = "D"
                    ElseIf dCol.DataType.ToString = "System.String" Then
                        fld.Width = 100
                        fld.Tag = "C"
                    ElseIf dCol.DataType.ToString = "System.Decimal" Or _
                        dCol.DataType.ToString = "System.Decimal" Or _
                        dCol.DataType.ToString = "System.Int16" Or _
                        dCol.DataType.ToString = "System.Int32" Or _
                        dCol.DataType.ToString = "System.Int64" Or _
                        dCol.DataType.ToString = "System.Double" Then
                        fld.CellFormat.FormatString = "#.##"
                        fld.CellFormat.FormatType = FormatType.Numeric
                        fld.Tag = "N"
                    End If
                    fld.Caption = dCol.Caption
                    fld.FieldName = dCol.ColumnName
                    ' Field names get a "field" prefix, so a column "Amount" becomes
                    ' "fieldAmount".
                    fld.Name = "field" & dCol.ColumnName

                    If Not (getFieldByCaption(dCol.Caption)) Then

                        cboAvailableFields.Properties.Items.Add(New ImageComboBoxItem(fld.ToString, fld, -1))

                    End If


                Next

                ' Leaves early, so the item selection and button enabling below run only in the
                ' report-column branch.
                Exit Sub

            Else
                cboAvailableFields.Properties.Items.Clear()
                cboAvailableFields.Refresh()

            End If

            rpid = CType(dsRpt.Tables(tboRptMain).Rows(0)("RptId"), String).Trim()
            ' Keeps rows with ColVisible = 1 that are either not pivot or have PivotArea 0. The
            ' table must contain the IsPivot, PivotArea and ColVisible columns.
            Dim drs() As DataRow = dsRpt.Tables(tboRptCol).Select("(IsPivot <> 1 or PivotArea = 0) and ColVisible=1")
            For index = 0 To drs.Length - 1


                fld = New PivotGridField
                If Trim(CType(drs(index).Item("ColumnType"), String)) = "D" Then
                    ' The stored GroupInterval text is converted to the enum. DisplayFmt becomes a
                    ' date format only for Date or Default grouping, so a field grouped by another
                    ' interval keeps its default display.
                    fld.GroupInterval = Trim(CType(drs(index).Item("GroupInterval"), String))

                    If fld.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.Date Or fld.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.Default Then
                        If Not IsDBNull(drs(index).Item("DisplayFmt")) Then
                            fld.ValueFormat.FormatType = FormatType.DateTime
                            fld.ValueFormat.FormatString = Trim(CType(drs(index).Item("DisplayFmt"), String))
                        End If
                    End If
                ElseIf Trim(CType(drs(index).Item("ColumnType"), String)) = "C" Then
                    ' C fields need a non-null width value. N fields use DisplayFmt as the cell
                    ' format when it is present and are always formatted as numeric.
                    fld.Width = CType(drs(index).Item("width"), Integer)
                ElseIf Trim(CType(drs(index).Item("ColumnType"), String)) = "N" Then
                    If Not IsDBNull(drs(index).Item("DisplayFmt")) Then
                        fld.CellFormat.FormatString = CType(drs(index).Item("DisplayFmt"), String)
                    End If
                    fld.CellFormat.FormatType = FormatType.Numeric
                End If

                fld.Caption = Trim(CType(drs(index).Item("ColCaption"), String))
                ' In this branch FieldName comes from smyfieldnm and Name from RptColId, unlike
                ' the TextViewer branch.
                fld.FieldName = Trim(CType(drs(index).Item("smyfieldnm"), String))
                fld.Name = Trim(CType(drs(index).Item("RptColId"), String))
                fld.Visible = CBool(drs(index).Item("colvisible"))

                cboAvailableFields.Properties.Items.Add(New ImageComboBoxItem(fld.ToString, fld, -1))

            Next
            cboAvailableFields.SelectedIndex = 1

            ' Add to Cube is enabled only when at least one field is listed; selection then moves
            ' to the first item.
            If cboAvailableFields.Properties.Items.Count > 0 Then
                cboAvailableFields.SelectedIndex = 0

                btnAddToCube.Enabled = True
            Else

                btnAddToCube.Enabled = False

            End If

            ' The Remove button depends on cboAvailableFields1, which this method does not fill.
            If cboAvailableFields1.Properties.Items.Count > 0 Then
                cboAvailableFields1.SelectedIndex = 0

                btnRemovefromCube.Enabled = True
            Else

                btnRemovefromCube.Enabled = False

            End If

        Catch ex As Exception
            ' Rethrown so the caller's handler reports it.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns True if any grid field's caption matches after trimming and ignoring case, so "
    ''' amount " matches "Amount". A grid with no fields always gives False.
    ''' </summary>
    Function getFieldByCaption(ByVal caption1 As String) As Boolean
        For index As Integer = 0 To PivotGridControl1.Fields.Count - 1
            If Trim(PivotGridControl1.Fields(index).Caption).ToUpper = Trim(caption1).ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region


    ''''''''''''''''''' Export excel or image '''''''''''''''''''''
    Private Function ShowSaveFileDialog(ByVal title As String, ByVal filter As String) As String
        Dim sfd As New SaveFileDialog()
        Dim point As Integer
        Dim caption As String = Application.ProductName
        ' The default file name is the text after the last dot in ProductName, so "Suite.Cube"
        ' gives "Cube". With no dot, LastIndexOf returns -1, point becomes 0, and the whole name
        ' is used.
        point = caption.LastIndexOf(".") + 1
        If point > 0 Then
            caption = caption.Substring(point, caption.Length - point)
        End If
        sfd.Title = title
        sfd.FileName = caption
        sfd.Filter = filter
        ' Returns the chosen path, or "" when the dialog is cancelled; callers treat "" as no
        ' export.
        If sfd.ShowDialog() = DialogResult.OK Then
            Return sfd.FileName
        End If
        Return ""
    End Function

    ''' <summary>
    ''' exportFormat picks the ChartControl export method (HTML, MHT, PDF, XLS or IMAGE), and format
    ''' is used only for IMAGE. An unknown format string writes no file but still offers to open the
    ''' path.
    ''' </summary>
    Private Sub ExportChartTo(ByVal title As String, ByVal filter As String, ByVal exportFormat As String, ByVal format As System.Drawing.Imaging.ImageFormat, ByVal checkPrinterAvailable As Boolean)
        Try

            Dim chart As DevExpress.XtraCharts.ChartControl = Me.ChartControl1

            If chart Is Nothing Then
                Return
            End If

            Dim fileName As String = ShowSaveFileDialog("Export To " + title, filter)
            If fileName <> "" Then
                ' Shows a wait cursor during the export and restores the previous cursor before
                ' asking to open the file.
                Dim cur As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor
                If Not (chart Is Nothing) Then
                    Select Case exportFormat
                        Case "HTML"
                            chart.ExportToHtml(fileName)
                        Case "MHT"
                            chart.ExportToMht(fileName)
                        Case "PDF"
                            chart.ExportToPdf(fileName)
                        Case "XLS"
                            chart.ExportToXls(fileName)
                        Case "IMAGE"
                            chart.ExportToImage(fileName, format)
                    End Select
                    Cursor.Current = cur
                    OpenFile(fileName)
                End If
            End If
        Catch ex As Exception
            ' Export errors are shown with their stack trace and are not passed on.
            MsgBox(ex.Message + ex.StackTrace, , "ExportChartTo")
        End Try

    End Sub


    Private Sub OpenFile(ByVal fileName As String)
        ' Nothing is launched unless the user answers Yes.
        If MessageBox.Show("Do you want to open this file?", "Export To...", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                Dim proc As New Process()
                ' Reads the last three characters by reversing the name twice, so "report.TXT"
                ' gives "txt". Such files open in WordPad with the path wrapped in quotes so
                ' spaces survive.
                If StrReverse(Mid(StrReverse(fileName), 1, 3).ToLower) = "txt" Then
                    fileName = String.Format("{0}{1}{0}", Chr(34), fileName)
                    proc.StartInfo.Arguments = fileName
                    proc.StartInfo.FileName = "wordpad.exe"
                Else
                    ' Other files are started by path with the "Open" verb, which relies on the
                    ' system's file association.
                    proc.StartInfo.FileName = fileName
                End If
                proc.StartInfo.Verb = "Open"
                proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proc.Start()
            Catch
                ' Any launch failure shows this one generic message.
                MessageBox.Show(Me, "Cannot find an application on your system suitable for openning the file with exported data.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' The progress bar is reset whether or not the file was opened.
        progress.Position = 0
    End Sub
End Class
