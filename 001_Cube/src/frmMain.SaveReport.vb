' Writes the pivot grid's current layout back into the report dataset and drives the formula
' editor. Save walks each pivot field and either updates its matching RptColumn row or adds a new
' one whose id, from getIDExist, is also stored as the field's Name. saveStyleConditions later
' parses that Name back into RptColId, so Save must have run for any field that has a format
' condition. RefreshFields clears the grid and selector lists before a layout is rebuilt, and the
' formula handlers read formulas from TextViewer when AppRptType is non-empty and from the level
' data table otherwise.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.Printing
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.Charts.Model
Imports System.Xml.Serialization
Imports DevExpress.XtraPivotGrid.Data

Partial Public Class frmMain
    Inherits XtraForm
    Private Sub Save()
        Try
            Dim strFilter As String
            Dim Exist As Boolean = False
            Dim FSourceData As DataSet
            Dim fld As PivotGridField = New PivotGridField()
            Dim FdrFlt() As DataRow
            tboRptMain = "RptLevel"
            tboRptCol = "RptColumn"
            tborptlevel = "RptLevel"
            ' The report id is taken from the first RptLevel row, because tboRptMain and
            ' tborptlevel both name that table here; an empty table makes this line throw.
            Dim vrptid As String = CStr(dsRpt.Tables(tboRptMain).Rows(0).Item("RptId")).Trim
            If PivotGridControl1.Fields.Count = 0 Then
                Exit Sub
            End If
            For i As Integer = 0 To PivotGridControl1.Fields.Count - 1
                fld = PivotGridControl1.Fields(i)
                ' Only fields without a summary variation are saved; fields showing a variation
                ' are passed over untouched.
                If fld.SummaryVariation = DevExpress.Data.PivotGrid.PivotSummaryVariation.None Then
                    ' A field's row is matched first by its name with a "C" prefix and then by the
                    ' bare name, so a field named Amt matches ColName "CAmt" before "Amt".
                    FdrFlt = dsRpt.Tables(tboRptCol).Select("ColName='C" & fld.FieldName & "'")
                    If FdrFlt.Length = 0 Then
                        FdrFlt = dsRpt.Tables(tboRptCol).Select("ColName='" & fld.FieldName & "'")
                    End If
                    ' When a row exists it is updated in place; otherwise the Else branch builds
                    ' and appends a new row.
                    If Not FdrFlt.Length = 0 Then
                        strFilter = getFilterString(fld)
                        If Not strFilter.Trim = "" Then
                            FdrFlt(0)("FilterString") = strFilter
                        Else
                            FdrFlt(0)("FilterString") = ""
                        End If
                        ' The Tag decides which format is kept: date fields ("D") keep their value
                        ' format only when grouped by exact date or by default, and numeric fields
                        ' ("N") keep their cell format.
                        If fld.Tag = "D" Then
                            If fld.GroupInterval = PivotGroupInterval.Date Or fld.GroupInterval = PivotGroupInterval.Default Then
                                If Not fld.ValueFormat.FormatString Is Nothing Then
                                    FdrFlt(0)("DisplayFmt") = fld.ValueFormat.FormatString
                                End If
                            End If
                        ElseIf fld.Tag = "N" Then
                            If Not fld.CellFormat.FormatString Is Nothing Then
                                FdrFlt(0)("DisplayFmt") = fld.CellFormat.FormatString
                            End If
                        End If
                        ' A field counts as a percentage when its caption appears in str_FldPer;
                        ' the flag is rewritten on every save, so a caption removed from that list
                        ' clears it.
                        If str_FldPer.Contains(fld.Caption) Then FdrFlt(0)("IsPercentage") = True Else FdrFlt(0)("IsPercentage") = False
                        FdrFlt(0)("IsPivot") = True
                        ' Areas are saved as codes 1 to 4 (row, column, filter, data); a field in
                        ' any other area keeps its previous code.
                        If fld.Area = PivotArea.RowArea Then
                            FdrFlt(0)("pivotArea") = 1
                        ElseIf fld.Area = PivotArea.ColumnArea Then
                            FdrFlt(0)("pivotArea") = 2
                        ElseIf fld.Area = PivotArea.FilterArea Then
                            FdrFlt(0)("pivotArea") = 3
                        ElseIf fld.Area = PivotArea.DataArea Then
                            FdrFlt(0)("pivotArea") = 4
                        End If
                        ' A Sum summary is stored as -1 on an existing row, and a new row keeps
                        ' the -1 set just above.
                        If Not fld.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum Then
                            FdrFlt(0)("SummaryType") = fld.SummaryType
                        Else
                            FdrFlt(0)("SummaryType") = -1
                        End If
                        ' For a user-defined row, a custom-summary field built from an unbound
                        ' expression saves that expression as its FieldName.
                        If FdrFlt(0)("IsDefault") = False Then
                            If Not fld.UnboundFieldName = "" And fld.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then
                                FdrFlt(0)("FieldName") = fld.UnboundFieldName
                            ElseIf Not Convert.ToString(dsRpt.Tables(0).Columns(fld.FieldName)) = "" Then
                            End If
                        End If
                        If fld.CustomTotals.Count = 5 Then
                        End If
                        ' Both the position within the area and the overall field index are stored
                        ' so the layout can be restored in order.
                        FdrFlt(0)("PivotAreaIndex") = fld.AreaIndex
                        FdrFlt(0)("colorder") = fld.Index
                        ' A field that now has a saved row is taken out of the available-fields
                        ' list.
                        If cboAvailableFields.Properties.Items.Contains(fld) Then cboAvailableFields.Properties.Items.Remove(fld)
                    Else
                        ' The source column is looked up in TextViewer; unless the field is a
                        ' custom unbound summary, that column must exist, or reading its
                        ' expression below throws.
                        Dim fldcolumn As DataColumn = dsRpt.Tables("TextViewer").Columns(fld.FieldName)
                        Dim fldcolfield As String = ""
                        Dim fldcolfieldtype As String = ""
                        If Not fld.UnboundFieldName = "" And fld.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then
                            fldcolfield = fld.UnboundFieldName
                            fldcolfieldtype = "System.Decimal"
                        Else
                            fldcolfield = fldcolumn.Expression
                            fldcolfieldtype = fldcolumn.DataType.ToString
                        End If
                        Dim namevalue As DataRow
                        namevalue = dsRpt.Tables(tboRptCol).NewRow
                        namevalue.Item("rptid") = vrptid
                        namevalue.Item("rptLevelId") = dsRpt.Tables(tborptlevel).Rows(0).Item("rptlevelid")
                        ' The new id is one above the largest RptColId already in RptColumn.
                        ' Because each new row is added before the loop moves on, two new fields
                        ' saved in one pass with existing ids 1, 2 and 5 get 6 and then 7.
                        id = getIDExist(1, CType(dsRpt.Tables(tborptlevel).Rows(0).Item("rptlevelid"), String))
                        namevalue.Item("rptcolid") = id
                        ' Setting the field's Name to the new id is what lets saveStyleConditions
                        ' link a format condition back to this row.
                        fld.Name = id
                        namevalue.Item("colname") = fld.FieldName
                        namevalue.Item("colcaption") = fld.Caption
                        If fld.Tag = "D" Then
                            If fld.GroupInterval = PivotGroupInterval.Date Or fld.GroupInterval = PivotGroupInterval.Default Then
                                If Not fld.ValueFormat.FormatString Is Nothing Then
                                    namevalue.Item("DisplayFmt") = fld.ValueFormat.FormatString
                                End If
                            End If
                        ElseIf fld.Tag = "N" Then
                            If Not fld.CellFormat.FormatString Is Nothing Then
                                namevalue.Item("DisplayFmt") = fld.CellFormat.FormatString
                            End If
                        End If
                        namevalue.Item("fieldname") = fld.FieldName
                        ' The column type letter comes from the data type: Decimal becomes "N",
                        ' String "C" and DateTime "D"; any other type leaves columntype unset.
                        If fldcolfieldtype = "System.Decimal" Then
                            namevalue.Item("columntype") = "N"
                        ElseIf fldcolfieldtype = "System.String" Then
                            namevalue.Item("columntype") = "C"
                        ElseIf fldcolfieldtype = "System.DateTime" Then
                            namevalue.Item("columntype") = "D"
                            namevalue.Item("IsPercentage") = False
                        End If
                        namevalue.Item("colorder") = fld.Index
                        namevalue.Item("PivotAreaIndex") = fld.AreaIndex
                        namevalue.Item("ispivot") = True
                        ' The area is saved as the field's numeric area value plus one.
                        namevalue.Item("PivotArea") = fld.Area + 1
                        ' The summary type starts at -1, which stands for Sum, and is replaced
                        ' only for other summary types.
                        namevalue.Item("summarytype") = -1
                        If Not fld.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum Then
                            namevalue.Item("SummaryType") = fld.SummaryType
                        Else
                        End If
                        strFilter = getFilterString(fld)
                        namevalue.Item("FilterString") = strFilter
                        ' Rows added here are marked as not default.
                        namevalue.Item("IsDefault") = "false"
                        dsRpt.Tables(tboRptCol).Rows.Add(namevalue)
                    End If
                Else
                End If
            Next
            FSourceData = New DataSet()
            FillAvailableColumns()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub saveStyleConditions()
        Try
            Dim drRow As DataRow
            Dim fld As PivotGridField
            Dim stylecon As PivotGridStyleFormatCondition
            ' Each format condition becomes one new row in the style-condition table; the loop
            ' only adds rows and never clears the table.
            For icon As Integer = 0 To PivotGridControl1.FormatConditions.Count - 1
                fld = CType(PivotGridControl1.FormatConditions(icon).Field, PivotGridField)
                ' A condition whose field is not attached to a grid is skipped.
                If fld.PivotGrid Is Nothing Then
                Else
                    stylecon = fld.PivotGrid.FormatConditions(icon)
                    drRow = dsRpt.Tables(tboRptStyleConditions).NewRow
                    drRow("RptId") = 0
                    ' RptColId is parsed from the field's Name, which Save sets to the column id;
                    ' a Name that is not numeric makes CInt throw.
                    drRow("RptColId") = CInt(fld.Name)
                    drRow("DomainID") = 0
                    drRow("RptLevelID") = 0
                    drRow("Condition") = CInt(stylecon.Condition)
                    ' StyleId numbers conditions from 1 in grid order, so the third condition is
                    ' saved as 3.
                    drRow("StyleId") = icon + 1
                    ' A condition of None has both values reset to 0, and a DBNull in either value
                    ' resets the other to 0 before both are copied into the row.
                    If stylecon.Condition = FormatConditionEnum.None Then
                        stylecon.Value1 = 0
                        stylecon.Value2 = 0
                    End If
                    If IsDBNull(stylecon.Value2) Then stylecon.Value1 = 0
                    If IsDBNull(stylecon.Value1) Then stylecon.Value2 = 0
                    drRow("Value1") = stylecon.Value1
                    drRow("Value2") = stylecon.Value2
                    drRow("IsCell") = stylecon.ApplyToCell
                    drRow("IsGrandTotalCell") = stylecon.ApplyToGrandTotalCell
                    drRow("IsTotalCell") = stylecon.ApplyToTotalCell
                    drRow("IsCustomTotalCell") = stylecon.ApplyToCustomTotalCell
                    ' Colours are saved as ARGB integers.
                    drRow("BackColor") = stylecon.Appearance.BackColor.ToArgb
                    drRow("ForeColor") = stylecon.Appearance.ForeColor.ToArgb
                    ' Boldness is saved only when the table has an IsBold column, so tables
                    ' without that column still load.
                    If dsRpt.Tables(tboRptStyleConditions).Columns.Contains("IsBold") Then
                        drRow("IsBold") = stylecon.Appearance.Font.Bold
                    End If
                    dsRpt.Tables(tboRptStyleConditions).Rows.Add(drRow)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Function getIDExist(ByVal id As Integer, ByVal levelname As String) As Integer
        Try
            ' The expression "1=1" selects every row, so this is the largest RptColId in the whole
            ' table; an empty table gives DBNull, which becomes 0, so the first id is 1.
            Dim maxId As Object = dsRpt.Tables("RptColumn").Compute("Max(RptColId)", "1=1")
            If IsDBNull(maxId) Then maxId = 0
            id = CInt(maxId + 1)
            Return id
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Encodes a field's filter as text: "" when no filter is set, "@@" followed by the excluded
    ''' values, or "##" followed by the included values, each list joined by commas.
    ''' </summary>
    Public Function getFilterString(ByVal FilterField As PivotGridField) As String
        If FilterField.FilterValues.HasFilter Then
            Dim strFilter As String
            Dim i As Integer
            ' The shorter list is stored: with values A, B, C and D and only C excluded, 1
            ' excluded is fewer than 3 included, giving "@@C". When both lists are the same
            ' length, the included list is used.
            If FilterField.FilterValues.ValuesExcluded.Length < FilterField.FilterValues.ValuesIncluded.Length Then
                strFilter = "@@"
                For i = 0 To FilterField.FilterValues.ValuesExcluded.Length - 1
                    strFilter += FilterField.FilterValues.ValuesExcluded(i).ToString + ","
                Next
                ' The trailing comma left by the loop is removed.
                strFilter = strFilter.Substring(0, strFilter.Length - 1)
                Return strFilter
            Else
                strFilter = "##"
                For i = 0 To FilterField.FilterValues.ValuesIncluded.Length - 1
                    strFilter += FilterField.FilterValues.ValuesIncluded(i).ToString + ","
                Next
                ' The trailing comma is removed only if one was added, so an empty included list
                ' gives just "##".
                If strFilter.EndsWith(",") Then strFilter = strFilter.Substring(0, strFilter.Length - 1)
                Return strFilter
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' With isformula False this clears the whole pivot layout, including fields, format
    ''' conditions, filter lists and every field selector; with True it keeps them and clears only
    ''' the area, type, summary, summary-variation and group-interval lists.
    ''' </summary>
    Private Sub RefreshFields(ByVal isformula As Boolean)
        Try
            If Not isformula Then
                PivotGridControl1.Fields.Clear()
                PivotGridControl1.Refresh()
                PivotGridControl1.FormatConditions.Clear()
                lstFilter.Items.Clear()
                lstFilter.Refresh()
                lstfilterinfo.Items.Clear()
                lstfilterinfo.Refresh()
                cboAvailableFields.Properties.Items.Clear()
                cboAvailableFields.Refresh()
                cboAvailableFields1.Properties.Items.Clear()
                cboAvailableFields1.Refresh()
                cboDateField.Properties.Items.Clear()
                cboDateField.Refresh()
                cboField.Properties.Items.Clear()
                cboField.Refresh()
                cboDisplayFmtField.Properties.Items.Clear()
                cboDisplayFmtField.Refresh()
                cboBasedOn.Properties.Items.Clear()
                cboBasedOn.Refresh()
                cboFieldForSummaryVariation.Properties.Items.Clear()
                cboFieldForSummaryVariation.Refresh()
                cboFieldSortBy.Properties.Items.Clear()
                cboFieldSortBy.Refresh()
                cboFieldSortFor.Properties.Items.Clear()
                cboFieldSortFor.Refresh()
                cboGroupinterval.Properties.Items.Clear()
                cboGroupinterval.Refresh()
                cboSummaryType.Properties.Items.Clear()
                cboSummaryType.Refresh()
                cboSummaryVariationType.Properties.Items.Clear()
                cboSummaryVariationType.Refresh()
                cboValueforthefield.Properties.Items.Clear()
                cboValueforthefield.Refresh()
                cboFieldMultipalTotal.Properties.Items.Clear()
                cboFieldMultipalTotal.Refresh()
                cboFieldHideMultipal.Properties.Items.Clear()
                cboFieldHideMultipal.SelectedIndex = -1
                cboFieldHideMultipal.Refresh()
                cboRemoveGroup.Properties.Items.Clear()
                cboRemoveGroup.Refresh()
                cboRemoveGroup.SelectedIndex = -1
                cboStyleCondition.Properties.Items.Clear()
                cboStyleCondition.Refresh()
                cboPercetage.Properties.Items.Clear()
                cboPercetage.Refresh()
                cboFormulaList.Properties.Items.Clear()
                cboFormulaList.SelectedIndex = -1
                lstFieldGroupList.Items.Clear()
                lstFieldGroupList.Refresh()
            End If
            ' These lists are cleared in both modes, and the dock panel is then collapsed.
            cboArea.Properties.Items.Clear()
            cboArea.Refresh()
            cboType.Properties.Items.Clear()
            cboType.Refresh()
            cboSummaryType.Properties.Items.Clear()
            cboSummaryType.Refresh()
            cboSummaryVariationType.Properties.Items.Clear()
            cboSummaryVariationType.Refresh()

            cboGroupinterval.Properties.Items.Clear()
            cboGroupinterval.Refresh()
            CollapseDockPanel()
        Catch ex As Exception
            ' Errors are shown in a message box with the stack trace rather than passed to the
            ' caller.
            MsgBox(ex.Message & ex.StackTrace, , "RefreshFields")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the chosen formula into the editor. A name that is a column of the source table counts
    ''' as a data-column expression and checks chkOnActualData1; otherwise the name is matched to a
    ''' pivot field's caption, and its unbound expression is shown as Decimal with that box cleared.
    ''' </summary>
    Private Sub cboFormulaList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFormulaList.SelectedIndexChanged
        Try
            Dim fld1 As PivotGridField
            Dim fld As PivotGridField
            If cboFormulaList.EditValue Is Nothing Then
                txtBtnFormulaEdit.Text = ""
                Exit Sub
            End If
            ' A non-empty AppRptType selects TextViewer as the source table; otherwise the first
            ' table of dsleveldata is used, the same choice txtBtnFormulaEdit_Click makes.
            If AppRptType <> "" Then
                If dsRpt.Tables("TextViewer").Columns.Contains(cboFormulaList.EditValue.ToString) Then
                    txtBtnFormulaEdit.Text = dsRpt.Tables("TextViewer").Columns(cboFormulaList.EditValue.ToString).Expression
                    txtFormulaType.Text = dsRpt.Tables("TextViewer").Columns(cboFormulaList.EditValue.ToString).DataType.ToString
                    chkOnActualData1.Checked = True
                Else
                    fld1 = FieldByCaption(cboFormulaList.EditValue.ToString)
                    ' If no pivot field has this caption, the editor keeps its previous text.
                    If Not fld1 Is Nothing Then
                        txtBtnFormulaEdit.Text = fld1.UnboundFieldName
                        txtFormulaType.Text = "System.Decimal"
                        chkOnActualData1.Checked = False
                    End If
                End If
            Else
                If dsleveldata.Tables(0).Columns.Contains(cboFormulaList.EditValue.ToString) Then
                    txtBtnFormulaEdit.Text = dsleveldata.Tables(0).Columns(cboFormulaList.EditValue.ToString).Expression
                    txtFormulaType.Text = dsleveldata.Tables(0).Columns(cboFormulaList.EditValue.ToString).DataType.ToString
                    chkOnActualData1.Checked = True
                Else
                    fld = FieldByCaption(cboFormulaList.EditValue.ToString)
                    If Not fld Is Nothing Then
                        txtBtnFormulaEdit.Text = fld.UnboundFieldName
                        txtFormulaType.Text = "System.Decimal"
                        chkOnActualData1.Checked = False
                    End If
                End If
            End If
            ' Update and Remove are enabled only while the formula list has items; an empty list
            ' also blanks the editor.
            If cboFormulaList.Properties.Items.Count <= 0 Then
                txtBtnFormulaEdit.Text = ""
                txtFormulaType.Text = ""
                btnFormulaUpdate.Enabled = False
                btnFormulaRemove.Enabled = False
            Else
                btnFormulaUpdate.Enabled = True
                btnFormulaRemove.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first field whose caption matches after trimming and ignoring case, so " sales "
    ''' finds "Sales"; returns Nothing when none matches.
    ''' </summary>
    Public Function FieldByCaption(ByVal caption1 As String) As PivotGridField
        Try
            For i As Integer = 0 To PivotGridControl1.Fields.Count - 1
                If Trim(PivotGridControl1.Fields(i).Caption).ToUpper = Trim(caption1).ToUpper Then
                    Return PivotGridControl1.Fields(i)
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub txtBtnFormulaEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBtnFormulaEdit.Click
        Try
            Dim ColumnEdit As frmFormulaColumn
            ' A formula name must be selected before the editor dialog can open.
            If cboFormulaList.EditValue Is Nothing Then
                MsgBox("Blank Formula: Select Formula Name")
                Exit Sub
            End If
            ' The dialog gets the same source table that cboFormulaList_SelectedIndexChanged used
            ' to load the formula.
            If AppRptType <> "" Then
                ColumnEdit = New frmFormulaColumn(PivotGridControl1, txtBtnFormulaEdit.Text, txtFormulaType.Text, dsRpt.Tables("TextViewer"), cboFormulaList.EditValue.ToString)
            Else
                ColumnEdit = New frmFormulaColumn(PivotGridControl1, txtBtnFormulaEdit.Text, txtFormulaType.Text, dsleveldata.Tables(0), cboFormulaList.EditValue.ToString)
            End If
            Dim vrelult As String = ColumnEdit.ShowDialog
            ' OK copies the edited formula back into the box; No selects the first formula, which
            ' raises SelectedIndexChanged and reloads the editor when the selection actually
            ' changes.
            If ColumnEdit.DialogResult = System.Windows.Forms.DialogResult.OK Then
                txtBtnFormulaEdit.Text = ColumnEdit.formulaString
            ElseIf ColumnEdit.DialogResult = DialogResult.No Then
                cboFormulaList.SelectedIndex = 0
            End If
            ' The dialog is disposed on every path that reaches this line.
            ColumnEdit.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
