Imports Cube.Common
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts
Imports System.IO
Imports DevExpress.XtraPivotGrid.Win
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports DevExpress.Utils.Ribbon
Imports DevExpress.XtraGrid.Export
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports DevExpress.XtraPivotGrid.Printing
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraReports.UI
Imports DevExpress.Utils.Frames.Controls
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.Data.Filtering
Imports System.Web.UI.WebControls
Imports DevExpress.Utils.Paint
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration"

#End Region

#Region "Style Conditions"

    ''' <summary>
    ''' Rebuilds every pivot format condition from the StyleConditions table, so conditions from an
    ''' earlier layout never linger. Fields whose caption contains "%" are skipped entirely. Rows
    ''' match a field when their ColumnName equals the field's FieldName, with single quotes doubled
    ''' so a name such as O'Neil stays a valid Select literal. Each matching row becomes one
    ''' condition. A field with three rows therefore gets three independent conditions.
    ''' </summary>
    Private Sub SetStyleConditions()
        Try
            Dim fld As PivotGridField
            Dim styleCondition As PivotGridStyleFormatCondition
            ' Clearing first is what makes repeated calls idempotent; without it each call would
            ' stack another copy of every condition on the grid.
            PivotGridControl1.FormatConditions.Clear()
            For i As Integer = 0 To PivotGridControl1.Fields.Count - 1
                fld = PivotGridControl1.Fields(i)
                ' VB's And does not short-circuit, so the caption check also runs when the table
                ' is absent. That is harmless here because only the Select below depends on the
                ' table.
                If Not dsRpt.Tables("StyleConditions") Is Nothing And Not fld.Caption.Contains("%") Then
                    Dim foundrows() As DataRow = dsRpt.Tables("StyleConditions").Select("ColumnName = '" & fld.FieldName.Replace("'", "''") & "'")
                    For n As Integer = 0 To foundrows.Length - 1
                        styleCondition = New PivotGridStyleFormatCondition
                        ' The row values are assigned through late binding. The table must hold
                        ' Boolean flags, a condition value the grid accepts, and comparison
                        ' operands; a DBNull in any of these columns throws and ends the whole
                        ' loop.
                        styleCondition.ApplyToCell = foundrows(n).Item("IsCell")
                        styleCondition.ApplyToGrandTotalCell = foundrows(n).Item("IsGrandTotalCell")
                        styleCondition.ApplyToTotalCell = foundrows(n).Item("IsTotalCell")
                        styleCondition.Condition = foundrows(n).Item("Condition")
                        styleCondition.Value1 = foundrows(n).Item("Value1")
                        styleCondition.Value2 = foundrows(n).Item("Value2")
                        styleCondition.ApplyToCustomTotalCell = foundrows(n).Item("IsCustomTotalCell")

                        ' IsBold is optional, so older tables without the column still load. A
                        ' DBNull value leaves the appearance font untouched, yet UseFont is still
                        ' switched on for that case.
                        If dsRpt.Tables("StyleConditions").Columns.Contains("IsBold") Then
                            If Not foundrows(n).Item("IsBold") Is DBNull.Value Then
                                If foundrows(n).Item("IsBold") Then
                                    styleCondition.Appearance.Font = New Font(styleCondition.Appearance.Font, FontStyle.Bold)
                                Else
                                    styleCondition.Appearance.Font = New Font(styleCondition.Appearance.Font, FontStyle.Regular)
                                End If
                            End If
                            styleCondition.Appearance.Options.UseFont = True
                        End If


                        ' The colours are stored as packed ARGB integers. FromArgb unpacks all
                        ' four channels, so a stored value with a zero alpha byte produces a fully
                        ' transparent colour.
                        styleCondition.Appearance.BackColor = Color.FromArgb(foundrows(n).Item("BackColor"))
                        styleCondition.Appearance.Options.UseBackColor = True
                        styleCondition.Appearance.ForeColor = Color.FromArgb(foundrows(n).Item("ForeColor"))
                        styleCondition.Appearance.Options.UseForeColor = True

                        styleCondition.Field = fld
                        PivotGridControl1.FormatConditions.Add(styleCondition)
                        ' Releasing the reference only clears the local variable; the grid keeps
                        ' the condition that was just added.
                        styleCondition = Nothing
                    Next
                End If
            Next
        Catch ex As Exception
            ' Any failure is reported with its stack trace and stops processing. Conditions
            ' already added before the failing row stay on the grid.
            MsgBox(ex.Message + ex.StackTrace, , "SetStyleConditions")
        End Try
    End Sub

#End Region



#Region " Formula"


    ''' <summary>
    ''' Builds a PivotGridField for each RptColumn row whose IsDefault is false and lists each
    ''' caption in cboFormulaList. ColumnType decides the treatment: D and S fields go to the row
    ''' area, N fields to the data area with a numeric format. Any other code leaves datatype empty,
    ''' which also sends that field to the data area.
    ''' </summary>
    Private Sub Set_FormulaColumn()

        Try
            Dim drRows() As DataRow = dsRpt.Tables("RptColumn").Select("IsDefault=false")
            Dim f As PivotGridField
            Dim datatype As String

            For i As Integer = 0 To drRows.Length - 1
                f = New PivotGridField
                datatype = String.Empty
                f.FieldName = drRows(i).Item("ColName")
                f.Tag = Convert.ToString(drRows(i).Item("ColumnType"))
                f.ToolTips.HeaderText = drRows(i).Item("ColName")
                ' The row id is stored in the form-level id field and reused as the field's Name,
                ' so the name is the numeric RptColId rendered as text.
                id = Convert.ToInt32(drRows(i).Item("RptColId"))
                f.Name = id
                If f.Tag = "D" Then
                    datatype = "System.DateTime"
                ElseIf f.Tag = "S" Then
                    datatype = "System.String"
                ElseIf f.Tag = "N" Then
                    datatype = "System.Decimal"
                Else
                End If
                f.Caption = drRows(i).Item("ColName")
                If datatype = "System.String" Or datatype = "System.DateTime" Then
                    f.Area = PivotArea.RowArea
                Else
                    ' The "00.00" pattern pads to two integer digits, so a value of 5.5 displays
                    ' as 05.50.
                    f.CellFormat.FormatString = "00.00"
                    f.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    f.Area = PivotArea.DataArea
                End If

                ' When chkOnActualData is unchecked, a decimal field is made unbound. It reads its
                ' values from the row's FieldName column and uses a custom summary instead of the
                ' built-in aggregates.
                If Not chkOnActualData.Checked And datatype = "System.Decimal" Then
                    f.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    f.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    f.UnboundFieldName = drRows(i).Item("FieldName")
                    f.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                End If

                If chkOnActualData.Checked Or datatype <> "System.Decimal" Then
                    cboFormulaList.Properties.Items.Add(f.Caption)
                    ' Setting SelectedIndex to 0 on every pass leaves the first added caption
                    ' selected once the loop finishes.
                    cboFormulaList.SelectedIndex = 0
                Else
                    cboFormulaList.Properties.Items.Add(f.Caption)
                    cboFormulaList.SelectedIndex = 0
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region " Pivot Events"

    ''' <summary>
    ''' Vetoes moving a field into the row, column or data area when that area already holds 255
    ''' fields. The counts are taken from the current layout before the move.
    ''' </summary>
    Private Sub PivotGridControl1_FieldAreaChanging(ByVal sender As Object, ByVal e As PivotAreaChangingEventArgs) Handles PivotGridControl1.FieldAreaChanging
        ' The double negative reads "if the area is unchanged". Reordering inside the same area
        ' skips both the limit check and the prevArea update.
        If Not e.Field.Area <> e.NewArea Then
            Return
        End If
        ' prevArea keeps the field's index within its old area, captured before the move takes
        ' effect.
        Me.prevArea = e.Field.AreaIndex
        Dim RowAreaCount As Integer = 0
        Dim ColumnAreaCount As Integer = 0
        Dim DataAreaCount As Integer = 0
        Dim fld As PivotGridField
        For Each fld In PivotGridControl1.Fields
            If fld.Area = PivotArea.RowArea Then
                RowAreaCount = RowAreaCount + 1
            ElseIf fld.Area = PivotArea.ColumnArea Then
                ColumnAreaCount = ColumnAreaCount + 1
            ElseIf fld.Area = PivotArea.DataArea Then
                DataAreaCount = DataAreaCount + 1
            End If
        Next


        ' Each limit check returns right after vetoing, so the user sees at most one message per
        ' move.
        If e.NewArea = PivotArea.RowArea Then
            If RowAreaCount = 255 Then
                MsgBox("Maximum size of column in row area is 256.Cannot add column")
                e.Allow = False
                Return
            End If
        End If

        If e.NewArea = PivotArea.DataArea Then
            If DataAreaCount = 255 Then
                MsgBox("Maximum size of column in Data area is 256.Cannot add column")
                e.Allow = False
                Return
            End If
        End If

        If e.NewArea = PivotArea.ColumnArea Then
            If ColumnAreaCount = 255 Then
                MsgBox("Maximum size of column in column area is 256.Cannot add column")
                e.Allow = False
            Else
            End If
        Else
        End If

    End Sub

#End Region


#Region " PivotGrid Filter"

    ''' <summary>
    ''' Refreshes the filter list each time a field filter changes, which keeps lstFilter and
    ''' RptColumn.FilterString in step with the grid.
    ''' </summary>
    Private Sub PivotGridControl1_FieldFilterChanged(ByVal sender As Object, ByVal e As PivotFieldEventArgs) Handles PivotGridControl1.FieldFilterChanged
        ShowFilterInfo()
    End Sub

    ''' <summary>
    ''' Describes each filtered field using whichever value list is shorter. Fewer excluded than
    ''' included values gives "&lt;&gt;" or "not in"; otherwise it gives "=" or "in". The text is
    ''' written to lstFilter and to the first RptColumn row whose ColCaption equals the field
    ''' caption. Unfiltered fields get a DBNull FilterString.
    ''' </summary>
    Private Sub ShowFilterInfo()
        Dim i_FilterInfo As String
        Dim li As Integer
        Dim gi As Integer
        Dim fld As PivotGridField
        lstFilter.Items.Clear()
        Dim i As Integer
        For i = 0 To PivotGridControl1.Fields.Count - 1
            fld = PivotGridControl1.Fields(i)
            If fld.FilterValues.HasFilter Then
                ' On a tie, for example two values excluded and two included, the included branch
                ' is taken.
                If fld.FilterValues.ValuesExcluded.Length < fld.FilterValues.ValuesIncluded.Length Then
                    ' A single excluded value gives text like "Region  <> North". It is written to
                    ' RptColumn here and again by the loop after the branch, with the same string.
                    If fld.FilterValues.ValuesExcluded.Length = 1 Then
                        i_FilterInfo = fld.Caption & "  <> " & fld.FilterValues.ValuesExcluded(0).ToString
                        Dim ps1 As Integer
                        For ps1 = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                            If dsRpt.Tables("RptColumn").Rows(ps1)("ColCaption").ToString = fld.Caption.ToString Then
                                dsRpt.Tables("RptColumn").Rows(ps1)("FilterString") = i_FilterInfo.ToString
                                Exit For
                            End If
                        Next
                        dsRpt.Tables("RptColumn").AcceptChanges()
                    Else
                        i_FilterInfo = fld.Caption & "  not in ("
                        For li = 0 To fld.FilterValues.ValuesExcluded.Length - 1
                            i_FilterInfo = i_FilterInfo & fld.FilterValues.ValuesExcluded(li).ToString & " ,"
                        Next
                        ' Each value is followed by " ,". Trimming one character leaves a trailing
                        ' space, so A and B become "Region  not in (A ,B  )".
                        i_FilterInfo = i_FilterInfo.Substring(0, i_FilterInfo.Length - 1)
                        i_FilterInfo = i_FilterInfo & " )"
                    End If
                    lstFilter.Items.Add(i_FilterInfo)

                    Dim ps As Integer
                    For ps = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                        If dsRpt.Tables("RptColumn").Rows(ps)("ColCaption").ToString = fld.Caption.ToString Then
                            dsRpt.Tables("RptColumn").Rows(ps)("FilterString") = i_FilterInfo.ToString
                            Exit For
                        End If
                    Next
                    ' AcceptChanges marks the edited row as unchanged. The FilterString therefore
                    ' does not show up as a pending modification in the DataSet's change tracking.
                    dsRpt.Tables("RptColumn").AcceptChanges()
                Else
                    If fld.FilterValues.ValuesIncluded.Length = 1 Then
                        i_FilterInfo = fld.Caption & "  = " & fld.FilterValues.ValuesIncluded(0).ToString
                    Else
                        i_FilterInfo = fld.Caption & "  in ("
                        For gi = 0 To fld.FilterValues.ValuesIncluded.Length - 1
                            i_FilterInfo = i_FilterInfo & fld.FilterValues.ValuesIncluded(gi).ToString & " ,"
                        Next
                        i_FilterInfo = i_FilterInfo.Substring(0, i_FilterInfo.Length - 1)
                        i_FilterInfo = i_FilterInfo & " )"
                    End If
                    lstFilter.Items.Add(i_FilterInfo)

                    Dim ps As Integer
                    For ps = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                        If dsRpt.Tables("RptColumn").Rows(ps)("ColCaption").ToString = fld.Caption.ToString Then
                            dsRpt.Tables("RptColumn").Rows(ps)("FilterString") = i_FilterInfo.ToString
                            Exit For
                        End If
                    Next
                    dsRpt.Tables("RptColumn").AcceptChanges()
                End If

            Else
                Dim pc As Integer
                For pc = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                    If dsRpt.Tables("RptColumn").Rows(pc)("ColCaption").ToString = fld.Caption.ToString Then
                        ' Clearing FilterString here means a field whose filter was removed no
                        ' longer carries stale text into a saved report.
                        dsRpt.Tables("RptColumn").Rows(pc)("FilterString") = DBNull.Value
                        Exit For
                    End If
                Next
                dsRpt.Tables("RptColumn").AcceptChanges()
            End If
        Next
    End Sub

    Private Sub PivotGridControl1_HideCustomizationForm(ByVal sender As Object, ByVal e As EventArgs) Handles PivotGridControl1.HideCustomizationForm
        InitCustomization(False)
    End Sub
    ''' <summary>
    ''' Keeps the showCustomization flag and the button caption in step. The grid's show and hide
    ''' events both route through this method, so closing the form directly also resets the caption.
    ''' </summary>
    Private Sub InitCustomization(ByVal show As Boolean)
        showCustomization = show
        btnChartSettings.Text = CType(IIf(showCustomization, "Hide Customization Form", "Show Customization Form"), String)
    End Sub
    Private Sub PivotGridControl1_ShowCustomizationForm(ByVal sender As Object, ByVal e As EventArgs) Handles PivotGridControl1.ShowCustomizationForm
        InitCustomization(True)
    End Sub

#End Region

#Region " Email Exports"

    Private Sub btnEmailExcel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEmailExcel.ItemClick

        Try
            ' The filter string lists two types, and the extension list "XLS|XLSX" matches them in
            ' the same order: XLS for the first entry, XLSX for the second.
            ExportTo("Microsoft Excel Document", "Microsoft Excel|*.xls|Microsoft Excel 2007|*.xlsx", "XLS|XLSX", "", "Email", True)
        Catch ex As Exception
            ' Each email export handler catches its own errors and shows only the message, so one
            ' failed export leaves the form usable.
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub btnEmailTEXT_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEmailTEXT.ItemClick

        Try
            ' Same call shape as the Excel export, with a single filter entry and a single
            ' extension.
            ExportTo("Text Document", "Text Files|*.txt", "TXT", "", "Email", True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub btnEmailHTML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEmailHTML.ItemClick
        Try
            ' HTML variant; only the title, filter and extension arguments differ from the other
            ' email handlers.
            ExportTo("HTML Document", "HTML Documents|*.html", "HTML", "", "Email", True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnEmailPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEmailPDF.ItemClick
        Try
            ' PDF variant of the same email export call.
            ExportTo("PDF Document", "PDF Documents|*.pdf", "PDF", "", "Email", True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnEmailMHT_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEmailMHT.ItemClick
        Try
            ' MHT variant of the same email export call.
            ExportTo("MHT Document", "MHT Documents|*.mht", "MHT", "", "Email", True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnEmailRTF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEmailRTF.ItemClick
        Try
            ' RTF variant of the same email export call.
            ExportTo("RTF Document", "RTF Documents|*.rtf", "RTF", "", "Email", True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub



#End Region



#Region " Show Parameters"

    ''' <summary>
    ''' Lists the source files in a message box. With no str_FileNames, the first FileDetails row's
    ''' FileName is shown. Otherwise the semicolon-separated list is split and each name gets its
    ''' own line.
    ''' </summary>
    Private Sub btnShowParameters_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowParameters.ItemClick

        Dim str As String = ""

        If str_FileNames = "" Then
            str = "Selected Files : " & dsRpt.Tables("FileDetails").Rows(0).Item("FileName")
        Else
            ' For "a.csv;b.csv" the text becomes "Selected Files : a.csv" followed by a new line
            ' and "b.csv". A trailing semicolon adds an empty final line.
            For i As Integer = 0 To str_FileNames.Split(CChar(";")).Length - 1
                If Convert.ToString(str) = "" Then
                    str = "Selected Files : " & str_FileNames.Split(CChar(";"))(i).ToString()
                Else
                    str = str.ToString() + Environment.NewLine + str_FileNames.Split(CChar(";"))(i).ToString()
                End If
            Next
        End If

        MessageBox.Show(str.ToString, "File Details", MessageBoxButtons.OK)

    End Sub

#End Region

#Region " BarChkItm_StyleConditions"

    ''' <summary>
    ''' The dock panel follows the check state. Show and Visibility are both set so the panel also
    ''' reappears after it was auto-hidden or closed.
    ''' </summary>
    Private Sub BarChkItm_StyleConditions_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarChkItm_StyleConditions.ItemClick
        If BarChkItm_StyleConditions.Checked Then
            DockPanel2.Show()
            DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
        Else
            DockPanel2.Hide()
            DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the style-conditions toggle, applied to the filter information panel.
    ''' </summary>
    Private Sub BarChkItm_FilterInfo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarChkItm_FilterInfo.ItemClick
        If BarChkItm_FilterInfo.Checked Then
            FilterInfo.Show()
            FilterInfo.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
        Else
            FilterInfo.Hide()
            FilterInfo.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        End If
    End Sub

#End Region

#Region " Save in XML"

    ''' <summary>
    ''' Saves the report DataSet as XML together with its schema, so it can be reloaded with the
    ''' same column types. Yes keeps every table. No saves a copy without the Viewer and TextViewer
    ''' tables. Cancel only reports that nothing was saved.
    ''' </summary>
    Private Sub BarBtnItmSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnItmSave.ItemClick
        Try
            Dim res As DialogResult
            res = MessageBox.Show("Do you want to save xml with data?", "Save", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If res = DialogResult.Cancel Then
                MessageBox.Show("Saving Cancelled", "Save", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf res = DialogResult.Yes Then
                ' In the Yes branch the layout is written into RptColumn only after a path was
                ' chosen. Dismissing the dialog therefore leaves dsRpt untouched.
                Dim path As String = ShowSaveFileDialog("", "Xmlfiles (*.xml)|*.xml")
                If Not path = "" Then
                    Set_PivotArea_RptColumn()
                    dsRpt.WriteXml(path, XmlWriteMode.WriteSchema)
                    MsgBox("Report Saved Successfully.", MsgBoxStyle.Information, "Save Successfully")
                End If
            ElseIf res = DialogResult.No Then
                ' Here the layout is written before the dialog opens. dsRpt is updated even if the
                ' user then cancels the file choice.
                Set_PivotArea_RptColumn()
                Dim dsCopy As New DataSet
                ' Removing the tables from a copy keeps them in dsRpt, so the open report keeps
                ' its data after saving.
                dsCopy = dsRpt.Copy
                If dsCopy.Tables.Contains("Viewer") Then
                    dsCopy.Tables.Remove("Viewer")
                End If
                If dsCopy.Tables.Contains("TextViewer") Then
                    dsCopy.Tables.Remove("TextViewer")
                End If
                Dim path As String = ShowSaveFileDialog("", "Xmlfiles (*.xml)|*.xml")
                If Not path = "" Then
                    dsCopy.WriteXml(path, XmlWriteMode.WriteSchema)
                    MsgBox("Report Saved Successfully.", MsgBoxStyle.Information, "Save Successfully")
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Records each grid field's area and position into its RptColumn row so a saved file can
    ''' restore the layout. The row is found by FieldName, falling back to ColName. The area codes
    ''' are 1 row, 2 column, 3 filter and 4 data, and every visited row is flagged IsPivot.
    ''' </summary>
    Private Sub Set_PivotArea_RptColumn()

        Try
            Dim drRow As DataRow
            Dim fl As Object
            For Each fl In PivotGridControl1.Fields
                If dsRpt.Tables("RptColumn").Select("FieldName='" + CType(fl, DevExpress.XtraPivotGrid.PivotGridField).FieldName.Replace("'", "''") + "'").Length = 0 Then
                    ' If neither FieldName nor ColName matches, indexing the empty result throws.
                    ' The exception is rethrown, which aborts the save in the caller.
                    drRow = dsRpt.Tables("RptColumn").Select("ColName='" + CType(fl, DevExpress.XtraPivotGrid.PivotGridField).FieldName.Replace("'", "''") + "'")(0)
                Else
                    drRow = dsRpt.Tables("RptColumn").Select("FieldName='" + CType(fl, DevExpress.XtraPivotGrid.PivotGridField).FieldName.Replace("'", "''") + "'")(0)
                End If

                If CType(fl, DevExpress.XtraPivotGrid.PivotGridField).Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea Then
                    drRow.Item("PivotArea") = 2
                ElseIf CType(fl, DevExpress.XtraPivotGrid.PivotGridField).Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                    drRow.Item("PivotArea") = 4
                ElseIf CType(fl, DevExpress.XtraPivotGrid.PivotGridField).Area = DevExpress.XtraPivotGrid.PivotArea.RowArea Then
                    drRow.Item("PivotArea") = 1
                ElseIf CType(fl, DevExpress.XtraPivotGrid.PivotGridField).Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea Then
                    drRow.Item("PivotArea") = 3
                End If
                drRow.Item("IsPivot") = True
                ' AreaIndex is the position within the area, so together with PivotArea it fixes
                ' both where the field sits and its order there.
                drRow.Item("PivotAreaIndex") = CType(fl, DevExpress.XtraPivotGrid.PivotGridField).AreaIndex
            Next
            ' Accepting changes once after the loop marks all layout edits as unchanged before the
            ' caller writes the XML.
            dsRpt.Tables("RptColumn").AcceptChanges()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


End Class
