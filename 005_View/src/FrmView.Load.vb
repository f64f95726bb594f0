' Sets up a report viewer form from a shared DataSet. On load it copies the level data into the
' report DataSet and then takes one of three paths: it rebuilds a multi-level grid from the
' RptLevel table, builds a flat grid from the Viewer table, or restores saved interval-grouping
' choices into the editor combos. SetStyleConditions turns rows of the StyleConditions table into
' grid format conditions, calling addStyleCondition once per matching row. SetIntervalGrouping
' applies the first row of the InterValGrouping table to the main view. All of these read dsRpt
' and MyGrid, so the tables must already be in dsRpt before any grid builder runs.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars

Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Region-> Variable Declaration and Event "
    ''' <summary>
    ''' Any exception raised anywhere in the load sequence is caught at the end and shown in a
    ''' message box, so the form can still open with a partly built grid.
    ''' </summary>
    Private Sub FrmView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MenuApply()
            NavBarControl1.Visible = True
            ' An empty report type means a database report, whose data is merged in from the main
            ' form; file reports skip this and use whatever dsRpt and ds_data already hold.
            If Convert.ToString(AppRptType) = "" Then
                ds_data = frmMain.ds_leveldata
                ' dsRpt is assigned the same DataSet object as frmMain.ds, so the tables added
                ' below also become visible through the main form.
                dsRpt = frmMain.ds
                For i As Integer = 0 To ds_data.Tables.Count - 1
                    ' A table with the same name is removed first because adding a second table
                    ' with an existing name throws.
                    If dsRpt.Tables.Contains(ds_data.Tables(i).TableName) Then
                        dsRpt.Tables.Remove(ds_data.Tables(i).TableName)
                    End If
                    ' A copy is added because a DataTable that already belongs to ds_data cannot
                    ' be added to another DataSet.
                    dsRpt.Tables.Add(ds_data.Tables(i).Copy)
                Next
            End If
            setReportHeading()
            FillCombo()
            FillCombos()
            FillTableNames()
            ' With no level tables, the Else branch at the bottom only restores the
            ' interval-grouping editors.
            If ds_data.Tables.Count <> 0 Then
                If dsRpt.Tables.Contains("RptLevel") Then
                    ' An RptLevel table with no rows cancels the dialog instead of building an
                    ' empty grid.
                    If dsRpt.Tables("RptLevel").Rows.Count <> 0 Then
                        CreateGridColumn()
                        AddFormulaColumn()
                        SetStyleConditions()
                        mnu_XMLSave.Visibility = BarItemVisibility.Never
                        For i As Integer = 0 To dsRpt.Tables("RptLevel").Rows.Count - 1
                            ' Row i of RptLevel is applied to the view at position i of
                            ' ViewCollection, so the row order must match the order in which
                            ' CreateGridColumn added the views.
                            CType(MyGrid.ViewCollection(i), GridView).ActiveFilterString = dsRpt.Tables("RptLevel").Rows(i)("FilterString")
                        Next i
                        ' Accepting changes marks the RptLevel rows as unchanged, so later change
                        ' tracking starts from this point.
                        dsRpt.Tables("RptLevel").AcceptChanges()
                    Else
                        DialogResult = DialogResult.Cancel
                    End If
                Else
                    ' Flat report: a single new GridView is bound to the Viewer table and becomes
                    ' the main view.
                    If dsRpt.Tables.Contains("Viewer") Then
                        grdview = New GridView
                        grdview.OptionsBehavior.Editable = False
                        MyGrid.DataSource = dsRpt.Tables("Viewer")
                        grdview.OptionsBehavior.Editable = False
                        MyGrid.MainView = grdview
                        ' Columns are generated from the table schema, so each column's FieldName
                        ' is the DataColumn name.
                        grdview.PopulateColumns(dsRpt.Tables("Viewer"))
                        grdview.BestFitColumns()
                        ' These handlers are attached only on this flat-grid path; the multi-level
                        ' path relies on whatever CreateGridColumn sets up.
                        AddHandler grdview.ShowGridMenu, AddressOf CurrentView_ShowGridMenu
                        AddHandler grdview.ShowCustomizationForm, AddressOf CurrentView_ShowCustomizationForm
                        AddHandler grdview.HideCustomizationForm, AddressOf CurrentView_HideCustomizationForm
                        AddHandler grdview.KeyDown, AddressOf CurrentView_KeyDown
                        AddHandler grdview.CalcPreviewText, AddressOf CurrentView_CalcPreviewText
                        AddHandler grdview.CustomColumnGroup, AddressOf CurrentView_CustomColumnGroup
                        AddHandler grdview.CustomDrawGroupRow, AddressOf CurrentView_CustomDrawGroupRow
                        grdview.OptionsView.ShowFooter = True
                        grdview.OptionsView.ShowFooter = True
                        grdview.OptionsView.ColumnAutoWidth = False
                        grdview.OptionsBehavior.Editable = False
                        grdview.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
                        grdview.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
                        Dim col As DataColumn
                        col = New DataColumn
                        ' Each column is offered to the editor combos according to its type. For
                        ' example, an Int32 column lands in the style condition, number and
                        ' display format lists, and every column also goes into cboAllFields.
                        For i As Integer = 0 To dsRpt.Tables("Viewer").Columns.Count - 1
                            col = dsRpt.Tables("Viewer").Columns(i)

                            If col.DataType.ToString() = "System.DateTime" Then
                                ' Each item stores the DataColumn itself as its value, which is
                                ' why later code selects an item by assigning the column to
                                ' EditValue; the -1 means no image.
                                cboDateField.Properties.Items.Add(New ImageComboBoxItem(col.ToString(), col, -1))
                                cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(col.ToString(), col, -1))
                            ElseIf col.DataType.ToString = "System.Decimal" Or col.DataType.ToString = "System.Decimal" Or col.DataType.ToString = "System.Int16" Or col.DataType.ToString = "System.Int32" Or col.DataType.ToString = "System.Int64" Or col.DataType.ToString = "System.Double" Then
                                cboStyleCondition.Properties.Items.Add(New ImageComboBoxItem(col.ToString(), col, -1))
                                cboNumberField.Properties.Items.Add(New ImageComboBoxItem(col.ToString(), col, -1))
                                cboDisplayFmtField.Properties.Items.Add(New ImageComboBoxItem(col.ToString(), col, -1))
                            ElseIf col.DataType.ToString() = "System.String" Then
                                cboStringField.Properties.Items.Add(New ImageComboBoxItem(col.ToString(), col, -1))
                            End If
                            cboAllFields.Properties.Items.Add(New ImageComboBoxItem(col.ToString(), col, -1))
                        Next
                        ' The first entry is preselected only when a list is non-empty, because
                        ' setting SelectedIndex on an empty list would fail.
                        If cboDateField.Properties.Items.Count > 0 Then cboDateField.SelectedIndex = 0
                        If cboStyleCondition.Properties.Items.Count > 0 Then cboStyleCondition.SelectedIndex = 0
                        If cboAllFields.Properties.Items.Count > 0 Then cboAllFields.SelectedIndex = 0
                        If cboStringField.Properties.Items.Count > 0 Then cboStringField.SelectedIndex = 0
                        If cboNumberField.Properties.Items.Count > 0 Then cboNumberField.SelectedIndex = 0
                        DisableForViewer()
                        ' FillCombo runs a second time here, after DisableForViewer, on the
                        ' now-populated editors.
                        FillCombo()


                        Dim col1 As New GridColumn
                        For i As Integer = 0 To Me.grdview.Columns.Count - 1
                            col1 = Me.grdview.Columns(i)
                            ' Binary columns are matched by the type name, lower-cased, and shown
                            ' through the picture editor so image bytes render as pictures.
                            If col1.ColumnType.ToString.ToLower = "system.byte[]" Then
                                col1.ImageAlignment = System.Drawing.StringAlignment.Near
                                col1.Width = 117
                                col1.MinWidth = 10
                                col1.Fixed = Columns.FixedStyle.None
                                col1.ColumnEdit = repositoryItemPictureEdit1
                            End If
                        Next
                    End If
                    ' EnableDisable runs whether or not a Viewer table exists.
                    EnableDisable()
                End If
            Else
                ' Only the first InterValGrouping row is read. Its column is matched against each
                ' Viewer column by caption, and the saved values are pushed back into the editors.
                If dsRpt.Tables("InterValGrouping").Rows.Count > 0 Then
                    Dim col As DataColumn
                    col = New DataColumn
                    For i As Integer = 0 To dsRpt.Tables("Viewer").Columns.Count - 1
                        col = dsRpt.Tables("Viewer").Columns(i)
                        Dim strColName As String = dsRpt.Tables("InterValGrouping").Rows(0)("ColName")
                        Dim strIntervalgrouping As String = dsRpt.Tables("InterValGrouping").Rows(0)("IntervalGrouping")
                        Dim strInterval As String = dsRpt.Tables("InterValGrouping").Rows(0)("ColInterval")
                        If col.Caption.ToString = strColName Then
                            ' The grouping kind decides which combo receives the column:
                            ' alphabetical goes to the string list, custom interval to the number
                            ' list, default to all fields, and any other value, such as a date
                            ' interval name, goes to the date list.
                            If strIntervalgrouping.ToString.ToLower = "alphabetical" Then
                                cboGroupinterval.EditValue = "alphabetical"
                                cboStringField.EditValue = col
                                txtInterval.Text = strInterval.ToString()
                            ElseIf strIntervalgrouping.ToString.ToLower = "custom interval" Then
                                cboGroupinterval.EditValue = "custom interval"
                                cboNumberField.EditValue = col
                                txtInterval.Text = strInterval.ToString()
                            ElseIf strIntervalgrouping.ToString.ToLower = "default" Then
                                cboGroupinterval.EditValue = "default"
                                cboAllFields.EditValue = col
                                txtInterval.Text = strInterval.ToString()
                            Else
                                cboGroupinterval.EditValue = strIntervalgrouping.ToString
                                cboDateField.EditValue = col
                                txtInterval.Text = strInterval.ToString()
                            End If
                        End If

                    Next
                End If
                ' A database report that reaches this branch has no level tables, so the dialog is
                ' cancelled.
                If AppRptType = "" Then
                    DialogResult = DialogResult.Cancel
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


#Region " Region->Level Bind on grid "
    ''' <summary>
    ''' Applies the saved grouping to the column of the main view whose name equals ColName, making
    ''' it the first group level unless it is already grouped.
    ''' </summary>
    Private Sub SetIntervalGrouping()
        Dim col As GridColumn
        Try
            Dim strColName As String = dsRpt.Tables("InterValGrouping").Rows(0)("ColName")
            Dim strIntervalgrouping As String = dsRpt.Tables("InterValGrouping").Rows(0)("IntervalGrouping")
            Dim strInterval As String = dsRpt.Tables("InterValGrouping").Rows(0)("ColInterval")

            If strIntervalgrouping.ToString.ToLower = "alphabetical" Then
                col = CType(MyGrid.MainView, GridView).Columns(strColName)
            ElseIf strIntervalgrouping.ToString.ToLower = "custom interval" Then
                col = CType(MyGrid.MainView, GridView).Columns(strColName)

                ' Custom interval sets a custom sort mode, groups the column, and returns before
                ' GroupInterval or the caption are touched.
                col.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                If col.GroupIndex < 0 Then
                    col.GroupIndex = 0
                End If
                Exit Sub
            ElseIf strIntervalgrouping.ToString.ToLower = "default" Then
                col = CType(MyGrid.MainView, GridView).Columns(strColName)
            Else
                col = CType(MyGrid.MainView, GridView).Columns(strColName)
            End If
            ' A ColName that matches no column leaves the grid unchanged.
            If col Is Nothing Then
                Exit Sub
            Else
                If col.GroupIndex < 0 Then
                    col.GroupIndex = 0
                End If
                ' The stored text is parsed case-insensitively into a ColumnGroupInterval member.
                ' For example, "alphabetical" becomes Alphabetical and "DateMonth" becomes
                ' DateMonth; text that names no member throws and is reported by the handler
                ' below.
                col.GroupInterval = [Enum].Parse(GetType(ColumnGroupInterval), strIntervalgrouping, True)
                If col.Caption = "" Then
                    col.Caption = col.FieldName
                End If
                ' The suffix depends on the combo's current value, not on the stored row. For
                ' DateMonth, the caption goes through getCaptionWithoutIntervalGrouping and then
                ' gets "(Month)", because "Date" is stripped from the interval name.
                If cboGroupinterval.EditValue.ToString.ToLower <> "default" Then
                    col.Caption = String.Format(getCaptionWithoutIntervalGrouping(col.Caption) & "({0})", col.GroupInterval.ToString.Replace("Date", ""))
                Else
                    col.Caption = getCaptionWithoutIntervalGrouping(col.Caption)
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, , "SetIntervalGrouping")
            Exit Sub
        End Try
    End Sub
#End Region

#Region " Region->Style Condation on grid "
    Private Sub SetStyleConditions()

        Dim col As GridColumn
        Dim vw As Object
        ' File reports (Excel, Text, XML: a report type is set) rebuild conditions for the main
        ' view only, matching Col_Id to the column position. Database reports go through every
        ' level view, matching levelid to the view name and Col_Id to the column name.
        If Convert.ToString(AppRptType) <> "" Then
            ' vw is declared As Object, so FormatConditions and columns are resolved by late
            ' binding at run time.
            vw = MyGrid.MainView
            vw.FormatConditions.Clear()
            For i As Integer = 0 To vw.columns.Count - 1
                col = CType(vw.columns(i), GridColumn)
                If dsRpt.Tables.Contains("StyleConditions") Then
                    Try
                        If Convert.ToString(AppRptType) <> "" Then
                            Dim colId As Integer = i
                            ' Col_Id holds the column index for file reports.
                            Dim dr() As DataRow = dsRpt.Tables("StyleConditions").Select("Col_Id = " & colId)
                            For rw As Integer = 0 To (dr.Length - 1)
                                addStyleCondition(col, vw, dr(rw))
                            Next
                        End If

                    Catch ex As Exception
                        MsgBox(ex.Message + ex.StackTrace, , "SetStyleConditions")
                    End Try
                End If
            Next
        Else
            ' A Nothing entry in GridViews falls back to the main view. An entry whose name equals
            ' the main view's name is swapped for MyGrid.MainView itself, so the conditions land
            ' on the live view object.
            For Each vw In GridViews
                If vw Is Nothing Then
                    vw = MyGrid.MainView
                End If
                If vw.Name = MyGrid.MainView.Name Then
                    vw = MyGrid.MainView
                End If

                If vw Is Nothing Then
                    Exit Sub
                Else
                    vw.FormatConditions.Clear()
                    For i As Integer = 0 To vw.columns.Count - 1
                        col = CType(vw.columns(i), GridColumn)
                        Try
                            If AppRptType <> "Excel" Then
                                ' CInt(col.Name) requires numeric column names. A non-numeric name
                                ' throws, the error is shown, and the loop moves on to the next
                                ' column.
                                Dim dr() As DataRow = dsRpt.Tables("StyleConditions").Select("levelid='" & vw.Name & "' and Col_Id = " & CInt(col.Name))
                                For rw As Integer = 0 To (dr.Length - 1)
                                    addStyleCondition(col, vw, dr(rw))
                                Next

                            End If

                        Catch ex As Exception
                            MsgBox(ex.Message + ex.StackTrace, , "SetStyleConditions")
                        End Try
                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds a format condition from one stored row and attaches it to the given column of the
    ''' given view.
    ''' </summary>
    Private Sub addStyleCondition(col As GridColumn, vw As Object, row As DataRow)
        Dim fc As New StyleFormatCondition()

        ' Condition, Value1 and Value2 are taken from the row as stored, so Condition must hold a
        ' value that converts to the grid's condition enumeration.
        fc.Condition = row("Condition")
        fc.Value1 = row("Value1")
        fc.Value2 = row("Value2")
        ' The IsCell field drives ApplyToRow, so its stored value decides whether the colours
        ' cover the whole row or only the cell.
        fc.ApplyToRow = row("IsCell")
        ' Colours are stored as ARGB integers and rebuilt with Color.FromArgb.
        fc.Appearance.BackColor = Color.FromArgb(CInt(row("BackColor")))
        fc.Appearance.Options.UseBackColor = True
        fc.Appearance.ForeColor = Color.FromArgb(CInt(row("ForeColor")))
        fc.Appearance.Options.UseForeColor = True
        ' IsBold is optional. A missing column or a DBNull value leaves the font untouched;
        ' otherwise the font is set to bold or regular.
        If dsRpt.Tables("StyleConditions").Columns.Contains("IsBold") Then
            If row("IsBold") IsNot DBNull.Value Then
                If CBool(row("IsBold")) = True Then
                    fc.Appearance.Font = New Font(fc.Appearance.Font, FontStyle.Bold)
                Else
                    fc.Appearance.Font = New Font(fc.Appearance.Font, FontStyle.Regular)
                End If
                fc.Appearance.Options.UseFont = True
            End If
        End If
        fc.Column = col
        ' fc is a new object each time, so this check compares it against existing entries by the
        ' collection's own matching.
        If Not vw.FormatConditions.Contains(fc) Then
            vw.FormatConditions.Add(fc)
        End If
        Dim col1 As GridColumn = col
        ' fc1 repeats the operator, values and colours of fc but not its font or ApplyToRow
        ' setting. It is added without the Contains check, so every stored row puts two conditions
        ' on the column.
        Dim fc1 As New StyleFormatCondition()

        fc1.Appearance.BackColor = fc.Appearance.BackColor
        fc1.Appearance.ForeColor = fc.Appearance.ForeColor
        fc1.Appearance.Options.UseBackColor = True
        fc1.Appearance.Options.UseForeColor = True
        fc1.Value1 = fc.Value1
        fc1.Value2 = fc.Value2
        fc1.Condition = fc.Condition
        fc1.Column = col1
        vw.FormatConditions.Add(fc1)
        fc = Nothing
    End Sub


#End Region

End Class
