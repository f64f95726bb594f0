' Groups a report grid column by a chosen interval and prepares the level pickers and grid tools
' that the form shows. The grouping handler reads the mode from cboGroupinterval and takes the
' column from the field combo that fits that mode. It makes that column a group if it is not one
' yet, and marks the column's caption with the interval name. When cln_Data.AppRptType has text,
' the handler works on MyGrid.MainView and records custom and default choices in the dsRpt
' InterValGrouping table; otherwise it works on the view of the level picked in
' cboLevelIntervalGrouping. FillTableNames fills that level picker and five others from the dsRpt
' RptLevel table, and it shows the grid tools only when at least one level was listed.
Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Filteration"


#End Region

#Region "Group InterVal"

    Private Sub btnIntervalGrouping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntervalGrouping.Click
        ' The mode text is lowercased before each comparison, so case does not matter.
        ' "alphabetical" needs a string field, "custom interval" a number field and "default" any
        ' field; every other mode needs a date field. If the matching combo has no selection, the
        ' handler ends without a message.
        If cboGroupinterval.EditValue.ToString.ToLower = "alphabetical" Then
            If cboStringField.EditValue Is Nothing Then Exit Sub
        ElseIf cboGroupinterval.EditValue.ToString.ToLower = "custom interval" Then
            If cboNumberField.EditValue Is Nothing Then Exit Sub
        ElseIf cboGroupinterval.EditValue.ToString.ToLower = "default" Then
            If cboAllFields.EditValue Is Nothing Then Exit Sub
        Else
            If cboDateField.EditValue Is Nothing Then Exit Sub
        End If


        ' Report path: the column is looked up by name on MyGrid.MainView, and no level selection
        ' is needed.
        If Convert.ToString(cln_Data.AppRptType) <> "" Then
            Try
                Dim ColName As String = ""
                Dim Column As DevExpress.XtraGrid.Columns.GridColumn
                If cboGroupinterval.EditValue.ToString.ToLower = "alphabetical" Then
                    ' Combo items are either DataColumn objects or objects with a FieldName; late
                    ' binding reads ColumnName or FieldName to match. The other three branches
                    ' repeat this step.
                    If (cboStringField.EditValue.GetType.ToString = "System.Data.DataColumn") Then
                        ColName = cboStringField.EditValue.ColumnName
                    Else
                        ColName = cboStringField.EditValue.FieldName
                    End If
                    ' Columns(name) gives Nothing for an unknown name, and the check after the
                    ' branches ends the handler in that case.
                    Column = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(ColName)
                ElseIf cboGroupinterval.EditValue.ToString.ToLower = "custom interval" Then
                    If (cboNumberField.EditValue.GetType.ToString = "System.Data.DataColumn") Then
                        ColName = cboNumberField.EditValue.ColumnName
                    Else
                        ColName = cboNumberField.EditValue.FieldName
                    End If
                    Column = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(ColName)
                    ' Custom interval only switches the sort mode and groups the column; the
                    ' interval size in txtInterval is saved with the column rather than applied
                    ' here.
                    Column.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                    ' The group index is set only when the column is not grouped yet, so an
                    ' existing group position is kept; 0 makes it the outermost group.
                    If Column.GroupIndex < 0 Then Column.GroupIndex = 0
                    Dim dbrowcount As Integer = dsRpt.Tables("InterValGrouping").Rows.Count
                    ' Clearing first keeps at most one row, the latest choice. The row holds the
                    ' absolute column index, field name, mode text and interval text.
                    dsRpt.Tables("InterValGrouping").Clear()
                    dsRpt.Tables("InterValGrouping").Rows.Add(Column.AbsoluteIndex, ColName, Convert.ToString(cboGroupinterval.EditValue), txtInterval.Text)
                    ' Leaving here skips the GroupInterval and caption steps, so a custom-interval
                    ' caption gets no suffix.
                    Exit Sub
                Else
                    If cboGroupinterval.EditValue.ToString.ToLower = "default" Then
                        If (cboAllFields.EditValue.GetType.ToString = "System.Data.DataColumn") Then
                            ColName = cboAllFields.EditValue.ColumnName
                        Else
                            ColName = cboAllFields.EditValue.FieldName
                        End If
                        Column = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(ColName)
                        ' Choosing default also replaces the saved row, which removes any saved
                        ' custom interval; alphabetical and date modes leave the table as it is.
                        dsRpt.Tables("InterValGrouping").Clear()
                        dsRpt.Tables("InterValGrouping").Rows.Add(Column.AbsoluteIndex, ColName, Convert.ToString(cboGroupinterval.EditValue), txtInterval.Text)
                    Else
                        If (cboDateField.EditValue.GetType.ToString = "System.Data.DataColumn") Then
                            ColName = cboDateField.EditValue.ColumnName
                        Else
                            ColName = cboDateField.EditValue.FieldName
                        End If
                        Column = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(ColName)
                    End If

                End If
                If IsNothing(Column) Then Exit Sub
                If Column.GroupIndex < 0 Then Column.GroupIndex = 0
                ' The selected item must name a ColumnGroupInterval value, as the list's items and
                ' the text that reopening a report puts back do.
                Column.GroupInterval = [Enum].Parse(GetType(DevExpress.XtraGrid.ColumnGroupInterval), cboGroupinterval.EditValue.ToString, True)
                ' An empty caption falls back to the field name, so the suffix added below has
                ' base text.
                If Column.Caption = "" Then
                    Column.Caption = Column.FieldName
                End If

                If cboGroupinterval.EditValue.ToString.ToLower <> "default" Then


                    ' The caption first goes through getCaptionWithoutIntervalGrouping, and the
                    ' interval name in parentheses is added to the result. For example, caption
                    ' "Order Date" with DateMonth becomes "Order Date(Month)", because "Date" is
                    ' removed from the enum name.
                    Column.Caption = String.Format(getCaptionWithoutIntervalGrouping(Column.Caption) & "({0})", CType(Column.GroupInterval, DevExpress.XtraGrid.ColumnGroupInterval).ToString.Replace("Date", ""))
                Else
                    Column.Caption = getCaptionWithoutIntervalGrouping(Column.Caption)
                End If
                Exit Sub
            Catch ex As Exception
                ' Only the successful branches exit, so after an error message the handler goes on
                ' into the level-based path below.
                MsgBox(ex.Message)
            End Try
        End If
        ' Level path: a level must be picked in cboLevelIntervalGrouping.
        If cboLevelIntervalGrouping.EditValue Is Nothing Then
            MsgBox("Select Level First")
            Exit Sub
        End If
        Dim Tempview
        ' When levelSelectflag is set, the main view is used; otherwise GetLevelByName finds the
        ' view for the level. Tempview has no declared type, so Columns is resolved late on
        ' whichever view is returned.
        If levelSelectflag = True Then
            Tempview = MyGrid.MainView
        Else
            Tempview = GetLevelByName(cboLevelIntervalGrouping.EditValue)

        End If
        If Tempview Is Nothing Then Exit Sub
        Dim cln As DevExpress.XtraGrid.Columns.GridColumn
        If cboGroupinterval.EditValue.ToString.ToLower = "alphabetical" Then
            ' This path reads only FieldName from the combo item.
            cln = Tempview.Columns(cboStringField.EditValue.FieldName)
        ElseIf cboGroupinterval.EditValue.ToString.ToLower = "custom interval" Then
            cln = Tempview.Columns(cboNumberField.EditValue.FieldName)
            If IsNothing(cln) Then Exit Sub
            cln.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            ' Unlike the report path, this always moves the column to group index 0 and records
            ' nothing in InterValGrouping.
            cln.GroupIndex = 0
            Exit Sub
        Else
            If cboGroupinterval.EditValue.ToString.ToLower = "default" Then

                cln = Tempview.Columns(cboAllFields.EditValue.FieldName)

            Else
                cln = Tempview.Columns(cboDateField.EditValue.FieldName)
            End If
        End If


        If IsNothing(cln) Then Exit Sub
        ' Columns of byte arrays, such as images, are refused for interval grouping.
        If cln.ColumnType.ToString.ToLower = "system.byte[]" Then
            MsgBox("This feature is not applicable for Image")
            Exit Sub
        End If

        If cln.GroupIndex < 0 Then cln.GroupIndex = 0
        ' Here the interval comes from converting the edit value to an integer, not from parsing
        ' its name.
        cln.GroupInterval = CInt(cboGroupinterval.EditValue)
        If cboGroupinterval.EditValue.ToString.ToLower <> "default" Then


            cln.Caption = String.Format(getCaptionWithoutIntervalGrouping(cln.Caption) & "({0})", CType(cln.GroupInterval, DevExpress.XtraGrid.ColumnGroupInterval).ToString.Replace("Date", ""))
        Else
            cln.Caption = getCaptionWithoutIntervalGrouping(cln.Caption)
        End If
        ' The main view is refreshed even when the change was made on another level's view.
        MyGrid.MainView.RefreshData()
    End Sub


#End Region

#Region "Other Functions"

    ''' <summary>
    ''' Rebuilds the six level combos from the RptLevel table and sets which grid customization
    ''' tools are shown. If the table is absent, the combos are only cleared.
    ''' </summary>
    Private Sub FillTableNames()
        Try
            cboLevel.Properties.Items.Clear()
            cboLevelFormulaColumn.Properties.Items.Clear()
            cboLevelFormulaColumnEdit.Properties.Items.Clear()
            cboLevelIntervalGrouping.Properties.Items.Clear()
            cboLevelDisplayFormat.Properties.Items.Clear()
            cboLevelStyleFormat.Properties.Items.Clear()

            If dsRpt.Tables.Contains("RptLevel") = True Then
                For i As Int16 = 0 To dsRpt.Tables("RptLevel").Rows.Count - 1
                    ' Rows with a null LevelHead are skipped, so they appear in none of the
                    ' combos; RptLevelId is trimmed before it is added.
                    If Not IsDBNull(dsRpt.Tables("RptLevel").Rows(i).Item("LevelHead")) Then
                        cboLevel.Properties.Items.Add(Trim(dsRpt.Tables("RptLevel").Rows(i).Item("RptLevelId")))
                        cboLevelFormulaColumn.Properties.Items.Add(Trim(dsRpt.Tables("RptLevel").Rows(i).Item("RptLevelId")))
                        cboLevelFormulaColumnEdit.Properties.Items.Add(Trim(dsRpt.Tables("RptLevel").Rows(i).Item("RptLevelId")))
                        cboLevelIntervalGrouping.Properties.Items.Add(Trim(dsRpt.Tables("RptLevel").Rows(i).Item("RptLevelId")))
                        cboLevelDisplayFormat.Properties.Items.Add(Trim(dsRpt.Tables("RptLevel").Rows(i).Item("RptLevelId")))
                        cboLevelStyleFormat.Properties.Items.Add(Trim(dsRpt.Tables("RptLevel").Rows(i).Item("RptLevelId")))
                    End If
                    ' Set inside the loop, so GridDisplayTbName becomes "All" only when RptLevel
                    ' has at least one row.
                    GridDisplayTbName = "All"
                Next

                ' All six combos get the same items, so the count of any one of them tells whether
                ' any level was listed. With none, the filter, formula, view and layout tools are
                ' hidden; NavBarGroup1 stays hidden in both cases.
                If cboLevelStyleFormat.Properties.Items.Count = 0 Then
                    NavBarGroup1.Visible = False
                    AutoFilter.Visible = False
                    FormulaColumn.Visible = False
                    AddRemFormulaCol.Visible = False
                    mnuView.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    RuntimeCustomization.Visible = False
                    tlbsummaryfot.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbgrpsummary.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbheader.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbbands.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbvertical.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbhorizontal.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbmulticol.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbfullexp.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    tlbbestfit.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                Else
                    NavBarGroup1.Visible = False
                    AutoFilter.Visible = True
                    FormulaColumn.Visible = True
                    AddRemFormulaCol.Visible = True
                    mnuView.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    RuntimeCustomization.Visible = True
                    tlbsummaryfot.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbgrpsummary.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbheader.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbbands.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbvertical.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbhorizontal.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbmulticol.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbfullexp.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tlbbestfit.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                End If

                ' Bound values of this combo are never written back to their data source.
                cboLevelStyleFormat.DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.Never



            End If

        Catch ex As Exception
            ' Any error while filling is shown in a message box, and the combos may be left partly
            ' filled.
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)


        End Try

    End Sub

#End Region

End Class
