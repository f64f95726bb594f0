' Backs the pivot form's tools for top-N values, sort by summary, date interval grouping and
' display formats. Each tool takes the chosen PivotGridField objects straight from combo boxes,
' changes that field on PivotGridControl1, and then writes the same setting into matching rows of
' the RptColumn table in dsRpt, so the saved report layout follows the grid. Rows are matched by
' FieldName or ColCaption. After editing rows, most tools call AcceptChanges, which leaves those
' rows Unchanged. The enable handlers switch an apply button on only when its combo lists hold
' items, and every click handler catches exceptions and shows them in a message box.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraBars.Docking


Imports DevExpress.XtraPrinting
Imports DevExpress.Utils

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native

Imports DevExpress.XtraPivotGrid

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Top Value"
    ''' <summary>
    ''' Applies the top-N setting to the chosen field. BeginUpdate and EndUpdate bracket the change
    ''' so the grid recalculates once at the end, not after each property set.
    ''' </summary>
    Private Sub btnShowTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowTop.Click
        Try
            Try
                ' Or is not short-circuiting, so both EditValues are read. Neither read can fail,
                ' so this does no harm.
                If cboValueforthefield.EditValue Is Nothing Or cboBasedOn.EditValue Is Nothing Then
                    MessageBox.Show("Select Field and Based On Field both")
                    Exit Sub
                End If

                PivotGridControl1.BeginUpdate()

                Dim tempField As New PivotGridField
                tempField.Area = PivotArea.RowArea
                Dim isSelected As Boolean = (tempField Is CType(cboValueforthefield.EditValue, PivotGridField))
                tempField.Visible = isSelected
                If isSelected Then
                    spinShowTop.Properties.MaxValue = tempField.GetUniqueValues.Length
                End If
                ' SetFieldTop rethrows its errors, so a failure in it lands in the inner Catch
                ' below.
                SetFieldTop()

                PivotGridControl1.EndUpdate()


            Catch ex As Exception
                ' The text is lower-cased and the library's name is replaced with another word
                ' before it is shown.
                MessageBox.Show("Not able to perform top : " & ex.Message.ToLower.Replace("devexpress", "dratanix"))
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the value field rank by the base field's summary and keep only the top or bottom N of
    ''' it. It then copies the four settings into the RptColumn rows for that field.
    ''' </summary>
    Private Sub SetFieldTop()
        Try
            Dim CF As PivotGridField = CType(cboValueforthefield.EditValue, PivotGridField)
            Dim BF As PivotGridField = CType(cboBasedOn.EditValue, PivotGridField)

            ' Top values are chosen by the summary of the based-on field, not by the field's own
            ' values.
            CF.SortBySummaryInfo.Field = BF


            Dim topCount As Double
            ' The sign of the spin value picks the end of the ranking. For example, -5 gives a
            ' count of 5 in ascending order (the lowest five), while 10 gives 10 in descending
            ' order (the highest ten).
            If spinShowTop.Value < 0 Then
                topCount = CDbl(-spinShowTop.Value)
                CF.SortOrder = PivotSortOrder.Ascending
            Else
                topCount = CDbl(spinShowTop.Value)
                CF.SortOrder = PivotSortOrder.Descending
            End If
            CF.TopValueCount = CInt(topCount)
            ' When checked, the values that fall outside the top N are kept as a single remaining
            ' group rather than dropped.
            CF.TopValueShowOthers = chkTopValuesShowOthers.Checked


            If dsRpt.Tables.Contains("RptColumn") Then
                ' Single quotes in the caption are doubled so that a name like O'Neil still forms
                ' a valid DataTable.Select filter literal.
                Dim rs() As DataRow = dsRpt.Tables("RptColumn").Select("FieldName='" & cboValueforthefield.Text.Replace("'", "''") & "'")

                ' The table name is spelt differently here. DataTableCollection still finds the
                ' table by a case-insensitive match when no table has the exact casing. Rows are
                ' written only if the TopValue columns exist.
                If dsRpt.Tables("Rptcolumn").Columns.Contains("TopValue_ValueField") Then
                    For Each rw As DataRow In rs
                        rw("TopValue_ValueField") = cboValueforthefield.EditValue
                        ' The signed spin value is stored, so the stored value still shows whether
                        ' the field was set to top or bottom.
                        rw("TopValue_ShowTop") = spinShowTop.Value
                        rw("TopValue_BaseField") = cboBasedOn.EditValue
                        rw("TopValue_IsShowOthers") = chkTopValuesShowOthers.Checked
                    Next
                End If

            End If
        Catch ex As Exception
            ' Passes the error up to btnShowTop_Click, which shows it.
            Throw ex
        End Try
    End Sub
#End Region

#Region "Sort By Summary"
    ''' <summary>
    ''' The button is enabled when both lists have items, whatever is selected. The click handler
    ''' checks for empty selections itself.
    ''' </summary>
    Private Sub cboFieldSortFor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldSortFor.SelectedIndexChanged
        Try
            If cboFieldSortFor.Properties.Items.Count = 0 Or cboFieldSortBy.Properties.Items.Count = 0 Then btnSortbySummary.Enabled = False Else btnSortbySummary.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Same rule as cboFieldSortFor_SelectedIndexChanged, so a change in either combo updates the
    ''' button.
    ''' </summary>
    Private Sub cboFieldSortBy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldSortBy.SelectedIndexChanged
        Try
            If cboFieldSortFor.Properties.Items.Count = 0 Or cboFieldSortBy.Properties.Items.Count = 0 Then btnSortbySummary.Enabled = False Else btnSortbySummary.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Sorts the chosen field by the summary of another field, then records the sort field's text
    ''' in the first RptColumn row whose ColCaption matches the field caption.
    ''' </summary>
    Private Sub btnSortbySummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortbySummary.Click
        Try
            Dim CF As PivotGridField = CType(cboFieldSortFor.EditValue, PivotGridField)
            If CF Is Nothing Then Exit Sub

            ' Hidden fields are refused before any change is made to the grid or to the table.
            If CF.Visible = False Then
                DevExpress.XtraEditors.XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim BF As PivotGridField = CType(cboFieldSortBy.EditValue, PivotGridField)
            If BF Is Nothing Then Exit Sub
            CF.SortBySummaryInfo.Field = BF

            ' Unlike SetFieldTop, this does not check that RptColumn exists. A missing table
            ' throws, and the Catch shows the error.
            For rowIdx As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                If dsRpt.Tables("RptColumn").Rows(rowIdx)("ColCaption") = CF.Caption Then
                    ' Only the first matching row is updated because of Exit For. The stored value
                    ' is the field's ToString text, not the field object.
                    dsRpt.Tables("RptColumn").Rows(rowIdx)("Sort_By_Summary") = cboFieldSortBy.EditValue.ToString
                    Exit For
                End If
            Next

            dsRpt.Tables("RptColumn").AcceptChanges()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses btnSortbySummary_Click. Setting the field to Nothing returns the field to ordinary
    ''' value sorting, and the stored Sort_By_Summary is blanked in the first matching row.
    ''' </summary>
    Private Sub btnRemoveSortBySummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSortBySummary.Click
        Try
            Dim CF As PivotGridField = CType(cboFieldSortFor.EditValue, PivotGridField)
            If CF Is Nothing Then Exit Sub

            If CF.Visible = False Then
                DevExpress.XtraEditors.XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            CF.SortBySummaryInfo.Field = Nothing
            For rowIdx As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                If dsRpt.Tables("RptColumn").Rows(rowIdx)("ColCaption") = CF.Caption Then
                    dsRpt.Tables("RptColumn").Rows(rowIdx)("Sort_By_Summary") = ""
                    Exit For
                End If
            Next

            dsRpt.Tables("RptColumn").AcceptChanges()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Interval Grouping"

    ''' <summary>
    ''' Enables interval grouping whenever the date-field list has items, whether or not one is
    ''' selected.
    ''' </summary>
    Private Sub cboDateField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateField.TextChanged
        Try
            If cboDateField.Properties.Items.Count > 0 Then btnIntervalGrouping.Enabled = True Else btnIntervalGrouping.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Groups a date field by the chosen interval, renames its caption to show the interval, sets
    ''' its value format, and stores the interval in RptColumn.
    ''' </summary>
    Private Sub btnIntervalGrouping_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIntervalGrouping.Click
        Try
            Dim Mypf As PivotGridField = CType(cboDateField.EditValue, PivotGridField)
            If Mypf Is Nothing Then Exit Sub

            ' Strips any earlier interval suffix from the caption. For example, "Order Date
            ' (Month)" gives "Order Date ", which is trimmed later. A caption that itself contains
            ' "(" is also cut at that point.
            Dim pos As Integer = Mypf.Caption.IndexOf("(")
            Dim mycaption As String
            If pos < 0 Then
                mycaption = Mypf.Caption
            Else
                mycaption = Strings.Left(Mypf.Caption, pos)
            End If

            Dim gi As PivotGroupInterval = CInt(cboGroupinterval.EditValue)

            If Mypf.Visible = False Then
                DevExpress.XtraEditors.XtraMessageBox.Show("This function is not applicable for Hidden field", "Cube", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' An Excluded filter with no values filters nothing. Clearing it drops filter values
            ' chosen under the old grouping, which would not match the new grouped values.
            Mypf.FilterValues.FilterType = PivotFilterType.Excluded
            Mypf.FilterValues.Clear()

            Mypf.GroupInterval = CInt(cboGroupinterval.EditValue)
            If Mypf.GroupInterval = PivotGroupInterval.Default Then
                Mypf.Caption = mycaption
            Else
                ' The enum name without "Date" becomes the suffix. For example, DateMonth shows as
                ' "Order Date (Month)" and DateQuarter as "Order Date (Quarter)".
                Mypf.Caption = String.Format(Trim(mycaption) & " ({0})", Mypf.GroupInterval.ToString().Replace("Date", ""))
            End If

            ' Only ungrouped or whole-date values are still dates, so a DateTime format is
            ' restored only in these cases.
            If Mypf.GroupInterval = PivotGroupInterval.Default Or Mypf.GroupInterval = PivotGroupInterval.Date Then
                If AppRptType.ToUpper = "DATABASE" Then
                    ' Name is placed in the filter unquoted, so this lookup expects RptColID to
                    ' compare as a number with the field's Name. Only pivot rows with a non-zero
                    ' PivotArea are searched.
                    Dim myRow() As DataRow = dsRpt.Tables(tboRptCol).Select("IsPivot = 1 and PivotArea <> 0 and RptColID = " & Mypf.Name)
                    If myRow.Length > 0 Then
                        If Not IsDBNull(myRow(0)("DisplayFmt")) Then
                            Mypf.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            Mypf.ValueFormat.FormatString = myRow(0)("DisplayFmt").ToString.Trim
                        End If

                    End If
                End If
            Else
                ' Grouped values such as month or year numbers are not dates, so any date format
                ' string is cleared.
                Mypf.ValueFormat.FormatString = ""
                Mypf.ValueFormat.FormatType = DevExpress.Utils.FormatType.None
            End If


            For rowIdx As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                ' Matches on the base caption without the interval suffix, so the same row is
                ' found whatever interval the field had before.
                If dsRpt.Tables("RptColumn").Rows(rowIdx)("ColCaption").ToString = mycaption.Trim.ToString Then
                    dsRpt.Tables("RptColumn").Rows(rowIdx)("IntervalGrouping") = Convert.ToString(cboGroupinterval.EditValue)
                    Exit For
                End If
            Next

            dsRpt.Tables("RptColumn").AcceptChanges()

        Catch ex As Exception
            MsgBox(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
        End Try
    End Sub

#End Region

#Region "Display Format"
    ''' <summary>
    ''' Fills the preset list and the format text box for the chosen field. The field's kind is
    ''' worked out once from its DataType and cached in Tag as C, N or D.
    ''' </summary>
    Private Sub cboDisplayFmtField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDisplayFmtField.SelectedIndexChanged
        Dim Mypf As PivotGridField = Nothing
        Try
            If cboDisplayFmtField.Properties.Items.Count = 0 Then
                btnDisplayFormat.Enabled = False
            Else
                btnDisplayFormat.Enabled = True
                cboDisplayFormat.Properties.Items.Clear()

                If Not cboDisplayFmtField.EditValue Is Nothing Then
                    Mypf = CType(cboDisplayFmtField.EditValue, PivotGridField)
                    If Mypf.Tag Is Nothing Then
                        ' Any other DataType, such as Boolean, leaves Tag as Nothing. No presets
                        ' are then offered and the text box is blanked.
                        If Mypf.DataType.ToString.ToLower = "system.string" Then Mypf.Tag = "C"
                        If (Mypf.DataType.ToString.ToLower = "system.decimal" Or Mypf.DataType.ToString.ToLower = "system.int16" Or Mypf.DataType.ToString.ToLower = "system.int32" Or Mypf.DataType.ToString.ToLower = "system.int64" Or Mypf.DataType.ToString.ToLower = "system.double" Or Mypf.DataType.ToString.ToLower = "system.single") Then Mypf.Tag = "N"
                        If Mypf.DataType.ToString.ToLower = "system.datetime" Then Mypf.Tag = "D"
                    End If

                    ' Tag is an Object, so these comparisons are late-bound string compares.
                    If Mypf.Tag = "D" Then
                        cboDisplayFormat.Properties.Items.Add("M/d/yyyy")
                        cboDisplayFormat.Properties.Items.Add("d-MMM-yy")
                        cboDisplayFormat.Properties.Items.Add("d-MMM")
                        cboDisplayFormat.Properties.Items.Add("MMM-yy")
                        cboDisplayFormat.Properties.Items.Add("MMMM dd, yyyy")
                        cboDisplayFormat.Properties.Items.Add("M/d/yyyy h:mm")
                        cboDisplayFormat.Properties.Items.Add("h:mm tt")
                        cboDisplayFormat.Properties.Items.Add("h:mm:ss tt")
                        cboDisplayFormat.Properties.Items.Add("h:mm")
                        cboDisplayFormat.Properties.Items.Add("h:mm:ss")
                        cboDisplayFormat.Properties.Items.Add("mm:ss")
                        cboDisplayFormat.Properties.Items.Add("mm:ss:0")

                    ElseIf Mypf.Tag = "N" Then
                        cboDisplayFormat.Properties.Items.Add("0")
                        cboDisplayFormat.Properties.Items.Add("0.00")
                        cboDisplayFormat.Properties.Items.Add("#,##0")
                        cboDisplayFormat.Properties.Items.Add("#,##0.00")
                        cboDisplayFormat.Properties.Items.Add("#,##0;(#,##0)")
                        cboDisplayFormat.Properties.Items.Add("#,##0.00;(#,##0.00)")
                        cboDisplayFormat.Properties.Items.Add("$#,##0;($#,##0)")
                        cboDisplayFormat.Properties.Items.Add("$#,##0.00;($#,##0.00)")
                        cboDisplayFormat.Properties.Items.Add("0%")
                        cboDisplayFormat.Properties.Items.Add("0.00%")
                        cboDisplayFormat.Properties.Items.Add("0.00E+00")
                        cboDisplayFormat.Properties.Items.Add("##0.0E+0")
                        cboDisplayFormat.Properties.Items.Add("c")
                    End If

                End If


                ' For dates, the current format is read from ValueFormat, and only when the field
                ' is not interval-grouped, since grouping clears that format.
                If Mypf IsNot Nothing AndAlso Mypf.Tag = "D" Then
                    If Mypf.GroupInterval = PivotGroupInterval.Default Or Mypf.GroupInterval = PivotGroupInterval.Date Then
                        If Not Mypf.ValueFormat.FormatString Is Nothing Then
                            txtDisplayFormat.Text = Mypf.ValueFormat.FormatString
                        Else
                            txtDisplayFormat.Text = ""
                        End If
                    Else
                        txtDisplayFormat.Text = ""
                    End If
                Else
                    ' Numbers are formatted through CellFormat, so that is where their current
                    ' format string is read from.
                    If Mypf IsNot Nothing AndAlso Mypf.Tag = "N" Then
                        If Not Mypf.CellFormat.FormatString Is Nothing Then
                            txtDisplayFormat.Text = Mypf.CellFormat.FormatString
                        Else
                            txtDisplayFormat.Text = ""
                        End If
                    Else
                        txtDisplayFormat.Text = ""
                    End If
                End If


            End If

            ' Clears any preset selection so the text box keeps the field's current format until
            ' the user picks a preset.
            cboDisplayFormat.SelectedIndex = -1

        Catch ex As Exception
            MsgBox(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen preset into the text box. The user can then edit it there before applying
    ''' it.
    ''' </summary>
    Private Sub cboDisplayFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDisplayFormat.SelectedIndexChanged
        Try
            If Not cboDisplayFormat.EditValue Is Nothing Then
                txtDisplayFormat.Text = CType(cboDisplayFormat.EditValue, String)
            Else
                txtDisplayFormat.Text = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Applies the text box's format to the chosen field and records it as DisplayFmt in RptColumn.
    ''' An empty text box leaves everything unchanged.
    ''' </summary>
    Private Sub btnDisplayFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisplayFormat.Click
        Try
            If cboDisplayFmtField.Properties.Items.Count = 0 Then
                btnDisplayFormat.Enabled = False
            Else
                btnDisplayFormat.Enabled = True

                If Not cboDisplayFmtField.EditValue Is Nothing Then
                    Dim Mypf As PivotGridField = CType(cboDisplayFmtField.EditValue, PivotGridField)

                    If txtDisplayFormat.Text <> "" Then
                        If Mypf.Tag = "D" Then

                            ' A grouped date field keeps no date format, as
                            ' btnIntervalGrouping_Click clears it. Here only the message is shown,
                            ' but the stored DisplayFmt below is still written.
                            If Mypf.GroupInterval = PivotGroupInterval.Default Or Mypf.GroupInterval = PivotGroupInterval.Date Then

                                Mypf.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                Mypf.ValueFormat.FormatString = txtDisplayFormat.Text.Trim
                            Else

                                MsgBox("Display Format cannot be assigned to field having interval grouping")
                            End If

                            If dsRpt.Tables.Contains("RptColumn") Then

                                For rowIdx As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                                    ' Here ColCaption is compared with the field's caption, and every
                                    ' matching row is updated, not just the first.
                                    If dsRpt.Tables("RptColumn").Rows(rowIdx)("ColCaption") = Mypf.Caption Then dsRpt.Tables("RptColumn").Rows(rowIdx)("DisplayFmt") = txtDisplayFormat.Text.Trim
                                Next
                                dsRpt.Tables("RptColumn").AcceptChanges()

                            End If

                        Else
                            ' Numeric fields get a Numeric CellFormat. String fields tagged C get
                            ' no format, only the refresh below.
                            If Mypf.Tag = "N" Then
                                Mypf.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                Mypf.CellFormat.FormatString = txtDisplayFormat.Text.Trim

                                If dsRpt.Tables.Contains("RptColumn") Then

                                    For rowIdx As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
                                        If dsRpt.Tables("RptColumn").Rows(rowIdx)("ColCaption") = Mypf.Caption Then dsRpt.Tables("RptColumn").Rows(rowIdx)("DisplayFmt") = txtDisplayFormat.Text.Trim
                                    Next

                                    dsRpt.Tables("RptColumn").AcceptChanges()

                                End If
                            End If
                        End If

                        ' An unbound field with a Custom summary has its values computed in code,
                        ' so RefreshData reruns that calculation so the values are shown with the
                        ' new format.
                        If Mypf.UnboundFieldName <> "" And Mypf.SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then PivotGridControl1.RefreshData()


                    End If


                End If


            End If
            ' Repaints the grid whether or not a format was applied.
            PivotGridControl1.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message.ToLower.Replace("devexpress", "DRATANIX"))
        End Try

    End Sub


#End Region

End Class
