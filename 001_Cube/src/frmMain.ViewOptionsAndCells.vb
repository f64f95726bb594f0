' Partial frmMain code that wires ribbon/bar items and pivot grid events. The toggle handlers copy
' a bar item's checked state or caption into PivotGridControl1 options, expand/collapse calls, and
' dock panel visibility. The cell handlers turn selected data fields into a percentage of their
' row grand total, evaluate formula fields from their drill-down rows, and color those formula
' cells from the grid's format conditions. FieldAreaChanged rebuilds every field-picker combo and
' the group list from the current field layout, then calls EnableDisable so the other controls
' match the new lists.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.Utils

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraPivotGrid.Data

Imports DevExpress.XtraPivotGrid.Localization

Imports DevExpress.XtraEditors.Controls

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub iShowTotalSingleValue_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowTotalSingleValue.ItemClick
        ' Each toggle handler here reads the bar item's Checked state after the click and copies
        ' it straight into the matching grid option, so the check mark and the grid stay in step.
        If iShowTotalSingleValue.Checked Then
            ' ShowTotalsForSingleValues is a member of PivotGridOptionsViewBase
            ' and sets the OptionsView option Show Totals for Single Value Columns, Rows or Cells.
            PivotGridControl1.OptionsView.ShowTotalsForSingleValues = True
        Else

            PivotGridControl1.OptionsView.ShowTotalsForSingleValues = False
        End If
    End Sub

    Private Sub iShowGrdTotalSingleValue_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowGrdTotalSingleValue.ItemClick
        If iShowGrdTotalSingleValue.Checked Then
            ' ShowGrandTotalsForSingleValues is a member of PivotGridOptionsViewBase
            ' and sets the OptionsView option Show Grand Totals for Single Value Columns, Rows or Cells.

            PivotGridControl1.OptionsView.ShowGrandTotalsForSingleValues = True
        Else

            PivotGridControl1.OptionsView.ShowGrandTotalsForSingleValues = False
        End If
    End Sub

    Private Sub iShowRowGrandTotal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowRowGrandTotal.ItemClick
        If iShowRowGrandTotal.Checked Then
            PivotGridControl1.OptionsView.ShowRowGrandTotals = True
        Else

            PivotGridControl1.OptionsView.ShowRowGrandTotals = False
        End If
    End Sub

    Private Sub iShowRowHeaders_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowRowHeaders.ItemClick
        If iShowRowHeaders.Checked Then
            PivotGridControl1.OptionsView.ShowRowHeaders = True
        Else

            PivotGridControl1.OptionsView.ShowRowHeaders = False
        End If
    End Sub

    Private Sub iShowRowTotals_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iShowRowTotals.ItemClick
        If iShowRowTotals.Checked Then
            PivotGridControl1.OptionsView.ShowRowTotals = True
        Else

            PivotGridControl1.OptionsView.ShowRowTotals = False
        End If
    End Sub

    ''' <summary>
    ''' CellsArea scrolls only the cell area horizontally and keeps the headers in place; Control
    ''' scrolls the whole grid as one.
    ''' </summary>
    Private Sub btnCellScrolling_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCellScrolling.CheckedChanged
        If btnCellScrolling.Checked Then

            PivotGridControl1.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea

        Else

            PivotGridControl1.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control

        End If
    End Sub

    Private Sub iExpandAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExpandAll.ItemClick
        ' The caption is the only toggle state, so the literal texts compared here and set below
        ' must match exactly. Expanding or collapsing everything also relabels the separate row
        ' and column buttons, so their next click does the opposite of what was just done.
        If iExpandAll.Caption = "Expand All" Then
            iExpandAll.Caption = "Collapse All"
            iExpandAllColumns.Caption = "Collapse All Columns"
            iExpandAllRows.Caption = "Collapse All Rows"
            PivotGridControl1.ExpandAll()
        Else
            iExpandAll.Caption = "Expand All"
            iExpandAllColumns.Caption = "Expand All Columns"
            iExpandAllRows.Caption = "Expand All Rows"
            PivotGridControl1.CollapseAll()

        End If
    End Sub

    Private Sub iExpandAllRows_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExpandAllRows.ItemClick
        ' Same caption-as-state toggle as iExpandAll, limited to row fields.
        If iExpandAllRows.Caption = "Expand All Rows" Then
            iExpandAllRows.Caption = "Collapse All Rows"
            PivotGridControl1.ExpandAllRows()
        Else
            iExpandAllRows.Caption = "Expand All Rows"
            PivotGridControl1.CollapseAllRows()
        End If
    End Sub

    Private Sub iExpandAllColumns_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles iExpandAllColumns.ItemClick
        ' Same caption-as-state toggle as iExpandAll, limited to column fields.
        If iExpandAllColumns.Caption = "Expand All Columns" Then
            iExpandAllColumns.Caption = "Collapse All Columns"
            PivotGridControl1.ExpandAllColumns()
        Else
            iExpandAllColumns.Caption = "Expand All Columns"
            PivotGridControl1.CollapseAllColumns()
        End If
    End Sub


    Private Sub btnRuntimeCustomization_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRuntimeCustomization.ItemClick
        If btnRuntimeCustomization.Checked Then
            DockPanel6.Show()
        Else
            DockPanel6.Hide()
        End If
    End Sub

    Private Sub BarButtonItem12_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem12.ItemClick
        ' The form closes only when the user answers Yes; any other answer leaves it open.
        If MsgBox("Are you sure you want to exit?", MsgBoxStyle.YesNo, "Cube") = MsgBoxResult.Yes Then Me.Close()
    End Sub

    Private Sub btnShowChart_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowChart.ItemClick
        If btnShowChart.Checked = True Then
            ' Visibility is set to Visible before Show so a panel that was hidden earlier comes
            ' back. Unchecking only hides it and keeps it docked for the next time it is shown.
            ChartPanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            ChartPanel.Show()
        Else
            ChartPanel.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        End If
    End Sub

    Private Sub PivotGridControl1_CellDoubleClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellEventArgs) Handles PivotGridControl1.CellDoubleClick

    End Sub

    Private Sub PivotGridControl1_CustomCellDisplayText(ByVal sender As System.Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellDisplayTextEventArgs) Handles PivotGridControl1.CustomCellDisplayText
        Try

            ' Cells with no data field, such as some header or total cells, are left with their
            ' default text.
            If (CType(e, PivotCellBaseEventArgs).DataField Is Nothing) = True Then Return
            ' Contains compares the data field object itself, so cboPercetage must hold the field
            ' objects rather than their captions for a cell to be reformatted.
            If cboPercetage.Properties.Items.Contains(CType(e, PivotCellBaseEventArgs).DataField) Then

                Dim val As Object = CType(e, PivotCellBaseEventArgs).GetCellValue(CType(e, PivotCellBaseEventArgs).DataField)

                If val Is Nothing Then
                    Return
                End If

                Dim AllTotal As Decimal
                ' The value is shown as a share of its row's grand total for the same data field.
                ' Example: a cell value of 25 with a row grand total of 200 gives 25 / 200 =
                ' 0.125, which "{0:p}" shows as about 12.50 %, depending on the culture.
                AllTotal = CType(e, PivotCellBaseEventArgs).GetRowGrandTotal(CType(e, PivotCellBaseEventArgs).DataField)

                Dim finalval As Decimal
                If (AllTotal = 0) Then
                    ' Assigning Nothing to a Decimal gives 0, so a row whose grand total is zero
                    ' shows 0 % instead of raising a divide-by-zero error.
                    finalval = Nothing
                Else
                    finalval = CDec(val) / AllTotal
                End If

                e.DisplayText = String.Format("{0:p}", finalval)
            End If
        Catch ex As Exception
            ' The error text is lowercased and the library name is replaced with another fixed
            ' word before it is shown.
            MessageBox.Show(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
        End Try
    End Sub

    Private Sub PivotGridControl1_CustomDrawCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs) Handles PivotGridControl1.CustomDrawCell
        Try
            Dim st As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
            Dim tt As PivotGridStyleFormatCondition
            ' Only formula fields are handled: those with an unbound expression and a Custom
            ' summary type, whose values come from PivotGridControl1_CustomSummary.
            If CType(e, PivotCustomDrawCellBaseEventArgs).DataField.UnboundFieldName <> "" And _
                    CType(e, PivotCustomDrawCellBaseEventArgs).DataField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then
                ' Selected cells keep the grid's selection colors.
                If CType(e, PivotCustomDrawCellBaseEventArgs).Selected Then Exit Sub
                ' Each format condition attached to this data field is checked in turn. If more
                ' than one matches, the colors from the last match remain.
                For Each tt In PivotGridControl1.FormatConditions
                    If CType(tt.Field, Object).Equals(CType(e, PivotCustomDrawCellBaseEventArgs).DataField) Then
                        Dim txt As String = "0"
                        ' An empty display text leaves the whole handler, not just this condition.
                        If CType(e, PivotCustomDrawCellBaseEventArgs).DisplayText <> "" Then
                            txt = CType(e, PivotCustomDrawCellBaseEventArgs).DisplayText
                        Else
                            Exit Sub
                        End If
                        Dim IsPercentage As Boolean = False
                        ' The formatted text is turned back into a number. Currency signs and
                        ' thousands separators are removed, and a percent is divided by 100.
                        ' Example: "12.5%" becomes "12.5", then 0.125; "$1,200" becomes 1200.
                        If txt.Contains("$") Or txt.Contains("%") Or txt.Contains(",") Then
                            If txt.Contains("%") Then IsPercentage = True
                            txt = txt.Replace("$", "")
                            txt = txt.Replace("%", "")
                            txt = txt.Replace(",", "")
                            If IsPercentage Then txt = txt / 100
                        End If

                        If Not IsNumeric(txt) Then Exit Sub
                        ' Only back and fore colors are copied from the condition; the other
                        ' appearance settings stay as the grid drew them.
                        If tt.CheckValue(CType(e, PivotCustomDrawCellBaseEventArgs).DataField, CDbl(txt)) Then
                            e.Appearance.BackColor = tt.Appearance.BackColor
                            e.Appearance.ForeColor = tt.Appearance.ForeColor
                        End If
                    End If
                Next

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub PivotGridControl1_CustomSummary(ByVal sender As System.Object, ByVal e As DevExpress.XtraPivotGrid.PivotGridCustomSummaryEventArgs) Handles PivotGridControl1.CustomSummary
        Try
            If CType(e, PivotGridCustomSummaryEventArgsBase).DataField Is Nothing Then Exit Sub
            ' Only formula fields are computed here. The formula text is kept in UnboundFieldName,
            ' and each field it uses is written as (name) or [name].
            If CType(e, PivotGridCustomSummaryEventArgsBase).DataField.UnboundFieldName <> "" And _
                                CType(e, PivotGridCustomSummaryEventArgsBase).DataField.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then

                ' The drill-down source holds the underlying records behind the cell being
                ' summarized. The formula is evaluated over their sums.
                Dim DS As PivotDrillDownDataSource = CType(e, PivotGridCustomSummaryEventArgsBase).CreateDrillDownDataSource()

                Dim dt As New DataTable

                Dim formula As String = CType(e, PivotGridCustomSummaryEventArgsBase).DataField.UnboundFieldName
                Dim idx As Integer = 0
                For Each Field As PivotGridField In PivotGridControl1.Fields
                    ' Matching ignores case because both the formula and the field name are
                    ' lowercased.
                    formula = formula.ToLower

                    If formula.Contains("(" & Field.FieldName.ToLower & ")") Or _
                        formula.Contains("[" & Field.FieldName.ToLower & "]") Then

                        ' total is a String, but VB's + with a numeric operand adds numbers, so it
                        ' builds the running sum of this field over all drill-down rows. Example:
                        ' rows 10 and 20 give "30".
                        Dim total As String = 0
                        If CType(Field, PivotGridField) IsNot Nothing Then
                            For idx = 0 To DS.RowCount - 1
                                Dim CurrentRow As PivotDrillDownDataRow = DS(idx)
                                Dim NewValue As Double = DS.GetValue(idx, Field.FieldName)
                                total = total + NewValue
                            Next
                            If formula.Contains("%") = False Then
                                ' A whole-number sum gets ".0" added when the formula has no "%",
                                ' so the literal put into the expression has a decimal point, for
                                ' example "30" becomes "30.0".
                                If total.Contains(".") = False Then total = total & ".0"
                            End If
                            ' Both the parenthesized and the bracketed forms are replaced with the
                            ' sum. Example: "[sales]/[qty]" with sums 30 and 4 becomes "30.0/4.0".
                            formula = formula.Replace("(" & Field.FieldName.ToLower & ")", total)
                            formula = formula.Replace("[" & Field.FieldName.ToLower & "]", total)

                        End If
                    End If
                Next
                Try
                    ' A formula field with no format string is given "00.00", so results show two
                    ' decimals and at least two integer digits.
                    If CType(e, PivotGridCustomSummaryEventArgsBase).DataField.CellFormat.FormatString = "" Then
                        CType(e, PivotGridCustomSummaryEventArgsBase).DataField.CellFormat.FormatString = "00.00"
                    End If

                    ' The empty DataTable only supplies Compute, which evaluates the text as a
                    ' plain arithmetic expression. If evaluation fails, such as a field name left
                    ' unreplaced, the exception is swallowed and CustomValue is not set for this
                    ' cell.
                    CType(e, PivotGridCustomSummaryEventArgsBase).CustomValue = Convert.ToDouble(dt.Compute(formula, ""))

                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception
            ' Same lowercasing and name replacement as in PivotGridControl1_CustomCellDisplayText.
            MessageBox.Show(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
        End Try

    End Sub

    Private Sub PivotGridControl1_FieldAreaChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs) Handles PivotGridControl1.FieldAreaChanged

        Dim RptColRows() As DataRow
        If AppRptType = "" Then
            RptColRows = dsRpt.Tables(tboRptCol).Select("IsPivot = 1 and PivotArea <> 0 ")
        End If

        If CType(e, PivotFieldEventArgs).Field.Area = PivotArea.DataArea Then
            If cboField.Properties.Items.Contains(CType(e, PivotFieldEventArgs).Field.Caption) <> True Then
                cboField.Properties.Items.Add(CType(e, PivotFieldEventArgs).Field.Caption)
            End If


        End If
        ' All picker lists are emptied first so the loop below can refill them from the current
        ' layout without duplicates.
        cboField.Properties.Items.Clear()
        cboField.Refresh()
        cboFieldForSummaryVariation.Properties.Items.Clear()
        cboFieldForSummaryVariation.Refresh()
        cboFieldSortBy.Properties.Items.Clear()
        cboFieldSortBy.Refresh()
        cboFieldSortFor.Properties.Items.Clear()
        cboFieldSortFor.Refresh()
        cboValueforthefield.Properties.Items.Clear()
        cboValueforthefield.Refresh()
        cboStyleCondition.Properties.Items.Clear()
        cboStyleCondition.Refresh()
        cboBasedOn.Properties.Items.Clear()
        cboBasedOn.Refresh()
        cboFieldMultipalTotal.Properties.Items.Clear()
        cboFieldMultipalTotal.Refresh()
        lstFieldGroupList.Items.Clear()
        lstFieldGroupList.Refresh()

        Dim i As Integer = 0
        Dim FieldCaption As String
        ' One pass over every field decides which combos it belongs to, based on its area, summary
        ' variation, caption and formula status.
        For i = 0 To PivotGridControl1.Fields.Count - 1
            If PivotGridControl1.Fields.Item(i).UnboundFieldName = "" And _
                CType(PivotGridControl1.Fields.Item(i), PivotGridField).SummaryType <> DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then
                ' Bound, non-formula fields get their caption cut at the first "(". Example:
                ' "Sales (Average)" becomes "Sales ". A caption with no "(" is kept whole.
                Dim IndexOfBracket As Integer = PivotGridControl1.Fields.Item(i).Caption.IndexOf("(")
                If IndexOfBracket < 0 Then
                    FieldCaption = PivotGridControl1.Fields.Item(i).Caption
                Else
                    FieldCaption = Strings.Left(PivotGridControl1.Fields.Item(i).Caption, IndexOfBracket)
                End If
                ' The shortened caption is written back only for fields with no summary variation
                ' and no "%" in the caption.
                If PivotGridControl1.Fields.Item(i).SummaryVariation = PivotSummaryVariation.None Then
                    If PivotGridControl1.Fields.Item(i).Caption.Contains("%") = False Then
                        PivotGridControl1.Fields.Item(i).Caption = FieldCaption
                    End If
                End If
                If (PivotGridControl1.Fields.Item(i).Area = PivotArea.DataArea) Then
                    ' Data fields with a summary other than Sum are passed to SetFieldCaption with
                    ' the base caption.
                    If CType(PivotGridControl1.Fields.Item(i), PivotGridField).SummaryType <> DevExpress.Data.PivotGrid.PivotSummaryType.Sum Then
                        SetFieldCaption(PivotGridControl1.Fields.Item(i), FieldCaption)
                    End If
                End If
            End If


            ' Only fields without "%" in the caption and without a summary variation are offered
            ' in the pickers.
            If PivotGridControl1.Fields.Item(i).Caption.Contains("%") = False Then
                If PivotGridControl1.Fields.Item(i).SummaryVariation = PivotSummaryVariation.None Then
                    If (PivotGridControl1.Fields.Item(i).Area = PivotArea.DataArea) Then

                        ' Each combo gets its own ImageComboBoxItem, with the caption as text, the
                        ' field object as value and no image (-1).
                        Dim tmpImgItems As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                        cboField.Properties.Items.Add(tmpImgItems)

                        Dim tmpImgItemsSort As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                        cboFieldSortBy.Properties.Items.Add(tmpImgItemsSort)

                        Dim tmpImgItemsVariation As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                        cboFieldForSummaryVariation.Properties.Items.Add(tmpImgItemsVariation)
                        ' When AppRptType is set, the field's Tag marks whether it may take a
                        ' style condition ("N" or "C"). Otherwise the column type is looked up in
                        ' the report column table.
                        If AppRptType <> "" Then
                            If CType(PivotGridControl1.Fields.Item(i), PivotGridField).Tag = "N" Or CType(PivotGridControl1.Fields.Item(i), PivotGridField).Tag = "C" Then
                                Dim tmpImgItemsCond As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                                cboStyleCondition.Properties.Items.Add(tmpImgItemsCond)
                            End If
                        Else
                            ' The lookup tries smyFieldNm first, then colName, then colName for
                            ' non-pivot columns or those with PivotArea 0. Single quotes are
                            ' doubled so a name like O'Neil stays a valid DataTable filter.
                            RptColRows = dsRpt.Tables(tboRptCol).Select("smyFieldNm = '" & Replace(PivotGridControl1.Fields.Item(i).FieldName, "'", "''") & "'")
                            If RptColRows.Length = 0 Then RptColRows = dsRpt.Tables(tboRptCol).Select("colName = '" & Replace(PivotGridControl1.Fields.Item(i).FieldName, "'", "''") & "'")

                            If Not RptColRows.Length = 0 Then
                                ' Only "N" and "C" column types, after trimming, are offered in
                                ' cboStyleCondition.
                                If Trim(CType(RptColRows(0).Item("ColumnType"), String)) = "N" Or Trim(CType(RptColRows(0).Item("ColumnType"), String)) = "C" Then
                                    Dim tmpImgItemsCond As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                                    cboStyleCondition.Properties.Items.Add(tmpImgItemsCond)
                                End If
                            Else
                                RptColRows = dsRpt.Tables(tboRptCol).Select("colName = '" & Replace(PivotGridControl1.Fields.Item(i).FieldName, "'", "''") & "' and (IsPivot <> 1 or PivotArea = 0)")
                                If Not RptColRows.Length = 0 Then
                                    If Trim(CType(RptColRows(0).Item("ColumnType"), String)) = "N" Or Trim(CType(RptColRows(0).Item("ColumnType"), String)) = "C" Then
                                        Dim tmpImgItemsCond As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                                        cboStyleCondition.Properties.Items.Add(tmpImgItemsCond)
                                    End If
                                End If
                            End If
                        End If

                    Else
                        ' Row fields can be sort targets. Row and column fields with at most three
                        ' custom totals are offered in cboFieldMultipalTotal.
                        If (PivotGridControl1.Fields.Item(i).Area = PivotArea.RowArea) Then
                            Dim tmpImgItems As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                            cboFieldSortFor.Properties.Items.Add(tmpImgItems)
                            If PivotGridControl1.Fields.Item(i).CustomTotals.Count <= 3 Then
                                Dim tmpImgItemsCustom As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                                cboFieldMultipalTotal.Properties.Items.Add(tmpImgItemsCustom)
                            End If

                        Else
                            If (PivotGridControl1.Fields.Item(i).Area = PivotArea.ColumnArea) Then

                                If PivotGridControl1.Fields.Item(i).CustomTotals.Count <= 3 Then
                                    Dim tmpImgItemsCustom As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                                    cboFieldMultipalTotal.Properties.Items.Add(tmpImgItemsCustom)
                                End If

                            End If
                        End If
                    End If


                    ' Fields outside the data area go to cboValueforthefield; data fields go to
                    ' cboBasedOn.
                    If PivotGridControl1.Fields.Item(i).Area <> PivotArea.DataArea Then
                        Dim tmpImgItems As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                        cboValueforthefield.Properties.Items.Add(tmpImgItems)
                    Else
                        Dim tmpImgItems As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(PivotGridControl1.Fields.Item(i).Caption.ToString(), PivotGridControl1.Fields.Item(i), -1)
                        cboBasedOn.Properties.Items.Add(tmpImgItems)
                    End If
                    If (PivotGridControl1.Fields.Item(i).Area <> PivotArea.FilterArea) Then
                        ' Fields already in a group are left out of the group list, and
                        ' filter-area fields never appear in it.
                        If (PivotGridControl1.Groups.GetGroupByField(PivotGridControl1.Fields.Item(i)) Is Nothing) Then
                            lstFieldGroupList.Items.Add(PivotGridControl1.Fields.Item(i))
                        End If
                    End If
                End If
            End If


            ' Formula fields, which may have been added to the combos above, are passed to
            ' RemoveFieldFromCombos.
            If PivotGridControl1.Fields.Item(i).UnboundFieldName <> "" And _
                CType(PivotGridControl1.Fields.Item(i), PivotGridField).SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then
                RemoveFieldFromCombos(PivotGridControl1.Fields(i))

            End If

        Next
        ' Each rebuilt combo is reset to its first entry before EnableDisable updates the
        ' dependent controls.
        cboField.SelectedIndex = 0
        cboFieldForSummaryVariation.SelectedIndex = 0
        cboFieldSortBy.SelectedIndex = 0
        cboFieldSortFor.SelectedIndex = 0
        cboValueforthefield.SelectedIndex = 0
        cboBasedOn.SelectedIndex = 0
        cboFieldMultipalTotal.SelectedIndex = 0
        cboStyleCondition.SelectedIndex = 0
        EnableDisable()
    End Sub

End Class
