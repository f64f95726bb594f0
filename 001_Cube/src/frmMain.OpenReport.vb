' Rebuilds a saved pivot report on PivotGridControl1 from the rows of dsRpt's RptColumn table.
' Open_Report picks the pivot rows in area and index order and passes each one to Fields_Setting.
' Fields_Setting creates a PivotGridField, then places and formats it, adds optional percentage
' and multiple-total variants, and fills the form's pickers. It also restores saved filter values
' through MeetSomeCondition and saved top-N settings through Set_TopField_FromSaved. AppRptType
' chooses between two modes: empty binds the grid to the first table of dsleveldata and keeps type
' defaults, otherwise the grid is bound to dsRpt's TextViewer table and each row's DisplayFmt is
' applied.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraBars
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rows are sorted by area code and then by index, so fields of one area reach the grid in
    ''' ascending PivotAreaIndex order. Fields_Setting catches and shows its own errors, so one bad
    ''' row is reported and the loop goes on; only errors from reading the view reach the rethrow.
    ''' </summary>
    Private Sub Open_Report()
        Try
            Dim dvRptColumn As DataView = dsRpt.Tables("RptColumn").DefaultView
            dvRptColumn.RowFilter = "IsPivot=True"
            dvRptColumn.Sort = "PivotArea Asc,PivotAreaIndex asc"
            ' ToTable copies the filtered rows in the view's sort order, so the loop sees that
            ' order.
            For Each dr_dt_RptColumn_temp As DataRow In dvRptColumn.ToTable().Rows
                Fields_Setting(dr_dt_RptColumn_temp)
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Applies a saved top-N limit to one field, but only when the row's TopValue_ValueField names
    ''' that field's caption. The sign of TopValue_ShowTop carries the direction and its size
    ''' carries the count. TopValue_BaseField is the field whose summary does the ranking.
    ''' </summary>
    Private Sub Set_TopField_FromSaved(ByVal field As PivotGridField, ByVal dr_dt_RptColumn_temp As DataRow)
        Try
            Dim topCount As Decimal
            Dim baseField As String
            Dim isShowOthers As Boolean
            Dim valueForTheField As Object

            Dim str_TopValue_ValueField As String = Convert.ToString(dr_dt_RptColumn_temp("TopValue_ValueField"))
            ' Convert.ToString turns DBNull into an empty string, so a null or blank saved value
            ' leaves the field untouched.
            If str_TopValue_ValueField = String.Empty Then
                Return
            End If

            ' A negative count means the lowest values: -5 gives topCount 5 with Ascending order,
            ' and 5 gives topCount 5 with Descending order.
            Dim TopValue_ShowTop As Decimal = dr_dt_RptColumn_temp("TopValue_ShowTop")
            baseField = dr_dt_RptColumn_temp("TopValue_BaseField")
            isShowOthers = dr_dt_RptColumn_temp("TopValue_IsShowOthers")

            valueForTheField = baseField

            ' Every field of the report passes through here, but only the one whose caption equals
            ' the saved value field is changed.
            If str_TopValue_ValueField = field.Caption Then
                If TopValue_ShowTop < 0 Then
                    topCount = -TopValue_ShowTop
                    field.SortOrder = PivotSortOrder.Ascending
                Else
                    topCount = TopValue_ShowTop
                    field.SortOrder = PivotSortOrder.Descending
                End If
                field.TopValueCount = topCount
                field.TopValueShowOthers = isShowOthers
                ' Ranking uses the summary of the base field, not of the field being limited.
                field.SortBySummaryInfo.FieldName = valueForTheField
            End If
        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

    ''' <summary>
    ''' Turns one RptColumn row into a grid field and wires it into every picker that needs it.
    ''' Errors are shown in a message box instead of rethrown, so Open_Report keeps going with the
    ''' next row.
    ''' </summary>
    Private Sub Fields_Setting(ByVal dr_dt_RptColumn_temp As DataRow)
        Try
            Dim PivotCubeArea As Integer
            Dim realFielsName As String = CStr(dr_dt_RptColumn_temp("fieldName"))

            Dim fld_temp As New PivotGridField
            ' First pass of type defaults. Type "I" leaves before anything is added, so such
            ' columns never reach the grid or a picker.
            If CStr(dr_dt_RptColumn_temp("ColumnType")) = "D" Then
                fld_temp.GroupInterval = PivotGroupInterval.Default
                fld_temp.Tag = "D"
            ElseIf CStr(dr_dt_RptColumn_temp("ColumnType")) = "C" Then
                fld_temp.Width = 100
                fld_temp.Tag = "C"
            ElseIf CStr(dr_dt_RptColumn_temp("ColumnType")) = "N" Then
                fld_temp.CellFormat.FormatString = "#.##"
                fld_temp.Tag = "N"
                fld_temp.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ElseIf CStr(dr_dt_RptColumn_temp("ColumnType")) = "I" Then
                Exit Sub
            End If

            fld_temp.Caption = dr_dt_RptColumn_temp("Colcaption")
            fld_temp.FieldName = dr_dt_RptColumn_temp("FieldName")
            fld_temp.Name = "field" + dr_dt_RptColumn_temp("FieldName")

            ' The item wraps the field object itself. Later IndexOf and Remove calls on the picker
            ' lists find entries by that object.
            Dim Imgitem As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1)
            cboAvailableFields.EditValue = Imgitem
            If fld_temp Is Nothing Then Exit Sub
            ' The picker's area is kept only when PivotArea is not 1 to 4. Those codes map to
            ' row, column, filter and data.
            fld_temp.Area = cboArea.EditValue
            PivotCubeArea = dr_dt_RptColumn_temp("PivotArea")

            If PivotCubeArea = 1 Then
                fld_temp.Area = PivotArea.RowArea
            ElseIf PivotCubeArea = 2 Then
                fld_temp.Area = PivotArea.ColumnArea
            ElseIf PivotCubeArea = 3 Then
                fld_temp.Area = PivotArea.FilterArea
            ElseIf PivotCubeArea = 4 Then
                fld_temp.Area = PivotArea.DataArea
            End If

            ' Integer.Parse throws on a blank or non-numeric index; the catch at the end shows the
            ' message, and the field is never added.
            fld_temp.AreaIndex = Integer.Parse(CStr(dr_dt_RptColumn_temp("PivotAreaIndex")))
            ' Tag is replaced by the raw ColumnType value, so later Tag checks agree with the
            ' row's ColumnType.
            fld_temp.Tag = dr_dt_RptColumn_temp("ColumnType")

            ' With an empty AppRptType the defaults above stay; otherwise the saved DisplayFmt
            ' sets the cell format for date and numeric fields.
            If AppRptType = "" Then
            ElseIf (CStr(dr_dt_RptColumn_temp("ColumnType")) = "D") Then
                fld_temp.GroupInterval = DevExpress.XtraPivotGrid.PivotGroupInterval.Default
                fld_temp.CellFormat.FormatString = Trim(dr_dt_RptColumn_temp("DisplayFmt"))
                fld_temp.CellFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            ElseIf (CStr(dr_dt_RptColumn_temp("ColumnType")) = "C") Then
                fld_temp.Width = 100
            ElseIf (CStr(dr_dt_RptColumn_temp("ColumnType")) = "N") Then
                fld_temp.CellFormat.FormatString = "#.##"
                fld_temp.CellFormat.FormatString = Trim(dr_dt_RptColumn_temp("DisplayFmt"))
                fld_temp.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ElseIf (CStr(dr_dt_RptColumn_temp("ColumnType")) = "I") Then
                Exit Sub
            End If

            ' A percentage flag adds a second data-area field over the same source column, next to
            ' the original.
            If Not (dr_dt_RptColumn_temp("IsPercentage") Is DBNull.Value) Then
                If dr_dt_RptColumn_temp("IsPercentage") = True Then
                    Dim Fld_Per As New PivotGridField
                    Dim str_colcaption As String
                    Dim pos As Integer
                    Fld_Per.FieldName = fld_temp.FieldName
                    ' The caption is cut at the first "(": "Sales (USD)" gives "Sales " and so
                    ' "Sales (%)"; a caption with no "(" is kept whole.
                    pos = (fld_temp.Caption).IndexOf("(")
                    If pos < 0 Then
                        str_colcaption = (fld_temp.Caption)
                    Else
                        str_colcaption = Strings.Left(fld_temp.Caption, pos)
                    End If

                    Fld_Per.Caption = str_colcaption + "(%)"
                    Fld_Per.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
                    Fld_Per.Tag = "N"
                    Fld_Per.CellFormat.FormatType = fld_temp.CellFormat.FormatType
                    ' The integer 0 is converted to the string "0", so every percentage variant
                    ' gets the same Name.
                    Fld_Per.Name = 0


                    ' The variant is added to the grid and to cboPercetage only when
                    ' isPivotContains returns False for it.
                    If isPivotContains(PivotGridControl1, Fld_Per) = False Then

                        PivotGridControl1.Fields.Add(Fld_Per)
                        cboPercetage.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(Fld_Per.ToString, Fld_Per, -1))
                        PivotGridControl1.Refresh()
                        ' str_FldPer is a "|"-separated list of base captions, e.g. "Sales |Qty"
                        ' after two percentage fields.
                        If str_FldPer = "" Then
                            str_FldPer = str_colcaption
                        Else
                            str_FldPer = str_FldPer + "|" + str_colcaption
                        End If
                    End If
                End If
            End If

            ' Multiple totals replace the automatic totals with five custom totals, and the cells
            ' use two-decimal "n2" formatting.
            If Not (dr_dt_RptColumn_temp("MultipleTotal") Is DBNull.Value) Then
                If dr_dt_RptColumn_temp("MultipleTotal") = True Then
                    fld_temp.TotalsVisibility = PivotTotalsVisibility.CustomTotals
                    fld_temp.CustomTotals.Add(DevExpress.Data.PivotGrid.PivotSummaryType.Average)
                    fld_temp.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    fld_temp.CellFormat.FormatString = "n2"
                    fld_temp.CustomTotals.Add(DevExpress.Data.PivotGrid.PivotSummaryType.Sum)
                    fld_temp.CustomTotals.Add(DevExpress.Data.PivotGrid.PivotSummaryType.Max)
                    fld_temp.CustomTotals.Add(DevExpress.Data.PivotGrid.PivotSummaryType.Min)
                    fld_temp.CustomTotals.Add(DevExpress.Data.PivotGrid.PivotSummaryType.Count)
                    fld_temp.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    fld_temp.CellFormat.FormatString = "n2"
                    cboFieldHideMultipal.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.Caption.ToString, fld_temp, -1))
                    cboFieldHideMultipal.SelectedIndex = 0
                End If
            End If

            ' In report mode a field that is now on the grid is taken out of the list of fields
            ' still available to add.
            If Not (AppRptType = "") Then
                If Not cboAvailableFields.Properties.Items.IndexOf(fld_temp) < 0 Then
                    cboAvailableFields.Properties.Items.RemoveAt(cboAvailableFields.Properties.Items.IndexOf(fld_temp))
                End If
            End If

            ' The Contains check keeps the same field object from being added to the grid twice.
            If Not PivotGridControl1.Fields.Contains(fld_temp) Then
                PivotGridControl1.Fields.Add(fld_temp)
            End If
            cboAvailableFields1.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
            If AppRptType = "" Then cboAvailableFields.Properties.Items.Remove(fld_temp)

            ' Only bound fields with a non-custom summary feed the sort, base, grouping and filter
            ' pickers; the Else branch below handles the rest.
            If fld_temp.UnboundFieldName = "" And fld_temp.SummaryType <> DevExpress.Data.PivotGrid.PivotSummaryType.Custom Then
                If fld_temp.Area = PivotArea.DataArea Then

                    If Not (AppRptType = "") Then
                        ' Tag and ColumnType hold the same value here, because Tag was set from
                        ' ColumnType above.
                        If fld_temp.Tag = "N" Or fld_temp.Tag = "C" Then
                            cboStyleCondition.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                            cboStyleCondition.SelectedIndex = 0
                        End If
                    Else
                        If dr_dt_RptColumn_temp("ColumnType") = "N" Or dr_dt_RptColumn_temp("ColumnType") = "C" Then
                            cboStyleCondition.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                            cboStyleCondition.SelectedIndex = 0
                        End If
                    End If

                    cboField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboField.SelectedIndex = 0

                    cboFieldSortBy.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboFieldSortBy.SelectedIndex = 0

                    cboBasedOn.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboFieldForSummaryVariation.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboBasedOn.SelectedIndex = 0
                ElseIf fld_temp.Area = PivotArea.RowArea Then
                    cboFieldSortFor.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboFieldSortFor.SelectedIndex = 0
                    cboFieldMultipalTotal.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboFieldMultipalTotal.SelectedIndex = 0
                    cboValueforthefield.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboValueforthefield.SelectedIndex = 0
                ElseIf fld_temp.Area = PivotArea.ColumnArea Then
                    cboFieldMultipalTotal.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboFieldMultipalTotal.SelectedIndex = 0
                    cboValueforthefield.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboValueforthefield.SelectedIndex = 0
                End If
                ' Fields in the filter area are left out of the grouping list.
                If Not fld_temp.Area = PivotArea.FilterArea Then
                    lstFieldGroupList.Items.Add(fld_temp)
                End If
                If lstGroupList.Items.Count > 0 Then btnCreateGroup.Enabled = True

                ' Restores the saved filter by computing the included values from the field's
                ' current unique values.
                If Not dr_dt_RptColumn_temp("FilterString") Is DBNull.Value Then
                    If dr_dt_RptColumn_temp("FilterString") <> "" Then
                        ' The list is pruned in place, and whatever stays becomes the field's
                        ' ValuesIncluded.
                        Dim ss As New List(Of Object)(fld_temp.GetUniqueValues())
                        ' ShowFilterInfo saves a single value as "Caption  = v" or "Caption  <> v"; it is read as the
                        ' one-value list "Caption  in (v )" or "Caption  not in (v )".
                        Dim savedFilter As String = System.Text.RegularExpressions.Regex.Replace(dr_dt_RptColumn_temp("FilterString").ToString.Trim, "^([^(]*?)\s+(<>|=)\s+([^(]*)$", Function(m) m.Groups(1).Value & If(m.Groups(2).Value = "<>", "  not in (", "  in (") & m.Groups(3).Value & " )")
                        ' A saved "Region  in (East, West )" splits on commas into "Region  in
                        ' (East" and " West )". The first piece is cut after "(" and the last
                        ' before ")", giving "East" and "West".
                        Dim strarrfilterstringwithcondition() As String = savedFilter.Split(",")
                        Dim strarrfilterstring() As String = savedFilter.Split(",")
                        Dim i As Integer = 0
                        ' A "not" in the first piece means the saved list holds the excluded
                        ' values; otherwise it holds the included ones.
                        If strarrfilterstringwithcondition(0).Contains("not") Then
                            ' The first piece is cut before the last one. With one value, "x  in
                            ' (East )" is one piece: it becomes "East )" first and then "East".
                            strarrfilterstring(0) = strarrfilterstringwithcondition(0).Substring(strarrfilterstringwithcondition(0).IndexOf("(") + 1)
                            strarrfilterstring(0) = strarrfilterstring(0).Trim()
                            strarrfilterstring(strarrfilterstring.Length - 1) = strarrfilterstring(strarrfilterstring.Length - 1).Substring(0, strarrfilterstring(strarrfilterstring.Length - 1).IndexOf(")"))
                            strarrfilterstring(strarrfilterstring.Length - 1) = strarrfilterstring(strarrfilterstring.Length - 1).Trim()
                            ' The index only moves on when nothing is removed, because RemoveAt
                            ' shifts the next value into position i.
                            While (i < ss.Count)
                                If MeetSomeCondition(ss(i), strarrfilterstring) = True Then
                                    ss.RemoveAt(i)
                                Else
                                    i = i + 1
                                End If
                            End While
                            ' Excluded mode: every unique value that matches a listed item has
                            ' been removed, so the rest are included.
                            fld_temp.FilterValues.ValuesIncluded = ss.ToArray()
                        Else
                            strarrfilterstring(0) = strarrfilterstringwithcondition(0).Substring(strarrfilterstringwithcondition(0).IndexOf("(") + 1)
                            strarrfilterstring(0) = strarrfilterstring(0).Trim()
                            strarrfilterstring(strarrfilterstring.Length - 1) = strarrfilterstring(strarrfilterstring.Length - 1).Substring(0, strarrfilterstring(strarrfilterstring.Length - 1).IndexOf(")"))
                            strarrfilterstring(strarrfilterstring.Length - 1) = strarrfilterstring(strarrfilterstring.Length - 1).Trim()
                            ' Included mode is the reverse: values that match a listed item stay
                            ' and all others are removed.
                            While (i < ss.Count)
                                If MeetSomeCondition(ss(i), strarrfilterstring) = True Then
                                    i = i + 1
                                Else
                                    ss.RemoveAt(i)
                                End If
                            End While
                            fld_temp.FilterValues.ValuesIncluded = ss.ToArray
                        End If
                    End If
                End If
            Else

                ' Unbound or custom-summary fields only join the style-condition picker, and only
                ' when numeric or character typed.
                If (Not (AppRptType = "")) Then
                    If fld_temp.Tag = "N" Or fld_temp.Tag = "C" Then
                        cboStyleCondition.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                        cboStyleCondition.SelectedIndex = 0
                    End If
                ElseIf dr_dt_RptColumn_temp("ColumnType") = "N" Or dr_dt_RptColumn_temp("ColumnType") = "C" Then
                    cboStyleCondition.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                    cboStyleCondition.SelectedIndex = 0
                End If

            End If

            ' Only in report mode do date fields join the display-format and date pickers; numeric
            ' fields join the display-format picker only.
            If AppRptType = "" Then
            ElseIf fld_temp.Tag = "D" Then
                cboDisplayFmtField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                cboDateField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
                cboDateField.SelectedIndex = 0
            ElseIf fld_temp.Tag = "N" Then
                cboDisplayFmtField.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(fld_temp.ToString, fld_temp, -1))
            End If

            ' Add-to-cube is enabled only while fields remain available to add.
            If cboAvailableFields.Properties.Items.Count > 0 Then
                cboAvailableFields.SelectedIndex = 0
                btnAddToCube.Enabled = True
            Else
                btnAddToCube.Enabled = False
            End If

            ' The grid is rebound to a new DataView on every call, so it always shows the source
            ' chosen by AppRptType after the latest field.
            Dim dv As DataView
            If Not AppRptType = "" Then
                dv = New DataView(dsRpt.Tables("TextViewer"))
                PivotGridControl1.DataSource = dv
            Else
                dv = New DataView(dsleveldata.Tables(0))
                PivotGridControl1.DataSource = dv
            End If
            If cboAvailableFields1.Properties.Items.Count > 0 Then cboAvailableFields1.SelectedIndex = 0
            cboAvailableFields1.Refresh()
            If cboAvailableFields.Properties.Items.Count = 0 Then
                cboAvailableFields.SelectedIndex = -1
            End If
            ' The row indexer throws for a missing column, so tables without the top-value columns
            ' skip this step.
            If dsRpt.Tables("RptColumn").Columns.Contains("TopValue_ValueField") Then
                Set_TopField_FromSaved(fld_temp, dr_dt_RptColumn_temp)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns whether the grid value p equals any of the saved filter strings, comparing in p's
    ''' own type. The flag starts False and is set True by a match. An item whose conversion throws
    ''' sets it back to False. Types not listed here never match.
    ''' </summary>
    Private Function MeetSomeCondition(ByVal p As Object, ByVal str() As String) As Boolean
        Try
            Dim no As Boolean = False
            For Each item As String In str
                Try
                    ' The type is checked by its full name, so each branch runs only for that
                    ' exact runtime type.
                    If p.GetType.ToString = "System.DateTime" Then
                        If p.Equals(Convert.ToDateTime(item)) Then no = True
                    End If
                    If p.GetType.ToString = "System.Int" Or p.GetType.ToString = "System.Decimal" Or p.GetType.ToString = "System.Int32" Or p.GetType.ToString = "System.Int64" Or p.GetType.ToString = "System.Double" Or p.GetType.ToString = "System.Single" Or p.GetType.ToString = "System.Int16" Then
                        ' The late-bound = converts the string for a numeric compare, so 5D and
                        ' "5.00" count as equal.
                        If p = item Then no = True
                    End If
                    If p.GetType.ToString = "System.String" Then
                        ' Strings must match exactly, including case and spaces.
                        If p.Equals(item) Then no = True
                    End If
                    If p.GetType.ToString = "System.Boolean" Then
                        If p.Equals(Convert.ToBoolean(item)) Then no = True
                    End If
                Catch ex As Exception
                    no = False
                End Try
            Next
            Return no
        Catch ex As Exception
            ' After the message box the function ends without Return, so it gives its default
            ' value, False.
            MsgBox(ex.Message + ex.StackTrace, , "MeetSomeCondition")
        End Try
    End Function

    Private Sub btnSaveLayout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSaveLayout.ItemClick

    End Sub

End Class
