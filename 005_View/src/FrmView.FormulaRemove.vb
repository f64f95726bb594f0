' Removes a user-defined formula column from the report view after the user confirms, on one of
' two paths chosen by whether cln_Data.AppRptType is empty. When it is not empty, the column
' leaves the dsRpt "Viewer" table, its "ColumnDefination" row and any style-condition and
' interval-grouping rows, and the grid is rebuilt with its formats, grouping and style conditions
' applied again. When it is empty, the column is removed from a grid level view, its rptColumn row
' is deleted, and its data column is dropped from both ds_data and dsRpt. Both paths stop with a
' message when another column's Expression mentions the name in brackets, and the name is then
' taken out of the field selector combo boxes before EnableDisable refreshes the form.
Imports System.Data.SqlClient
Imports DevExpress.Printing.Native
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Partial Public Class FrmView
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnFormulaRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFormulaRemove.Click
        Dim dr() As DataRow
        Dim a As DataColumn
        Try
            ' Only Yes continues, so No and Cancel both leave everything unchanged.
            Dim result As Boolean = MsgBox("Do you want to remove the formula column?", MsgBoxStyle.YesNoCancel, "View") = MsgBoxResult.Yes
            If result Then
                Dim temp As New Object
                If cboFormulaList.EditValue Is Nothing Then Exit Sub
                ' EditValue is late-bound, and its FieldName is the key for every lookup below.
                ' This copy is used only for the case-insensitive grid column match on the empty
                ' path.
                Dim columnname As String = cboFormulaList.EditValue.FieldName.ToString
                ' Convert.ToString turns Nothing into an empty string, so a missing report type
                ' takes the level-view path.
                If Convert.ToString(cln_Data.AppRptType) <> "" Then

                    temp = MyGrid.MainView
                    If dsRpt.Tables("Viewer").Columns.Contains(cboFormulaList.EditValue.FieldName.ToString) = True Then
                        For Each a In dsRpt.Tables("Viewer").Columns
                            ' This is a plain substring test. Removing "Tax" is blocked if any
                            ' column's Expression is, for example, "[Tax] * 2". The scan runs
                            ' before any table is changed, so refusing here leaves nothing
                            ' half-removed.
                            If a.Expression.Contains("[" & cboFormulaList.EditValue.FieldName.ToString & "]") = True Then
                                MsgBox("Access Denied. This Formula Column is Realated to Other formula Column.")
                                Exit Sub
                            End If
                        Next
                        dsRpt.Tables("Viewer").Columns.Remove(cboFormulaList.EditValue.FieldName.ToString)
                    End If

                    ' PopulateColumns rebuilds the grid columns from the data source, which
                    ' discards their display formats. That is why the formats are applied again
                    ' from ColumnDefination further down.
                    MyGrid.MainView.PopulateColumns()
                    For k As Integer = 0 To dsRpt.Tables("ColumnDefination").Rows.Count - 1
                        If dsRpt.Tables("ColumnDefination").Rows(k)("ColName").ToString = cboFormulaList.EditValue.FieldName.ToString Then

                            ' Only the first row with a matching ColName is marked deleted, and
                            ' AcceptChanges then removes it for good.
                            dsRpt.Tables("ColumnDefination").Rows(k).Delete()
                            Exit For
                        End If
                    Next
                    dsRpt.AcceptChanges()
                    Dim ds As DataSet
                    ds = dsRpt.Copy
                    If dsRpt.Tables.Contains("StyleConditions") = True Then
                        ' DataTable names are looked up without regard to case when there is only
                        ' one match, so "Styleconditions" finds the "StyleConditions" table
                        ' checked above.
                        dr = dsRpt.Tables("Styleconditions").Select("ColumnName = '" & cboFormulaList.EditValue.FieldName.ToString & "'")
                        For p As Integer = 0 To dr.Length - 1
                            dsRpt.Tables("Styleconditions").Rows.Remove(dr(p))
                        Next
                        dsRpt.AcceptChanges()
                    End If
                    ' Interval grouping is applied again only if any grouping rows remain after
                    ' the formula's rows are taken out.
                    dr = dsRpt.Tables("InterValGrouping").Select("ColName = '" & cboFormulaList.EditValue.FieldName.ToString & "'")
                    For p As Integer = 0 To dr.Length - 1
                        dsRpt.Tables("InterValGrouping").Rows.Remove(dr(p))
                    Next
                    dsRpt.AcceptChanges()
                    If dsRpt.Tables("InterValGrouping").Rows.Count > 0 Then
                        SetIntervalGrouping()
                    End If
                    ' This loop goes over each remaining ColumnDefination row that has a display
                    ' format. It runs the same Select again on every pass, so the row order stays
                    ' the same.
                    If dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length > 0 Then
                        For h As Integer = 0 To dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''").Length - 1
                            Dim sColType As String = ""
                            Dim FoundRow As DataRow
                            FoundRow = dsRpt.Tables("ColumnDefination").Select("DisplayFormat <> ''")(h)
                            sColType = Trim(FoundRow.Item("ColType"))
                            Dim xColumn As GridColumn = CType(MyGrid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.ColumnByFieldName(Trim(FoundRow.Item("ColName")))
                            If sColType = "System.DateTime" Then
                                ' An existing format type is kept. For example, a System.Decimal
                                ' column whose type is None becomes Numeric, and then receives the
                                ' stored format string.
                                If xColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then
                                    xColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                End If
                            ElseIf sColType = "System.Decimal" Or sColType = "System.Double" Then
                                If xColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None Then
                                    xColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                End If
                            End If
                            ' ItemArray(6) is the seventh field of the ColumnDefination row, the
                            ' one read here as the format string.
                            xColumn.DisplayFormat.FormatString = FoundRow.ItemArray(6)
                        Next
                    End If
                    ' Remaining style conditions are applied again to the rebuilt grid columns.
                    SetStyleConditions()
                Else

                    ' The level named in cboLevelFormulaColumnEdit is used, unless levelSelectflag
                    ' redirects the work to the main view. temp is an Object, so every member
                    ' access on it is late-bound.
                    temp = GetLevelByName(cboLevelFormulaColumnEdit.EditValue.ToString)
                    If levelSelectflag Then
                        temp = MyGrid.MainView
                    End If
                    ' The dependency check runs against both ds_data and dsRpt, because the column
                    ' is later dropped from both.
                    For Each a In ds_data.Tables(temp.Name.ToString).Columns
                        If a.Expression.Contains("[" & cboFormulaList.EditValue.FieldName.ToString & "]") = True Then
                            MsgBox("Access Denied. This Formula Column is Realated to Other formula Column.")
                            Exit Sub
                        End If
                    Next
                    For Each a In dsRpt.Tables(temp.Name.ToString).Columns
                        If a.Expression.Contains("[" & cboFormulaList.EditValue.FieldName.ToString & "]") = True Then
                            MsgBox("Access Denied. This Formula Column is Realated to Other formula Column.")
                            Exit Sub
                        End If
                    Next

                    Try
                        If cln_Data.AppRptType = "" Then

                            For Each gridCol As GridColumn In temp.columns
                                If gridCol.FieldName.ToString.ToUpper = columnname.ToUpper Then
                                    ' The rptColumn row is matched by the grid column's Name as
                                    ' RptColID, or else by its caption, always within the same
                                    ' RptLevelID. Only the first match is deleted, and no
                                    ' AcceptChanges follows, so that row stays in the Deleted
                                    ' state.
                                    If dsRpt.Tables("rptColumn").Select("RptColID=" & gridCol.Name & " and RptLevelID='" & temp.name.ToString & "'").Length > 0 Then
                                        dsRpt.Tables("rptColumn").Select("RptColID=" & gridCol.Name & " and RptLevelID='" & temp.name.ToString & "'")(0).Delete()
                                    Else
                                        If dsRpt.Tables("rptColumn").Select("colCaption='" & gridCol.Caption & "' and RptLevelID='" & temp.name.ToString & "'").Length > 0 Then
                                            dsRpt.Tables("rptColumn").Select("colCaption='" & gridCol.Caption & "' and RptLevelID='" & temp.name.ToString & "'")(0).Delete()
                                        End If
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        ' Only the first grid column whose field name matches exactly is removed
                        ' from the level view.
                        For i As Integer = 0 To temp.columns.count - 1
                            If temp.columns(i).fieldname = Me.cboFormulaList.EditValue.FieldName.ToString Then
                                temp.columns(i).SortMode = ColumnSortMode.Value
                                temp.Columns.Remove(temp.columns(i))
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        ' The exception is rethrown so the outer handler can report it. Removals
                        ' made before the failure stay in place.
                        Throw


                    End Try
                    ' Contains guards each removal, so a table without the column is skipped
                    ' rather than raising an error.
                    If ds_data.Tables(temp.Name.ToString).Columns.Contains(cboFormulaList.EditValue.FieldName.ToString) Then

                        ds_data.Tables(temp.Name.ToString).Columns.Remove(cboFormulaList.EditValue.FieldName.ToString)
                    End If
                    If dsRpt.Tables(temp.Name.ToString).Columns.Contains(cboFormulaList.EditValue.FieldName.ToString) Then
                        dsRpt.Tables(temp.Name.ToString).Columns.Remove(cboFormulaList.EditValue.FieldName.ToString)
                    End If
                End If


                Try
                    ' The display-format list is checked here by the text of EditValue, and again
                    ' further down by the object itself. Each other combo is checked only by the
                    ' object.
                    If cboDisplayFmtField.Properties.Items.Contains(cboFormulaList.EditValue.ToString) Then
                        cboDisplayFmtField.Properties.Items.Remove(cboFormulaList.EditValue.ToString)
                        ' After each removal the selection resets to the first remaining item.
                        cboDisplayFmtField.SelectedIndex = 0
                    End If
                    If cboAllFields.Properties.Items.Contains(cboFormulaList.EditValue) Then
                        cboAllFields.Properties.Items.Remove(cboFormulaList.EditValue)
                        cboAllFields.SelectedIndex = 0
                    End If
                    If cboDateField.Properties.Items.Contains(cboFormulaList.EditValue) Then
                        cboDateField.Properties.Items.Remove(cboFormulaList.EditValue)
                        cboDateField.SelectedIndex = 0
                    End If
                    If cboStringField.Properties.Items.Contains(cboFormulaList.EditValue) Then
                        cboStringField.Properties.Items.Remove(cboFormulaList.EditValue)
                        cboStringField.SelectedIndex = 0
                    End If
                    If cboNumberField.Properties.Items.Contains(cboFormulaList.EditValue) Then
                        cboNumberField.Properties.Items.Remove(cboFormulaList.EditValue)
                        cboNumberField.SelectedIndex = 0
                    End If
                    If cboStyleCondition.Properties.Items.Contains(cboFormulaList.EditValue) Then
                        cboStyleCondition.Properties.Items.Remove(cboFormulaList.EditValue)
                        cboStyleCondition.SelectedIndex = 0
                    End If

                    If cboDisplayFmtField.Properties.Items.Contains(cboFormulaList.EditValue) Then
                        cboDisplayFmtField.Properties.Items.Remove(cboFormulaList.EditValue)
                        cboDisplayFmtField.SelectedIndex = 0
                    End If
                    ' The formula list itself is pruned only on the non-empty report type path.
                    ' The edit box is cleared once no formulas remain.
                    If cln_Data.AppRptType <> "" Then
                        If cboFormulaList.Properties.Items.Contains(cboFormulaList.EditValue) Then
                            cboFormulaList.Properties.Items.Remove(cboFormulaList.EditValue)
                            cboFormulaList.SelectedIndex = 0
                        End If
                        If cboFormulaList.Properties.Items.Count = 0 Then
                            txtBtnFormulaEdit.Text = ""
                        End If
                    End If

                Catch ex As Exception

                End Try

                ' This runs after either path. It is skipped only by the early exits above, or by
                ' an exception that reaches the outer handler.
                EnableDisable()

            End If
        Catch ex As Exception

            ' Any error that reaches this handler is shown in a message box, and changes made
            ' before it are not undone.
            MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
