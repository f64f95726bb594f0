' Edits and removes formula columns in a pivot grid, and also applies chart settings, runs print
' preview and printing, and exits the form. A new formula is first test-added on a schema-only
' clone of the source table. Only if that passes are the old column and pivot field removed and a
' new column and field rebuilt in the same slot. The source table is dsRpt's "TextViewer" table
' when AppRptType is non-empty, and otherwise the first table of dsleveldata, and every formula
' handler branches on this. Decimal formulas with chkOnActualData1 unchecked become unbound pivot
' fields evaluated by the grid rather than DataTable expression columns.
Imports System.ComponentModel
Imports DevExpress.XtraBars

Imports System.Data.OleDb
Imports DevExpress.XtraEditors

Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Imports DevExpress.Utils.Menu

Imports DevExpress.PivotGrid.PrintHelper
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.Utils.IO
Imports DevExpress.XtraPivotGrid.Selection

Imports DevExpress.PivotGrid.PrintTable.Styles


Imports DevExpress.XtraPivotGrid.Customization

Imports DevExpress.XtraCharts

Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Drawing
Imports DevExpress.Data.PivotGrid




Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Expression Editor"

    ''' <summary>
    ''' Replaces the selected formula with the text in txtBtnFormulaEdit. It keeps the old field's
    ''' Name (CellId) and its area index (myRow), so the rebuilt field takes the same identity and
    ''' position.
    ''' </summary>
    Private Sub btnFormulaUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormulaUpdate.Click

        ' With no formula selected there is nothing to update, and blank formula text is rejected
        ' before any table or field is touched.
        If cboFormulaList.EditValue Is Nothing Then Exit Sub
        If Trim(txtBtnFormulaEdit.Text) = "" Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Enter Formula", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim myRow As Integer = 0, CellId As String
        Dim PivotField As PivotGridField, index As Integer
        Dim Exp As String = ""
        Dim ColumnName As String = Nothing
        Dim OldType As Type = Nothing
        ' The type name text, such as "System.Decimal", is resolved with Type.GetType for the
        ' columns. The string comparisons below pick the field area, the tag and whether the field
        ' is unbound.
        Dim DataType As String = txtFormulaType.Text

        Try
            ' The dry run uses Clone, which copies only the schema and no rows. Adding the
            ' expression column there makes DataColumn parse the expression and resolve the
            ' columns it references without changing live data. A same-named column is dropped
            ' first so the Add does not fail on a duplicate name.
            Dim Clone_dtTable As DataTable
            If AppRptType <> "" Then
                Clone_dtTable = dsRpt.Tables("TextViewer").Clone()
            Else
                Clone_dtTable = dsleveldata.Tables(0).Clone()
            End If
            If Clone_dtTable.Columns.Contains(cboFormulaList.EditValue.ToString()) Then Clone_dtTable.Columns.Remove(cboFormulaList.EditValue.ToString())
            Clone_dtTable.Columns.Add(cboFormulaList.EditValue.ToString(), Type.GetType(txtFormulaType.Text), txtBtnFormulaEdit.Text)
            If Clone_dtTable.Columns.Contains(cboFormulaList.EditValue.ToString()) Then Clone_dtTable.Columns.Remove(cboFormulaList.EditValue.ToString())
        Catch ex As Exception
            ' Messages containing "syntax" get a fixed text, and other messages are shown
            ' lowercased with the library name replaced. The selection-changed handler then
            ' reloads the editor from the still-unchanged formula.
            If ex.Message.ToLower.IndexOf("syntax") >= 0 Then
                MsgBox("Syntax Error in Expression")
            Else
                MsgBox(ex.Message.ToLower().Replace("devexpress", "DRATANIX"))
            End If
            cboFormulaList_SelectedIndexChanged(sender, e)
            Exit Sub
        End Try




        If AppRptType <> "" Then
            ' In report mode the old column is dropped, and the pivot field is found by a trimmed,
            ' case-insensitive FieldName match. Its AreaIndex is kept before removal.
            If dsRpt.Tables("TextViewer").Columns.Contains(cboFormulaList.EditValue.ToString()) Then
                dsRpt.Tables("TextViewer").Columns.Remove(cboFormulaList.EditValue.ToString())

                CellId = PivotGridControl1.Fields(cboFormulaList.EditValue.ToString()).Name
                For index = 0 To PivotGridControl1.Fields.Count - 1
                    If Trim(PivotGridControl1.Fields(index).FieldName).ToUpper = cboFormulaList.EditValue.ToString().ToUpper Then
                        myRow = PivotGridControl1.Fields(index).AreaIndex
                        PivotGridControl1.Fields.Remove(PivotGridControl1.Fields(index))
                        Exit For
                    End If
                Next
            End If
        Else
            ' Only formulas that are expression-backed own a DataTable column, because unbound
            ' decimal formulas exist only as pivot fields.
            If chkOnActualData1.Checked Or (DataType <> "System.Decimal") Then

                If dsleveldata.Tables(0).Columns.Contains(Me.cboFormulaList.EditValue.ToString()) Then

                    ' The old name, type and expression are saved so the failure path of the later
                    ' Add can put the column back as it was.
                    Dim ucol As New DataColumn
                    ucol = dsleveldata.Tables(0).Columns.Item(cboFormulaList.EditValue.ToString)
                    Exp = ucol.Expression.ToString()
                    ColumnName = ucol.ColumnName
                    OldType = ucol.DataType
                    Dim c As DataColumn
                    ' Any column whose expression text contains the formula name blocks the
                    ' update. This is a plain substring test, so a formula named Tax is also
                    ' blocked by an expression that mentions only [TaxRate].
                    For Each c In dsleveldata.Tables(0).Columns
                        If c.Expression.Contains(cboFormulaList.EditValue.ToString()) Then
                            MsgBox("Access Denied. This Formula Column is Realated to Other formula Column.")
                            Exit Sub
                        End If
                    Next

                    dsleveldata.Tables(0).Columns.Remove(Me.cboFormulaList.EditValue.ToString())

                End If
            End If

            CellId = PivotGridControl1.Fields(cboFormulaList.EditValue.ToString()).Name
            ' Unlike report mode, the matched field is also taken out of cboAvailableFields1 and
            ' the other combos through RemoveFieldFromCombos before it leaves the grid.
            For index = 0 To PivotGridControl1.Fields.Count - 1
                If Trim(PivotGridControl1.Fields(index).FieldName).ToUpper = cboFormulaList.EditValue.ToString().ToUpper Then
                    If cboAvailableFields1.Properties.Items.Contains(PivotGridControl1.Fields(index)) Then cboAvailableFields1.Properties.Items.Remove(PivotGridControl1.Fields(index))
                    PivotGridControl1.Fields(index).UnboundFieldName = ""
                    RemoveFieldFromCombos(PivotGridControl1.Fields(index))
                    myRow = PivotGridControl1.Fields(index).AreaIndex
                    PivotGridControl1.Fields(index).UnboundFieldName = txtBtnFormulaEdit.Text
                    PivotGridControl1.Fields.Remove(PivotGridControl1.Fields(index))
                    Exit For
                End If
            Next
        End If

        ' Counts the data-area fields after the old field has been removed. If 255 or more remain,
        ' the new field is not added.
        Dim FieldInDataArea As Integer = 0
        For Each PivotField In PivotGridControl1.Fields
            If PivotField.Area = PivotArea.DataArea Then
                FieldInDataArea += 1
            End If
        Next
        If FieldInDataArea >= 255 Then
            MsgBox("Maximum size of column in data area is 256.Cannot add column")
            Exit Sub
        End If

        Try

            Dim newTable As DataView
            If AppRptType <> "" Then
                If chkOnActualData1.Checked Or (DataType <> "System.Decimal") Then
                    dsRpt.Tables("TextViewer").Columns.Add(cboFormulaList.EditValue.ToString(), Type.GetType(txtFormulaType.Text), txtBtnFormulaEdit.Text)
                End If
                newTable = New DataView(dsRpt.Tables("TextViewer"))
            Else


                ' If the live Add fails, any partly added column is removed and the saved column
                ' is re-added with its original name, type and expression. This leaves the table's
                ' columns as they were before the update.
                Try
                    If chkOnActualData1.Checked Or (DataType <> "System.Decimal") Then
                        dsleveldata.Tables(0).Columns.Add(Me.cboFormulaList.EditValue.ToString(), Type.GetType(txtFormulaType.Text), txtBtnFormulaEdit.Text)

                    End If
                Catch ex As Exception
                    If ex.Message.ToLower.IndexOf("syntax") >= 0 Then
                        MsgBox("Syntax Error in Expression")
                    Else
                        MsgBox(ex.Message)
                    End If

                    If dsleveldata.Tables(0).Columns.Contains(Me.cboFormulaList.EditValue.ToString()) Then dsleveldata.Tables(0).Columns.Remove(Me.cboFormulaList.EditValue.ToString())
                    If Not ColumnName Is Nothing Then dsleveldata.Tables(0).Columns.Add(ColumnName, OldType, Exp)
                    Exit Sub
                End Try

                newTable = New DataView(dsleveldata.Tables(0))
            End If


            ' Rebinding the grid to a new DataView over the changed table makes the new column
            ' visible to the grid, and InitComboBoxes then refills the combos from it.
            RefreshFields(True)

            PivotGridControl1.DataSource = newTable
            InitComboBoxes()
            Dim newField As New PivotGridField
            newField.FieldName = cboFormulaList.EditValue.ToString()

            ' Unbound decimal case: the grid evaluates the UnboundFieldName expression itself for
            ' each record and uses a custom summary and numeric formatting.
            If chkOnActualData1.Checked = False And (DataType = "System.Decimal") Then
                newField.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                newField.UnboundFieldName = txtBtnFormulaEdit.Text
                newField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                newField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            End If

            newField.ToolTips.HeaderText = txtBtnFormulaEdit.Text
            id += 1
            ' Reusing CellId keeps the field's Name, which btnFormulaRemove later matches against
            ' RptColID.
            newField.Name = CellId

            ' The tag records the type as D, S or N, and any other type leaves Tag unset.
            If DataType = "System.DateTime" Then
                newField.Tag = "D"

            ElseIf DataType = "System.String" Then
                newField.Tag = "S"

            ElseIf DataType = "System.Decimal" Then
                newField.Tag = "N"

            End If

            newField.Caption = cboFormulaList.EditValue.ToString()
            newField.ToolTips.ValueText = txtBtnFormulaEdit.Text

            ' String and DateTime formulas go to the row area and all others to the data area.
            ' AreaIndex comes from the removed field and stays 0 if no field matched.
            If DataType = "System.String" Or DataType = "System.DateTime" Then
                newField.Area = PivotArea.RowArea
            Else
                newField.Area = PivotArea.DataArea
            End If

            newField.AreaIndex = myRow

            ' With numeric formatting the pattern pads to two integer digits and two decimals, so
            ' 5.5 shows as 05.50.
            newField.CellFormat.FormatString = "00.00"

            Me.PivotGridControl1.Fields.Add(newField)



            ' Expression-backed decimal fields join every numeric selector combo, DateTime fields
            ' join only the display-format combo, and all expression-backed fields join
            ' cboAvailableFields1 and the group list. Unbound decimal fields join only the style,
            ' display-format and available-field combos.
            If chkOnActualData1.Checked Or (DataType <> "System.Decimal") Then

                If DataType = "System.Decimal" Then
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                    cboField.SelectedIndex = 0

                    cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                    cboStyleCondition.SelectedIndex = 0
                    cboFieldForSummaryVariation.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                    cboFieldForSummaryVariation.SelectedIndex = 0
                    cboFieldSortBy.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                    cboFieldSortBy.SelectedIndex = 0
                    cboBasedOn.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                    cboBasedOn.SelectedIndex = 0
                    cboField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                    cboField.SelectedIndex = 0
                End If
                If DataType = "System.DateTime" Then
                    cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                    cboField.SelectedIndex = 0
                End If
                cboAvailableFields1.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                cboAvailableFields1.SelectedIndex = 0
                lstFieldGroupList.Items.Add(newField)

            Else
                cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                cboStyleCondition.SelectedIndex = 0
                cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                cboField.SelectedIndex = 0
                cboAvailableFields1.Properties.Items.Add(New ImageComboBoxItem(newField.ToString, newField))
                cboAvailableFields1.SelectedIndex = 0

            End If
            txtbtnFormula.Text = ""
            txtName.Text = ""

            ' After the name inputs are cleared, the editor is reloaded for the current selection.
            cboFormulaList_SelectedIndexChanged(sender, e)

        Catch ex As Exception
            If ex.Message.ToLower.IndexOf("syntax") >= 0 Then
                MsgBox("Syntax Error in Expression")
            Else
                MsgBox(ex.Message.ToLower().Replace("devexpress", "DRATANIX"))
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Removes the selected formula. In turn it drops its DataTable column if one exists, removes
    ''' its pivot field and matching report-column row, clears it from the combos and the formula
    ''' list, and decrements Int_formulaCount.
    ''' </summary>
    Private Sub btnFormulaRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormulaRemove.Click
        Try


            If cboFormulaList.EditValue Is Nothing Then Exit Sub

            If AppRptType <> "" Then
                If dsRpt.Tables("TextViewer").Columns.Contains(cboFormulaList.EditValue.ToString()) Then

                    dsRpt.Tables("TextViewer").Columns.Remove(cboFormulaList.EditValue.ToString())

                End If
            Else
                If dsleveldata.Tables(0).Columns.Contains(cboFormulaList.EditValue.ToString()) Then

                    Dim c As DataColumn
                    For Each c In dsleveldata.Tables(0).Columns
                        ' This dependency test looks for the bracketed name, so [Tax] in another
                        ' expression blocks removing Tax but [TaxRate] does not.
                        If c.Expression.Contains("[" & cboFormulaList.EditValue.ToString() + "]") Then
                            MsgBox("Access Denied. This Formula Column is Realated to Other formula Column.")
                            Exit Sub
                        End If
                    Next

                    dsleveldata.Tables(0).Columns.Remove(cboFormulaList.EditValue.ToString())
                End If
            End If


            Dim objPivotGridField As PivotGridField
            Dim TVObjPivotGridField As PivotGridField
            ' Exit For right after Remove is needed because continuing a For Each over a
            ' collection that has just changed would fail.
            For Each objPivotGridField In PivotGridControl1.Fields

                If objPivotGridField.FieldName.ToString().ToUpper() = cboFormulaList.EditValue.ToString().ToUpper() Then
                    TVObjPivotGridField = objPivotGridField
                    PivotGridControl1.Fields.Remove(objPivotGridField)

                    If AppRptType = "" Then
                        ' The matching row in the tboRptCol table, where RptColID equals the field
                        ' Name and RptLevelID is '000001', is marked Deleted rather than removed.
                        If dsRpt.Tables(tboRptCol).Select("RptColID=" + objPivotGridField.Name + "and RptLevelID='000001'").Length > 0 Then
                            dsRpt.Tables(tboRptCol).Select("RptColID=" + objPivotGridField.Name + "and RptLevelID='000001'")(0).Delete()
                        End If
                    End If
                    Exit For
                End If
            Next


            ' When no field matched, the reference stays Nothing and combo cleanup is skipped.
            If Not TVObjPivotGridField Is Nothing Then
                TVObjPivotGridField.UnboundFieldName = ""
                RemoveFieldFromCombos(TVObjPivotGridField)
            End If

            If cboAvailableFields1.Properties.Items.Contains(TVObjPivotGridField) Then cboAvailableFields1.Properties.Items.Remove(TVObjPivotGridField)
            cboFormulaList.Properties.Items.Remove(cboFormulaList.EditValue)

            ' Editor selections are reset to the first items before the available columns are
            ' refilled.
            cboAvailableFields.SelectedIndex = 0
            EnableDisable()
            txtBtnFormulaEdit.Text = ""
            cboFormulaList.SelectedIndex = 0
            FillAvailableColumns()

            Int_formulaCount = Int_formulaCount - 1

        Catch ex As Exception
            ' Errors are shown lowercased with the library name replaced, as in the update
            ' handler.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message.ToLower().Replace("devexpress", "DRATANIX"))
            Exit Sub
        End Try

    End Sub

#End Region


#Region "Field sett"

    ''' <summary>
    ''' Applies chart settings from the form. Index 1 in comboBoxEdit1 makes the pivot grid feed
    ''' chart data vertically, the series template switches to the chosen ViewType, and 3D diagrams
    ''' allow rotation, zoom and scrolling at run time.
    ''' </summary>
    Private Sub btnChartSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChartSettings.Click
        Try
            Me.PivotGridControl1.ChartDataVertical = (Me.comboBoxEdit1.SelectedIndex = 1)
            Me.ChartControl1.SeriesTemplate.ChangeView(CType(Me.comboChartType.SelectedItem, ViewType))

            If TypeOf ChartControl1.Diagram Is Diagram3D Then
                Dim diagram As Diagram3D = CType(ChartControl1.Diagram, Diagram3D)
                diagram.RuntimeRotation = True
                diagram.RuntimeZooming = True
                diagram.RuntimeScrolling = True
            End If
            ' Point labels follow the checkbox only when the current view has a label object.
            If Not ChartControl1.SeriesTemplate.Label Is Nothing Then
                ChartControl1.SeriesTemplate.Label.Visible = Me.checkShowPointLabels.Checked
            End If

            ' For Pie and Pie3D the point options are cast to PiePointOptions so each point shows
            ' its argument and its value as a percent. Other views never reach this cast.
            If CType(Me.comboChartType.SelectedItem, ViewType) = ViewType.Pie Or CType(Me.comboChartType.SelectedItem, ViewType) = ViewType.Pie3D Then
                DirectCast(ChartControl1.SeriesTemplate.PointOptions, PiePointOptions).PointView = DevExpress.XtraCharts.PointView.ArgumentAndValues

                Dim chartSeriesLabel As PieSeriesLabel

                DirectCast(ChartControl1.SeriesTemplate.PointOptions, PiePointOptions).PercentOptions.ValueAsPercent = True
                DirectCast(ChartControl1.SeriesTemplate.PointOptions, PiePointOptions).ValueNumericOptions.Format = NumericFormat.Percent

                ' Series(0) may not exist. If it does not, this inner catch swallows the error,
                ' and the label position is skipped.
                Try
                    chartSeriesLabel = DirectCast(ChartControl1.Series(0).Label, PieSeriesLabel)
                    chartSeriesLabel.Position = PieSeriesLabelPosition.TwoColumns
                Catch ex As Exception
                End Try

            End If


        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

#End Region

#Region "Print Preview"

    ''' <summary>
    ''' Shows a print preview of the pivot grid. A wait dialog and wait cursor cover the work, and
    ''' both are closed or restored on every path, including errors.
    ''' </summary>
    Private Sub iprintprevi_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles iprintprevi.ItemClick

        Dim curCursor As Cursor = Cursor.Current
        Try

            Cursor.Current = Cursors.WaitCursor

            dlg = New DevExpress.Utils.WaitDialogForm("Wait Generating Preview...", "TELLEDOR Reporting")

            dlg.TopMost = False

            If ComponentPrinter.IsPrintingAvailable(True) Then

                Dim pbm As DevExpress.XtraPrinting.Preview.PrintBarManager = _
                    Me.PrintableComponentLink1.PrintingSystem.PreviewFormEx.PrintBarManager

                ' Toolbar customization in the preview is turned off.
                pbm.AllowCustomization = False
                pbm.AllowShowToolbarsPopup = False
                pbm.AllowQuickCustomization = False
                pbm.AllowMoveBarOnToolbar = False
                pbm.AllowQuickCustomization = False

                PrintableComponentLink1.Component = PivotGridControl1
                ' The document is rebuilt from the grid each time, so the preview shows the
                ' current layout. The Open command is then hidden in the preview toolbar.
                PrintableComponentLink1.CreateDocument()
                pbm.GetBarItemByCommand(DevExpress.XtraPrinting.PrintingSystemCommand.Open).Visibility = BarItemVisibility.Never

                PrintableComponentLink1.ShowPreview()

                dlg.Close()

                Cursor.Current = curCursor
            Else
                dlg.Close()
                Cursor.Current = curCursor
                MessageBox.Show(Me, "XtraPrinting Library is not found...", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' dlg is a form-level field, so it is closed only when it holds a dialog.
            If Not dlg Is Nothing Then dlg.Close()
            Cursor.Current = curCursor
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the pivot grid in the same way as the preview, except that it opens the print dialog
    ''' instead of the preview window.
    ''' </summary>
    Private Sub iPrint_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles iPrint.ItemClick

        Dim curCursor As Cursor = Cursor.Current
        Try

            Cursor.Current = Cursors.WaitCursor

            dlg = New DevExpress.Utils.WaitDialogForm("Wait Printing...", "TELLEDOR Reporting")
            dlg.TopMost = False

            If ComponentPrinter.IsPrintingAvailable(True) Then

                PrintableComponentLink1.Component = PivotGridControl1
                PrintableComponentLink1.CreateDocument()
                Me.PrintableComponentLink1.PrintingSystem.PrintDlg()

                dlg.Close()

                Cursor.Current = curCursor
            Else
                dlg.Close()
                Cursor.Current = curCursor
                MessageBox.Show(Me, "XtraPrinting Library is not found...", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            If Not dlg Is Nothing Then dlg.Close()
            Cursor.Current = curCursor
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Closes the form only after an explicit Yes to the confirmation prompt.
    ''' </summary>
    Private Sub iExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExit.ItemClick

        If MsgBox("Are you sure you want to exit?", MsgBoxStyle.YesNo, "Cube") <> MsgBoxResult.Yes Then Exit Sub

        Me.Close()

    End Sub
End Class
