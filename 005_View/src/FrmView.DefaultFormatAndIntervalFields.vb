' Drives the display-format and group-interval controls for a DevExpress grid. The display-format
' handlers find the grid view to work on and the column picked in cboDisplayFmtField. They then
' either clear that column's format or list format patterns that suit its data type. Clearing a
' format also blanks the stored format in the report dataset tables, then reruns the
' field-selection handler to refresh the format list and text box. The interval handlers show one
' field combo for the chosen interval, enable btnIntervalGrouping by whether a visible combo has
' items, and finish with EnableDisable.
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Partial Public Class FrmView
	Inherits DevExpress.XtraEditors.XtraForm


	''' <summary>
	''' Clears the display format of the selected column, both on the grid column and in the report
	''' definition rows in dsRpt, then refreshes the format controls.
	''' </summary>
	Private Sub btnDisplayFormatDef_Click(sender As System.Object, e As System.EventArgs) Handles btnDisplayFormatDef.Click
		Try

			Dim MyGrdColumn As GridColumn
			Dim levelView As Object
			Dim Name As String
			' An empty AppRptType means the level combo decides which view to use, so a level must
			' be chosen first. Otherwise, or when levelSelectflag is set, the main view is used.
			If Convert.ToString(cln_Data.AppRptType) = "" Then
				If cboLevelDisplayFormat.EditValue Is Nothing Then
					MsgBox("Select Level First")
					Exit Sub
				End If
				If levelSelectflag = True Then
					levelView = MyGrid.MainView
				Else
					levelView = GetLevelByName(cboLevelDisplayFormat.EditValue)
				End If
			Else
				levelView = MyGrid.MainView
			End If
			If levelView Is Nothing Then
				Exit Sub
			ElseIf cboDisplayFmtField.EditValue.GetType().ToString() = "System.Data.DataColumn" Then
				Name = cboDisplayFmtField.EditValue.ColumnName
			Else
				Name = cboDisplayFmtField.EditValue.FieldName
			End If

			If cboDisplayFmtField.Properties.Items.Count = 0 Then
				btnDisplayFormat.Enabled = False
			Else
				btnDisplayFormat.Enabled = True
				' Columns is read late-bound on the view object. If no column has that field name,
				' the lookup yields Nothing and the handler stops without touching the dataset.
				MyGrdColumn = CType(levelView.Columns(Name), GridColumn)
				If MyGrdColumn Is Nothing Then
					Exit Sub
				End If
				MyGrdColumn.DisplayFormat.FormatString = ""
				If dsRpt.Tables.Contains("RptColumn") Then
					' RptColumn rows are matched by level id (equal to the level combo's value)
					' and by caption, not field name. Two columns sharing a caption on one level
					' are therefore both cleared. AcceptChanges then commits the edits so the rows
					' no longer show as modified.
					For i As Integer = 0 To dsRpt.Tables("RptColumn").Rows.Count - 1
						If dsRpt.Tables("RptColumn").Rows(i)("RptLevelId") = cboLevelDisplayFormat.EditValue Then
							If dsRpt.Tables("RptColumn").Rows(i)("ColCaption") = MyGrdColumn.Caption Then
								dsRpt.Tables("RptColumn").Rows(i)("DisplayFmt") = ""
							End If
						End If
					Next
					dsRpt.Tables("RptColumn").AcceptChanges()
				End If

				' ColumnDefination is only updated in the AppRptType case, and its rows are
				' matched by field name rather than caption.
				If Convert.ToString(cln_Data.AppRptType) <> "" Then
					For i As Integer = 0 To dsRpt.Tables("ColumnDefination").Rows.Count - 1
						If dsRpt.Tables("ColumnDefination").Rows(i)("ColName") = Name Then
							dsRpt.Tables("ColumnDefination").Rows(i)("DisplayFormat") = ""
						End If
					Next
					dsRpt.Tables("ColumnDefination").AcceptChanges()
				End If

			End If
			' Rerunning the selection handler reloads the pattern list and shows the now-empty
			' format in txtDisplayFormat.
			cboDisplayFmtField_SelectedIndexChanged_1(sender, e)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Fills cboDisplayFormat with patterns for the selected column's type and copies the column's
	''' current format string into txtDisplayFormat.
	''' </summary>
	Private Sub cboDisplayFmtField_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles cboDisplayFmtField.SelectedIndexChanged
		Try
			Dim MyGrdColumn As DevExpress.XtraGrid.Columns.GridColumn
			Dim levelView As Object
			Dim Name As String = ""
			If Convert.ToString(cln_Data.AppRptType) = "" Then
				If cboLevelDisplayFormat.EditValue Is Nothing Then
					Exit Sub
				End If
				If levelSelectflag = True Then
					levelView = MyGrid.MainView
				Else
					levelView = GetLevelByName(cboLevelDisplayFormat.EditValue)
				End If
			Else
				levelView = MyGrid.MainView
			End If
			If levelView Is Nothing Then
				Exit Sub
			End If
			Dim ret As String
			Name = ""

			If cboDisplayFmtField.Properties.Items.Count = 0 Then
				btnDisplayFormat.Enabled = False
			Else
				btnDisplayFormat.Enabled = True
				' The list is cleared on every call so patterns from the previously selected
				' column do not pile up.
				cboDisplayFormat.Properties.Items.Clear()
				If cboDisplayFmtField.EditValue IsNot Nothing Then
					If cboDisplayFmtField.EditValue.GetType().ToString() = "System.Data.DataColumn" Then
						ret = cboDisplayFmtField.EditValue.ColumnName
					Else
						ret = cboDisplayFmtField.EditValue.FieldName
					End If
					MyGrdColumn = CType(levelView.Columns(ret), GridColumn)
					If MyGrdColumn Is Nothing Then
						Exit Sub
					End If
					' The type tag is computed once and cached in the column's Tag. For example,
					' an Int32 column gets "N" and later lists the 15 numeric patterns. A Boolean
					' column keeps a Nothing Tag, so it gets no patterns and an empty text box.
					If MyGrdColumn.Tag Is Nothing Then
						If MyGrdColumn.ColumnType.ToString.ToLower = "system.string" Then
							MyGrdColumn.Tag = "C"
						End If
						If MyGrdColumn.ColumnType.ToString.ToLower = "system.decimal" Or MyGrdColumn.ColumnType.ToString.ToLower = "system.int16" Or MyGrdColumn.ColumnType.ToString.ToLower = "system.int32" Or MyGrdColumn.ColumnType.ToString.ToLower = "system.int64" Or MyGrdColumn.ColumnType.ToString.ToLower = "system.double" Or MyGrdColumn.ColumnType.ToString.ToLower = "system.single" Then
							MyGrdColumn.Tag = "N"
						End If
						If MyGrdColumn.ColumnType.ToString.ToLower = "system.datetime" Then
							MyGrdColumn.Tag = "D"
						End If
					End If
					If MyGrdColumn.Tag = "D" Then 'datetime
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
					ElseIf MyGrdColumn.Tag = "N" Then 'Number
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
						cboDisplayFormat.Properties.Items.Add("# ?/?")
						cboDisplayFormat.Properties.Items.Add("# ??/??")
						cboDisplayFormat.Properties.Items.Add("c")
					End If
				End If
				' MyGrdColumn is still Nothing here only when EditValue was Nothing, because a
				' missing column exits earlier.
				If MyGrdColumn Is Nothing Then
					txtDisplayFormat.Text = ""
				ElseIf MyGrdColumn.Tag = "D" Then
					' For date columns the current format is shown only when grouping is by Date
					' or Default. Under any other interval the text box is left blank.
					If MyGrdColumn.GroupInterval = ColumnGroupInterval.Date Or MyGrdColumn.GroupInterval = ColumnGroupInterval.Default Then
						If MyGrdColumn.DisplayFormat.FormatString IsNot Nothing Then
							txtDisplayFormat.Text = MyGrdColumn.DisplayFormat.FormatString
						Else
							txtDisplayFormat.Text = ""
						End If
					Else
						txtDisplayFormat.Text = ""
					End If
				ElseIf MyGrdColumn.Tag = "N" Then
					If MyGrdColumn.DisplayFormat.FormatString IsNot Nothing Then
						txtDisplayFormat.Text = MyGrdColumn.DisplayFormat.FormatString
					Else
						txtDisplayFormat.Text = ""
					End If
				Else
					txtDisplayFormat.Text = ""
				End If
			End If
			' No pattern is preselected; txtDisplayFormat alone shows the column's current format.
			cboDisplayFormat.SelectedIndex = -1
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Shows the field combo that fits the chosen interval, compared without case. "alphabetical"
	''' shows the string combo, "custom interval" the number combo, and "default" the all-fields
	''' combo. Any other text shows the date combo.
	''' </summary>
	Private Sub cboGroupinterval_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboGroupinterval.SelectedIndexChanged
		Try
			If cboGroupinterval.EditValue.ToString.ToLower = "alphabetical" Then
				cboDateField.Visible = False
				cboStringField.Visible = True
				cboNumberField.Visible = False
				cboAllFields.Visible = False
			ElseIf cboGroupinterval.EditValue.ToString.ToLower = "custom interval" Then
				cboDateField.Visible = False
				cboStringField.Visible = False
				cboNumberField.Visible = True
				cboAllFields.Visible = False
			ElseIf cboGroupinterval.EditValue.ToString.ToLower = "default" Then
				cboDateField.Visible = False
				cboStringField.Visible = False
				cboNumberField.Visible = False
				cboAllFields.Visible = True
			Else
				cboDateField.Visible = True
				cboStringField.Visible = False
				cboNumberField.Visible = False
				cboAllFields.Visible = False
			End If
			EnableDisable()
		Catch ex As Exception
			MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	''' <summary>
	''' Each visible combo among date, string and number sets the button from its item count, and a
	''' later check overwrites an earlier one. When only cboAllFields is visible, none of these
	''' checks runs and the button keeps its previous state.
	''' </summary>
	Private Sub cboNumberField_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboNumberField.SelectedIndexChanged
		Try
			If cboDateField.Visible = True Then
				If cboDateField.Properties.Items.Count = 0 Then
					btnIntervalGrouping.Enabled = False
				Else
					btnIntervalGrouping.Enabled = True
				End If
			End If
			If cboStringField.Visible = True Then
				If cboStringField.Properties.Items.Count = 0 Then
					btnIntervalGrouping.Enabled = False
				Else
					btnIntervalGrouping.Enabled = True
				End If
			End If
			If cboNumberField.Visible = True Then
				If cboNumberField.Properties.Items.Count = 0 Then
					btnIntervalGrouping.Enabled = False
				Else
					btnIntervalGrouping.Enabled = True
				End If
			End If
			EnableDisable()
		Catch ex As Exception
			MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Same enabling rules as the number-field handler, triggered by a change in the string-field
	''' combo.
	''' </summary>
	Private Sub cboStringField_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboStringField.SelectedIndexChanged
		Try
			If cboDateField.Visible = True Then
				If cboDateField.Properties.Items.Count = 0 Then
					btnIntervalGrouping.Enabled = False
				Else
					btnIntervalGrouping.Enabled = True
				End If
			End If
			If cboStringField.Visible = True Then
				If cboStringField.Properties.Items.Count = 0 Then
					btnIntervalGrouping.Enabled = False
				Else
					btnIntervalGrouping.Enabled = True
				End If
			End If
			If cboNumberField.Visible = True Then
				If cboNumberField.Properties.Items.Count = 0 Then
					btnIntervalGrouping.Enabled = False
				Else
					btnIntervalGrouping.Enabled = True
				End If
			End If
			EnableDisable()
		Catch ex As Exception
			MessageBox.Show(ex.Message, "View", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

End Class
